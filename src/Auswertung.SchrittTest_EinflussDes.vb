' Enumerates scenarios from a cross-impact matrix (CIM) that holds one block per pair of
' descriptors, with one entry per pair of their states. GenSchrittTest runs one succession step
' through Sukzession, which exchanges data with it through the shared Wahl and Suk arrays. It then
' repaints the step grid on frmSchritt from the updated Wahl, runs Sukzession a second time to
' mark which descriptors would still move, and appends the step to the SukProt protocol text.
' ConIdx scores a stored scenario string by its smallest margin between the chosen state and the
' best competing state. Einflussanalyse_Des enumerates every state combination twice: once with
' all descriptors acting and once per descriptor with that descriptor's influence removed. It then
' reports how far the two sets of consistent scenarios differ.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Partial Module Auswertung

    '******************************************************************************
    'Testet Schritt nach Konsistenzkriterium aus (GRDSCHRITT: ja, nein, --)
    '******************************************************************************

    Public Sub GenSchrittTest()
        Dim DesIdx, ZusIdx, CimIdx, CimWert, Maxwert As Integer
        Dim Txt As String
        Dim ColIdx, RowIdx, EinzelNum As Integer
        Dim idx, ValIdx, idx2, ValIdx2 As Integer
        Dim OptSukTmp As Boolean
        ' The grid is hidden while its cells are restyled and is shown again only at the end of
        ' the routine.
        frmSchritt.cmdTest.Text = X_frmSchritt_cmdTest1
        frmSchritt.grdSchritt.Visible = False
        ' Wahl goes into Suk, Sukzession works on Suk, and the result is copied back, so Wahl
        ' holds the choice after one step and all later code uses that updated choice.
        For DesIdx = 1 To DesZahl
            Suk(DesIdx) = Wahl(DesIdx)
        Next
        '******* Wird aktuelle Wahl verschoben?
        Sukzession()
        For DesIdx = 1 To DesZahl
            Wahl(DesIdx) = Suk(DesIdx)
        Next
        ' The grid indexer takes (column, row), so this writes into row 0. State columns are
        ' numbered from 1 with one separator column between descriptors; with 3 and 2 states, the
        ' columns are 1–3, separator 4, and 5–6.
        RowIdx = 0
        For DesIdx = 1 To DesZahl
            For ZusIdx = 1 To ZusZahl(DesIdx)
                RowIdx = RowIdx + 1
                If ZusIdx = Wahl(DesIdx) Then frmSchritt.grdSchritt(RowIdx, 0).Value = "x" Else frmSchritt.grdSchritt(RowIdx, 0).Value = " "
            Next ZusIdx
            If DesIdx < DesZahl Then RowIdx = RowIdx + 1
        Next DesIdx
        '*******CIM zur Verfügung?
        If CIMFlag Then
            ' Row 4 is the header of the first descriptor, and its states follow in rows 5 and up;
            ' each further descriptor adds one header row before its states, mirroring the column
            ' layout.
            RowIdx = 3
            For DesIdx = 1 To DesZahl
                RowIdx = RowIdx + 1
                For ZusIdx = 1 To ZusZahl(DesIdx)
                    RowIdx = RowIdx + 1
                    If ZusIdx = Wahl(DesIdx) Then
                        '*******Aktuell gewählte Zeile tan
                        For ColIdx = 0 To frmSchritt.grdSchritt.ColumnCount - 1
                            frmSchritt.grdSchritt(ColIdx, RowIdx).Style.BackColor = Color.Tan
                            frmSchritt.grdSchritt(ColIdx, RowIdx).Style.ForeColor = Color.Black
                        Next
                    Else
                        '*******Bisher nicht gewählte Zeile in Weiss
                        For ColIdx = 0 To frmSchritt.grdSchritt.ColumnCount - 1
                            frmSchritt.grdSchritt(ColIdx, RowIdx).Style.BackColor = Color.White
                            frmSchritt.grdSchritt(ColIdx, RowIdx).Style.ForeColor = Color.Gray
                        Next ColIdx
                        '*******Deskriptoren-Name in Silber
                        frmSchritt.grdSchritt(0, RowIdx).Style.BackColor = Color.Silver
                        '*******Eingrauen aktuell unterdrückter Zeilen
                        CimIdx = 0
                        For idx = 1 To DesZahl
                            ' Blocks of other descriptors are grayed; with Diag = 1 the row's own
                            ' descriptor block is grayed as well.
                            If DesIdx <> idx Or Diag = 1 Then
                                For ValIdx = 1 To ZusZahl(idx)
                                    frmSchritt.grdSchritt(CimIdx + ValIdx, RowIdx).Style.BackColor = Color.LightGray
                                    frmSchritt.grdSchritt(CimIdx + ValIdx, RowIdx).Style.ForeColor = Color.Gray
                                Next
                            End If
                            CimIdx = CimIdx + ZusZahl(idx) + 1
                        Next
                    End If

                Next
            Next DesIdx
        End If

        '******* Knotengleiche Spalten auswerten
        EinzelNum = 0
        ' For each state of DesIdx, CimWert is the impact sum that the currently chosen states of
        ' all descriptors exert on it. The first pass only finds the maximum, which the second
        ' pass needs for the "[+]" mark.
        For DesIdx = 1 To DesZahl
            MaxWert = -10000
            For ZusIdx = 1 To ZusZahl(DesIdx)
                CimWert = 0
                For idx = 1 To DesZahl
                    CimWert = CimWert + CIM(idx, Wahl(idx), DesIdx, ZusIdx)
                Next
                If CimWert > MaxWert Then MaxWert = CimWert
            Next
            For ZusIdx = 1 To ZusZahl(DesIdx)
                EinzelNum = EinzelNum + 1
                CimWert = 0
                For idx = 1 To DesZahl
                    CimWert = CimWert + CIM(idx, Wahl(idx), DesIdx, ZusIdx)
                Next idx
                ' A descriptor with a forced choice (ZWahl nonzero) keeps its old row 3 text while
                ' ForceFlag is set.
                If ZWahl(DesIdx) = 0 Or ForceFlag = False Then
                    If NumberFlag = 0 Or NumberFlag = 2 Then Txt = Str$(CimWert)
                    ' With NumberFlag = 1, sums of -2, 1 and 3 give "[-]", "[0]" and "[+]". A sum
                    ' equal to the maximum gets "[+]" even when it is negative.
                    If NumberFlag = 1 Then
                        If CimWert < 0 Then
                            Txt = "[-]"
                        Else
                            Txt = "[0]"
                        End If
                        If CimWert = MaxWert Then Txt = "[+]"
                    End If
                    frmSchritt.grdSchritt(EinzelNum, 3).Value = Txt
                End If
            Next
            ' This skips the separator column, so EinzelNum stays aligned with the column
            ' numbering used for row 0.
            If DesIdx < DesZahl Then EinzelNum = EinzelNum + 1
        Next DesIdx

        '******* SukTest
        If OptSuk = 5 Then
            OptSukTmp = True
            OptSuk = 1
        Else
            OptSukTmp = False
        End If
        ' Unlike the first call, the result stays in Suk and is not copied back. Wahl keeps the
        ' displayed step, and Suk only tells whether another step would move a descriptor.
        For DesIdx = 1 To DesZahl
            Suk(DesIdx) = Wahl(DesIdx)
        Next
        '******* Wird aktuelle Wahl verschoben?
        Sukzession()
        EinzelNum = 0
        For DesIdx = 1 To DesZahl
            ' A descriptor whose choice would move again gets its whole row 3 block in dark red; a
            ' stable one gets black.
            If Wahl(DesIdx) <> Suk(DesIdx) Then
                '*******Wahl verschoben
                For ZusIdx = 1 To ZusZahl(DesIdx)
                    frmSchritt.grdSchritt(EinzelNum + ZusIdx, 3).Style.BackColor = Color.DarkRed
                Next
            Else
                '*******Wahl nicht verschoben
                For ZusIdx = 1 To ZusZahl(DesIdx)
                    frmSchritt.grdSchritt(EinzelNum + ZusIdx, 3).Style.BackColor = Color.Black
                Next
            End If
            EinzelNum = EinzelNum + ZusZahl(DesIdx) + 1
        Next DesIdx
        If OptSukTmp Then OptSuk = 5

        ' When the option is off, rows hidden by an earlier call keep their visibility, because
        ' nothing here shows them again.
        If frmSchritt.chkHiddenRows.Checked = True Then


            '******* Eingrauen aktuell unterdrückter Zeilen
            EinzelNum = 4
            ' Only the row of the chosen state of each descriptor stays visible. Within it, other
            ' descriptors' blocks are gray, and its own block and the separators are white; the
            ' column after the last block is left as it is.
            For idx = 1 To DesZahl
                For ValIdx = 1 To ZusZahl(idx)
                    EinzelNum = EinzelNum + 1

                    If ValIdx = Wahl(idx) Then
                        frmSchritt.grdSchritt.Rows(EinzelNum).Visible = True
                        frmSchritt.grdSchritt(0, EinzelNum).Style.BackColor = Color.Silver
                        ColIdx = 0
                        For idx2 = 1 To DesZahl
                            For ValIdx2 = 1 To ZusZahl(idx2)
                                ColIdx = ColIdx + 1
                                If idx <> idx2 Or Diag = 1 Then
                                    frmSchritt.grdSchritt(ColIdx, EinzelNum).Style.BackColor = Color.LightGray
                                Else
                                    frmSchritt.grdSchritt(ColIdx, EinzelNum).Style.BackColor = Color.White
                                End If
                            Next
                            ColIdx = ColIdx + 1
                            If idx2 < DesZahl Then frmSchritt.grdSchritt(ColIdx, EinzelNum).Style.BackColor = Color.White
                        Next

                    Else
                        frmSchritt.grdSchritt.Rows(EinzelNum).Visible = False
                    End If


                Next
                ' This steps over the header row of the next descriptor, the same layout as above.
                EinzelNum = EinzelNum + 1
            Next


        End If
        frmSchritt.grdSchritt.Visible = True
        ' Each protocol line is a three-digit counter followed by the chosen state numbers. Str
        ' puts a leading space before non-negative numbers, which separates them, e.g. "007   1 3
        ' 2".
        SukProtNum = SukProtNum + 1
        SukProt = SukProt + Format$(SukProtNum, "000") + "  "
        For DesIdx = 1 To DesZahl
            SukProt = SukProt + Str(Wahl(DesIdx))
        Next
        SukProt = SukProt + vbCrLf
        ' The protocol text keeps growing even when the window is not shown.
        If SukProtFlag = True Then frmSukProt.txtSukProt.Text = SukProt
        If SukProtFlag Then frmSukProt.BringToFront()

    End Sub

    '******************************************************************************
    'Konsistenzindex für Szenario s berechnen
    '******************************************************************************
    Function ConIdx(S As Integer) As Integer
        ' ConIdx returns the smallest margin, over all descriptors, between the impact sum of the
        ' scenario's state and the best sum of any other state of that descriptor. It also sets
        ' IK_Anzahl as a side effect.
        Dim idx, idx1, idx2, idx3, idx4, Wert As Integer
        'Anzahl D-Werte aus Szenario S übertragen
        Dim DWert(199) As Integer
        Dim i1, Max, i2, KonIdx As Integer
        Dim Mult(199) As Boolean
        ' Mult(idx1) becomes True if any descriptor has a nonzero entry in the CIM column block of
        ' idx1. Descriptors that receive no influence are skipped below.
        For idx1 = 1 To DesZahl
            Mult(idx1) = False
            For idx2 = 1 To DesZahl
                For idx3 = 1 To ZusZahl(idx1)
                    For idx4 = 1 To ZusZahl(idx2)
                        If CIM(idx2, idx4, idx1, idx3) <> 0 Then Mult(idx1) = True
                    Next
                Next
            Next
        Next
        ' The scenario string holds one single-character state number per descriptor, at character
        ' positions 2, 4, 6 and so on.
        For idx = 1 To DesZahl
            DWert(idx) = Val(Mid(SznList(S), 2 * idx, 1))
        Next
        ' If no descriptor qualifies, the sentinel 10000 is returned and IK_Anzahl stays 0.
        KonIdx = 10000
        IK_Anzahl = 0
        For idx1 = 1 To DesZahl
            If ZusZahl(idx1) > 1 And Mult(idx1) Then
                Max = -10000
                For idx3 = 1 To ZusZahl(idx1)
                    Wert = 0
                    For idx2 = 1 To DesZahl
                        Wert = Wert + CIM(idx2, DWert(idx2), idx1, idx3)
                    Next
                    If idx3 = DWert(idx1) Then i1 = Wert
                    If Wert > Max And Not idx3 = DWert(idx1) Then Max = Wert
                Next
                ' With sums of 3 for the scenario's state and 5 and 1 for the others, the margin
                ' is 3 - 5 = -2. If Imax is 1, that descriptor is counted as inconsistent.
                i2 = i1 - Max
                If i2 < KonIdx Then KonIdx = i2
                If i2 < -Imax Then IK_Anzahl = IK_Anzahl + 1
            End If
        Next idx1
        Return KonIdx
    End Function

    '******************************************************************************
    'Prozedur zur Berechnung der Einflussanalyse auf alle Deskriptoren
    '******************************************************************************
    Public Sub Einflussanalyse_Des()
        ' Szen and Szena hold at most 999 scenarios of up to 199 descriptors each, because the
        ' routine stops on the 1000th.
        Dim N As Integer, i1, i2 As Long, MaxValue As Integer, CIMw As Long
        Dim DesIdx(199) As Integer, DesIdxSpeicher(199) As Integer
        Dim Pk As Single, k As Long, l As Integer, ValIdx As Long
        Dim Szen(1000, 199) As Integer
        Dim Szena(1000, 199) As Integer
        Dim SzenAnz As Integer, SzenAnza As Integer
        Dim resultat(199) As Single
        Dim Diff As Long, Kon As Boolean
        Dim MaxW, MaxWa As Single
        Dim DesIdx1, DesIdx2, DesIdx4, idx As Long
        Dim PF As Single
        Dim KonW As Single
        Dim Aktivar(,) As Integer
        Dim AktivNvGs(1000) As Integer
        Dim AktivNvGsa(1000) As Integer


        MaxValue = Integer.MaxValue
        'Progress Form starten
        frmProgress.Show()
        'Prüfen, ob Berechnung des Nennerterms zu Overflow führt
        Pk = 0
        For ValIdx = 1 To DesZahl
            Pk = Pk + Math.Log(ZusZahl(ValIdx))
        Next
        ' 43.668 is ln(2^63), so a log sum below it keeps the Long product Diff under
        ' Long.MaxValue.
        If Pk > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
            Exit Sub
        End If
        'Variationsbreite des Nennerterms bestimmen
        Diff = 1
        ' Diff is the number of all state combinations. The log check above keeps this product
        ' within Long.
        For ValIdx = 1 To DesZahl
            Diff = Diff * ZusZahl(ValIdx)
        Next

        'Berechnung des Einflusses auf den Nenner
        PF = 100 / DesZahl
        ' Aktivar(d, v) holds the impact sum on state v of descriptor d under the current
        ' combination. It is kept up to date incrementally instead of being recomputed for every
        ' combination.
        ReDim DesIdx(DesZahl), Aktivar(DesZahl, ZusZahlM)
        For DesIdx1 = 1 To DesZahl
            DesIdx(DesIdx1) = 1
        Next
        'Szenariobasiert
        DesIdx(1) = 0
        SzenAnz = 0
        ' Aktivar is built here for the all-ones combination. The answer flag skips the
        ' incremental update on the first pass, because the first increment of DesIdx(1) from 0
        ' yields exactly that combination.
        Dim answer As Boolean = False
        'Kreuzwertsummen für das erste Szenario berechnen
        For DesIdx2 = 1 To DesZahl
            For ValIdx = 1 To ZusZahl(DesIdx2)
                Aktivar(DesIdx2, ValIdx) = 0
                For DesIdx1 = 1 To DesZahl
                    Aktivar(DesIdx2, ValIdx) = Aktivar(DesIdx2, ValIdx) + CIM(DesIdx1, 1, DesIdx2, ValIdx)
                Next
            Next
        Next

        'Jedes Szenario weiter durchschreiten
        For i1 = 1 To Diff
            'Prüfen, ob Abbruchbutton gedrückt wurde
            If BreakFlag = True Then Exit Sub
            ' DesIdx counts like an odometer with descriptor 1 as the fastest digit. A single
            ' upward carry pass suffices because each carry is checked after it lands, and the
            ' last descriptor never wraps within Diff steps.
            DesIdx(1) = DesIdx(1) + 1
            'Überlauf zum nächsten Deskriptor
            For DesIdx1 = 1 To DesZahl - 1
                If DesIdx(DesIdx1) > ZusZahl(DesIdx1) Then
                    DesIdx(DesIdx1) = 1
                    DesIdx(DesIdx1 + 1) = DesIdx(DesIdx1 + 1) + 1
                End If
            Next
            'CIM jeweils verschiedener Ausprägungen ersetzen
            If answer = True Then
                ' For each descriptor whose state changed since the previous combination, its old
                ' CIM row contribution is subtracted and the new one added. Only changed
                ' descriptors cost work.
                For DesIdx1 = 1 To DesZahl
                    If DesIdxSpeicher(DesIdx1) <> DesIdx(DesIdx1) Then
                        For DesIdx2 = 1 To DesZahl
                            For ValIdx = 1 To ZusZahl(DesIdx2)
                                'Voherige Kreuzwertanteile rausrechnen
                                Aktivar(DesIdx2, ValIdx) = Aktivar(DesIdx2, ValIdx) - CIM(DesIdx1, DesIdxSpeicher(DesIdx1), DesIdx2, ValIdx)
                                'Aktuelle Kreuzwertanteile reinrechnen
                                Aktivar(DesIdx2, ValIdx) = Aktivar(DesIdx2, ValIdx) + CIM(DesIdx1, DesIdx(DesIdx1), DesIdx2, ValIdx)
                            Next
                        Next
                    End If
                Next
            End If
            For DesIdx1 = 1 To DesZahl
                'Aktuelle Szenarien als vorherige Szenarien übernehmen
                DesIdxSpeicher(DesIdx1) = DesIdx(DesIdx1)
            Next
            answer = True
            N = MaxValue
            Kon = True
            'Jede Zeile durchschreiten
            For DesIdx1 = 1 To DesZahl
                ' CIMw starts very low so that any competing state beats it. A descriptor with a
                ' single state keeps that value, which gives a huge margin that never becomes the
                ' minimum.
                CIMw = -MaxValue
                'Jede Spalte durchschreiten
                For ValIdx = 1 To ZusZahl(DesIdx1)
                    If Not ValIdx = DesIdx(DesIdx1) And Aktivar(DesIdx1, ValIdx) > CIMw Then CIMw = Aktivar(DesIdx1, ValIdx)
                Next
                ' CIMw becomes the chosen state's margin over its best rival, and N tracks the
                ' minimum margin across all descriptors.
                CIMw = Aktivar(DesIdx1, DesIdx(DesIdx1)) - CIMw
                If N > CIMw Then N = CIMw
                If Aktivar(DesIdx1, DesIdx(DesIdx1)) < 0 Then Kon = False
            Next
            ' Without KonFlag, a combination is kept if no margin falls below -Imax. With KonFlag,
            ' it is kept only if no chosen state has a negative impact sum.
            If (KonFlag = False And N >= -Imax) Or (KonFlag = True And Kon = True) Then
                'SzenIdx < 1000 wegen Overflow-Gefahr der Variablen
                SzenAnz = SzenAnz + 1
                ' The routine stops when the 1000th scenario is found, so the array bounds are
                ' never exceeded.
                If SzenAnz = 1000 Then
                    MsgBox(X_EinflAna_MaxSzen)
                    frmProgress.Close()
                    Exit Sub
                End If
                'Konsistentes Szenario speichern
                For DesIdx1 = 1 To DesZahl
                    Szen(SzenAnz, DesIdx1) = DesIdx(DesIdx1)
                Next
            End If
        Next
        ' Each pass repeats the full enumeration with descriptor DesIdx4 exerting no influence:
        ' its CIM rows are left out of Aktivar both at the start and in the updates.
        For DesIdx4 = 1 To DesZahl
            frmProgress.pgbAuswertung.Value = Int(PF * DesIdx4)

            For DesIdx1 = 1 To DesZahl
                DesIdx(DesIdx1) = 1
            Next
            DesIdx(1) = 0
            SzenAnza = 0
            answer = False
            For DesIdx2 = 1 To DesZahl
                For ValIdx = 1 To ZusZahl(DesIdx2)
                    Aktivar(DesIdx2, ValIdx) = 0
                    For DesIdx1 = 1 To DesZahl
                        If Not DesIdx1 = DesIdx4 Then Aktivar(DesIdx2, ValIdx) = Aktivar(DesIdx2, ValIdx) + CIM(DesIdx1, 1, DesIdx2, ValIdx)
                    Next
                Next
            Next
            For i1 = 1 To Diff

                If BreakFlag = True Then Exit Sub
                DesIdx(1) = DesIdx(1) + 1
                For DesIdx1 = 1 To DesZahl - 1
                    If DesIdx(DesIdx1) > ZusZahl(DesIdx1) Then
                        DesIdx(DesIdx1) = 1
                        DesIdx(DesIdx1 + 1) = DesIdx(DesIdx1 + 1) + 1
                    End If
                Next
                If answer = True Then
                    For DesIdx1 = 1 To DesZahl
                        ' Changes of DesIdx4 itself are ignored, so its state still varies but
                        ' never adds impact.
                        If DesIdxSpeicher(DesIdx1) <> DesIdx(DesIdx1) And Not DesIdx1 = DesIdx4 Then
                            For DesIdx2 = 1 To DesZahl
                                For ValIdx = 1 To ZusZahl(DesIdx2)
                                    Aktivar(DesIdx2, ValIdx) = Aktivar(DesIdx2, ValIdx) - CIM(DesIdx1, DesIdxSpeicher(DesIdx1), DesIdx2, ValIdx)
                                    Aktivar(DesIdx2, ValIdx) = Aktivar(DesIdx2, ValIdx) + CIM(DesIdx1, DesIdx(DesIdx1), DesIdx2, ValIdx)
                                Next
                            Next
                        End If
                    Next
                End If
                For DesIdx1 = 1 To DesZahl
                    DesIdxSpeicher(DesIdx1) = DesIdx(DesIdx1)
                Next
                answer = True
                N = MaxValue
                Kon = True
                For DesIdx1 = 1 To DesZahl
                    CIMw = -MaxValue
                    For ValIdx = 1 To ZusZahl(DesIdx1)
                        If Not ValIdx = DesIdx(DesIdx1) And Aktivar(DesIdx1, ValIdx) > CIMw Then CIMw = Aktivar(DesIdx1, ValIdx)
                    Next
                    CIMw = Aktivar(DesIdx1, DesIdx(DesIdx1)) - CIMw
                    If N > CIMw Then N = CIMw
                    If Aktivar(DesIdx1, DesIdx(DesIdx1)) < 0 Then Kon = False
                Next
                If (KonFlag = False And N >= -Imax) Or (KonFlag = True And Kon = True) Then
                    SzenAnza = SzenAnza + 1
                    If SzenAnza = 1000 Then
                        MsgBox(X_EinflAna_MaxSzen)
                        frmProgress.Close()
                        Exit Sub
                    End If

                    For DesIdx1 = 1 To DesZahl
                        Szena(SzenAnza, DesIdx1) = DesIdx(DesIdx1)
                    Next
                End If

            Next
            Dim Akti(,) As Single
            ReDim Akti(SzenAnz, SzenAnza)
            ' If either scenario set is empty, the descriptor gets the largest possible value,
            ' DesZahl.
            If SzenAnz = 0 Or SzenAnza = 0 Then
                resultat(DesIdx4) = DesZahl
            Else
                'Szenario für die Zeile i1
                For i1 = 1 To SzenAnz
                    'Szenario für Spalte i2
                    For i2 = 1 To SzenAnza
                        ' Akti(i1, i2) counts the descriptors on which scenario i1 of the full set
                        ' and scenario i2 of the reduced set agree.
                        N = 0
                        'Gleiche Szenarien zwischen Spalte und Zeile
                        For DesIdx1 = 1 To DesZahl
                            If Szen(i1, DesIdx1) = Szena(i2, DesIdx1) Then N = N + 1
                            Akti(i1, i2) = N
                        Next
                    Next
                Next
                'Funktion um Max aus Akti(i1,i2) zu ermitteln
                For i1 = 1 To SzenAnz
                    ' AktivNvGs(i1) is the best agreement of full scenario i1 with any reduced
                    ' scenario, and MaxW is the average of these.
                    k = 0
                    For i2 = 1 To SzenAnza
                        If Akti(i1, i2) > k Then k = Akti(i1, i2)
                        AktivNvGs(i1) = k
                    Next
                Next

                MaxW = 0
                For i1 = 1 To SzenAnz
                    MaxW = MaxW + AktivNvGs(i1)
                Next
                ' AktivNvGsa (below) does the same from the reduced side, and MaxWa is its
                ' average. The smaller of the two averages is used.
                MaxW = MaxW / SzenAnz
                For i2 = 1 To SzenAnza
                    k = 0
                    For i1 = 1 To SzenAnz
                        If Akti(i1, i2) > k Then k = Akti(i1, i2)
                        AktivNvGsa(i2) = k
                    Next
                Next
                MaxWa = 0
                For i2 = 1 To SzenAnza
                    MaxWa = MaxWa + AktivNvGsa(i2)
                Next
                MaxWa = MaxWa / SzenAnza
                KonW = MaxW
                If MaxWa < MaxW Then KonW = MaxWa
                ' With 4 descriptors, MaxW = 4 and MaxWa = 3.5, the result is 4 - 3.5 = 0.5. A
                ' result of 0 means that every scenario in each set has an exact match in the
                ' other.
                resultat(DesIdx4) = DesZahl - KonW
            End If

        Next
        frmProgress.Close()
        ' l is the longest descriptor name, used to pad the names so the values line up in one
        ' column.
        l = 0
        For idx = 1 To DesZahl
            If Len(DesName(idx)) > l Then l = Len(DesName(idx))
        Next
        frmAusgabe.Show()
        With frmAusgabe.txtAusgabe
            .Text = frmMain.mnuEinflAna.Text + " " + CIMDateiName + ":" + vbCrLf + vbCrLf
            For idx = 1 To DesZahl
                .Text = .Text + DesName(idx).PadRight(l) + ":"
                ' The "000.0" format pads to three integer digits, so 0.5 prints as "000.5".
                .Text = .Text + "   " + Format$(resultat(idx), "000.0")
                .Text = .Text + vbCrLf
            Next
        End With

    End Sub

End Module
