' The evaluations that rest on state left by an earlier run: the cancel, the chart type, the profile
' mode and the filter's sort.
Partial Public Class MenueTests
    ' A cancelled run closes its progress window, so the next run goes to its end.
    <Fact>
    Sub NachDemAbbruchLaeuftDieNaechsteAuswertung()
        Variable.Solver = False
        Variable.N_MonteCarlo = 20000
        Try
            Dim Uhr As New Timer With {.Interval = 1}
            AddHandler Uhr.Tick, Sub()
                                     Uhr.Stop()
                                     Fenster.frmProgress.cmdBreak.PerformClick()
                                 End Sub
            Uhr.Start()
            f.mnuKonsStat.PerformClick()
            Uhr.Dispose()
            Assert.False(Fenster.frmAusgabe.Visible)
            f.mnuKonsStat.PerformClick()
            Assert.Contains("20000", Fenster.frmAusgabe.txtAusgabe.Text)
        Finally
            Variable.Solver = True
            Variable.N_MonteCarlo = 10000
        End Try
    End Sub

    ' The variants chart is drawn as a chart, also after the system grid.
    <Fact>
    Sub VariantenNachDemSystemgitter()
        Klicke("mnuSystemGrid")
        Fenster.frmGrafik.Close()
        Klicke("mnuEinflAnaZusP")
        Assert.Equal(1, Variable.GraphType)
        Assert.True(Fenster.frmGrafik.Visible)
    End Sub

    ' After a qualitative profile, the correlations still show their numbers.
    <Fact>
    Sub KorrelationenNachDemQualitativenProfil()
        Klicke("mnuProfilAnaQual")
        Fenster.frmEdit.Close()
        f.mnuCiStatAtt.PerformClick()
        f.mnuKorrelationen.PerformClick()
        ' Wachstum (row 3) against stabil (column 5) and instabil (column 6).
        Assert.Equal(100.0, Val(Fenster.frmEdit.grdEdit(5, 3).Value))
        Assert.Equal(-100.0, Val(Fenster.frmEdit.grdEdit(6, 3).Value))
    End Sub

    ' The filter sorts by total impact score; each title stays with its scenario.
    <Fact>
    Sub FilterBehaeltDieTitelBeiIhrenSzenarien()
        ' Wachstum -> stabil raised by one gives " 1 1 2", listed second, the higher score.
        Variable.CIM(1, 1, 2, 1) += 1
        f.mnuCiStatAtt.PerformClick()
        Assert.Equal(" 3 2 1", Variable.SznList(1))
        Variable.SznTitel(1) = "Krise"
        Klicke("mnuFilter")
        Fenster.frmFilter.txtFilter.Text = "0"
        Fenster.frmFilter.cmdOK.PerformClick()
        Assert.Equal({" 1 1 2", " 3 2 1"}, Variable.SznList.Skip(1).Take(2))
        Assert.Equal({Nothing, "Krise"}, Variable.SznTitel.Skip(1).Take(2))
    End Sub
End Class
