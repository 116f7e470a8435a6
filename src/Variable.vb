Option Explicit On

' Global state of the program: the project (descriptors, states, matrix, comments), the scenario
' lists of the last evaluation, the options and every text of the user interface.
Module Variable

#Region "Projekt, Ergebnisse und Optionen"
    ''' <summary>
    ''' Count of descriptors. frmMain enables loading or importing a matrix only while it is above 0
    ''' and EnsZahl is 0. DesName, DesNameK and the other arrays with upper bound 200 have 201
    ''' slots, indices 0 to 200, so a count above 200 has no room in them.
    ''' </summary>
    Public DesZahl As Integer
    ''' <summary>
    ''' One count per first index from 0 to 200. ZusName, ZusNameK, ZusColor and AFlag give each
    ''' first index ten second-index slots, 0 to 9, and CIM does the same on its second and fourth
    ''' index.
    ''' </summary>
    Public ZusZahl(200) As Integer
    Public ZusZahlM As Integer
    Public DesName(200) As String
    Public DesNameK(200) As String
    Public ZusName(200, 9) As String
    Public ZusNameK(200, 9) As String
    ''' <summary>
    ''' Colours are kept as text of six hex digits, "FFFFFF" for white after Sub New, not as Color
    ''' values. ColorSelect below is a System.Drawing.Color, so code that moves a colour between the
    ''' two has to convert it.
    ''' </summary>
    Public ZusColor(200, 9) As String
    ''' <summary>
    ''' First and third index 0 to 200, second and fourth 0 to 9. That gives 201 × 10 × 201 × 10 =
    ''' 4,040,100 Integers, about 16 MB, allocated when the module is first used and all 0 until
    ''' filled.
    ''' </summary>
    Public CIM(200, 9, 200, 9) As Integer
    ''' <summary>
    ''' CIE, EnsText, ErgDat, ScnFilter and SzenTab are declared without bounds, so each is Nothing
    ''' until a ReDim sizes it. Indexing one before that throws NullReferenceException, and Sub New
    ''' does not size them.
    ''' </summary>
    Public CIE(,,,,) As Integer
    Public EnsText(,,) As String
    ''' <summary>
    ''' Two indices from 0 to 200 each, which makes 201 × 201 = 40,401 strings that Sub New sets one
    ''' by one.
    ''' </summary>
    Public Texte(200, 200) As String
    Public ErgDat(,,,) As Integer
    Public AFlag(200, 9) As Boolean
    Public ScnFilter(,) As Boolean
    ''' <summary>
    ''' Wahl through B_Diag each hold 201 Integers, indices 0 to 200, the same range as the first
    ''' index of the arrays above.
    ''' </summary>
    Public Wahl(200) As Integer
    Public ZWahl(200) As Integer
    Public Suk(200) As Integer
    Public Index(200) As Integer
    Public G_Diag(200) As Integer
    Public P_Diag(200) As Integer
    Public B_Diag(200) As Integer
    Public Z_Diag As Integer
    Public T_Diag As String = ""
    Public T_Tableau As String = ""
    ''' <summary>
    ''' YWert and ZWert hold 2001 Single values each, indices 0 to 2000.
    ''' </summary>
    Public YWert(2000) As Single
    Public ZWert(2000) As Single
    Public SzenTab(,) As Integer
    Public SznZahl As Integer
    Public SznZahl0 As Integer
    ''' <summary>
    ''' SznList, gList, KO, NIK and W have indices 0 to 10000, which is 10,001 slots each; SznTitel
    ''' runs one further, to 10001. These fixed sizes cap how many entries one list can take without
    ''' a ReDim.
    ''' </summary>
    Public SznList(10000) As String
    Public SznTitel(10001) As String
    Public gList(10000) As Double
    Public KO(10000) As Integer
    Public NIK(10000) As Integer
    Public W(10000) As Integer
    ''' <summary>
    ''' SznList0 through E are declared with a single element, index 0 only. Storing at index 1 or
    ''' above needs a ReDim first, or it throws IndexOutOfRangeException.
    ''' </summary>
    Public SznList0(0) As String
    Public SznTitel0(0) As String
    Public gList0(0) As Double
    Public KO0(0) As Integer
    Public NIK0(0) As Integer
    Public W0(0) As Integer
    Public E(0) As Integer
    ''' <summary>
    ''' When above 0, frmMain sends the consistent-scenario search to EnsembleLoesung and the
    ''' workbook to Workbook_Ens, and it disables matrix loading, CSV import and the descriptor-type
    ''' item. Opening a project, or a descriptor file that loads, sets it back to 0.
    ''' </summary>
    Public EnsZahl As Integer
    Public EnsZahl0 As Integer
    ''' <summary>
    ''' EnsName and EnsPath have indices 0 to 100, 101 slots each.
    ''' </summary>
    Public EnsName(100) As String
    Public EnsPath(100) As String
    Public EnsFilePath As String = "\"
    Public CIMDateiName As String = ""
    ''' <summary>
    ''' frmMain reads this after CIMLaden, ScwLaden and Import to decide whether to enable the
    ''' matrix menus. It enables scenario-list loading only while the flag is set, and while it is
    ''' set, editing descriptors goes through question 3 instead of opening the editor.
    ''' </summary>
    Public CIMFlag As Boolean
    ''' <summary>
    ''' While CimMod or DzlMod is set, frmMain asks a question through Frage before opening a
    ''' project or descriptor file or importing a CSV. Loading a matrix or an ensemble asks only on
    ''' CimMod.
    ''' </summary>
    Public CimMod As Boolean
    Public DzlMod As Boolean
    Public CimOpen As Boolean
    ''' <summary>
    ''' frmMain copies CimMod here before the matrix editor, the profile analysis and the
    ''' correlations. It sets the flag False after a matrix or project loads, and True after a CSV
    ''' import.
    ''' </summary>
    Public ModSave As Boolean
    ''' <summary>
    ''' MatrixMenues copies this into the Enabled state of mnuKommentareZeigen.
    ''' </summary>
    Public EssayFlag As Boolean
    Public CIMax As Integer
    Public Diag As Integer
    Public NumberFlag As Integer
    ''' <summary>
    ''' Declared As Object, so the 9 is stored boxed and every use of SGrad is resolved by late
    ''' binding at run time.
    ''' </summary>
    Public SGrad As Object = 9
    ''' <summary>
    ''' 9 equals the upper bound of the second index of ZusName, ZusColor and AFlag and of CIM's
    ''' second and fourth index. A value above 9 without wider arrays would index past their ends.
    ''' </summary>
    Public LimitZusZahl As Integer = 9
    Public Imax As Integer
    Public KonFlag As Boolean
    Public ForceFlag As Boolean = True
    Public WahlFlag As Boolean
    Public Solver As Boolean = True
    Public N_MonteCarlo As Long = 10000
    ''' <summary>
    ''' frmMain offers this as the default in the ensemble prompt and stores an answer here only
    ''' when it is at least 1.
    ''' </summary>
    Public Nmin As Integer = 1
    Public OptSuk As Integer = 1
    ''' <summary>
    ''' frmMain reads 3 as the choice of StatAttraktoren and ProfilAna_mG, and any value above 1 as
    ''' the choice of KorrAna_mG. With the start value 1, StatAttraktoren_oS, ProfilAna and KorrAna
    ''' run.
    ''' </summary>
    Public OptWeight As Integer = 1
    ''' <summary>
    ''' mnuCiStatAtt checks this after the ensemble case; when it is set, Attraktor runs and
    ''' OptWeight is not looked at.
    ''' </summary>
    Public CycleFlag As Boolean
    ''' <summary>
    ''' Of OptAus1 to OptAus4 only OptAus3 starts True, of OptSort1 to OptSort6 only OptSort1, and
    ''' of OptDesTyp1 to OptDesTyp4 only OptDesTyp1.
    ''' </summary>
    Public OptAus1 As Boolean
    Public OptAus2 As Boolean
    Public OptAus3 As Boolean = True
    Public OptAus4 As Boolean
    Public OptSort1 As Boolean = True
    Public OptSort2 As Boolean
    Public OptSort3 As Boolean
    Public OptSort4 As Boolean
    Public OptSort5 As Boolean
    Public OptSort6 As Boolean
    Public OptDesTyp1 As Boolean = True
    Public OptDesTyp2 As Boolean
    Public OptDesTyp3 As Boolean
    Public OptDesTyp4 As Boolean
    Public OptLeerspalte As Boolean
    Public OptLeersektor As Boolean
    Public OptExpBalRow As Boolean
    Public OptTabMerge As Boolean
    ''' <summary>
    ''' When ProtFlag is set, mnuCiStatAtt asks for a .txt path and stores it in ProtName before
    ''' evaluating. It stops if that dialog is cancelled, which leaves ProtName empty.
    ''' </summary>
    Public ProtFlag As Boolean
    Public ProtName As String = ""
    Public FilterFlag As Boolean
    ''' <summary>
    ''' mnuZusBest_Click sets this to 1 before showing frmZusbest.
    ''' </summary>
    Public FilterContext As Integer
    Public WTmin As Integer
    Public FlagBasic As Boolean
    Public BreakFlag As Boolean
    Public AbsFlag As Boolean
    Public GewFlag As Boolean
    Public GrafFlag As Boolean
    Public GrdFlag As Boolean
    ''' <summary>
    ''' Starts at 1. frmMain sets 2 before the system grid and 1 before the variant influence
    ''' analysis.
    ''' </summary>
    Public GraphType As Integer = 1
    Public Offset As Integer
    ''' <summary>
    ''' Declared As Object, so calls through it are late bound; it is Nothing until code assigns it.
    ''' </summary>
    Public frm As Object
    ''' <summary>
    ''' frmMain sets 1 for the qualitative profile, 2 for the quantitative one and 0 for the
    ''' correlations.
    ''' </summary>
    Public ProfilAnaType As Integer
    Public ProfilType As Integer
    ''' <summary>
    ''' frmMain sets 1 before the matrix editor and standardisation, 2 before the correlations and 3
    ''' before the profile analysis.
    ''' </summary>
    Public EditKontext As Integer
    ''' <summary>
    ''' Frage stores a question code here before it shows frmJaNein. frmMain uses 1 for quitting and
    ''' 3, 5, 6, 7, 9, 10, 11, 12, 13 and 14 for its other questions.
    ''' </summary>
    Public JaNein As Integer
    ''' <summary>
    ''' It is 0 until the ini or frmSprachwahl sets it, and frmMain accepts only 1 to 3 from the
    ''' ini. The menu captions are English for 2, Spanish for 3 and German for every other value, 0
    ''' and 1 included.
    ''' </summary>
    Public Sprache As Integer
    ''' <summary>
    ''' The initialiser runs once, when the module is first used, and takes the folder of the
    ''' running executable.
    ''' </summary>
    Public SystemPfad As String = Application.StartupPath
    Public SukProt As String = ""
    Public SukProtFlag As Boolean
    Public SukProtNum As Integer
    Public PunktSumme As Long
    Public IK_Anzahl As Integer
    Public MyScenNr As Integer
    ''' <summary>
    ''' mnuProjectInfo_Click sets both DesS and DesZ to 0 before it opens frmTexte.
    ''' </summary>
    Public DesS As Integer
    Public DesZ As Integer
    Public ColorSelect As System.Drawing.Color = Color.White
    Public SelectManag As Boolean
    Public optSelManNum As Boolean
    Public optSelManDiv As Boolean
    Public optSelManRes As Boolean
    Public SelManNum As Integer
    Public SelManDiv As Integer
#End Region

#Region "Texte"
    ' Set for the chosen language by SetTexte (Variable.Texte.vb).
    Public X_Report(95) As String
    Public DesFehler As String = ""
    Public EnsFilter1 As String = ""
    Public EnsFilter2 As String = ""
    Public Ladefehler As String = ""
    Public Signaturfehler As String = ""
    ''' <summary>
    ''' frmMain passes this straight to the open dialog as its Filter. The text therefore has to
    ''' keep the description|pattern pairs that the FileDialog Filter property requires, or setting
    ''' it throws ArgumentException.
    ''' </summary>
    Public SLMFilter As String = ""
    Public SLMProtokoll As String = ""
    Public SLMProtokollE As String = ""
    Public Speicherfehler As String = ""
    Public X_AlleAttraktoren1 As String = ""
    Public X_AlleAttraktoren2 As String = ""
    Public X_AlleAttraktoren3 As String = ""
    Public X_AlleAttraktoren4 As String = ""
    Public X_AlleAttraktoren5 As String = ""
    Public X_BookOfReasons_02 As String = ""
    Public X_CimEnde As String = ""
    Public X_Dist_1 As String = ""
    Public X_Dist_2 As String = ""
    Public X_Dist_3 As String = ""
    Public X_Dist_4 As String = ""
    Public X_Dist_5 As String = ""
    Public X_Dist_6 As String = ""
    Public X_Dist_7 As String = ""
    Public X_DzlEdit As String = ""
    Public X_DzlEdit_cmdColor As String = ""
    Public X_DzlEdit_cmdCut As String = ""
    Public X_DzlEdit_cmdEnde As String = ""
    Public X_DzlEdit_cmdKNamen As String = ""
    Public X_DzlEdit_cmdLNamen As String = ""
    Public X_DzlEdit_cmdNeu As String = ""
    Public X_DzlEdit_DesFeld As String = ""
    Public X_DzlEdit_msg1 As String = ""
    Public X_DzlEdit_msg3 As String = ""
    Public X_DzlEdit_msg4 As String = ""
    Public X_DzlEdit_msg5 As String = ""
    Public X_DzlEdit_msg6 As String = ""
    Public X_DzlEdit_msg8 As String = ""
    Public X_Edit_cmdDruck As String = ""
    Public X_Edit_cmdEnde As String = ""
    Public X_EditSec_Exp As String = ""
    Public X_EditSec_Name As String = ""
    Public X_EditSec_SelCol As String = ""
    Public X_EditSec_SelRow As String = ""
    Public X_EditSec_Tit1 As String = ""
    Public X_EditSec_Tit3 As String = ""
    Public X_EinflAna_MaxSzen As String = ""
    Public X_Ende As String = ""
    Public X_Ensemble_Dissens As String = ""
    Public X_Ensemble_Mittel As String = ""
    ''' <summary>
    ''' The ensemble prompt in mnuCiStatAtt uses X_EnsLad as its title and X_EnsLoes4 &amp; " n"
    ''' &amp; X_EnsLoes5 as its text.
    ''' </summary>
    Public X_EnsLad As String = ""
    Public X_EnsLad_cmdAlle As String = ""
    Public X_EnsLad_cmdBreak As String = ""
    Public X_EnsLad_cmdOK As String = ""
    Public X_EnsLad_cmdWeg As String = ""
    Public X_EnsLad_cmdZu As String = ""
    Public X_EnsLad_lbl1 As String = ""
    Public X_EnsLad_lbl2 As String = ""
    Public X_EnsLad_lbl3 As String = ""
    Public X_EnsLoes1 As String = ""
    Public X_EnsLoes2 As String = ""
    Public X_EnsLoes3 As String = ""
    Public X_EnsLoes4 As String = ""
    Public X_EnsLoes5 As String = ""
    Public X_EnsLoes6 As String = ""
    Public X_ExpBalRow As String = ""
    Public X_Faktor As String = ""
    Public X_Faktor_lblFaktor As String = ""
    Public X_Filter_frm As String = ""
    Public X_Filter_lbl As String = ""
    Public X_frmAusgabe As String = ""
    Public X_frmAusgabe_cmdDruck As String = ""
    Public X_frmAusgabe_cmdExit As String = ""
    Public X_frmConSelMan_Div As String = ""
    Public X_frmConSelMan_DivTxt As String = ""
    Public X_frmConSelMan_Num As String = ""
    Public X_frmConSelMan_NumTxt As String = ""
    Public X_frmConSelMan_On As String = ""
    Public X_frmConSelMan_Res As String = ""
    Public X_frmFont As String = ""
    Public X_frmFont_CIFormat As String = ""
    Public X_frmFont_Color As String = ""
    Public X_frmFont_Datei As String = ""
    Public X_frmFont_Display As String = ""
    Public X_frmFont_frmForm As String = ""
    Public X_frmFont_frmSort As String = ""
    Public X_frmFont_lblFont As String = ""
    Public X_frmFont_Number As String = ""
    Public X_frmFont_opt1 As String = ""
    Public X_frmFont_opt2 As String = ""
    Public X_frmFont_opt3 As String = ""
    Public X_frmFont_opt4 As String = ""
    Public X_frmFont_optCode As String = ""
    Public X_frmFont_optGewicht As String = ""
    Public X_frmFont_optID As String = ""
    Public X_frmFont_optK As String = ""
    Public X_frmFont_optKeine As String = ""
    Public X_frmFont_optWT As String = ""
    Public X_frmFont_Points As String = ""
    Public X_frmGrafik As String = ""
    Public X_frmMuster_DesTyp1 As String = ""
    Public X_frmMuster_DesTyp2 As String = ""
    Public X_frmMuster_DesTyp3 As String = ""
    Public X_frmMuster_DesTyp4 As String = ""
    Public X_frmOptAus As String = ""
    Public X_frmOptAus_frmKons As String = ""
    Public X_frmOptAus_frmLoes As String = ""
    Public X_frmOptAus_Gewicht As String = ""
    Public X_frmOptAus_Gewicht_a As String = ""
    Public X_frmOptAus_Gewicht_b As String = ""
    Public X_frmOptAus_Gewicht_c As String = ""
    Public X_frmOptAus_lblDiagonale As String = ""
    Public X_frmOptAus_opt1 As String = ""
    Public X_frmOptAus_opt2 As String = ""
    Public X_frmOptAus_opt3 As String = ""
    Public X_frmOptAus_opt4 As String = ""
    Public X_frmOptAus_opt5 As String = ""
    Public X_frmOptAus_Suk As String = ""
    Public X_frmOptAus_Suk1 As String = ""
    Public X_frmOptAus_Suk2 As String = ""
    Public X_frmOptAus_Suk3 As String = ""
    Public X_frmOptAus_Suk4 As String = ""
    Public X_frmOptAus_Suk5 As String = ""
    Public X_frmOptAus_Zyklen As String = ""
    Public X_frmOptEnsStat As String = ""
    Public X_frmOptEnsStat_optAbs As String = ""
    Public X_frmOptEnsStat_optGew As String = ""
    Public X_frmOptEnsStat_optGraf As String = ""
    Public X_frmOptEnsStat_optRel As String = ""
    Public X_frmOptEnsStat_optText As String = ""
    Public X_frmOptEnsStat_optUng As String = ""
    Public X_frmProgress As String = ""
    Public X_frmSAusgabe As String = ""
    Public X_frmSAusgabe_Drucken As String = ""
    Public X_frmSAusgabe_Ko As String = ""
    Public X_frmSAusgabe_LT As String = ""
    Public X_frmSAusgabe_Proto1 As String = ""
    Public X_frmSAusgabe_Proto10 As String = ""
    Public X_frmSAusgabe_Proto11 As String = ""
    Public X_frmSAusgabe_Proto12 As String = ""
    Public X_frmSAusgabe_Proto13a As String = ""
    Public X_frmSAusgabe_Proto13b As String = ""
    Public X_frmSAusgabe_Proto14 As String = ""
    Public X_frmSAusgabe_Proto15 As String = ""
    Public X_frmSAusgabe_Proto16 As String = ""
    Public X_frmSAusgabe_Proto17 As String = ""
    Public X_frmSAusgabe_Proto18 As String = ""
    Public X_frmSAusgabe_Proto19 As String = ""
    Public X_frmSAusgabe_Proto2 As String = ""
    Public X_frmSAusgabe_Proto20 As String = ""
    Public X_frmSAusgabe_Proto3 As String = ""
    Public X_frmSAusgabe_Proto4 As String = ""
    Public X_frmSAusgabe_Proto6 As String = ""
    Public X_frmSAusgabe_Proto6a As String = ""
    Public X_frmSAusgabe_Proto7 As String = ""
    Public X_frmSAusgabe_Proto8 As String = ""
    Public X_frmSAusgabe_Proto9 As String = ""
    Public X_frmSAusgabe_Proto9a As String = ""
    Public X_frmSAusgabe_SA As String = ""
    Public X_frmSAusgabe_Speichern As String = ""
    Public X_frmSAusgabe_Statistik As String = ""
    Public X_frmSAusgabe_Tableau As String = ""
    Public X_frmSchritt As String = ""
    Public X_frmSchritt_Bilanz As String = ""
    Public X_frmSchritt_cmdTest1 As String = ""
    Public X_frmSchritt_Exp As String = ""
    Public X_frmSchritt_Komm As String = ""
    Public X_frmSchritt_OptRows As String = ""
    Public X_frmSchritt_Prot As String = ""
    Public X_frmSchritt_Titel As String = ""
    Public X_frmSukProt_Titel As String = ""
    Public X_frmTableau_lblDesWahl As String = ""
    Public X_frmTableau_lblSznWahl As String = ""
    Public X_frmTableau_Sort As String = ""
    Public X_frmWAusgabe As String = ""
    Public X_Info As String = ""
    Public X_Info_lblInfo1 As String = ""
    Public X_Info_lblInfo2 As String = ""
    Public X_Info_lblInfo3 As String = ""
    Public X_Ja As String = ""
    Public X_KonsStat1 As String = ""
    Public X_KonsStat2 As String = ""
    Public X_KonsStat3 As String = ""
    Public X_KonsStat4 As String = ""
    Public X_KonsStat5 As String = ""
    Public X_KonsStat6 As String = ""
    Public X_Leersektor As String = ""
    Public X_Leerspalte As String = ""
    Public X_Muster_Titel As String = ""
    Public X_Nein As String = ""
    Public X_Overflow As String = ""
    Public X_Pathway As String = ""
    ''' <summary>
    ''' frmMain sets this as the title of frmTexte when it shows the project information.
    ''' </summary>
    Public X_PInfo As String = ""
    Public X_Pres_Titel As String = ""
    Public X_PresConsCheck1 As String = ""
    Public X_PresConsCheck2 As String = ""
    Public X_PresData1 As String = ""
    Public X_PresData2 As String = ""
    Public X_PresData3 As String = ""
    Public X_PresMenuAbout As String = ""
    Public X_PresMenuData As String = ""
    Public X_PresMenuDes As String = ""
    Public X_PresMenuInside As String = ""
    Public X_PresMenuMy As String = ""
    Public X_PresMenuTab As String = ""
    Public X_PresSave As String = ""
    Public X_ProfilQual As String = ""
    Public X_ProfilQuan As String = ""
    Public X_ProfilTyp1 As String = ""
    Public X_ProfilTyp2 As String = ""
    Public X_ResetCI As String = ""
    Public X_ResetComment As String = ""
    Public X_ResetScW As String = ""
    Public X_SaveSLM As String = ""
    Public X_ScenJust As String = ""
    Public X_ScenJustLink As String = ""
    Public X_SelMan_1 As String = ""
    Public X_SelMan_2 As String = ""
    Public X_SelMan_3 As String = ""
    Public X_SelMan_4 As String = ""
    Public X_SelMan_Msg_1 As String = ""
    Public X_SelMan_Msg_2 As String = ""
    Public X_SelMan_Msg_3 As String = ""
    Public X_SLM As String = ""
    Public X_Standard_msg1 As String = ""
    Public X_Standard_msg2 As String = ""
    Public X_Start_lblEnsys As String = ""
    Public X_Start_lblFentezo As String = ""
    Public X_Start_lblProgramm As String = ""
    Public X_SystemGrid_Active As String = ""
    Public X_SystemGrid_Passive As String = ""
    Public X_TableauHeadrow As String = ""
    Public X_TabMerge As String = ""
    Public X_TypChange As String = ""
    Public X_VarStat1 As String = ""
    Public X_VarStat2 As String = ""
    Public X_VarStat3 As String = ""
    Public X_VarStat4 As String = ""
    Public X_VarStat5 As String = ""
    Public X_VarStat6 As String = ""
    Public X_Warn As String = ""
    Public X_WarnCim As String = ""
    Public X_WarnDzl As String = ""
    Public X_WarnDzlCim As String = ""
    Public X_WarnScw As String = ""
    Public X_WarnZufall As String = ""
    Public X_WorkBook_01 As String = ""
    Public X_WorkBook_02 As String = ""
    Public X_WorkBook_03 As String = ""
    Public X_WorkBook_04 As String = ""
    Public X_WorkBook_05 As String = ""
    Public X_WorkBook_06 As String = ""
    Public X_WorkBook_07 As String = ""
    Public X_WorkBook_08 As String = ""
    Public X_WorkBook_09 As String = ""
    Public X_WorkBook_10 As String = ""
    Public X_WorkBook_11 As String = ""
    Public X_WorkBook_12 As String = ""
    Public X_WorkBook_13 As String = ""
    Public X_WorkBook_15 As String = ""
    ''' <summary>
    ''' The title of the frmKomment window that shows a written workbook.
    ''' </summary>
    Public X_WorkBook_16 As String = ""
    Public X_Zufall As String = ""
    Public X_Zusbest As String = ""
    Public X_Zusstat1 As String = ""
    Public X_Zusstat2 As String = ""
    Public X_Zusstat3 As String = ""
    Public ZusFehler As String = ""
#End Region

    ''' <summary>
    ''' In a Module, Sub New is the shared constructor. It runs once, after the field initialisers
    ''' above and before any member of Variable is first used.
    ''' </summary>
    Sub New()
        ' Names and comments start empty rather than Nothing, every state colour white.
        Dim i, j As Integer
        ' The loop bounds 200, 9, 200 and 95 match the declared upper bounds. If a Dim bound
        ' changes, the matching loop has to change too, or slots stay Nothing or the loop runs
        ' past the end.
        For i = 0 To 200
            DesName(i) = "" : DesNameK(i) = ""
            For j = 0 To 9
                ZusName(i, j) = "" : ZusNameK(i, j) = "" : ZusColor(i, j) = "FFFFFF"
            Next
            For j = 0 To 200
                Texte(i, j) = ""
            Next
        Next
        ' X_Report has 96 entries, 0 to 95.
        For i = 0 To 95
            X_Report(i) = ""
        Next
    End Sub

End Module
