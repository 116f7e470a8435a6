''' <summary>
''' Main window. It reads the language at start, sets every text, and then passes each menu choice
''' on to the loading, editing and evaluation routines held elsewhere, which share their data
''' through the globals of Variable. frmMain_Load ties ten toolbar buttons to ten menu items: each
''' button's Click is listed in the Handles clause of its item's handler, and its Enabled follows
''' the item through KnopfMenue. Start-up runs frmMain_Load, then Starten, either at once or after
''' frmSprachwahl closes. Actions that need a confirmation go through Frage, which puts a code in
''' JaNein and shows frmJaNein. A matrix load that sets CIMFlag unlocks the matrix menus through
''' MatrixMenues.
''' </summary>
Friend Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Start und Ende"
	''' <summary>
	''' Maps each button to its menu item. frmMain_Load fills it once, and SpracheSetzen walks it to
	''' copy captions, so a button left out keeps its designer text.
	''' </summary>
	Private KnopfMenue As New Dictionary(Of ToolStripButton, ToolStripMenuItem)

	''' <summary>
	''' The language comes from the ini that frmJaNein writes on quitting; without one the user
	''' chooses it first, and the start goes on when frmSprachwahl closes.
	''' </summary>
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Knopf and Menue are paired by position, ToolStripButton6 with mnuCiStatAtt for example,
		' so both arrays must keep the same order and ten entries to match the loop bound 9. The
		' pairing covers only caption and Enabled; clicks come from the Handles clause of each
		' item's handler, which has to list the button too.
		Dim Knopf() As ToolStripButton = {ToolStripButton1, ToolStripButton2, ToolStripButton3, ToolStripButton4, ToolStripButton5, ToolStripButton6, ToolStripButton7, ToolStripButton8, ToolStripButton9, ToolStripButton10}
		Dim Menue() As ToolStripMenuItem = {mnuScwLaden, mnuDzlSpeichern, mnuDzlBearbeiten, mnuCiBearbeiten, mnuCISector, mnuCiStatAtt, mnuInfo, mnuCiEinzel, mnuBooksWorkbookRows, mnuPresentation}
		' Each toolbar button runs the handler of one menu item and follows its state.
		For i As Integer = 0 To 9
			' k and m are declared inside the loop body, so each lambda below captures its own
			' pair. A lambda that read Knopf(i) would see i after the loop, at 10.
			Dim k As ToolStripButton = Knopf(i), m As ToolStripMenuItem = Menue(i)
			KnopfMenue.Add(k, m)
			' The handler runs only when the item's Enabled changes, so a button keeps its
			' designer state until the first change. MatrixMenues, for example, turns on eight of
			' the ten items and so eight buttons, all but those of mnuScwLaden and mnuInfo.
			AddHandler m.EnabledChanged, Sub() k.Enabled = m.Enabled
		Next
		' The ini sits in ScW\ScenarioWizard.ini under the user's local application data folder;
		' only its first line is read.
		Dim Ini As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\ScW\ScenarioWizard.ini"
		Dim filenr As Integer
		Sprache = 0
		If System.IO.File.Exists(Ini) Then
			filenr = FreeFile()
			FileOpen(filenr, Ini, OpenMode.Input)
			' Val reads the leading number and gives 0 for text that starts with none. "2" becomes
			' 2, while an unreadable line becomes 0, which the range check below sends to the
			' language dialog.
			Sprache = Val(LineInput(filenr))
			FileClose(filenr)
		End If
		' Any value outside 1 to 3, a missing ini included, sets Sprache to 0 and delays Starten
		' until frmSprachwahl raises FormClosed. No texts are set and nothing is reset until that
		' dialog closes, however it is closed.
		If Sprache < 1 Or Sprache > 3 Then
			Sprache = 0
			AddHandler frmSprachwahl.FormClosed, Sub() Starten()
			frmSprachwahl.Show()
		Else
			Starten()
		End If
	End Sub

	''' <summary>
	''' Texts and captions are set first, then ResetScW runs, frmStart is shown and tmrStart starts.
	''' The first tick closes frmStart again.
	''' </summary>
	Private Sub Starten()
		SpracheSetzen()
		ResetScW()
		frmStart.Show()
		tmrStart.Start()
	End Sub

	''' <summary>
	''' The button captions are taken from the menu captions after MenueTexte, with the access-key
	''' &amp; and any "..." removed. "&amp;Presentation" becomes "Presentation" and "Open
	''' project..." becomes "Open project".
	''' </summary>
	Private Sub SpracheSetzen()
		SetTexte()
		MenueTexte()
		For Each k As ToolStripButton In KnopfMenue.Keys
			k.Text = KnopfMenue(k).Text.Replace("&", "").Replace("...", "")
		Next
	End Sub

	Private Sub tmrStart_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrStart.Tick
		' The timer is stopped before closing, so only the first tick closes the splash.
		tmrStart.Stop()
		frmStart.Close()
	End Sub

	' Closing the window asks first, as Datei > Ende does; Yes writes the ini and ends.
	Private Sub frmMain_FormClosing(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		' Only a close by the user is cancelled and turned into question 1. A close with any other
		' CloseReason, such as ApplicationExitCall or WindowsShutDown, goes ahead without asking.
		If e.CloseReason = CloseReason.UserClosing Then
			e.Cancel = True
			Frage(1)
		End If
	End Sub

	Private Sub mnuEnde_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEnde.Click
		Frage(1)
	End Sub

	Private Sub mnuSprache_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSprache.Click
		' After the dialog closes, only the texts are set again; ResetScW does not run, so the
		' loaded project stays. Each use of the item adds the handler anew.
		AddHandler frmSprachwahl.FormClosed, Sub() SpracheSetzen()
		frmSprachwahl.Show()
	End Sub

	''' <summary>
	''' The menu captions in the language of Sprache. Several of them are window titles and report
	''' headings too.
	''' </summary>
	Private Sub MenueTexte()
		' Every case sets all ten items that are paired with toolbar buttons, because
		' SpracheSetzen copies the button captions from them. The & marks the access key.
		Select Case Sprache
			Case 2
				mnuDatei.Text = "&File"
				mnuNeu.Text = "&New"
				mnuScwLaden.Text = "Open project..."
				mnuDzlLaden.Text = "Load descriptors..."
				mnuCimLaden.Text = "Load cross-impact matrix..."
				mnuImportCSV.Text = "Import matrix (CSV)..."
				mnuSlmLaden.Text = "Load scenario list..."
				mnuEnsLaden.Text = "Load ensemble..."
				mnuDzlSpeichern.Text = "Save project..."
				mnuDzlSave.Text = "Save descriptors..."
				mnuCimSave.Text = "Save cross-impact matrix..."
				mnuProjectInfo.Text = "Project information"
				mnuExport.Text = "Export matrix (HTML)..."
				mnuEnde.Text = "E&xit"
				mnuBearbeiten.Text = "&Edit"
				mnuDzlBearbeiten.Text = "Descriptors"
				mnuDesTyp.Text = "Descriptor type"
				mnuCiBearbeiten.Text = "Cross-impact matrix"
				mnuCISector.Text = "Sector editor"
				mnuKommentareZeigen.Text = "Show comments"
				mnuCiStandard.Text = "Standardise matrix"
				mnuFaktor.Text = "Multiply matrix..."
				mnuTransponieren.Text = "Transpose matrix"
				mnuZufall.Text = "Random matrix"
				mnuCiEnsMit.Text = "Ensemble mean"
				mnuCIEnsDis.Text = "Ensemble dissent"
				mnuEnsDisStdDev.Text = "Standard deviation"
				mnuEnsDisSigns.Text = "Sign changes"
				mnuResetKomm.Text = "Delete comments"
				mnuResetCI.Text = "Reset matrix"
				mnuAuswertung.Text = "E&valuation"
				mnuCiStatAtt.Text = "Consistent scenarios"
				mnuCiEinzel.Text = "Single analysis"
				mnuZusBest.Text = "Presets..."
				mnuFilter.Text = "Filter..."
				mnuKonsStat.Text = "Consistency statistics"
				mnuSystemGrid.Text = "System grid"
				mnuProfilAnaP.Text = "Profile analysis"
				mnuProfilAnaQual.Text = "qualitative"
				mnuProfilAnaQuan.Text = "quantitative"
				mnuEinflAna.Text = "Influence analysis"
				mnuEinflAnaDes.Text = "Descriptors"
				mnuEinflAnaZusP.Text = "Variants (promoting)"
				mnuEinflAnaZusM.Text = "Variants (inhibiting)"
				mnuKorrelationen.Text = "Correlations"
				mnuDesPower.Text = "Descriptor weights"
				mnuConSelMan.Text = "Scenario selection"
				mnuBooks.Text = "&Books"
				mnuBooksWorkbookRows.Text = "Workbook (rows)"
				mnuBooksWorkbookColumns.Text = "Workbook (columns)"
				mnuBookOfReasons.Text = "Book of reasons"
				mnuPresentation.Text = "&Presentation"
				mnuOptionen.Text = "&Options"
				mnuOptAus.Text = "Evaluation..."
				mnuFont.Text = "Output..."
				mnuSprache.Text = "Language..."
				mnuHilfe.Text = "&Help"
				mnuInfo.Text = "About..."
			Case 3
				mnuDatei.Text = "&Archivo"
				mnuNeu.Text = "&Nuevo"
				mnuScwLaden.Text = "Abrir proyecto..."
				mnuDzlLaden.Text = "Cargar descriptores..."
				mnuCimLaden.Text = "Cargar matriz de impacto cruzado..."
				mnuImportCSV.Text = "Importar matriz (CSV)..."
				mnuSlmLaden.Text = "Cargar lista de escenarios..."
				mnuEnsLaden.Text = "Cargar conjunto..."
				mnuDzlSpeichern.Text = "Guardar proyecto..."
				mnuDzlSave.Text = "Guardar descriptores..."
				mnuCimSave.Text = "Guardar matriz de impacto cruzado..."
				mnuProjectInfo.Text = "Información del proyecto"
				mnuExport.Text = "Exportar matriz (HTML)..."
				mnuEnde.Text = "&Salir"
				mnuBearbeiten.Text = "&Editar"
				mnuDzlBearbeiten.Text = "Descriptores"
				mnuDesTyp.Text = "Tipo de descriptor"
				mnuCiBearbeiten.Text = "Matriz de impacto cruzado"
				mnuCISector.Text = "Editor de sectores"
				mnuKommentareZeigen.Text = "Mostrar comentarios"
				mnuCiStandard.Text = "Estandarizar matriz"
				mnuFaktor.Text = "Multiplicar matriz..."
				mnuTransponieren.Text = "Transponer matriz"
				mnuZufall.Text = "Matriz aleatoria"
				mnuCiEnsMit.Text = "Media del conjunto"
				mnuCIEnsDis.Text = "Disenso del conjunto"
				mnuEnsDisStdDev.Text = "Desviación estándar"
				mnuEnsDisSigns.Text = "Cambios de signo"
				mnuResetKomm.Text = "Borrar comentarios"
				mnuResetCI.Text = "Restablecer matriz"
				mnuAuswertung.Text = "E&valuación"
				mnuCiStatAtt.Text = "Escenarios consistentes"
				mnuCiEinzel.Text = "Análisis individual"
				mnuZusBest.Text = "Preselecciones..."
				mnuFilter.Text = "Filtro..."
				mnuKonsStat.Text = "Estadística de consistencia"
				mnuSystemGrid.Text = "Rejilla del sistema"
				mnuProfilAnaP.Text = "Análisis de perfil"
				mnuProfilAnaQual.Text = "cualitativo"
				mnuProfilAnaQuan.Text = "cuantitativo"
				mnuEinflAna.Text = "Análisis de influencia"
				mnuEinflAnaDes.Text = "Descriptores"
				mnuEinflAnaZusP.Text = "Variantes (favorables)"
				mnuEinflAnaZusM.Text = "Variantes (inhibidoras)"
				mnuKorrelationen.Text = "Correlaciones"
				mnuDesPower.Text = "Pesos de los descriptores"
				mnuConSelMan.Text = "Selección de escenarios"
				mnuBooks.Text = "&Libros"
				mnuBooksWorkbookRows.Text = "Libro de trabajo (filas)"
				mnuBooksWorkbookColumns.Text = "Libro de trabajo (columnas)"
				mnuBookOfReasons.Text = "Libro de razones"
				mnuPresentation.Text = "&Presentación"
				mnuOptionen.Text = "&Opciones"
				mnuOptAus.Text = "Evaluación..."
				mnuFont.Text = "Salida..."
				mnuSprache.Text = "Idioma..."
				mnuHilfe.Text = "A&yuda"
				mnuInfo.Text = "Acerca de..."
			Case Else
				mnuDatei.Text = "&Datei"
				mnuNeu.Text = "&Neu"
				mnuScwLaden.Text = "Projekt öffnen..."
				mnuDzlLaden.Text = "Deskriptoren laden..."
				mnuCimLaden.Text = "Cross-Impact-Matrix laden..."
				mnuImportCSV.Text = "Matrix importieren (CSV)..."
				mnuSlmLaden.Text = "Szenarioliste laden..."
				mnuEnsLaden.Text = "Ensemble laden..."
				mnuDzlSpeichern.Text = "Projekt speichern..."
				mnuDzlSave.Text = "Deskriptoren speichern..."
				mnuCimSave.Text = "Cross-Impact-Matrix speichern..."
				mnuProjectInfo.Text = "Projektinformation"
				mnuExport.Text = "Matrix exportieren (HTML)..."
				mnuEnde.Text = "&Beenden"
				mnuBearbeiten.Text = "&Bearbeiten"
				mnuDzlBearbeiten.Text = "Deskriptoren"
				mnuDesTyp.Text = "Deskriptortyp"
				mnuCiBearbeiten.Text = "Cross-Impact-Matrix"
				mnuCISector.Text = "Sektoreditor"
				mnuKommentareZeigen.Text = "Kommentare anzeigen"
				mnuCiStandard.Text = "Matrix standardisieren"
				mnuFaktor.Text = "Matrix multiplizieren..."
				mnuTransponieren.Text = "Matrix transponieren"
				mnuZufall.Text = "Zufallsmatrix"
				mnuCiEnsMit.Text = "Ensemble-Mittelwert"
				mnuCIEnsDis.Text = "Ensemble-Dissens"
				mnuEnsDisStdDev.Text = "Standardabweichung"
				mnuEnsDisSigns.Text = "Vorzeichenwechsel"
				mnuResetKomm.Text = "Kommentare löschen"
				mnuResetCI.Text = "Matrix zurücksetzen"
				mnuAuswertung.Text = "&Auswertung"
				mnuCiStatAtt.Text = "Konsistente Szenarien"
				mnuCiEinzel.Text = "Einzelanalyse"
				mnuZusBest.Text = "Vorgaben..."
				mnuFilter.Text = "Filter..."
				mnuKonsStat.Text = "Konsistenzstatistik"
				mnuSystemGrid.Text = "Systemgitter"
				mnuProfilAnaP.Text = "Profilanalyse"
				mnuProfilAnaQual.Text = "qualitativ"
				mnuProfilAnaQuan.Text = "quantitativ"
				mnuEinflAna.Text = "Einflussanalyse"
				mnuEinflAnaDes.Text = "Deskriptoren"
				mnuEinflAnaZusP.Text = "Varianten (fördernd)"
				mnuEinflAnaZusM.Text = "Varianten (hemmend)"
				mnuKorrelationen.Text = "Korrelationen"
				mnuDesPower.Text = "Deskriptorgewichte"
				mnuConSelMan.Text = "Szenarioauswahl"
				mnuBooks.Text = "&Bücher"
				mnuBooksWorkbookRows.Text = "Arbeitsbuch (Zeilen)"
				mnuBooksWorkbookColumns.Text = "Arbeitsbuch (Spalten)"
				mnuBookOfReasons.Text = "Begründungsbuch"
				mnuPresentation.Text = "&Präsentation"
				mnuOptionen.Text = "&Optionen"
				mnuOptAus.Text = "Auswertung..."
				mnuFont.Text = "Ausgabe..."
				mnuSprache.Text = "Sprache..."
				mnuHilfe.Text = "&Hilfe"
				mnuInfo.Text = "Info..."
		End Select
	End Sub

	' Sets the question for frmJaNein, whose Yes carries out the action.
	Private Sub Frage(ByVal Code As Integer)
		' JaNein is set before Show so that frmJaNein finds the code when it opens. Show does not
		' wait, so the caller returns at once.
		JaNein = Code
		frmJaNein.Show()
	End Sub
#End Region

#Region "Datei"
	' A matrix can be loaded or imported for the descriptors there are, a scenario list for a matrix;
	' an ensemble has no single matrix to load into.
	Private Sub mnuDatei_DropDownOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDatei.DropDownOpening
		' The states are worked out again each time the File menu opens, from the current DesZahl,
		' EnsZahl and CIMFlag.
		mnuCimLaden.Enabled = DesZahl > 0 And EnsZahl = 0
		mnuImportCSV.Enabled = DesZahl > 0 And EnsZahl = 0
		mnuSlmLaden.Enabled = CIMFlag
	End Sub

	Private Sub mnuNeu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNeu.Click
		Frage(12)
	End Sub

	Private Sub mnuScwLaden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuScwLaden.Click, ToolStripButton1.Click
		' With CimMod or DzlMod set, the open becomes question 13; otherwise the project opens at
		' once.
		If CimMod Or DzlMod Then Frage(13) Else ScwLadenPro()
	End Sub

	Private Sub mnuDzlLaden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDzlLaden.Click
		' The other guarded loads work the same way: question 6 here, 5 for a matrix and 9 for an
		' ensemble (both only on CimMod), and 7 for a CSV import.
		If DzlMod Or CimMod Then Frage(6) Else DzlLadenPro()
	End Sub

	Private Sub mnuCimLaden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCimLaden.Click
		If CimMod Then Frage(5) Else CimLadenPro()
	End Sub

	Private Sub mnuImportCSV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportCSV.Click
		If CimMod Or DzlMod Then Frage(7) Else Import_Post()
	End Sub

	Private Sub mnuSlmLaden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSlmLaden.Click
		' No question comes before a scenario list is loaded. A cancelled dialog gives "" and
		' nothing is loaded.
		Dim Datei As String = DateiWahl(SLMFilter)
		If Datei <> "" Then SLMLaden(Datei)
	End Sub

	Private Sub mnuEnsLaden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEnsLaden.Click
		If CimMod Then Frage(9) Else frmEnsLad.Show()
	End Sub

	''' <summary>
	''' Asks where to save with the given filter; "" when the dialog is cancelled.
	''' </summary>
	Private Function SpeicherWahl(ByVal Filter As String) As String
		' The name is cleared so the dialog opens empty. mnuBooksWorkbook_Click later reads
		' dlgFileSave.FileName, so the name left here also decides what that handler shows. An
		' empty Title gives the dialog's default title.
		dlgFileSave.FileName = ""
		dlgFileSave.Filter = Filter
		dlgFileSave.FilterIndex = 1
		dlgFileSave.Title = ""
		' Any result other than OK, Cancel included, returns "", and every caller then saves
		' nothing.
		If dlgFileSave.ShowDialog() <> DialogResult.OK Then Return ""
		Return dlgFileSave.FileName
	End Function

	Private Sub mnuDzlSpeichern_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDzlSpeichern.Click, ToolStripButton2.Click
		Dim Datei As String = SpeicherWahl("*.scw|*.scw")
		If Datei <> "" Then ScwSpeichern(Datei)
	End Sub

	Private Sub mnuDzlSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDzlSave.Click
		Dim Datei As String = SpeicherWahl("*.dzl|*.dzl")
		If Datei <> "" Then DzlSpeichern(Datei)
	End Sub

	Private Sub mnuCimSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCimSave.Click
		Dim Datei As String = SpeicherWahl("*.cim|*.cim")
		If Datei <> "" Then CIMSpeichern(Datei)
	End Sub

	Private Sub mnuProjectInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProjectInfo.Click
		' The title is set after Show, so it replaces whatever caption the form sets while
		' loading.
		DesZ = 0
		DesS = 0
		frmTexte.Show()
		frmTexte.Text = X_PInfo
	End Sub

	Private Sub mnuExport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExport.Click
		Dim Datei As String = SpeicherWahl("*.htm|*.htm")
		If Datei <> "" Then Export(Datei)
	End Sub
#End Region

#Region "Bearbeiten"
	Private Sub mnuDzlBearbeiten_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDzlBearbeiten.Click, ToolStripButton3.Click
		' Once CIMFlag is set, the descriptor editor is reached only through question 3.
		If CIMFlag Then Frage(3) Else frmDzlEdit.Show()
	End Sub

	' Descriptor types apply to a single project, not to an ensemble.
	Private Sub mnuBearbeiten_DropDownOpening(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBearbeiten.DropDownOpening
		' The first = assigns and the second compares, so the item is enabled exactly when EnsZahl
		' is 0.
		mnuDesTyp.Enabled = EnsZahl = 0
	End Sub

	Private Sub mnuDesTyp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDesTyp.Click
		frmMuster.Show()
	End Sub

	Private Sub mnuCiBearbeiten_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCiBearbeiten.Click, ToolStripButton4.Click
		' EditKontext 1 and the snapshot of CimMod are set before MatrixZeigen opens the editor.
		EditKontext = 1
		ModSave = CimMod
		MatrixZeigen()
	End Sub

	' The sector editor also shows the comments on each pair of descriptors.
	Private Sub mnuCISector_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCISector.Click, mnuKommentareZeigen.Click, ToolStripButton5.Click
		frmCIM.Show()
	End Sub

	Private Sub mnuCiStandard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCiStandard.Click
		EditKontext = 1
		Standard1()
	End Sub

	Private Sub mnuFaktor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFaktor.Click
		frmFaktor.Show()
	End Sub

	Private Sub mnuTransponieren_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTransponieren.Click
		Transponieren()
	End Sub

	Private Sub mnuZufall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZufall.Click
		Frage(14)
	End Sub

	Private Sub mnuCiEnsMit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCiEnsMit.Click
		' MatrixMenues then enables the matrix menus and turns off mnuCiEnsMit, mnuCIEnsDis and
		' mnuZufall.
		CIEnsMit()
		MatrixMenues()
	End Sub

	' The dissent becomes the matrix and is shown in the sector editor under its name.
	Private Sub mnuEnsDis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEnsDisStdDev.Click, mnuEnsDisSigns.Click
		' Both items share this handler, and the sender picks the dissent measure. Unlike the
		' mean, no MatrixMenues call follows.
		If eventSender Is mnuEnsDisStdDev Then CIEnsDis_StdDev() Else CIEnsDis_Signs()
		frmCIM.Show()
	End Sub

	Private Sub mnuResetKomm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuResetKomm.Click
		Frage(10)
	End Sub

	Private Sub mnuResetCI_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuResetCI.Click
		Frage(11)
	End Sub
#End Region

#Region "Auswertung"
	''' <summary>
	''' Finds the consistent scenarios: for an ensemble those that hold in at least Nmin members,
	''' else the attractors with cycles, with succession for attractor weights, or without.
	''' </summary>
	Private Sub mnuCiStatAtt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCiStatAtt.Click, ToolStripButton6.Click
		Dim Antwort As String
		' The report file is chosen first, so cancelling it stops the handler before any
		' evaluation runs.
		If ProtFlag Then
			ProtName = SpeicherWahl("*.txt|*.txt")
			If ProtName = "" Then Exit Sub
		End If
		If EnsZahl > 0 Then
			' InputBox returns "" on Cancel, which Val turns into 0, so the handler ends and Nmin
			' keeps its old value. Nmin is an Integer, so "2.7" is rounded to 3 when stored, and
			' "0.6" stops the handler because 0.6 < 1.
			Antwort = InputBox(X_EnsLoes4 & " n" & X_EnsLoes5, X_EnsLad, CStr(Nmin))
			If Val(Antwort) < 1 Then Exit Sub
			Nmin = Val(Antwort)
			EnsembleLoesung()
		ElseIf CycleFlag Then
			Attraktor()
		ElseIf OptWeight = 3 Then
			StatAttraktoren()
		Else
			StatAttraktoren_oS()
		End If
	End Sub

	Private Sub mnuCiEinzel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCiEinzel.Click, ToolStripButton8.Click
		' WahlFlag is cleared before GenSchritt runs and frmSchritt opens.
		WahlFlag = False
		GenSchritt()
		frmSchritt.Show()
	End Sub

	Private Sub mnuZusBest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuZusBest.Click
		' FilterContext 1 is set before frmZusbest opens.
		FilterContext = 1
		frmZusbest.Show()
	End Sub

	Private Sub mnuFilter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFilter.Click
		frmFilter.Show()
	End Sub

	Private Sub mnuKonsStat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuKonsStat.Click
		KonsStat()
	End Sub

	Private Sub mnuSystemGrid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSystemGrid.Click
		' GraphType 2 is set before frmGrafik opens; the variant influence analysis sets it back
		' to 1.
		GraphType = 2
		frmGrafik.Show()
	End Sub

	' Qualitative (1) or quantitative (2) profile; attractor weights count the fixed points reached.
	Private Sub mnuProfilAna_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuProfilAnaQual.Click, mnuProfilAnaQuan.Click
		If eventSender Is mnuProfilAnaQual Then ProfilAnaType = 1 Else ProfilAnaType = 2
		' ProfilType 1, EditKontext 3 and the ModSave snapshot are all set before either routine
		' runs. Only OptWeight 3 picks ProfilAna_mG, while the correlations use their _mG routine
		' for any OptWeight above 1.
		ProfilType = 1
		EditKontext = 3
		ModSave = CimMod
		If OptWeight = 3 Then ProfilAna_mG() Else ProfilAna()
	End Sub

	Private Sub mnuEinflAnaDes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEinflAnaDes.Click
		Einflussanalyse_Des()
	End Sub

	' Promoting (1) or inhibiting (-1) variants, drawn as a bar chart (GraphType 1).
	Private Sub mnuEinflAnaZus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEinflAnaZusP.Click, mnuEinflAnaZusM.Click
		GraphType = 1
		' The sign passed to Einflussanalyse_Zus, 1 or -1, is the only difference between the two
		' items.
		If eventSender Is mnuEinflAnaZusP Then Einflussanalyse_Zus(1) Else Einflussanalyse_Zus(-1)
	End Sub

	' The correlations of the listed scenarios, weighted by gList when weights are chosen.
	Private Sub mnuKorrelationen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuKorrelationen.Click
		EditKontext = 2
		ProfilAnaType = 0
		ModSave = CimMod
		' EditKontext 2, ProfilAnaType 0 and the ModSave snapshot are set first. OptWeight 2 and 3
		' both lead to KorrAna_mG.
		If OptWeight > 1 Then KorrAna_mG() Else KorrAna()
	End Sub

	Private Sub mnuConSelMan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConSelMan.Click
		frmConSelMan.Show()
	End Sub

	Private Sub mnuDesPower_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDesPower.Click
		DescriptorWeights()
	End Sub
#End Region

#Region "Bücher, Präsentation, Optionen, Hilfe"
	' The workbook is written to a file, which is then shown.
	Private Sub mnuBooksWorkbook_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBooksWorkbookRows.Click, mnuBooksWorkbookColumns.Click, ToolStripButton9.Click
		' Par stays "Row" for the rows item and for ToolStripButton9, and becomes "Col" only for
		' the columns item.
		Dim Par As String = "Row"
		If eventSender Is mnuBooksWorkbookColumns Then Par = "Col"
		If EnsZahl > 0 Then Workbook_Ens(Par) Else Workbook(Par)
		' The window opens only if dlgFileSave.FileName is not empty after the workbook routine
		' returns; webKomment then loads that file.
		If dlgFileSave.FileName = "" Then Exit Sub
		frmKomment.Show()
		frmKomment.Text = X_WorkBook_16
		frmKomment.webKomment.Navigate(dlgFileSave.FileName)
	End Sub

	Private Sub mnuBookOfReasons_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuBookOfReasons.Click
		BookOfReasons()
	End Sub

	Private Sub mnuPresentation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPresentation.Click, ToolStripButton10.Click
		frmPresenter.Show()
	End Sub

	Private Sub mnuOptAus_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOptAus.Click
		frmOptAus.Show()
	End Sub

	Private Sub mnuFont_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFont.Click
		frmFont.Show()
	End Sub

	Private Sub mnuInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuInfo.Click, ToolStripButton7.Click
		frmInfo.Show()
	End Sub
#End Region

#Region "Laden"
	''' <summary>
	''' Asks for a file to open with the given filter; "" when the dialog is cancelled.
	''' </summary>
	Private Function DateiWahl(ByVal Filter As String) As String
		' Unlike SpeicherWahl, this sets no Title, so the open dialog keeps whatever title it had.
		' Cancel gives "", and every caller then stops.
		dlgFileOpen.FileName = ""
		dlgFileOpen.Filter = Filter
		dlgFileOpen.FilterIndex = 1
		If dlgFileOpen.ShowDialog() <> DialogResult.OK Then Return ""
		Return dlgFileOpen.FileName
	End Function

	''' <summary>
	''' The menus of a loaded matrix, and the matrix shown in the editor.
	''' </summary>
	Private Sub MatrixZeigen()
		MatrixMenues()
		CIZeigen()
	End Sub

	''' <summary>
	''' This enables everything that needs a matrix and turns off mnuZufall and the two ensemble
	''' items; through KnopfMenue it also enables eight toolbar buttons. The show-comments item
	''' follows EssayFlag.
	''' </summary>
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
		Dim Datei As String = DateiWahl("*.cim|*.cim")
		If Datei = "" Then Exit Sub
		CIMLaden(Datei)
		' A load that leaves CIMFlag unset ends here with the menus untouched. A good load sets
		' ModSave False and opens the editor through MatrixZeigen.
		If Not CIMFlag Then Exit Sub
		ModSave = False
		MatrixZeigen()
	End Sub

	Public Sub DzlLadenPro()
		Dim Datei As String = DateiWahl("*.dzl|*.dzl")
		If Datei = "" Then Exit Sub
		' EnsZahl is reset only when DzlLaden reports success, and the descriptor editor then
		' opens.
		If Not DzlLaden(Datei) Then Exit Sub
		EnsZahl = 0
		frmDzlEdit.Show()
	End Sub

	Public Sub ScwLadenPro()
		Dim Datei As String = DateiWahl("*.scw|*.scw")
		If Datei = "" Then Exit Sub
		' EnsZahl is reset before ScwLaden runs, so a failed open also leaves ensemble mode. A
		' good open enables the menus but, unlike CimLadenPro, does not open the matrix editor.
		EnsZahl = 0
		ScwLaden(Datei)
		If Not CIMFlag Then Exit Sub
		ModSave = False
		MatrixMenues()
	End Sub

	Public Sub Import_Post()
		Dim Datei As String = DateiWahl("*.csv|*.csv")
		If Datei = "" Then Exit Sub
		' CIMFlag is cleared first so the check below sees only what Import set. After a good
		' import ModSave is True, where the other loaders set it False.
		CIMFlag = False
		Import(Datei)
		If Not CIMFlag Then Exit Sub
		ModSave = True
		MatrixZeigen()
	End Sub
#End Region
End Class
