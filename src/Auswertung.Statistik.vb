Partial Module Auswertung

    '**************************** Statistik **************************************
    '* In dieser Prozedur werden verschiedene statistische Auswertungen von    *
    '* Daten, die mit einer graphischen Tabelle erfasst worden sind            *
    '* durchgefuehrt und fuer die Ausgabe vorbereitet.                         *
    '*                                                                         *
    '* Die erfassten Daten stehen in der Variablen SznList [] und die          *
    '* Anzahl der Listenelemente in SznZahl. In jedem Listenelement kann string
    '* (lediglich) die Antwort-Information der Befragten gefunden werden. Der
    '* i-te Listeneintrag enthaelt zunaechst auf der Position 1 eine laufende
    '* Nummer, dann den String (es handelt sich um ein "Mehrebenen"-Problem, das
    '* immer auch auf normale Tabellenauswertungen zu transformieren ist): die
    '* j-te Seite enthaelt die Auspraegung (die Antwort des i-ten Befragten) der
    '* j-ten Dimension des Ausgangsproblems, wenn die Lage der Dimension im
    '* String den Parameter der Dimension (Dimensionsabfolge auf dem Datenfeld
    '* bzw. dem Bildschirm) widerspiegelt.
    '*
    '* Als Programmvariable werden benoetigt:
    '*   ZusNameK()  Name der Konsequenzenauspraegungen, als Menue-Popup-String
    '*   DesNameK()          -"-   Designatoren in kurzer Form,
    '*   ZusNameK()          -"-   Konsequenzenauspraegungen
    '*   SznZahl            Zahl der Sznaiualisten
    '*   SznList []         Stringliste bearbeitbar und lesend, enthaelt die
    '*                      Szenarienstrings mit Maskierung
    '*
    '* Berechnet werden:
    '*   YWert ()
    '*
    '***************************************
    Sub Statistik()

        Dim i As Integer ' Laufindex des Zurechnungstableaus
        Dim j As Integer ' Laufindex des Zurechnungstableaus
        Dim n As Integer ' Laufindex "SePos" und "DSeIndex () "
        Dim k As Integer ' Laufindex fuer die Zeilen- bzw. Spaltengrosse des
        ' folgenden
        Dim SZus(,) As Single ' enthaelt die Haeufigkeitstabelle
        Dim Norm As Boolean ' zeigt, ob alle Auspraegungen in den Szenarien auftauchen
        Dim Fehl(199, 9) As Boolean ' zeigt, ob eine Starrwertkonsequenz in den Sn. auauftaucht
        Dim SumF As Integer
        Dim SumS As Integer
        Dim Max As Single
        Dim DimZ As Integer ' Laenge der Position Szenario-Tab

        ReDim SZus(Variable.DesZahl, Variable.ZusZahlM)
        For j = 1 To Variable.DesZahl
            k = Variable.ZusZahl(j)
            For i = 1 To k
                SZus(j, i) = 0
            Next
        Next ' Ini des Zurechnungstableau s
        For j = 1 To Variable.DesZahl
            k = Variable.SznZahl
            For i = 1 To k
                ' The level of dimension j is the single character at position 2*j, so levels run
                ' 1..9. Val yields 0 for a non-digit.
                n = Val(Mid(Variable.SznList(i), (2 * j), 1))
                If Variable.GewFlag Then
                    Max = Variable.gList(i)
                Else
                    Max = 1 ' Aufsummierung der Beobachtungen
                End If
                SZus(j, n) = SZus(j, n) + Max
            Next
        Next
        ' With no scenarios, or weights summing to zero, the Single division below gives Infinity
        ' or NaN instead of raising an error.
        Max = Variable.SznZahl ' alternativer Normierungsfaktor: Summe if Gewichte
        If Variable.GewFlag Then
            Max = 0
            For i = 1 To Variable.SznZahl
                Max = Max + Variable.gList(i)
            Next
        End If
        ' With AbsFlag the baseline is cleared so YWert is absolute. Otherwise YWert is the
        ' difference from the baseline stored by the last AbsFlag run; for example, 55% now
        ' against a stored 40% shows 15.0.
        If Variable.AbsFlag Then
            n = 0
            For j = 1 To Variable.DesZahl
                k = Variable.ZusZahl(j)
                For i = 1 To k
                    n = n + 1
                    Variable.ZWert(n) = 0
                Next
                If j < Variable.DesZahl Then
                    n = n + 1
                    Variable.ZWert(n) = 0
                End If
            Next
        End If ' Ini von Zwert ()
        n = 0
        For j = 1 To Variable.DesZahl
            k = Variable.ZusZahl(j)
            For i = 1 To k
                n = n + 1
                ' YWert is a flat vector with one zero slot between dimensions but none after the
                ' last. Level counts (3,2) use indices 1..3, separator 4, then 5..6.
                Variable.YWert(n) = 100 * SZus(j, i) / Max - Variable.ZWert(n)
            Next
            If j < Variable.DesZahl Then
                n = n + 1
                Variable.YWert(n) = 0
            End If
        Next
        ' YWert(0) holds the last used index, separators included; that is 6 for level counts
        ' (3,2).
        Variable.YWert(0) = n

        If Not Variable.GrafFlag Then ' Ergebnis als Tabelle im Ausgabeschirm
            '' Berechnung der max. Laenge eines Designatornamens:
            DimZ = 0
            For j = 1 To Variable.DesZahl
                If Variable.OptAus1 Then ' auch hier: akt. Auspraegungen verwenden af!
                    If Len(Variable.DesNameK(j)) > DimZ Then DimZ = Len(Variable.DesNameK(j))
                Else
                    If Len(Variable.DesName(j)) > DimZ Then DimZ = Len(Variable.DesName(j))
                End If
            Next
            ''
            With frmSAusgabe.txtAusgabe
                .Text = .Text & vbCrLf
                .Text = .Text & Variable.X_Zusstat3
                If Variable.GewFlag Then
                    .Text = .Text & Variable.X_Zusstat1
                Else
                    .Text = .Text & Variable.X_Zusstat2
                End If
                .Text = .Text & vbCrLf
                .Text = .Text & vbCrLf
                For j = 1 To Variable.DesZahl ' Berechnung der max. Laenge eines Designatornamens
                    If Variable.OptAus1 Then     ' auch hier: akt. Auspraegungen verwenden af!
                        If Len(Variable.DesNameK(j)) > DimZ Then DimZ = Len(Variable.DesNameK(j))
                    Else
                        If Len(Variable.DesName(j)) > DimZ Then DimZ = Len(Variable.DesName(j))
                    End If
                Next
                ' Each level column is 8 characters wide ("   " plus "000.0"). The name and ":"
                ' take DimZ+1 and " %" adds 2, giving DimZ + 8*ZusZahlM + 3.
                .Text = .Text & ("-".PadRight(DimZ + 8 * Variable.ZusZahlM + 3, "-"c)) & vbCrLf
                n = 0
                For j = 1 To Variable.DesZahl
                    ' Values start at DimZ+4 (name, ":" and three spaces), so the 5-character
                    ' headers sit above them.
                    .Text = .Text & (" ".PadRight(DimZ + 4))
                    For i = 1 To Variable.ZusZahlM ' Ausgabe der Zielkriteriennamen
                        .Text = .Text & (Mid$(Variable.ZusNameK(j, i), 1, 5).PadRight(5) & "   ")
                    Next
                    .Text = .Text & vbCrLf
                    If Variable.OptAus1 Then
                        .Text = .Text & (Variable.DesNameK(j).PadRight(DimZ) & ":")
                    Else
                        .Text = .Text & (Variable.DesName(j).PadRight(DimZ) & ":")
                    End If
                    For i = 1 To Variable.ZusZahl(j)
                        n = n + 1
                        .Text = .Text & ("   " & Format(Variable.YWert(n), "000.0"))
                    Next
                    ' Skips the separator slot to stay in step with the YWert layout.
                    If j < Variable.DesZahl Then n = n + 1
                    .Text = .Text & (" %" & vbCrLf)
                    .Text = .Text & (("-".PadRight(DimZ + 8 * Variable.ZusZahlM + 3, "-"c)) & vbCrLf)
                Next

                SumS = 0 ' Bestimmung der Menge W42 (siehe MC-LP)
                For k = 1 To Variable.DesZahl
                    SumS = SumS + Variable.ZusZahl(k)
                Next

                For j = 1 To Variable.DesZahl ' Ini der Matrix Fehl ()
                    For i = 1 To Variable.ZusZahl(j)
                        Fehl(j, i) = False
                    Next
                Next
                For j = 1 To Variable.SznZahl
                    For i = 1 To Variable.DesZahl
                        n = Val(Mid(Variable.SznList(j), (2 * i), 1))
                        ' Marks a level as seen in at least one scenario. Fehl limits this to
                        ' dimension indices up to 199 and levels up to 9.
                        Fehl(i, n) = True
                    Next
                Next
                SumF = 0
                For j = 1 To Variable.DesZahl
                    For i = 1 To Variable.ZusZahl(j)
                        If Fehl(j, i) Then
                            SumF = SumF + 1
                        End If
                    Next
                Next ' Bestimmung der Menge W41
                .Text = .Text & (vbCrLf & Variable.X_VarStat1 & vbCrLf & vbCrLf)
                .Text = .Text & (Variable.X_VarStat2 & Str(SumS) & vbCrLf)
                .Text = .Text & (Variable.X_VarStat3 & Str(SumF) & vbCrLf)
                ' Share of levels that occur at all; for example, 9 of 12 gives 75.0 %.
                .Text = .Text & (Variable.X_VarStat4 & Format((100 * SumF) / SumS, "###.#").PadLeft(5) & " %" & vbCrLf)

                .Text = .Text & (vbCrLf & Variable.X_VarStat5 & vbCrLf & vbCrLf)
                ' Norm stays True only if every level of every dimension occurs in some scenario.
                Norm = True
                ' Suchschleife fuer Menge (41)
                For j = 1 To Variable.DesZahl
                    For i = 1 To Variable.ZusZahl(j)
                        If Fehl(j, i) = False Then
                            .Text = .Text & (Variable.DesName(j) & ": " & Variable.ZusName(j, i) & vbCrLf)
                            Norm = False
                        End If
                    Next
                Next
                If Norm Then .Text = .Text & (Variable.X_VarStat6 & vbCrLf)
            End With
        End If ' Ergebnis als Tabelle im Ausgabeschirm
        If Variable.GrafFlag Then
            Variable.frm = frmGrafik
            Variable.Offset = 0
            Variable.GraphType = 1
            Variable.frm.Show()
        End If
        ' Stores this run as the baseline for later difference runs, with separator slots kept at
        ' 0 to match the YWert layout.
        If Variable.AbsFlag Then ' keine Grafik: einmal relative Gewinnzuwaechse
            n = 0
            For j = 1 To Variable.DesZahl
                k = Variable.ZusZahl(j)
                For i = 1 To k
                    n = n + 1
                    Variable.ZWert(n) = Variable.YWert(n)
                Next
                If j < Variable.DesZahl Then
                    n = n + 1
                    Variable.ZWert(n) = 0
                End If
            Next
        End If

    End Sub

    '********************** KorrAna **************************************
    Sub KorrAna()
        '********************************
        'Kendall's Tau berechnen
        '********************************
        Dim v As Long
        Dim k As Long      ' Laufindizes fuer Konsequenzen-Kdimensionen i, j, k
        Dim stufe_k As Long ' Ausp.-Niveau in k-Dimension
        Dim stufe_l As Long ' Ausp.-Niveau in l-Dimension
        Dim i As Long
        Dim j As Integer
        Dim b As Integer
        Dim p As Single ' Korrelationskoeffizient der Stufen stufe_k und stufe_l
        Dim punkte_i As Single ' Faelle nur mit Stufe stufe_l in Dim. i
        Dim p_k As Single ' Faelle ohne beide Stufen
        Dim punkte_l As Single ' Faelle nur mit Stufe stufe_k in Dim. k
        Dim p_l As Single ' Faelle mit beiden Stufen
        Dim p_static As Single ' Produkt der Randsummen

        ' ReDim discards earlier results; indices 0 are unused.
        ReDim Variable.ErgDat(Variable.DesZahl, Variable.ZusZahlM, Variable.DesZahl, Variable.ZusZahlM)

        ' With fewer than two scenarios ErgDat stays all zero and no grid is shown.
        If Variable.SznZahl < 2 Then
            Exit Sub
        End If
        For k = 1 To (Variable.DesZahl - 1)
            For i = (k + 1) To Variable.DesZahl
                For stufe_k = 1 To Variable.ZusZahl(k)
                    For stufe_l = 1 To Variable.ZusZahl(i)
                        punkte_i = 0
                        p_k = 0
                        punkte_l = 0
                        p_l = 0
                        For v = 1 To Variable.SznZahl
                            j = Val(Mid(Variable.SznList(v), (2 * k), 1))
                            b = Val(Mid(Variable.SznList(v), (2 * i), 1))
                            If j <> stufe_k And b <> stufe_l Then
                                p_k = p_k + 1
                            End If
                            If j = stufe_k And b <> stufe_l Then
                                punkte_l = punkte_l + 1
                            End If
                            If j <> stufe_k And b = stufe_l Then
                                punkte_i = punkte_i + 1
                            End If
                            If j = stufe_k And b = stufe_l Then
                                p_l = p_l + 1
                            End If
                        Next
                        ' A margin is zero when a level occurs in all scenarios or in none, and
                        ' the correlation is then reported as 0.
                        p_static = (p_k + punkte_l) * (punkte_i + p_l) * ( _
                         p_k + punkte_i) * (punkte_l + p_l)
                        If p_static > 0 Then
                            ' Four-field correlation of two indicators, (neither*both -
                            ' onlyK*onlyI) / sqrt(product of the four margins). For example,
                            ' neither=5, both=3, onlyK=1, onlyI=1 gives 14/sqrt(6*4*6*4) = 14/24 ≈
                            ' 0.583.
                            p = (p_k * p_l - punkte_l * punkte_i) / Math.Sqrt(p_static)
                        Else
                            p = 0
                        End If
                        ' Fix truncates toward zero, so 0.583 becomes 58 and -0.587 becomes -58.
                        Variable.ErgDat(k, stufe_k, i, stufe_l) = CInt(Fix(100 * p)) 'in Prozent umrechnen
                        ' The matrix is kept symmetric so either dimension order reads the same
                        ' value.
                        Variable.ErgDat(i, stufe_l, k, stufe_k) = CInt(Fix(100 * p))
                    Next
                Next
            Next
        Next

        ' Each scenario holds one level per dimension, so levels of the same dimension exclude
        ' each other and their pairs are shown as 0.
        For k = 1 To Variable.DesZahl
            For i = 1 To Variable.ZusZahl(k)
                For stufe_k = 1 To Variable.ZusZahl(k)
                    Variable.ErgDat(k, i, k, stufe_k) = 0
                Next
            Next
        Next

        For k = 1 To Variable.DesZahl
            For i = 1 To Variable.ZusZahl(k)
                Variable.AFlag(k, i) = True    ' alles sichtbar
            Next
        Next

        frmProgress.Close()
        Call GenCI(False)
        ' entspricht frmCInput.Show !!
        frmEdit.Show()
        frmEdit.Text = frmMain.mnuKorrelationen.Text & " [%]"

        ' Menus!
        frmEdit.cmdAuf.Visible = False
        frmEdit.cmdAb.Visible = False
        frmEdit.cmdEnde.Visible = False
        frmEdit.cmdDruck.Visible = True
        frmEdit.grdEdit.ReadOnly = True
    End Sub

    ' ************************ KonsStat ******************************************************
    ' In dieser Prozedur wird eine Simulation des Feedback-losen Verhaltens eines Teams mit
    ' maximaler Information bzw. von m Einzelaktoren durchgefuehrt. Ergebnis sind die Verteilungen
    ' der Reihenfolgezahlen (bei Feedback-Informationsstand) von Zielkriterien.
    ' Aktionsraum und Kopplungsmatrizen sind in drei parallelen Variablen eingegeben:
    '
    ' Am ()             Aktionsraum des ganzen Problems
    ' ZusNameK()        Name der Konsequenzenauspraegungen, in Kurzform
    ' DesNameK()        Name der Designatoren
    '
    '
    ' Berechnet werden zwei Felder mit Haeufigkeitsverteilungen; die Ausgabe erfolgt im Ausgabefeld
    '   a ( )           gibt die individuellen Nutzenzuwaechse an
    '   b ( )           gibt die gemeinsamen Nutzenzuwaechse an


    Sub KonsStat()

        ' Simulates every profile (Solver) or N_MonteCarlo random profiles. Per profile it records
        ' the largest unilateral gain, the joint coupling sum and which levels are best responses.
        frmProgress.Show()
        Dim HistF() As Long ' Haeufigkeitsverteilung der individuellen Nutzenzuwaechse
        Dim HistG() As Long ' Haeufigkeitsverteilung der gemeinsamen Nutzenzuwaechse
        Dim Akt() As Integer ' enthaelt immer eine Auskleidung des Aktionsraums mit aktuellen Nutzenzuwaechsen
        Dim AktN() As Integer ' dasselbe fuer die Individualziele
        Dim CorM(,) As Integer ' Summen der Kopplungen je Auspraegung
        Dim i As Long     ' Zaehlvariable f. Dimensionen/ Konsequenzen des Aktionsraums
        Dim j As Long     ' Laufindizes fuer Aktions-/ Konsequenzenauspraegungen
        Dim k As Long
        Dim m_max As Long
        Dim m_Kritrium As Long  ' Zaehlvariable fuer j (gewohl. Kriterien)
        Dim m_Akteur As Long  ' Zaehlvariable fuer i (egewohl. Akteure des Mehrebeneproblems)
        Dim Z As Long              ' laufende Zahl des Ziehens aus Topf
        Dim SumCom As Long ' enthaelt die gemeinsamen Nutzenzuwaechse
        Dim SumInd As Long ' enthaelt die individ. Nutzenzuwaechse
        Dim SumIndMax As Long
        Dim CorFaktor As Long
        Dim FeldSum As Long ' Anzahl der Konsequenzen, mit (0-Konsequenz)
        Dim DimZeile As Long
        Dim val_str As String
        Dim SumOverflow As Single
        Dim Limit As Long
        Dim sStr As String
        Dim fV As Single
        Dim TeilM As Long
        Dim IndAkt As Long
        Dim PufSum As Long
        Dim SE_Schritt As Long ' Anzeigentakt
        Dim R_Haeufigkeit(,) As Double ' Haeufigkeiten der besten Antworten je Auspraegung

        FeldSum = 0 ' Summe der Niveaus
        For i = 1 To Variable.DesZahl
            For j = 1 To Variable.ZusZahl(i)
                For k = 1 To Variable.DesZahl
                    For m_max = 1 To Variable.ZusZahl(k)
                        FeldSum = FeldSum + Math.Abs(Variable.CIM(i, j, k, m_max))
                    Next
                Next
            Next
        Next
        ' FeldSum bounds the magnitude of any sum of distinct CIM entries. HistF therefore covers
        ' individual gains 0..FeldSum, and HistG, offset by FeldSum, covers joint sums
        ' -FeldSum..FeldSum.
        ReDim HistF(FeldSum)
        ReDim HistG(2 * FeldSum)
        For i = 0 To FeldSum
            HistF(i) = 0
        Next
        For i = 0 To (2 * FeldSum)
            HistG(i) = 0
        Next
        ReDim R_Haeufigkeit(Variable.DesZahl, Variable.ZusZahlM)
        For k = 1 To Variable.DesZahl
            For j = 1 To Variable.ZusZahl(k)
                R_Haeufigkeit(k, j) = 0
            Next
        Next
        SumOverflow = 0 ' notwendig, da im Fall der Integeroderflow keine Abfrage des Linewise moeglich!
        For k = 1 To Variable.DesZahl
            SumOverflow = SumOverflow + Math.Log(Variable.ZusZahl(k)) ' s. Diskussionspapier zur Programmierung
        Next

        ' SumOverflow is the natural log of the product of level counts; for example, 4, 3 and 5
        ' levels give ln 60 ≈ 4.09. Comparing logs rejects an exhaustive run before the Long
        ' product below is ever formed.
        If Variable.Solver And SumOverflow > 43.668 Then ' 4266,9 grosse Integer sollen kennzeichnend sein
            frmProgress.Close() ' fuer Integeroverflow! Kann es auch bei Multiplikation geben.
            MsgBox(Variable.X_Overflow)
            Exit Sub
        End If

        If Variable.Solver Then
            Limit = 1
            For m_Akteur = 1 To Variable.DesZahl  ' Produkt der Niveaus
                Limit = Limit * Variable.ZusZahl(m_Akteur)
            Next
        Else
            Limit = Variable.N_MonteCarlo
        End If
        ' Percent of progress per iteration, so the bar reaches 100 at Z = Limit.
        fV = 100 / Limit ' Ausgabenzaehlung
        ReDim Akt(Variable.DesZahl)
        ReDim AktN(Variable.ZusZahlM)

        ' 4. Iteration ueber alle (POV) Aktionen (oder faelle)

        For m_Akteur = 1 To Variable.DesZahl
            Akt(m_Akteur) = 1
        Next
        SE_Schritt = 10000


        ' Starting the first counter at 0 makes the first increment inside the loop produce the
        ' profile (1,1,...,1).
        Akt(1) = 0
        For Z = 1 To Limit 'In der Iteration werden in Akt() die "Fotos" "festgehalten"
            ' UI events are processed only every 10000 iterations.
            If Z Mod SE_Schritt = 0 Then             ' Anzeigenaktualisierung
                Application.DoEvents()
            End If
            frmProgress.pgbAuswertung.Value = Int(fV * Z)
            ' A break returns before frmProgress is closed and before any output is written.
            If Variable.BreakFlag Then
                Exit Sub
            End If
            If Variable.Solver Then
                ' LP-Zielfunktionsprodukt gebildet werded!
                Akt(1) = Akt(1) + 1
                ' Odometer carry: a counter past its level count resets to 1 and bumps the next
                ' one. With level counts (2,3) the steps run (1,1),(2,1),(1,2),(2,2),(1,3),(2,3).
                ' The last counter is never checked, because Limit steps end exactly at the final
                ' profile.
                For m_Akteur = 1 To (Variable.DesZahl - 1) ' korrigierende Aktionenauswahl
                    If Akt(m_Akteur) > Variable.ZusZahl(m_Akteur) Then
                        Akt(m_Akteur) = 1
                        Akt(m_Akteur + 1) = Akt(m_Akteur + 1) + 1
                    End If
                Next
            Else
                For m_Akteur = 1 To Variable.DesZahl
                    ' Rnd is in [0,1), so each level 1..ZusZahl is drawn with equal chance.
                    Akt(m_Akteur) = Int((Variable.ZusZahl(m_Akteur) * Rnd()) + 1)
                Next
            End If
            SumInd = 0
            For m_Akteur = 1 To Variable.DesZahl
                For m_max = 1 To Variable.ZusZahl(m_Akteur)
                    AktN(m_max) = 0
                    For m_Kritrium = 1 To Variable.DesZahl
                        AktN(m_max) = AktN(m_max) + Variable.CIM(m_Kritrium, Akt(m_Kritrium), m_Akteur, m_max)
                    Next
                Next
                For m_max = 1 To Variable.ZusZahl(m_Akteur)
                    ' AktN(m) is the support level m receives from the current profile, so the
                    ' difference is what this dimension would gain by switching to m. SumInd keeps
                    ' the largest gain over all dimensions and starts at 0, so it is never
                    ' negative; 0 means no dimension can improve.
                    If (AktN(m_max) - AktN(Akt(m_Akteur))) > SumInd Then ' Infolge ist der Maximumoperator vor die Iteration gezogen worden.
                        SumInd = AktN(m_max) - AktN(Akt(m_Akteur))
                    End If
                Next
            Next

            HistF(SumInd) = HistF(SumInd) + 1

            ' Maximumbestimmung: Teamsteuerungsverhalten
            SumCom = 0
            For m_Akteur = 1 To Variable.DesZahl
                For m_Kritrium = 1 To Variable.DesZahl
                    ' The joint sum includes pairs within the same dimension (m_Akteur =
                    ' m_Kritrium).
                    SumCom = SumCom + Variable.CIM(m_Akteur, Akt(m_Akteur), m_Kritrium, Akt(m_Kritrium))
                Next
            Next
            ' SumCom adds DesZahl^2 distinct CIM entries, so it lies between -FeldSum and FeldSum.
            ' Adding FeldSum maps it onto the indices 0..2*FeldSum.
            HistG(SumCom + FeldSum) = HistG(SumCom + FeldSum) + 1

            ' ** vorbereitende Maximumbestimmung: Teamsteuerungsverhalten
            For m_Akteur = 1 To Variable.DesZahl
                ' The sentinel assumes every support sum exceeds -10000.
                SumIndMax = -10000
                For m_max = 1 To Variable.ZusZahl(m_Akteur)
                    SumInd = 0
                    For m_Kritrium = 1 To Variable.DesZahl
                        SumInd = SumInd + Variable.CIM(m_Kritrium, Akt(m_Kritrium), m_Akteur, m_max)
                    Next
                    If SumInd > SumIndMax Then
                        SumIndMax = SumInd
                    End If
                Next
                For m_max = 1 To Variable.ZusZahl(m_Akteur)
                    CorFaktor = 0
                    For m_Kritrium = 1 To Variable.DesZahl
                        CorFaktor = CorFaktor + Variable.CIM(m_Kritrium, Akt(m_Kritrium), m_Akteur, m_max)
                    Next
                    ' Every level that ties the maximum is counted, so a row of R_Haeufigkeit can
                    ' exceed Limit and the printed percentages can sum to more than 100.
                    If CorFaktor = SumIndMax Then
                        R_Haeufigkeit(m_Akteur, m_max) = R_Haeufigkeit(m_Akteur, m_max) + 1
                    End If
                Next
            Next
        Next
        ' CorM(a,m) sums all couplings into level m of dimension a from every level of every
        ' dimension, independent of any profile.
        ReDim CorM(Variable.DesZahl, Variable.ZusZahlM)
        For m_Akteur = 1 To Variable.DesZahl
            For m_max = 1 To Variable.ZusZahl(m_Akteur)
                PufSum = 0
                For m_Kritrium = 1 To Variable.DesZahl
                    For j = 1 To Variable.ZusZahl(m_Kritrium)
                        PufSum = PufSum + Variable.CIM(m_Kritrium, j, m_Akteur, m_max)
                    Next
                Next
                CorM(m_Akteur, m_max) = PufSum
            Next
        Next
        frmProgress.Close()
        ' Only one output window is left open.
        If frmSAusgabe.Visible Then
            frmSAusgabe.Close()
        End If
        frmAusgabe.Show()
        frmAusgabe.Text = Variable.X_frmWAusgabe

        ' Prozedur besteht aus Berechnungen jetzt wird ausgegeben!
        ' ************************************************************************
        ' Ausgabe auf dem Schirm der Haeufigkeitstabelle des Feedback-losen
        ' Verhaltens, dazu ist die Stufentiefe zu bestimmen.
        ' ************************************************************************
        If Variable.Solver Then
            sStr = ""
        Else
            sStr = Variable.X_frmSAusgabe_Proto15 & " " & Format(Variable.N_MonteCarlo, "") & vbCrLf & vbCrLf
        End If
        sStr = sStr & Variable.X_KonsStat1 & vbCrLf
        sStr = sStr & vbCrLf ' 14.12.2010
        sStr = sStr & Variable.X_KonsStat2 & vbCrLf
        ' Columns: value, its count, the cumulative count before this row, and the count remaining
        ' after it. For Limit 100 with counts 60, 30, 10 the rows read 60/0/40, 30/60/10 and
        ' 10/90/0.
        TeilM = 0
        IndAkt = Limit
        ' Rows stop at the largest gain that occurred.
        For m_Kritrium = 0 To FeldSum
            If HistF(m_Kritrium) > 0 Then
                SumInd = m_Kritrium
            End If
        Next
        For m_Kritrium = 0 To SumInd
            IndAkt = IndAkt - HistF(m_Kritrium)
            sStr = sStr & "   " & Format(m_Kritrium, "00000") & "         "
            sStr = sStr & Format(HistF(m_Kritrium), "000000") & "         "
            sStr = sStr & Format(TeilM, "000000") & "         "
            sStr = sStr & Format(IndAkt, "000000") & vbCrLf
            TeilM = TeilM + HistF(m_Kritrium)
        Next
        sStr = sStr & vbCrLf
        sStr = sStr & (StrDup(55, "=") & vbCrLf)
        sStr = sStr & vbCrLf
        sStr = sStr & Variable.X_KonsStat3 & vbCrLf
        sStr = sStr & vbCrLf
        sStr = sStr & Variable.X_KonsStat4 & vbCrLf
        TeilM = 0
        IndAkt = Limit
        ' CorFaktor ends as the largest occupied joint value; the downward scan below leaves
        ' SumInd at the smallest. Empty values between them are still printed.
        For m_Kritrium = -FeldSum To FeldSum
            If HistG(m_Kritrium + FeldSum) > 0 Then
                CorFaktor = m_Kritrium
            End If
        Next
        For m_Kritrium = FeldSum To -FeldSum Step -1
            If HistG(m_Kritrium + FeldSum) > 0 Then
                SumInd = m_Kritrium
            End If
        Next
        For m_Kritrium = SumInd To CorFaktor
            IndAkt = IndAkt - HistG(m_Kritrium + FeldSum)
            ' A leading space for non-negative values matches the width of the minus sign in
            ' negative ones.
            If m_Kritrium >= 0 Then
                sStr = sStr & " "
            End If
            sStr = sStr & "  " & Format(m_Kritrium, "00000") & "         "
            sStr = sStr & Format(HistG(m_Kritrium + FeldSum), "000000") & "         "
            sStr = sStr & Format(TeilM, "000000") & "         "
            sStr = sStr & Format(IndAkt, "000000") & vbCrLf
            TeilM = TeilM + HistG(m_Kritrium + FeldSum)
        Next
        sStr = sStr & vbCrLf
        sStr = sStr & (StrDup(55, "=") & vbCrLf)
        sStr = sStr & vbCrLf
        sStr = sStr & Variable.X_KonsStat6 & vbCrLf
        sStr = sStr & vbCrLf
        m_max = 0
        For m_Akteur = 1 To Variable.DesZahl
            For m_Kritrium = 1 To Variable.ZusZahl(m_Akteur)
                If Len(Variable.ZusName(m_Akteur, m_Kritrium)) > m_max Then
                    m_max = Len(Variable.ZusName(m_Akteur, m_Kritrium))
                End If
            Next
        Next
        For m_Akteur = 1 To Variable.DesZahl ' Feld  "cor ()" ausgeben
            sStr = sStr & Variable.DesName(m_Akteur) & vbCrLf
            For m_Kritrium = 1 To Variable.ZusZahl(m_Akteur)
                ' Str puts a space or "-" before the digits, and the extra spaces right-align
                ' magnitudes up to 999 to four characters; for example, 5 becomes "   5" and -5
                ' becomes "  -5".
                val_str = Str(CorM(m_Akteur, m_Kritrium))
                If Math.Abs(CorM(m_Akteur, m_Kritrium)) < 100 Then
                    val_str = " " & val_str
                End If
                If Math.Abs(CorM(m_Akteur, m_Kritrium)) < 10 Then
                    val_str = " " & val_str
                End If
                sStr = sStr & "   " & Variable.ZusName(m_Akteur, m_Kritrium).PadRight(m_max) & ": " & val_str & vbCrLf
            Next
        Next
        sStr = sStr & vbCrLf
        sStr = sStr & (StrDup(55, "=") & vbCrLf)
        sStr = sStr & vbCrLf
        sStr = sStr & Variable.X_KonsStat5 & vbCrLf
        sStr = sStr & vbCrLf
        DimZeile = 0
        For m_Kritrium = 1 To Variable.DesZahl
            If Variable.OptAus1 Then ' auch hier: akt. Auspraegungen verwenden af!
                If Len(Variable.DesNameK(m_Kritrium)) > DimZeile Then DimZeile = Len(Variable.DesNameK(m_Kritrium))
            Else
                If Len(Variable.DesName(m_Kritrium)) > DimZeile Then DimZeile = Len(Variable.DesName(m_Kritrium))
            End If
        Next
        sStr = sStr & "-".PadRight(DimZeile + 8 * Variable.ZusZahlM + 3, "-"c) & vbCrLf
        For m_Akteur = 1 To Variable.DesZahl
            sStr = sStr & " ".PadRight(DimZeile + 4)
            For m_Kritrium = 1 To Variable.ZusZahlM ' Ausgabe der Zielkriteriennamen
                sStr = sStr & Mid$(Variable.ZusNameK(m_Akteur, m_Kritrium), 1, 5).PadRight(5) & "   "
            Next
            sStr = sStr & vbCrLf
            If Variable.OptAus1 Then
                sStr = sStr & Variable.DesNameK(m_Akteur).PadRight(DimZeile) & ":"
            Else
                sStr = sStr & Variable.DesName(m_Akteur).PadRight(DimZeile) & ":"
            End If
            For m_Kritrium = 1 To Variable.ZusZahl(m_Akteur)
                ' Percentage of iterations in which this level was a best response of its
                ' dimension.
                sStr = sStr & "   " & Format(100 * R_Haeufigkeit(m_Akteur, m_Kritrium) / Limit, "000.0")
            Next
            sStr = sStr & " %" & vbCrLf
            sStr = sStr & ("-".PadRight(DimZeile + 8 * Variable.ZusZahlM + 3, "-"c) & vbCrLf)
        Next
        frmAusgabe.txtAusgabe.Text = sStr
        frmAusgabe.Text = Variable.X_frmSAusgabe
    End Sub

End Module
