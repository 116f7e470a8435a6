<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents mnuDatei As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuNeu As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuScwLaden As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDzlLaden As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCimLaden As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuImportCSV As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSlmLaden As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEnsLaden As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDzlSpeichern As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDzlSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCimSave As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuProjectInfo As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEnde As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuBearbeiten As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDzlBearbeiten As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDesTyp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiBearbeiten As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCISector As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuKommentareZeigen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiStandard As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFaktor As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuTransponieren As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuZufall As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiEnsMit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCIEnsDis As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEnsDisStdDev As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEnsDisSigns As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuResetKomm As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuResetCI As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAuswertung As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiStatAtt As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiEinzel As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuZusBest As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFilter As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuKonsStat As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSystemGrid As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuProfilAnaP As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuProfilAnaQual As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuProfilAnaQuan As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEinflAna As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEinflAnaDes As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEinflAnaZusP As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEinflAnaZusM As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuKorrelationen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDesPower As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuConSelMan As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuBooks As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuBooksWorkbookRows As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuBooksWorkbookColumns As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuBookOfReasons As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPresentation As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOptionen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOptAus As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFont As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSprache As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHilfe As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuInfo As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDateiSep1 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuDateiSep2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuDateiSep3 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuBearbeitenSep1 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuBearbeitenSep2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuBearbeitenSep3 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuBearbeitenSep4 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuAuswertungSep1 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuAuswertungSep2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Public WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
	Public WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
	Public WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
	Public WithEvents dlgFileOpen As System.Windows.Forms.OpenFileDialog
	Public WithEvents tmrStart As System.Windows.Forms.Timer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuDatei = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNeu = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuScwLaden = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDzlLaden = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCimLaden = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuImportCSV = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSlmLaden = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnsLaden = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDzlSpeichern = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDzlSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCimSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProjectInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnde = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBearbeiten = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDzlBearbeiten = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDesTyp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCiBearbeiten = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCISector = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKommentareZeigen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCiStandard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFaktor = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTransponieren = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZufall = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCiEnsMit = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCIEnsDis = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnsDisStdDev = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEnsDisSigns = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuResetKomm = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuResetCI = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAuswertung = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCiStatAtt = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCiEinzel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZusBest = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilter = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKonsStat = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSystemGrid = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProfilAnaP = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProfilAnaQual = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuProfilAnaQuan = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEinflAna = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEinflAnaDes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEinflAnaZusP = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEinflAnaZusM = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuKorrelationen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDesPower = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConSelMan = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBooks = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBooksWorkbookRows = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBooksWorkbookColumns = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBookOfReasons = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPresentation = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptionen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOptAus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFont = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSprache = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHilfe = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDateiSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDateiSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDateiSep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuBearbeitenSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuBearbeitenSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuBearbeitenSep3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuBearbeitenSep4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAuswertungSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuAuswertungSep2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog
        Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog
        Me.tmrStart = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatei, Me.mnuBearbeiten, Me.mnuAuswertung, Me.mnuBooks, Me.mnuPresentation, Me.mnuOptionen, Me.mnuHilfe})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1016, 24)
        Me.MainMenu1.TabIndex = 0
        '
        'mnuDatei
        '
        Me.mnuDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNeu, Me.mnuScwLaden, Me.mnuDzlLaden, Me.mnuCimLaden, Me.mnuImportCSV, Me.mnuSlmLaden, Me.mnuEnsLaden, Me.mnuDateiSep1, Me.mnuDzlSpeichern, Me.mnuDzlSave, Me.mnuCimSave, Me.mnuDateiSep2, Me.mnuProjectInfo, Me.mnuExport, Me.mnuDateiSep3, Me.mnuEnde})
        Me.mnuDatei.Name = "mnuDatei"
        '
        'mnuNeu
        '
        Me.mnuNeu.Name = "mnuNeu"
        '
        'mnuScwLaden
        '
        Me.mnuScwLaden.Name = "mnuScwLaden"
        '
        'mnuDzlLaden
        '
        Me.mnuDzlLaden.Name = "mnuDzlLaden"
        '
        'mnuCimLaden
        '
        Me.mnuCimLaden.Name = "mnuCimLaden"
        '
        'mnuImportCSV
        '
        Me.mnuImportCSV.Name = "mnuImportCSV"
        '
        'mnuSlmLaden
        '
        Me.mnuSlmLaden.Name = "mnuSlmLaden"
        '
        'mnuEnsLaden
        '
        Me.mnuEnsLaden.Name = "mnuEnsLaden"
        '
        'mnuDzlSpeichern
        '
        Me.mnuDzlSpeichern.Name = "mnuDzlSpeichern"
        '
        'mnuDzlSave
        '
        Me.mnuDzlSave.Name = "mnuDzlSave"
        '
        'mnuCimSave
        '
        Me.mnuCimSave.Name = "mnuCimSave"
        '
        'mnuProjectInfo
        '
        Me.mnuProjectInfo.Name = "mnuProjectInfo"
        '
        'mnuExport
        '
        Me.mnuExport.Name = "mnuExport"
        '
        'mnuEnde
        '
        Me.mnuEnde.Name = "mnuEnde"
        '
        'mnuBearbeiten
        '
        Me.mnuBearbeiten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDzlBearbeiten, Me.mnuDesTyp, Me.mnuBearbeitenSep1, Me.mnuCiBearbeiten, Me.mnuCISector, Me.mnuKommentareZeigen, Me.mnuBearbeitenSep2, Me.mnuCiStandard, Me.mnuFaktor, Me.mnuTransponieren, Me.mnuZufall, Me.mnuBearbeitenSep3, Me.mnuCiEnsMit, Me.mnuCIEnsDis, Me.mnuBearbeitenSep4, Me.mnuResetKomm, Me.mnuResetCI})
        Me.mnuBearbeiten.Name = "mnuBearbeiten"
        '
        'mnuDzlBearbeiten
        '
        Me.mnuDzlBearbeiten.Name = "mnuDzlBearbeiten"
        '
        'mnuDesTyp
        '
        Me.mnuDesTyp.Name = "mnuDesTyp"
        '
        'mnuCiBearbeiten
        '
        Me.mnuCiBearbeiten.Name = "mnuCiBearbeiten"
        '
        'mnuCISector
        '
        Me.mnuCISector.Name = "mnuCISector"
        '
        'mnuKommentareZeigen
        '
        Me.mnuKommentareZeigen.Name = "mnuKommentareZeigen"
        '
        'mnuCiStandard
        '
        Me.mnuCiStandard.Name = "mnuCiStandard"
        '
        'mnuFaktor
        '
        Me.mnuFaktor.Name = "mnuFaktor"
        '
        'mnuTransponieren
        '
        Me.mnuTransponieren.Name = "mnuTransponieren"
        '
        'mnuZufall
        '
        Me.mnuZufall.Name = "mnuZufall"
        '
        'mnuCiEnsMit
        '
        Me.mnuCiEnsMit.Name = "mnuCiEnsMit"
        '
        'mnuCIEnsDis
        '
        Me.mnuCIEnsDis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEnsDisStdDev, Me.mnuEnsDisSigns})
        Me.mnuCIEnsDis.Name = "mnuCIEnsDis"
        '
        'mnuEnsDisStdDev
        '
        Me.mnuEnsDisStdDev.Name = "mnuEnsDisStdDev"
        '
        'mnuEnsDisSigns
        '
        Me.mnuEnsDisSigns.Name = "mnuEnsDisSigns"
        '
        'mnuResetKomm
        '
        Me.mnuResetKomm.Name = "mnuResetKomm"
        '
        'mnuResetCI
        '
        Me.mnuResetCI.Name = "mnuResetCI"
        '
        'mnuAuswertung
        '
        Me.mnuAuswertung.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCiStatAtt, Me.mnuCiEinzel, Me.mnuZusBest, Me.mnuFilter, Me.mnuAuswertungSep1, Me.mnuKonsStat, Me.mnuSystemGrid, Me.mnuProfilAnaP, Me.mnuEinflAna, Me.mnuKorrelationen, Me.mnuDesPower, Me.mnuAuswertungSep2, Me.mnuConSelMan})
        Me.mnuAuswertung.Name = "mnuAuswertung"
        '
        'mnuCiStatAtt
        '
        Me.mnuCiStatAtt.Name = "mnuCiStatAtt"
        '
        'mnuCiEinzel
        '
        Me.mnuCiEinzel.Name = "mnuCiEinzel"
        '
        'mnuZusBest
        '
        Me.mnuZusBest.Name = "mnuZusBest"
        '
        'mnuFilter
        '
        Me.mnuFilter.Name = "mnuFilter"
        '
        'mnuKonsStat
        '
        Me.mnuKonsStat.Name = "mnuKonsStat"
        '
        'mnuSystemGrid
        '
        Me.mnuSystemGrid.Name = "mnuSystemGrid"
        '
        'mnuProfilAnaP
        '
        Me.mnuProfilAnaP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProfilAnaQual, Me.mnuProfilAnaQuan})
        Me.mnuProfilAnaP.Name = "mnuProfilAnaP"
        '
        'mnuProfilAnaQual
        '
        Me.mnuProfilAnaQual.Name = "mnuProfilAnaQual"
        '
        'mnuProfilAnaQuan
        '
        Me.mnuProfilAnaQuan.Name = "mnuProfilAnaQuan"
        '
        'mnuEinflAna
        '
        Me.mnuEinflAna.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEinflAnaDes, Me.mnuEinflAnaZusP, Me.mnuEinflAnaZusM})
        Me.mnuEinflAna.Name = "mnuEinflAna"
        '
        'mnuEinflAnaDes
        '
        Me.mnuEinflAnaDes.Name = "mnuEinflAnaDes"
        '
        'mnuEinflAnaZusP
        '
        Me.mnuEinflAnaZusP.Name = "mnuEinflAnaZusP"
        '
        'mnuEinflAnaZusM
        '
        Me.mnuEinflAnaZusM.Name = "mnuEinflAnaZusM"
        '
        'mnuKorrelationen
        '
        Me.mnuKorrelationen.Name = "mnuKorrelationen"
        Me.mnuKorrelationen.Enabled = False
        '
        'mnuDesPower
        '
        Me.mnuDesPower.Name = "mnuDesPower"
        Me.mnuDesPower.Enabled = False
        '
        'mnuConSelMan
        '
        Me.mnuConSelMan.Name = "mnuConSelMan"
        Me.mnuConSelMan.Enabled = False
        '
        'mnuBooks
        '
        Me.mnuBooks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBooksWorkbookRows, Me.mnuBooksWorkbookColumns, Me.mnuBookOfReasons})
        Me.mnuBooks.Name = "mnuBooks"
        '
        'mnuBooksWorkbookRows
        '
        Me.mnuBooksWorkbookRows.Name = "mnuBooksWorkbookRows"
        '
        'mnuBooksWorkbookColumns
        '
        Me.mnuBooksWorkbookColumns.Name = "mnuBooksWorkbookColumns"
        '
        'mnuBookOfReasons
        '
        Me.mnuBookOfReasons.Name = "mnuBookOfReasons"
        Me.mnuBookOfReasons.Enabled = False
        '
        'mnuPresentation
        '
        Me.mnuPresentation.Name = "mnuPresentation"
        '
        'mnuOptionen
        '
        Me.mnuOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptAus, Me.mnuFont, Me.mnuSprache})
        Me.mnuOptionen.Name = "mnuOptionen"
        '
        'mnuOptAus
        '
        Me.mnuOptAus.Name = "mnuOptAus"
        '
        'mnuFont
        '
        Me.mnuFont.Name = "mnuFont"
        '
        'mnuSprache
        '
        Me.mnuSprache.Name = "mnuSprache"
        '
        'mnuHilfe
        '
        Me.mnuHilfe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInfo})
        Me.mnuHilfe.Name = "mnuHilfe"
        '
        'mnuInfo
        '
        Me.mnuInfo.Name = "mnuInfo"
        '
        'mnuDateiSep1
        '
        Me.mnuDateiSep1.Name = "mnuDateiSep1"
        '
        'mnuDateiSep2
        '
        Me.mnuDateiSep2.Name = "mnuDateiSep2"
        '
        'mnuDateiSep3
        '
        Me.mnuDateiSep3.Name = "mnuDateiSep3"
        '
        'mnuBearbeitenSep1
        '
        Me.mnuBearbeitenSep1.Name = "mnuBearbeitenSep1"
        '
        'mnuBearbeitenSep2
        '
        Me.mnuBearbeitenSep2.Name = "mnuBearbeitenSep2"
        '
        'mnuBearbeitenSep3
        '
        Me.mnuBearbeitenSep3.Name = "mnuBearbeitenSep3"
        '
        'mnuBearbeitenSep4
        '
        Me.mnuBearbeitenSep4.Name = "mnuBearbeitenSep4"
        '
        'mnuAuswertungSep1
        '
        Me.mnuAuswertungSep1.Name = "mnuAuswertungSep1"
        '
        'mnuAuswertungSep2
        '
        Me.mnuAuswertungSep2.Name = "mnuAuswertungSep2"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripButton10})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1016, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Text = "2"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Text = "3"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Text = "4"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Text = "5"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Text = "6"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Text = "7"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Text = "8"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Text = "9"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Text = "10"
        '
        'tmrStart
        '
        Me.tmrStart.Interval = 3000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(1016, 700)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ScenarioWizard"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
	End Sub
#End Region
End Class
