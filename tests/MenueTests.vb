' Each job through frmMain's own menu items, with the example project loaded as File > Open
' project loads it.
Public Class MenueTests
    Private ReadOnly f As ScenarioWizard4.frmMain
    Private ReadOnly Fenster As ScenarioWizard4.My.MyProject.MyForms = ScenarioWizard4.My.MyProject.Forms

    Public Sub New()
        Neustart()
        f = Haupt()
        Wähle(Beispiel("beispiel.scw"))
        f.mnuScwLaden.PerformClick()
        Assert.True(Variable.CIMFlag)
    End Sub

    ' The evaluation finds the two consistent scenarios and lists them.
    <Fact>
    Sub AuswertungListetDieKonsistentenSzenarien()
        f.ToolStripButton6.PerformClick()
        Assert.True(Fenster.frmSAusgabe.Visible)
        Dim Liste = Variable.SznList.Take(Variable.SznZahl + 1).Skip(1).ToList()
        Assert.Equal({" 1 1 2", " 3 2 1"}, Liste.OrderBy(Function(s) s))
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
        Dim Item = CType(f.GetType().GetProperty(Punkt).GetValue(f), ToolStripMenuItem)
        If Item.OwnerItem IsNot Nothing Then CType(Item.OwnerItem, ToolStripMenuItem).ShowDropDown()
        Item.PerformClick()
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

    ' The project is saved where the save dialog says.
    <Fact>
    Sub ProjektSpeichern()
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".scw")
        Wähle(Datei)
        f.ToolStripButton2.PerformClick()
        Assert.StartsWith("$ ScenarioWizard 4.0", IO.File.ReadAllText(Datei))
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
