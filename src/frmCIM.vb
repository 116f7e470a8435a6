' Edits a four-index array CIM one block at a time: a pair of descriptors, chosen by index ZRow
' and ZCol through two combo boxes or four step buttons, selects the block whose rows are the
' states of ZRow and whose columns are the states of ZCol. GenGrid copies that block into grdData
' and lays out the row labels, the staircase of column labels, the buttons and the text boxes
' around it. grdData_CellValueChanged writes each edit back into CIM. A free text per pair,
' Texte(ZRow, ZCol), lives in txtSector; the handlers store it under the previous pair (ZRowR,
' ZColR) before calling GenGrid, which reloads the box. The main window's menus and toolbar are
' disabled while the form is open and re-enabled on closing, after CIMax is recomputed.
Imports System.Math
''' <summary>
''' The data being edited (CIM, Texte, DesName, ZusName, ZusZahl, DesZahl) is not held in this form;
''' the form keeps only the indices and layout values below.
''' </summary>
Public Class frmCIM
    ''' <summary>
    ''' 1-based index of the descriptor whose states form the grid columns; cboCol shows entry ZCol
    ''' - 1.
    ''' </summary>
    Public ZCol As Integer
    ''' <summary>
    ''' 1-based index of the descriptor whose states form the grid rows; cboRow shows entry ZRow -
    ''' 1.
    ''' </summary>
    Public ZRow As Integer
    ''' <summary>
    ''' ZColR and ZRowR name the pair whose text txtSector currently holds. They stay 0 until the
    ''' first combo handler runs, and that handler uses this to see that there is nothing to save
    ''' yet.
    ''' </summary>
    Public ZColR As Integer
    Public ZRowR As Integer
    ''' <summary>
    ''' Width of the laid-out area. Load starts it at 800, and GenGrid only increases it, to fit the
    ''' grid, its column labels and the combo boxes.
    ''' </summary>
    Public WinWidth As Integer
    ''' <summary>
    ''' Measured in Load, at least 10 and at most 400 pixels; GenGrid uses it for the grid's left
    ''' margin.
    ''' </summary>
    Public LMax As Integer          'Max. variable text width
    ''' <summary>
    ''' Taken from lblRowVar1 after GenGrid sizes that label to grid row 0; GenGrid and Paint use it
    ''' as the step of the column-label staircase.
    ''' </summary>
    Public HLab As Integer          'Label height

    ''' <summary>
    ''' Before handing control back to the main window, recomputes CIMax as the largest entry over
    ''' every descriptor-state pair and stores the current sector text. CIMax starts at 0, so a
    ''' matrix with only zero or negative entries yields CIMax = 0.
    ''' </summary>
    Private Sub frmCIM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim ZSp1, ZSp2, ZSp3, ZSp4 As Integer
        CIMax = 0
        For ZSp1 = 1 To DesZahl
            For ZSp2 = 1 To ZusZahl(ZSp1)
                For ZSp3 = 1 To DesZahl
                    For ZSp4 = 1 To ZusZahl(ZSp3)
                        If CIM(ZSp1, ZSp2, ZSp3, ZSp4) > CIMax Then
                            CIMax = CIM(ZSp1, ZSp2, ZSp3, ZSp4)
                        End If
                    Next ZSp4
                Next ZSp3
            Next ZSp2
        Next ZSp1
        ' Stores txtSector under the pair now shown, which is the pair GenGrid last loaded the box
        ' for.
        Call CheckText()
        ' CIMFlag and the menu states below unlock the main window again, reversing what Load
        ' disabled; the two mnuCiEns entries are switched off instead.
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

        frmMain.mnuDatei.Enabled = True
        frmMain.mnuBearbeiten.Enabled = True
        frmMain.mnuAuswertung.Enabled = True
        frmMain.mnuBooks.Enabled = True
        frmMain.mnuPresentation.Enabled = True
        frmMain.mnuOptionen.Enabled = True
        frmMain.mnuPresentation.Enabled = True

        ' The same nine toolbar buttons that Load disabled are enabled again; ToolStripButton7 is
        ' touched in neither place.
        frmMain.ToolStripButton1.Enabled = True
        frmMain.ToolStripButton2.Enabled = True
        frmMain.ToolStripButton3.Enabled = True
        frmMain.ToolStripButton4.Enabled = True
        frmMain.ToolStripButton5.Enabled = True
        frmMain.ToolStripButton6.Enabled = True
        frmMain.ToolStripButton8.Enabled = True
        frmMain.ToolStripButton9.Enabled = True
        frmMain.ToolStripButton10.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds the first view: fills both combo boxes, measures name widths, lays out the grid and
    ''' then locks the main window. Assigning SelectedIndex to the combo boxes already fires their
    ''' handlers, so GenGrid runs from there before this method calls it itself.
    ''' </summary>
    Private Sub frmCIM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SGrad is a font size in points; GenGrid also uses it for vertical spacing.
        Me.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Dim ZSp1, ZSp2, ZSpB, ZWert As Integer
        WinWidth = 800
        ' With the form at 1600 pixels, GenGrid's widening step (WinWidth > Me.Width) only fires
        ' for layouts wider than that. The width that counts is the one assigned from WinWidth
        ' after GenGrid below.
        Me.Width = 2 * WinWidth
        Me.Text = X_EditSec_Name & ": " & CIMDateiName
        lblTitel1.Text = X_EditSec_Tit1
        lblTitel3.Text = X_EditSec_Tit3
        lblCboCol.Text = X_EditSec_SelCol
        lblCboRow.Text = X_EditSec_SelRow
        lblSectorText.Text = X_EditSec_Exp
        ZCol = 1
        ' With Diag 0 a pair of a descriptor with itself is locked, so the view starts on pair (2,
        ' 1) instead of (1, 1). This needs DesZahl of at least 2, since cboRow.SelectedIndex
        ' becomes 1.
        If Diag <> 0 Then
            ZRow = 1
        Else
            ZRow = 2
        End If
        For ZSp1 = 1 To DesZahl
            cboCol.Items.Add(DesName(ZSp1))
        Next ZSp1
        ' This assignment fires cboCol_SelectedIndexChanged. ZRowR is still 0, so nothing is
        ' saved; ZRowR and ZColR become the start pair, and GenGrid runs with LMax still 0.
        cboCol.SelectedIndex = ZCol - 1
        For ZSp1 = 1 To DesZahl
            cboRow.Items.Add(DesName(ZSp1))
        Next ZSp1
        ' Fires cboRow_SelectedIndexChanged, which now finds ZRowR set and writes txtSector, just
        ' loaded by GenGrid, back into Texte for the same pair.
        cboRow.SelectedIndex = ZRow - 1
        ' Shrinks both combo boxes by half the amount their side-by-side layout overshoots 800
        ' pixels. Example: Left 20 and Width 400 give (20 + 800 + 80 - 800) / 2 = 50, so each box
        ' drops to 350. The / result is rounded when it is stored in the Integer.
        ZSpB = ((cboRow.Left + 2 * cboRow.Width + 80) - 800) / 2     'Falls Bildschirmauflösung (Pixelzahl) nicht reicht
        If ZSpB > 0 Then
            cboRow.Width = cboRow.Width - ZSpB
            cboCol.Width = cboCol.Width - ZSpB
        End If
        ' Puts cboCol 20 pixels right of cboRow; GenGrid repeats this after moving cboRow to 30.
        cboCol.Left = cboRow.Left + cboRow.Width + 20
        ' The combo handlers have already set these to the same values.
        ZColR = ZCol
        ZRowR = ZRow
        LMax = 10
        ' With AutoSize on, each label takes the width of the text put into it, so reading Width
        ' back gives the displayed width of a name in the current font.
        lblRowVar0.AutoSize = True
        lblRowVar1.AutoSize = True
        'Ermittlung der Breite des größten Namens zur Einstellung der Variablen-Etikettenbreite
        For ZSp1 = 1 To DesZahl
            ' Every descriptor name and every state name is measured; LMax ends as the widest, and
            ' it stays at 10 if all names are narrower.
            lblRowVar0.Text = DesName(ZSp1)
            ZWert = lblRowVar0.Width
            If ZWert > LMax Then LMax = ZWert
            For ZSp2 = 1 To ZusZahl(ZSp1)
                lblRowVar1.Text = ZusName(ZSp1, ZSp2)
                ZWert = lblRowVar1.Width
                If ZWert > LMax Then LMax = ZWert
            Next ZSp2
        Next ZSp1
        ' The same 400-pixel cap is applied to the row and column label widths in GenGrid.
        If LMax > 400 Then     'Schutz gegen zu lange Etiketten
            LMax = 400
        End If
        ' The measuring labels go back to a fixed size with empty text, so they show nothing until
        ' GenGrid fills them.
        lblRowVar0.AutoSize = False
        lblRowVar1.AutoSize = False
        lblRowVar0.Text = ""
        lblRowVar1.Text = ""
        ' Needed even though the handlers already ran GenGrid: those runs happened before LMax was
        ' measured, so the grid's left margin is only computed with the real LMax in this call.
        Call GenGrid()
        ' Places the form from the main window's half width and the grid's left offset that
        ' GenGrid just computed.
        Me.Left = (frmMain.Width \ 2) - grdData.Left - 40
        Me.Top = 10
        ' Shrinks the form from the temporary 1600 pixels to the final width; when the width
        ' changes, frmCIM_Resize runs and re-fits the text boxes.
        Me.Width = WinWidth
        ' Locks the main window's menus and toolbar while this editor is open; FormClosing enables
        ' them again.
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

    ''' <summary>
    ''' Rebuilds everything that depends on the current pair (ZRow, ZCol): grid size and contents
    ''' from CIM, the row labels, the staircase of column labels, the window width, the buttons, and
    ''' the sector and descriptor texts. It overwrites txtSector with Texte(ZRow, ZCol), so callers
    ''' must store the box's text first. Both descriptors need at least one state, since row 0,
    ''' column 0 and the current cell are read.
    ''' </summary>
    Private Sub GenGrid()
        grdData.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        lblRowVar0.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        lblColVar0.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        lblTitel1.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        lblTitel2.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        lblTitel3.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        lblTitel4.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        lblSectorText.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Dim ZSp1, ZSp2, ZS1, ZSpC, ZSpD, ZSpE As Integer
        Dim WertStr As String
        ' Columns follow the states of ZCol and rows the states of ZRow, so grid cell (column c-1,
        ' row r-1) shows CIM(ZRow, r, ZCol, c).
        grdData.ColumnCount = ZusZahl(ZCol)
        grdData.RowCount = ZusZahl(ZRow)
        grdData.DefaultCellStyle.BackColor = Color.Black
        grdData.DefaultCellStyle.ForeColor = Color.White
        lblRowVar0.Text = DesName(ZRow)
        ' Leaves room above the grid, below the navigation buttons, for ZusZahlM + 1 label
        ' heights: the header label plus the stair steps of the column labels. The grid top is at
        ' least 60 pixels below cmdNavL's top.
        ZSp1 = cmdNavD.Top + cmdNavD.Height + (lblRowVar0.Height * (ZusZahlM + 1)) + 20
        lblRowVar0.Text = ""
        If ZSp1 < cmdNavL.Top + 60 Then
            ZSp1 = cmdNavL.Top + 60
        End If
        grdData.Top = ZSp1
        ' Temporary position; the final left edge is computed further down from LMax and the combo
        ' widths.
        grdData.Left = 270
        lblTitel1.Left = 20
        lblTitel2.Left = 20
        lblTitel3.Left = 20
        lblTitel4.Left = 20
        cboRow.Left = 20
        lblCboRow.Left = 20
        ' While the grid is hidden, grdData_CellValueChanged skips its write-back into CIM, so
        ' filling the cells here does not copy values into the array through CurrentCell.
        grdData.Visible = False
        ZSp1 = -1
        For ZS1 = 1 To ZusZahl(ZRow)
            ZSp1 = ZSp1 + 1
            ZSpE = -1
            For ZSp2 = 1 To ZusZahl(ZCol)
                ZSpE = ZSpE + 1
                ' NumberFlag 0 or 2: Str gives the number with a leading space when it is not
                ' negative, so 3 becomes " 3". NumberFlag 1: the size is shown as repeated signs,
                ' so -2 becomes "--" in OrangeRed and 2 becomes "++" in LightGreen, while 0 stays
                ' empty.
                If NumberFlag = 0 Or NumberFlag = 2 Then
                    WertStr = Str(CIM(ZRow, ZS1, ZCol, ZSp2))
                Else
                    WertStr = ""
                End If
                If NumberFlag = 1 And CIM(ZRow, ZS1, ZCol, ZSp2) > 0 Then
                    grdData(ZSpE, ZSp1).Style.ForeColor() = Color.LightGreen
                    WertStr = StrDup(Math.Abs(CIM(ZRow, ZS1, ZCol, ZSp2)), "+")
                End If
                If NumberFlag = 1 And CIM(ZRow, ZS1, ZCol, ZSp2) < 0 Then
                    grdData(ZSpE, ZSp1).Style.ForeColor() = Color.OrangeRed
                    WertStr = StrDup(Math.Abs(CIM(ZRow, ZS1, ZCol, ZSp2)), "-")
                End If
                grdData(ZSpE, ZSp1).Value = WertStr
            Next ZSp2
        Next ZS1
        grdData.Visible = True
        ZSpE = 0
        ' Column widths are read back after filling and summed, with one pixel per grid line, so
        ' the control is sized to its cells; row heights are summed the same way below.
        For ZSp2 = 1 To grdData.ColumnCount
            ZSpE = ZSpE + grdData.Columns(ZSp2 - 1).Width + 1 'So werden die Spaltenbreiten zurückgelesen
        Next ZSp2
        grdData.Width = ZSpE 'Gibt ab XP oder so erst die wahre Breite aus
        ZSp1 = 0
        For ZSp2 = 1 To grdData.RowCount
            ZSp1 = ZSp1 + grdData.Rows(ZSp2 - 1).Height + 1
        Next ZSp2
        grdData.Height = ZSp1 + 1

        ' Row labels: the header lblRowVar0 sits one row height above the grid, and lblRowVar1 to
        ' lblRowVar9 line up with grid rows 1 to 9. Only nine state labels exist, so states beyond
        ' the ninth get no label.
        ZSp1 = grdData.Top
        ZSpC = 0
        lblRowVar1.Visible = False
        lblRowVar2.Visible = False
        lblRowVar3.Visible = False
        lblRowVar4.Visible = False
        lblRowVar5.Visible = False
        lblRowVar6.Visible = False
        lblRowVar7.Visible = False
        lblRowVar8.Visible = False
        lblRowVar9.Visible = False
        ' With UseMnemonic off, an ampersand in a name is shown as written instead of becoming an
        ' underline.
        lblRowVar0.AutoSize = True
        lblRowVar0.UseMnemonic = False
        lblRowVar0.Text = DesName(ZRow)
        ' ZSpC tracks the widest row label; the header label counts 2 pixels wider than it
        ' measures.
        If lblRowVar0.Width + 2 > ZSpC Then
            ZSpC = lblRowVar0.Width + 2
        End If
        lblRowVar0.Visible = True
        lblRowVar0.Top = ZSp1 - grdData.Rows(0).Height

        lblRowVar1.AutoSize = True
        lblRowVar1.UseMnemonic = False
        lblRowVar1.Text = ZusName(ZRow, 1)
        If lblRowVar1.Width > ZSpC Then
            ZSpC = lblRowVar1.Width
        End If
        lblRowVar1.Visible = True
        lblRowVar1.Top = ZSp1
        ZSp1 = ZSp1 + grdData.Rows(0).Height
        If ZusZahl(ZRow) > 1 Then
            lblRowVar2.AutoSize = True
            lblRowVar2.UseMnemonic = False
            lblRowVar2.Text = ZusName(ZRow, 2)
            If lblRowVar2.Width > ZSpC Then
                ZSpC = lblRowVar2.Width
            End If
            lblRowVar2.Visible = True
            lblRowVar2.Top = ZSp1
            ZSp1 = ZSp1 + grdData.Rows(1).Height
        End If
        If ZusZahl(ZRow) > 2 Then
            lblRowVar3.AutoSize = True
            lblRowVar3.UseMnemonic = False
            lblRowVar3.Text = ZusName(ZRow, 3)
            If lblRowVar3.Width > ZSpC Then
                ZSpC = lblRowVar3.Width
            End If
            lblRowVar3.Visible = True
            lblRowVar3.Top = ZSp1
            ZSp1 = ZSp1 + grdData.Rows(2).Height
        End If

        If ZusZahl(ZRow) > 3 Then
            lblRowVar4.AutoSize = True
            lblRowVar4.UseMnemonic = False
            lblRowVar4.Text = ZusName(ZRow, 4)
            If lblRowVar4.Width > ZSpC Then
                ZSpC = lblRowVar4.Width
            End If
            lblRowVar4.Visible = True
            lblRowVar4.Top = ZSp1
            ZSp1 = ZSp1 + grdData.Rows(3).Height
        End If

        If ZusZahl(ZRow) > 4 Then
            lblRowVar5.AutoSize = True
            lblRowVar5.UseMnemonic = False
            lblRowVar5.Text = ZusName(ZRow, 5)
            If lblRowVar5.Width > ZSpC Then
                ZSpC = lblRowVar5.Width
            End If
            lblRowVar5.Visible = True
            lblRowVar5.Top = ZSp1
            ZSp1 = ZSp1 + grdData.Rows(4).Height
        End If
        If ZusZahl(ZRow) > 5 Then
            lblRowVar6.AutoSize = True
            lblRowVar6.UseMnemonic = False
            lblRowVar6.Text = ZusName(ZRow, 6)
            If lblRowVar6.Width > ZSpC Then
                ZSpC = lblRowVar6.Width
            End If
            lblRowVar6.Visible = True
            lblRowVar6.Top = ZSp1
            ZSp1 = ZSp1 + grdData.Rows(5).Height
        End If
        If ZusZahl(ZRow) > 6 Then
            lblRowVar7.AutoSize = True
            lblRowVar7.UseMnemonic = False
            lblRowVar7.Text = ZusName(ZRow, 7)
            If lblRowVar7.Width > ZSpC Then
                ZSpC = lblRowVar7.Width
            End If
            lblRowVar7.Visible = True
            lblRowVar7.Top = ZSp1
            ZSp1 = ZSp1 + grdData.Rows(6).Height
        End If
        If ZusZahl(ZRow) > 7 Then
            lblRowVar8.AutoSize = True
            lblRowVar8.UseMnemonic = False
            lblRowVar8.Text = ZusName(ZRow, 8)
            If lblRowVar8.Width > ZSpC Then
                ZSpC = lblRowVar8.Width
            End If
            lblRowVar8.Visible = True
            lblRowVar8.Top = ZSp1
            ZSp1 = ZSp1 + grdData.Rows(7).Height
        End If
        If ZusZahl(ZRow) > 8 Then
            lblRowVar9.AutoSize = True
            lblRowVar9.UseMnemonic = False
            lblRowVar9.Text = ZusName(ZRow, 9)
            If lblRowVar9.Width > ZSpC Then
                ZSpC = lblRowVar9.Width
            End If
            lblRowVar9.Visible = True
            lblRowVar9.Top = ZSp1
            ZSp1 = ZSp1 + grdData.Rows(8).Height
        End If
        ' The widest row label, capped at 400, becomes the common width of all row labels. Each
        ' label takes its grid row's height, so its text lines up with the cells.
        If ZSpC > 400 Then
            ZSpC = 400
        End If
        lblRowVar0.AutoSize = False
        lblRowVar0.Width = ZSpC
        lblRowVar0.Height = grdData.Rows(0).Height
        lblRowVar1.AutoSize = False
        lblRowVar1.Width = ZSpC
        lblRowVar1.Height = grdData.Rows(0).Height
        If ZusZahl(ZRow) > 1 Then
            lblRowVar2.AutoSize = False
            lblRowVar2.Width = ZSpC
            lblRowVar2.Height = grdData.Rows(1).Height
        End If
        If ZusZahl(ZRow) > 2 Then
            lblRowVar3.AutoSize = False
            lblRowVar3.Width = ZSpC
            lblRowVar3.Height = grdData.Rows(2).Height
        End If
        If ZusZahl(ZRow) > 3 Then
            lblRowVar4.AutoSize = False
            lblRowVar4.Width = ZSpC
            lblRowVar4.Height = grdData.Rows(3).Height
        End If
        If ZusZahl(ZRow) > 4 Then
            lblRowVar5.AutoSize = False
            lblRowVar5.Width = ZSpC
            lblRowVar5.Height = grdData.Rows(4).Height
        End If
        If ZusZahl(ZRow) > 5 Then
            lblRowVar6.AutoSize = False
            lblRowVar6.Width = ZSpC
            lblRowVar6.Height = grdData.Rows(5).Height
        End If
        If ZusZahl(ZRow) > 6 Then
            lblRowVar7.AutoSize = False
            lblRowVar7.Width = ZSpC
            lblRowVar7.Height = grdData.Rows(6).Height
        End If
        If ZusZahl(ZRow) > 7 Then
            lblRowVar8.AutoSize = False
            lblRowVar8.Width = ZSpC
            lblRowVar8.Height = grdData.Rows(7).Height
        End If
        If ZusZahl(ZRow) > 8 Then
            lblRowVar9.AutoSize = False
            lblRowVar9.Width = ZSpC
            lblRowVar9.Height = grdData.Rows(8).Height
        End If


        ''Querbeschriftungen erstellen
        HLab = lblRowVar1.Height
        ZSpE = grdData.Left
        ' Column labels form a staircase: the first starts ZusZahl(ZCol) label heights above the
        ' grid, each next one is one HLab lower, and the last sits right on top of the grid.
        ' Example: HLab 20, three columns and grid top 300 put lblColVar0 at 220 and lblColVar1 to
        ' 3 at 240, 260 and 280.
        ZSp1 = grdData.Top - (HLab * ZusZahl(ZCol))
        ' ZSpD tracks the widest column label; like ZSpC it is capped at 400 below.
        ZSpD = 0
        lblColVar1.Visible = False
        lblColVar2.Visible = False
        lblColVar3.Visible = False
        lblColVar4.Visible = False
        lblColVar5.Visible = False
        lblColVar6.Visible = False
        lblColVar7.Visible = False
        lblColVar8.Visible = False
        lblColVar9.Visible = False
        lblColVar0.AutoSize = True
        lblColVar0.Text = DesName(ZCol)
        If lblColVar0.Width + 2 > ZSpD Then
            ZSpD = lblColVar0.Width + 2
        End If
        lblColVar0.Top = ZSp1 - HLab
        lblColVar1.AutoSize = True
        lblColVar1.Text = ZusName(ZCol, 1)
        If lblColVar1.Width > ZSpD Then
            ZSpD = lblColVar1.Width
        End If
        lblColVar1.Visible = True
        lblColVar1.Top = ZSp1
        ZSpE = ZSpE + grdData.Columns(0).Width + 1
        ZSp1 = ZSp1 + HLab
        If ZusZahl(ZCol) > 1 Then
            lblColVar2.AutoSize = True
            lblColVar2.Text = ZusName(ZCol, 2)
            If lblColVar2.Width > ZSpD Then
                ZSpD = lblColVar2.Width
            End If
            lblColVar2.Visible = True
            lblColVar2.Top = ZSp1
            ZSpE = ZSpE + grdData.Columns(1).Width
            ZSp1 = ZSp1 + HLab
        End If
        If ZusZahl(ZCol) > 2 Then
            lblColVar3.AutoSize = True
            lblColVar3.Text = ZusName(ZCol, 3)
            If lblColVar3.Width > ZSpD Then
                ZSpD = lblColVar3.Width
            End If
            lblColVar3.Visible = True
            lblColVar3.Top = ZSp1
            ZSpE = ZSpE + grdData.Columns(2).Width
            ZSp1 = ZSp1 + HLab
        End If
        If ZusZahl(ZCol) > 3 Then
            lblColVar4.AutoSize = True
            lblColVar4.Text = ZusName(ZCol, 4)
            If lblColVar4.Width > ZSpD Then
                ZSpD = lblColVar4.Width
            End If
            lblColVar4.Visible = True
            lblColVar4.Top = ZSp1
            ZSpE = ZSpE + grdData.Columns(3).Width
            ZSp1 = ZSp1 + HLab
        End If
        If ZusZahl(ZCol) > 4 Then
            lblColVar5.AutoSize = True
            lblColVar5.Text = ZusName(ZCol, 5)
            If lblColVar5.Width > ZSpD Then
                ZSpD = lblColVar5.Width
            End If
            lblColVar5.Visible = True
            lblColVar5.Top = ZSp1
            ZSpE = ZSpE + grdData.Columns(4).Width
            ZSp1 = ZSp1 + HLab
        End If
        If ZusZahl(ZCol) > 5 Then
            lblColVar6.AutoSize = True
            lblColVar6.Text = ZusName(ZCol, 6)
            If lblColVar6.Width > ZSpD Then
                ZSpD = lblColVar6.Width
            End If
            lblColVar6.Visible = True
            lblColVar6.Top = ZSp1
            ZSpE = ZSpE + grdData.Columns(5).Width
            ZSp1 = ZSp1 + HLab
        End If
        If ZusZahl(ZCol) > 6 Then
            lblColVar7.AutoSize = True
            lblColVar7.Text = ZusName(ZCol, 7)
            If lblColVar7.Width > ZSpD Then
                ZSpD = lblColVar7.Width
            End If
            lblColVar7.Visible = True
            lblColVar7.Top = ZSp1
            ZSpE = ZSpE + grdData.Columns(6).Width
            ZSp1 = ZSp1 + HLab
        End If
        If ZusZahl(ZCol) > 7 Then
            lblColVar8.AutoSize = True
            lblColVar8.Text = ZusName(ZCol, 8)
            If lblColVar8.Width > ZSpD Then
                ZSpD = lblColVar8.Width
            End If
            lblColVar8.Visible = True
            lblColVar8.Top = ZSp1
            ZSpE = ZSpE + grdData.Columns(7).Width
            ZSp1 = ZSp1 + HLab
        End If
        If ZusZahl(ZCol) > 8 Then
            lblColVar9.AutoSize = True
            lblColVar9.Text = ZusName(ZCol, 9)
            If lblColVar9.Width > ZSpD Then
                ZSpD = lblColVar9.Width
            End If
            lblColVar9.Visible = True
            lblColVar9.Top = ZSp1
            ZSpE = ZSpE + grdData.Columns(8).Width
            ZSp1 = ZSp1 + HLab

        End If
        If ZSpD > 400 Then
            ZSpD = 400
        End If
        ' All visible column labels get the common width ZSpD and height HLab. They can be wider
        ' than their columns, and their separate steps keep them from covering one another.
        lblColVar0.AutoSize = False
        lblColVar0.Width = ZSpD
        lblColVar0.UseMnemonic = False
        lblColVar0.Height = HLab
        lblColVar1.AutoSize = False
        lblColVar1.Width = ZSpD
        lblColVar1.Height = HLab
        lblColVar1.UseMnemonic = False
        If ZusZahl(ZCol) > 1 Then
            lblColVar2.AutoSize = False
            lblColVar2.Width = ZSpD
            lblColVar2.Height = HLab
            lblColVar2.UseMnemonic = False
        End If
        If ZusZahl(ZCol) > 2 Then
            lblColVar3.AutoSize = False
            lblColVar3.Width = ZSpD
            lblColVar3.Height = HLab
            lblColVar3.UseMnemonic = False
        End If
        If ZusZahl(ZCol) > 3 Then
            lblColVar4.AutoSize = False
            lblColVar4.Width = ZSpD
            lblColVar4.Height = HLab
            lblColVar4.UseMnemonic = False
        End If
        If ZusZahl(ZCol) > 4 Then
            lblColVar5.AutoSize = False
            lblColVar5.Width = ZSpD
            lblColVar5.Height = HLab
            lblColVar5.UseMnemonic = False
        End If
        If ZusZahl(ZCol) > 5 Then
            lblColVar6.AutoSize = False
            lblColVar6.Width = ZSpD
            lblColVar6.Height = HLab
            lblColVar6.UseMnemonic = False
        End If
        If ZusZahl(ZCol) > 6 Then
            lblColVar7.AutoSize = False
            lblColVar7.Width = ZSpD
            lblColVar7.Height = HLab
            lblColVar7.UseMnemonic = False
        End If
        If ZusZahl(ZCol) > 7 Then
            lblColVar8.AutoSize = False
            lblColVar8.Width = ZSpD
            lblColVar8.Height = HLab
            lblColVar8.UseMnemonic = False
        End If
        If ZusZahl(ZCol) > 8 Then
            lblColVar9.AutoSize = False
            lblColVar9.Width = ZSpD
            lblColVar9.Height = HLab
            lblColVar9.UseMnemonic = False
        End If
        'Grid rechtsbündig gestalten mit ausreichendem Rand
        'Mindestbreite Grid
        ZSpE = 2 * LMax + ZusZahlM * (grdData.Columns(0).Width + 1)
        ' The minimum grid area is 2 * LMax plus ZusZahlM columns of the first column's width. If
        ' the two combo boxes plus 30 are wider, half the surplus is added to the grid's left
        ' edge. Example: LMax 100, column width 50 and ZusZahlM 4 give 404; combos of 300 + 300
        ' give 630 - 404 = 226, so grdData.Left = 100 + 45 + 113 = 258.
        ZSp1 = cboRow.Width + cboCol.Width + 30 - ZSpE
        If ZSp1 > 0 Then
            ZSpE = ZSpE + ZSp1        'Rand aufteilen
        Else
            ZSp1 = 0
        End If
        grdData.Left = LMax + 45 + (ZSp1 \ 2)
        ' Row labels end one pixel left of the grid.
        lblRowVar0.Left = grdData.Left - ZSpC - 1
        lblRowVar1.Left = grdData.Left - ZSpC - 1
        lblRowVar2.Left = grdData.Left - ZSpC - 1
        lblRowVar3.Left = grdData.Left - ZSpC - 1
        lblRowVar4.Left = grdData.Left - ZSpC - 1
        lblRowVar5.Left = grdData.Left - ZSpC - 1
        lblRowVar6.Left = grdData.Left - ZSpC - 1
        lblRowVar7.Left = grdData.Left - ZSpC - 1
        lblRowVar8.Left = grdData.Left - ZSpC - 1
        lblRowVar9.Left = grdData.Left - ZSpC - 1
        ' Each column label starts at the left edge of its column, found by adding the widths of
        ' the columns before it.
        lblColVar0.Left = grdData.Left
        lblColVar1.Left = grdData.Left
        If ZusZahl(ZCol) > 1 Then
            lblColVar2.Left = lblColVar1.Left + grdData.Columns(0).Width
        End If
        If ZusZahl(ZCol) > 2 Then
            lblColVar3.Left = lblColVar2.Left + grdData.Columns(1).Width
        End If
        If ZusZahl(ZCol) > 3 Then
            lblColVar4.Left = lblColVar3.Left + grdData.Columns(2).Width
        End If
        If ZusZahl(ZCol) > 4 Then
            lblColVar5.Left = lblColVar4.Left + grdData.Columns(3).Width
        End If
        If ZusZahl(ZCol) > 5 Then
            lblColVar6.Left = lblColVar5.Left + grdData.Columns(4).Width
        End If
        If ZusZahl(ZCol) > 6 Then
            lblColVar7.Left = lblColVar6.Left + grdData.Columns(5).Width
        End If
        If ZusZahl(ZCol) > 7 Then
            lblColVar8.Left = lblColVar7.Left + grdData.Columns(6).Width
        End If
        If ZusZahl(ZCol) > 8 Then
            lblColVar9.Left = lblColVar8.Left + grdData.Columns(7).Width
        End If
        ' WinWidth grows to hold the grid plus one label width to its right, because the last
        ' column label reaches ZSpD past its column's left edge. It also grows to hold both combo
        ' boxes, and it is not reduced here.
        If (grdData.Left + grdData.Width + ZSpD + 30) > WinWidth Then
            WinWidth = grdData.Left + grdData.Width + ZSpD + 30
        End If
        If (cboCol.Left + cboCol.Width + 20) > WinWidth Then
            WinWidth = cboCol.Left + cboCol.Width + 20
        End If
        ' Only a widening moves the form, which is then centred on the main window.
        If WinWidth > Me.Width Then
            Me.Width = WinWidth
            Me.Left = (frmMain.Width - WinWidth) \ 2
        End If
        lblTitel1.Width = WinWidth - 30
        lblTitel2.Width = lblTitel1.Width
        lblTitel3.Width = lblTitel1.Width
        lblTitel4.Width = lblTitel1.Width

        ' The plus and minus buttons sit 10 pixels below the grid, with the minus button just
        ' right of the grid's centre and the plus button to its left.
        cmdPlus.Top = grdData.Top + grdData.Height + 10
        cmdMinus.Top = grdData.Top + grdData.Height + 10
        cmdMinus.Left = grdData.Left + (grdData.Width \ 2) + 5
        cmdPlus.Left = cmdMinus.Left - cmdMinus.Width - 5
        lblTitel1.Left = 20
        lblTitel2.Left = 20
        lblTitel3.Left = 20
        lblTitel4.Left = 20
        lblTitel1.Width = WinWidth - 70
        lblTitel2.Width = WinWidth - 70
        lblTitel3.Width = WinWidth - 70
        lblTitel4.Width = WinWidth - 70
        ' cboRow moves to 30, and cboCol, both combo labels and the navigation buttons follow it.
        ' The up/down pair is placed under cboRow and the left/right pair under cboCol, starting
        ' 40 pixels left of each box's centre.
        cboRow.Left = 30
        cboCol.Left = cboRow.Left + cboRow.Width + 20
        lblCboRow.Left = cboRow.Left
        lblCboCol.Left = cboCol.Left
        cmdNavU.Left = cboRow.Left + (cboRow.Width \ 2) - 40
        cmdNavD.Left = cmdNavU.Left + cmdNavU.Width + 5
        cmdNavL.Left = cboCol.Left + (cboCol.Width \ 2) - 40
        cmdNavR.Left = cmdNavL.Left + cmdNavL.Width + 5

        txtSector.Left = 20
        lblSectorText.Left = 20
        txtSector.Width = WinWidth - 65
        lblSectorText.Top = cmdPlus.Top + 40
        ' The text box starts 3 * SGrad pixels below its label's top, so the gap scales with the
        ' font size; the form's height is fitted to the text box's bottom plus 65.
        txtSector.Top = lblSectorText.Top + (3 * SGrad)
        txtSector.Height = 120
        ' If the height changes, frmCIM_Resize runs at once and resets txtSector.Height to
        ' Me.Height - Top - 70, that is 120 + 65 - 70 = 115.
        Me.Height = txtSector.Top + txtSector.Height + 65
        ' Loads the sector text of the pair now shown; whatever the box held before is lost unless
        ' the caller stored it.
        txtSector.Text = Texte(ZRow, ZCol)
        ' The two descriptor text boxes start at WinWidth - 10, to the right of the laid-out area.
        ' They show Texte(ZRow, 0) and Texte(ZCol, 0), the per-descriptor texts kept at index 0 of
        ' Texte.
        txtDesRow.Left = WinWidth - 10
        txtDesRow.Width = Me.Width - txtDesRow.Left - 30
        txtDesRow.Top = 35
        txtDesRow.Height = ((Me.Height - txtDesRow.Top) \ 2) - 55
        lblDesRow.Left = txtDesRow.Left
        lblDesRow.Top = txtDesRow.Top - (2 * SGrad) - 3
        lblDesRow.Width = txtDesRow.Width
        txtDesCol.Left = WinWidth - 10
        txtDesCol.Width = Me.Width - txtDesCol.Left - 30
        txtDesCol.Top = txtDesRow.Top + txtDesRow.Height + 40
        txtDesCol.Height = txtDesRow.Height
        lblDesCol.Left = txtDesCol.Left
        lblDesCol.Top = txtDesCol.Top - (2 * SGrad) - 3
        lblDesCol.Width = txtDesCol.Width
        txtDesRow.Text = Texte(ZRow, 0)
        lblDesRow.Text = DesName(ZRow)
        txtDesCol.Text = Texte(ZCol, 0)
        lblDesCol.Text = DesName(ZCol)
        lblTitel2.Text = DesName(ZRow)
        lblTitel4.Text = DesName(ZCol)
        ' Clears the highlight on the current cell; the cell stays current, so the plus and minus
        ' buttons still act on it.
        grdData.CurrentCell.Selected = False
    End Sub

    ''' <summary>
    ''' Switches the column descriptor. It stores the sector text of the pair being left (ZRowR,
    ''' ZColR), records the new pair, rebuilds with GenGrid and then applies the diagonal lock.
    ''' ZRowR and ZColR at 0 mark the first call during Load, when there is nothing to save.
    ''' </summary>
    Private Sub cboCol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCol.SelectedIndexChanged
        'Definiere ZCol
        ZCol = cboCol.SelectedIndex + 1
        If ZRowR > 0 And ZColR > 0 Then
            Dim Test As String
            Test = txtSector.Text     'Text in diesen Namen kopieren
            ' Every double quote in the text becomes a single quote before it is stored; each
            ' place in this form that stores txtSector does the same.
            Test = Test.Replace("""", "'")
            Texte(ZRowR, ZColR) = Test 'Sektortext in alten Namen umspeichern
            ' An empty text still overwrites the stored one. Only a non-empty text enables the
            ' comments menu and sets EssayFlag, which nothing in this form clears.
            If Test <> "" Then        'Falls wirklich was dringestanden hat, EssayFlag setzen
                frmMain.mnuKommentareZeigen.Enabled = True
                EssayFlag = True
            End If
        End If
        ZRowR = ZRow       'Alten Namen gleich neuen Namen setzen
        ZColR = ZCol
        Call GenGrid()
        ' This runs after GenGrid because GenGrid resets the cell background to black, and doing
        ' it earlier would lose the gray. With Diag 0 a pair of a descriptor with itself is
        ' read-only: grid, text box and both buttons are locked.
        If ZRow = ZCol And Diag = 0 Then    'Sperre Klausel Quatrate (Diag=0)
            txtSector.ReadOnly = True
            grdData.ReadOnly = True
            cmdPlus.Enabled = False
            cmdMinus.Enabled = False
            grdData.DefaultCellStyle.BackColor = Color.Gray
        Else
            txtSector.ReadOnly = False
            grdData.ReadOnly = False
            cmdPlus.Enabled = True
            cmdMinus.Enabled = True
            grdData.DefaultCellStyle.BackColor = Color.Black           '' Farbe
        End If
        cboRow.SelectionLength = 0
        cboCol.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Row counterpart of cboCol_SelectedIndexChanged. The sector text goes to the pair shown
    ''' before ZRow changed, because ZRowR still holds the old row until after the save.
    ''' </summary>
    Private Sub cboRow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRow.SelectedIndexChanged
        'Definiere ZRow
        ZRow = cboRow.SelectedIndex + 1
        If ZRowR > 0 And ZColR > 0 Then
            Dim Test As String
            Test = txtSector.Text     'Text in diesen Namen kopieren
            Test = Test.Replace("""", "'")
            Texte(ZRowR, ZColR) = Test 'Sektortext in alten Namen umspeichern
            If Test <> "" Then        'Falls wirklich was dringestanden hat, EssayFlag setzen
                frmMain.mnuKommentareZeigen.Enabled = True
                EssayFlag = True
            End If
        End If
        ZRowR = ZRow       'Alten Namen gleich neuen Namen setzen
        ZColR = ZCol
        Call GenGrid()
        If ZRow = ZCol And Diag = 0 Then    'Sperre Klausel Quatrate (Diag=0)
            txtSector.ReadOnly = True
            grdData.ReadOnly = True
            cmdPlus.Enabled = False
            cmdMinus.Enabled = False
            grdData.DefaultCellStyle.BackColor = Color.Gray
        Else
            txtSector.ReadOnly = False
            grdData.ReadOnly = False
            cmdPlus.Enabled = True
            cmdMinus.Enabled = True
            grdData.DefaultCellStyle.BackColor = Color.Black           '' Farbe
        End If
        cboRow.SelectionLength = 0
        cboCol.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Raises the current cell by one step. The sector text is stored first because GenGrid, called
    ''' at the end, reloads txtSector from Texte. Setting CurrentCell.Value fires
    ''' grdData_CellValueChanged, which writes the value into CIM, and GenGrid then redraws the
    ''' whole block from CIM.
    ''' </summary>
    Private Sub cmdPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlus.Click
        Dim Test As String
        Dim WertI As Integer
        Test = txtSector.Text     'Text in diesen Namen kopieren
        Test = Test.Replace("""", "'")
        Texte(ZRowR, ZColR) = Test 'Sektortext in alten Namen umspeichern
        If Test <> "" Then        'Falls wirklich was dringestanden hat, EssayFlag setzen
            frmMain.mnuKommentareZeigen.Enabled = True
            EssayFlag = True
        End If
        ' Numeric modes have no upper limit. Val reads the displayed text, so an empty or
        ' non-numeric cell counts as 0 and becomes " 1".
        If NumberFlag = 0 Or NumberFlag = 2 Then
            grdData.CurrentCell.Value = Str(Val(grdData.CurrentCell.Value) + 1)
        End If
        ' Sign mode: the number of signs and the cell colour give a value from -3 to 3, and adding
        ' one stops at 3. Example: "--" in OrangeRed is -2, becomes -1 and is written as "-".
        If NumberFlag = 1 Then
            WertI = Len(grdData.CurrentCell.Value)
            ' OrangeRed, set by GenGrid, and Red, set by the check in grdData_CellValueChanged,
            ' both mark a negative cell.
            If grdData.CurrentCell.Style.ForeColor = Color.OrangeRed Or grdData.CurrentCell.Style.ForeColor = Color.Red Then
                WertI = -WertI
            End If
            If WertI < 3 Then
                WertI = WertI + 1
            End If
            If WertI < 0 Then
                grdData.CurrentCell.Value = StrDup(Math.Abs(WertI), "-")
            End If
            If Not WertI < 0 Then
                grdData.CurrentCell.Value = StrDup(WertI, "+")
            End If
            ' Zero is written as an empty string. The colour is set after the value, so the cell
            ' check has already coloured the cell; these lines override that colour for zero and
            ' positive results.
            If WertI = 0 Then
                grdData.CurrentCell.Style.ForeColor() = Color.Black
            End If
            If WertI > 0 Then
                grdData.CurrentCell.Style.ForeColor() = Color.LightGreen
            End If
        End If
        Call GenGrid()
        grdData.Focus()
    End Sub

    ''' <summary>
    ''' Counterpart of cmdPlus_Click: lowers the cell by one step, and sign mode stops at -3.
    ''' Example: "+" in LightGreen is 1, becomes 0 and is written as an empty cell in black.
    ''' </summary>
    Private Sub cmdMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMinus.Click
        Dim Test As String
        Dim WertI As Integer
        Test = txtSector.Text     'Text in diesen Namen kopieren
        Test = Test.Replace("""", "'")
        Texte(ZRowR, ZColR) = Test 'Sektortext in alten Namen umspeichern
        If Test <> "" Then        'Falls wirklich was dringestanden hat, EssayFlag setzen
            frmMain.mnuKommentareZeigen.Enabled = True
            EssayFlag = True
        End If
        If NumberFlag = 0 Or NumberFlag = 2 Then
            grdData.CurrentCell.Value = Str(Val(grdData.CurrentCell.Value) - 1)
        End If
        If NumberFlag = 1 Then
            WertI = Len(grdData.CurrentCell.Value)
            If grdData.CurrentCell.Style.ForeColor = Color.OrangeRed Or grdData.CurrentCell.Style.ForeColor = Color.Red Then
                WertI = -WertI
            End If
            If WertI > -3 Then
                WertI = WertI - 1
            End If
            If WertI < 0 Then
                grdData.CurrentCell.Value = StrDup(Math.Abs(WertI), "-")
            End If
            If Not WertI < 0 Then
                grdData.CurrentCell.Value = StrDup(WertI, "+")
            End If
            If WertI = 0 Then
                grdData.CurrentCell.Style.ForeColor() = Color.Black
            End If
            If WertI < 0 Then
                grdData.CurrentCell.Style.ForeColor() = Color.OrangeRed
            End If
        End If
        Call GenGrid()
        grdData.Focus()
    End Sub

    ''' <summary>
    ''' Draws on the form itself, under the child controls: it clears to light gray, draws a
    ''' vertical line from each column's centre up to the bottom of that column's staircase label,
    ''' and draws a frame around the layout area. The last column gets no line because its label
    ''' sits directly on the grid.
    ''' </summary>
    Private Sub frmCIM_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Das Gitter in einem pipoliven grau erzeugen
        Dim Zeichenstift As System.Drawing.Pen
        Zeichenstift = New System.Drawing.Pen(Color.Black)
        Dim Zeichenbereich As System.Drawing.Graphics
        ' CreateGraphics returns a new Graphics for the form; it is disposed at the end together
        ' with the pen.
        Zeichenbereich = Me.CreateGraphics
        Zeichenbereich.Clear(Color.LightGray)
        Dim ZSp1, ZSp5, ZSpLinie As Integer
        ZSp1 = grdData.Left
        For ZSp5 = 1 To ZusZahl(ZCol) - 1
            ZSpLinie = ZSp1 + (grdData.Columns(ZSp5 - 1).Width \ 2)
            ' For column k of n, the line ends at grdData.Top - HLab*(n-k) - 1, the bottom of
            ' label k. Example: n 3, HLab 20 and top 300 give a line for column 1 from 299 up to
            ' 259 and one for column 2 up to 279.
            Zeichenbereich.DrawLine(Zeichenstift, ZSpLinie, grdData.Top - 1, ZSpLinie, grdData.Top - (HLab * (ZusZahl(ZCol) - ZSp5)) - 1)
            ZSp1 = ZSp1 + grdData.Columns(ZSp5 - 1).Width
        Next ZSp5
        Zeichenbereich.DrawRectangle(Zeichenstift, 10, 3, WinWidth - 45, txtSector.Top + txtSector.Height + 2)
        Zeichenbereich.Dispose()
        Zeichenstift.Dispose()
    End Sub

    ''' <summary>
    ''' Steps the column descriptor left and stops at 1. The lock is applied here too because
    ''' re-assigning an unchanged SelectedIndex raises no SelectedIndexChanged. When the index does
    ''' change, cboCol_SelectedIndexChanged stores the old pair's text, runs GenGrid and applies the
    ''' lock again.
    ''' </summary>
    Private Sub cmdNavL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNavL.Click
        If ZCol > 1 Then
            ZCol = ZCol - 1
        End If
        If ZRow = ZCol And Diag = 0 Then    'Sperre Klausel Quatrate (Diag=0)
            txtSector.ReadOnly = True
            grdData.ReadOnly = True
            cmdPlus.Enabled = False
            cmdMinus.Enabled = False
            grdData.DefaultCellStyle.BackColor = Color.Gray
        Else
            txtSector.ReadOnly = False
            grdData.ReadOnly = False
            cmdPlus.Enabled = True
            cmdMinus.Enabled = True
            grdData.DefaultCellStyle.BackColor = Color.Black           '' Farbe
        End If
        ' Changing the index goes through cboCol_SelectedIndexChanged, where ZColR still names the
        ' old column, so the text is saved to the pair being left.
        cboCol.SelectedIndex = ZCol - 1
        cboCol.Update()
        cboRow.SelectionLength = 0
        cboCol.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Steps the column descriptor right and stops at DesZahl; otherwise it works as cmdNavL_Click.
    ''' </summary>
    Private Sub cmdNavR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNavR.Click
        If ZCol < DesZahl Then
            ZCol = ZCol + 1
        End If
        If ZRow = ZCol And Diag = 0 Then    'Sperre Klausel Quatrate (Diag=0)
            txtSector.ReadOnly = True
            grdData.ReadOnly = True
            cmdPlus.Enabled = False
            cmdMinus.Enabled = False
            grdData.DefaultCellStyle.BackColor = Color.Gray
        Else
            txtSector.ReadOnly = False
            grdData.ReadOnly = False
            cmdPlus.Enabled = True
            cmdMinus.Enabled = True
            grdData.DefaultCellStyle.BackColor = Color.Black           '' Farbe
        End If
        cboCol.SelectedIndex = ZCol - 1
        cboCol.Update()
        cboRow.SelectionLength = 0
        cboCol.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Steps the row descriptor up and stops at 1; the row change goes through
    ''' cboRow_SelectedIndexChanged in the same way.
    ''' </summary>
    Private Sub cmdNavU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNavU.Click
        If ZRow > 1 Then
            ZRow = ZRow - 1
        End If
        If ZRow = ZCol And Diag = 0 Then    'Sperre Klausel Quatrate (Diag=0)
            txtSector.ReadOnly = True
            grdData.ReadOnly = True
            cmdPlus.Enabled = False
            cmdMinus.Enabled = False
            grdData.DefaultCellStyle.BackColor = Color.Gray
        Else
            txtSector.ReadOnly = False
            grdData.ReadOnly = False
            cmdPlus.Enabled = True
            cmdMinus.Enabled = True
            grdData.DefaultCellStyle.BackColor = Color.Black           '' Farbe
        End If
        cboRow.SelectedIndex = ZRow - 1
        cboRow.Update()
        cboRow.SelectionLength = 0
        cboCol.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Steps the row descriptor down and stops at DesZahl; otherwise it works as cmdNavU_Click.
    ''' </summary>
    Private Sub cmdNavD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNavD.Click
        If ZRow < DesZahl Then
            ZRow = ZRow + 1
        End If
        If ZRow = ZCol And Diag = 0 Then    'Sperre Klausel Quatrate (Diag=0)
            txtSector.ReadOnly = True
            grdData.ReadOnly = True
            cmdPlus.Enabled = False
            cmdMinus.Enabled = False
            grdData.DefaultCellStyle.BackColor = Color.Gray
        Else
            txtSector.ReadOnly = False
            grdData.ReadOnly = False
            cmdPlus.Enabled = True
            cmdMinus.Enabled = True
            grdData.DefaultCellStyle.BackColor = Color.Black           '' Farbe
        End If
        cboRow.SelectedIndex = ZRow - 1
        cboRow.Update()
        cboRow.SelectionLength = 0
        cboCol.SelectionLength = 0
    End Sub

    ''' <summary>
    ''' Runs on every cell value assignment, including GenGrid's fill and the plus and minus
    ''' buttons, so CimMod is set each time. It works on grdData.CurrentCell, not on the cell named
    ''' in e. In sign mode it first normalises the text; then, while the grid is visible, it writes
    ''' the cell into CIM(ZRow, row+1, ZCol, column+1).
    ''' </summary>
    Private Sub grdData_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdData.CellValueChanged
        CimMod = True        'Dzl wurde modifiziert
        Dim WertStr As String
        Dim ZS1, ZSp1 As Integer
        Dim FlagInt As Boolean
        ' Sign-mode check, run only once the form is shown. The text must start with + or -, its
        ' first characters (up to three) must all be that sign, and it is cut to three. Examples:
        ' "++++" becomes "+++" in Green, while "+-" and "7" become empty.
        If NumberFlag = 1 And Me.Visible Then
            WertStr = grdData.CurrentCell.Value       'Starten der Prüfroutine
            ZSp1 = Len(WertStr)
            If ZSp1 > 3 Then
                ZSp1 = 3            'Schutz gegen Aufruf ZSp1 ohne Initialisierung
            End If
            If Mid(WertStr, 1, 1) <> "+" And Mid(WertStr, 1, 1) <> "-" Then
                WertStr = ""
            End If
            ' Black is the colour of an empty cell; below, Green or Red replaces it only for a
            ' valid sign string.
            grdData.CurrentCell.Style.ForeColor() = Color.Black
            If Mid(WertStr, 1, 1) = "+" Then
                FlagInt = True
                For ZS1 = 1 To ZSp1
                    If Mid(WertStr, ZS1, 1) <> "+" Then
                        FlagInt = False
                    End If
                Next ZS1
                If FlagInt Then
                    grdData.CurrentCell.Style.ForeColor() = Color.Green
                Else
                    WertStr = ""
                End If
            End If
            If Mid(WertStr, 1, 1) = "-" Then
                FlagInt = True
                For ZS1 = 1 To ZSp1
                    If Mid(WertStr, ZS1, 1) <> "-" Then
                        FlagInt = False
                    End If
                Next ZS1
                If FlagInt Then
                    grdData.CurrentCell.Style.ForeColor() = Color.Red
                Else
                    WertStr = ""
                End If
            End If
            If Len(WertStr) > 3 Then
                WertStr = Mid(WertStr, 1, 3)
            End If
            grdData.CurrentCell.Value = WertStr
        End If
        If grdData.Visible Then
            ZS1 = grdData.CurrentCell.RowIndex + 1
            ZSp1 = grdData.CurrentCell.ColumnIndex + 1
            ' Numeric modes store Val of the text, so text that does not start with a number
            ' stores 0.
            If NumberFlag = 0 Or NumberFlag = 2 Then   ''Wert im  Grid in Array übertragen
                CIM(ZRow, ZS1, ZCol, ZSp1) = Val(grdData.CurrentCell.Value)
            End If
            ' Sign mode stores the number of signs, negated when the check above coloured the cell
            ' Red; "--" stores -2.
            If NumberFlag = 1 Then        'Wert in Array übertragen
                CIM(ZRow, ZS1, ZCol, ZSp1) = Len(grdData.CurrentCell.Value)
                If grdData.CurrentCell.Style.ForeColor() = Color.Red Then
                    CIM(ZRow, ZS1, ZCol, ZSp1) = -CIM(ZRow, ZS1, ZCol, ZSp1)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the form a child of frmMain's default instance and shows that window, so the editor
    ''' opens inside it.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    ''' <summary>
    ''' Pressing on a label lays txtLong over it with the same position, width and text while the
    ''' button is held, and MouseUp hides it again. Each row and column label has the same pair of
    ''' handlers.
    ''' </summary>
    Private Sub lblRowVar0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar0.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar0.Width
        txtLong.Top = lblRowVar0.Top
        txtLong.Left = lblRowVar0.Left
        txtLong.Text = lblRowVar0.Text
    End Sub
    Private Sub lblRowVar1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar1.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar1.Width
        txtLong.Top = lblRowVar1.Top
        txtLong.Left = lblRowVar1.Left
        txtLong.Text = lblRowVar1.Text
    End Sub
    Private Sub lblRowVar2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar2.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar2.Width
        txtLong.Top = lblRowVar2.Top
        txtLong.Left = lblRowVar2.Left
        txtLong.Text = lblRowVar2.Text
    End Sub
    Private Sub lblRowVar3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar3.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar3.Width
        txtLong.Top = lblRowVar3.Top
        txtLong.Left = lblRowVar3.Left
        txtLong.Text = lblRowVar3.Text
    End Sub
    Private Sub lblRowVar4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar4.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar4.Width
        txtLong.Top = lblRowVar4.Top
        txtLong.Left = lblRowVar4.Left
        txtLong.Text = lblRowVar4.Text
    End Sub
    Private Sub lblRowVar5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar5.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar5.Width
        txtLong.Top = lblRowVar5.Top
        txtLong.Left = lblRowVar5.Left
        txtLong.Text = lblRowVar5.Text
    End Sub
    Private Sub lblRowVar6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar6.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar6.Width
        txtLong.Top = lblRowVar6.Top
        txtLong.Left = lblRowVar6.Left
        txtLong.Text = lblRowVar6.Text
    End Sub
    Private Sub lblRowVar7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar7.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar7.Width
        txtLong.Top = lblRowVar7.Top
        txtLong.Left = lblRowVar7.Left
        txtLong.Text = lblRowVar7.Text
    End Sub
    Private Sub lblRowVar8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar8.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar8.Width
        txtLong.Top = lblRowVar8.Top
        txtLong.Left = lblRowVar8.Left
        txtLong.Text = lblRowVar8.Text
    End Sub
    Private Sub lblRowVar9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar9.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblRowVar9.Width
        txtLong.Top = lblRowVar9.Top
        txtLong.Left = lblRowVar9.Left
        txtLong.Text = lblRowVar9.Text
    End Sub

    ''' <summary>
    ''' Releasing the mouse on any label hides the overlay, whichever label opened it.
    ''' </summary>
    Private Sub lblRowVar0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar0.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar1.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar2.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar3.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar4.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar5.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar6.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar7.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar8.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblRowVar9_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblRowVar9.MouseUp
        txtLong.Visible = False
    End Sub

    ''' <summary>
    ''' Same overlay for the column header label, which carries the column descriptor's name at the
    ''' common width ZSpD.
    ''' </summary>
    Private Sub lblColVar0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar0.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar0.Width
        txtLong.Top = lblColVar0.Top
        txtLong.Left = lblColVar0.Left
        txtLong.Text = lblColVar0.Text
    End Sub
    Private Sub lblColVar1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar1.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar1.Width
        txtLong.Top = lblColVar1.Top
        txtLong.Left = lblColVar1.Left
        txtLong.Text = lblColVar1.Text
    End Sub
    Private Sub lblColVar2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar2.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar2.Width
        txtLong.Top = lblColVar2.Top
        txtLong.Left = lblColVar2.Left
        txtLong.Text = lblColVar2.Text
    End Sub
    Private Sub lblColVar3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar3.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar3.Width
        txtLong.Top = lblColVar3.Top
        txtLong.Left = lblColVar3.Left
        txtLong.Text = lblColVar3.Text
    End Sub
    Private Sub lblColVar4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar4.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar4.Width
        txtLong.Top = lblColVar4.Top
        txtLong.Left = lblColVar4.Left
        txtLong.Text = lblColVar4.Text
    End Sub
    Private Sub lblColVar5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar5.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar5.Width
        txtLong.Top = lblColVar5.Top
        txtLong.Left = lblColVar5.Left
        txtLong.Text = lblColVar5.Text
    End Sub
    Private Sub lblColVar6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar6.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar6.Width
        txtLong.Top = lblColVar6.Top
        txtLong.Left = lblColVar6.Left
        txtLong.Text = lblColVar6.Text
    End Sub
    Private Sub lblColVar7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar7.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar7.Width
        txtLong.Top = lblColVar7.Top
        txtLong.Left = lblColVar7.Left
        txtLong.Text = lblColVar7.Text
    End Sub
    Private Sub lblColVar8_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar8.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar8.Width
        txtLong.Top = lblColVar8.Top
        txtLong.Left = lblColVar8.Left
        txtLong.Text = lblColVar8.Text
    End Sub
    Private Sub lblColVar9_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar9.MouseDown
        txtLong.Visible = True
        txtLong.Width = lblColVar9.Width
        txtLong.Top = lblColVar9.Top
        txtLong.Left = lblColVar9.Left
        txtLong.Text = lblColVar9.Text
    End Sub

    ''' <summary>
    ''' Hides the overlay that the column header's MouseDown opened.
    ''' </summary>
    Private Sub lblColVar0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar0.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar1.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar2.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar3.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar4.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar5.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar6.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar7.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar8.MouseUp
        txtLong.Visible = False
    End Sub
    Private Sub lblColVar9_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblColVar9.MouseUp
        txtLong.Visible = False
    End Sub


    ''' <summary>
    ''' Stores txtSector under the pair now shown, (ZRow, ZCol), where the handlers use ZRowR and
    ''' ZColR. It is called from FormClosing, so the last edited text is kept.
    ''' </summary>
    Private Sub CheckText()
        'Behandlung Sektortext (falls modifiziert)
        Dim Test As String
        Test = txtSector.Text     'Text in diesen Namen kopieren
        Test = Test.Replace("""", "'")
        Texte(ZRow, ZCol) = Test 'Sektortext in neuen Namen umspeichern
        If Test <> "" Then   'Falls wirklich was dringestanden hat, EssayFlag setzen
            frmMain.mnuKommentareZeigen.Enabled = True
            EssayFlag = True
        End If
    End Sub


    ''' <summary>
    ''' Re-fits the text boxes when the form changes size. The two descriptor boxes stretch to 30
    ''' pixels short of the right edge and share the height evenly, and txtSector fills down to 70
    ''' pixels above the bottom. Example: height 600 and label heights of 20 give (600 - 20 - 20 -
    ''' 85) \ 2 = 237 per box, with txtDesRow at 30 and txtDesCol at 297.
    ''' </summary>
    Private Sub frmCIM_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        txtDesRow.Width = Me.Width - txtDesRow.Left - 30
        txtDesCol.Width = Me.Width - txtDesCol.Left - 30
        txtSector.Height = Me.Height - txtSector.Top - 70
        lblDesRow.Top = 10
        txtDesRow.Top = 10 + lblDesRow.Height
        txtDesRow.Height = ((Me.Height - lblDesRow.Height - lblDesCol.Height - 85) \ 2)
        lblDesCol.Top = txtDesRow.Top + txtDesRow.Height + 10
        txtDesCol.Top = lblDesCol.Top + lblDesCol.Height
        txtDesCol.Height = txtDesRow.Height
    End Sub
End Class
