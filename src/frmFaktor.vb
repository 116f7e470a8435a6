' Scales the shared coefficient arrays by a user-entered factor. On OK it reads the factor,
' multiplies CIM when EnsZahl is 0 or CIE when EnsZahl is positive, rounds each product to a whole
' number and closes. Index ranges come from the globals DesZahl and ZusZahl.
Option Strict Off
Option Explicit On
Friend Class frmFaktor
	Inherits System.Windows.Forms.Form
	Private Sub frmFaktor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = X_Faktor
		Me.lblFaktor.Text = X_Faktor_lblFaktor
		Me.Width = 248
		Me.Height = 175
		' 87 is roughly half the 175 height set above, so the form is offset upward by half its
		' own height from frmMain's half-height.
		Me.Top = CInt(frmMain.Height / 2 - 87)
		Me.Left = CInt(frmMain.Width / 2 - 200)
		Me.cmdOK.Top = Me.txtFaktor.Top + Me.txtFaktor.Height + 15
	End Sub
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim OkoNr As Integer
		Dim ews_Zaehler As Integer
		Dim DesNr As Integer
		Dim DesAuspr_Zaehler As Integer
		Dim EwsNr As Integer
		Dim Faktor As Single
		
		' Val reads only a leading number, so non-numeric text gives 0 and zeroes every scaled
		' entry.
		Faktor = CSng(Val(Me.txtFaktor.Text))
		
		If EnsZahl = 0 Then
			For OkoNr = 1 To DesZahl
				For ews_Zaehler = 1 To ZusZahl(OkoNr)
					For DesNr = 1 To DesZahl
						For DesAuspr_Zaehler = 1 To ZusZahl(DesNr)
							' The sign test picks +0.5 or -0.5 so Fix rounds half away from zero:
							' factor 1.5 on 3 gives 4.5 → 5, on -3 gives -4.5 → -5.
							If Faktor * CIM(OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) >= 0 Then
								CIM(OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) = CInt(Fix(Faktor * CIM(OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) + 0.5))
							Else
								CIM(OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) = CInt(Fix(Faktor * CIM(OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) - 0.5))
							End If
						Next DesAuspr_Zaehler
					Next DesNr
				Next ews_Zaehler
			Next OkoNr
		End If
		
		If EnsZahl > 0 Then
			For OkoNr = 1 To DesZahl
				For ews_Zaehler = 1 To ZusZahl(OkoNr)
					For DesNr = 1 To DesZahl
						For DesAuspr_Zaehler = 1 To ZusZahl(DesNr)
							' CIE has an extra leading index, scaled for each of 1 to EnsZahl.
							For EwsNr = 1 To EnsZahl
								If Faktor * CIE(EwsNr, OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) >= 0 Then
									CIE(EwsNr, OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) = CInt(Fix(Faktor * CIE(EwsNr, OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) + 0.5))
								Else
									CIE(EwsNr, OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) = CInt(Fix(Faktor * CIE(EwsNr, OkoNr, ews_Zaehler, DesNr, DesAuspr_Zaehler) - 0.5))
								End If
							Next EwsNr
						Next DesAuspr_Zaehler
					Next DesNr
				Next ews_Zaehler
			Next OkoNr
		End If
		
		Me.Close()
	End Sub
End Class
