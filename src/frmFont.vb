''' <summary>
''' Lets the user edit shared display, sorting, number-format and table options, which live in
''' module-level variables rather than in the form. Load copies those variables into the controls,
''' and OK copies them back, closes the dialog, then applies them to any open windows. When the
''' output window is open and EnsZahl is 0, OK re-sorts the scenario arrays, sets the output font
''' and calls Protokoll_Fenster. When the presenter window is open, OK resizes its fonts and lines
''' its bottom labels up again.
''' </summary>
Friend Class frmFont
	Inherits System.Windows.Forms.Form

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim ena As Integer
		Dim Wer As Integer
		' Load fills the combo with sizes 5 to 15 at indexes 0 to 10, so index 3 gives 8 points;
		' with nothing selected SelectedIndex is -1, which gives 4.
		SGrad = cboFont.SelectedIndex + 5
		OptAus1 = opt1.Checked
		OptAus4 = opt4.Checked
		OptAus2 = opt2.Checked
		OptAus3 = opt3.Checked
		' With opt3 chosen, the cmdLT button on the output window is switched off.
		If OptAus3 Then
			frmSAusgabe.cmdLT.Enabled = False
		Else
			frmSAusgabe.cmdLT.Enabled = True
		End If
			
		OptSort1 = optKeine.Checked
		OptSort2 = optCode.Checked
		OptSort3 = optGewicht.Checked
		OptSort4 = optK.Checked
		OptSort5 = optWT.Checked
		OptSort6 = optID.Checked

		' NumberFlag codes: 0 for number, 1 for points, 2 for color; if none of the three is
		' checked it keeps its previous value.
		If optNumber.Checked Then
			NumberFlag = 0
		End If
		If optPoints.Checked Then
			NumberFlag = 1
		End If
		If optColor.Checked Then
			NumberFlag = 2
		End If
		If chkDatei.Checked Then
			ProtFlag = True
		Else
			ProtFlag = False
		End If
		If chkLeerspalten.Checked Then
			OptLeerspalte = True
		Else
			OptLeerspalte = False
		End If
		If chkLeersektor.Checked Then
			OptLeersektor = True
		Else
			OptLeersektor = False
		End If

		If chkExpBalRow.Checked Then
			OptExpBalRow = True
		Else
			OptExpBalRow = False
		End If

		If chkMerge.Checked Then
			OptTabMerge = True
		Else
			OptTabMerge = False
		End If

		Me.Close()
		' Re-sorting runs only when a sort other than "none" is chosen and there are at least two
		' scenarios.
		If frmSAusgabe.Visible And EnsZahl = 0 Then
			If OptSort1 = False And SznZahl > 1 Then
' This is a bubble sort restarted by GoTo until a whole pass makes no swap, which leaves qSort
' True. Codes and NIK sort ascending; gList, KO and W sort descending. For example, with the
' weight sort, gList(1)=2 and gList(2)=5 are swapped so that 5 comes first.
Neusort: 
				Dim qSort As Boolean
				qSort = True
				Dim cX As Boolean
				For ena = 1 To SznZahl - 1
					cX = False
					If OptSort2 And SznList(ena) > SznList(ena + 1) Then
						cX = True
					End If
					If OptSort3 And gList(ena) < gList(ena + 1) Then
						cX = True
					End If
					If OptSort4 And KO(ena) < KO(ena + 1) Then
						cX = True
					End If
					If OptSort5 And W(ena) < W(ena + 1) Then
						cX = True
					End If
					If OptSort6 And NIK(ena) > NIK(ena + 1) Then
						cX = True
					End If
					' Every parallel array is swapped together, so index ena keeps pointing at the
					' same scenario in all of them.
					If cX Then
						Dim sSort As String
						sSort = SznList(ena)
						SznList(ena) = SznList(ena + 1)
						SznList(ena + 1) = sSort
						Dim iSort As Integer
						iSort = gList(ena)
						gList(ena) = gList(ena + 1)
						gList(ena + 1) = iSort
						iSort = W(ena)
						W(ena) = W(ena + 1)
						W(ena + 1) = iSort
						iSort = KO(ena)
						KO(ena) = KO(ena + 1)
						KO(ena + 1) = iSort
						iSort = NIK(ena)
						NIK(ena) = NIK(ena + 1)
						NIK(ena + 1) = iSort
						Dim SznTelSort As String
						SznTelSort = SznTitel(ena)
						SznTitel(ena) = SznTitel(ena + 1)
						SznTitel(ena + 1) = SznTelSort
						qSort = False
					End If
				Next ena
				If Not qSort Then GoTo Neusort
				' Unless SelectManag is set, the newly sorted order and count are copied into the
				' 0-suffixed arrays.
				If Not SelectManag Then
					SznZahl0 = SznZahl
					For ena = 1 To SznZahl
						SznList0(ena) = SznList(ena)
						gList0(ena) = gList(ena)
						KO0(ena) = KO(ena)
						NIK0(ena) = NIK(ena)
						W0(ena) = W(ena)
						SznTitel0(ena) = SznTitel(ena)
					Next ena
				End If
			End If
			' The output text is shown in Courier New at the chosen size; the last argument is GDI
			' character set 0.
			frmSAusgabe.txtAusgabe.Font = New Font("Courier New", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			Protokoll_Fenster()
		End If
		If frmPresenter.Visible Then
			For ena = 1 To DesZahl
				frmPresenter.lblDes(ena).Font = New Font("Arial", SGrad, CType(FontStyle.Bold, FontStyle), GraphicsUnit.Point, CType(0, Byte))
				frmPresenter.lblControl(ena).Font = New Font("Arial", SGrad, CType(FontStyle.Bold, FontStyle), GraphicsUnit.Point, CType(0, Byte))
			Next ena
			' lblVar gets the new font for at least 9 entries, so with DesZahl=4 it still runs
			' through lblVar(1) to lblVar(9), and that many labels must exist.
			Wer = DesZahl
			If Wer < 9 Then Wer = 9
			For ena = 1 To Wer
				frmPresenter.lblVar(ena).Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			Next ena
			For ena = 1 To SznZahl
				frmPresenter.cmdScen(ena).Font = New Font("Arial", SGrad, CType(FontStyle.Bold, FontStyle), GraphicsUnit.Point, CType(0, Byte))
			Next ena
			frmPresenter.txtAbout.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.txtExplan.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblTitel.Font = New Font("Arial", SGrad, CType(FontStyle.Bold, FontStyle), GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblSave.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblOutIn.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblDrivers.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblCheck.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblScalePlus.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblScaleMinus.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblBalance.Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

			' The larger font changes label sizes, so the bottom row is laid out again. lblSave
			' takes lblCheck's size, and lblSave, lblOutIn and lblDrivers follow each other 10
			' pixels apart; each top sits 25 pixels above the client area's bottom edge.
			frmPresenter.lblSave.Height = frmPresenter.lblCheck.Height
			frmPresenter.lblSave.Width = frmPresenter.lblCheck.Width
			frmPresenter.lblSave.Left = frmPresenter.lblCheck.Left + frmPresenter.lblCheck.Width + 10
			frmPresenter.lblOutIn.Left = frmPresenter.lblSave.Left + frmPresenter.lblSave.Width + 10
			frmPresenter.lblDrivers.Left = frmPresenter.lblOutIn.Left + frmPresenter.lblOutIn.Width + 10
			frmPresenter.lblScaleMinus.Height = frmPresenter.lblScalePlus.Height
			frmPresenter.lblScaleMinus.Width = frmPresenter.lblScalePlus.Width
			frmPresenter.lblCheck.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblCheck.Height - 25
			frmPresenter.lblSave.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblSave.Height - 25
			frmPresenter.lblStory.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblStory.Height - 25
			' Both scale labels are placed using lblCheck's height, not their own.
			frmPresenter.lblScalePlus.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblCheck.Height - 25
			frmPresenter.lblScaleMinus.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblCheck.Height - 25
			frmPresenter.lblOutIn.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblOutIn.Height - 25
			frmPresenter.lblDrivers.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblDrivers.Height - 25
		End If
	End Sub

	Private Sub frmFont_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim ena As Integer
		Dim eno As Integer
		Dim enu As Integer
		Dim enb As Integer
        ' frmForm.Left serves as the right margin; the height set here is replaced near the end of
        ' Load.
        Width = grpDisplay.Left + grpDisplay.Width + frmForm.Left
        Height = cmdOK.Top + cmdOK.Height + 80
        Text = X_frmFont
		lblFont.Text = X_frmFont_lblFont
		frmForm.Text = X_frmFont_frmForm
		opt1.Text = X_frmFont_opt1
		opt4.Text = X_frmFont_opt4
		opt2.Text = X_frmFont_opt2
		opt3.Text = X_frmFont_opt3
		frmSort.Text = X_frmFont_frmSort
		optKeine.Text = X_frmFont_optKeine
		optCode.Text = X_frmFont_optCode
		optGewicht.Text = X_frmFont_optGewicht
		optK.Text = X_frmFont_optK
		optID.Text = X_frmFont_optID
		optWT.Text = X_frmFont_optWT
		chkDatei.Text = X_frmFont_Datei
		chkLeerspalten.Text = X_Leerspalte
		chkLeersektor.Text = X_Leersektor
		chkExpBalRow.Text = X_ExpBalRow
		chkMerge.Text = X_TabMerge
		grpDisplay.Text = X_frmFont_Display
		grpCIFormat.Text = X_frmFont_CIFormat
		optNumber.Text = X_frmFont_Number
		optPoints.Text = X_frmFont_Points
		optColor.Text = X_frmFont_Color

		' Str puts a leading space before positive numbers, so the items read " 5" to " 15". An
		' SGrad outside 5 to 15 leaves no item selected.
		For ena = 0 To 10
			cboFont.Items.Add(Str(ena + 5))
			If ena + 5 = SGrad Then cboFont.SelectedIndex = ena
		Next ena
		opt1.Checked = OptAus1
		opt4.Checked = OptAus4
		opt2.Checked = OptAus2
		opt3.Checked = OptAus3
		optKeine.Checked = OptSort1
		optCode.Checked = OptSort2
		optGewicht.Checked = OptSort3
		optK.Checked = OptSort4
		optWT.Checked = OptSort5
		optID.Checked = OptSort6
		' Every pair of entries in CIM is checked; any value whose magnitude is above 3, such as
		' -4, disables the points format.
		For ena = 1 To DesZahl
			For eno = 1 To ZusZahl(ena)
				For enu = 1 To DesZahl
					For enb = 1 To ZusZahl(enu)
						If Math.Abs(CIM(ena, eno, enu, enb)) > 3 Then optPoints.Enabled = False
					Next enb
				Next enu
			Next eno
		Next ena
		' A saved points setting that is no longer allowed falls back to the number format before
		' the radio buttons are set.
		If optPoints.Enabled = False And NumberFlag = 1 Then NumberFlag = 0
		If NumberFlag = 0 Then optNumber.Checked = True
		If NumberFlag = 1 Then optPoints.Checked = True
		If NumberFlag = 2 Then optColor.Checked = True
		If ProtFlag = True Then
			chkDatei.Checked = True
		Else
			chkDatei.Checked = False
		End If
		If OptLeerspalte = True Then
			chkLeerspalten.Checked = True
		Else
			chkLeerspalten.Checked = False
		End If
		If OptLeersektor = True Then
			chkLeersektor.Checked = True
		Else
			chkLeersektor.Checked = False
		End If

		If OptExpBalRow Then
			chkExpBalRow.Checked = True
		Else
			chkExpBalRow.Checked = False
		End If

		If OptTabMerge Then
			chkMerge.Checked = True
		Else
			chkMerge.Checked = False
		End If

		' The dialog is centred on frmMain's size rather than its screen position, 50 pixels above
		' the middle, using the height set earlier in Load.
		Me.Top = CInt((frmMain.Height - Me.Height) / 2 - 50)
		Me.Left = CInt((frmMain.Width - Me.Width) / 2)
		Me.Height = cmdOK.Top + cmdOK.Height + 2 * System.Windows.Forms.SystemInformation.CaptionHeight
		' The weight sort is disabled when OptWeight is 1, after its checked state has already
		' been loaded from OptSort3.
		If OptWeight = 1 Then
			optGewicht.Enabled = False
		End If
	End Sub
End Class
