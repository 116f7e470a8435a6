Public Class SpracheTests
    ' A first start without ini asks for the language and sets the texts; a start with the ini that
    ' quitting writes opens in that language without asking.
    <Fact>
    Sub ErsterStartFragtNaechsterLiestIni()
        Dim Ordner = IO.Path.Combine(IO.Path.GetTempPath(), "scw-" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Ordner)
        Neustart()
        Dim Wahl = ScenarioWizard4.My.MyProject.Forms.frmSprachwahl
        Assert.True(Wahl.Visible)
        Wahl.chkEnglisch.Checked = True
        Wahl.cmdOK.PerformClick()
        Assert.Equal(2, Variable.Sprache)
        Assert.Equal("&File", Haupt().mnuDatei.Text)
        ScenarioWizard4.My.MyProject.Forms.frmOptAus.Show()
        Assert.Equal(Variable.X_frmOptAus, ScenarioWizard4.My.MyProject.Forms.frmOptAus.Text)
        Dim Englisch = Variable.X_Ende

        ' The ini as frmJaNein writes it on quitting with Yes.
        IO.Directory.CreateDirectory(IO.Path.Combine(Ordner, "ScW"))
        Dim f = FreeFile()
        FileOpen(f, IO.Path.Combine(Ordner, "ScW", "ScenarioWizard.ini"), OpenMode.Output)
        Print(f, 3)
        FileClose(f)
        Neustart()
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(x) TypeOf x Is ScenarioWizard4.frmSprachwahl)
        Assert.Equal(3, Variable.Sprache)
        Assert.Equal("&Archivo", Haupt().mnuDatei.Text)
        Assert.NotEqual(Englisch, Variable.X_Ende)
    End Sub
End Class
