Friend Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Laden"
	''' <summary>
	''' Asks for a file of the given pattern; "" when the dialog is cancelled.
	''' </summary>
	Private Function DateiWahl(ByVal Muster As String) As String
		dlgFileOpen.FileName = ""
		dlgFileOpen.Filter = Muster & "|" & Muster
		dlgFileOpen.FilterIndex = 1
		If dlgFileOpen.ShowDialog() <> DialogResult.OK Then Return ""
		Return dlgFileOpen.FileName
	End Function

	''' <summary>
	''' The menus of a loaded matrix, and the matrix shown in the editor as Standard2 shows it.
	''' </summary>
	Private Sub MatrixZeigen()
		MatrixMenues()
		mnuSlmLaden.Enabled = True
		If OptDesTyp1 Then
			GenCI(True)
		Else
			GenCI_Bin()
		End If
		frmEdit.Show()
		CimOpen = True
	End Sub

	Private Sub MatrixMenues()
		mnuDzlSpeichern.Enabled = True
		mnuProjectInfo.Enabled = True
		mnuExport.Enabled = True
		mnuCiBearbeiten.Enabled = True
		mnuCISector.Enabled = True
		mnuBooksWorkbookColumns.Enabled = True
		mnuBooksWorkbookRows.Enabled = True
		mnuCiStandard.Enabled = True
		mnuCiStatAtt.Enabled = True
		mnuSystemGrid.Enabled = True
		mnuProfilAnaP.Enabled = True
		mnuCiEinzel.Enabled = True
		mnuKonsStat.Enabled = True
		mnuEinflAna.Enabled = True
		mnuDzlBearbeiten.Enabled = True
		mnuFaktor.Enabled = True
		mnuTransponieren.Enabled = True
		mnuZusBest.Enabled = True
		mnuPresentation.Enabled = True
		mnuZufall.Enabled = False
		mnuCiEnsMit.Enabled = False
		mnuCIEnsDis.Enabled = False
		mnuKommentareZeigen.Enabled = EssayFlag
	End Sub

	Public Sub CimLadenPro()
		Dim Datei As String = DateiWahl("*.cim")
		If Datei = "" Then Exit Sub
		CIMLaden(Datei)
		If Not CIMFlag Then Exit Sub
		ModSave = False
		MatrixZeigen()
	End Sub

	Public Sub DzlLadenPro()
		Dim Datei As String = DateiWahl("*.dzl")
		If Datei = "" Then Exit Sub
		If Not DzlLaden(Datei) Then Exit Sub
		EnsZahl = 0
		mnuCimLaden.Enabled = True
		mnuImportCSV.Enabled = True
		mnuSlmLaden.Enabled = False
		frmDzlEdit.Show()
	End Sub

	Public Sub ScwLadenPro()
		Dim Datei As String = DateiWahl("*.scw")
		If Datei = "" Then Exit Sub
		If EnsZahl > 0 Then
			EnsZahl = 0
			mnuDesTyp.Enabled = True
		End If
		ScwLaden(Datei)
		If Not CIMFlag Then Exit Sub
		ModSave = False
		MatrixMenues()
		mnuCimLaden.Enabled = True
		mnuImportCSV.Enabled = True
		mnuSlmLaden.Enabled = True
		mnuDesTyp.Enabled = True
	End Sub

	Public Sub Import_Post()
		Dim Datei As String = DateiWahl("*.csv")
		If Datei = "" Then Exit Sub
		CIMFlag = False
		Import(Datei)
		If Not CIMFlag Then Exit Sub
		ModSave = True
		MatrixZeigen()
	End Sub
#End Region
End Class
