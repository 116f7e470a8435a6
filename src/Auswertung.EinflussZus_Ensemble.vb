' Runs two cross-impact evaluations on the shared descriptor data: an influence score for every
' descriptor state, and an ensemble solution over several impact matrices. Both walk the scenario
' space, one state index per descriptor. They use an odometer-style counter over every combination
' or, in the ensemble case, optionally random draws, and build impact sums per descriptor state to
' judge each scenario. The influence analysis first collects the scenarios accepted under the
' unmodified matrix, then repeats the search once per state with that state's sum biased, and
' scores how far the two scenario sets lie apart. The ensemble solution counts for each scenario
' how many ensemble matrices accept it, keeps those reaching Nmin, sorts them by margin and writes
' a text report, showing frmProgress during the search.
Partial Module Auswertung

#Region "Einflussanalye"

    ''' <summary>
    ''' T sets the sign of the bias placed on the examined state; the report labels T = 1 with
    ''' mnuEinflAnaZusP and any other value with mnuEinflAnaZusM. The score for each state is the
    ''' average number of descriptors that differ between the unbiased and the biased solution sets;
    ''' it is written to EinflussCIM, printed, and copied into YWert for the chart.
    ''' </summary>
    Public Sub Einflussanalyse_Zus(ByVal T As Integer)
        Dim Abstand As Integer
        ' E is the current scenario, one state index per descriptor, advanced like an odometer
        ' with descriptor 1 as the fastest digit; E1 holds the previous scenario so that only
        ' changed descriptors need their impacts updated.
        Dim E(199) As Integer
        Dim E1(199), E2(199) As Integer
        ' ZISSumme(m, n) is the impact sum on state n of descriptor m from the states chosen in
        ' the current scenario, i.e. the sum over all descriptors N2 of CIM(N2, E(N2), m, n).
        Dim ZISSumme(,) As Integer
        ' S keeps the scenarios accepted with the unmodified sums and S2 those accepted in the
        ' current biased run; rows start at 1 and at most 999 are stored before the analysis
        ' stops.
        Dim S(1000, 199), S2(1000, 199) As Integer
        ' Indexed by descriptor and state; the second bound limits this result table to nine
        ' states per descriptor.
        Dim EinflussCIM(199, 9) As Single
        Dim SZahl, SZahl2 As Integer       'Anzahl der Szenarien
        Dim Norm As Boolean                'alle Summen nicht negativ
        Dim m, n1, N2, N3, Wert, Zaehler, Nr1, Nr2, Z2, Z As Long  'Schleifenvariable
        Dim KeineLoesung As Boolean
        Dim X As Integer   'Grenzwert für Spierdose-Konsistenz
        Dim Einfluss, Einfluss2, Ergebnis As Single
        Dim Prozent As Single
        Dim Numerisch As Single
        Dim Einfluss3(,) As Single
        Dim G(1000), H(1000) As Integer

        ' Serves as minus infinity when searching the largest competing sum, as the starting
        ' minimum for Abstand, and, multiplied by T, as the bias on the examined state.
        X = 2000000000


        'Test auf mögliche Overflow
        frmProgress.Show()      'Progress-Anzeige einblenden
        Numerisch = 0
        For m = 1 To DesZahl
            Numerisch = Numerisch + Math.Log(ZusZahl(m))
        Next
        ' The sum of logs is the log of the scenario count. 43.668 is about ln(2^63), so above
        ' it the Long product in Zaehler would overflow. The check always runs, since every
        ' scenario is enumerated.
        If Numerisch > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
            Exit Sub
        End If


        'Anzahl der logisch möglichen Szenarien ist
        Zaehler = 1   'gesamte Anzahl der Merkmalsausprägungen
        ' Number of combinations; for example ZusZahl = 3, 2, 4 gives Zaehler = 24, the loop count
        ' of each enumeration below.
        For m = 1 To DesZahl
            Zaehler = Zaehler * ZusZahl(m)
        Next
        'Anzahl der Merkmalsausprägungen
        Z2 = 0
        For m = 1 To DesZahl
            Z2 = Z2 + ZusZahl(m)
        Next
        ' Each descriptor state is one step of the progress bar, so after the last state the bar
        ' shows Int(100 / Z2 * Z2) = 100.
        Prozent = 100 / Z2

        'Normalentwicklung wird zunächst voll ausgeschöpft
        ReDim E(DesZahl), E2(ZusZahlM)
        ReDim ZISSumme(DesZahl, ZusZahlM)
        ' Starting from all ones with E(1) = 0 makes the first increment in the loop produce the
        ' scenario (1, 1, ..., 1), which is exactly the scenario the sums below are built for.
        For n1 = 1 To DesZahl
            E(n1) = 1
        Next
        E(1) = 0
        SZahl = 0
        KeineLoesung = False
        ' Initial sums for the all-ones scenario; KeineLoesung is still False, so the first loop
        ' pass uses them unchanged.
        For m = 1 To DesZahl    'Summe ermitteln
            For n1 = 1 To ZusZahl(m)
                ZISSumme(m, n1) = 0
                For N2 = 1 To DesZahl
                    ZISSumme(m, n1) = ZISSumme(m, n1) + CIM(N2, 1, m, n1)
                Next
            Next
        Next
        ' Events are pumped every 10000 scenarios to keep the progress window responsive during
        ' long enumerations.
        Z = 10000
        For m = 1 To Zaehler
            If m Mod Z = 0 Then
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Carry propagation: with ZusZahl = 2, 3 the counter runs (1,1), (2,1), (1,2), (2,2),
            ' (1,3), (2,3). The last descriptor is never reset, which works because the loop stops
            ' after exactly Zaehler steps.
            E(1) = E(1) + 1
            For n1 = 1 To DesZahl - 1
                If E(n1) > ZusZahl(n1) Then
                    E(n1) = 1
                    E(n1 + 1) = E(n1 + 1) + 1
                End If
            Next
            ' After the first pass KeineLoesung stays True; for every descriptor whose state
            ' changed, its old CIM row is removed from all sums and the new one added, so the sums
            ' match a full recomputation while the work is proportional to the changed
            ' descriptors, mostly only descriptor 1.
            If KeineLoesung Then
                For n1 = 1 To DesZahl
                    If E1(n1) <> E(n1) Then
                        For N2 = 1 To DesZahl
                            For N3 = 1 To ZusZahl(N2)
                                ZISSumme(N2, N3) = ZISSumme(N2, N3) - CIM(n1, E1(n1), N2, N3)
                                ZISSumme(N2, N3) = ZISSumme(N2, N3) + CIM(n1, E(n1), N2, N3)
                            Next
                        Next
                    End If
                Next
            End If
            ' E1 is copied after the update so that the next step compares against the scenario
            ' whose impacts are now in the sums.
            For n1 = 1 To DesZahl
                E1(n1) = E(n1)
            Next
            KeineLoesung = True
            Abstand = X
            Norm = True
            ' Abstand ends as the smallest, over all descriptors, of the chosen state's sum minus
            ' the best competing sum. Example: sums 4, 7, 1 with state 2 chosen give 7 - 4 = 3;
            ' with state 1 chosen, 4 - 7 = -3. A descriptor with one state is compared against -X
            ' and yields a margin near X. Norm turns False when any chosen sum is negative.
            For N2 = 1 To DesZahl
                Wert = 0 - X
                For N3 = 1 To ZusZahl(N2)
                    If N3 <> E(N2) Then
                        If ZISSumme(N2, N3) > Wert Then Wert = ZISSumme(N2, N3)
                    End If
                Next
                Wert = ZISSumme(N2, E(N2)) - Wert
                If Abstand > Wert Then Abstand = Wert
                If ZISSumme(N2, E(N2)) < 0 Then Norm = False
            Next

            ' And binds tighter than Or, so the test reads (not KonFlag and Abstand >= -Imax) or
            ' (KonFlag and Norm): either every margin is at least -Imax, or in KonFlag mode every
            ' chosen sum is non-negative.
            If Not KonFlag And (Abstand >= -Imax) Or KonFlag And Norm Then
                SZahl = SZahl + 1
                ' Reaching the 1000th accepted scenario ends the whole analysis with a message, so
                ' S never has more than 999 filled rows.
                If SZahl = 1000 Then
                    MsgBox(X_EinflAna_MaxSzen)
                    frmProgress.Close()
                    Exit Sub
                End If
                For n1 = 1 To DesZahl
                    S(SZahl, n1) = E(n1)
                Next
            End If
        Next

        'Einfluss: Eventualévolution bei welcher Entwicklungen verändert wurden
        Z2 = 0
        ' One biased rerun per descriptor state; Z2 numbers the states for the progress bar.
        For Nr1 = 1 To DesZahl  'Entwicklung
            For Nr2 = 1 To ZusZahl(Nr1) 'Merkmalsausprägung
                Z2 = Z2 + 1
                frmProgress.pgbAuswertung.Value = Int(Prozent * Z2)
                ' Each rerun restarts the counter at (1, ..., 1) and rebuilds the sums, since the
                ' previous run left them set for its last scenario.
                For n1 = 1 To DesZahl
                    E(n1) = 1
                Next
                E(1) = 0
                SZahl2 = 0
                KeineLoesung = False
                For m = 1 To DesZahl    'Summe ermitteln
                    For n1 = 1 To ZusZahl(m)
                        ZISSumme(m, n1) = 0
                        ' The examined state starts at T * X instead of 0, so with T = 1 its sum
                        ' is about 2,000,000,000 and it outweighs every competitor in the margin
                        ' test, while T = -1 puts it far below them. The incremental updates only
                        ' add and remove CIM rows, so the bias stays in the sum for the whole run.
                        If m = Nr1 And n1 = Nr2 Then ZISSumme(m, n1) = T * X
                        For N2 = 1 To DesZahl
                            ZISSumme(m, n1) = ZISSumme(m, n1) + CIM(N2, 1, m, n1)
                        Next
                    Next
                Next
                For m = 1 To Zaehler
                    If m Mod Z = 0 Then
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    E(1) = E(1) + 1
                    For n1 = 1 To DesZahl - 1
                        If E(n1) > ZusZahl(n1) Then
                            E(n1) = 1
                            E(n1 + 1) = E(n1 + 1) + 1
                        End If
                    Next
                    If KeineLoesung Then
                        For n1 = 1 To DesZahl
                            If E1(n1) <> E(n1) Then
                                For N2 = 1 To DesZahl
                                    For N3 = 1 To ZusZahl(N2)
                                        ZISSumme(N2, N3) = ZISSumme(N2, N3) - CIM(n1, E1(n1), N2, N3)
                                        ZISSumme(N2, N3) = ZISSumme(N2, N3) + CIM(n1, E(n1), N2, N3)
                                    Next
                                Next
                            End If
                        Next
                    End If
                    For n1 = 1 To DesZahl
                        E1(n1) = E(n1)
                    Next
                    KeineLoesung = True
                    Abstand = X
                    Norm = True
                    For N2 = 1 To DesZahl
                        Wert = 0 - X
                        For N3 = 1 To ZusZahl(N2)
                            If N3 <> E(N2) Then
                                If ZISSumme(N2, N3) > Wert Then Wert = ZISSumme(N2, N3)
                            End If
                        Next
                        Wert = ZISSumme(N2, E(N2)) - Wert
                        If Abstand > Wert Then Abstand = Wert
                        If ZISSumme(N2, E(N2)) < 0 Then Norm = False
                    Next
                    If Not KonFlag And (Abstand >= -Imax) Or KonFlag And Norm Then
                        SZahl2 = SZahl2 + 1
                        ' The cap applies to each rerun as well; hitting it ends the procedure
                        ' before any score is printed.
                        If SZahl2 = 1000 Then
                            MsgBox(X_EinflAna_MaxSzen)
                            frmProgress.Close()
                            Exit Sub
                        End If
                        For n1 = 1 To DesZahl
                            S2(SZahl2, n1) = E(n1)
                        Next
                    End If
                Next
                ReDim Einfluss3(SZahl, SZahl2)
                ' Einfluss3 is sized to the two counts of this rerun. If either set is empty
                ' nothing can be matched, so the state gets the maximum score DesZahl and the jump
                ' to ende moves on to the next state.
                If SZahl = 0 Or SZahl2 = 0 Then
                    EinflussCIM(Nr1, Nr2) = DesZahl
                    GoTo ende
                End If
                ' Einfluss3(m, n) counts the descriptors on which original scenario m and biased
                ' scenario n agree; the value written on the last N2 pass is the full count.
                For m = 1 To SZahl
                    For n1 = 1 To SZahl2
                        Abstand = 0
                        For N2 = 1 To DesZahl
                            If S(m, N2) = S2(n1, N2) Then Abstand = Abstand + 1
                            Einfluss3(m, n1) = Abstand
                        Next
                    Next
                Next
                ' G(m) is the best agreement any biased scenario reaches with original scenario m;
                ' Einfluss is its average over the original set.
                For m = 1 To SZahl
                    N2 = 0
                    For n1 = 1 To SZahl2
                        If Einfluss3(m, n1) > N2 Then N2 = Einfluss3(m, n1)
                        G(m) = N2
                    Next
                Next
                Einfluss = 0
                For m = 1 To SZahl
                    Einfluss = Einfluss + G(m)
                Next
                Einfluss = Einfluss / SZahl
                ' H works in the other direction: for each biased scenario the best agreement with
                ' any original one, averaged into Einfluss2.
                For m = 1 To SZahl2
                    N2 = 0
                    For n1 = 1 To SZahl
                        If Einfluss3(n1, m) > N2 Then N2 = Einfluss3(n1, m)
                        H(m) = N2
                    Next
                Next
                Einfluss2 = 0
                For m = 1 To SZahl2
                    Einfluss2 = Einfluss2 + H(m)
                Next
                Einfluss2 = Einfluss2 / SZahl2

                ' The smaller average agreement is kept and turned into a distance. Example with
                ' DesZahl = 5: originals A, B and one biased scenario C agreeing with A on 4 and
                ' with B on 2 descriptors give G = 4, 2, Einfluss = 3, H = 4, Einfluss2 = 4, so
                ' Ergebnis = 3 and the score is 5 - 3 = 2.
                Ergebnis = Einfluss
                If Einfluss2 < Ergebnis Then Ergebnis = Einfluss2
                EinflussCIM(Nr1, Nr2) = DesZahl - Ergebnis  'Ergebnis in Matrix schreiben


ende:
            Next
        Next
        frmProgress.Close()  'ProgressBar schliessen

        'Größte Text-Länge suchen, um schön ausgeben zu können
        Z2 = 0
        ' Z2 is reused as the longest state name, the padding width that aligns the values in the
        ' text output.
        For m = 1 To DesZahl
            For n1 = 1 To ZusZahl(m)
                If Len(ZusName(m, n1)) > Z2 Then Z2 = Len(ZusName(m, n1))
            Next
        Next


        'Textausgabe
        frmAusgabe.Show()
        With frmAusgabe.txtAusgabe
            .Text = frmMain.mnuEinflAna.Text & " " & CIMDateiName & ":" & vbNewLine
            If T = 1 Then
                .Text = .Text & frmMain.mnuEinflAnaZusP.Text & vbNewLine & vbNewLine
            Else
                .Text = .Text & frmMain.mnuEinflAnaZusM.Text & vbNewLine & vbNewLine
            End If
            For m = 1 To DesZahl
                .Text = .Text & DesName(m) & vbNewLine
                ' A descriptor with one state cannot change, so its line shows a dash instead of a
                ' value.
                If ZusZahl(m) > 1 Then
                    For n1 = 1 To ZusZahl(m)
                        .Text = .Text & "   " & ZusName(m, n1).PadRight(Z2) & ": " & Format(EinflussCIM(m, n1), "000.0") & vbNewLine
                    Next
                Else
                    .Text = .Text & "   " & ZusName(m, 1).PadRight(Z2) & ": -" & vbNewLine
                End If
                .Text = .Text & "   " & vbNewLine
            Next
        End With
        ' YWert lists the scores state by state with a zero gap between descriptors, and YWert(0)
        ' holds the count. Example: ZusZahl = 2, 3 fills YWert(1..2), YWert(3) = 0, YWert(4..6),
        ' and YWert(0) = 6.
        N2 = 0
        For m = 1 To DesZahl
            For n1 = 1 To ZusZahl(m)
                N2 = N2 + 1
                YWert(N2) = EinflussCIM(m, n1)
            Next
            If m < DesZahl Then
                N2 = N2 + 1
                YWert(N2) = 0
            End If
        Next
        YWert(0) = N2

        ' The chart window is opened with Offset reset to 0 after YWert is filled.
        frm = frmGrafik
        Offset = 0
        frm.Show()
    End Sub

#End Region

#Region "EnsembleLoesung"

    ''' <summary>
    ''' Searches for scenarios accepted by at least Nmin of the EnsZahl impact matrices in CIE, over
    ''' every combination when Solver is set or over N_MonteCarlo random draws otherwise. Results go
    ''' to SznList, gList, KO and E and into the report in frmSAusgabe. CIM is cleared and named Neu
    ''' at the start, and with ForceFlag the preset states are written into CIE itself.
    ''' </summary>
    Public Sub EnsembleLoesung()
        Dim Szenarium(9999) As String
        Dim Match(,) As Boolean
        Dim ZIS(10) As Integer                 'Aktuelle Summen über alle Entwicklngen
        Dim Entwick(199), ZISTeilSumme(199), SCHWelle(199) As Integer
        Dim X As Integer                    'Wert für Konsistenz bei ForceFlag
        Dim Z1, Z2, Z3, Z4 As Long   'Zähler
        Dim XX As Long  'Laufvariable für Match-Punkte
        Dim Match3 As Long                  'Zaehler für Match
        Dim KonsistenzSchwelle As Long 'Wert, den Einzelsumme einhalten muss
        Dim Anzahl As Long                  'Anzahl der logisch möglichen Szenarien
        Dim Takt As Long                    'Intervall für DoEvents
        Dim MatchFlag As Boolean  'Flag: Sortierung noch nicht fertig
        Dim WahlFlag As Boolean
        Dim Temp3 As Boolean  'Variable für Match-Sortierung
        Dim Konsistent(199) As Boolean
        Dim AusgabeText As String
        Dim Temp2 As String  'Variable für Szen-String-Sortierung
        Dim Einfluss As Single   'Einflussmatrix
        Dim Prozent As Single
        Dim Numerisch As Single

        X = 10000   'Wert für Konsistenz bei ForceFlag
        ' Every CIM entry within the current descriptor and state counts is set to 0.
        For Z1 = 1 To DesZahl
            For Z2 = 1 To ZusZahl(Z1)
                For Z3 = 1 To DesZahl
                    For Z4 = 1 To ZusZahl(Z3)
                        CIM(Z1, Z2, Z3, Z4) = 0
                    Next
                Next
            Next
        Next
        CIMDateiName = "Neu"

        'Wert in zisForced in das Feld für die Voreinstellungen schreiben wird in loop auch gemacht
        WahlFlag = False
        For Z1 = 1 To DesZahl
            If ZWahl(Z1) > 0 Then WahlFlag = True
        Next

        ' Forcing overwrites, in every ensemble, each impact onto a preset descriptor: +X onto the
        ' preset state and -X onto its other states. Since every descriptor contributes one such
        ' entry, the preset state's sum is DesZahl * X and each other state's -DesZahl * X,
        ' whatever the scenario. These CIE changes are not undone at the end.
        If WahlFlag And ForceFlag Then
            For Z1 = 1 To DesZahl
                If ZWahl(Z1) > 0 Then
                    For Z2 = 1 To ZusZahl(Z1)
                        For Z3 = 1 To DesZahl
                            For Z4 = 1 To ZusZahl(Z3)
                                For XX = 1 To EnsZahl
                                    If Z2 = ZWahl(Z1) Then
                                        CIE(XX, Z3, Z4, Z1, Z2) = X
                                    Else
                                        CIE(XX, Z3, Z4, Z1, Z2) = 0 - X
                                    End If
                                Next
                            Next
                        Next
                    Next
                End If
            Next
        End If


        frmProgress.Show()  'Progress-Anzeige einblenden


        'Test auf mögliche Overflow
        Numerisch = 0
        For Z1 = 1 To DesZahl
            Numerisch = Numerisch + Math.Log(ZusZahl(Z1))
        Next
        ' Only the full enumeration forms the product that the logarithm test guards; in Monte
        ' Carlo mode the count is N_MonteCarlo.
        If Solver Then
            If Numerisch > 43.668 Then
                frmProgress.Close()
                MsgBox(X_Overflow)
                Exit Sub
            End If
        End If

        If Solver Then
            'Anzahl der logisch möglichen Szenarien ist zunächst
            Anzahl = 1   'gesamte Anzahl der Merkmalsausprägungen
            For Z1 = 1 To DesZahl
                Anzahl = Anzahl * ZusZahl(Z1)
            Next
        Else
            'Anzahl der zu berechnenden Szenarien = N_MonteCarlo
            Anzahl = N_MonteCarlo
        End If
        ' Progress step per scenario; the bar shows Int(Prozent * Z1), reaching 100 at the last
        ' scenario.
        Prozent = 100 / Anzahl

        'Anzahl der zu berechnenden Szenarien auf maximal 10000 begrenzen
        If Anzahl > 10000 Then
            ' Match3 sizes the result arrays; at most 10000 scenarios are kept, however many are
            ' searched.
            Match3 = 10000
        Else
            Match3 = Anzahl
        End If

        ' KO and E are not local, so the margins and ensemble numbers stored here remain after the
        ' procedure returns.
        ReDim Szenarium(Match3), KO(Match3), E(Match3)
        ReDim Match(Match3, EnsZahl)

        For Z1 = 1 To Match3
            For Z2 = 1 To EnsZahl
                Match(Z1, Z2) = False
            Next
        Next
        SznZahl = 0

        'Normalentwicklung wird noch nicht ausgeschöpft
        For Z2 = 1 To DesZahl
            Entwick(Z2) = 1
        Next
        ' Same odometer start as in the influence analysis: the first Solver increment gives (1,
        ' ..., 1). In Monte Carlo mode every step overwrites it with a random draw.
        Entwick(1) = 0


        Takt = 10000
        For Z1 = 1 To Anzahl
            frmProgress.pgbAuswertung.Value = Int(Prozent * Z1)
            If Z1 Mod Takt = 0 Then
                System.Windows.Forms.Application.DoEvents()
            End If
            If Solver Then
                Entwick(1) = Entwick(1) + 1
                For Z2 = 1 To DesZahl - 1
                    If Entwick(Z2) > ZusZahl(Z2) Then
                        Entwick(Z2) = 1
                        Entwick(Z2 + 1) = Entwick(Z2 + 1) + 1
                    End If
                Next
            Else
                For Z2 = 1 To DesZahl
                    ' Rnd() lies in [0, 1), so Int(ZusZahl * Rnd() + 1) is a state from 1 to
                    ' ZusZahl with equal chance; draws can repeat, which the duplicate check below
                    ' handles.
                    Entwick(Z2) = Int(ZusZahl(Z2) * Rnd() + 1)
                Next
            End If
            For XX = 1 To EnsZahl  'Anzahl der definierten Ensembles
                ' Per ensemble, SCHWelle becomes the smallest margin of the chosen states over
                ' their competitors, capped at 1000 from above, and Konsistent records whether
                ' every chosen sum is non-negative.
                SCHWelle(XX) = 1000
                Konsistent(XX) = True

                ' ZIS holds the sums for the states of one descriptor at a time and is reused for
                ' the next; its bound allows up to ten states.
                For Z2 = 1 To DesZahl
                    For Z4 = 1 To ZusZahl(Z2)
                        ZIS(Z4) = 0
                        For Z3 = 1 To DesZahl
                            ZIS(Z4) = ZIS(Z4) + CIE(XX, Z3, Entwick(Z3), Z2, Z4)
                        Next Z3
                    Next
                    If ZIS(Entwick(Z2)) < 0 Then Konsistent(XX) = False
                    For Z4 = 1 To ZusZahl(Z2)
                        ' Example: sums 5, 2, 6 with state 1 chosen give 5 - 2 = 3 and 5 - 6 = -1,
                        ' so SCHWelle drops to -1 unless it is already lower.
                        If Not Z4 = Entwick(Z2) And ZIS(Entwick(Z2)) - ZIS(Z4) < SCHWelle(XX) Then
                            SCHWelle(XX) = ZIS(Entwick(Z2)) - ZIS(Z4)
                        End If
                    Next
                Next
            Next

            ' Z3 counts the ensembles that accept the scenario under the same rule as the
            ' influence analysis; which of the two tests applies depends on KonFlag.
            Z3 = 0
            For XX = 1 To EnsZahl
                If KonFlag And Konsistent(XX) Then Z3 = Z3 + 1
                If Not KonFlag And (SCHWelle(XX) >= -Imax) Then Z3 = Z3 + 1
            Next
            ' Without forcing, presets act as a filter: a scenario that differs from any preset
            ' state is dropped by setting its count to 0.
            If WahlFlag And Not ForceFlag Then
                For Z2 = 1 To DesZahl
                    If ZWahl(Z2) > 0 And ZWahl(Z2) <> Entwick(Z2) Then Z3 = 0
                Next
            End If

            ' Random draws can repeat a scenario, so it is encoded as the string of its states and
            ' compared with those already kept; Str puts a leading space before each positive
            ' number, e.g. states 1, 3, 2 give " 1 3 2". Full enumeration visits each combination
            ' once and skips this check.
            If Z3 >= Nmin And Not Solver Then
                'Liegt gleichde Entwicklung schon vor?
                Temp2 = ""
                For Z2 = 1 To DesZahl
                    Temp2 = Temp2 + Str(Entwick(Z2))
                Next Z2
                For Z2 = 1 To SznZahl
                    If Temp2 = Szenarium(Z2) Then Z3 = 0
                Next Z2
            End If

            If Z3 >= Nmin Then
                ' Once 10000 scenarios are stored the index stays at 10000, so each further
                ' accepted scenario overwrites the last row.
                If SznZahl < 10000 Then SznZahl = SznZahl + 1  'Index auf nächste freie Adresse in Szenar; max 10000
                For XX = 1 To EnsZahl  'Anzahl der definierten Ensembles
                    Match(SznZahl, XX) = False
                    If KonFlag And Konsistent(XX) Then Match(SznZahl, XX) = True
                    If Not KonFlag And (SCHWelle(XX) >= -Imax) Then Match(SznZahl, XX) = True
                Next XX

                'bisher beste Lösung suchen und in KO und E einschreiben
                KonsistenzSchwelle = 10000
                ' Among ensembles whose margin is at least -Imax, the one with the smallest margin
                ' is taken; if none qualifies, ensemble 1 and its margin are stored.
                Z2 = 1
                For XX = 1 To EnsZahl  'Anzahl der definierten Ensembles
                    If SCHWelle(XX) < KonsistenzSchwelle And SCHWelle(XX) >= -Imax Then
                        Z2 = XX
                        KonsistenzSchwelle = SCHWelle(XX)
                    End If
                Next XX
                KO(SznZahl) = SCHWelle(Z2)  'sichern des bisher besten
                E(SznZahl) = Z2           'Ensemblenummer merken
                Szenarium(SznZahl) = ""         'gefunden Entwickung in Szenarium() merken
                For Z2 = 1 To DesZahl
                    Szenarium(SznZahl) = Szenarium(SznZahl) + Str(Entwick(Z2))
                Next Z2
            End If
        Next Z1


        'Ausgabe 
        If SznZahl = 0 Then
            MsgBox(X_EnsLoes1)
            frmProgress.Close()
        Else
            'sortieren 
            If SznZahl > 1 Then
                ' Bubble sort by KO in descending order; E, Szenarium and the Match row are
                ' swapped along with it so the parallel arrays stay aligned. Passes repeat until
                ' one makes no swap.
                MatchFlag = True
                While MatchFlag
                    MatchFlag = False
                    For Z1 = 1 To SznZahl - 1
                        If KO(Z1) < KO(Z1 + 1) Then
                            MatchFlag = True
                            Z2 = KO(Z1)
                            KO(Z1) = KO(Z1 + 1)
                            KO(Z1 + 1) = Z2
                            Z2 = E(Z1)
                            E(Z1) = E(Z1 + 1)
                            E(Z1 + 1) = Z2
                            Temp2 = Szenarium(Z1)
                            Szenarium(Z1) = Szenarium(Z1 + 1)
                            Szenarium(Z1 + 1) = Temp2
                            For XX = 1 To EnsZahl
                                Temp3 = Match(Z1, XX)
                                Match(Z1, XX) = Match(Z1 + 1, XX)
                                Match(Z1 + 1, XX) = Temp3
                            Next
                        End If
                    Next
                End While
            End If
            'ende sortieren

            'evtl Resize SzenList und SznTitel und gList
            ReDim SznList(SznZahl), SznTitel(SznZahl + 1)
            'Nun Variablen zuweisen
            For Z1 = 1 To SznZahl   'SzenList aufführen
                SznList(Z1) = Szenarium(Z1)
            Next
            ReDim gList(SznZahl)
            For Z1 = 1 To SznZahl   'gList initialisieren
                gList(Z1) = 0
            Next

            'Einflussmatrix aufbauen
            For Z1 = 1 To SznZahl
                ' gList(Z1) is the number of ensembles whose Match flag is set for scenario Z1.
                Einfluss = 0
                For XX = 1 To EnsZahl
                    If Match(Z1, XX) = True Then Einfluss = Einfluss + 1
                Next
                gList(Z1) = Einfluss
            Next

            frmProgress.Close()  'ProgressBar schliessen


            'Ausgabe
            frmSAusgabe.Show()
            ' The window title shows X_frmWAusgabe while the report is assembled and is switched
            ' to X_frmSAusgabe once the text is set.
            frmSAusgabe.Text = X_frmWAusgabe
            AusgabeText = X_EnsLoes2 & vbNewLine
            For Z1 = 1 To EnsZahl  'Anzahl der definierten Ensembles
                AusgabeText = AusgabeText & Format(Z1, "00") & "  " & EnsName(Z1) & vbNewLine
            Next
            AusgabeText = AusgabeText & vbNewLine

            If WahlFlag Then
                If ForceFlag Then
                    AusgabeText = AusgabeText & X_frmSAusgabe_Proto6
                Else
                    AusgabeText = AusgabeText & X_frmSAusgabe_Proto6a & vbNewLine
                End If
                For Z1 = 1 To DesZahl
                    AusgabeText = AusgabeText & Str(ZWahl(Z1))
                Next
                AusgabeText = AusgabeText & vbNewLine
                AusgabeText = AusgabeText & vbNewLine
            End If

            ' SznZahl reaches 10000 when the cap is hit, and then the X_EnsLoes3 notice is added.
            If SznZahl = 10000 Then
                AusgabeText = AusgabeText & X_EnsLoes3 & vbNewLine
                AusgabeText = AusgabeText & vbNewLine
            End If


            AusgabeText = AusgabeText & X_EnsLoes4 & Str(Nmin) & X_EnsLoes5 & vbNewLine 'Mindestabstand
            ' The three criterion lines exclude each other: KonFlag mode, a tolerance of Imax, or
            ' a zero tolerance.
            If Not KonFlag And Imax = 0 Then
                AusgabeText = AusgabeText & X_frmSAusgabe_Proto2 & vbNewLine
            End If
            If KonFlag Then
                AusgabeText = AusgabeText & X_frmSAusgabe_Proto3 & vbNewLine
            End If
            If Not KonFlag And Imax > 0 Then
                AusgabeText = AusgabeText & X_frmSAusgabe_Proto4 & Str(Imax) & vbNewLine
            End If
            If Not Solver Then
                AusgabeText = AusgabeText & X_frmSAusgabe_Proto15 & " " & Format(N_MonteCarlo, "") & vbNewLine
            End If
            AusgabeText = AusgabeText & vbNewLine
            AusgabeText = AusgabeText & X_EnsLoes6 & vbNewLine
            AusgabeText = AusgabeText & vbNewLine
            For Z1 = 1 To SznZahl
                ' In KonFlag mode dashes replace the ensemble number and margin columns.
                If KonFlag Then
                    AusgabeText = AusgabeText & Format(Z1, "0000") & "  " & Szenarium(Z1) & "  --  ---  " & Format(gList(Z1), "0000") & " "
                Else
                    ' Format with "000" writes a negative margin with a leading minus, e.g. -5 as
                    ' -005, so one space less is used before it to keep the columns aligned.
                    If KO(Z1) >= 0 Then AusgabeText = AusgabeText & Format(Z1, "0000") & "  " & Szenarium(Z1) & "  " & Format(E(Z1), "00") & "  " & Format(KO(Z1), "000") & "  " & Format(gList(Z1), "0000") & " "
                    If KO(Z1) < 0 Then AusgabeText = AusgabeText & Format(Z1, "0000") & "  " & Szenarium(Z1) & "  " & Format(E(Z1), "00") & " " & Format(KO(Z1), "000") & "  " & Format(gList(Z1), "0000") & " "
                End If
                ' Each row ends with the numbers of all ensembles that accept the scenario.
                For Z2 = 1 To EnsZahl
                    If Match(Z1, Z2) = True Then AusgabeText = AusgabeText & Str(Z2)
                Next
                AusgabeText = AusgabeText & vbNewLine
            Next Z1
            frmSAusgabe.txtAusgabe.Text = AusgabeText
            frmSAusgabe.Text = X_frmSAusgabe
        End If
    End Sub

#End Region
End Module
