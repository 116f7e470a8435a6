Partial Module Auswertung

    '****************************************************************************************************
    'Subroutine to execute filter
    '****************************************************************************************************

    Public Sub Exec_Filter()

        Dim HList As String
        Dim h, i, j, jx As Long
        Dim Wahr As Boolean

        'Sort scenario list according to the sum of all settings

        Do
            Wahr = True
            ' Bubble sort descending by W, repeated until a pass makes no swap; strict < keeps
            ' equal sums in their order. All six arrays are swapped together so each index keeps
            ' describing one scenario.
            For h = 1 To SznZahl - 1
                If W(h) < W(h + 1) Then
                    HList = SznList(h)
                    SznList(h) = SznList(h + 1)
                    SznList(h + 1) = HList
                    HList = SznTitel(h)
                    SznTitel(h) = SznTitel(h + 1)
                    SznTitel(h + 1) = HList
                    j = gList(h)
                    gList(h) = gList(h + 1)
                    gList(h + 1) = j
                    j = W(h)
                    W(h) = W(h + 1)
                    W(h + 1) = j
                    j = KO(h)
                    KO(h) = KO(h + 1)
                    KO(h + 1) = j
                    j = NIK(h)
                    NIK(h) = NIK(h + 1)
                    NIK(h + 1) = j
                    Wahr = False
                End If
            Next
        Loop Until Wahr

        'Look for first scenario with too small a sum (now at the end of the list)

        j = 0
        ' After the descending sort, the last index with W >= WTmin equals the number of passing
        ' scenarios; if none pass, the count is 0.
        For h = 1 To SznZahl
            If W(h) >= WTmin Then j = h
        Next
        SznZahl = j

        'With filter: choose consistence scenario list

        frmSAusgabe.txtAusgabe.Text = ""
        frmSAusgabe.Text = X_frmWAusgabe

        'Set maximum sum of inconsistencies over all descriptors

        PunktSumme = 0
        For h = 1 To DesZahl
            For i = 1 To ZusZahl(h)
                For j = 1 To DesZahl
                    For jx = 1 To ZusZahl(j)
                        ' Sum of absolute values over every cell, self-impacts included.
                        PunktSumme = PunktSumme + Math.Abs(CIM(h, i, j, jx))
                    Next
                Next
            Next
        Next

        'Print out results

        FilterFlag = True
        Protokoll_Fenster()
        ' With an empty list, the output window is closed and the message names the current Imax.
        If SznZahl = 0 Then
            frmSAusgabe.Close()
            MsgBox(X_frmSAusgabe_Proto13a & Str(Imax) + X_frmSAusgabe_Proto13b)
        Else
        End If


    End Sub

    '**************************************************************************************************
    'Write new settings into control matrix, either by filter or sukzession
    '**************************************************************************************************

    Public Sub Sukzession()
        Dim BestDes As Integer
        Dim Zwi As Integer
        Dim k As Integer
        Dim i As Integer
        Dim MaxZus As Integer
        Dim MaxS As Integer
        Dim MostSuk As Integer
        ' Sized for at most 199 descriptors and 10 states per descriptor.
        Dim Punkt(199, 10) As Integer
        Dim Alles(199) As Integer
        Dim AllZiel As Boolean

        'Identify current inconsistency of all settings

        For k = 1 To DesZahl
            For MaxZus = 1 To ZusZahl(k)
                Punkt(k, MaxZus) = 0
                For i = 1 To DesZahl
                    ' Punkt(k, z) sums the impacts of the current state of every descriptor,
                    ' itself included, on state z of descriptor k. All modes below read these
                    ' values as computed here from the old Suk, so descriptors changed in the same
                    ' call do not see each other's changes.
                    Punkt(k, MaxZus) = Punkt(k, MaxZus) + CIM(i, Suk(i), k, MaxZus)
                Next
            Next
        Next

        If OptSuk = 1 Then

            'Auto: check all
            'Auto start: maximum inconsistency by Suk = Ziel

            For k = 1 To DesZahl
                MaxS = Punkt(k, Suk(k))
                MaxZus = Suk(k)

                'Look if there is another setting with higher inconsistency

                If Not KonFlag Or MaxS < 0 Then
                    For i = 1 To ZusZahl(k)
                        If Punkt(k, i) > MaxS Then
                            MaxS = Punkt(k, i)
                            MaxZus = i

                        End If
                    Next
                End If

                'Newly set to ziel if difference to max less than Imax, otherwise set new
                'new if condition fullfilled (Ziel = 0 or new = ziel or force flag not set)

                If Not MaxS > Punkt(k, Suk(k)) + Imax Then MaxZus = Suk(k)
                ' A forced target (ForceFlag with nonzero ZWahl) overrides the search result.
                If ZWahl(k) = 0 Or (Not ForceFlag) Then
                    Suk(k) = MaxZus
                Else
                    Suk(k) = ZWahl(k)
                End If

            Next

        ElseIf OptSuk = 2 Then

            'Orth: one best step
            'Orth start: maximum inconsistency by Suk = Ziel for all k

            MostSuk = 0
            AllZiel = True
            For k = 1 To DesZahl

                'Normal k treatment: increasing of inconsistency possible, Ziel set if force flag
                'not set but new, too.
                'Check for better value than in the actual setting and store, if the current optimum

                If ZWahl(k) = 0 Or (Not ForceFlag) Then

                    MaxS = Punkt(k, Suk(k))
                    For i = 1 To ZusZahl(k)
                        ' MostSuk starts at 0, so only positive gains count, and only the single
                        ' largest gain over all free descriptors is kept.
                        If Punkt(k, i) - MaxS > MostSuk Then
                            MostSuk = Punkt(k, i) - MaxS
                            BestDes = k
                            MaxZus = i
                        End If
                    Next

                Else

                    'Ziel set has to be reached with this k, set k to not ready and take Ziel

                    If Suk(k) <> ZWahl(k) Then
                        AllZiel = False
                        ' Only one forced descriptor is set per call, the highest-indexed one not
                        ' yet at its target. While any is pending, no improvement step is made.
                        Zwi = k
                    End If
                End If
            Next

            'Change descriptor/compositum with highest possible inconsistency reduction, if Imax would
            'allow it and preliminary Ziel are not already set or more than one descriptor is
            'available

            If MostSuk > Imax And AllZiel Then

                'Exception: set to ziel if force flag set, condition fullfilled and other than
                'current setting; break down else

                If Not KonFlag Or Punkt(BestDes, Suk(BestDes)) < 0 Then Suk(BestDes) = MaxZus

            End If

            'Set to ziel all not set ziels

            If Not AllZiel Then Suk(Zwi) = ZWahl(Zwi)

        ElseIf OptSuk = 3 Then

            'Forth: one step more or less
            'Orth start: maximum inconsistency by Suk = Ziel for all k

            For k = 1 To DesZahl

                'Auto start: maximum inconsistency by Suk = Ziel

                MaxS = Punkt(k, Suk(k))
                MaxZus = Suk(k)

                'Find highest inconsistency value

                If Not KonFlag Or MaxS < 0 Then
                    For i = 1 To ZusZahl(k)
                        If Punkt(k, i) > MaxS Then
                            MaxS = Punkt(k, i)
                            MaxZus = i
                        End If
                    Next
                End If

                'Newly set to ziel if difference to max less than Imax

                If Not MaxS > Punkt(k, Suk(k)) + Imax Then MaxZus = Suk(k)

                'set if condition fullfilled (Ziel = 0 or new = ziel or force flag not set)

                If ZWahl(k) = 0 Or (Not ForceFlag) Then
                    ' Moves by at most one state index per call, so reaching MaxZus may take
                    ' several calls.
                    If MaxZus > Suk(k) Then Suk(k) = Suk(k) + 1
                    If MaxZus < Suk(k) Then Suk(k) = Suk(k) - 1
                Else
                    Suk(k) = ZWahl(k)
                End If
            Next

        ElseIf OptSuk = 4 Then

            'Fifth: go ahead as long as setting increases; break down if not

            AllZiel = True
            For k = 1 To DesZahl
                If AllZiel Then

                    'Auto start: maximum inconsistency by Suk = Ziel

                    MaxS = Punkt(k, Suk(k))
                    MaxZus = Suk(k)

                    'Find highest inconsistency value

                    If Not KonFlag Or MaxS < 0 Then
                        For i = 1 To ZusZahl(k)
                            If Punkt(k, i) > MaxS Then
                                MaxS = Punkt(k, i)
                                MaxZus = i
                            End If
                        Next
                    End If

                    'Newly set to ziel if difference to max less than Imax

                    If Not MaxS > Punkt(k, Suk(k)) + Imax Then MaxZus = Suk(k)

                    'Set to Maxzus if condition fullfilled (Ziel = 0 or new = ziel or force flag not
                    'set), otherwise break down

                    If ZWahl(k) = 0 Or (Not ForceFlag) Then
                        ' The first free descriptor that changes clears AllZiel, so descriptors
                        ' after it are left untouched in this call.
                        If MaxZus <> Suk(k) Then AllZiel = False
                        Suk(k) = MaxZus
                    Else
                        Suk(k) = ZWahl(k)
                    End If
                End If
            Next

        ElseIf OptSuk = 5 Then

            'Monte Carlo allover

            MaxS = 0
            For k = 1 To DesZahl
                AllZiel = False
                ' A descriptor qualifies when some state beats the current sum by more than Imax
                ' and the descriptor is not forced.
                For i = 1 To ZusZahl(k)

                    'Search for higher inconsistency cells than the current setting; set makel flag
                    'if Ziel is not set and condition fullfilled (Ziel = 0 oder new = ziel oder force
                    'flag not set)

                    If Punkt(k, i) > Punkt(k, Suk(k)) + Imax And (ZWahl(k) = 0 Or Not ForceFlag) Then _
                        AllZiel = True
                Next

                'Put all cells with higher inconsistency in a flag array, set makel pointer for all
                'cells that can be reduced

                If AllZiel Then
                    ' Alles lists the qualifying descriptors in slots 1..MaxS; below it is reused
                    ' for state indices.
                    MaxS = MaxS + 1
                    Alles(MaxS) = k
                End If
            Next

            'Draft one cell with higher inconsistency to work

            BestDes = Alles(Int(MaxS * Rnd() + 1))

            'Search for all cells with the same maximum inconsistency over all compositions in the
            'selected descriptor

            MostSuk = -10000
            ' MostSuk starts at -10000, so sums are assumed to stay above that.
            For i = 1 To ZusZahl(BestDes)
                If Punkt(BestDes, i) > MostSuk Then MostSuk = Punkt(BestDes, i)
            Next

            'Put all cells with maximum inconsistency in a flag array and select one of them

            MaxS = 0
            For i = 1 To ZusZahl(BestDes)
                If Punkt(BestDes, i) = MostSuk Then
                    MaxS = MaxS + 1
                    Alles(MaxS) = i
                End If
            Next

            ' Random pick among the states tied for the maximum; Int(MaxS * Rnd() + 1) lies in
            ' 1..MaxS.
            Zwi = Alles(Int(MaxS * Rnd() + 1))

            'Change the composition in the selected descriptor

            Suk(BestDes) = Zwi

        Else

            'Not yet prepared

        End If

    End Sub

    '================================================================================================
    'Multiple generic coverage profile analysis (both quantitative and qualitative analysis )
    '(runs GenCI)
    '================================================================================================

    Public Sub ProfilAna_mG()

        Dim Liste(200) As String
        Dim Szn(199) As Integer
        Dim Start(199) As Integer
        Dim Takt As Integer
        Dim Aktiv(199) As Boolean
        ' These ReDims discard the previous scenario list, so after the run SznList and gList hold
        ' the results of the last forced pass only.
        ReDim gList(10000)
        ReDim SznList(10000)
        Dim Lauf1, Lauf2, Lauf3, Lauf4, Schritt, Zus, Anzahl, ProfDes, ProfZus, ZusMax As Long
        Dim Neu As Boolean
        Dim Prozent, LogSumme, Summe As Single
        Dim Profil(DesZahl, ZusZahlM) As Single
        Dim Basis(DesZahl, ZusZahlM) As Single
        ReDim ErgDat(DesZahl, ZusZahlM, DesZahl, ZusZahlM)

        Takt = 10000
        LogSumme = 0
        For Lauf1 = 1 To DesZahl
            LogSumme = LogSumme + Math.Log(ZusZahl(Lauf1))
        Next
        ' The sum of logs equals the log of the number of state combinations, so this bounds the
        ' exhaustive count before the product below is formed.
        If Solver And LogSumme > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
        Else
            If Solver Then
                Anzahl = 1
                For Lauf1 = 1 To DesZahl
                    Anzahl = Anzahl * ZusZahl(Lauf1)
                Next
            Else
                Anzahl = N_MonteCarlo
            End If
            ' Progress gain in percent per scenario start.
            Prozent = 100 / Anzahl

            For Lauf1 = 1 To DesZahl
                Aktiv(Lauf1) = False
                For Lauf2 = 1 To DesZahl
                    For Lauf3 = 1 To ZusZahl(Lauf1)
                        For Lauf4 = 1 To ZusZahl(Lauf2)
                            If CIM(Lauf2, Lauf4, Lauf1, Lauf3) <> 0 Then Aktiv(Lauf1) = True
                        Next
                    Next
                Next
            Next

            ' ProfDes = 0 is an unforced run that fills Basis. It must come first because every
            ' later pass subtracts Basis.
            For ProfDes = 0 To DesZahl
                If ProfDes = 0 Then
                    ZusMax = 1
                Else
                    ZusMax = ZusZahl(ProfDes)
                End If
                For ProfZus = 1 To ZusMax
                    frmProgress.Show()
                    frmProgress.Text = X_frmProgress & " [" & Trim(Str(ProfDes)) & "/" & Trim(Str(ProfZus)) & "]"
                    ' Every stored scenario starts with weight 1, so gList counts how often each
                    ' fixed point was reached.
                    For Lauf1 = 1 To 10000
                        gList(Lauf1) = 1
                    Next
                    If ProfDes > 0 Then
                        ForceFlag = True
                        For Lauf1 = 1 To DesZahl
                            If Lauf1 = ProfDes Then
                                ZWahl(Lauf1) = ProfZus
                            Else
                                ZWahl(Lauf1) = 0
                            End If
                        Next
                    End If
                    SznZahl = 0
                    For Lauf2 = 1 To DesZahl
                        Start(Lauf2) = 1
                    Next
                    ' Odometer start: the first increment below turns 0 into 1, so the first
                    ' combination is all ones. After Anzahl increments every combination has been
                    ' visited once, so the last descriptor never needs to wrap.
                    Start(1) = 0
                    For Lauf1 = 1 To Anzahl
                        frmProgress.pgbAuswertung.Value = Int(Prozent * Lauf1)
                        ' DoEvents every Takt iterations keeps the progress window repainting
                        ' during long runs.
                        If Lauf1 Mod Takt = 0 Then Application.DoEvents()
                        If Solver Then
                            Start(1) = Start(1) + 1
                            For Lauf2 = 1 To DesZahl - 1
                                If Start(Lauf2) > ZusZahl(Lauf2) Then
                                    Start(Lauf2) = 1
                                    Start(Lauf2 + 1) = Start(Lauf2 + 1) + 1
                                End If
                            Next
                        Else
                            For Lauf2 = 1 To DesZahl
                                ' Rnd() lies in [0,1), giving 1..ZusZahl; the clamp covers the
                                ' upper edge.
                                Start(Lauf2) = Int(ZusZahl(Lauf2) * Rnd() + 1)
                                If Start(Lauf2) > ZusZahl(Lauf2) Then Start(Lauf2) = ZusZahl(Lauf2)
                            Next
                        End If
                        For Lauf2 = 1 To DesZahl
                            Szn(Lauf2) = Start(Lauf2)
                        Next
                        Schritt = 1
                        Liste(1) = ""
                        For Lauf2 = 1 To DesZahl
                            Liste(1) = Liste(1) & Str(Szn(Lauf2))
                        Next
                        Do
                            Schritt = Schritt + 1
                            For Lauf2 = 1 To DesZahl
                                Suk(Lauf2) = Szn(Lauf2)
                            Next
                            Sukzession()
                            For Lauf2 = 1 To DesZahl
                                Szn(Lauf2) = Suk(Lauf2)
                            Next
                            Liste(Schritt) = ""
                            For Lauf2 = 1 To DesZahl
                                Liste(Schritt) = Liste(Schritt) & Str(Szn(Lauf2))
                            Next
                            Lauf2 = Schritt - 1
                            Do While Liste(Lauf2) <> Liste(Schritt) And Lauf2 > 1
                                Lauf2 = Lauf2 - 1
                            Loop
                        Loop While Lauf2 = 1 And Schritt < 100
                        ' Schritt - Lauf2 = 1 means the last succession step reproduced the step
                        ' before, i.e. a fixed point. Cycles longer than one step, and runs that
                        ' hit the 100-step limit, are not recorded.
                        If Schritt - Lauf2 = 1 Then
                            Neu = False
                            If SznZahl = 0 Then
                                SznZahl = 1
                                SznList(SznZahl) = Liste(Lauf2)
                            Else
                                Neu = True
                                For Lauf3 = 1 To SznZahl
                                    If SznList(Lauf3) = Liste(Schritt) Then
                                        Neu = False
                                        gList(Lauf3) = gList(Lauf3) + 1
                                    End If
                                Next
                            End If
                            ' At 10000 distinct scenarios new ones are dropped, while repeats of
                            ' stored ones are still counted.
                            If SznZahl = 10000 Then Neu = False
                            If Neu Then
                                SznZahl = SznZahl + 1
                                SznList(SznZahl) = Liste(Lauf2)
                            End If
                        End If
                    Next
                    If ProfDes = 0 And SznZahl = 0 Then
                        frmProgress.Close()
                        MsgBox(X_frmSAusgabe_Proto13a & Str(Imax) & X_frmSAusgabe_Proto13b)
                        Exit Sub
                    End If
                    If ProfDes = 0 Then
                        For Lauf1 = 1 To DesZahl
                            For Lauf2 = 1 To ZusZahl(Lauf1)
                                Basis(Lauf1, Lauf2) = 0
                            Next
                        Next
                        Summe = 0
                        For Lauf3 = 1 To SznZahl
                            Summe = Summe + gList(Lauf3)
                            For Schritt = 1 To DesZahl
                                ' Each scenario string is built from Str() of every state, which
                                ' puts a space before each positive digit, so descriptor n's state
                                ' sits at character 2n. For example, states 2,1,3 give " 2 1 3",
                                ' and Mid(..., 4, 1) is "1". This only holds while every state
                                ' index is a single digit.
                                Zus = CLng(Val(Mid(SznList(Lauf3), 2 * Schritt, 1)))
                                Basis(Schritt, Zus) = Basis(Schritt, Zus) + gList(Lauf3)
                            Next
                        Next
                        For Lauf1 = 1 To DesZahl
                            For Lauf2 = 1 To ZusZahl(Lauf1)
                                ' Frequency-weighted share of each state among the distinct
                                ' scenarios found. The tiny addend keeps the division defined when
                                ' no scenario was found.
                                Basis(Lauf1, Lauf2) = Basis(Lauf1, Lauf2) / (Summe + 0.000001)
                            Next
                        Next
                    Else
                        For Lauf1 = 1 To DesZahl
                            For Lauf2 = 1 To ZusZahl(Lauf1)
                                Profil(Lauf1, Lauf2) = 0
                            Next
                        Next
                        Summe = 0
                        For Lauf3 = 1 To SznZahl
                            Summe = Summe + gList(Lauf3)
                            For Schritt = 1 To DesZahl
                                Zus = CLng(Val(Mid(SznList(Lauf3), 2 * Schritt, 1)))
                                Profil(Schritt, Zus) = Profil(Schritt, Zus) + gList(Lauf3)
                            Next
                        Next
                        For Lauf1 = 1 To DesZahl
                            For Lauf2 = 1 To ZusZahl(Lauf1)
                                ' Percentage-point shift of a state's share under the forced state
                                ' relative to the unforced baseline, rounded half up. For example,
                                ' share 0.60 against baseline 0.25 gives Int(35 + 0.5) = 35.
                                ErgDat(ProfDes, ProfZus, Lauf1, Lauf2) = Int(100 * (Profil(Lauf1, Lauf2) / (Summe + 0.000001) - Basis(Lauf1, Lauf2)) + 0.5)
                                If ErgDat(ProfDes, ProfZus, Lauf1, Lauf2) > 100 Then Stop
                            Next
                        Next
                        If SznZahl = 0 Then
                            AFlag(ProfDes, ProfZus) = False
                        Else
                            ' AFlag records whether the forced state produced any scenario.
                            AFlag(ProfDes, ProfZus) = True
                        End If
                    End If
                Next
            Next
            ' Clear the forcing so later successions run unconstrained.
            ForceFlag = False
            For Lauf1 = 1 To DesZahl
                ZWahl(Lauf1) = 0
            Next
            frmProgress.Close()
            Call GenCI(False)
            frmEdit.Show()
            If ProfilAnaType = 1 Then frmEdit.Text = X_ProfilQual
            If ProfilAnaType = 2 Then frmEdit.Text = X_ProfilQuan
            frmEdit.cmdAuf.Visible = False
            frmEdit.cmdAb.Visible = False
            frmEdit.cmdEnde.Visible = False
            frmEdit.cmdDruck.Visible = True
            If SznZahl = 0 Then
                If Not ProtFlag Then frmSAusgabe.Close()
                MsgBox(X_frmSAusgabe_Proto13a & Str(Imax) & X_frmSAusgabe_Proto13b)
            Else
            End If
        End If

    End Sub

    '================================================================================================
    'Multiple generic coverage correlation analysis
    '================================================================================================

    Public Sub KorrAna_mG()

        ReDim ErgDat(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
        ' ErgDat is cleared first, so with fewer than two scenarios the table is left all zero and
        ' no grid is shown.
        If SznZahl < 2 Then Exit Sub
        Dim ZusA, ZusB As Integer
        Dim k1, k2, z1, z2, Nr As Long
        Dim n00, n10, n01, n11, Korr, Nenner As Single

        For k1 = 1 To DesZahl - 1
            For k2 = k1 + 1 To DesZahl
                For z1 = 1 To ZusZahl(k1)
                    For z2 = 1 To ZusZahl(k2)
                        n00 = 0
                        n10 = 0
                        n01 = 0
                        n11 = 0
                        For Nr = 1 To SznZahl
                            ZusA = CInt(Val(Mid(SznList(Nr), 2 * k1, 1)))
                            ZusB = CInt(Val(Mid(SznList(Nr), 2 * k2, 1)))
                            If ZusA <> z1 And ZusB <> z2 Then n00 = n00 + gList(Nr)
                            If ZusA = z1 And ZusB <> z2 Then n10 = n10 + gList(Nr)
                            If ZusA <> z1 And ZusB = z2 Then n01 = n01 + gList(Nr)
                            If ZusA = z1 And ZusB = z2 Then n11 = n11 + gList(Nr)
                        Next
                        Nenner = (n00 + n10) * (n01 + n11) * (n00 + n01) * (n10 + n11)
                        ' Nenner is zero when a state occurs in all or in none of the scenarios;
                        ' the correlation is then set to 0.
                        If Nenner > 0 Then
                            ' Phi coefficient of the 2x2 table, weighted by scenario frequency.
                            ' For example, n11=30, n00=50, n10=n01=10 gives
                            ' (1500-100)/Sqrt(60*40*60*40) = 1400/2400, about 0.583.
                            Korr = (n00 * n11 - n10 * n01) / Math.Sqrt(Nenner)
                        Else
                            Korr = 0
                        End If
                        ' Fix truncates toward zero, so 0.583 becomes 58. Both mirror cells get
                        ' the same value.
                        ErgDat(k1, z1, k2, z2) = Fix(100 * Korr)
                        ErgDat(k2, z2, k1, z1) = Fix(100 * Korr)
                    Next
                Next
            Next
        Next

        ' Pairs within the same descriptor, diagonal included, are set to 0.
        For k1 = 1 To DesZahl
            For k2 = 1 To ZusZahl(k1)
                For z1 = 1 To ZusZahl(k1)
                    ErgDat(k1, k2, k1, z1) = 0
                Next
            Next
        Next

        For k1 = 1 To DesZahl
            For k2 = 1 To ZusZahl(k1)
                AFlag(k1, k2) = True
            Next
        Next

        frmProgress.Close()
        Call GenCI(False)
        frmEdit.Show()
        frmEdit.Text = frmMain.mnuKorrelationen.Text & " [%]"
        frmEdit.cmdAuf.Visible = False
        frmEdit.cmdAb.Visible = False
        frmEdit.cmdEnde.Visible = False
        frmEdit.cmdDruck.Visible = True
        frmEdit.grdEdit.ReadOnly = True

    End Sub

End Module
