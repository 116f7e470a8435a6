''' <summary>
''' Checks that the main window is an MDI container whose top menu bar holds the six named menus,
''' with mnuDesTyp directly under mnuBearbeiten, and that each form type in the program's assembly
''' builds with an icon.
''' </summary>
Public Class StartTests
    <Fact>
    Sub HauptfensterIstMdiMitMenues()
        Dim f = Haupt()
        Assert.True(f.IsMdiContainer)
        Dim Namen As New List(Of String)
        ' The loop casts each top-level item, so any other item type there fails with a cast
        ' error.
        For Each m As ToolStripMenuItem In f.MainMenu1.Items
            Namen.Add(m.Name)
        Next
        For Each n In {"mnuDatei", "mnuBearbeiten", "mnuAuswertung", "mnuBooks", "mnuPresentation", "mnuOptionen"}
            Assert.Contains(n, Namen)
        Next
        Assert.Same(f.mnuDesTyp.OwnerItem, f.mnuBearbeiten)
    End Sub

    ' Every form reads its icon and images from its resources while it is built.
    <Fact>
    Sub JedesFensterFindetSeineRessourcen()
        For Each t In GetType(ScenarioWizard4.frmMain).Assembly.GetTypes().Where(Function(x) GetType(Form).IsAssignableFrom(x))
            ' Activator needs a parameterless constructor; Using disposes each built form so none
            ' stays open.
            Using f = CType(Activator.CreateInstance(t), Form)
                Assert.NotNull(f.Icon)
            End Using
        Next
    End Sub
End Class
