' Shows the computed output text in a resizable form and lets the user act on one entry, picked by
' the number typed in txtSznNr. The entry is decoded from SznList into per-DesName choices, which
' are shown as a table, handed to frmSchritt or frmKomment, saved, filtered or printed. Load and
' FormClosed flip the same frmMain menu items in opposite directions, so the menus follow whether
' this form is open. Printing keeps the not-yet-printed text in DruckString from one PrintPage
' call to the next.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmSAusgabe
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kept for the form's lifetime, so every print job starts from the same page settings object.
    ''' </summary>
    Private DruckseitenSettings As New System.Drawing.Printing.PageSettings
    ''' <summary>
    ''' Text still waiting to be printed; each printed page cuts its characters off the front.
    ''' </summary>
    Private DruckString As String

    Private Sub frmSAusgabe_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing SznZahl makes every entry number fail the 1..SznZahl check used by the entry
        ' buttons.
        SznZahl = 0
        frmMain.mnuKorrelationen.Enabled = False
        frmMain.mnuBookOfReasons.Enabled = False
        frmMain.mnuConSelMan.Enabled = False
        frmMain.mnuDesPower.Enabled = False
        frmMain.mnuKonsStat.Enabled = True
        frmMain.mnuProfilAnaP.Enabled = True
        ' frmZusbest is closed only when FilterContext is 2, the value cmdFilter sets, so a filter
        ' window opened for another context stays open.
        If frmConSelMan.Visible = True Then
            frmConSelMan.Close()
        End If
        If frmZusbest.Visible = True And FilterContext = 2 Then
            frmZusbest.Close()
        End If
    End Sub

    Private Sub Me_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        txtAusgabe.Font = New System.Drawing.Font("Courier New", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ' Height is 80% of the main form's height, and Left centres the width against 90% of the
        ' main form's width.
        Me.Size = New System.Drawing.Size(1000, 0.8 * frmMain.Height)
        Me.Left = ((0.9 * frmMain.Size.Width - Me.Width) \ 2)
        Me.Top = 0.05 * frmMain.Height
        txtAusgabe.Width = Me.Width - 50
        txtAusgabe.Left = 20
        txtAusgabe.Height = Me.Height - 110 - cmdStatistik.Height
        txtAusgabe.Top = 30
        ' Buttons sit 9 pixels below the text box, and grpAnalyse is raised 9 pixels so its frame
        ' lines up with them.
        Dim a As Integer = txtAusgabe.Top + txtAusgabe.Height + 9
        cmdStatistik.Top = a
        cmdFilter.Top = a
        cmdDrucken.Top = a
        cmdSpeichern.Top = a
        cmdTableau.Top = a
        grpAnalyse.Top = a - 9
        cmdStatistik.Left = 50
        ' Each button is placed 10 pixels right of the one before, so the row follows the
        ' localised caption widths.
        cmdFilter.Left = cmdStatistik.Left + cmdStatistik.Width + 10
        cmdDrucken.Left = cmdFilter.Left + cmdFilter.Width + 10
        cmdSpeichern.Left = cmdDrucken.Left + cmdDrucken.Width + 10
        cmdTableau.Left = cmdSpeichern.Left + cmdSpeichern.Width + 10
        grpAnalyse.Left = cmdTableau.Left + cmdTableau.Width + 10
        Me.Text = X_frmSAusgabe
        cmdDrucken.Text = X_frmSAusgabe_Drucken
        cmdSA.Text = X_frmSAusgabe_SA
        cmdLT.Text = X_frmSAusgabe_LT
        cmdKom.Text = X_frmSAusgabe_Ko
        cmdSpeichern.Text = X_frmSAusgabe_Speichern
        cmdFilter.Text = Trim$(X_Filter_frm)
        cmdStatistik.Text = X_frmSAusgabe_Statistik
        cmdTableau.Text = X_frmSAusgabe_Tableau
        If OptAus3 Then cmdLT.Enabled = False Else cmdLT.Enabled = True
        ' With EnsZahl above zero, cmdLT is enabled even when OptAus3 disabled it above, and the
        ' buttons that work on a single selection are disabled.
        If EnsZahl > 0 Then
            cmdSA.Enabled = False
            cmdLT.Enabled = True
            cmdKom.Enabled = False
            cmdFilter.Enabled = False
        End If
        frmMain.mnuKorrelationen.Enabled = True
        frmMain.mnuBookOfReasons.Enabled = True
        frmMain.mnuKonsStat.Enabled = False
        frmMain.mnuProfilAnaP.Enabled = False
        ' ConSelMan and DesPower are offered only when EnsZahl is zero; FormClosed disables them
        ' again in every case.
        If EnsZahl = 0 Then
            frmMain.mnuConSelMan.Enabled = True
            frmMain.mnuDesPower.Enabled = True
        End If
    End Sub

    Private Sub cmdSpeichern_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSpeichern.Click
        Dim FileName As String
        ' Errors in the dialog or in SLMSpeichern all end in the same Speicherfehler message.
        On Error GoTo ErrHandler
        frmMain.dlgFileSave.FileName = ""
        frmMain.dlgFileSave.Filter = SLMFilter
        frmMain.dlgFileSave.FilterIndex = 1
        frmMain.dlgFileSave.Title = X_SaveSLM
        If frmMain.dlgFileSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        FileName = frmMain.dlgFileSave.FileName
        SLMSpeichern(FileName)
        ' The chosen name stays in the shared dialog as the default for the next save.
        frmMain.dlgFileSave.FileName = FileName
        Exit Sub
    ErrHandler:
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub cmdFilter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilter.Click
        ' An open filter window is closed first, so Show always opens it fresh with the settings
        ' below.
        If Not (frmZusbest.Visible = False) Then
            frmZusbest.Close()
        End If
        FilterContext = 2
        frmZusbest.Show()
        frmZusbest.Text = Trim$(X_Filter_frm)
        ForceFlag = False
    End Sub

    Private Sub cmdSA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSA.Click
        Dim j, k As Integer

        k = Val(txtSznNr.Text)
        ' Val returns 0 for empty or non-numeric text, so such input exits here like an
        ' out-of-range number.
        If k < 1 Or k > SznZahl Then Exit Sub
        WahlFlag = True
        ' Choice j is the digit at character 2*j of the entry; for "a3b1", Wahl(1)=3 and
        ' Wahl(2)=1.
        For j = 1 To DesZahl
            Wahl(j) = Val(Mid(SznList(k), 2 * j, 1))
        Next j
        ' WahlFlag stays True only while GenSchritt runs, and frmSchritt is hidden while it is
        ' regenerated.
        frmSchritt.Visible = False
        GenSchritt()
        frmSchritt.Show()
        frmSchritt.Visible = True
        WahlFlag = False
    End Sub

    Private Sub cmdStatistik_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStatistik.Click
        frmOptEnsStat.Show()
    End Sub

    Private Sub cmdDrucken_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDrucken.Click
        Try
            Dim pd As New PrintDialog
            DruckDokument.DefaultPageSettings = DruckseitenSettings
            ' A fresh copy of the text box's text, so a job cut short earlier does not leave a
            ' partial string behind.
            DruckString = txtAusgabe.Text
            pd.Document = DruckDokument
            Dim result As DialogResult = pd.ShowDialog()
            If result = DialogResult.OK Then
                DruckDokument.PrinterSettings = pd.PrinterSettings
                DruckDokument.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Printer error")
        End Try
    End Sub

    Private Sub DruckDokument_PrintPage_1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DruckDokument.PrintPage
        Dim zeichenAnzahl, zeilenAnzahl As Integer
        Dim zeichenBereich As String
        Dim format As New StringFormat()
        Dim j, k, l As Integer
        Dim FNtmp As Integer = 0
        Dim laenge, MaxZusLaenge As Integer
        Dim lesefont As Font
        Dim filledrect As RectangleF
        Dim margins As SizeF
        For j = 1 To DesZahl
            If VB.Len(DesName(j)) > FNtmp Then FNtmp = VB.Len(DesName(j))
        Next j

        MaxZusLaenge = 0
        For j = 1 To DesZahl
            For k = 1 To ZusZahl(j)
                If VB.Len(ZusName(j, k)) > MaxZusLaenge Then MaxZusLaenge = VB.Len(ZusName(j, k))
            Next k
        Next j
        ' The longest DesName plus the longest ZusName plus two columns sets the font size; for
        ' 40+50+2=92 the size is 8 point.
        laenge = FNtmp + MaxZusLaenge + 2
        FNtmp = 10
        If laenge > 80 Then FNtmp = 9
        If laenge > 88 Then FNtmp = 8
        If laenge > 100 Then FNtmp = 7
        If laenge > 114 Then FNtmp = 6
        If laenge > 133 Then FNtmp = 5
        lesefont = New Font("Courier New", FNtmp)
        filledrect = New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' One line height is taken off the measuring area, so the last measured line is not
        ' clipped at the bottom margin.
        margins = New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - lesefont.GetHeight(e.Graphics))
        format.Trimming = StringTrimming.Word

        ' MeasureString returns how many characters fit on this page; only those are drawn, and
        ' the rest carries over.
        e.Graphics.MeasureString(DruckString, lesefont, margins, format, zeichenAnzahl, zeilenAnzahl)

        zeichenBereich = DruckString.Substring(0, zeichenAnzahl)
        e.Graphics.DrawString(zeichenBereich, lesefont, Brushes.Black, filledrect, format)
        If zeichenAnzahl < DruckString.Length Then
            DruckString = DruckString.Substring(zeichenAnzahl)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' After the last page the full text is restored, so a later print starts from the
            ' beginning.
            DruckString = txtAusgabe.Text
        End If
        lesefont.Dispose()
        format.Dispose()
    End Sub

    Private Sub cmdLT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLT.Click
        Dim s, zl1, zl2, z As String
        Dim FNtmp, Lang, j, k, Spruch, l As Integer

        Spruch = Val(txtSznNr.Text)
        If Spruch < 1 Or Spruch > SznZahl Then Exit Sub

        FNtmp = 0
        For j = 1 To DesZahl
            If VB.Len(DesName(j)) > FNtmp Then FNtmp = VB.Len(DesName(j))
        Next j

        Lang = 0
        For j = 1 To DesZahl
            For k = 1 To ZusZahl(j)
                If VB.Len(ZusName(j, k)) > Lang Then Lang = VB.Len(ZusName(j, k))
            Next k
        Next j
        zl1 = ""
        zl2 = ""
        ' The rule lines match a table row: name column, ": ", then value column.
        For j = 1 To FNtmp + Lang + 2
            zl1 = zl1 & "="
            zl2 = zl2 & "-"
        Next j
        s = X_frmSAusgabe_Proto9 & Str(Spruch) & vbCrLf
        If SznTitel(Spruch) <> "" Then s = s & X_frmSAusgabe_Proto9a & SznTitel(Spruch) & vbCrLf
        ' The weight, Str(KO), NIK and W header lines appear only when EnsZahl is zero, and the
        ' first and third of these also need OptWeight above 1 or Imax above 0.
        If OptWeight > 1 And EnsZahl = 0 Then s = s & X_frmSAusgabe_Proto10 & Str(gList(Spruch)) & vbCrLf
        If EnsZahl = 0 Then s = s & X_frmSAusgabe_Proto11 & Str(KO(Spruch)) & vbCrLf
        If Imax > 0 And EnsZahl = 0 Then s = s & X_frmSAusgabe_Proto16 & Str(NIK(Spruch)) & vbCrLf
        If EnsZahl = 0 Then s = s & X_frmSAusgabe_Proto12 & Str(W(Spruch)) & vbCrLf
        s = s & zl2 & vbCrLf
        For j = 1 To DesZahl
            z = DesName(j)
            ' Names are padded to the longest name length so that the colons line up.
            If VB.Len(z) > FNtmp Then z = Mid$(z, 1, FNtmp)
            Do While VB.Len(z) < FNtmp
                z = z & " "
            Loop
            s = s & z & ": "
            ' Uses the same digit-at-2*j decoding as cmdSA, then pads the chosen ZusName to the
            ' widest value.
            k = Val(Mid(SznList(Spruch), 2 * j, 1))
            z = ZusName(j, k)
            If VB.Len(z) > Lang Then z = Mid$(z, 1, Lang)
            Do While VB.Len(z) < Lang
                z = z & " "
            Loop
            s = s & z & " "
            s = s & vbCrLf
        Next j
        s = s & zl1 & vbCrLf
        s = s & vbCrLf
        frmTxtAusgabe.Show()
        frmTxtAusgabe.txtAusgabe.Text = s
    End Sub

    Private Sub cmdKom_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKom.Click
        Dim j, Spruch As Integer
        Spruch = Val(txtSznNr.Text)
        If Spruch < 1 Or Spruch > SznZahl Then Exit Sub
        WahlFlag = True
        For j = 1 To DesZahl
            Wahl(j) = Val(Mid(SznList(Spruch), 2 * j, 1))
        Next j
        frmKomment.Show()
        ' Sprache 1, 2 and 3 pick the German, English or Spanish comment routine; any other value
        ' shows frmKomment without calling one.
        Select Case (Sprache)
            Case 1
                Kommentar_dt()
            Case 2
                Kommentar_en()
            Case 3
                Kommentar_es()
        End Select
    End Sub

    Private Sub cmdTableau_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTableau.Click
        frmTableau.Show()
    End Sub

    Private Sub frmSAusgabe_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        txtAusgabe.Width = Me.Width - 50
        txtAusgabe.Left = 20
        ' Resize uses a 103-pixel margin and a 10-pixel gap, and it moves the controls vertically
        ' only.
        txtAusgabe.Height = Me.Height - 103 - cmdStatistik.Height
        txtAusgabe.Top = 30
        Dim a As Integer = txtAusgabe.Top + txtAusgabe.Height + 10
        cmdStatistik.Top = a
        cmdFilter.Top = a
        cmdDrucken.Top = a
        cmdSpeichern.Top = a
        cmdTableau.Top = a
        grpAnalyse.Top = a - 9
    End Sub

End Class
