''' <summary>
''' An MDI child of frmMain that shows text in a monospaced box and prints it. Load sizes the form
''' relative to frmMain, and Resize keeps the buttons along the bottom edge. The print button copies
''' the box text into DruckString and runs a print dialog. DruckDokument_PrintPage then takes
''' DruckString apart one page at a time, choosing a font size from the longest DesName and ZusName
''' lengths.
''' </summary>
Friend Class frmTxtAusgabe
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' This object is assigned as DruckDokument.DefaultPageSettings on every print, so each print
    ''' starts from the same page settings.
    ''' </summary>
    Dim DruckseitenSettings As New Printing.PageSettings
    ''' <summary>
    ''' Holds the text not yet printed; each PrintPage call cuts off the part it has drawn.
    ''' </summary>
    Dim DruckString As String
	Public Sub New()
		MyBase.New()
        InitializeComponent()
		Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmTxtAusgabe_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtAusgabe.Font = New Font("Courier New", SGrad, FontStyle.Regular, GraphicsUnit.Point, 0)
        Me.Size = New System.Drawing.Size(0.8 * frmMain.Size.Width, 0.8 * frmMain.Height)
        Me.Left = 0.1 * frmMain.Size.Width
        Me.Top = 0.05 * frmMain.Height
        txtAusgabe.Width = Me.Width - 50
        txtAusgabe.Left = 20
        txtAusgabe.Height = Me.Height - 115 - cmdExit.Height
        txtAusgabe.Top = 30
        ' The two buttons split the width left after 240 pixels; for example, a width of 840 puts
        ' cmdExit at 200 and cmdDruck at 600*2/3+120 = 520.
        cmdExit.Left = (Me.Width - 240) / 3
        cmdExit.Top = txtAusgabe.Top + txtAusgabe.Height + 12
        cmdDruck.Left = (Me.Width - 240) * 2 / 3 + 120
        cmdDruck.Top = txtAusgabe.Top + txtAusgabe.Height + 12
        ' The height is then shrunk to end just below the button row, plus two caption heights.
        Me.Height = cmdExit.Top + cmdExit.Height + 2 * SystemInformation.CaptionHeight
        Me.Text = X_frmAusgabe
        cmdDruck.Text = X_frmAusgabe_cmdDruck
        cmdExit.Text = X_frmAusgabe_cmdExit
    End Sub


	Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
		Me.Close()
    End Sub
    ' Drucken
    Private Sub cmdDruck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDruck.Click
        Try
            Dim PrintDlg As New PrintDialog
            DruckDokument.DefaultPageSettings = DruckseitenSettings
            ' The text is copied before the dialog opens, so PrintPage always starts from the full
            ' current text.
            DruckString = txtAusgabe.Text
            PrintDlg.Document = DruckDokument
            Dim DlgRes As DialogResult
            DlgRes = PrintDlg.ShowDialog
            If DlgRes = Windows.Forms.DialogResult.OK Then
                DruckDokument.PrinterSettings = PrintDlg.PrinterSettings
                DruckDokument.Print()
            End If
        Catch excpt As Exception
            ' Any exception from the dialog or from printing is shown in a message box instead of
            ' being passed on.
            MessageBox.Show(excpt.Message, "Printer Error")
        End Try
    End Sub

    Private Sub DruckDokument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DruckDokument.PrintPage
        Dim CharsPrintedPerPage As Integer
        Dim LinesPrintedPerPage As Integer
        Dim PrintString As String
        Dim DruckSFormat As New StringFormat
        Dim ZellBreite0, ZusBreite0 As Integer
        Dim LineLaenge, FontZahl As Integer
        ' The lengths are measured in characters; the longest DesName and ZusName plus 2
        ' approximate the widest printed line.
        For b = 1 To DesZahl
            If Len(DesName(b)) > ZellBreite0 Then
                ZellBreite0 = Len(DesName(b))
            End If
        Next b
        ZusBreite0 = 0
        For a = 1 To DesZahl
            For b = 1 To ZusZahl(a)
                If Len(ZusName(a, b)) > ZusBreite0 Then
                    ZusBreite0 = Len(ZusName(a, b))
                End If
            Next b
        Next a
        LineLaenge = ZellBreite0 + ZusBreite0 + 2
        ' The font steps down as lines get longer; for example, 20+70+2 = 92 is over 88 but not
        ' over 100, so 8 point is used.
        FontZahl = 10
        If LineLaenge > 80 Then FontZahl = 9
        If LineLaenge > 88 Then FontZahl = 8
        If LineLaenge > 100 Then FontZahl = 7
        If LineLaenge > 114 Then FontZahl = 6
        If LineLaenge > 133 Then FontZahl = 5
        Dim printFont As New Font("Courier New", FontZahl)
        Dim DruckRahmen As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' One line height is taken off the measuring area, so a line that would only partly fit is
        ' counted toward the next page.
        Dim PrintFormatSize As New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - printFont.GetHeight(e.Graphics))
        DruckSFormat.Trimming = StringTrimming.Word
        ' MeasureString reports through its last two arguments how many characters and lines fit
        ' in the area.
        e.Graphics.MeasureString(DruckString, printFont, PrintFormatSize, DruckSFormat, CharsPrintedPerPage, LinesPrintedPerPage)
        PrintString = DruckString.Substring(0, CharsPrintedPerPage)
        e.Graphics.DrawString(PrintString, printFont, System.Drawing.Brushes.Black, DruckRahmen, DruckSFormat)
        printFont.Dispose()
        DruckSFormat.Dispose()
        ' If text is left, the remainder is kept and another page is requested.
        If CharsPrintedPerPage < DruckString.Length Then
            DruckString = DruckString.Substring(CharsPrintedPerPage)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' DruckString is reset to the full text, so the next print starts from the beginning.
            DruckString = txtAusgabe.Text
        End If
    End Sub

    Private Sub frmAusgabe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        txtAusgabe.Width = Me.Width - 50
        txtAusgabe.Left = 20
        txtAusgabe.Top = 30
        cmdExit.Top = Me.Height - cmdExit.Height - 2 * SystemInformation.CaptionHeight
        cmdExit.Left = (Me.Width - 240) / 3
        cmdDruck.Left = (Me.Width - 240) * 2 / 3 + 120
        cmdDruck.Top = cmdExit.Top
        txtAusgabe.Height = cmdExit.Top - txtAusgabe.Top - 12
    End Sub
End Class
