''' <summary>
''' Lets the user edit the cross-impact matrix shown in grdEdit and copies the edited grid back into
''' the shared CIM array when cmdEnde is pressed. Load disables frmMain's menus and toolbar buttons.
''' FormClosing re-enables them unless it cancels the close because CimOpen and FlagMod are both
''' set. Depending on NumberFlag, cells hold numbers (0 or 2) or strings of one to three plus or
''' minus signs coloured green or red (1), and the up/down buttons and CellValueChanged keep that
''' format. Right-clicks and double-clicks map grid positions back to descriptor and variant indices
''' to open text, chart and pathway windows.
''' </summary>
Friend Class frmEdit
	Inherits System.Windows.Forms.Form
	Private DruckseitenSettings As New System.Drawing.Printing.PageSettings
	''' <summary>
	''' Set by any cell edit, button step or caption change and cleared in Load; while CimOpen is
	''' also set, FormClosing refuses to close.
	''' </summary>
	Private FlagMod As Boolean

	Private Sub frmEdit_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		Dim i, j, h As Integer

		grdEdit.Visible = True

		' Starts from a fraction of frmMain's size, then shrinks the grid to its content below;
		' the grid stays 50 pixels narrower and 140 pixels shorter than the form, and that gap is
		' kept when the form is cut to fit.
		Me.Width = 0.9 * frmMain.Width
		Me.Height = 0.85 * frmMain.Height

		grdEdit.Width = Me.Width - 50
		grdEdit.Height = Me.Height - 140

		' h sums all row heights plus 3; if that fits inside the grid, the grid is cut to exactly
		' h and FlagD becomes False. Example: 10 rows of 22 pixels give h = 223, so a 600-pixel
		' grid becomes 223 high and the form 363.
		h = 3
		Dim FlagD As Boolean = True
		For i = 0 To grdEdit.RowCount - 1
			h += grdEdit.Rows(i).Height
		Next i
		If grdEdit.Height > h Then
			grdEdit.Height = h
			Me.Height = h + 140
			FlagD = False
		End If

		' The width allowance is 25 instead of 3 when the rows did not all fit, that is when the
		' grid must scroll vertically.
		If FlagD Then
			j = 25
		Else
			j = 3
		End If
		For i = 0 To grdEdit.ColumnCount - 1
			j += grdEdit.Columns(i).Width
		Next i
		If grdEdit.Width > j Then
			grdEdit.Width = j
			Me.Width = j + 50
		End If
		' Minimum width so the four buttons placed below still fit; their row starts 163 pixels
		' left of the form's centre.
		If Me.Width < 400 Then Me.Width = 400

		Me.Top = 20
		Me.Left = frmMain.Width / 2 - Me.Width / 2 - 10

		cmdAuf.Top = grdEdit.Height + 35
		cmdAb.Top = grdEdit.Height + 35
		cmdEnde.Top = grdEdit.Height + 35
		cmdDruck.Top = grdEdit.Height + 35
		cmdAuf.Left = Me.Width / 2 - 163
		cmdAb.Left = cmdAuf.Left + cmdAuf.Width + 10
		cmdEnde.Left = cmdAb.Left + cmdAb.Width + 25
		cmdDruck.Left = cmdEnde.Left + cmdEnde.Width + 10
	End Sub

	Private Sub frmEdit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' Closing with unsaved edits while the matrix is still open is cancelled and frmJaNein is
		' shown, with JaNein = 4 left for that form to read; the menus then stay locked.
		If CimOpen And FlagMod Then
			e.Cancel = True
			JaNein = 4
            frmJaNein.Show()
        End If
		' The menu and toolbar items enabled here must match the set Load disables, or items stay
		' locked after editing.
		If e.Cancel = False Then
            frmMain.mnuDatei.Enabled = True
            frmMain.mnuBearbeiten.Enabled = True
            frmMain.mnuAuswertung.Enabled = True
            frmMain.mnuBooks.Enabled = True
            frmMain.mnuPresentation.Enabled = True
            frmMain.mnuOptionen.Enabled = True

            frmMain.ToolStripButton1.Enabled = True
            frmMain.ToolStripButton2.Enabled = True
            frmMain.ToolStripButton3.Enabled = True
            frmMain.ToolStripButton4.Enabled = True
            frmMain.ToolStripButton5.Enabled = True
            frmMain.ToolStripButton6.Enabled = True
            frmMain.ToolStripButton8.Enabled = True
            frmMain.ToolStripButton9.Enabled = True
            frmMain.ToolStripButton10.Enabled = True
        End If

        ' Runs whether or not the close was cancelled, so a pathways window opened by a
        ' double-click is closed either way.
        frmPathways.Close()
	End Sub

	Private Sub frmEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' The caption is set before FlagMod is cleared, so the TextChanged it raises does not
		' count as an edit.
		Me.Text = " Cross-Impact Matrix"
		cmdDruck.Text = X_Edit_cmdDruck
		cmdEnde.Text = X_Edit_cmdEnde
		FlagMod = False
		' CimMod starts from ModSave; CellValueChanged later sets it True.
		CimMod = ModSave
        frmMain.mnuDatei.Enabled = False
        frmMain.mnuBearbeiten.Enabled = False
        frmMain.mnuAuswertung.Enabled = False
        frmMain.mnuBooks.Enabled = False
        frmMain.mnuPresentation.Enabled = False
        frmMain.mnuOptionen.Enabled = False

        frmMain.ToolStripButton1.Enabled = False
        frmMain.ToolStripButton2.Enabled = False
        frmMain.ToolStripButton3.Enabled = False
        frmMain.ToolStripButton4.Enabled = False
        frmMain.ToolStripButton5.Enabled = False
        frmMain.ToolStripButton6.Enabled = False
        frmMain.ToolStripButton8.Enabled = False
        frmMain.ToolStripButton9.Enabled = False
        frmMain.ToolStripButton10.Enabled = False

    End Sub

    Private Sub cmdDruck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDruck.Click
        Try
            Dim DruckDialog As New System.Windows.Forms.PrintDialog
            DruckDokument.DefaultPageSettings.Landscape = True
            ' Removing before adding keeps exactly one DruckGrafik handler on DruckDokument, so
            ' repeated clicks do not print each page several times.
            RemoveHandler DruckDokument.PrintPage, AddressOf DruckGrafik
            AddHandler DruckDokument.PrintPage, AddressOf DruckGrafik
            Dim BStatus As DialogResult
            BStatus = DruckDialog.ShowDialog
            ' Only a confirmed dialog prints, using the printer chosen there; any exception is
            ' shown in a message box.
            If BStatus = DialogResult.OK Then
                DruckDokument.PrinterSettings = DruckDialog.PrinterSettings
                DruckDokument.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "Printer Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the grid back into CIM, recomputes CIMax, unlocks the analysis menus and closes the
    ''' form.
    ''' </summary>
    Private Sub cmdEnde_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnde.Click
        Dim zaehlerz, zaehlerszus, j, i, zaehlers, zaehlersz, tmp As Integer
        grdEdit.Visible = False
        ' Full layout: row 2 and column 0 precede descriptor 1, and every descriptor adds a header
        ' row and column before its variants. Example with ZusZahl = {2, 3}: descriptor 1's
        ' variants are rows 3-4 and columns 1-2, descriptor 2's are rows 6-8 and columns 4-6.
        If OptDesTyp1 Then
            j = 1
            For zaehlerz = 1 To DesZahl
                j = j + 1
                For zaehlerszus = 1 To ZusZahl(zaehlerz)
                    j = j + 1
                    i = -1
                    For zaehlers = 1 To DesZahl
                        i = i + 1
                        For zaehlersz = 1 To ZusZahl(zaehlers)
                            i = i + 1
                            ' Blocks where a descriptor meets itself are read only when Diag = 1;
                            ' otherwise their CIM entries keep their old values.
                            If Not (zaehlerz = zaehlers) Or Diag = 1 Then
                                If NumberFlag = 0 Or NumberFlag = 2 Then
                                    ' CInt rounds the parsed number; text that Val cannot parse
                                    ' gives 0.
                                    CIM(zaehlerz, zaehlerszus, zaehlers, zaehlersz) = CInt(Val(grdEdit(i, j).Value))
                                End If
                                If NumberFlag = 1 Then
                                    ' In sign mode the magnitude is the string length and red
                                    ' makes it negative, so a red "--" stores -2.
                                    tmp = Len(grdEdit(i, j).Value)
                                    CIM(zaehlerz, zaehlerszus, zaehlers, zaehlersz) = tmp
                                    If grdEdit(i, j).Style.ForeColor = Color.Red Then
                                        CIM(zaehlerz, zaehlerszus, zaehlers, zaehlersz) = -CIM(zaehlerz, zaehlerszus, zaehlers, zaehlersz)
                                    End If
                                End If
                            End If
                        Next zaehlersz
                    Next zaehlers
                Next zaehlerszus
            Next zaehlerz
        Else
            ' Compact layouts have one cell per descriptor pair, at rows and columns 1 to DesZahl,
            ' and the variant block is derived from that single value.
            j = 0
            For zaehlerz = 1 To DesZahl
                j = j + 1
                i = 0
                For zaehlers = 1 To DesZahl
                    i = i + 1
                    If Not (zaehlerz = zaehlers) Or Diag = 1 Then
                        If OptDesTyp2 Or OptDesTyp3 Then
                            If NumberFlag = 0 Or NumberFlag = 2 Then
                                CIM(zaehlerz, 2, zaehlers, 2) = CInt(Val(grdEdit(i, j).Value))
                            End If
                            If NumberFlag = 1 Then
                                tmp = Len(grdEdit(i, j).Value)
                                CIM(zaehlerz, 2, zaehlers, 2) = tmp
                                If grdEdit(i, j).Style.ForeColor = Color.Red Then
                                    CIM(zaehlerz, 2, zaehlers, 2) = -CIM(zaehlerz, 2, zaehlers, 2)
                                End If
                            End If
                        End If
                        If OptDesTyp4 Then
                            If NumberFlag = 0 Or NumberFlag = 2 Then
                                CIM(zaehlerz, 3, zaehlers, 3) = CInt(Val(grdEdit(i, j).Value))
                            End If
                            If NumberFlag = 1 Then
                                tmp = Len(grdEdit(i, j).Value)
                                CIM(zaehlerz, 3, zaehlers, 3) = tmp
                                If grdEdit(i, j).Style.ForeColor = Color.Red Then
                                    CIM(zaehlerz, 3, zaehlers, 3) = -CIM(zaehlerz, 3, zaehlers, 3)
                                End If
                            End If
                        End If
                        ' For a stored value v: type 2 keeps v at (2,2), sets (2,1) to -v and row
                        ' 1 to 0; type 3 gives (1,1) = v and (1,2) = (2,1) = -v; type 4 keeps v at
                        ' (3,3) and (1,1), puts -v at (1,3) and (3,1) and zeros the rest. Example
                        ' v = 2 under type 3: (1,1) = 2, (1,2) = -2, (2,1) = -2, (2,2) = 2.
                        If OptDesTyp2 Then
                            CIM(zaehlerz, 2, zaehlers, 1) = -CIM(zaehlerz, 2, zaehlers, 2)
                            CIM(zaehlerz, 1, zaehlers, 1) = 0
                            CIM(zaehlerz, 1, zaehlers, 2) = 0
                        End If
                        If OptDesTyp3 Then
                            CIM(zaehlerz, 2, zaehlers, 1) = -CIM(zaehlerz, 2, zaehlers, 2)
                            CIM(zaehlerz, 1, zaehlers, 2) = -CIM(zaehlerz, 2, zaehlers, 2)
                            CIM(zaehlerz, 1, zaehlers, 1) = CIM(zaehlerz, 2, zaehlers, 2)
                        End If
                        If OptDesTyp4 Then
                            CIM(zaehlerz, 1, zaehlers, 1) = CIM(zaehlerz, 3, zaehlers, 3)
                            CIM(zaehlerz, 1, zaehlers, 2) = 0
                            CIM(zaehlerz, 1, zaehlers, 3) = -CIM(zaehlerz, 3, zaehlers, 3)
                            CIM(zaehlerz, 2, zaehlers, 1) = 0
                            CIM(zaehlerz, 2, zaehlers, 2) = 0
                            CIM(zaehlerz, 2, zaehlers, 3) = 0
                            CIM(zaehlerz, 3, zaehlers, 1) = -CIM(zaehlerz, 3, zaehlers, 3)
                            CIM(zaehlerz, 3, zaehlers, 2) = 0
                        End If
                    End If
                Next zaehlers
            Next zaehlerz
        End If

        ' CIMax becomes the largest positive entry; starting from 0, it stays 0 when no entry is
        ' positive.
        CIMax = 0
        For zaehlerz = 1 To DesZahl
            For zaehlerszus = 1 To ZusZahl(zaehlerz)
                For zaehlers = 1 To DesZahl
                    For zaehlersz = 1 To ZusZahl(zaehlers)
                        If CIM(zaehlerz, zaehlerszus, zaehlers, zaehlersz) > CIMax Then
                            CIMax = CIM(zaehlerz, zaehlerszus, zaehlers, zaehlersz)
                        End If
                    Next zaehlersz
                Next zaehlers
            Next zaehlerszus
        Next zaehlerz

        ' CIMFlag marks the matrix as available, and the menus below become usable for analyses on
        ' it.
        CIMFlag = True

        frmMain.mnuDzlSpeichern.Enabled = True
        frmMain.mnuProjectInfo.Enabled = True

        frmMain.mnuCiStandard.Enabled = True
        frmMain.mnuCiStatAtt.Enabled = True
        frmMain.mnuSystemGrid.Enabled = True

        frmMain.mnuProfilAnaP.Enabled = True

        frmMain.mnuCiEinzel.Enabled = True

        frmMain.mnuKonsStat.Enabled = True
        frmMain.mnuEinflAna.Enabled = True
        frmMain.mnuDzlBearbeiten.Enabled = True
        frmMain.mnuFaktor.Enabled = True

        frmMain.mnuTransponieren.Enabled = True
        frmMain.mnuCiEnsMit.Enabled = False
        frmMain.mnuCIEnsDis.Enabled = False
        frmMain.mnuZusBest.Enabled = True

        frmMain.mnuPresentation.Enabled = True

        ' CimOpen is cleared before Close so FormClosing does not cancel even though FlagMod is
        ' set.
        CimOpen = False

        Me.Close()
    End Sub

    ''' <summary>
    ''' Steps the current cell one down; read-only cells are left alone.
    ''' </summary>
    Private Sub cmdAb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAb.Click
        If grdEdit.CurrentCell.ReadOnly Then Exit Sub
        If NumberFlag = 0 Or NumberFlag = 2 Then
            ' Str puts a leading space before non-negative numbers, which Val reads back
            ' unchanged.
            grdEdit.CurrentCell.Value = Str(Val(grdEdit.CurrentCell.Value) - 1)
        End If
        If NumberFlag = 1 Then
            ' Sign mode treats the cell as a level from -3 to 3 (its length, negated when red),
            ' lowers it by one unless already -3 and rewrites it as that many signs. Example:
            ' green "+" (1) becomes 0, an empty black cell; red "--" (-2) becomes "---". Green for
            ' positive levels comes from CellValueChanged when the new value is assigned.
            Dim i As Integer = Len(grdEdit.CurrentCell.Value)
            If grdEdit.CurrentCell.Style.ForeColor = Color.Red Then i = -i
            If i > -3 Then i = i - 1
            If i < 0 Then grdEdit.CurrentCell.Value = StrDup(Math.Abs(i), "-")
            If i >= 0 Then grdEdit.CurrentCell.Value = StrDup(i, "+")
            If i = 0 Then grdEdit.CurrentCell.Style.ForeColor = Color.Black
            If i < 0 Then grdEdit.CurrentCell.Style.ForeColor = Color.Red
        End If
        grdEdit.Focus()
        FlagMod = True
    End Sub

    ''' <summary>
    ''' Mirror of cmdAb_Click: numbers rise by one and sign levels rise to at most 3; red for
    ''' negative levels comes from CellValueChanged.
    ''' </summary>
    Private Sub cmdAuf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAuf.Click
        If grdEdit.CurrentCell.ReadOnly Then Exit Sub
        If NumberFlag = 0 Or NumberFlag = 2 Then
            grdEdit.CurrentCell.Value = Str(Val(grdEdit.CurrentCell.Value) + 1)
        End If
        If NumberFlag = 1 Then
            Dim i As Integer = Len(grdEdit.CurrentCell.Value)
            If grdEdit.CurrentCell.Style.ForeColor = Color.Red Then i = -i
            If i < 3 Then i = i + 1
            If i < 0 Then grdEdit.CurrentCell.Value = StrDup(Math.Abs(i), "-")
            If i >= 0 Then grdEdit.CurrentCell.Value = StrDup(i, "+")
            If i = 0 Then grdEdit.CurrentCell.Style.ForeColor = Color.Black
            If i > 0 Then grdEdit.CurrentCell.Style.ForeColor = Color.Green
        End If
        grdEdit.Focus()
        FlagMod = True
    End Sub

    Private Sub frmEdit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        FlagMod = True
    End Sub

    ''' <summary>
    ''' Hands the page's margin rectangle as left, top, right and bottom to the full-layout or
    ''' compact print routine, matching the layout chosen by OptDesTyp1.
    ''' </summary>
    Private Sub DruckGrafik(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        If OptDesTyp1 Then
            CIMDruck(e.Graphics, e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Left + e.MarginBounds.Width, e.MarginBounds.Top + e.MarginBounds.Height)
        Else
            CIMDruck_bin(e.Graphics, e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Left + e.MarginBounds.Width, e.MarginBounds.Top + e.MarginBounds.Height)
        End If
    End Sub
    Private Sub grdEdit_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdEdit.CellValueChanged
        Dim i, k As Integer
        Dim Eintrag, z As String
        Dim FlagS As Boolean
        ' Any change marks both the form and CimMod as modified.
        FlagMod = True
        CimMod = True
        ' In sign mode a visible form normalises the entry; while the form is hidden, values
        ' written to the grid are kept as they are.
        If NumberFlag = 1 And Me.Visible = True Then
            Eintrag = grdEdit.CurrentCell.Value
            k = Len(Eintrag)
            ' Only the first three characters are checked. Text that does not start with a sign,
            ' or that mixes signs within them, becomes empty; otherwise it turns green or red and
            ' is cut to three. Examples: "++++" gives green "+++", "+-" gives empty, "7" gives
            ' empty.
            If k > 3 Then k = 3
            If Mid(Eintrag, 1, 1) <> "+" And Mid(Eintrag, 1, 1) <> "-" Then
                Eintrag = ""
            End If
            grdEdit.CurrentCell.Style.ForeColor = Color.Black
            If Mid(Eintrag, 1, 1) = "+" Then
                FlagS = True
                For i = 1 To k
                    If Mid(Eintrag, i, 1) <> "+" Then FlagS = False
                Next i
                If FlagS = True Then
                    grdEdit.CurrentCell.Style.ForeColor = Color.Green
                Else
                    Eintrag = ""
                End If
            End If
            If Mid(Eintrag, 1, 1) = "-" Then
                FlagS = True
                For i = 1 To k
                    If Mid(Eintrag, i, 1) <> "-" Then FlagS = False
                Next i
                If FlagS = True Then
                    grdEdit.CurrentCell.Style.ForeColor = Color.Red
                Else
                    Eintrag = ""
                End If
            End If
            If Len(Eintrag) > 3 Then
                Eintrag = Mid(Eintrag, 1, 3)
            End If
            grdEdit.CurrentCell.Value = Eintrag
        End If
    End Sub

    ''' <summary>
    ''' Right-click actions depend on EditKontext: 1 opens frmTexte for the clicked cell, and 2 and
    ''' 3 chart one row or column of values in frmGrafik.
    ''' </summary>
    Private Sub grdEdit_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdEdit.MouseClick
        Dim tmp3, tmp2, i, tmp1, j, k As Integer

        If e.Button = Windows.Forms.MouseButtons.Right And EditKontext = 1 Then
            frmTexte.Close()
            tmp2 = grdEdit.CurrentCell.ColumnIndex
            tmp1 = grdEdit.CurrentCell.RowIndex
            ' The top-left cell stands for the project itself, passed as DesZ = DesS = 0.
            If tmp2 = 0 And tmp1 = 0 Then
                DesZ = 0
                DesS = 0
                frmTexte.Show()
                frmTexte.Text = X_PInfo
            Else
                If OptDesTyp1 Then
                    If tmp1 < 2 Then Exit Sub
                    ' Walks descriptor blocks of ZusZahl + 1 columns until their total reaches the
                    ' column index. Example with ZusZahl = {2, 3}: column 2 gives DesS = 1, and
                    ' column 4 gives DesS = 2. Rows are mapped the same way after dropping the
                    ' first row.
                    tmp3 = 0
                    DesS = 0
                    Do While tmp3 < tmp2
                        DesS += 1
                        tmp3 = tmp3 + ZusZahl(DesS) + 1
                    Loop
                    tmp3 = 0
                    DesZ = 0
                    Do While tmp3 < tmp1 - 1
                        DesZ += 1
                        tmp3 = tmp3 + ZusZahl(DesZ) + 1
                    Loop
                Else
                    DesZ = tmp1
                    DesS = tmp2
                End If
                If tmp1 = 0 Then Exit Sub
                If tmp1 = 1 And OptDesTyp1 Then Exit Sub
                ' Header rows have no text window, and neither do self-pairs unless Diag = 1.
                If DesZ = DesS And Diag = 0 Then Exit Sub
                frmTexte.Show()
                ' Column 0 refers to a single descriptor, and other columns to the pair row ->
                ' column.
                If tmp2 = 0 Then
                    frmTexte.Text = DesNameK(DesZ)
                Else
                    frmTexte.Text = DesNameK(DesZ) + "->" + DesNameK(DesS)
                End If
            End If
        End If

        If e.Button = Windows.Forms.MouseButtons.Right And EditKontext = 2 Then
            tmp2 = grdEdit.CurrentCell.ColumnIndex
            tmp1 = grdEdit.CurrentCell.RowIndex
            If tmp2 = 0 And tmp1 > 0 Then
                Dim tmp01, tmp02 As Integer
                ' Maps the row to descriptor tmp01 and variant tmp02; variant 0 means a descriptor
                ' header row. Example with ZusZahl = {2, 3}: row 3 is (1, 1), row 5 is a header,
                ' row 6 is (2, 1).
                If OptDesTyp1 Then
                    If tmp1 <= 2 Then Exit Sub
                    tmp01 = 1
                    tmp02 = -1
                    For i = 1 To tmp1 - 1
                        tmp02 = tmp02 + 1
                        If tmp02 > ZusZahl(tmp01) Then
                            tmp01 = tmp01 + 1
                            tmp02 = 0
                        End If
                    Next i
                    If tmp02 = 0 Then Exit Sub
                    ' Copies the row into YWert indexed by column number. Header-column positions
                    ' are skipped and keep earlier contents. YWert(0) receives the index one past
                    ' the last variant column, which is 7 for ZusZahl = {2, 3}.
                    tmp3 = 0
                    For j = 1 To DesZahl
                        For k = 1 To ZusZahl(j)
                            tmp3 = tmp3 + 1
                            YWert(tmp3) = Val(grdEdit(tmp3, tmp1).Value)
                        Next k
                        tmp3 = tmp3 + 1
                    Next j
                    YWert(0) = tmp3
                Else
                End If
                frm = frmGrafik
                Offset = 0
                GraphType = 1
                frm.Show()
                frmGrafik.Text = frmMain.mnuKorrelationen.Text + " " + DesName(tmp01) + ": " + ZusName(tmp01, tmp02)
            End If
        End If

        If e.Button = Windows.Forms.MouseButtons.Right And EditKontext = 3 Then
            tmp2 = grdEdit.CurrentCell.ColumnIndex
            tmp1 = grdEdit.CurrentCell.RowIndex
            If tmp2 = 0 And tmp1 > 0 Then
                Dim tmp01, tmp02 As Integer
                If OptDesTyp1 Then
                    If tmp1 <= 2 Then Exit Sub
                    tmp01 = 1
                    tmp02 = -1
                    For i = 1 To tmp1 - 1
                        tmp02 = tmp02 + 1
                        If tmp02 > ZusZahl(tmp01) Then
                            tmp01 = tmp01 + 1
                            tmp02 = 0
                        End If
                    Next i
                    If tmp02 = 0 Then Exit Sub
                    tmp3 = 0
                    For j = 1 To DesZahl
                        For k = 1 To ZusZahl(j)
                            tmp3 = tmp3 + 1
                            YWert(tmp3) = Val(grdEdit(tmp3, tmp1).Value)
                        Next k
                        tmp3 = tmp3 + 1
                    Next j
                    YWert(0) = tmp3
                Else
                End If
                frm = frmGrafik
                Offset = 0
                GraphType = 1
                frm.Show()
                frmGrafik.Text = frmMain.mnuProfilAnaP.Text + ": " + ZusName(tmp01, tmp02) + " ->"
            End If
            ' A click in the first two rows charts a column instead; the column maps to descriptor
            ' and variant as in cmdEnde's layout, and YWert(n) is read from row n + 2.
            If tmp2 > 0 And tmp1 < 2 Then
                Dim tmp01, tmp02 As Integer
                If OptDesTyp1 Then
                    tmp01 = 1
                    tmp02 = 0
                    For i = 1 To tmp2
                        tmp02 = tmp02 + 1
                        If tmp02 > ZusZahl(tmp01) Then
                            tmp01 = tmp01 + 1
                            tmp02 = 0
                        End If
                    Next i
                    If tmp02 = 0 Then Exit Sub
                    tmp3 = 0
                    For j = 1 To DesZahl
                        For k = 1 To ZusZahl(j)
                            tmp3 = tmp3 + 1
                            YWert(tmp3) = Val(grdEdit(tmp2, tmp3 + 2).Value)
                        Next k
                        tmp3 = tmp3 + 1
                    Next j
                    YWert(0) = tmp3
                Else
                End If
                frm = frmGrafik
                Offset = 0
                GraphType = 1
                frm.Show()
                frmGrafik.Text = frmMain.mnuProfilAnaP.Text + ": -> " + ZusName(tmp01, tmp02)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A left double-click on a variant cell of the full layout lists every two-step path from the
    ''' row's variant through any variant to the column's variant.
    ''' </summary>
    Private Sub grdEdit_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdEdit.MouseDoubleClick
        Dim antwort As String
        Dim NL As String = vbCrLf
        If e.Button = Windows.Forms.MouseButtons.Left Then
            frmTexte.Close()
            antwort = ""
            Dim zaehlerz, zaehlerszus, cim1, cim2 As Integer
            Dim tmp1, tmp2, tmp3, tmp4, tmp5, tmp6, tmp7 As Integer
            tmp1 = grdEdit.CurrentCell.ColumnIndex
            tmp2 = grdEdit.CurrentCell.RowIndex
            If tmp1 > 0 And tmp2 > 2 And OptDesTyp1 Then
                tmp3 = 1
                tmp4 = 0
                ' Row minus 2, and then the column, are mapped to descriptor and variant as in
                ' MouseClick; landing on a header position (variant 0) ends the handler.
                For tmp7 = 1 To tmp2 - 2
                    tmp4 = tmp4 + 1
                    If tmp4 > ZusZahl(tmp3) Then
                        tmp3 = tmp3 + 1
                        tmp4 = 0
                    End If
                Next tmp7
                If tmp4 = 0 Then Exit Sub
                tmp5 = 1
                tmp6 = 0
                For tmp7 = 1 To tmp1
                    tmp6 = tmp6 + 1
                    If tmp6 > ZusZahl(tmp5) Then
                        tmp5 = tmp5 + 1
                        tmp6 = 0
                    End If
                Next tmp7
                If tmp6 = 0 Then Exit Sub
            Else
                Exit Sub
            End If


            ' Uses the values last stored in CIM, so grid edits not yet written by cmdEnde are not
            ' part of the listing. A path is listed when both steps are nonzero, with the
            ' first-step and second-step values in brackets.
            For zaehlerz = 1 To DesZahl
                For zaehlerszus = 1 To ZusZahl(zaehlerz)
                    cim1 = CIM(zaehlerz, zaehlerszus, tmp5, tmp6)
                    cim2 = CIM(tmp3, tmp4, zaehlerz, zaehlerszus)
                    If cim1 <> 0 And cim2 <> 0 Then
                        antwort = antwort + DesNameK(tmp3) + "_" + ZusNameK(tmp3, tmp4) + " -> "
                        antwort = antwort + DesNameK(zaehlerz) + "_" + ZusNameK(zaehlerz, zaehlerszus) + " -> "
                        antwort = antwort + DesNameK(tmp5) + "_" + ZusNameK(tmp5, tmp6)
                        antwort = antwort + " (" + Str(cim2) + "*" + Str(cim1) + ")" + NL
                    End If
                Next zaehlerszus
            Next zaehlerz
            ' The text cursor is placed at the start and the window is raised; FormClosing closes
            ' it again.
            frmPathways.Show()
            frmPathways.txtTexte.Text = antwort
            frmPathways.txtTexte.Select(0, 0)
            frmPathways.BringToFront()
        End If
    End Sub

End Class
