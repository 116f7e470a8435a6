' A yes/no dialog driven by the shared JaNein code, which must be set before it is shown. On
' activation it picks the question text for codes 1 to 14 and lays out label and buttons. Ja runs
' the action matching the code, then closes. Nein acts only for codes 3 and 4 before closing.
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmJaNein
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Width at first activation; later layouts use it instead of the widened width set at the end
    ''' of Activated, so the size does not grow on each activation.
    ''' </summary>
    Private mBaseWidth As Integer

    Private Sub frmJaNein_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated


		Select Case JaNein
			Case 1
				' Code 1 prepends the warning only when CimMod or DzlMod is set.
				If CimMod Or DzlMod Then lblText.Text = X_Warn & X_Ende Else lblText.Text = X_Ende
			Case 2
				lblText.Text = X_Standard_msg2
			Case 3
				lblText.Text = X_DzlEdit_msg1
			Case 4
				lblText.Text = X_CimEnde
			Case 5
				lblText.Text = X_WarnCim
			Case 6
				lblText.Text = X_WarnDzl
			Case 7
				lblText.Text = X_WarnDzlCim
			Case 8
				lblText.Text = X_CimEnde
			Case 9
				lblText.Text = X_WarnCim
			Case 10
				lblText.Text = X_ResetComment
			Case 11
				lblText.Text = X_ResetCI
			Case 12
				lblText.Text = X_ResetScW
			Case 13
				lblText.Text = X_WarnScw
			Case 14
				lblText.Text = X_WarnZufall
		End Select

		cmdJa.Text = X_Ja
		cmdNein.Text = X_Nein
		If mBaseWidth = 0 Then mBaseWidth = Me.Width
		lblText.Left = CInt((mBaseWidth - lblText.Width) / 2)
		lblText.Top = 20
		cmdJa.Top = lblText.Height + 40
		' Ja sits 90 left of the center and Nein 20 right, e.g. base 400 gives 110 and 220.
		cmdJa.Left = CInt(mBaseWidth / 2 - 90)
		cmdNein.Top = lblText.Height + 40
		cmdNein.Left = CInt(mBaseWidth / 2 + 20)
		' Left margin plus the rightmost edge, e.g. label at 50 with width 300 and Nein ending at
		' 295 give 400.
		Me.Width = lblText.Left + System.Math.Max(lblText.Left + lblText.Width, cmdNein.Left + cmdNein.Width)
		Me.Height = CInt(cmdJa.Top + 3.5 * cmdJa.Height)

	End Sub

	Private Sub cmdJa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJa.Click
		Dim filenr, i, j, k, l As Integer
		Dim sLocalAppDataFolder As String

		sLocalAppDataFolder = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

		Select Case JaNein
			Case 1
				' The folder is created first because FileOpen does not create directories. End
				' then stops the whole program, so the Close below is never reached.
				If Not System.IO.Directory.Exists(sLocalAppDataFolder & "\ScW") Then System.IO.Directory.CreateDirectory(sLocalAppDataFolder & "\ScW")
				'neue ScenarioWizard.ini mit Sprache
				filenr = FreeFile()
				FileOpen(filenr, sLocalAppDataFolder & "\ScW\ScenarioWizard.ini", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
				Print(filenr, Sprache)
				FileClose(filenr)
				End 'Programm Ende
			Case 2
				Standard2()
			Case 3
				frmMain.mnuZusBest.Enabled = True
				frmDzlEdit.Show()
			Case 4
				CimOpen = False
				frmEdit.Close()
			Case 5
				frmMain.CimLadenPro()
			Case 6
				frmMain.DzlLadenPro()
			Case 7
				frmMain.Import_Post()
			' Code 8 does nothing beyond closing the dialog.
			Case 8
			Case 9
				frmEnsLad.Show()
			Case 10
				'reset der Kommentare
				For i = 0 To DesZahl
					For j = 0 To DesZahl
						Texte(i, j) = ""
					Next j
				Next i
			Case 11
				'reset der Clustering-Information
				For i = 1 To DesZahl
					For j = 1 To ZusZahl(i)
						For k = 1 To DesZahl
							For l = 1 To ZusZahl(k)
								CIM(i, j, k, l) = 0
                            Next l
                        Next k
                    Next j
                Next i
				CIMFlag = False
            Case 12
                ResetScW()
            Case 13
                frmMain.ScwLadenPro()
            Case 14
                frmMain.mnuZusBest.Enabled = True
                frmMain.mnuDzlBearbeiten.Enabled = True
                frmMain.mnuCiStandard.Enabled = True
                frmMain.mnuFaktor.Enabled = True
                frmMain.mnuTransponieren.Enabled = True
                frmMain.mnuCiStatAtt.Enabled = True
                frmMain.mnuSystemGrid.Enabled = True
                frmMain.mnuProfilAnaP.Enabled = True
                frmMain.mnuCiEinzel.Enabled = True
                frmMain.mnuKonsStat.Enabled = True
                Zufallsmatrix()
        End Select
        'Select JaNein
		Close() 'frmJaNein
	End Sub
	
	Private Sub cmdNein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNein.Click
		Dim i, j, k, l As Integer
		
		' Clears matrix entries and comments for descriptors 1 and up, but column 0 is left. So
		' the flag and menu below are rebuilt from Texte(i, 0).
		If JaNein = 3 Then 'Kommentar nicht speichern
			For i = 1 To DesZahl
				For k = 1 To DesZahl
					For j = 1 To ZusZahl(i)
						For l = 1 To ZusZahl(k)
							CIM(i, j, k, l) = 0
						Next l
					Next j
					Texte(i, k) = ""
				Next k
			Next i
			EssayFlag = False
			frmMain.mnuKommentareZeigen.Enabled = False
			' The comments menu stays enabled if any descriptor still has column-0 text.
			For i = 1 To DesZahl
				If Not Texte(i, 0) = "" Then
					frmMain.mnuKommentareZeigen.Enabled = True
					EssayFlag = True
				End If
			Next i
			CIMFlag = False
			frmDzlEdit.Show()
		End If
		If JaNein = 4 Then
			'Programm beenden (Bug2006C26)
			frmMain.mnuDatei.Enabled = False
			frmMain.mnuBearbeiten.Enabled = False
			frmMain.mnuAuswertung.Enabled = False
			frmMain.mnuOptionen.Enabled = False
		End If
		Close() 'frmJaNein
	End Sub
	
	Private Sub frmJaNein_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		' Hands focus back to the comment window when it is still open.
		If frmKomment.Visible Then frmKomment.Focus()
	End Sub
End Class
