' The evaluations that rest on state left by an earlier run (the cancel, the chart type, the profile
' mode, the filter's sort) or on input at their edges.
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

    ' A matrix with no impacts yet draws its system grid.
    <Fact>
    Sub SystemgitterOhneWirkungen()
        Array.Clear(Variable.CIM, 0, Variable.CIM.Length)
        Klicke("mnuSystemGrid")
        Fenster.frmGrafik.Refresh()
        Assert.True(Fenster.frmGrafik.Visible)
    End Sub

    ' A project of 64 descriptors with 2 states each, 2^64 scenarios, as ScwSpeichern writes it.
    Private Shared Function GrossesProjekt() As String
        Dim Z As New List(Of String) From {"$ ScenarioWizard 4.0", "gross"}
        For Each Vorsatz In {" -", " "}
            For i = 1 To 64
                Z.AddRange({"&D" & i, Vorsatz & "a", Vorsatz & "b"})
            Next
            Z.Add("#")
        Next
        Z.Add("#")
        Z.AddRange(Enumerable.Repeat("FFFFFF", 128))
        Z.AddRange({"#", "#"})
        Z.AddRange(Enumerable.Repeat(String.Join(",", Enumerable.Repeat("0", 128)), 128))
        Z.Add("#")
        For i = 0 To 64 * 65
            Z.AddRange({"#", """"""})
        Next
        Dim Datei = IO.Path.Combine(IO.Path.GetTempPath(), "gross.scw")
        IO.File.WriteAllLines(Datei, Z)
        Return Datei
    End Function

    ' Too many scenarios to count in a Long are reported, also by Monte Carlo runs, whose routines
    ' still count them all.
    <Theory>
    <InlineData("mnuEinflAnaZusP")>
    <InlineData("mnuEinflAnaDes")>
    <InlineData("mnuProfilAnaQual")>
    <InlineData("mnuCiStatAtt")>
    Sub ZuVieleSzenarienWerdenGemeldet(Punkt As String)
        Wähle(GrossesProjekt())
        f.mnuScwLaden.PerformClick()
        Assert.Equal(64, Variable.DesZahl)
        Variable.Solver = False
        Dim Meldungen As New List(Of String)
        Merke(Meldungen, 1)
        Try
            Klicke(Punkt)
        Finally
            Variable.Solver = True
        End Try
        Assert.Equal({Variable.X_Overflow}, Meldungen)
    End Sub

    ' A right click on the row of short state names, which names no state, does nothing.
    <Fact>
    Sub RechtsklickAufDieZeileDerZustandskuerzel()
        f.mnuCiStatAtt.PerformClick()
        f.mnuKorrelationen.PerformClick()
        Dim Gitter = Fenster.frmEdit.grdEdit
        Gitter.CurrentCell = Gitter(0, 1)
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Gitter, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
        Assert.False(Fenster.frmGrafik.Visible)
    End Sub
End Class
