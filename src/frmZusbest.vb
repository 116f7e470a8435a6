''' <summary>
''' An MDI child whose grid grdZus lists, for each index a from 1 to DesZahl, ZusZahl(a) entry rows,
''' with one separator row between groups. Column 1 holds "X" marks. With FilterContext 1, clicks
''' keep at most one marked entry per group in ZWahl; with FilterContext 2, they toggle ScnFilter.
''' While frmSAusgabe is visible and ForceFlag is False, each click rebuilds SznList, gList, KO,
''' NIK, W and SznTitel from their 0-suffixed copies, keeping the matching records, and then calls
''' Protokoll_Fenster. Closing the form restores the full lists.
''' </summary>
Friend Class frmZusbest
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = frmMain
		frmMain.Show()
	End Sub

	Private Sub frmZusbest_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim b, k, Index As Integer
		' Closing clears every ZWahl selection and every mark, skipping the separator row after
		' each group.
		For a = 1 To DesZahl
			ZWahl(a) = 0
		Next a
		Index = 0
		For a = 1 To DesZahl
			For b = 1 To ZusZahl(a)
				grdZus.Item(1, Index + b).Value = " "
			Next b
			Index = Index + ZusZahl(a) + 1
		Next a

		' The full record lists are restored only when closing was not forced and the output form
		' is visible.
		If ForceFlag = False And frmSAusgabe.Visible = True Then

			SznZahl = SznZahl0
			For k = 1 To SznZahl
				SznList(k) = SznList0(k)
				gList(k) = gList0(k)
				KO(k) = KO0(k)
				NIK(k) = NIK0(k)
				W(k) = W0(k)
				SznTitel(k) = SznTitel0(k)
			Next k

			If SelectManag = True And FilterContext = 2 Then SelectionManager()


            Protokoll_Fenster()

		End If

		ForceFlag = False
		FilterContext = 1
	End Sub

	Private Sub frmZusbest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Me.Text = X_Zusbest
		Me.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

		ZustandsWahl()

        ' ReDim without Preserve clears every ScnFilter flag each time the form opens in context
        ' 2.
        If FilterContext = 2 Then ReDim ScnFilter(DesZahl, ZusZahlM)
		Dim b, d, DefWW As Integer
        DefWW = grdZus.Columns(0).Width + grdZus.Columns(1).Width + 35
        Dim dpix As Integer
        Using g As System.Drawing.Graphics = Me.CreateGraphics
            dpix = g.DpiX
        End Using
        ' Below 144 dpi, 10 pixels are taken off, and another 10 below 120 dpi; for example,
        ' columns of 150 and 80 at 96 dpi give 265-20 = 245.
        If dpix < 144 Then DefWW = DefWW - 10
        If dpix < 120 Then DefWW = DefWW - 10
        If DefWW + 100 < 0.8 * frmMain.Width Then
            grdZus.Width = DefWW
        Else
            grdZus.Width = 0.8 * frmMain.Width
        End If
        ' d starts at 100 so that the comparison includes the margin, which is subtracted again
        ' when d fits.
        d = 100
        For b = 0 To grdZus.RowCount - 1
            d = d + grdZus.Rows(b).Height
        Next b
        If d < 0.7 * frmMain.Height Then
            grdZus.Height = d - 100
        Else
            grdZus.Height = 0.7 * frmMain.Height - 110
        End If
        Me.Height = grdZus.Height + 120
        Me.Width = grdZus.Width + 100
		grdZus.Top = 20
		grdZus.Left = 50
		Me.Top = 50
        Me.Left = frmMain.Width / 2 - Me.Width / 2 - 20
		ForceFlag = True

	End Sub

	Private Sub grdZus_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdZus.CellClick
		Dim i, k, l, Z, IP, IC As Integer
		Dim ID, ZNr As Integer
		Dim neuflag, zwflag, selflag As Boolean
		' Row mapping: with ZusZahl of 3 and 2, rows 1 to 3 are group 1, row 4 is a separator, and
		' rows 5 to 6 are group 2; a click on row 0 or row 4 leaves neuflag True and does nothing.
		i = grdZus.CurrentCellAddress.Y
		With grdZus
			Z = 0
			neuflag = True
			For a = 1 To DesZahl
				For b = 1 To ZusZahl(a)
					Z = Z + 1
					If Z = i Then
						ID = a
						ZNr = b
						neuflag = False
					End If
				Next b
				If a < DesZahl Then
					Z = Z + 1
				End If
			Next a
			If neuflag = True Then Exit Sub

			If FilterContext = 1 Then
				' Clicking the entry that is already selected clears the group's selection;
				' otherwise it replaces it.
				If ZWahl(ID) = ZNr Then
					ZWahl(ID) = 0
				Else
					ZWahl(ID) = ZNr
				End If
			End If

            If FilterContext = 2 Then
                ScnFilter(ID, ZNr) = Not ScnFilter(ID, ZNr)
            End If

            If FilterContext = 1 Then
				' Hier die Anzeige in grdzus
				.Item(1, i).Value = "X"
				IP = 0
				For a = 1 To DesZahl
					For b = 1 To ZusZahl(a)
						IP = IP + 1
						If a = ID And b <> ZWahl(a) Then
							.Item(1, IP).Value = " "
						End If
					Next b
					If a < DesZahl Then
						IP = IP + 1
					End If
				Next a
			End If

			If FilterContext = 2 Then

				IP = 0
				For a = 1 To DesZahl
					For b = 1 To ZusZahl(a)
						IP = IP + 1
						If a = ID Then
							If ScnFilter(ID, b) = True Then
								.Item(1, IP).Value = "X"
							Else
                                .Item(1, IP).Value = " "
							End If
						End If
					Next b
					If a < DesZahl Then
						IP = IP + 1
					End If
				Next a

			End If

			' Keeps the clicked cell current after the marks are redrawn.
			.CurrentCell = .Item(1, i)


			If frmSAusgabe.Visible = True And ForceFlag = False Then

				k = 0
				For a = 1 To SznZahl0
					zwflag = True
					l = 0
					For b = 1 To DesZahl
						' IC is the single character at position 2*b of the record, so only entry
						' numbers 0 to 9 can be read.
						IC = Val(Mid(SznList0(a), (2 * b), 1))
						' In context 1, a record is dropped if any marked row in group b differs
						' from its IC.
						If FilterContext = 1 Then
							For c = 1 To ZusZahl(b)
								If .Item(1, l + c).Value = "X" And c <> IC Then zwflag = False
							Next c
						End If
						' In context 2, a group with no marks does not restrict records; otherwise
						' the record's IC row must be marked.
						If FilterContext = 2 Then
							selflag = False
							For c = 1 To ZusZahl(b)
								If .Item(1, l + c).Value = "X" Then selflag = True
							Next c
							If selflag And .Item(1, l + IC).Value <> "X" Then zwflag = False
						End If
						l = l + ZusZahl(b) + 1
					Next b
					If zwflag = True Then
						k = k + 1
						SznList(k) = SznList0(a)
						gList(k) = gList0(a)
						KO(k) = KO0(a)
						NIK(k) = NIK0(a)
						W(k) = W0(a)
						SznTitel(k) = SznTitel0(a)
					End If
				Next a
				SznZahl = k
				If SelectManag = True And FilterContext = 2 Then SelectionManager()

                Protokoll_Fenster()

			End If
		End With

	End Sub

End Class
