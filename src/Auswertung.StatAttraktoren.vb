' Finds and ranks scenarios of a descriptor/state model from the impact table CIM, and fills
' shared module arrays with them. StatAttraktoren walks starting points: either every state
' combination in odometer order, or N_MonteCarlo random ones. It iterates Sukzession from each
' start and keeps only runs that settle on a single repeated point. StatAttraktoren_oS instead
' tests every combination directly for consistency, updating per-row balance sums incrementally.
' Both then score each scenario by W, KO and NIK, optionally bubble-sort the parallel arrays, copy
' them into the arrays ending in 0, and call Protokoll_Datei or Protokoll_Fenster depending on
' ProtFlag.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module Auswertung
    ''' <summary>
    ''' Collects fixed points of the succession. Each start is iterated through Sukzession until a
    ''' state repeats or 100 states exist. A run is kept only if its last step left the state
    ''' unchanged and its final point matches every preselected ZWahl state. Finding an already
    ''' known scenario again raises its gList count instead of storing it twice.
    ''' </summary>
    Sub StatAttraktoren()
        'Statistik über den Zeitmittelwert der Punktmatrix aus n Szenarien
        'Variablendeklarationen, -initialisierungen
        Dim SU(200) As String 'SU speichert das Ende (SU(j-1)) und das w-te Glied der Sukzession (SU(j)). Durch Variable j wird der Sukzessionnindex beschrieben, Variable j+1 nimmt den Wert des nächsten Punktes an, der damit die Sukzession fortsetzt. Wird hier eine Dezimalzahl mit "Str(...)" in einen String umgesetzt, wird dieser durch ein Leerzeichen eingeleitet!
        Dim Punkt(199) As Integer 'Aktueller Punkt der Sukzession
        Dim Zaehler(199) As Integer
        ' Set below when any CIM entry with descriptor i as target is nonzero, that is, when
        ' descriptor i receives some influence; only such descriptors enter the KO margin.
        Dim Eigenverhalten(199) As Boolean 'Gibt an, ob ein Deskriptor selbstbeeinflussend ist, hier nur für die Bedingung, ob die statistische Diversität erechnet werden kann. Für eine bessere Lesbarkeit wurden die rekursiven Funktionen der Betreibergleichung dafür nicht verwendet.
        ' Slots 1 to 10000 hold scenarios; the SznZahl = 10000 check further down keeps the fill
        ' within this size.
        ReDim gList(10000)
        ReDim SznList(10000)
        ReDim SznTitel(10000)
        ReDim W(10000) 'W(1 To SznZahl): Wirkungsbetrag eines Szenarios, nur für Angabe der Rangfolge (generalisierte Auswertung)
        ReDim KO(10000) 'KO(): minimaler Kooperationsbetrag des schwächsten oder einzigen Kooperationspartners, nur für Angabe der Rangfolge (generalisierte Auswertung)
        ReDim NIK(10000) 'NIK(): Anzahl der nicht-indifferenten Kooperationspartner, nur für Angabe der Rangfolge (generalisierte Auswertung)
        frmProgress.Show()
        Dim Change As Boolean 'Flag, ob Wechsel erforderlich
        Dim i, j, k, M, n, Z, Intervall, SuMin, SuSumme, SuWert As Long
        Dim FloatOverflow As Single
        ' The sum of logs equals the log of the step count n, so the limit is tested before
        ' forming the product itself.
        FloatOverflow = 0
        'Überprüfung auf Überlauf
        For i = 1 To DesZahl
            FloatOverflow = FloatOverflow + Math.Log(ZusZahl(i))
        Next
        ' Monte Carlo runs skip this check because their step count is N_MonteCarlo, not the
        ' product of the state counts.
        If Solver And FloatOverflow > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
        Else
            If Solver Then
                'Berechnung der Rechenschritte n
                n = 1
                For i = 1 To DesZahl
                    n = n * ZusZahl(i)
                Next
            Else
                n = N_MonteCarlo
            End If
            Dim Z_M As Single 'Hilfsvariable für Schleifenbedingung und Solver-Statusanzeige
            ' Int(Z_M * Z) rises to 100 as Z reaches n, giving the progress bar percentage.
            Z_M = 100 / n

            'Eigenverhalten(i) Flag für Selbstbeeinflussung als Bedingung für die Berechnung der zeitlichen statistischen Diversität
            For i = 1 To DesZahl
                ' Scans every state of every source descriptor k against every state j of
                ' descriptor i; a single nonzero impact sets the flag.
                Eigenverhalten(i) = False
                For k = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        For M = 1 To ZusZahl(k)
                            If CIM(k, M, i, j) <> 0 Then Eigenverhalten(i) = True
                        Next M
                    Next j
                Next k
            Next i
            'Sortieren der LoopMatrix
            For i = 1 To 10000
                ' Every slot starts with one hit, so a scenario's first find counts and only
                ' repeat finds increment gList below.
                gList(i) = 1 'Zum Sortieren
            Next
            SznZahl = 0
            For i = 1 To DesZahl
                Zaehler(i) = 1
            Next
            Intervall = 10000
            ' Starting from 0, 1, ..., 1 makes the first increment in the loop yield the
            ' combination 1, 1, ..., 1.
            Zaehler(1) = 0
            For Z = 1 To n
                ' DoEvents every 10000 steps keeps the forms responsive without paying its cost on
                ' each step.
                If (Z Mod Intervall = 0) Then
                    System.Windows.Forms.Application.DoEvents()
                End If
                frmProgress.pgbAuswertung.Value = Int(Z_M * Z)
                If Solver Then
                    'Spaltenweiser Solver
                    Zaehler(1) = Zaehler(1) + 1
                    For k = 1 To DesZahl - 1
                        If Zaehler(k) > ZusZahl(k) Then
                            Zaehler(k) = 1
                            Zaehler(k + 1) = Zaehler(k + 1) + 1
                        End If
                    Next k
                Else
                    'Monte-Carlo-Solver
                    For k = 1 To DesZahl
                        ' Rnd returns a value below 1, so this draws a state from 1 to ZusZahl(k);
                        ' the next line clamps to the upper bound.
                        Zaehler(k) = Int(ZusZahl(k) * Rnd() + 1)
                        If Zaehler(k) > ZusZahl(k) Then Zaehler(k) = ZusZahl(k)
                    Next
                End If
                For k = 1 To DesZahl
                    Punkt(k) = Zaehler(k)
                Next
                ' SU(1) holds the starting point and j counts the states produced so far.
                j = 1
                SU(1) = ""
                For i = 1 To DesZahl
                    SU(1) = SU(1) & Str(Punkt(i))
                Next i
                'Neues Glied der Sukzession ermitteln; dies geschehe durch die Sub "Sukzession"
                Do
                    j = j + 1
                    ' Sukzession reads the current point from Suk and leaves the next point there,
                    ' so Punkt is copied in before the call and back out after it.
                    For k = 1 To DesZahl
                        Suk(k) = Punkt(k)
                    Next
                    Sukzession()
                    For i = 1 To DesZahl
                        Punkt(i) = Suk(i)
                    Next i
                    SU(j) = ""
                    For k = 1 To DesZahl
                        SU(j) = SU(j) & Str(Punkt(k))
                    Next
                    'Repetenzen unterdrücken
                    i = j - 1
                    ' Searches SU(j-1) down to SU(2) for the new key. SU(1) is never compared, so
                    ' i ends at 1 whenever no repeat was found. The outer loop stops at the first
                    ' repeat or once 100 states exist.
                    Do While ((SU(i) <> SU(j)) And (i > 1))
                        i = i - 1
                    Loop
                Loop While ((i = 1) And (j < 100))
                Dim ZeigeAttraktor As Boolean 'Flag, ob ZWahl() gleich Suk() ist.
                ZeigeAttraktor = True
                ' A ZWahl entry of 0 leaves the descriptor free; any positive entry must equal the
                ' final state.
                For k = 1 To DesZahl
                    If ZWahl(k) > 0 And ZWahl(k) <> Punkt(k) Then ZeigeAttraktor = False
                Next
                ' j - i = 1 means the new state equals the one just before it, a fixed point.
                ' Example: if Sukzession maps A to A, then SU(2) = A and SU(3) = A matches at i =
                ' 2. Longer cycles, and runs cut off at 100 states, give larger differences and
                ' are skipped.
                If j - i = 1 And ZeigeAttraktor Then
                    Dim NeueSzn As Boolean
                    'Abfangen von Szenarien, die in SznList() bereits vorliegen und die Anzahl gList() aller Realisierungen protokollieren.
                    NeueSzn = False
                    ' The first find is stored directly; later finds are compared against SznList
                    ' first.
                    If SznZahl = 0 Then
                        SznZahl = 1
                        SznList(SznZahl) = SU(i)
                        W(SznZahl) = 0
                        For k = 1 To DesZahl
                            For M = 1 To DesZahl
                                ' W sums the impact of every chosen state on every chosen state.
                                ' With ForceFlag, targets that have a preselected ZWahl state are
                                ' left out.
                                If ZWahl(M) = 0 Or Not ForceFlag Then W(SznZahl) = W(SznZahl) + CIM(k, Punkt(k), M, Punkt(M))
                            Next M
                        Next k
                        '.... Kooperationsbetrag KO(SznZahl) eintragen ....
                        KO(SznZahl) = 10000
                        ' For each influenced descriptor not excluded by ForceFlag, the margin is
                        ' its chosen state's score minus the best score among its other states
                        ' (that best score starts at -10000). KO keeps the smallest margin,
                        ' starting from 10000. Example: a score of 5 for the chosen state and 2
                        ' and 3 for the others gives a margin of 2. With no qualifying descriptor,
                        ' KO stays 10000.
                        For k = 1 To DesZahl
                            If Eigenverhalten(k) And (ZWahl(k) = 0 Or Not ForceFlag) Then
                                SuMin = -10000
                                For j = 1 To ZusZahl(k)
                                    SuSumme = 0
                                    For M = 1 To DesZahl
                                        SuSumme = SuSumme + CIM(M, Punkt(M), k, j)
                                    Next M
                                    If j <> Punkt(k) And SuSumme > SuMin Then SuMin = SuSumme
                                Next j
                                SuMin = -SuMin
                                For M = 1 To DesZahl
                                    SuMin = SuMin + CIM(M, Punkt(M), k, Punkt(k))
                                Next
                                If KO(SznZahl) > SuMin Then KO(SznZahl) = SuMin
                            End If
                        Next k
                        ' NIK counts the descriptors outside the ForceFlag exclusion for which
                        ' some state scores strictly above the chosen one.
                        NIK(SznZahl) = 0
                        For k = 1 To DesZahl
                            SuSumme = 0
                            For M = 1 To DesZahl
                                SuSumme = SuSumme + CIM(M, Punkt(M), k, Punkt(k))
                            Next M
                            Change = False
                            For j = 1 To ZusZahl(k)
                                SuWert = 0
                                For M = 1 To DesZahl
                                    SuWert = SuWert + CIM(M, Punkt(M), k, j)
                                Next M
                                If SuWert > SuSumme Then Change = True
                            Next j
                            If Change And (ZWahl(k) = 0 Or Not ForceFlag) Then NIK(SznZahl) = NIK(SznZahl) + 1
                        Next k
                    Else
                        ' Compares the key against every stored scenario; a match adds a hit to
                        ' that scenario instead of storing it again.
                        NeueSzn = True
                        For k = 1 To SznZahl
                            If SznList(k) = SU(j) Then
                                NeueSzn = False
                                gList(k) = gList(k) + 1
                            End If
                        Next k
                    End If
                    ' Once 10000 scenarios are stored, new ones are dropped, while hits on known
                    ' ones are still counted.
                    If SznZahl = 10000 Then NeueSzn = False
                    If NeueSzn Then
                        SznZahl = SznZahl + 1
                        ' SU(i) equals SU(j) here, since both hold the fixed point; the scoring
                        ' below repeats the first-find computation for the new slot.
                        SznList(SznZahl) = SU(i)
                        W(SznZahl) = 0
                        For k = 1 To DesZahl
                            For M = 1 To DesZahl
                                If ZWahl(M) = 0 Or Not ForceFlag Then W(SznZahl) = W(SznZahl) + CIM(k, Punkt(k), M, Punkt(M))
                            Next M
                        Next k
                        KO(SznZahl) = 10000
                        For k = 1 To DesZahl
                            If Eigenverhalten(k) And (ZWahl(k) = 0 Or Not ForceFlag) Then
                                SuMin = -10000
                                For j = 1 To ZusZahl(k)
                                    SuSumme = 0
                                    For M = 1 To DesZahl
                                        SuSumme = SuSumme + CIM(M, Punkt(M), k, j)
                                    Next M
                                    If j <> Punkt(k) And SuSumme > SuMin Then SuMin = SuSumme
                                Next j
                                SuMin = -SuMin
                                For M = 1 To DesZahl
                                    SuMin = SuMin + CIM(M, Punkt(M), k, Punkt(k))
                                Next
                                If KO(SznZahl) > SuMin Then KO(SznZahl) = SuMin
                            End If
                        Next k
                        NIK(SznZahl) = 0
                        For k = 1 To DesZahl
                            SuSumme = 0
                            For M = 1 To DesZahl
                                SuSumme = SuSumme + CIM(M, Punkt(M), k, Punkt(k))
                            Next
                            Change = False
                            For j = 1 To ZusZahl(k)
                                SuWert = 0
                                For M = 1 To DesZahl
                                    SuWert = SuWert + CIM(M, Punkt(M), k, j)
                                Next M
                                If SuWert > SuSumme Then Change = True
                            Next j
                            If Change And (ZWahl(k) = 0 Or Not ForceFlag) Then NIK(SznZahl) = NIK(SznZahl) + 1
                        Next k
                    End If
                End If
            Next Z
            'Zeilenzählervariable initialisieren und Solver summieren
            PunktSumme = 0
            ' PunktSumme becomes the total of the absolute values of all CIM entries over every
            ' source and target state.
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i)
                    For k = 1 To DesZahl
                        For M = 1 To ZusZahl(k)
                            PunktSumme = PunktSumme + Math.Abs(CIM(i, j, k, M))
                        Next M
                    Next k
                Next j
            Next i
            ' OptSort1 keeps discovery order. Otherwise a bubble sort runs, repeating passes until
            ' one makes no swap and Change stays True. Several OptSort flags may be set at once,
            ' and any one of their conditions triggers a swap.
            If Not OptSort1 And SznZahl > 1 Then
                'G : Nach Punkten sortieren
                'NIK : Nach Zahl nicht-indifferenter Verbindungen sortieren
                'Einfache Sortierung
                Dim Change2 As Boolean 'Flag ob Bedingung erfüllt
                Dim Z_swap As String 'Zwischenspeicher beim Platzwechsel
                Dim Z_swap2 As Long 'Zwischenspeicher beim Platzwechsel
                Dim Z_swap3 As Integer
                Do
                    Change = True 'abfangen, bis sortiert ist
                    ' Keys sort ascending, hit counts, KO and W descending, and NIK ascending.
                    For i = 1 To SznZahl - 1
                        Change2 = False 'Flag, ob Bedingung, für Art der Sortierung entscheidend, erfüllt ist
                        If OptSort2 Then
                            If SznList(i) > SznList(i + 1) Then Change2 = True 'alphabetisch sortieren
                        End If
                        If OptSort3 Then
                            If gList(i) < gList(i + 1) Then Change2 = True 'nach Punkten sortieren
                        End If
                        If OptSort4 Then
                            If KO(i) < KO(i + 1) Then Change2 = True
                        End If
                        If OptSort5 Then
                            If W(i) < W(i + 1) Then Change2 = True
                        End If
                        If OptSort6 Then
                            If NIK(i) > NIK(i + 1) Then Change2 = True
                        End If
                        ' Scores and hit counts move together with the key, so each index keeps
                        ' describing one scenario.
                        If Change2 Then
                            Z_swap = SznList(i)
                            SznList(i) = SznList(i + 1)
                            SznList(i + 1) = Z_swap
                            Z_swap2 = gList(i)
                            gList(i) = gList(i + 1)
                            gList(i + 1) = Z_swap2
                            Z_swap3 = W(i)
                            W(i) = W(i + 1)
                            W(i + 1) = Z_swap3
                            Z_swap3 = KO(i)
                            KO(i) = KO(i + 1)
                            KO(i + 1) = Z_swap3
                            Z_swap3 = NIK(i)
                            NIK(i) = NIK(i + 1)
                            NIK(i + 1) = Z_swap3
                            Change = False
                        End If
                    Next i
                Loop While Not Change
            End If
            ' The arrays ending in 0 receive exact-size copies of slots 1 to SznZahl, with
            ' SznZahl0 as their count; slot 0 is left unset.
            ReDim SznList0(SznZahl)
            ReDim gList0(SznZahl)
            ReDim KO0(SznZahl)
            ReDim NIK0(SznZahl)
            ReDim W0(SznZahl)
            ReDim SznTitel0(SznZahl)
            SznZahl0 = SznZahl
            For i = 1 To SznZahl
                SznList0(i) = SznList(i)
                gList0(i) = gList(i)
                KO0(i) = KO(i)
                NIK0(i) = NIK(i)
                W0(i) = W(i)
                SznTitel0(i) = SznTitel(i)
            Next
            ' The progress form is closed before the protocol output is produced.
            frmProgress.Close()
            If ProtFlag Then 'Datei- oder Fensterdokumentation
                Protokoll_Datei()
            Else
                Protokoll_Fenster()
            End If
            ' When nothing was found, the output window is closed if window output was chosen, and
            ' a message including Imax is shown.
            If SznZahl = 0 Then
                If Not ProtFlag Then frmSAusgabe.Close()
                MsgBox(X_frmSAusgabe_Proto13a + Str(Imax) + X_frmSAusgabe_Proto13b)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Tests each state combination directly instead of iterating a succession. A combination is
    ''' kept when every influenced or preselected descriptor passes the consistency test against the
    ''' balances the other descriptors produce. Row balances are maintained incrementally, so only
    ''' columns whose state changed since that row was last checked are recomputed.
    ''' </summary>
    Sub StatAttraktoren_oS()
        'Statistik über den Zeitmittelwert der Punktmatrix aus n Szenarien ohne Sukzession
        Dim SU(200) As String
        ' Set in the opposite sense to StatAttraktoren: True when every CIM entry with descriptor
        ' i as target is zero. Such descriptors are skipped by the test unless preselected.
        Dim Eigenverhalten(199) As Boolean 'Gibt an, ob ein Deskriptor von keinem Deskriptor beeinflusst wird.
        ReDim gList(10000)
        ReDim SznList(10000)
        ReDim SznTitel(10000)
        ReDim W(10000) 'W(1 To SznZahl): Wirkungsbetrag eines Szenarios, nur für Angabe der Rangfolge (generalisierte Auswertung)
        ReDim KO(10000) 'KO(): minimaler Kooperationsbetrag des schwächsten oder einzigen Kooperationspartners, nur für Angabe der Rangfolge (generalisierte Auswertung)
        ReDim NIK(10000) 'NIK(): Anzahl der nicht-indifferenten Kooperationspartner, nur für Angabe der Rangfolge (generalisierte Auswertung)
        Dim KoAkt As Integer
        ' KoAkt is the starting value for KO and, negated, the starting value for the best
        ' alternative score.
        KoAkt = Integer.MaxValue
        frmProgress.Show()
        Dim i, j, k, M, n, Z, Intervall As Long
        'Eigenverhalten(i) Flag, ob der Deskriptor unbeeinflusst ist
        For i = 1 To DesZahl
            Eigenverhalten(i) = True
            For j = 1 To DesZahl
                For k = 1 To ZusZahl(i)
                    For M = 1 To ZusZahl(j)
                        If CIM(j, M, i, k) <> 0 Then Eigenverhalten(i) = False
                    Next M
                Next k
            Next j
        Next i
        Dim FloatOverflow As Single
        FloatOverflow = 0
        'Überprüfung auf Überlauf
        For i = 1 To DesZahl
            FloatOverflow = FloatOverflow + Math.Log(ZusZahl(i))
        Next
        ' The sum of logs equals the log of n; the check applies in every case here because every
        ' combination is enumerated.
        If FloatOverflow > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
        Else
            'Berechnung der Rechenschritte n
            n = 1
            For i = 1 To DesZahl
                n = n * ZusZahl(i)
            Next
            Dim Z_M As Single 'Hilfsvariable für Schleifenbedingung und Solver-Statusanzeige
            Z_M = 100 / n
            Dim Zaehler(DesZahl) As Integer
            Dim ZBlock(DesZahl, DesZahl) As Integer 'Zuletzt in ZeilenSumme eingerechneter Zustand je Spalte und Zeile
            Dim ZSumme(ZusZahlM) As Integer
            ' ZeilenSumme(k, j) is the summed impact on state j of descriptor k from each
            ' descriptor i, taken in its ZBlock(i, k) state.
            Dim ZeilenSumme(DesZahl, ZusZahlM) As Integer
            'Anfangsbelegung bei spaltenweisem Solver
            For j = 1 To DesZahl
                Zaehler(j) = 1
            Next
            Zaehler(1) = 0
            SznZahl = 0
            ' Initial balances assume every descriptor is in state 1, matching the ZBlock entries
            ' of 1 set below.
            For i = 1 To DesZahl
                For k = 1 To ZusZahl(i)
                    ZeilenSumme(i, k) = 0
                    For j = 1 To DesZahl
                        ZeilenSumme(i, k) = ZeilenSumme(i, k) + CIM(j, 1, i, k)
                    Next
                Next
            Next
            For i = 1 To DesZahl
                For j = 1 To DesZahl
                    ZBlock(i, j) = 1
                Next
            Next
            Intervall = 10000
            For Z = 1 To n
                If (Z Mod Intervall = 0) Then
                    System.Windows.Forms.Application.DoEvents()
                End If
                frmProgress.pgbAuswertung.Value = Int(Z_M * Z)
                ' A break leaves at once, with the progress form still open and the arrays ending
                ' in 0 not refilled.
                If BreakFlag Then
                    Exit Sub
                End If
                'Spaltenweiser Solver
                Zaehler(1) = Zaehler(1) + 1
                For k = 1 To DesZahl - 1
                    If Zaehler(k) > ZusZahl(k) Then
                        Zaehler(k) = 1
                        Zaehler(k + 1) = Zaehler(k + 1) + 1
                    End If
                Next k
                Dim Fertig As Boolean
                Fertig = True
                ' Descriptors that are uninfluenced and not preselected are skipped. The first
                ' failing descriptor ends the test for this combination, so later rows are not
                ' updated now; their ZBlock entries keep them correct for a later visit.
                For k = 1 To DesZahl
                    If Eigenverhalten(k) = False Or ZWahl(k) <> 0 Then
                        For i = 1 To DesZahl
                            'Summe über Wirkung der i-ten Spalte auf Zeile k
                            If ZBlock(i, k) <> Zaehler(i) Then
                                For j = 1 To ZusZahl(k)
                                    ZeilenSumme(k, j) = ZeilenSumme(k, j) - CIM(i, ZBlock(i, k), k, j) + CIM(i, Zaehler(i), k, j)
                                Next j
                                ZBlock(i, k) = Zaehler(i)
                            End If
                        Next i
                        Dim F As Boolean
                        F = False
                        ' With KonFlag, the chosen state only needs a non-negative balance.
                        ' Otherwise, no state may exceed the chosen state's balance by more than
                        ' Imax. Example: balances 4, 1, 2 with state 2 chosen fail for Imax = 2 (4
                        ' > 1 + 2) and pass for Imax = 3.
                        If KonFlag Then
                            If ZeilenSumme(k, Zaehler(k)) < 0 Then
                                F = True
                            End If
                        Else
                            For j = 1 To ZusZahl(k)
                                If ZeilenSumme(k, j) > ZeilenSumme(k, Zaehler(k)) + Imax Then
                                    F = True
                                End If
                            Next j
                        End If
                        ' With ForceFlag, a preselected descriptor passes exactly when it holds
                        ' its ZWahl state, overriding the test above. Without ForceFlag, a
                        ' different state fails, while the matching state must still pass the
                        ' test.
                        If ZWahl(k) > 0 Then
                            If ForceFlag Then
                                If Zaehler(k) = ZWahl(k) Then
                                    F = False
                                Else
                                    F = True
                                End If
                            Else
                                If Zaehler(k) <> ZWahl(k) Then F = True
                            End If
                        End If
                        If F Then
                            Fertig = False
                            Exit For
                        End If
                    End If
                Next k
                ' Consistent combinations are stored with a gList of 0, and any beyond 10000 are
                ' dropped.
                If Fertig And SznZahl < 10000 Then
                    SznZahl = SznZahl + 1
                    SznList(SznZahl) = ""
                    For j = 1 To DesZahl
                        SznList(SznZahl) = SznList(SznZahl) & Str(Zaehler(j))
                    Next
                    gList(SznZahl) = 0
                    ' KO is the smallest margin of the chosen state over the best other state
                    ' among influenced descriptors not excluded by ForceFlag, starting from KoAkt;
                    ' the best alternative starts at -KoAkt.
                    KO(SznZahl) = KoAkt
                    For k = 1 To DesZahl
                        If Eigenverhalten(k) = False And (ZWahl(k) = 0 Or Not ForceFlag) Then
                            Dim Minimum, Summe As Long
                            Minimum = -KoAkt
                            For j = 1 To ZusZahl(k)
                                Summe = 0
                                For M = 1 To DesZahl
                                    Summe = Summe + CIM(M, Zaehler(M), k, j)
                                Next
                                If j <> Zaehler(k) And Summe > Minimum Then Minimum = Summe
                            Next
                            Minimum = -Minimum
                            For M = 1 To DesZahl
                                Minimum = Minimum + CIM(M, Zaehler(M), k, Zaehler(k))
                            Next
                            If KO(SznZahl) > Minimum Then KO(SznZahl) = Minimum
                        End If
                    Next
                    W(SznZahl) = 0
                    For k = 1 To DesZahl
                        For M = 1 To DesZahl
                            ' W sums the impact of every chosen state on every chosen state,
                            ' leaving out preselected targets when ForceFlag is set.
                            If ZWahl(M) = 0 Or Not ForceFlag Then W(SznZahl) = W(SznZahl) + CIM(k, Zaehler(k), M, Zaehler(M))
                        Next
                    Next
                    ' NIK counts the descriptors outside the ForceFlag exclusion that have some
                    ' state scoring strictly above the chosen one; gerade marks such a descriptor.
                    NIK(SznZahl) = 0
                    For k = 1 To DesZahl
                        Dim Summe, Minimum As Long
                        Dim gerade As Boolean
                        Minimum = 0
                        For M = 1 To DesZahl
                            Minimum = Minimum + CIM(M, Zaehler(M), k, Zaehler(k))
                        Next
                        gerade = False
                        For j = 1 To ZusZahl(k)
                            Summe = 0
                            For M = 1 To DesZahl
                                Summe = Summe + CIM(M, Zaehler(M), k, j)
                            Next
                            If Summe > Minimum Then gerade = True
                        Next
                        If gerade And (ZWahl(k) = 0 Or Not ForceFlag) Then NIK(SznZahl) = NIK(SznZahl) + 1
                    Next
                End If
            Next Z
            PunktSumme = 0 'Zeilenzählervariable initialisieren und Solver summieren
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i)
                    For k = 1 To DesZahl
                        For M = 1 To ZusZahl(k)
                            PunktSumme = PunktSumme + Math.Abs(CIM(i, j, k, M))
                        Next M
                    Next k
                Next j
            Next i
            ' Raumgewichte runs only with OptWeight = 2 and at least one scenario, and before
            ' sorting.
            If OptWeight = 2 And SznZahl > 0 Then Raumgewichte()
            ' Runs the same bubble sort as StatAttraktoren, repeating passes until one makes no
            ' swap.
            If Not OptSort1 And SznZahl > 1 Then
                'G : Nach Punkten sortieren
                'NIK : Nach Zahl nicht-indifferenter Verbindungen sortieren
                'Einfache Sortierung
                Dim Change As Boolean 'Flag, ob Wechsel erforderlich
                Dim Change2 As Boolean 'Flag ob Bedingung erfüllt
                Dim Z_swap As String 'Zwischenspeicher beim Platzwechsel
                Dim Z_swap2 As Long 'Zwischenspeicher beim Platzwechsel
                Dim Z_swap3 As Integer
                Do
                    Change = True
                    For i = 1 To SznZahl - 1
                        Change2 = False 'Flag, ob Bedingung, für Art der Sortierung entscheidend, erfüllt ist
                        If OptSort2 Then
                            If SznList(i) > SznList(i + 1) Then Change2 = True 'alphabetisch sortieren
                        End If
                        If OptSort3 Then
                            If gList(i) < gList(i + 1) Then Change2 = True 'nach Punkten sortieren
                        End If
                        If OptSort4 Then
                            If KO(i) < KO(i + 1) Then Change2 = True
                        End If
                        If OptSort5 Then
                            If W(i) < W(i + 1) Then Change2 = True
                        End If
                        If OptSort6 Then
                            If NIK(i) > NIK(i + 1) Then Change2 = True
                        End If
                        If Change2 Then
                            Z_swap = SznList(i)
                            SznList(i) = SznList(i + 1)
                            SznList(i + 1) = Z_swap
                            Z_swap2 = gList(i)
                            gList(i) = gList(i + 1)
                            gList(i + 1) = Z_swap2
                            Z_swap3 = W(i)
                            W(i) = W(i + 1)
                            W(i + 1) = Z_swap3
                            Z_swap3 = KO(i)
                            KO(i) = KO(i + 1)
                            KO(i + 1) = Z_swap3
                            Z_swap3 = NIK(i)
                            NIK(i) = NIK(i + 1)
                            NIK(i + 1) = Z_swap3
                            Change = False
                        End If
                    Next i
                Loop While Not Change
            End If
            ' Copies the final list into exact-size arrays ending in 0, with SznZahl0 as their
            ' count.
            ReDim SznList0(SznZahl)
            ReDim gList0(SznZahl)
            ReDim KO0(SznZahl)
            ReDim NIK0(SznZahl)
            ReDim W0(SznZahl)
            ReDim SznTitel0(SznZahl)
            SznZahl0 = SznZahl
            For i = 1 To SznZahl
                SznList0(i) = SznList(i)
                gList0(i) = gList(i)
                KO0(i) = KO(i)
                NIK0(i) = NIK(i)
                W0(i) = W(i)
                SznTitel0(i) = SznTitel(i)
            Next
            frmProgress.Close()
            If ProtFlag Then 'Datei- oder Fensterdokumentation
                Protokoll_Datei()
            Else
                Protokoll_Fenster()
            End If
            ' When nothing was found, the output window is closed if window output was chosen, and
            ' a message including Imax is shown.
            If SznZahl = 0 Then
                If Not ProtFlag Then frmSAusgabe.Close()
                MsgBox(X_frmSAusgabe_Proto13a + Str(Imax) + X_frmSAusgabe_Proto13b)
            End If
        End If
    End Sub
End Module
