''' <summary>
''' Options dialog that shows the shared global settings when it loads and writes them back when OK
''' is clicked: diagonal, cycles, weighting, consistency, succession, eigenvalue solver and Monte
''' Carlo count. The constructor makes it an MDI child of frmMain. Load fills captions from the X_
''' text globals, then sets controls from the globals. The CheckedChanged handlers lock some
''' combinations: succession 5 turns off cycles, and cycles force weighting 3. cmdOK_Click copies
''' the controls back, clears diagonal CIM entries when the diagonal is off, and closes the form.
''' </summary>
Friend Class frmOptAus
    Inherits System.Windows.Forms.Form

#Region "Methoden"

    <System.Diagnostics.DebuggerNonUserCode()>
    Sub New()

        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Neues Formular immer anzeigen
        Me.MdiParent = frmMain
        Call frmMain.Show()

    End Sub

    Private Sub Option1_Click()

    End Sub

    Private Sub frmOptAus_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The width ends at frmSuk's right edge plus a margin equal to frmKons.Left.
        Me.Width = Me.frmSuk.Left + Me.frmSuk.Width + Me.frmKons.Left
        ' This height is provisional, because the Top centering below reads Me.Height; the last
        ' line of Load replaces it.
        Me.Height = Me.cmdOK.Top + Me.cmdOK.Height + 80

        Me.Text = X_frmOptAus
        Me.lblDiagonale.Text = X_frmOptAus_lblDiagonale
        Me.chkZyklen.Text = X_frmOptAus_Zyklen
        Me.frmKons.Text = X_frmOptAus_frmKons
        Me.frmSuk.Text = X_frmOptAus_Suk
        Me.frmLoesung.Text = X_frmOptAus_frmLoes
        Me.grpWeights.Text = X_frmOptAus_Gewicht
        Me.optWeight1.Text = X_frmOptAus_Gewicht_a
        Me.optWeight2.Text = X_frmOptAus_Gewicht_b
        Me.optWeight3.Text = X_frmOptAus_Gewicht_c
        Me.grpDiagonal.Text = X_frmOptAus_lblDiagonale

        Me.opt1.Text = X_frmOptAus_opt1
        Me.opt2.Text = X_frmOptAus_opt2
        Me.opt3.Text = X_frmOptAus_opt3
        Me.opt4.Text = X_frmOptAus_opt4
        Me.opt5.Text = X_frmOptAus_opt5

        Me.optSuk1.Text = X_frmOptAus_Suk1
        Me.optSuk2.Text = X_frmOptAus_Suk2
        Me.optSuk3.Text = X_frmOptAus_Suk3
        Me.optSuk4.Text = X_frmOptAus_Suk4
        Me.optSuk5.Text = X_frmOptAus_Suk5

        ' Setting chkZyklen.Checked fires chkZyklen_CheckedChanged, which can force the weighting
        ' buttons; the Select Case below then reapplies OptWeight.
        Me.chkDiagonale.Checked = (Diag <> 0)
        Me.chkZyklen.Checked = CycleFlag

        ' These three are cleared so that the KonFlag/Imax logic below checks exactly one of them.
        opt1.Checked = False
        opt2.Checked = False
        opt3.Checked = False

        'Optionen für Gewichtsberechnung
        Select Case OptWeight
            Case 1
                Me.optWeight1.Checked = True
            Case 2
                Me.optWeight2.Checked = True
            Case 3
                Me.optWeight3.Checked = True
        End Select

        'Optionen für Konsistenz
        If KonFlag = True Then opt2.Checked = True
        ' With KonFlag False, Imax decides: 0 selects opt1 and any other value selects opt3; for
        ' example, Imax = 5 shows " 5", since Str adds a leading space.
        If KonFlag = False Then
            'Die textbox wird nur mit einem Wert versorgt, wenn keine anderen Optionen gesetzt sind.
            Me.txtIK.Text = Str(Imax)
            If Imax = 0 Then
                Me.opt1.Checked = True
            Else
                Me.opt3.Checked = True
            End If
        End If

        'Optionen für Sukzession
        If OptSuk = 1 Then
            optSuk1.Checked = True
        Else
            optSuk1.Checked = False
        End If
        If OptSuk = 2 Then
            optSuk2.Checked = True
        Else
            optSuk2.Checked = False
        End If
        If OptSuk = 3 Then
            optSuk3.Checked = True
        Else
            optSuk3.Checked = False
        End If
        If OptSuk = 4 Then
            optSuk4.Checked = True
        Else
            optSuk4.Checked = False
        End If
        If OptSuk = 5 Then
            optSuk5.Checked = True
        Else
            optSuk5.Checked = False
        End If

        ' Succession 5 excludes cycles, and the global CycleFlag is cleared here already, before
        ' OK is pressed.
        If OptSuk = 5 Then
            CycleFlag = False
            chkZyklen.Checked = False
            chkZyklen.Enabled = False
        End If


        'Optionen für Eigenwerte
        If Solver Then
            Me.opt4.Checked = True
        Else
            Me.opt5.Checked = True
        End If

        Me.txtMC.Text = Format(N_MonteCarlo, "")

        'Bildschirm zentrieren
        Me.Top = ((frmMain.Height - Me.Height) / 2) - 50
        Me.Left = (frmMain.Width - Me.Width) / 2
        Me.Height = cmdOK.Top + cmdOK.Height + (2 * System.Windows.Forms.SystemInformation.CaptionHeight)

    End Sub


    Private Sub cmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        If Me.chkDiagonale.Checked Then Diag = 1 Else Diag = 0
        If Me.chkZyklen.Checked Then CycleFlag = True Else CycleFlag = False

        ' Weighting 1 does not keep OptSort3, so it is switched to OptSort1.
        If Me.optWeight1.Checked Then
            If OptSort3 Then
                OptSort1 = True
                OptSort3 = False
            End If
        End If

        ' With the diagonal off, each descriptor's own block is zeroed; for example, ZusZahl(1) =
        ' 3 clears all 9 CIM(1, j, 1, k) entries.
        If Diag = 0 Then
            Dim i, j, k As Integer
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i)
                    For k = 1 To ZusZahl(i)
                        CIM(i, j, i, k) = 0
                    Next
                Next
            Next
        End If

        If optWeight1.Checked Then OptWeight = 1
        If optWeight2.Checked Then OptWeight = 2
        If optWeight3.Checked Then OptWeight = 3

        ' In a single-line If, every statement after the colon is also conditional, so Imax
        ' changes only for the checked button.
        If opt1.Checked Then KonFlag = False : Imax = 0
        If opt2.Checked Then KonFlag = True : Imax = 0
        ' Val returns 0 for non-numeric text, which makes the result equal to opt1's Imax.
        If opt3.Checked Then KonFlag = False : Imax = Val(Me.txtIK.Text)

        If optSuk1.Checked Then OptSuk = 1
        If optSuk2.Checked Then OptSuk = 2
        If optSuk3.Checked Then OptSuk = 3
        If optSuk4.Checked Then OptSuk = 4
        ' Randomize reseeds the Rnd generator from the system timer.
        If optSuk5.Checked Then OptSuk = 5 : Randomize()

        Solver = Me.opt4.Checked
        If Solver = False Then Randomize()
        ' Text of 10 or more characters is ignored and keeps the old count; shorter text is parsed
        ' and raised to at least 1, so empty or "0" becomes 1.
        If (Len(Me.txtMC.Text) < 10) Then
            N_MonteCarlo = CLng(Val((txtMC.Text)))
            If N_MonteCarlo < 1 Then N_MonteCarlo = 1
        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' This mirrors the Load rule: succession 5 clears and locks the cycles box.
    ''' </summary>
    Private Sub optSuk5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSuk5.CheckedChanged
        If optSuk5.Checked Then
            chkZyklen.Checked = False
            chkZyklen.Enabled = False
        Else
            chkZyklen.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checking cycles forces weighting 3 and locks all three buttons; unchecking resets to
    ''' weighting 1, discarding the earlier choice.
    ''' </summary>
    Private Sub chkZyklen_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkZyklen.CheckedChanged
        If chkZyklen.Checked Then
            optWeight3.Checked = True
            optWeight1.Enabled = False
            optWeight2.Enabled = False
            optWeight3.Enabled = False
        Else
            optWeight1.Checked = True
            optWeight1.Enabled = True
            optWeight2.Enabled = True
            optWeight3.Enabled = True
        End If
    End Sub
#End Region


End Class
