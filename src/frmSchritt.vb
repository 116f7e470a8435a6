' Shows a step-by-step table where the user picks one option per descriptor and sees how those
' picks score every option. Load disables the main form's menus and sizes the window to the grid,
' and closing the form enables them again. Clicking a cell in the first row sets Wahl for that
' descriptor, then recomputes the impact sums in row 3, runs Auswertung.Sukzession and colours row
' 3 by its outcome. A right click on row 3 fills the G_Diag/P_Diag/B_Diag arrays for the comment
' window. The check box swaps the grid for a matrix view in grdSCIM, saving and restoring the
' window geometry through WW, WH, WL and WT.
Imports VB = Microsoft.VisualBasic
Friend Class frmSchritt
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Height, width, top and left of the window, saved when the matrix view opens and written back
    ''' when it closes.
    ''' </summary>
    Public WW As Integer
    Public WH As Integer
    Public WL As Integer
    Public WT As Integer

    ''' <summary>
    ''' Re-enables exactly the six main menus that Load disabled, so the main form is usable again
    ''' however this form is closed.
    ''' </summary>
    Private Sub frmSchritt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        frmMain.mnuDatei.Enabled = True
        frmMain.mnuBearbeiten.Enabled = True
        frmMain.mnuAuswertung.Enabled = True
        frmMain.mnuBooks.Enabled = True
        frmMain.mnuPresentation.Enabled = True
        frmMain.mnuOptionen.Enabled = True

    End Sub

    Private Sub frmSchritt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        frmMain.mnuDatei.Enabled = False
        frmMain.mnuBearbeiten.Enabled = False
        frmMain.mnuAuswertung.Enabled = False
        frmMain.mnuBooks.Enabled = False
        frmMain.mnuPresentation.Enabled = False
        frmMain.mnuOptionen.Enabled = False

        ' SGrad supplies the point size for the bold Arial grid font.
        grdSchritt.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, 0)

        SukProtFlag = False
        grdSchritt.Visible = True

        Me.Width = 0.9 * frmMain.Width
        Me.Height = 0.85 * frmMain.Height

        grdSchritt.Width = Me.Width - 50
        grdSchritt.Height = Me.Height - 140

        Dim I As Integer
        Dim wBreite As Integer
        Dim wHoehe As Integer

        ' The window is only shrunk, never grown, to fit the grid. Width is the sum of the column
        ' widths plus 25, and height is the sum of the row heights plus 3. The 50 and 140 margins
        ' match those used a few lines above.
        wBreite = 25
        For I = 0 To grdSchritt.ColumnCount - 1
            wBreite = wBreite + grdSchritt.Columns(I).Width
        Next I
        If grdSchritt.Width > wBreite Then
            grdSchritt.Width = wBreite
            Me.Width = wBreite + 50
        End If
        ' The width never drops below 700, which keeps room for the five controls at the bottom.
        ' They sit between centre minus 327 and centre plus 138.
        If Me.Width < 700 Then Me.Width = 700

        wHoehe = 3
        For I = 0 To grdSchritt.RowCount - 1
            wHoehe = wHoehe + grdSchritt.Rows(I).Height
        Next I
        If grdSchritt.Height > wHoehe Then
            grdSchritt.Height = wHoehe
            Me.Height = wHoehe + 140
        End If

        ' The window is centred on the main form, with fixed corrections of 57 and 20.
        Me.Top = CInt(frmMain.Height / 2 - Me.Height / 2 - 57)
        Me.Left = CInt(frmMain.Width / 2 - Me.Width / 2 - 20)

        cmdTest.Top = grdSchritt.Height + 25
        cmdKommentar.Top = grdSchritt.Height + 25
        cmdProt.Top = grdSchritt.Height + 25
        cmdExport.Top = grdSchritt.Height + 25
        chkHiddenRows.Top = grdSchritt.Height + 30

        cmdProt.Left = CInt(Me.Width / 2 - 327)
        cmdTest.Left = CInt(Me.Width / 2 - 225)
        cmdKommentar.Left = CInt(Me.Width / 2 - 93)
        cmdExport.Left = CInt(Me.Width / 2 + 35)
        chkHiddenRows.Left = CInt(Me.Width / 2 + 138)

        If FlagBasic Then
            cmdProt.Visible = False
            cmdExport.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Only clicks in the first row count. Columns map to options as follows: each descriptor's
    ''' options take consecutive columns, and descriptors are separated by one blank column. For
    ''' example, with ZusZahl = (3, 2), columns 1 to 3 are options of descriptor 1 and column 4 is a
    ''' separator. Columns 5 and 6 are options of descriptor 2. Clicking column 0 or a separator
    ''' column leaves NoZus True and changes nothing.
    ''' </summary>
    Private Sub grdSchritt_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSchritt.CellClick

        Dim Des As Integer
        Dim Des1 As Integer
        Dim Zus As Integer
        Dim Spa As Integer
        Dim I As Integer
        Dim E1 As Integer
        Dim E2 As Integer
        Dim E3 As Integer
        Dim M As Integer
        Dim Z As Integer
        Dim Norm As String
        Dim NoZus As Boolean
        Dim Match As Boolean

        Dim Gitter As DataGridView = grdSchritt

        If Gitter.CurrentCellAddress.Y > 0 Then Exit Sub
        Z = Gitter.CurrentCellAddress.X

        I = 0
        NoZus = True
        For Des = 1 To DesZahl
            For Zus = 1 To ZusZahl(Des)
                I = I + 1
                If I = Z Then
                    E1 = Des
                    E2 = Zus
                    NoZus = False
                End If
            Next Zus
            If Des < DesZahl Then I = I + 1
        Next Des
        If NoZus Then Exit Sub

        ' When ForceFlag is set, a descriptor with a nonzero ZWahl entry keeps its current choice.
        If ZWahl(E1) > 0 And ForceFlag Then Exit Sub

        Wahl(E1) = E2

        ' Marks the chosen column of every descriptor with "x" and blanks the others, using the
        ' same column walk as above.
        I = 0
        For Des = 1 To DesZahl
            For Zus = 1 To ZusZahl(Des)
                I = I + 1
                If Zus = Wahl(Des) Then
                    grdSchritt.Item(I, 0).Value = "x"
                Else
                    grdSchritt.Item(I, 0).Value = " "
                End If
            Next Zus
            If Des < DesZahl Then I = I + 1
        Next Des

        ' The grid is hidden while cell styles are changed and shown again after all of them are
        ' set.
        Gitter.Visible = False

        ' Option rows are offset by 4 from option columns. Z - E2 is the column just before the
        ' descriptor's first option. Clicking column 6 (E2 = 2) therefore styles rows 9 and 10.
        ' The chosen row is tan. The other rows are greyed, with a silver first cell and
        ' light-grey cells under other descriptors' options. When Diag = 1, the clicked
        ' descriptor's own option cells are greyed too.
        If CIMFlag Then
            E3 = ZusZahl(E1)
            For Zus = 1 To E3
                If Zus = E2 Then
                    For Spa = 0 To Gitter.ColumnCount - 1
                        grdSchritt.Item(Spa, Z - E2 + Zus + 4).Style.BackColor = Color.Tan
                        grdSchritt.Item(Spa, Z - E2 + Zus + 4).Style.ForeColor = Color.Black
                    Next Spa
                Else
                    For Spa = 0 To Gitter.ColumnCount - 1
                        grdSchritt.Item(Spa, Z - E2 + Zus + 4).Style.BackColor = Color.White
                        grdSchritt.Item(Spa, Z - E2 + Zus + 4).Style.ForeColor = Color.Gray
                    Next Spa
                    grdSchritt.Item(0, Z - E2 + Zus + 4).Style.BackColor = Color.Silver
                    I = 0
                    For Des = 1 To DesZahl
                        If E1 <> Des Or Diag = 1 Then
                            For M = 1 To ZusZahl(Des)
                                grdSchritt.Item(I + M, Z - E2 + Zus + 4).Style.BackColor = Color.LightGray
                                grdSchritt.Item(I + M, Z - E2 + Zus + 4).Style.ForeColor = Color.Gray
                            Next M
                        End If
                        I = I + ZusZahl(Des) + 1
                    Next Des
                End If
            Next Zus
        End If

        Gitter.Visible = True

        I = 0

        ' For each option, Spa is the sum of CIM over the chosen option of every descriptor: the
        ' total impact of all current choices on that option. M is the largest sum among the
        ' descriptor's options and starts at -10000.
        Z = Gitter.RowCount - 1
        For Des = 1 To DesZahl
            M = -10000
            For Zus = 1 To ZusZahl(Des)
                Spa = 0
                For Des1 = 1 To DesZahl
                    Spa = Spa + CIM(Des1, Wahl(Des1), Des, Zus)
                Next Des1
                If Spa > M Then M = Spa
            Next Zus

            For Zus = 1 To ZusZahl(Des)
                I = I + 1
                Spa = 0
                For Des1 = 1 To DesZahl
                    Spa = Spa + CIM(Des1, Wahl(Des1), Des, Zus)
                Next Des1
                If ZWahl(Des) = 0 Or ForceFlag = False Then
                    ' NumberFlag 0 or 2 shows the raw sum. NumberFlag 1 shows symbols: "[+]" for a
                    ' sum equal to the maximum, otherwise "[-]" if negative and "[0]" if not. For
                    ' example, sums 3, -2, 3 give [+], [-], [+]. Cells of a descriptor with a
                    ' nonzero ZWahl entry are left untouched while ForceFlag is set.
                    If NumberFlag = 0 Or NumberFlag = 2 Then
                        Norm = VB.Str(Spa)
                    End If
                    If NumberFlag = 1 Then
                        If Spa < 0 Then
                            Norm = "[-]"
                        Else
                            Norm = "[0]"
                        End If
                        If Spa = M Then Norm = "[+]"
                    End If
                    grdSchritt.Item(I, 3).Value = Norm
                End If
            Next Zus
            If Des < DesZahl Then I = I + 1
        Next Des

        ' OptSuk 5 is switched to 1 only for the duration of the Sukzession call, then put back
        ' afterwards.
        If OptSuk = 5 Then
            Match = True
            OptSuk = 1
        Else
            Match = False
        End If
        ' Suk starts as a copy of the choices. After Auswertung.Sukzession returns, row 3 of each
        ' descriptor whose Suk entry differs from its Wahl entry turns dark red, and the rest are
        ' black.
        For Des = 1 To DesZahl
            Suk(Des) = Wahl(Des)
        Next Des
        Call Auswertung.Sukzession()

        I = 0
        For Des = 1 To DesZahl
            If Suk(Des) <> Wahl(Des) Then
                For Zus = 1 To ZusZahl(Des)
                    grdSchritt.Item(I + Zus, 3).Style.BackColor = Color.DarkRed
                Next Zus
            Else
                For Zus = 1 To ZusZahl(Des)
                    grdSchritt.Item(I + Zus, 3).Style.BackColor = Color.Black
                Next Zus
            End If
            I = I + ZusZahl(Des) + 1
        Next Des
        If Match Then OptSuk = 5

        Gitter = Nothing

        ' The protocol restarts with step "000" followed by each choice. Str puts a leading space
        ' before non-negative numbers, so choices 2 and 1 give "000   2 1" and a newline.
        SukProt = ""
        SukProtNum = 0
        SukProt = "000  "
        For Des = 1 To DesZahl
            SukProt = SukProt & Str(Wahl(Des))
        Next Des
        SukProt = SukProt & vbNewLine

        ' The protocol text is pushed only to an open protocol window, as flagged by SukProtFlag.
        If SukProtFlag Then
            frmSukProt.txtSukProt.Text = SukProt
        End If
        If SukProtFlag Then frmSukProt.BringToFront()


    End Sub

    Private Sub cmdTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTest.Click

        Call Auswertung.GenSchrittTest()

    End Sub

    ''' <summary>
    ''' Any error from the dialog or the export jumps to the handler, which shows the Speicherfehler
    ''' message. The check box chooses ExportBilanzSpez over ExportBilanz.
    ''' </summary>
    Private Sub cmdExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExport.Click

        On Error GoTo Bilanzfehler

        frmMain.dlgFileSave.FileName = ""
        frmMain.dlgFileSave.Filter = "*.html |*.html"
        frmMain.dlgFileSave.FilterIndex = 1
        frmMain.dlgFileSave.Title = "html Export"
        If frmMain.dlgFileSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If chkHiddenRows.Checked Then
            Call Datei.ExportBilanzSpez(frmMain.dlgFileSave.FileName)
        Else
            Call Datei.ExportBilanz(frmMain.dlgFileSave.FileName)
        End If
        Exit Sub

Bilanzfehler:
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)

    End Sub

    Private Sub cmdProt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProt.Click

        frmSukProt.Show()

    End Sub

    Private Sub cmdKommentar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKommentar.Click

        frmKomment.Show()
        ' Sprache 1, 2 and 3 select the comment routine. For any other value, the comment window
        ' opens without one being called.
        Select Case Sprache
            Case 1
                Call Auswertung.Kommentar_dt()
            Case 2
                Call Auswertung.Kommentar_en()
            Case 3
                Call Auswertung.Kommentar_es()
        End Select

    End Sub

    ''' <summary>
    ''' Right clicks on row 3 use the same column-to-option walk as a first-row click, but do not
    ''' change any choice.
    ''' </summary>
    Private Sub grdSchritt_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdSchritt.MouseClick

        Dim A As Integer
        Dim Z As Integer
        Dim E1 As Integer
        Dim E2 As Integer
        Dim Des As Integer
        Dim Zus As Integer
        Dim n As Integer
        Dim D As Integer
        Dim P As Integer
        Dim K As Integer
        Dim NoZus As Boolean

        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        A = grdSchritt.HitTest(e.X, e.Y).ColumnIndex
        Z = grdSchritt.HitTest(e.X, e.Y).RowIndex
        If Z <> 3 Then Exit Sub

        n = 0
        NoZus = True
        For Des = 1 To DesZahl
            For Zus = 1 To ZusZahl(Des)
                n = n + 1
                If n = A Then
                    E1 = Des
                    E2 = Zus
                    NoZus = False
                End If
            Next Zus
            If Des < DesZahl Then n = n + 1
        Next Des
        If NoZus Then Exit Sub

        ' The loop variable Zus runs over descriptors here. K is the impact of that descriptor's
        ' chosen option on the chosen option of E1. Entries 1..D hold each nonzero impact: source,
        ' sign and value. Entry 0 holds E1 and the total. For example, impacts 2, 0, -1 give D =
        ' 2, sources 1 and 3, and total 1.
        D = 0
        P = 0
        For Zus = 1 To DesZahl
            K = CIM(Zus, Wahl(Zus), E1, Wahl(E1))
            If K <> 0 Then
                D = D + 1
                G_Diag(D) = Zus
                If K > 0 Then
                    P_Diag(D) = 1
                Else
                    P_Diag(D) = -1
                End If
                B_Diag(D) = K
                P = P + K
            End If
        Next Zus
        Z_Diag = D
        G_Diag(0) = E1
        B_Diag(0) = P

        ' The diagnosis table is built and shown only when between 1 and 10 descriptors have a
        ' nonzero impact.
        If D > 0 And D < 11 Then
            Call Auswertung.TabDiag(0)
            frmKomment.Show()
            frmKomment.BringToFront()
            frmKomment.webKomment.DocumentText = T_Diag
            frmKomment.Text = DesName(E1)
        End If

    End Sub

    ''' <summary>
    ''' Checking the box saves the geometry first, so unchecking can return the window to exactly
    ''' where it was.
    ''' </summary>
    Private Sub chkHiddenRows_CheckedChanged(sender As Object, e As EventArgs) Handles chkHiddenRows.CheckedChanged

        Dim W As Integer
        Dim I As Integer
        Dim J As Integer

        If chkHiddenRows.Checked Then
            WH = Height
            WW = Width
            WT = Top
            WL = Left

            grdSchritt.Visible = False
            cmdProt.Enabled = False
            cmdTest.Enabled = False
            cmdKommentar.Enabled = False
            ' Rows 0 and 1 hold short descriptor and option names. Column 0, from row 2 on, holds
            ' full labels of each descriptor's choice. The cell in column I, row J+1, shows the
            ' impact of descriptor J's choice on descriptor I's choice, coloured green, coral or
            ' silver by sign. The diagonal stays empty unless Diag = 1.
            grdSCIM.RowCount = DesZahl + 2
            grdSCIM.ColumnCount = DesZahl + 1
            grdSCIM.Item(0, 0).Style.BackColor = Color.LightGray
            grdSCIM.Item(0, 1).Style.BackColor = Color.LightGray
            For I = 1 To DesZahl
                grdSCIM.Item(0, I + 1).Style.BackColor = Color.LightGray
                grdSCIM.Item(0, I + 1).Value = DesName(I) + ": " + ZusName(I, Wahl(I))
                grdSCIM.Item(I, 0).Style.BackColor = Color.LightGray
                grdSCIM.Item(I, 1).Style.BackColor = Color.LightGray
                grdSCIM.Item(I, 0).Value = DesNameK(I)
                grdSCIM.Item(I, 1).Value = ZusNameK(I, Wahl(I))
            Next I

            For J = 1 To DesZahl
                For I = 1 To DesZahl
                    If I = J And Diag <> 1 Then Continue For
                    If CIM(J, Wahl(J), I, Wahl(I)) = 0 Then grdSCIM.Item(I, J + 1).Style.BackColor = Color.Silver
                    If CIM(J, Wahl(J), I, Wahl(I)) > 0 Then grdSCIM.Item(I, J + 1).Style.BackColor = Color.LightGreen
                    If CIM(J, Wahl(J), I, Wahl(I)) < 0 Then grdSCIM.Item(I, J + 1).Style.BackColor = Color.LightCoral
                    grdSCIM.Item(I, J + 1).Value = Str(CIM(J, Wahl(J), I, Wahl(I)))
                Next I
            Next J
            grdSCIM.Visible = True

            ' The matrix size is capped at the size of the hidden grid. The form is 10% larger
            ' than the matrix, at least 700 wide, with 120 extra height for the controls.
            W = 5
            For I = 0 To grdSCIM.ColumnCount - 1
                W = W + grdSCIM.Columns(I).Width
            Next I
            If W > grdSchritt.Width Then W = grdSchritt.Width
            Width = Math.Max(700, 1.1 * W)
            cmdProt.Left = Width / 2 - 327
            cmdTest.Left = Width / 2 - 225
            cmdKommentar.Left = Width / 2 - 93
            cmdExport.Left = Width / 2 + 35
            chkHiddenRows.Left = Width / 2 + 138

            J = 5
            For I = 0 To grdSCIM.RowCount - 1
                J = J + grdSCIM.Rows(I).Height
            Next I
            If J > grdSchritt.Height Then J = grdSchritt.Height
            Height = 1.1 * J + 120

            grdSCIM.Width = W
            grdSCIM.Height = J

            cmdTest.Top = Height - 100
            cmdKommentar.Top = Height - 100
            cmdProt.Top = Height - 100
            cmdExport.Top = Height - 100
            chkHiddenRows.Top = Height - 95
            ' The matrix is centred in the space above the controls, and the form is centred on
            ' the main form.
            grdSCIM.Top = (Height - grdSCIM.Height - 100) \ 2
            grdSCIM.Left = (Width - grdSCIM.Width) \ 2

            Left = (frmMain.Width - Width) \ 2
            Top = (frmMain.Height - Height) \ 2

        Else

            ' The saved geometry is restored, and the buttons are laid out again as in Load.
            Height = WH
            Width = WW
            Top = WT
            Left = WL

            cmdProt.Left = Width / 2 - 327
            cmdTest.Left = Width / 2 - 225
            cmdKommentar.Left = Width / 2 - 93
            cmdExport.Left = Width / 2 + 35
            chkHiddenRows.Left = Width / 2 + 138

            cmdTest.Top = grdSchritt.Height + 25
            cmdKommentar.Top = grdSchritt.Height + 25
            cmdProt.Top = grdSchritt.Height + 25
            cmdExport.Top = grdSchritt.Height + 25
            chkHiddenRows.Top = grdSchritt.Height + 30

            grdSchritt.Visible = True
            grdSCIM.Visible = False
            cmdProt.Enabled = True
            cmdTest.Enabled = True
            cmdKommentar.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' The graph (GraphType 2) opens only while the matrix view is active.
    ''' </summary>
    Private Sub grdSCIM_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSCIM.CellContentClick

        If chkHiddenRows.Checked Then
            GraphType = 2
            frmGrafik.Show()
        End If

    End Sub

End Class
