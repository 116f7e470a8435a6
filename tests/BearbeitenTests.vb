' Editing the matrix, the descriptors and the presets, and the ensemble dissent.
Partial Public Class MenueTests
    ' Closing the matrix editor with an edit not applied: the question says it will be lost, and
    ' Yes closes without it.
    <Fact>
    Sub MatrixeditorSchliessenVerwirftDieAenderung()
        Dim Vorher = Variable.CIM(1, 1, 2, 1)
        Klicke("mnuCiBearbeiten")
        Fenster.frmEdit.grdEdit.CurrentCell = Fenster.frmEdit.grdEdit(5, 3)
        Fenster.frmEdit.cmdAuf.PerformClick()
        Fenster.frmEdit.Close()
        Assert.Equal(4, Variable.JaNein)
        Assert.Contains("verloren", Fenster.frmJaNein.lblText.Text)
        Fenster.frmJaNein.cmdJa.PerformClick()
        Assert.False(Fenster.frmEdit.Visible)
        Assert.Equal(Vorher, Variable.CIM(1, 1, 2, 1))
    End Sub

    ' The dissent of the two members is shown in the sector editor under its name.
    <Theory>
    <InlineData("mnuEnsDisStdDev", 1)>
    <InlineData("mnuEnsDisSigns", 0)>
    Sub EnsembleDissensImSektoreditor(Punkt As String, Wachstum_stabil As Integer)
        Variable.EnsFilePath = IO.Path.GetDirectoryName(Beispiel("beispiel.scw"))
        f.mnuEnsLaden.PerformClick()
        Fenster.frmEnsLad.cmdAlle.PerformClick()
        Fenster.frmEnsLad.cmdOK.PerformClick()
        Klicke(Punkt)
        Assert.EndsWith(Variable.X_Ensemble_Dissens & " - " & Menuepunkt(Punkt).Text, Fenster.frmCIM.Text)
        Fenster.frmCIM.cboRow.SelectedIndex = 0
        Fenster.frmCIM.cboCol.SelectedIndex = 1
        Assert.Equal(Wachstum_stabil, CInt(Fenster.frmCIM.grdData(0, 0).Value))
    End Sub

    ' Closing the presets after choosing a state goes on, and the next evaluation lists all.
    <Fact>
    Sub ZustandsvorgabeSchliessen()
        Klicke("mnuZusBest")
        Dim Gitter = Fenster.frmZusbest.grdZus
        Gitter.CurrentCell = Gitter(1, 1)
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Gitter, {New DataGridViewCellEventArgs(1, 1)})
        Assert.Equal(1, Variable.ZWahl(1))
        Fenster.frmZusbest.Close()
        f.mnuCiStatAtt.PerformClick()
        Assert.Equal(2, Variable.SznZahl)
    End Sub

    ' A descriptor inserted in a new project takes its name and first state as typed.
    <Fact>
    Sub NeuerDeskriptorWirdEingetippt()
        f.mnuNeu.PerformClick()
        Fenster.frmJaNein.cmdJa.PerformClick()
        Klicke("mnuDzlBearbeiten")
        Dim Gitter = Fenster.frmDzlEdit.grdDzl
        Gitter.CurrentCell = Gitter(0, 3)
        Fenster.frmDzlEdit.cmdNeu.PerformClick()
        For Each Zelle In {Gitter(0, 3), Gitter(1, 3)}
            Gitter.CurrentCell = Zelle
            Assert.True(Gitter.BeginEdit(True))
            Gitter.EditingControl.Text = "Neu" & Zelle.ColumnIndex
            Gitter.EndEdit()
        Next
        Fenster.frmDzlEdit.cmdEnde.PerformClick()
        Assert.Equal({"Neu0", "Neu1"}, {Variable.DesName(3), Variable.ZusName(3, 1)})
    End Sub

    ' In sign mode, plus on a typed "--" gives "-".
    <Fact>
    Sub PlusNachGetipptemMinus()
        Variable.NumberFlag = 1
        Try
            Klicke("mnuCISector")
            Dim Gitter = Fenster.frmCIM.grdData
            Gitter.CurrentCell = Gitter(0, 0)
            Gitter.CurrentCell.Value = "--"
            Fenster.frmCIM.cmdPlus.PerformClick()
            Assert.Equal(-1, Variable.CIM(Fenster.frmCIM.ZRow, 1, Fenster.frmCIM.ZCol, 1))
        Finally
            Variable.NumberFlag = 0
        End Try
    End Sub

    ' A state cut from the descriptor editor takes its colour along; the next keeps its own.
    <Fact>
    Sub ZustandLoeschenNimmtSeineFarbeMit()
        Klicke("mnuDzlBearbeiten")
        Fenster.frmJaNein.cmdJa.PerformClick()
        Dim Gitter = Fenster.frmDzlEdit.grdDzl
        Gitter.CurrentCell = Gitter(1, 1)
        Antworte()
        Fenster.frmDzlEdit.cmdCut.PerformClick()
        Assert.Equal({"FFFFFF", "FFC0C0"}, {Variable.ZusColor(1, 1), Variable.ZusColor(1, 2)})
    End Sub
End Class
