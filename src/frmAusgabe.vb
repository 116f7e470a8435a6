' Shows a block of report text in a read-only style window inside the main MDI form and prints it
' page by page with a monospaced font. While the window is open it disables two menu entries on
' the main form, and both closing paths turn them back on. The print button copies the box text
' into DruckString, and the PrintPage handler then eats that string one page at a time until
' nothing is left.
Imports System.Drawing.Printing
Partial Friend Class frmAusgabe

    ''' <summary>
    ''' A fresh default PageSettings is given to the print document on every print, so page choices
    ''' never carry over from an earlier run.
    ''' </summary>
    Private DruckseitenSettings As New PageSettings
    ''' <summary>
    ''' Holds the text still to be printed; PrintPage shortens it after each page and restores the
    ''' full text after the last one.
    ''' </summary>
    Private DruckString As String

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.MdiParent = frmMain
        frmMain.Show()


	End Sub

    ''' <summary>
    ''' Closing by any route re-enables the two menu entries and resets the shared counter SznZahl
    ''' to zero.
    ''' </summary>
    Private Sub frmAusgabe_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        frmMain.mnuKonsStat.Enabled = True
        frmMain.mnuProfilAnaP.Enabled = True
        SznZahl = 0
    End Sub

    Private Sub frmAusgabe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtAusgabe.Font = New System.Drawing.Font("Courier New", SGrad, System.Drawing.FontStyle.Regular, _
                   System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        ' The window is half as wide and 80 percent as tall as the main form, and is placed a
        ' quarter of the width in from the left.
        Me.Size = New System.Drawing.Size(0.5 * frmMain.Size.Width, 0.8 * frmMain.Height)
        Me.Left = 0.25 * frmMain.Size.Width
        Me.Top = 0.05 * frmMain.Height

        txtAusgabe.Width = Me.Width - 50
        txtAusgabe.Left = 20
        txtAusgabe.Height = Me.Height - 120 - cmdExit.Height
        txtAusgabe.Top = 30
        ' With the window 840 wide, the exit button sits at 200 and the print button at 520,
        ' splitting the free width into thirds.
        cmdExit.Left = (Me.Width - 240) / 3
        cmdExit.Top = txtAusgabe.Top + txtAusgabe.Height + 12
        cmdDruck.Left = (Me.Width - 240) * 2 / 3 + 120
        cmdDruck.Top = txtAusgabe.Top + txtAusgabe.Height + 12

        ' After the buttons are placed, the height is reset so that the window ends just below the
        ' buttons.
        Me.Height = cmdExit.Top + cmdExit.Height + 2 * SystemInformation.CaptionHeight

        Me.Text = X_frmAusgabe
        cmdDruck.Text = X_frmAusgabe_cmdDruck
        cmdExit.Text = X_frmAusgabe_cmdExit


        frmMain.mnuKonsStat.Enabled = False
        frmMain.mnuProfilAnaP.Enabled = False
    End Sub


    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Me.Close()
        frmMain.mnuKonsStat.Enabled = True
        frmMain.mnuProfilAnaP.Enabled = True

    End Sub

    Private Sub cmdDruck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDruck.Click
        Try

            Dim DruckenDialog As New PrintDialog 'damit will ich mir den ganzen Zirkus ersparen

            ' The document's page settings must be set before the dialog is shown, because the
            ' dialog reads them from the document.
            DruckDokument.DefaultPageSettings = DruckseitenSettings
            DruckString = txtAusgabe.Text
            DruckenDialog.Document = DruckDokument
            Dim ret As DialogResult
            ret = DruckenDialog.ShowDialog()
            If ret = DialogResult.OK Then
                DruckDokument.PrinterSettings = DruckenDialog.PrinterSettings
                DruckDokument.Print()
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Printer Error")
        End Try
    End Sub

    ''' <summary>
    ''' Prints as many characters as fit on one page and tells the printer whether more pages
    ''' follow.
    ''' </summary>
    Private Sub DruckDokument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DruckDokument.PrintPage
        Dim StringFormat As New StringFormat()
        Dim c As Integer
        Dim iStrAnfang As Integer 'gibt an, wie viele Zeilen auf der Seite belegt wurden
        Dim iSeitenzeichen As Integer 'Schriftgröße für den Druck
        Dim j, k, m, Descrzahl, Prozahl As Integer
        Dim iDruckText As String
        Dim DruckFont As Font
        Dim rectPrintingArea As RectangleF
        Dim sizeMeasured As SizeF

        ' The widest line is estimated as the longest DesName plus the longest ZusName plus two
        ' separator characters.
        Descrzahl = 0
        For j = 1 To DesZahl
            If Len(DesName(j)) > Descrzahl Then Descrzahl = Len(DesName(j))
        Next


        Prozahl = 0
        For j = 1 To DesZahl
            For m = 1 To ZusZahl(j)
                If Len(ZusName(j, m)) > Prozahl Then Prozahl = Len(ZusName(j, m))
            Next m
        Next j


        k = Descrzahl + Prozahl + 2

        iSeitenzeichen = 10

        ' The font shrinks as lines get wider. For example, k = 95 passes the 80 and 88 thresholds
        ' but not 100, which gives an 8 point font.
        If k > 80 Then iSeitenzeichen = 9
        If k > 88 Then iSeitenzeichen = 8
        If k > 100 Then iSeitenzeichen = 7
        If k > 114 Then iSeitenzeichen = 6
        If k > 133 Then iSeitenzeichen = 5

        DruckFont = New Font("Courier New", iSeitenzeichen)
        'Konstruieren des Druck-Rechtecks
        rectPrintingArea = New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, CType(e.MarginBounds.Height, Single))

        'Größe des Rechtecks
        sizeMeasured = New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - DruckFont.GetHeight(e.Graphics))

        'set the trimming value to word
        StringFormat.Trimming = StringTrimming.Word


        'Um die Anzahl der gedruckten characters zu bekommen, verwendet die Funktion
        'MeasureString den String, die Größe des ausgelegten Rechtecks
        'und den Font des zu druckenden Textes

        e.Graphics.MeasureString(DruckString, DruckFont, sizeMeasured, StringFormat, c, iStrAnfang)

        'Textstring, der auf die Seite paßt
        iDruckText = DruckString.Substring(0, c)

        'Text auf Grafikobjekt drucken
        e.Graphics.DrawString(iDruckText, DruckFont, Brushes.Black, rectPrintingArea, StringFormat)

        'gibt es Seiten, die folgen ?
        If c < DruckString.Length Then
            ' The printed part is cut off, so the next PrintPage call starts where this page
            ' ended.
            DruckString = DruckString.Substring(c)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' The full text is restored so that pressing the print button again prints everything
            ' from the start.
            DruckString = txtAusgabe.Text
        End If
        DruckFont.Dispose()
        StringFormat.Dispose()

    End Sub


    ''' <summary>
    ''' Buttons are pinned to the bottom edge, and the text box then fills the space down to 12
    ''' pixels above them.
    ''' </summary>
    Private Sub frmAusgabe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        txtAusgabe.Width = Me.Width - 50
        txtAusgabe.Left = 20
        txtAusgabe.Height = Me.Height - 105 - cmdExit.Height
        txtAusgabe.Top = 30
        cmdExit.Top = Me.Height - cmdExit.Height - 2 * SystemInformation.CaptionHeight
        cmdExit.Left = (Me.Width - 240) / 3
        cmdDruck.Left = (Me.Width - 240) * 2 / 3 + 120
        cmdDruck.Top = cmdExit.Top
        txtAusgabe.Height = cmdExit.Top - txtAusgabe.Top - 12
    End Sub
End Class
