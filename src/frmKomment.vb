''' <summary>
''' Shows HTML in a web browser control inside the main MDI form and saves that HTML to a .htm file.
''' The window title, or whether frmSchritt is visible, decides which save path runs: diagrams and
''' reports get their arrow images and program-folder paths rewritten, while workbooks are written
''' unchanged. Load and Resize apply the same layout, with the save button centred under the
''' browser.
''' </summary>
Public Class frmKomment
    Public Sub New()
        '--------------------------------------------------
        ' Dieser Aufruf is erforderlich, um den Designer 
        '--------------------------------------------------
        InitializeComponent()

        ' Initialisiere alle Komponentenanweisungen im InitializeComponent()aufruf.
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmKomment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        webKomment.Left = 10
        webKomment.Top = 10
        webKomment.Height = Me.ClientRectangle.Height - 60
        webKomment.Width = Me.Width - 30

        ' The save button sits 8 pixels below the browser, and its left edge is 60 to the left of
        ' the window's centre.
        cmdSave.Top = webKomment.Top + webKomment.Height + 8
        cmdSave.Left = Me.Width \ 2 - 60

        cmdSave.Text = X_frmSAusgabe_Speichern


    End Sub


    Private Sub frmKomment_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        webKomment.Left = 10
        webKomment.Top = 10
        webKomment.Height = Me.ClientRectangle.Height - 60
        webKomment.Width = Me.Width - 30

        cmdSave.Top = webKomment.Top + webKomment.Height + 8
        cmdSave.Left = Me.Width \ 2 - 60


    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        ' Any failure while saving jumps to the handler, which shows a message and closes the
        ' file.
        On Error GoTo Saveerror

        Dim any, intFreiFile As Integer


        ' This path is taken for the step comment, distance and scenario titles, or whenever
        ' frmSchritt is visible.
        If (Me.Text = X_frmSchritt_Komm) Or (frmSchritt.Visible) Or Me.Text = X_Dist_2 Or Me.Text = X_ScenJust Then
            'sichern, inhalt der webBrowser-console
            dlgFileSave.FileName = ""
            dlgFileSave.Filter = "htm-Files|*.htm"
            dlgFileSave.FilterIndex() = 1
            If frmSchritt.Visible Then
                dlgFileSave.Title() = "Save diagram"
            Else
                dlgFileSave.Title() = "Save report"
            End If
            If dlgFileSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            intFreiFile = FreeFile()
            FileOpen(intFreiFile, dlgFileSave.FileName, OpenMode.Output)

            'Bilderpfade loswerden
            Dim htmlstr As String
            htmlstr = webKomment.DocumentText
            ' The arrow image tags are swapped for HTML arrow entities so the saved file needs no
            ' image files. This must happen before SystemPfad is removed, because those exact tag
            ' strings include the path.
            htmlstr = htmlstr.Replace("<img SRC='" & SystemPfad & "\arr_d.png'>", "<font face='Arial' size='+3'>&darr;</font><br>&nbsp;")
            htmlstr = htmlstr.Replace("<img SRC='" & SystemPfad & "\arr_u.png'>", "<font face='Arial' size='+3'>&uarr;</font><br>&nbsp;")

            ' All remaining occurrences of the program folder are removed, so any other references
            ' in the saved file become relative.
            htmlstr = htmlstr.Replace(SystemPfad, "")
            Print(intFreiFile, htmlstr)
            FileClose(intFreiFile)
        End If


        ' A workbook is saved exactly as the browser holds it, with no rewriting.
        If (Me.Text = X_WorkBook_16) Then
            'sichern, inhalt der webBrowser-console
            dlgFileSave.FileName = ""
            dlgFileSave.Filter = "htm-Files|*.htm"
            dlgFileSave.FilterIndex() = 1
            dlgFileSave.Title() = "Save workbook"
            If dlgFileSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            intFreiFile = FreeFile()
            FileOpen(intFreiFile, dlgFileSave.FileName, OpenMode.Output)
            Print(intFreiFile, webKomment.DocumentText)
            FileClose(intFreiFile)
        End If


        Exit Sub


Saveerror:
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
        FileClose(intFreiFile)

    End Sub

End Class
