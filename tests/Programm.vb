' What the tests share: the program's own default forms, and an answer to a modal dialog.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Programm
    ' The running program's main window, created as the start creates it.
    Function Haupt() As ScenarioWizard4.frmMain
        Return ScenarioWizard4.My.MyProject.Forms.frmMain
    End Function

    ' Starts the program anew: a fresh main window, shown as the start shows it.
    Sub Neustart()
        ScenarioWizard4.My.MyProject.Forms.frmMain = Nothing
        Haupt().Show()
    End Sub

    ' Answers the next modal dialog (a message box or a file dialog) with OK, after Vorher has
    ' run on it, e.g. to put a file name into a file dialog. Returns a list that receives the
    ' dialog's text.
    Function Antworte(Optional Vorher As Action(Of Form) = Nothing) As List(Of String)
        Dim Texte As New List(Of String)
        Dim Uhr As New Timer With {.Interval = 50}
        AddHandler Uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If f.Modal AndAlso f.GetType().Assembly IsNot GetType(ScenarioWizard4.frmMain).Assembly Then
                                         Uhr.Stop()
                                         Texte.Add(f.Text & " " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                         If Vorher IsNot Nothing Then Vorher(f)
                                         f.DialogResult = DialogResult.OK
                                         Exit For
                                     End If
                                 Next
                             End Sub
        Uhr.Start()
        Return Texte
    End Function
End Module
