Public Class SpracheTests
    ' A first start without ini asks for the language and sets the texts; a start with the ini that
    ' quitting writes opens in that language without asking.
    <Fact>
    Sub ErsterStartFragtNaechsterLiestIni()
        Neustart(0)
        Dim Wahl = ScenarioWizard4.My.MyProject.Forms.frmSprachwahl
        Assert.True(Wahl.Visible)
        Wahl.chkEnglisch.Checked = True
        Wahl.cmdOK.PerformClick()
        Assert.Equal(2, Variable.Sprache)
        Assert.Equal("&File", Haupt().mnuDatei.Text)
        ScenarioWizard4.My.MyProject.Forms.frmOptAus.Show()
        Assert.Equal(Variable.X_frmOptAus, ScenarioWizard4.My.MyProject.Forms.frmOptAus.Text)
        Dim Englisch = Variable.X_Ende

        Neustart(3)
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(x) TypeOf x Is ScenarioWizard4.frmSprachwahl)
        Assert.Equal(3, Variable.Sprache)
        Assert.Equal("&Archivo", Haupt().mnuDatei.Text)
        Assert.NotEqual(Englisch, Variable.X_Ende)
    End Sub
End Class
