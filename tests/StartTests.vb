Public Class StartTests
    <Fact>
    Sub HauptfensterIstMdiMitMenues()
        Dim f = Haupt()
        Assert.True(f.IsMdiContainer)
        Dim Namen As New List(Of String)
        For Each m As ToolStripMenuItem In f.MainMenu1.Items
            Namen.Add(m.Name)
        Next
        For Each n In {"mnuDatei", "mnuBearbeiten", "mnuAuswertung", "mnuBooks", "mnuPresentation", "mnuOptionen"}
            Assert.Contains(n, Namen)
        Next
        Assert.Same(f.mnuDesTyp.OwnerItem, f.mnuBearbeiten)
    End Sub
End Class
