' What the tests share: the program's own default forms, the examples, and answers to modal dialogs.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Programm
    ' Answers not yet given; a new start drops them, so none reaches into another test.
    Private ReadOnly Uhren As New List(Of Timer)

    ' The running program's main window, created as the start creates it.
    Function Haupt() As ScenarioWizard4.frmMain
        Return ScenarioWizard4.My.MyProject.Forms.frmMain
    End Function

    ' Starts the program anew, with a fresh main window shown as the start shows it. The ini holds
    ' Sprache as quitting with Yes writes it; with 0 there is no ini.
    Sub Neustart(Optional Sprache As Integer = 1)
        Dim Ordner = IO.Path.Combine(IO.Path.GetTempPath(), "scw-tests")
        Dim Ini = IO.Path.Combine(Ordner, "ScW", "ScenarioWizard.ini")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Ini))
        IO.File.Delete(Ini)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Ordner)
        If Sprache > 0 Then
            Dim f = FreeFile()
            FileOpen(f, Ini, OpenMode.Output)
            Print(f, Sprache)
            FileClose(f)
        End If
        For Each u In Uhren
            u.Dispose()
        Next
        Uhren.Clear()
        ScenarioWizard4.My.MyProject.Forms.frmMain = Nothing
        ' The program's folder, where the reports find their images and write their pages, is
        ' here the folder of the tests rather than of the test host.
        Variable.SystemPfad = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
        Haupt().Show()
    End Sub

    Function Beispiel(Name As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Beispiele", Name)
    End Function

    ' The open modal dialogs of the run-time library (message box, input box or file dialog).
    Private Function Dialoge() As IEnumerable(Of Form)
        Return Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.GetType().Assembly IsNot GetType(ScenarioWizard4.frmMain).Assembly).ToList()
    End Function

    ' Answers the next modal dialog with OK, after Vorher has run on it. A dialog already answered
    ' stays open until its loop ends, and is passed over.
    Sub Antworte(Optional Vorher As Action(Of Form) = Nothing)
        Dim Uhr As New Timer With {.Interval = 50}
        Uhren.Add(Uhr)
        AddHandler Uhr.Tick, Sub()
                                 Dim f = Dialoge().FirstOrDefault(Function(d) d.DialogResult = DialogResult.None)
                                 If f Is Nothing Then Exit Sub
                                 Uhr.Stop()
                                 If Vorher IsNot Nothing Then Vorher(f)
                                 f.DialogResult = DialogResult.OK
                             End Sub
        Uhr.Start()
    End Sub

    ' Answers the next n message boxes, noting their texts (under Mono held by no control).
    Sub Merke(Meldungen As List(Of String), n As Integer)
        Antworte(Sub(f)
                     Meldungen.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                     If n > 1 Then Merke(Meldungen, n - 1)
                 End Sub)
    End Sub

    ' Chooses Pfad in the next open or save dialog. Under Mono the modal form is the dialog's inner
    ' form, kept from one use to the next, and closing it any other way than by its OK button
    ' counts as Cancel. The button is pressed again until the dialog, still filling itself, takes
    ' the name.
    Sub Wähle(Pfad As String)
        ' Where its last folder is gone, the dialog opens on the desktop, and stops with a message
        ' inside its own button where there is none.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Dim Uhr As New Timer With {.Interval = 50}
        Uhren.Add(Uhr)
        AddHandler Uhr.Tick, Sub()
                                 Dim Offen = Dialoge()
                                 Dim Datei = Offen.FirstOrDefault(Function(d) Namensfeld(d) IsNot Nothing)
                                 If Datei Is Nothing Then Exit Sub
                                 Namensfeld(Datei).Text = Pfad
                                 Datei.DialogResult = DialogResult.None
                                 CType(Datei.AcceptButton, Button).PerformClick()
                                 If Datei.DialogResult = DialogResult.OK Then Uhr.Stop()
                             End Sub
        Uhr.Start()
    End Sub

    Private Function Namensfeld(Dialog As Form) As ComboBox
        Return Dialog.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
    End Function
End Module
