''' <summary>
''' Each filter option first restores all scenarios from SznList0 and the other copies ending in 0,
''' then filters, so filters never stack on an earlier reduced set.
''' </summary>
Public Class frmConSelMan

    ''' <summary>
    ''' Closing always leaves the original scenario set and a disabled selection manager behind,
    ''' whichever option was active.
    ''' </summary>
    Private Sub frmConSelMan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer

        ' Szenarien auf Ausgangswerte vor der Selection Manager Anwendung zurücksetzen

        ' Selection Manager deaktivieren, damit frmZusbest beim Aufrufen nicht mit einer neuen Textbox erscheint
        SelectManag = False

        ' Szenarienzahl auf Originalwert zurücksetzen
        SznZahl = SznZahl0

        ' Dimensionen auf Originalwerte zurücksetzen
        ReDim SznList(SznZahl), gList(SznZahl), KO(SznZahl), NIK(SznZahl), W(SznZahl), SznTitel(SznZahl)

        ' Einträge auf Originalwerte zurücksetzen
        For i = 1 To SznZahl
            ' The ReDim above discarded all contents, so every entry from 1 to SznZahl must be
            ' copied back here; index 0 keeps its default value.
            SznList(i) = SznList0(i)
            gList(i) = gList0(i)
            KO(i) = KO0(i)
            NIK(i) = NIK0(i)
            W(i) = W0(i)
            SznTitel(i) = SznTitel0(i)
        Next i

        ' Beim Aufruf nach MyOrderSc oder MyOrderScWo prüfen, ob Filter abschaltet werden muss
        ' Im Filtercontext 2 (Karte Zusammenfassung) keine Auswirkungen (T = False)
        ' Im Filtercontext 1 (alle anderen Karten) das Fenster wieder in den Ausgangszustand versetzen
        If frmZusbest.Visible = True And FilterContext = 2 Then ExecFilter()

        ' Szenarien überprüfen und eventuell Selection Manager anwenden und Protokollfenster wieder erscheinen lassen
        ' => Beim Anklicken des Protokollfensters wird der SelectionManager überprüft
        Protokoll_Fenster()

        ' Statistische Ausgaben wieder aktivieren
        frmMain.mnuCiStatAtt.Enabled = True
        ' Re-enables what Load disabled; both controls stay off while this window is open.
        frmMain.ToolStripButton6.Enabled = True

    End Sub


    Private Sub frmConSelMan_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = frmMain.mnuConSelMan.Text

        optSelMan.Text = X_frmConSelMan_On
        optDiversity.Text = X_frmConSelMan_Div
        optNumber.Text = X_frmConSelMan_Num
        optResiduum.Text = X_frmConSelMan_Res

        lblNumber.Text = X_frmConSelMan_NumTxt
        lblDiversity.Text = X_frmConSelMan_DivTxt

        cmdDist.Text = X_Dist_7

        ' Places this window 30 pixels inside the main window's right edge, e.g. main width 1200
        ' and own width 460 give Left = 710.
        Me.Left = frmMain.Width - Me.Width - 30
        Me.Top = 100

        Dim linksFrei As Integer

        ' A value below frmSAusgabe.Left means the output window's right edge reaches past
        ' Me.Left.
        linksFrei = Me.Left - frmSAusgabe.Width

        ' Falls das Ausgabefenster zu breit ist, wird es soweit nach links verschoben wie nötig
        If linksFrei < frmSAusgabe.Left Then
            ' Moves its right edge onto this window's left edge, but never left of x = 20; e.g.
            ' Left 720 and width 500 give 220, width 800 gives 20 and it still overlaps.
            frmSAusgabe.Left = Math.Max(20, Me.Left - frmSAusgabe.Width)
        End If

        ' Opens with the selection manager off. Setting Checked in code does not raise Click, so
        ' no scenario reset runs here.
        SelectManag = False
        optSelMan.Checked = True
        optNumber.Checked = False
        optDiversity.Checked = False
        optResiduum.Checked = False

        ' Statistische Ausgaben deaktivieren
        frmMain.mnuCiStatAtt.Enabled = False
        frmMain.ToolStripButton6.Enabled = False

    End Sub

    Private Sub txtDiversity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDiversity.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Keeps the Enter key from reaching the single-line text box.
            e.SuppressKeyPress = True
            SelectionManager()
        End If
    End Sub

    Private Sub txtDiversity_TextChanged(sender As Object, e As EventArgs) Handles txtDiversity.TextChanged

        ' Val reads only the leading number: "" gives 0, "12abc" gives 12, "2,5" gives 2, because
        ' only a period counts as decimal separator.
        SelManDiv = Val(txtDiversity.Text)

    End Sub

    Private Sub txtNumber_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumber.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SelectionManager()
        End If
    End Sub

    Private Sub txtNumber_TextChanged(sender As Object, e As EventArgs) Handles txtNumber.TextChanged

        SelManNum = Val(txtNumber.Text)

    End Sub

    ''' <summary>
    ''' frmMain must be an MDI container, otherwise assigning MdiParent throws.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Selection Manager soll im Vordergrund und nicht auf den Sensitivitätsgrafiken angezeigt werden
        Me.MdiParent = frmMain
        frmMain.Show()

    End Sub

    Private Sub optNumber_Click(sender As Object, e As EventArgs) Handles optNumber.Click

        ' Falls das Tableau auf dem Bildschirm ist, Fenster schließen
        If frmTableau.Visible = True Then
            frmTableau.Close()
        End If

        ' Falls die Grafik auf dem Bildschirm ist, Fenster schließen
        If frmGrafik.Visible = True Then
            frmGrafik.Close()
        End If

        ' Den Auswahlmanager vorbereiten
        ' Szenarien auf Ausgangswerte vor der Selection Manager Anwendung zurücksetzen

        ' Szenarienzahl auf den Originalwert zurücksetzen
        SznZahl = SznZahl0

        ' Treppenstufen auf die Originalwerte zurücksetzen
        Dim i As Integer
        ' Copies back without ReDim, so the arrays must still hold at least SznZahl0 + 1 entries.
        For i = 1 To SznZahl
            SznList(i) = SznList0(i)
            gList(i) = gList0(i)
            KO(i) = KO0(i)
            NIK(i) = NIK0(i)
            W(i) = W0(i)
            SznTitel(i) = SznTitel0(i)
        Next i

        optSelManNum = True
        optSelManDiv = False
        optSelManRes = False
        SelectManag = True

        ' An empty or non-numeric box gives 0.
        SelManNum = Val(txtNumber.Text)

        ' Falls Szenarien zu nahe beieinander liegen, werden Szenarien aussortiert und die verbleibenden neu durchnummeriert
        ' Die Namen und damit die unterschiedlichen Datensätze bleiben erhalten
        SelectionManager()


    End Sub

    Private Sub optDiversity_Click(sender As Object, e As EventArgs) Handles optDiversity.Click

        ' Falls das Tableau auf dem Bildschirm ist, Fenster schließen
        If frmTableau.Visible = True Then
            frmTableau.Close()
        End If

        ' Falls die Grafik auf dem Bildschirm ist, Fenster schließen
        If frmGrafik.Visible = True Then
            frmGrafik.Close()
        End If

        ' Den Auswahlmanager vorbereiten
        ' Szenarien auf Ausgangswerte vor der Selection Manager Anwendung zurücksetzen

        ' Szenarienzahl auf den Originalwert zurücksetzen
        SznZahl = SznZahl0

        ' Treppenstufen auf die Originalwerte zurücksetzen
        Dim i As Integer
        ' Copies back without ReDim, so the arrays must still hold at least SznZahl0 + 1 entries.
        For i = 1 To SznZahl
            SznList(i) = SznList0(i)
            gList(i) = gList0(i)
            KO(i) = KO0(i)
            NIK(i) = NIK0(i)
            W(i) = W0(i)
            SznTitel(i) = SznTitel0(i)
        Next i

        optSelManNum = False
        optSelManDiv = True
        optSelManRes = False
        SelectManag = True

        SelManDiv = Val(txtDiversity.Text)

        ' Falls Szenarien zu nahe beieinander liegen, werden Szenarien aussortiert und die verbleibenden neu durchnummeriert
        ' Die Namen und damit die unterschiedlichen Datensätze bleiben erhalten
        SelectionManager()

    End Sub

    Private Sub optSelMan_Click(sender As Object, e As EventArgs) Handles optSelMan.Click

        Dim i As Integer

        ' Falls das Tableau auf dem Bildschirm ist, Fenster schließen
        If frmTableau.Visible = True Then
            frmTableau.Close()
        End If

        ' Selection Manager deaktivieren, damit frmZusbest beim Aufrufen keine neue Textbox erschaffen soll
        optSelManNum = False
        optSelManDiv = False
        ' Cleared before Protokoll_Fenster runs, which checks the selection manager again.
        SelectManag = False

        ' Szenarienzahl auf den Originalwert zurücksetzen
        SznZahl = SznZahl0

        ' Alle Treppenstufen auf die Originalwerte zurücksetzen
        For i = 1 To SznZahl
            SznList(i) = SznList0(i)
            gList(i) = gList0(i)
            KO(i) = KO0(i)
            NIK(i) = NIK0(i)
            W(i) = W0(i)
            SznTitel(i) = SznTitel0(i)
        Next i

        ' Beim Aufruf nach MyOrderSc oder MyOrderScWo prüfen, ob Filter abschaltet werden muss
        ' Im Filtercontext 2 (Karte Zusammenfassung) keine Auswirkungen (T = False)
        ' Im Filtercontext 1 (alle anderen Karten) das Fenster wieder in den Ausgangszustand versetzen
        If frmZusbest.Visible = True And FilterContext = 2 Then ExecFilter()

        ' Szenarien überprüfen und eventuell Selection Manager anwenden und Protokollfenster wieder erscheinen lassen
        ' Wenn auf das Fenster geklickt wird, erfolgt eine Überprüfung des Selection Managers
        Protokoll_Fenster()

    End Sub

    ''' <summary>
    ''' Runs on CheckedChanged, not Click; it returns at once when the option is being unchecked.
    ''' </summary>
    Private Sub optResiduum_CheckedChanged(sender As Object, e As EventArgs) Handles optResiduum.CheckedChanged

        If Not optResiduum.Checked Then Exit Sub

        ' Falls das Tableau auf dem Bildschirm ist, Fenster schließen
        If frmTableau.Visible = True Then
            frmTableau.Close()
        End If

        ' Falls die Grafik auf dem Bildschirm ist, Fenster schließen
        If frmGrafik.Visible = True Then
            frmGrafik.Close()
        End If

        ' Den Auswahlmanager vorbereiten
        ' Szenarien auf Ausgangswerte vor der Selection Manager Anwendung zurücksetzen

        ' Szenarienzahl auf den Originalwert zurücksetzen
        SznZahl = SznZahl0

        ' Treppenstufen auf die Originalwerte zurücksetzen
        Dim i As Integer
        For i = 1 To SznZahl
            SznList(i) = SznList0(i)
            gList(i) = gList0(i)
            KO(i) = KO0(i)
            NIK(i) = NIK0(i)
            W(i) = W0(i)
            SznTitel(i) = SznTitel0(i)
        Next i

        optSelManNum = False
        optSelManDiv = False
        optSelManRes = True
        SelectManag = True

        ' Falls Szenarien zu nahe beieinander liegen, werden Szenarien aussortiert und die verbleibenden neu durchnummeriert
        ' Die Namen und damit die unterschiedlichen Datensätze bleiben erhalten
        SelectionManager()

    End Sub

    Private Sub cmdDist_Click(sender As Object, e As EventArgs) Handles cmdDist.Click
        ' Analyse der Distanzen der Szenarien
        ' 1. Frage: Welches Szenario weist die kleinste Entfernung zu einem Datensatz unmittelbar darüber auf ?

        If SznZahl < 2 Then
            MsgBox(X_Dist_1)
            Exit Sub
        End If
        ' Dist Kommentar anzeigen
        frmKomment.Show()
        frmKomment.Text = X_Dist_2
        ScenDist()
    End Sub

End Class
