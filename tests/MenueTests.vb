' Each job through frmMain's own menu items, with the example project loaded as File > Open
' project loads it.
Partial Public Class MenueTests
    Private ReadOnly f As ScenarioWizard4.frmMain
    Private ReadOnly Fenster As ScenarioWizard4.My.MyProject.MyForms = ScenarioWizard4.My.MyProject.Forms

    Public Sub New()
        Neustart()
        f = Haupt()
        Wähle(Beispiel("beispiel.scw"))
        f.mnuScwLaden.PerformClick()
        Assert.True(Variable.CIMFlag)
    End Sub

    Private Function Menuepunkt(Name As String) As ToolStripMenuItem
        Return CType(f.GetType().GetProperty(Name).GetValue(f), ToolStripMenuItem)
    End Function

    ' Clicks a menu item as a user does: its menu opens, and closes again after the click.
    Private Sub Klicke(Punkt As String)
        Dim Item = Menuepunkt(Punkt)
        Dim Menue = TryCast(Item.OwnerItem, ToolStripMenuItem)
        Menue?.ShowDropDown()
        Item.PerformClick()
        Menue?.HideDropDown()
    End Sub

    ' The evaluation finds the two consistent scenarios and lists them.
    <Fact>
    Sub AuswertungListetDieKonsistentenSzenarien()
        f.ToolStripButton6.PerformClick()
        Assert.True(Fenster.frmSAusgabe.Visible)
        Assert.Equal({" 1 1 2", " 3 2 1"}, Variable.SznList.Skip(1).Take(Variable.SznZahl).OrderBy(Function(x) x))
        Assert.Contains(Variable.ZusName(1, 3), Fenster.frmSAusgabe.txtAusgabe.Text)
    End Sub

    <Theory>
    <InlineData("mnuCiEinzel", GetType(ScenarioWizard4.frmSchritt))>
    <InlineData("mnuPresentation", GetType(ScenarioWizard4.frmPresenter))>
    <InlineData("mnuOptAus", GetType(ScenarioWizard4.frmOptAus))>
    <InlineData("mnuFont", GetType(ScenarioWizard4.frmFont))>
    <InlineData("mnuInfo", GetType(ScenarioWizard4.frmInfo))>
    <InlineData("mnuSprache", GetType(ScenarioWizard4.frmSprachwahl))>
    <InlineData("mnuCiBearbeiten", GetType(ScenarioWizard4.frmEdit))>
    <InlineData("mnuCISector", GetType(ScenarioWizard4.frmCIM))>
    <InlineData("mnuDesTyp", GetType(ScenarioWizard4.frmMuster))>
    <InlineData("mnuFaktor", GetType(ScenarioWizard4.frmFaktor))>
    <InlineData("mnuProjectInfo", GetType(ScenarioWizard4.frmTexte))>
    <InlineData("mnuZusBest", GetType(ScenarioWizard4.frmZusbest))>
    <InlineData("mnuFilter", GetType(ScenarioWizard4.frmFilter))>
    <InlineData("mnuSystemGrid", GetType(ScenarioWizard4.frmGrafik))>
    <InlineData("mnuKonsStat", GetType(ScenarioWizard4.frmAusgabe))>
    <InlineData("mnuEinflAnaDes", GetType(ScenarioWizard4.frmAusgabe))>
    <InlineData("mnuEinflAnaZusP", GetType(ScenarioWizard4.frmAusgabe))>
    <InlineData("mnuProfilAnaQual", GetType(ScenarioWizard4.frmEdit))>
    Sub MenuepunktOeffnetSeinFenster(Punkt As String, Form As Type)
        Klicke(Punkt)
        Assert.Contains(f.MdiChildren, Function(k) k.GetType() Is Form AndAlso k.Visible)
    End Sub

    ' The workbook is written where the save dialog says, then shown.
    <Fact>
    Sub ArbeitsbuchWirdGespeichertUndGezeigt()
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".htm")
        Wähle(Datei)
        f.mnuBooksWorkbookRows.PerformClick()
        Assert.Contains(Variable.DesName(1), IO.File.ReadAllText(Datei))
        Assert.Equal(Variable.X_WorkBook_16, Fenster.frmKomment.Text)
    End Sub

    ' Cancelling the save dialog writes and shows no workbook.
    <Fact>
    Sub ArbeitsbuchAbgebrochen()
        IO.File.Delete("Workbook.htm")
        Antworte()
        f.mnuBooksWorkbookRows.PerformClick()
        Assert.False(IO.File.Exists("Workbook.htm"))
        Assert.False(Fenster.frmKomment.Visible)
    End Sub

    ' Each save writes where the save dialog says.
    <Theory>
    <InlineData("mnuDzlSpeichern", ".scw", "$ ScenarioWizard 4.0")>
    <InlineData("mnuDzlSave", ".dzl", "$ ScenarioWizard 1.0")>
    <InlineData("mnuCimSave", ".cim", "$ ScenarioWizard 1.0")>
    <InlineData("mnuExport", ".htm", "<html>")>
    Sub SpeichernSchreibtDieDatei(Punkt As String, Endung As String, Anfang As String)
        Dim Name = Guid.NewGuid().ToString("N")
        Wähle(IO.Path.Combine(IO.Path.GetTempPath(), Name))
        Klicke(Punkt)
        ' The dialog adds the extension of its filter.
        Assert.StartsWith(Anfang, IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetTempPath(), Name & Endung)))
    End Sub

    ' Before an action that would lose unsaved work or data, frmJaNein asks with its code.
    <Theory>
    <InlineData("mnuScwLaden", 13)>
    <InlineData("mnuDzlLaden", 6)>
    <InlineData("mnuCimLaden", 5)>
    <InlineData("mnuImportCSV", 7)>
    <InlineData("mnuEnsLaden", 9)>
    <InlineData("mnuDzlBearbeiten", 3)>
    <InlineData("mnuResetKomm", 10)>
    <InlineData("mnuResetCI", 11)>
    <InlineData("mnuEnde", 1)>
    Sub FrageVorDerAktion(Punkt As String, Code As Integer)
        Variable.CimMod = True
        Klicke(Punkt)
        Assert.Equal(Code, Variable.JaNein)
        Assert.True(Fenster.frmJaNein.Visible)
    End Sub

    ' An ensemble is evaluated over its members; its mean becomes the matrix.
    <Fact>
    Sub EnsembleAuswertenUndMitteln()
        Variable.EnsFilePath = IO.Path.GetDirectoryName(Beispiel("beispiel.scw"))
        f.mnuEnsLaden.PerformClick()
        Fenster.frmEnsLad.cmdAlle.PerformClick()
        Fenster.frmEnsLad.cmdOK.PerformClick()
        Antworte()
        f.mnuCiStatAtt.PerformClick()
        Assert.Equal({" 1 1 2", " 3 2 1"}, Variable.SznList.Skip(1).Take(Variable.SznZahl).OrderBy(Function(x) x))
        Assert.Contains(Variable.EnsName(2), Fenster.frmSAusgabe.txtAusgabe.Text)
        f.mnuCiEnsMit.PerformClick()
        Assert.Equal(0, Variable.EnsZahl)
        Assert.Equal(Variable.X_Ensemble_Mittel, Variable.CIMDateiName)
    End Sub

    ' Questions go through frmJaNein; its Yes carries out the action.
    <Fact>
    Sub NeuFragtUndSetztZurueck()
        f.mnuNeu.PerformClick()
        Assert.Equal(12, Variable.JaNein)
        Fenster.frmJaNein.cmdJa.PerformClick()
        Assert.Equal(0, Variable.DesZahl)
        Assert.False(f.mnuCiStatAtt.Enabled)
    End Sub

    ' A row section that does not sum to zero is standardised after the question.
    <Fact>
    Sub StandardisierenNachDerFrage()
        Variable.CIM(1, 1, 2, 1) += 2
        Klicke("mnuCiStandard")
        Assert.Equal(2, Variable.JaNein)
        Fenster.frmJaNein.cmdJa.PerformClick()
        Assert.Equal(0, Variable.CIM(1, 1, 2, 1) + Variable.CIM(1, 1, 2, 2))
        Assert.True(Fenster.frmEdit.Visible)
    End Sub

    <Fact>
    Sub TransponierenTauschtZeilenUndSpalten()
        Dim Vorher = Variable.CIM(1, 1, 2, 1)
        f.mnuTransponieren.PerformClick()
        Assert.Equal(Vorher, Variable.CIM(2, 1, 1, 1))
    End Sub

    ' With the scenarios found, the analyses of the list are offered.
    <Fact>
    Sub NachDerAuswertung()
        Assert.False(f.mnuDesPower.Enabled)
        f.mnuCiStatAtt.PerformClick()
        f.mnuDesPower.PerformClick()
        Assert.Contains(f.mnuDesPower.Text & ":", Fenster.frmSAusgabe.txtAusgabe.Text)
        f.mnuConSelMan.PerformClick()
        Assert.Equal(f.mnuConSelMan.Text, Fenster.frmConSelMan.Text)
        f.mnuBookOfReasons.PerformClick()
        Assert.Equal(Variable.X_BookOfReasons_02, Fenster.frmKomment.Text)
        f.mnuKorrelationen.PerformClick()
        Assert.StartsWith(f.mnuKorrelationen.Text, Fenster.frmEdit.Text)
    End Sub
End Class
