' Compares how often each descriptor variant occurs among all consistent scenarios with how often
' it occurs when one variant at a time is given a large balance offset, and shows the differences
' in a read-only table. ProfilAna first walks every variant combination with a counter, keeps the
' combinations that pass the impact balance test built from CIM, weights them and averages them
' into a reference profile. It then repeats the same walk once per variant, builds a profile from
' the survivors and writes its deviation from the reference into ErgDat. ProfIst is updated
' incrementally from the cache CI, so both must be reset together before each walk.
Option Explicit On 

Imports System

Partial Module Auswertung


#Region "Profilanalyse"

    ' ----------------------------------------------------------------------
    ' Diese Routine fuehrt eine Analyse der Spaltensummen- und Zeilenart-
    ' verteilung im Vergleich zu Gesamtdatenkollektiv durch. Sie ist damit
    ' auch eine allgemeine Schreibtischanalyse.
    ' ----------------------------------------------------------------------
    Sub ProfilAna()

        ' LabCounter holds the current scenario as one variant index per descriptor, advanced like
        ' an odometer; CI(s, z) records which variant of descriptor s is currently summed into the
        ' balance ProfIst of descriptor z.
        Dim LabCounter(), LoopNo, LoopNo1 As Integer
        Dim CI(,) As Integer
        Dim Sz() As Integer
        Dim ProfIst(,) As Integer
        ' A collects the accepted scenarios of the reference walk and B those of the current
        ' profile walk, one row per scenario from row 1 up to 10000 and one column per descriptor.
        Dim A(10000, 199) As Integer
        Dim B(10000, 199) As Integer
        ' ProfilEinzeln1 keeps the weighted variant shares of the reference walk, ProfilEinzeln
        ' those of the current profile walk; both index descriptor, then variant.
        Dim ProfilEinzeln1(199, 9) As Single
        Dim ProfilEinzeln(199, 9) As Single
        Dim Gross As Integer = 2000000000
        Dim c2 As Single

        Dim x, z, s, aa, bb, i, ziz, zz, si, j As Long
        Dim zProf, sProf As Long
        Dim LoopNoMax As Long
        Dim ProfilAnaCount As Long
        Dim ok, ok1, nok1 As Boolean

        Dim cons() As Boolean

        Dim MinMax, c1 As Single
        Dim ProfAll(,,,) As Single

        ReDim ProfAll(DesZahl, ZusZahlM, DesZahl, ZusZahlM)

        frmProgress.Show()

        'Pruefen, ob Rechnung moeglich
        c1 = 0
        ' The sum of logarithms equals the logarithm of the product of all variant counts, so the
        ' size of the scenario space is tested before the product itself is formed.
        For z = 1 To DesZahl
            c1 = c1 + Math.Log(ZusZahl(z))
        Next z

        ' 43.668 is about ln(2^63), the limit of a Long.
        If c1 > 43.668 Then    'Overflow einer langen Integer-Zahl
            frmProgress.Close()
            MsgBox(X_Overflow)
            Exit Sub
        End If

        'Maximalzahl aller moeglichen Szenarien bestimmen
        LoopNoMax = 1
        For z = 1 To DesZahl
            LoopNoMax = LoopNoMax * ZusZahl(z)
        Next z

        'Maximalzahl aller Profilelemente bestimmen 
        ProfilAnaCount = 0
        For z = 1 To DesZahl
            ProfilAnaCount = ProfilAnaCount + ZusZahl(z)
        Next z
        ' Progress step per profile: with 20 variants in total each finished profile advances the
        ' bar by 5.
        MinMax = 100 / ProfilAnaCount

        ReDim LabCounter(DesZahl)
        ReDim CI(DesZahl, DesZahl)
        ReDim Sz(ZusZahlM)
        ReDim cons(DesZahl)
        ReDim ProfIst(DesZahl, ZusZahlM)
        ReDim ErgDat(DesZahl, ZusZahlM, DesZahl, ZusZahlM)

        'Konsistenz pruefen, nur Spaltensum-Ungleichungen!!
        For z = 1 To DesZahl
            ' cons(z) stays True only when every CIM entry with target descriptor z is zero; the
            ' balance test below is skipped for such descriptors.
            cons(z) = True

            For s = 1 To DesZahl
                For aa = 1 To ZusZahl(z)
                    For bb = 1 To ZusZahl(s)
                        If CIM(s, bb, z, aa) <> 0 Then
                            cons(z) = False
                        End If
                    Next bb
                Next aa
            Next s
        Next z

        For z = 1 To DesZahl
            LabCounter(z) = 1
        Next z
        ' Starting descriptor 1 at 0 makes the first increment yield the all-ones scenario.
        LabCounter(1) = 0

        LoopNo = 0
        ok = False

        'IstProfil initialisieren
        For z = 1 To DesZahl
            ' The start balances are those of the all-ones scenario, which matches the CI values
            ' of 1 set below; the incremental update relies on this pairing.
            For s = 1 To ZusZahl(z)
                ProfIst(z, s) = 0
                For aa = 1 To DesZahl
                    ProfIst(z, s) = ProfIst(z, s) + CIM(aa, 1, z, s)
                Next aa
            Next s
        Next z

        For z = 1 To DesZahl
            For s = 1 To DesZahl
                CI(z, s) = 1
            Next s
        Next z

        ' One pass per combination, so after LoopNoMax increments the counter has visited each
        ' scenario once.
        For x = 1 To LoopNoMax

            If BreakFlag = True Then Exit Sub
            If x Mod 10000 = 0 Then Application.DoEvents()

            'Szenario weiterzaehlen
            LabCounter(1) = LabCounter(1) + 1

            'Szenarium weiterzaelen
            For z = 1 To DesZahl - 1
                ' One upward pass carries the overflow on; with variant counts (2, 3), (2,1)
                ' becomes (3,1), then (1,2).
                If LabCounter(z) > ZusZahl(z) Then
                    LabCounter(z) = 1
                    LabCounter(z + 1) = LabCounter(z + 1) + 1
                End If
            Next z

            'Profil-Pruefungen
            ok1 = True

            'Extra fuer Konsistenzpruefung
            For z = 1 To DesZahl
                If cons(z) = False Then

                    'IstProfil fuer Konsistenzpruefung berechnen
                    For s = 1 To DesZahl
                        ' Only the impact of a descriptor whose variant changed since the last
                        ' visit is swapped out of the balance, which avoids summing all
                        ' descriptors for every scenario.
                        If CI(s, z) <> LabCounter(s) Then
                            For aa = 1 To ZusZahl(z)
                                ProfIst(z, aa) = ProfIst(z, aa) - CIM(s, CI(s, z), z, aa) + CIM(s, LabCounter(s), z, aa)
                            Next aa
                            CI(s, z) = LabCounter(s)
                        End If
                    Next s

                    nok1 = False
                    If KonFlag = False Then
                        For s = 1 To ZusZahl(z)
                            ' The scenario fails for descriptor z if any variant of z has a
                            ' balance more than Imax above the chosen one; with balances (4, 1,
                            ' 2), Imax 0 and variant 2 chosen, variant 1 exceeds it.
                            If ProfIst(z, s) > ProfIst(z, LabCounter(z)) + Imax Then nok1 = True
                        Next s
                    Else
                        ' With KonFlag set only the sign of the chosen variant's balance decides.
                        If ProfIst(z, LabCounter(z)) < 0 Then nok1 = True
                    End If

                    If nok1 = True Then ok1 = False
                    ' Leaving early is harmless for the skipped descriptors, because their CI
                    ' entries still describe what their balance contains and are brought up to
                    ' date on their next check.
                    If ok1 = False Then Exit For

                End If
            Next z

            If ok1 = True Then

                'Abzaehlen aller Szenarien
                LoopNo = LoopNo + 1

                'Maximale Anzahl AnaDatei plausibel?
                If LoopNo <= 10000 Then
                    For z = 1 To DesZahl
                        A(LoopNo, z) = LabCounter(z)
                    Next z
                Else
                    ' More than 10000 accepted scenarios do not fit into A, so the analysis stops.
                    MsgBox(X_EinflAna_MaxSzen)
                    frmProgress.Close()
                    Exit Sub
                End If
            End If

        Next x

        ' No scenario passed the test, so there is nothing to average; the message reports the
        ' Imax in use.
        If LoopNo = 0 Then
            frmProgress.Close()
            MsgBox(X_frmSAusgabe_Proto13a + Str(Imax) + X_frmSAusgabe_Proto13b)
            Exit Sub
        End If

        ReDim SznList(LoopNo)

        ' OptWeight 1 gives every scenario the weight 1; otherwise the scenarios are passed to
        ' Raumgewichte as text in SznList with their count in SznZahl, and gList is read below as
        ' the weight per scenario.
        If OptWeight = 1 Then
            ReDim gList(LoopNo)
            For z = 1 To LoopNo
                gList(z) = 1
            Next z
        Else
            For x = 1 To LoopNo
                SznList(x) = ""
                For z = 1 To DesZahl
                    ' Str puts a leading space before positive numbers, so the scenario (2, 1, 3)
                    ' becomes " 2 1 3".
                    SznList(x) = SznList(x) & Str(A(x, z))
                Next z
            Next x
            SznZahl = LoopNo
            Raumgewichte()
        End If

        'Gesamtprofil errechnen
        For z = 1 To DesZahl
            For ziz = 1 To ZusZahl(z)
                ProfilEinzeln1(z, ziz) = 0
            Next ziz
        Next z

        c2 = 0
        For x = 1 To LoopNo
            For z = 1 To DesZahl
                ' Each scenario adds its weight to the one variant it selects for every
                ' descriptor.
                ProfilEinzeln1(z, A(x, z)) = ProfilEinzeln1(z, A(x, z)) + gList(x)
            Next z
            c2 = c2 + gList(x)
        Next x

        ' Dividing by the total weight turns counts into shares, so the shares of one descriptor
        ' add up to 1.
        If LoopNo > 0 Then
            For z = 1 To DesZahl
                For ziz = 1 To ZusZahl(z)
                    ProfilEinzeln1(z, ziz) = ProfilEinzeln1(z, ziz) / c2
                Next ziz
            Next z
        End If

        'Alle ProfilAnalysen erledigen                                          
        ProfilAnaCount = 0
        For zProf = 1 To DesZahl
            For sProf = 1 To ZusZahl(zProf)

                ProfilAnaCount = ProfilAnaCount + 1

                ' The bar tracks how many of the variant profiles have been started.
                frmProgress.pgbAuswertung.Value = CInt(Int(MinMax * ProfilAnaCount))

                'Szenarien aufzaehlen, Labcounter zuruecksetzen
                For i = 1 To DesZahl
                    ' Each profile walk starts the odometer from scratch, exactly as in the
                    ' reference walk.
                    LabCounter(i) = 1
                Next i
                LabCounter(1) = 0

                LoopNo1 = 0
                ok = False

                'IstProfil neu berechnen 
                For z = 1 To DesZahl
                    For ziz = 1 To ZusZahl(z)

                        ProfIst(z, ziz) = 0
                        If z = zProf And ziz = sProf Then
                            ' The offset on variant sProf of descriptor zProf makes that variant's
                            ' balance far larger or far smaller than any other, depending on the
                            ' sign of ProfilType, so the balance test keeps or drops scenarios by
                            ' it.
                            ProfIst(z, ziz) = ProfilType * Gross
                        End If

                        For zz = 1 To DesZahl
                            ProfIst(z, ziz) = ProfIst(z, ziz) + CIM(zz, 1, z, ziz)          'ProfiltypVorzeichen
                        Next zz
                    Next ziz
                Next z

                'Initialisieren
                For z = 1 To DesZahl
                    For s = 1 To DesZahl
                        ' CI must return to 1 because ProfIst was just rebuilt for the all-ones
                        ' scenario.
                        CI(z, s) = 1
                    Next s
                Next z

                ' Same walk and test as the reference walk, now against the offset balances.
                For x = 1 To LoopNoMax

                    If BreakFlag = True Then Exit Sub
                    If x Mod 10000 = 0 Then Application.DoEvents()

                    'Szenarium weiterzaehlen
                    LabCounter(1) = LabCounter(1) + 1

                    'Szenarium weiterzaelen
                    For z = 1 To DesZahl - 1
                        If LabCounter(z) > ZusZahl(z) Then
                            LabCounter(z) = 1
                            LabCounter(z + 1) = LabCounter(z + 1) + 1
                        End If
                    Next z

                    'Profil-Pruefungen
                    ok1 = True
                    For z = 1 To DesZahl
                        If cons(z) = False Then

                            '  LabCounter(s) an Profile CI anpassen
                            'Für Plausibilitätspruefung
                            For j = 1 To DesZahl
                                If CI(j, z) <> LabCounter(j) Then
                                    For si = 1 To ZusZahl(z)
                                        ProfIst(z, si) = ProfIst(z, si) - CIM(j, CI(j, z), z, si) + CIM(j, LabCounter(j), z, si)
                                    Next si
                                    CI(j, z) = LabCounter(j)
                                End If
                            Next j
                            nok1 = False

                            If KonFlag = False Then
                                For j = 1 To ZusZahl(z)
                                    If ProfIst(z, j) > ProfIst(z, LabCounter(z)) + Imax Then nok1 = True
                                Next j
                            Else
                                If ProfIst(z, LabCounter(z)) < 0 Then nok1 = True
                            End If

                            If nok1 = True Then ok1 = False
                            If ok1 = False Then Exit For
                        End If
                    Next z

                    If ok1 = True Then

                        'Abzaehlen aller Szenarien
                        LoopNo1 = LoopNo1 + 1

                        'Maximale Anzahl AnaDatei plausibel ?
                        If LoopNo1 <= 10000 Then
                            For z = 1 To DesZahl
                                B(LoopNo1, z) = LabCounter(z)
                            Next z
                        Else
                            ' Same limit of 10000 stored scenarios as for A.
                            MsgBox(X_EinflAna_MaxSzen)
                            frmProgress.Close()
                            Exit Sub
                        End If
                    End If

                Next x

                ' Weights are computed anew for the scenarios of this profile, so gList now
                ' describes B rather than A.
                ReDim SznList(LoopNo1)

                If OptWeight = 1 Then
                    ReDim gList(LoopNo1)
                    For z = 1 To LoopNo1
                        gList(z) = 1
                    Next z
                Else
                    For x = 1 To LoopNo1
                        SznList(x) = ""
                        For z = 1 To DesZahl
                            SznList(x) = SznList(x) & Str(B(x, z))
                        Next z
                    Next x
                    SznZahl = LoopNo1
                    Raumgewichte()
                End If

                'Profil errechnen
                For z = 1 To DesZahl
                    For ziz = 1 To ZusZahl(z)
                        ProfilEinzeln(z, ziz) = 0
                    Next ziz
                Next z

                c2 = 0
                For x = 1 To LoopNo1
                    For z = 1 To DesZahl
                        ProfilEinzeln(z, B(x, z)) = ProfilEinzeln(z, B(x, z)) + gList(x)
                    Next z
                    c2 = c2 + gList(x)
                Next x

                ' AFlag marks whether the profile has any scenario; without one ProfilEinzeln
                ' stays all zero.
                If LoopNo1 > 0 Then
                    For z = 1 To DesZahl
                        For ziz = 1 To ZusZahl(z)
                            ProfilEinzeln(z, ziz) = ProfilEinzeln(z, ziz) / c2
                        Next ziz
                    Next z
                    AFlag(zProf, sProf) = True
                Else
                    AFlag(zProf, sProf) = False
                End If

                For z = 1 To DesZahl
                    For ziz = 1 To ZusZahl(z)
                        ProfAll(zProf, sProf, z, ziz) = ProfilEinzeln(z, ziz)
                        If ProfilAnaType = 2 Then
                            ' Quantitative mode stores the difference in rounded percentage
                            ' points; shares 0.35 against 0.20 give Int(15.5) = 15, and 0.20
                            ' against 0.35 give Int(-14.5) = -15.
                            ErgDat(zProf, sProf, z, ziz) = CInt(Int(100 * (ProfilEinzeln(z, ziz) - ProfilEinzeln1(z, ziz)) + 0.5))
                        Else
                            ErgDat(zProf, sProf, z, ziz) = 0
                            ' Qualitative mode only marks variants that appear under the profile
                            ' but never in the reference (+1) or the reverse (-1).
                            If ProfilEinzeln(z, ziz) > 0 And ProfilEinzeln1(z, ziz) = 0 Then ErgDat(zProf, sProf, z, ziz) = +1
                            If ProfilEinzeln(z, ziz) = 0 And ProfilEinzeln1(z, ziz) > 0 Then ErgDat(zProf, sProf, z, ziz) = -1
                        End If
                    Next ziz
                Next z

            Next sProf
        Next zProf
        frmProgress.Close()

        frmProgress.Close()
        ' After the results are in ErgDat, GenCI(False) is called and the edit form is opened as a
        ' report.
        GenCI(False)
        frmEdit.Show()
        ' The title is built from analysis type and profile type; in quantitative mode it is
        ' replaced completely by X_ProfilQuan.
        If ProfilAnaType = 1 Then frmEdit.Text = X_ProfilQual
        If ProfilType = 1 Then frmEdit.Text = frmEdit.Text & X_ProfilTyp1 Else frmEdit.Text = frmEdit.Text & X_ProfilTyp2
        If ProfilAnaType = 2 Then frmEdit.Text = X_ProfilQuan

        frmEdit.cmdAuf.Visible = False
        frmEdit.cmdAb.Visible = False
        frmEdit.cmdEnde.Visible = False
        frmEdit.cmdDruck.Visible = True
        ' Selecting the first cell and then unselecting it leaves the grid without a highlighted
        ' cell.
        frmEdit.grdEdit.CurrentCell = frmEdit.grdEdit(0, 0)
        frmEdit.grdEdit.CurrentCell.Selected = False
        frmEdit.grdEdit.ReadOnly = True

    End Sub

#End Region

End Module
