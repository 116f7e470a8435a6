''' <summary>
''' Edits the shared descriptor and state tables in the grid grdDzl. Row a shows descriptor a in
''' column 0 and its state b in column b, with up to 9 states. Every insert, delete or move is
''' applied to DesName/DesNameK, ZusName/ZusNameK, ZusZahl, ZusZahlM, ZusColor, the four-index
''' matrix CIM (when CIMFlag is set) and the text table Texte, so all of them keep the same
''' numbering. Load locks the main menus and builds the grid, and cmdNamen switches the grid between
''' long and short names. On closing, the grid is copied back, empty names become a blank,
''' descriptor types 2 to 4 get fixed states, and menus are re-enabled by descriptor count and
''' CIMFlag.
''' </summary>
Friend Class frmDzlEdit
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' The form opens as an MDI child of the default instance of frmMain, which is shown so the
        ' child has a visible container.
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub
    ''' <summary>
    ''' Sichert die Bearbeitungen in DesNameK(Kurzname) und ZusNameK(Kurzname)
    ''' </summary>
    Private Sub frmDzlEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        ' Copies the grid back into whichever name set is currently displayed. Only cells up to
        ' ZusZahl(a) are read, so greyed cells beyond the last state never reach the tables. Both
        ' cmdEnde and FormClosing call this before padding empty names.
        Dim a, b As Integer

        With grdDzl
            ' The caption tells which set is on screen: it reads X_DzlEdit_cmdKNamen while long
            ' names are shown (set by Load and by cmdNamen when it loads the long names), so the
            ' grid goes to DesName/ZusName; otherwise it goes to the short names.
            If cmdNamen.Text = X_DzlEdit_cmdKNamen Then
                For a = 1 To DesZahl
                    DesName(a) = CStr(grdDzl(0, a).Value)
                    For b = 1 To ZusZahl(a)
                        ZusName(a, b) = CStr(grdDzl(b, a).Value)
                    Next b
                Next a
            Else
                For a = 1 To DesZahl
                    DesNameK(a) = CStr(grdDzl(0, a).Value)
                    For b = 1 To ZusZahl(a)
                        ZusNameK(a, b) = CStr(grdDzl(b, a).Value)
                    Next b
                Next a
            End If
        End With
    End Sub
    ''' <summary>
    ''' Runs after FormClosing, so the state names copied there are overwritten here for descriptor
    ''' types 2 to 4, whatever was edited.
    ''' </summary>
    Private Sub frmDzlEdit_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Dim a As Integer

        ' Type 2 gives every descriptor exactly two states named "0" and "1" in both name sets;
        ' ZusZahl and ZusZahlM become 2 even if a descriptor had one or nine states.
        If OptDesTyp2 Then
            For a = 1 To DesZahl
                ZusZahl(a) = 2
                ZusName(a, 1) = "0"
                ZusName(a, 2) = "1"
                ZusNameK(a, 1) = "0"
                ZusNameK(a, 2) = "1"
            Next a
            ZusZahlM = 2
        End If
        ' Type 3 gives every descriptor the two states "-" and "+"; ZusZahlM is set inside the
        ' loop, so with DesZahl = 0 it keeps its old value.
        If OptDesTyp3 Then
            For a = 1 To DesZahl
                ZusZahl(a) = 2
                ZusName(a, 1) = "-"
                ZusName(a, 2) = "+"
                ZusNameK(a, 1) = "-"
                ZusNameK(a, 2) = "+"
                ZusZahlM = 2
            Next a
        End If
        ' Type 4 gives every descriptor the three states "-", "0", "+" and sets ZusZahlM to 3,
        ' again only when at least one descriptor exists.
        If OptDesTyp4 Then
            For a = 1 To DesZahl
                ZusZahl(a) = 3
                ZusName(a, 1) = "-"
                ZusName(a, 2) = "0"
                ZusName(a, 3) = "+"
                ZusNameK(a, 1) = "-"
                ZusNameK(a, 2) = "0"
                ZusNameK(a, 3) = "+"
                ZusZahlM = 3
            Next a
        End If

        ' Re-enables the top-level menus that Load disabled for the duration of the edit.
        frmMain.mnuDatei.Enabled = True
        frmMain.mnuBearbeiten.Enabled = True
        frmMain.mnuAuswertung.Enabled = True
        frmMain.mnuBooks.Enabled = True
        frmMain.mnuPresentation.Enabled = True
        frmMain.mnuOptionen.Enabled = True

        ' With fewer than two descriptors, every analysis and output menu is switched off;
        ' mnuExport is left as it was in this branch.
        If DesZahl < 2 Then
            frmMain.mnuDzlSpeichern.Enabled = False
            frmMain.mnuProjectInfo.Enabled = False
            frmMain.mnuCiBearbeiten.Enabled = False
            frmMain.mnuCISector.Enabled = False
            frmMain.mnuBooksWorkbookColumns.Enabled = False
            frmMain.mnuBooksWorkbookRows.Enabled = False
            frmMain.mnuFaktor.Enabled = False
            frmMain.mnuTransponieren.Enabled = False
            frmMain.mnuCiStandard.Enabled = False
            frmMain.mnuZufall.Enabled = False
            frmMain.mnuZusBest.Enabled = False
            frmMain.mnuKonsStat.Enabled = False
            frmMain.mnuCiEinzel.Enabled = False
            frmMain.mnuCiStatAtt.Enabled = False
            frmMain.mnuSystemGrid.Enabled = False
            frmMain.mnuProfilAnaP.Enabled = False
            frmMain.mnuEinflAna.Enabled = False
        End If
        ' With two or more descriptors, the file and workbook menus are enabled, and the analysis
        ' menus follow CIMFlag. mnuZufall works the other way round: for example, DesZahl = 3 with
        ' CIMFlag False enables mnuZufall and disables mnuFaktor, mnuCiStandard and the rest.
        If DesZahl > 1 Then
            frmMain.mnuDzlSpeichern.Enabled = True
            frmMain.mnuProjectInfo.Enabled = True
            frmMain.mnuExport.Enabled = True
            frmMain.mnuCiBearbeiten.Enabled = True
            frmMain.mnuCISector.Enabled = True
            frmMain.mnuBooksWorkbookColumns.Enabled = True
            frmMain.mnuBooksWorkbookRows.Enabled = True
            If CIMFlag Then
                frmMain.mnuDzlSpeichern.Enabled = True
                frmMain.mnuProjectInfo.Enabled = True
                frmMain.mnuFaktor.Enabled = True
                frmMain.mnuTransponieren.Enabled = True
                frmMain.mnuCiStandard.Enabled = True
                frmMain.mnuZufall.Enabled = False
                frmMain.mnuZusBest.Enabled = True
                frmMain.mnuKonsStat.Enabled = True
                frmMain.mnuCiEinzel.Enabled = True
                frmMain.mnuCiStatAtt.Enabled = True
                frmMain.mnuSystemGrid.Enabled = True
                frmMain.mnuProfilAnaP.Enabled = True
                frmMain.mnuEinflAna.Enabled = True
            Else
                frmMain.mnuFaktor.Enabled = False
                frmMain.mnuTransponieren.Enabled = False
                frmMain.mnuCiStandard.Enabled = False
                frmMain.mnuZufall.Enabled = True
                frmMain.mnuZusBest.Enabled = False
                frmMain.mnuKonsStat.Enabled = False
                frmMain.mnuCiEinzel.Enabled = False
                frmMain.mnuCiStatAtt.Enabled = False
                frmMain.mnuSystemGrid.Enabled = False
                frmMain.mnuProfilAnaP.Enabled = False
                frmMain.mnuEinflAna.Enabled = False
            End If
        End If
        ' These three options on frmMuster are disabled on every close, independent of the
        ' descriptor count.
        frmMuster.optEvent.Enabled = False
        frmMuster.optPol2.Enabled = False
        frmMuster.optPol3.Enabled = False
    End Sub
    ''' <summary>
    ''' Closing by any route passes here, so the grid is always saved and no name is left empty.
    ''' When closing through cmdEnde this repeats work already done there; because the grid is
    ''' unchanged, it ends with the same values.
    ''' </summary>
    Private Sub frmDzlEdit_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim a, b As Integer

        frmDzlEdit_Click(sender, e)

        For a = 1 To DesZahl
            ' In VB a string that is Nothing also compares equal to "", so names from cells that
            ' never held a value are replaced by a single blank too.
            If DesName(a) = "" Then DesName(a) = " "
            If DesNameK(a) = "" Then DesNameK(a) = " "
            For b = 1 To ZusZahl(a)
                If ZusName(a, b) = "" Then ZusName(a, b) = " "
                If ZusNameK(a, b) = "" Then ZusNameK(a, b) = " "
            Next b
        Next a

    End Sub
    ''' <summary>Generiert Bearbeitugs-Formular :grdDzl</summary>
    Private Sub frmDzlEdit_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load


        ' The main menus stay locked while the editor is open; FormClosed unlocks them again.
        frmMain.mnuDatei.Enabled = False
        frmMain.mnuBearbeiten.Enabled = False
        frmMain.mnuAuswertung.Enabled = False
        frmMain.mnuBooks.Enabled = False
        frmMain.mnuPresentation.Enabled = False
        frmMain.mnuOptionen.Enabled = False

        ' All captions come from the localized X_ text constants.
        Text = X_DzlEdit
        cmdCut.Text = X_DzlEdit_cmdCut
        cmdEnde.Text = X_DzlEdit_cmdEnde
        cmdNeu.Text = X_DzlEdit_cmdNeu
        cmdColor.Text = X_DzlEdit_cmdColor

        ' Descriptor type 1 builds the grid with GenDzlEdit; the other types use GenDzlEdit_bin.
        If OptDesTyp1 Then
            GenDzlEdit()
        Else
            GenDzlEdit_bin()
        End If

        cmdNeu.Enabled = True
        cmdCut.Enabled = True
        cmdUp.Enabled = True
        cmdDown.Enabled = True
        cmdLeft.Enabled = True
        cmdRight.Enabled = True
        ' The editor starts on long names. The button caption therefore offers the short names,
        ' and all structural buttons are enabled, because cmdNamen disables them only while short
        ' names are shown.
        cmdNamen.Text = X_DzlEdit_cmdKNamen
        ' Building the grid counts as no change; every later edit sets DzlMod and CimMod.
        DzlMod = False

        ' Default colour applied by a double click on a state cell until cmdColor picks another.
        ColorSelect = Color.White

    End Sub
    ''' <summary>Schließen des Formulars</summary>
    ''' <remarks>Ruft Sub "frmDzlEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) " auf</remarks>
    Private Sub cmdEnde_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdEnde.Click
        ' Saves the grid and pads empty names with a blank before Close; Close then raises
        ' FormClosing and FormClosed, which repeat the save and apply the type-specific state
        ' names.
        Dim a, b As Integer

        frmDzlEdit_Click(eventSender, eventArgs)

        For a = 1 To DesZahl
            If DesName(a) = "" Then DesName(a) = " "
            If DesNameK(a) = "" Then DesNameK(a) = " "
            For b = 1 To ZusZahl(a)
                If ZusName(a, b) = "" Then ZusName(a, b) = " "
                If ZusNameK(a, b) = "" Then ZusNameK(a, b) = " "
            Next b
        Next a

        Close()
    End Sub
    ''' <summary>Insert in grdDzl</summary>
    Private Sub cmdNeu_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdNeu.Click
        ' Handles two cases, chosen by the current cell: column 0 below the last descriptor
        ' appends a descriptor, and a state column of an existing row appends a state to that row.
        ' The new item always goes at the end (row DesZahl + 1 or column ZusZahl(Y) + 1), not at
        ' the selected cell.
        Dim a, b, c, d, Y, X As Integer
        Dim CIMx As Integer(,,,)
        Dim Zahl As Integer
        Dim T As String(,)

        X = grdDzl.CurrentCellAddress.X
        Y = grdDzl.CurrentCellAddress.Y

        ' Any empty row in column 0 qualifies; the new descriptor still becomes number DesZahl + 1
        ' and starts with one state.
        If X = 0 And Y > DesZahl Then
            DesZahl += 1
            ZusZahl(DesZahl) = 1
            If ZusZahlM = 0 Then ZusZahlM = 1

            ' ReDim without Preserve clears an array and can resize all dimensions. CIM is
            ' therefore copied into CIMx at the old size first. For example, when DesZahl goes
            ' from 3 to 4, CIMx is sized (3, M, 3, M) and holds the old entries, and they are
            ' copied back into the new (4, M, 4, M) CIM.
            If CIMFlag Then
                ReDim CIMx(DesZahl - 1, ZusZahlM, DesZahl - 1, ZusZahlM)
                For c = 1 To DesZahl - 1
                    For a = 1 To ZusZahl(c)
                        For b = 1 To DesZahl - 1
                            For d = 1 To ZusZahl(b)
                                CIMx(c, a, b, d) = CIM(c, a, b, d)
                            Next d
                        Next b
                    Next a
                Next c
            End If
            ' Texte is copied the same way through T, including row and column 0, which the
            ' descriptor loops never use for CIM.
            ReDim T(DesZahl - 1, DesZahl - 1)
            If EssayFlag Then
                For a = 0 To DesZahl - 1
                    For b = 0 To DesZahl - 1
                        T(a, b) = Texte(a, b)
                    Next b
                Next a
            End If

            ' The state dimension of CIM depends on the type: ZusZahlM for type 1, 2 for types 2
            ' and 3, and 3 for type 4.
            If OptDesTyp1 Then ReDim CIM(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
            If OptDesTyp2 Or OptDesTyp3 Then ReDim CIM(DesZahl, 2, DesZahl, 2)
            If OptDesTyp4 Then ReDim CIM(DesZahl, 3, DesZahl, 3)
            ReDim Texte(DesZahl, DesZahl)

            If CIMFlag Then
                For c = 1 To DesZahl - 1
                    For a = 1 To ZusZahl(c)
                        For b = 1 To DesZahl - 1
                            For d = 1 To ZusZahl(b)
                                CIM(c, a, b, d) = CIMx(c, a, b, d)
                            Next d
                        Next b
                    Next a
                Next c
            End If
            If EssayFlag Then
                For a = 0 To DesZahl - 1
                    For b = 0 To DesZahl - 1
                        Texte(a, b) = T(a, b)
                    Next b
                Next a
            End If

            If DesZahl < 199 Then
                ' The row was locked whole by GenDzlEdit; it is opened with its state cells locked.
                grdDzl.Rows(DesZahl).ReadOnly = False
                ' Locks all nine state columns of the new row; only for type 1 is column 1 then
                ' reopened as its first state. Column 0 is grey and editable for the name.
                For a = 1 To 9
                    grdDzl(a, DesZahl).ReadOnly = True
                Next
                grdDzl.CurrentCell = grdDzl(0, DesZahl)
                grdDzl.CurrentCell.ReadOnly = False
                grdDzl.CurrentCell.Style.BackColor = Color.LightGray
                If OptDesTyp1 Then
                    grdDzl.CurrentCell = grdDzl(1, DesZahl)
                    grdDzl.CurrentCell.ReadOnly = False
                    grdDzl.CurrentCell.Style.BackColor = Color.White
                End If
                ' Moves the cursor to the next empty row in column 0, so pressing cmdNeu again
                ' appends another descriptor.
                grdDzl.CurrentCell = grdDzl(0, DesZahl + 1)
            End If
        End If

        ' A state is only added when the row already exists and has fewer than 9 states, the
        ' number of state columns.
        If X > 0 And Y > 0 And Y <= DesZahl And ZusZahl(Y) < 9 Then
            ZusZahl(Y) += 1
            ' Zahl keeps the old maximum so the copy reads only indices that exist in the old CIM.
            ' For example, with ZusZahl(2) = 3 and ZusZahlM = 3, the row grows to 4 states,
            ' ZusZahlM becomes 4 and entries 1 to 3 are copied. The copy back then runs to 4, and
            ' index 4 stays 0.
            Zahl = ZusZahlM
            If (ZusZahl(Y) > ZusZahlM) Then ZusZahlM = ZusZahl(Y)

            If CIMFlag Then
                ReDim CIMx(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
                For b = 1 To DesZahl
                    For d = 1 To Zahl
                        For c = 1 To DesZahl
                            For a = 1 To Zahl
                                CIMx(c, a, b, d) = CIM(c, a, b, d)
                            Next a
                        Next c
                    Next d
                Next b
            End If
            ' The state dimension here follows ZusZahlM for every type.
            ReDim CIM(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
            If CIMFlag Then
                For b = 1 To DesZahl
                    For d = 1 To ZusZahlM
                        For c = 1 To DesZahl
                            For a = 1 To ZusZahlM
                                CIM(c, a, b, d) = CIMx(c, a, b, d)
                            Next a
                        Next c
                    Next d
                Next b
            End If

            grdDzl.CurrentCell = grdDzl(ZusZahl(Y), Y)
            grdDzl.CurrentCell.ReadOnly = False
            grdDzl.CurrentCell.Style.BackColor = Color.White
            ' Colours are stored as six hex digits RRGGBB; cmdUp and cmdDown parse this form back
            ' into cell colours.
            ZusColor(Y, ZusZahl(Y)) = "FFFFFF"
        End If
        DzlMod = True
        CimMod = True
    End Sub
    ''' <summary>Löscht Element in grdDzl</summary>
    Private Sub cmdCut_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCut.Click
        ' Deletes either a state (state column) or a descriptor (column 0), after a Yes/No
        ' confirmation. Answering No leaves everything, including DzlMod and CimMod, untouched.
        Dim a, b, A1, A2, c, c1, c2, d, f, x1, x2, z, z1, z2, Y, X As Integer

        X = grdDzl.CurrentCellAddress.X
        Y = grdDzl.CurrentCellAddress.Y

        ' A state can be deleted only if it exists and its descriptor keeps at least one state.
        If X > 0 And Y > 0 And Y <= DesZahl And X <= ZusZahl(Y) And ZusZahl(Y) > 1 Then
            c = Y

            With grdDzl
                If MsgBox(X_DzlEdit_msg8 + X_DzlEdit_msg3 + DesName(c) + ":" + ZusName(c, X) + X_DzlEdit_msg5, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                ' Later states move one column left. For example, with ZusZahl(c) = 4 and X = 2,
                ' states 3 and 4 become 2 and 3, and position 4 ends up empty. When X is already
                ' the last state, only the clearing below is needed.
                If X < ZusZahl(c) Then
                    c1 = X
                    c2 = ZusZahl(c)
                    For d = c1 To c2
                        If X < ZusZahl(c) And d < ZusZahl(c) Then ZusName(c, d) = ZusName(c, d + 1) Else ZusName(c, d) = ""
                        If X < ZusZahl(c) And d < ZusZahl(c) Then ZusNameK(c, d) = ZusNameK(c, d + 1) Else ZusNameK(c, d) = ""
                        If d < ZusZahl(c) Then
                            ZusColor(c, d) = ZusColor(c, d + 1)
                            grdDzl(d, c).Style.BackColor = grdDzl(d + 1, c).Style.BackColor
                        End If
                        grdDzl.CurrentCell = grdDzl(d, c)
                        .CurrentCell.Value = ZusName(c, d)
                    Next d
                End If
                ' The column that fell off the end is cleared, locked and greyed like the other
                ' unused cells.
                grdDzl.CurrentCell = grdDzl(ZusZahl(c), c)
                .CurrentCell.ReadOnly = True
                .CurrentCell.Style.BackColor = Color.DarkGray
                .CurrentCell.Value = ""
            End With
            ' CIM is shifted in both index positions, first where the descriptor is the first
            ' index and then where it is the third. The vacated last state is zeroed in each, so
            ' no stale relation survives at the old last index.
            If CIMFlag Then
                If X < ZusZahl(c) Then
                    A1 = X
                    A2 = ZusZahl(c) - 1
                    For a = A1 To A2
                        z1 = DesZahl
                        For z = 1 To z1
                            z2 = ZusZahl(z)
                            For d = 1 To z2
                                CIM(c, a, z, d) = CIM(c, a + 1, z, d)
                            Next d
                        Next z
                    Next a
                End If
                x1 = DesZahl
                For z = 1 To x1
                    z2 = ZusZahl(z)
                    For d = 1 To z2
                        CIM(c, ZusZahl(c), z, d) = 0
                    Next d
                Next z
                If X < ZusZahl(c) Then
                    A1 = X
                    A2 = ZusZahl(c) - 1
                    For a = A1 To A2
                        x1 = DesZahl
                        For z = 1 To x1
                            z2 = ZusZahl(z)
                            For d = 1 To z2
                                CIM(z, d, c, a) = CIM(z, d, c, a + 1)
                            Next d
                        Next z
                    Next a
                End If
                x1 = DesZahl
                For z = 1 To x1
                    z2 = ZusZahl(z)
                    For d = 1 To z2
                        CIM(z, d, c, ZusZahl(c)) = 0
                    Next d
                Next z
            End If
            ' ZusZahl(c) is decremented only after the shifting, because the loops above use the
            ' old count. ZusZahlM is then recomputed as the largest state count over all
            ' descriptors.
            ZusZahl(c) = ZusZahl(c) - 1
            ZusZahlM = 0
            z1 = DesZahl
            For a = 1 To z1
                If ZusZahl(a) > ZusZahlM Then ZusZahlM = ZusZahl(a)
            Next a
        End If

        ' A descriptor can be deleted only while more than two exist, so at least two remain.
        If X = 0 And Y > 0 And Y <= DesZahl And DesZahl > 2 Then
            With grdDzl
                If MsgBox(X_DzlEdit_msg8 + X_DzlEdit_msg4 + DesName(Y) + X_DzlEdit_msg5, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

                ' Rows below Y move up by one, copying names and, for type 1 only, state names,
                ' colours, cell colours and lock state. A state cell that ends up with an empty
                ' name is locked.
                For a = Y To DesZahl
                    grdDzl.CurrentCell = grdDzl(0, a)
                    DesName(a) = DesName(a + 1)
                    DesNameK(a) = DesNameK(a + 1)
                    .CurrentCell.Value = DesName(a)
                    ZusZahl(a) = ZusZahl(a + 1)
                    If OptDesTyp1 Then
                        c1 = ZusZahlM
                        For b = 1 To c1
                            ZusName(a, b) = ZusName(a + 1, b)
                            ZusColor(a, b) = ZusColor(a + 1, b)
                            grdDzl.CurrentCell = grdDzl(b, a)
                            .CurrentCell.Value = ZusName(a, b)
                            grdDzl(b, a).Style.BackColor = grdDzl(b, a + 1).Style.BackColor
                            If ZusName(a, b) = "" Then .CurrentCell.ReadOnly = True Else .CurrentCell.ReadOnly = False
                            ZusNameK(a, b) = ZusNameK(a + 1, b)
                        Next b
                    End If
                Next a
                ' The old last row is cleared, locked and greyed; for type 1 its state cells up to
                ' ZusZahlM are treated the same way.
                .CurrentCell = grdDzl(0, DesZahl)
                .CurrentCell.Value = ""
                .CurrentCell.ReadOnly = True
                .CurrentCell.Style.BackColor = Color.DarkGray
                If OptDesTyp1 Then
                    c1 = ZusZahlM
                    For a = 1 To c1
                        .CurrentCell = grdDzl(a, DesZahl)
                        .CurrentCell.Value = ""
                        .CurrentCell.ReadOnly = True
                        .CurrentCell.Style.BackColor = Color.DarkGray
                    Next a
                End If
            End With

            ' As with a deleted state, CIM rows and then columns of descriptors after Y move up by
            ' one and the last descriptor's entries are zeroed. Here every state index up to
            ' ZusZahlM is moved, not only each descriptor's own count.
            If CIMFlag Then
                If Y < DesZahl Then
                    A1 = Y
                    A2 = DesZahl - 1
                    For a = A1 To A2
                        z1 = DesZahl
                        For z = 1 To z1
                            x1 = ZusZahlM
                            For d = 1 To x1
                                x2 = ZusZahlM
                                For f = 1 To x2
                                    CIM(a, f, z, d) = CIM(a + 1, f, z, d)
                                Next f
                            Next d
                        Next z
                    Next a
                End If
                z1 = DesZahl
                For z = 1 To z1
                    x1 = ZusZahlM
                    For d = 1 To x1
                        x2 = ZusZahlM
                        For f = 1 To x2
                            CIM(DesZahl, f, z, d) = 0
                        Next f
                    Next d
                Next z
                If Y < DesZahl Then
                    A1 = Y
                    A2 = DesZahl - 1
                    For a = A1 To A2
                        z1 = DesZahl
                        For z = 1 To z1
                            x1 = ZusZahlM
                            For d = 1 To x1
                                x2 = ZusZahlM
                                For f = 1 To x2
                                    CIM(z, d, a, f) = CIM(z, d, a + 1, f)
                                Next f
                            Next d
                        Next z
                    Next a
                End If
                z1 = DesZahl
                For z = 1 To z1
                    x1 = ZusZahlM
                    For d = 1 To x1
                        x2 = ZusZahlM
                        For f = 1 To x2
                            CIM(z, d, DesZahl, f) = 0
                        Next f
                    Next d
                Next z
            End If
            ' Texte rows (including column 0) and columns shift the same way. Afterwards EssayFlag
            ' and the menu for showing comments are recomputed: they are set only if some text
            ' remains in rows 1 to DesZahl.
            If EssayFlag Then
                If Y < DesZahl Then
                    A1 = Y
                    A2 = DesZahl - 1
                    For a = A1 To A2
                        x1 = DesZahl
                        For d = 0 To x1
                            Texte(a, d) = Texte(a + 1, d)
                        Next d
                    Next a
                End If
                x1 = DesZahl
                For d = 0 To x1
                    Texte(DesZahl, d) = ""
                Next d
                If Y < DesZahl Then
                    A1 = Y
                    A2 = DesZahl - 1
                    For a = A1 To A2
                        x1 = DesZahl
                        For d = 1 To x1
                            Texte(d, a) = Texte(d, a + 1)
                        Next d
                    Next a
                End If
                x1 = DesZahl
                For d = 1 To x1
                    Texte(d, DesZahl) = ""
                Next d
                EssayFlag = False
                frmMain.mnuKommentareZeigen.Enabled = False
                x1 = DesZahl
                For a = 1 To x1
                    x2 = DesZahl
                    For d = 0 To x2
                        If Texte(a, d) <> "" Then
                            EssayFlag = True
                            frmMain.mnuKommentareZeigen.Enabled = True
                        End If
                    Next d
                Next a
            End If
            ' The count drops only after all shifting, which uses the old DesZahl as its upper
            ' bound.
            DesZahl = DesZahl - 1
            ZusZahlM = 0
            z1 = DesZahl
            For a = 1 To z1
                If ZusZahl(a) > ZusZahlM Then ZusZahlM = ZusZahl(a)
            Next a
        End If

        ' Reached even when neither case matched, so the modified flags are set after any click
        ' that is not cancelled.
        grdDzl.CurrentCell.Selected = False
        DzlMod = True
        CimMod = True
    End Sub
    ''' <summary>Verschiebt das 'ZusZahl(Y)' Element mit 'CIM(Element,Größe,..)' von 'DesZahl' nach unten </summary>
    Private Sub cmdDown_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdDown.Click
        ' Swaps descriptor Y with Y + 1 in every table and in the grid; only column 0 of a row
        ' above the last descriptor qualifies.
        Dim a, b, c, d, Y, X, r, g, B1 As Integer
        Dim tmp1, tmp2 As String
        Dim tmp3 As Boolean

        X = grdDzl.CurrentCellAddress.X
        Y = grdDzl.CurrentCellAddress.Y

        If X = 0 And Y > 0 And Y < DesZahl Then
            tmp1 = DesName(Y + 1)
            DesName(Y + 1) = DesName(Y)
            DesName(Y) = tmp1
            tmp1 = DesNameK(Y + 1)
            DesNameK(Y + 1) = DesNameK(Y)
            DesNameK(Y) = tmp1
            For a = 1 To ZusZahlM
                tmp1 = ZusName(Y + 1, a)
                ZusName(Y + 1, a) = ZusName(Y, a)
                ZusName(Y, a) = tmp1
                tmp1 = ZusNameK(Y + 1, a)
                ZusNameK(Y + 1, a) = ZusNameK(Y, a)
                ZusNameK(Y, a) = tmp1
            Next a
            For a = 1 To ZusZahlM
                tmp2 = ZusColor(Y + 1, a)
                ZusColor(Y + 1, a) = ZusColor(Y, a)
                ZusColor(Y, a) = tmp2
            Next a
            a = ZusZahl(Y + 1)
            ZusZahl(Y + 1) = ZusZahl(Y)
            ZusZahl(Y) = a
            For a = 0 To DesZahl
                tmp2 = Texte(Y, a)
                Texte(Y, a) = Texte(Y + 1, a)
                Texte(Y + 1, a) = tmp2
            Next a

            ' Swapping the first descriptor index and then the third moves every relation
            ' consistently. For example, an entry between Y and Y itself goes to (Y + 1, Y) in the
            ' first pass and to (Y + 1, Y + 1) in the second.
            If CIMFlag Then
                For a = 1 To DesZahl
                    For b = 1 To ZusZahlM
                        For d = 1 To ZusZahlM
                            c = CIM(Y, d, a, b)
                            CIM(Y, d, a, b) = CIM(Y + 1, d, a, b)
                            CIM(Y + 1, d, a, b) = c
                        Next d
                    Next b
                Next a
                For a = 1 To DesZahl
                    For b = 1 To ZusZahlM
                        For d = 1 To ZusZahlM
                            c = CIM(a, b, Y, d)
                            CIM(a, b, Y, d) = CIM(a, b, Y + 1, d)
                            CIM(a, b, Y + 1, d) = c
                        Next d
                    Next b
                Next a
                For a = 1 To DesZahl
                    tmp2 = Texte(a, Y)
                    Texte(a, Y) = Texte(a, Y + 1)
                    Texte(a, Y + 1) = tmp2
                Next a
            End If

            ' Columns 0 to 9 are swapped with their lock state, so editable and greyed cells move
            ' with their row.
            For a = 0 To 9
                tmp1 = CStr(grdDzl(a, Y).Value)
                tmp3 = grdDzl(a, Y).ReadOnly
                grdDzl(a, Y).Value = grdDzl(a, Y + 1).Value
                grdDzl(a, Y).ReadOnly = grdDzl(a, Y + 1).ReadOnly
                grdDzl(a, Y + 1).Value = tmp1
                grdDzl(a, Y + 1).ReadOnly = tmp3
            Next a
            ' Colours are rebuilt from ZusColor rather than swapped. Each pair of hex digits is
            ' parsed in base 16, so "FFC896" gives 255, 200, 150. Columns past the row's state
            ' count are set to dark grey.
            For a = 1 To 9
                If a > ZusZahl(Y + 1) Then
                    grdDzl(a, Y + 1).Style.BackColor = Color.DarkGray
                Else
                    r = Convert.ToInt16(Mid(ZusColor(Y + 1, a), 1, 2), 16)
                    g = Convert.ToInt16(Mid(ZusColor(Y + 1, a), 3, 2), 16)
                    B1 = Convert.ToInt16(Mid(ZusColor(Y + 1, a), 5, 2), 16)
                    grdDzl(a, Y + 1).Style.BackColor = Color.FromArgb(r, g, B1)
                End If

                If a > ZusZahl(Y) Then
                    grdDzl(a, Y).Style.BackColor = Color.DarkGray
                Else
                    r = Convert.ToInt16(Mid(ZusColor(Y, a), 1, 2), 16)
                    g = Convert.ToInt16(Mid(ZusColor(Y, a), 3, 2), 16)
                    B1 = Convert.ToInt16(Mid(ZusColor(Y, a), 5, 2), 16)
                    grdDzl(a, Y).Style.BackColor = Color.FromArgb(r, g, B1)
                End If
            Next a
            ' The cursor follows the moved descriptor, so repeated clicks keep moving the same one
            ' down.
            grdDzl.CurrentCell = grdDzl(X, Y + 1)
        End If
        DzlMod = True
        CimMod = True
    End Sub
    ''' <summary>Verschiebt das 'ZusZahl(Y)' Element mit 'CIM(Element,Größe,..)' von 'DesZahl' nach oben  </summary>
    Private Sub cmdUp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdUp.Click
        ' Mirror of cmdDown: swaps descriptor Y with Y - 1. Row 1 cannot move up, and rows past
        ' DesZahl are ignored.
        Dim a, b, c, d, Y, X, r, g, B1 As Integer
        Dim tmp1, tmp2 As String
        Dim tmp3 As Boolean

        X = grdDzl.CurrentCellAddress.X
        Y = grdDzl.CurrentCellAddress.Y

        If X = 0 And Y > 1 And Y <= DesZahl Then
            tmp1 = DesName(Y - 1)
            DesName(Y - 1) = DesName(Y)
            DesName(Y) = tmp1
            tmp1 = DesNameK(Y - 1)
            DesNameK(Y - 1) = DesNameK(Y)
            DesNameK(Y) = tmp1
            For a = 1 To ZusZahlM
                tmp1 = ZusName(Y - 1, a)
                ZusName(Y - 1, a) = ZusName(Y, a)
                ZusName(Y, a) = tmp1
                tmp1 = ZusNameK(Y - 1, a)
                ZusNameK(Y - 1, a) = ZusNameK(Y, a)
                ZusNameK(Y, a) = tmp1
            Next a
            For a = 1 To ZusZahlM
                tmp2 = ZusColor(Y - 1, a)
                ZusColor(Y - 1, a) = ZusColor(Y, a)
                ZusColor(Y, a) = tmp2
            Next a
            For a = 0 To DesZahl
                tmp2 = Texte(Y, a)
                Texte(Y, a) = Texte(Y - 1, a)
                Texte(Y - 1, a) = tmp2
            Next a

            a = ZusZahl(Y - 1)
            ZusZahl(Y - 1) = ZusZahl(Y)
            ZusZahl(Y) = a

            ' Both CIM index positions are swapped, as in cmdDown, so relations between the two
            ' exchanged descriptors land on the right pair.
            If CIMFlag Then
                For a = 1 To DesZahl
                    For b = 1 To ZusZahlM
                        For d = 1 To ZusZahlM
                            c = CIM(Y, d, a, b)
                            CIM(Y, d, a, b) = CIM(Y - 1, d, a, b)
                            CIM(Y - 1, d, a, b) = c
                        Next d
                    Next b
                Next a
                For a = 1 To DesZahl
                    For b = 1 To ZusZahlM
                        For d = 1 To ZusZahlM
                            c = CIM(a, b, Y, d)
                            CIM(a, b, Y, d) = CIM(a, b, Y - 1, d)
                            CIM(a, b, Y - 1, d) = c
                        Next d
                    Next b
                Next a
                For a = 1 To DesZahl
                    tmp2 = Texte(a, Y)
                    Texte(a, Y) = Texte(a, Y - 1)
                    Texte(a, Y - 1) = tmp2
                Next a
            End If

            For a = 0 To 9
                tmp1 = CStr(grdDzl(a, Y).Value)
                tmp3 = grdDzl(a, Y).ReadOnly
                grdDzl(a, Y).Value = grdDzl(a, Y - 1).Value
                grdDzl(a, Y).ReadOnly = grdDzl(a, Y - 1).ReadOnly
                grdDzl(a, Y - 1).Value = tmp1
                grdDzl(a, Y - 1).ReadOnly = tmp3
            Next a

            ' Colours are rebuilt from the already swapped ZusColor, with unused columns greyed.
            For a = 1 To 9
                If a > ZusZahl(Y - 1) Then
                    grdDzl(a, Y - 1).Style.BackColor = Color.DarkGray
                Else
                    r = Convert.ToInt16(Mid(ZusColor(Y - 1, a), 1, 2), 16)
                    g = Convert.ToInt16(Mid(ZusColor(Y - 1, a), 3, 2), 16)
                    B1 = Convert.ToInt16(Mid(ZusColor(Y - 1, a), 5, 2), 16)
                    grdDzl(a, Y - 1).Style.BackColor = Color.FromArgb(r, g, B1)
                End If

                If a > ZusZahl(Y) Then
                    grdDzl(a, Y).Style.BackColor = Color.DarkGray
                Else
                    r = Convert.ToInt16(Mid(ZusColor(Y, a), 1, 2), 16)
                    g = Convert.ToInt16(Mid(ZusColor(Y, a), 3, 2), 16)
                    B1 = Convert.ToInt16(Mid(ZusColor(Y, a), 5, 2), 16)
                    grdDzl(a, Y).Style.BackColor = Color.FromArgb(r, g, B1)
                End If
            Next a
            grdDzl.CurrentCell = grdDzl(X, Y - 1)
        End If
        DzlMod = True
        CimMod = True
    End Sub
    ''' <summary>
    ''' 'Namen', 'KNamen' in grdDzl
    ''' </summary>
    ''' <remarks>Ruft DesNameK(),ZusNameK() auf, sichert aus grdDzl </remarks>
    Private Sub cmdNamen_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdNamen.Click
        ' Toggles the grid between long and short names. The set on screen is first stored from
        ' the grid, then the other set is shown. Insert, delete, move and colour-free structural
        ' buttons work only while long names are shown.
        Dim a, b As Integer

        With grdDzl
            ' Caption X_DzlEdit_cmdLNamen means short names are on screen: they are saved to
            ' DesNameK/ZusNameK and the long names are loaded.
            If cmdNamen.Text = X_DzlEdit_cmdLNamen Then
                cmdNamen.Text = X_DzlEdit_cmdKNamen
                cmdNeu.Enabled = True
                cmdCut.Enabled = True
                cmdUp.Enabled = True
                cmdDown.Enabled = True
                cmdLeft.Enabled = True
                cmdRight.Enabled = True
                For a = 1 To DesZahl
                    DesNameK(a) = CStr(.Item(0, a).Value)
                    .Item(0, a).Value = DesName(a)
                    For b = 1 To ZusZahl(a)
                        ZusNameK(a, b) = CStr(.Item(b, a).Value)
                        .Item(b, a).Value = ZusName(a, b)
                    Next b
                Next a
            Else
                ' Long names are on screen: they are saved to DesName/ZusName and the short names
                ' are loaded, with structural edits disabled.
                cmdNamen.Text = X_DzlEdit_cmdLNamen
                cmdNeu.Enabled = False
                cmdCut.Enabled = False
                cmdUp.Enabled = False
                cmdDown.Enabled = False
                cmdLeft.Enabled = False
                cmdRight.Enabled = False
                For a = 1 To DesZahl
                    DesName(a) = CStr(.Item(0, a).Value)
                    .Item(0, a).Value = DesNameK(a)
                    For b = 1 To ZusZahl(a)
                        ZusName(a, b) = CStr(.Item(b, a).Value)
                        .Item(b, a).Value = ZusNameK(a, b)
                    Next b
                Next a
            End If
        End With
    End Sub
    ''' <summary>Verschiebt das Element 'ZusName(y, x)' in grdDzl von 'DesZahl' nach links  </summary>
    Private Sub cmdLeft_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdLeft.Click
        ' Swaps state X with state X - 1 of descriptor Y in names, colours, CIM (both index
        ' positions), the grid value and the cell colour. The first state (X = 1) cannot move
        ' left.
        Dim a, b, c, X, Y As Integer
        Dim tmp As String
        Dim tmp1 As Color

        X = grdDzl.CurrentCellAddress.X
        Y = grdDzl.CurrentCellAddress.Y

        If X > 1 And Y > 0 And Y <= DesZahl And X <= ZusZahl(Y) Then
            tmp = ZusName(Y, X - 1)
            ZusName(Y, X - 1) = ZusName(Y, X)
            ZusName(Y, X) = tmp
            tmp = ZusNameK(Y, X - 1)
            ZusNameK(Y, X - 1) = ZusNameK(Y, X)
            ZusNameK(Y, X) = tmp
            tmp = ZusColor(Y, X - 1)
            ZusColor(Y, X - 1) = ZusColor(Y, X)
            ZusColor(Y, X) = tmp

            If CIMFlag Then
                For a = 1 To DesZahl
                    For b = 1 To ZusZahl(a)
                        c = CIM(Y, X, a, b)
                        CIM(Y, X, a, b) = CIM(Y, X - 1, a, b)
                        CIM(Y, X - 1, a, b) = c
                    Next b
                Next a
                For a = 1 To DesZahl
                    For b = 1 To ZusZahl(a)
                        c = CIM(a, b, Y, X)
                        CIM(a, b, Y, X) = CIM(a, b, Y, X - 1)
                        CIM(a, b, Y, X - 1) = c
                    Next b
                Next a
            End If

            tmp = CStr(grdDzl(X, Y).Value)
            grdDzl(X, Y).Value = grdDzl(X - 1, Y).Value
            grdDzl(X - 1, Y).Value = tmp
            ' The cursor follows the moved state, so repeated clicks keep moving it left.
            grdDzl.CurrentCell = grdDzl(X - 1, Y)

            tmp1 = grdDzl(X - 1, Y).Style.BackColor
            grdDzl(X - 1, Y).Style.BackColor = grdDzl(X, Y).Style.BackColor
            grdDzl(X, Y).Style.BackColor = tmp1
        End If
        DzlMod = True
        CimMod = True
    End Sub
    ''' <summary>Verschiebt das Element 'ZusName(y, x)' in grdDzl von 'DesZahl' nach rechts  </summary>
    Private Sub cmdRight_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdRight.Click
        ' Mirror of cmdLeft: swaps state X with X + 1. The last state of a row (X = ZusZahl(Y))
        ' cannot move right.
        Dim a, b, c, X, Y As Integer
        Dim tmp As String
        Dim tmp1 As Color

        X = grdDzl.CurrentCellAddress.X
        Y = grdDzl.CurrentCellAddress.Y

        If X > 0 And Y > 0 And Y <= DesZahl And X < ZusZahl(Y) Then
            tmp = ZusName(Y, X + 1)
            ZusName(Y, X + 1) = ZusName(Y, X)
            ZusName(Y, X) = tmp
            tmp = ZusNameK(Y, X + 1)
            ZusNameK(Y, X + 1) = ZusNameK(Y, X)
            ZusNameK(Y, X) = tmp
            tmp = ZusColor(Y, X + 1)
            ZusColor(Y, X + 1) = ZusColor(Y, X)
            ZusColor(Y, X) = tmp

            If CIMFlag Then
                For a = 1 To DesZahl
                    For b = 1 To ZusZahl(a)
                        c = CIM(Y, X, a, b)
                        CIM(Y, X, a, b) = CIM(Y, X + 1, a, b)
                        CIM(Y, X + 1, a, b) = c
                    Next b
                Next a
                For a = 1 To DesZahl
                    For b = 1 To ZusZahl(a)
                        c = CIM(a, b, Y, X)
                        CIM(a, b, Y, X) = CIM(a, b, Y, X + 1)
                        CIM(a, b, Y, X + 1) = c
                    Next b
                Next a
            End If

            tmp = CStr(grdDzl(X, Y).Value)
            grdDzl(X, Y).Value = grdDzl(X + 1, Y).Value
            grdDzl(X + 1, Y).Value = tmp

            tmp1 = grdDzl(X + 1, Y).Style.BackColor
            grdDzl(X + 1, Y).Style.BackColor = grdDzl(X, Y).Style.BackColor
            grdDzl(X, Y).Style.BackColor = tmp1
            grdDzl.CurrentCell = grdDzl(X + 1, Y)
        End If
        DzlMod = True
        CimMod = True
    End Sub
    ''' <summary>Wenn ein DzlValue(y,x) geändert wird</summary>
    Private Sub grdDzl_CellValueChanged(ByVal eventSender As Object, ByVal eventArgs As DataGridViewCellEventArgs) Handles grdDzl.CellValueChanged
        ' Strips every double quote, comma and semicolon from the edited value, one character per
        ' pass, with a message for each. For example, "a,b;c" becomes "ab;c" and then "abc".
        Dim X As String
        Dim a As Integer
        Dim B As Boolean

        ' Reads the current cell, not the cell named in the event arguments.
        X = CStr(grdDzl.CurrentCell.Value)
        If X = "" Then Return

        Do
            B = True
            a = X.IndexOf(""""c)

            If a >= 0 Then
                B = False
                MsgBox(X_DzlEdit_msg6)
                X = X.Remove(a, 1)
                ' Writing the shortened value back changes the cell again and raises this event
                ' for it once more; that nested call sees the partly cleaned text.
                grdDzl.CurrentCell.Value = X
            End If
        Loop Until B
        Do
            B = True
            a = X.IndexOf(","c)
            If a >= 0 Then
                B = False
                MsgBox(X_DzlEdit_msg6)
                X = X.Remove(a, 1)
                grdDzl.CurrentCell.Value = X
            End If
        Loop Until B
        Do
            B = True
            a = X.IndexOf(";"c)
            If a >= 0 Then
                B = False
                MsgBox(X_DzlEdit_msg6)
                X = X.Remove(a, 1)
                grdDzl.CurrentCell.Value = X
            End If
        Loop Until B

        DzlMod = True
        CimMod = True
    End Sub
    ''' <summary>Wählt die Zelle des Formulars aus und öffnet das Text-Formular</summary>
    Private Sub grdDzl_MouseClick(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles grdDzl.MouseClick
        ' Only a right click acts. It reopens frmTexte for the descriptor of the current cell row,
        ' with DesS = 0 and DesZ = that row. Row 0 opens the project text under the X_PInfo title,
        ' and rows past DesZahl are ignored.
        If eventArgs.Button = MouseButtons.Right Then
            frmTexte.Close()
            Dim C As Integer = grdDzl.CurrentCell.RowIndex

            If C > DesZahl Then
                Exit Sub
            Else
                DesS = 0
                DesZ = C

                If C = 0 Then
                    frmTexte.Show()
                    frmTexte.Text = X_PInfo
                Else
                    frmTexte.Show()
                    frmTexte.Text = DesNameK(DesZ)
                End If
            End If
        End If
    End Sub
    ''' <summary>Öffnet den Color-Dialog und gibt den Wert an frmDzlEdit.lblColor zurück</summary>
    Private Sub cmdColor_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdColor.Click
        ' Four preset custom colours are offered. RGB packs them with red in the low byte, the
        ' form ColorDialog.CustomColors expects. The chosen colour is shown in lblColor and used
        ' by later double clicks on state cells.
        Dim X(3) As Integer

        X(0) = RGB(196, 189, 151)
        X(1) = RGB(215, 228, 189)
        X(2) = RGB(255, 255, 175)
        X(3) = RGB(255, 170, 170)
        ColorDialog1.CustomColors = X

        ColorDialog1.ShowDialog()
        ColorSelect = ColorDialog1.Color

        lblColor.BackColor = ColorSelect

    End Sub
    ''' <summary>Farbe für Zelle in grdDzl festlegen</summary>
    Private Sub grdDzl_MouseDoubleClick(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles grdDzl.MouseDoubleClick
        ' Applies ColorSelect to the double-clicked state cell when it is editable, and stores it
        ' in ZusColor as six hex digits RRGGBB.
        Dim Y, X As Integer
        Dim Z As String

        X = grdDzl.CurrentCellAddress.X
        Y = grdDzl.CurrentCellAddress.Y

        If X > 0 And Y > 0 And Not grdDzl.CurrentCell.ReadOnly Then
            grdDzl.CurrentCell.Style.BackColor = ColorSelect

            ' Hex gives no leading zeros, so each part is padded as it is prepended. For R = 0, G
            ' = 10, B = 5: "5" becomes "05", then "A05" becomes "0A05", then "00A05" becomes
            ' "000A05".
            Z = Hex(ColorSelect.B)
            If Len(Z) = 1 Then Z = "0" & Z
            Z = Hex(ColorSelect.G) & Z
            If Len(Z) = 3 Then Z = "0" & Z
            Z = Hex(ColorSelect.R) & Z
            If Len(Z) = 5 Then Z = "0" & Z

            ZusColor(Y, X) = Z
            grdDzl.CurrentCell.Selected = False

        End If

    End Sub
    ''' <summary>Füllt leere Zellen mit Standardnamen und sichert die Bearbeitungen in DesName/ZusName bzw. DesNameK/ZusNameK</summary>
    Private Sub frmDzlEdit_MouseDoubleClick(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles MyBase.MouseDoubleClick
        ' Fills empty editable cells with default names, then saves the grid into the displayed
        ' name set like the form's Click handler.
        Dim a, b, Y, X As Integer
        Dim Z As String

        ' At most 26 rows are filled, one capital letter per row. A state cell adds a digit for
        ' its column: row 3 gives "C", and its column 2 gives "C2". Cells with no value count as
        ' empty.
        X = DesZahl
        If X > 26 Then X = 26
        For Y = 1 To X
            For a = 0 To ZusZahlM
                If Not grdDzl(a, Y).ReadOnly And grdDzl(a, Y).Value = "" Then
                    If Y > 0 Then
                        Z = Chr(64 + Y)
                        If a > 0 Then Z = Z & Chr(48 + a)
                        grdDzl(a, Y).Value = Z
                    End If
                End If
            Next a
        Next Y

        With grdDzl
            If cmdNamen.Text = X_DzlEdit_cmdKNamen Then
                For a = 1 To DesZahl
                    DesName(a) = CStr(.Item(0, a).Value)
                    For b = 1 To ZusZahl(a)
                        ZusName(a, b) = CStr(.Item(b, a).Value)
                    Next b
                Next a
            Else
                For a = 1 To DesZahl
                    DesNameK(a) = CStr(.Item(0, a).Value)
                    For b = 1 To ZusZahl(a)
                        ZusNameK(a, b) = CStr(.Item(b, a).Value)
                    Next b
                Next a
            End If
        End With
    End Sub
End Class
