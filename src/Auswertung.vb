' Finds the attractors of a system whose state is a vector with one state number per descriptor,
' and builds the step matrix grid for the current choice of states. Attraktor walks start states
' (every combination in Solver mode, N_MonteCarlo random ones otherwise), iterates each through
' the module-level Sukzession routine until a state repeats, and collects the distinct cycles with
' their hit counts into a text report in frmAusgabe. GenSchritt lays out frmSchritt.grdSchritt
' with one column and one row per descriptor state, fills in the CIM impact values and a balance
' row, and marks the descriptors whose state Sukzession would change. Both hand states to
' Sukzession only through the shared Suk array, filled before the call and read back after it, and
' GenSchritt also resets the step protocol SukProt.
Partial Module Auswertung

    Private Link1 As String
    Private Link2 As String

    'Generiert die Attraktoren
    Public Sub Attraktor()
        'Die Array Link1(DesZahl) bezeichnet die Systemzustände.
        'Die Array Link2(N) bezeichnet den ersten Systemzustand
        'aller gerade aktuellen Attraktoren.
        Dim Link1(200) As String
        ' Each row of Link2 is one stored attractor, given as its cycle of state strings. The 1000
        ' rows cap the number of distinct attractors, and a run records at most 99 states, well
        ' within the 200 columns.
        Dim Link2(1000, 200) As String
        'Die Array Alle(N) gibt die Anzahl der Zustände eines Attraktors.
        'Die Array AlleZahl(N) gibt die Häufigkeit der Zustände eines Attraktors an.
        Dim AlleZahl(1000) As Long
        Dim Alle(1000) As Long
        'Die Array Vektor(200) enthält als Eingabe-Wert einen Systemzustand
        'und als Ausgabe-Wert den nächsten Systemzustand.
        Dim Vektor(199) As Integer
        ' SVE holds the state being iterated. It is copied into the shared Suk array before each
        ' Sukzession call and read back afterwards. Both arrays are used from index 1 to DesZahl.
        Dim SVE(199) As Integer

        frmProgress.Show()

        'Kontrollvariablen
        Dim i, j, k, l, n, NGesamt, Merker1, i3, M As Long
        Dim i2 As Integer
        Dim Merker2 As Boolean
        Dim T1 As String
        Dim strStern, strBindestrich As String
        Dim Prozent As Single

        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '2. Welche Attraktoren gibt es im Zustandsmaum des Systems?

        'Im Solver-Betrieb kann es Anzahl der Zusammensetzungen N = X1*X2*X3*...*XN
        'des Zustandesmaum so groß werden, daü der Rechner damit überfordert ist.
        'Die Variable Festkommazahlen können nur 2 Mrd. auflösen.
        'Auü dem gleichen Grund kann es zu einer Rundungsungenauigkeit der Ergebnisse kommen.
        'Deshalb muü der Rechenlauf abgefangen werden der Rechner mit der Auflistung
        'der Zustandszahlen überfordert ist.
        Dim IntLoop As Long
        Dim Summe As Single
        Summe = 0
        ' Summing natural logarithms gives ln of the state-space size without multiplying.
        ' Example: 19 descriptors with 9 states each give 19*ln 9 ≈ 41.7, which passes, while 20
        ' give ≈ 43.9 and exceed ln(2^63) ≈ 43.668.
        For IntLoop = 1 To DesZahl
            Summe = Summe + Math.Log(ZusZahl(IntLoop))
        Next IntLoop
        ' Only Solver mode enumerates the full product, so Monte Carlo runs are never stopped by
        ' this check.
        If Solver And Summe > 43.668 Then 'Letzte Zahl ---> Log (2^63)
            frmProgress.Close()
            MsgBox(X_Overflow)
            Exit Sub
        End If

        'Der Systemzustand N ist das Produkt der einzelnen Zustandszahlen:
        If Solver Then
            'Übernahme aus Software-Modell
            NGesamt = 1
            ' The guard above keeps this product within the Long range.
            For i = 1 To DesZahl
                NGesamt = NGesamt * ZusZahl(i)
            Next i
        Else
            'Übernahme aus Schleife Frm_WToleranzuntersuchung
            NGesamt = N_MonteCarlo
        End If

        'Bei einem Durchlauf durch den Zustandsraum hat jeder Zustand die
        'Zustandszahl 1. Im Max-Fall, wenn sich alle Zustandsgröûen ein Mal
        'verändert wurden und auƒ wieder auf 1 gesetzt wurden, hat er die Zustandszahl 2.
        Prozent = 100 / NGesamt
        ' Every count starts at 1 because the run that first stores an attractor is not counted
        ' again later.
        For i = 1 To 1000
            AlleZahl(i) = 1
        Next i
        Merker1 = 0

        For i2 = 1 To DesZahl
            Vektor(i2) = 1
        Next i2
        ' The odometer below adds 1 to position 1 before each run, so starting it at 0 makes the
        ' first enumerated state (1,1,...,1).
        Vektor(1) = 0

        'Der Systemzustand N ist die Anzahl der Durchläufe.
        For i = 1 To NGesamt
            ' Prozent*i reaches 100 on the last run.
            frmProgress.pgbAuswertung.Value = Int(Prozent * i)

            If Solver Then
                ' Odometer step: position 1 counts up and overflows carry into the next position
                ' during the same upward pass. Example with ZusZahl (2,3):
                ' (1,1),(2,1),(1,2),(2,2),(1,3),(2,3), which is exactly NGesamt = 6 runs. The last
                ' position is never wrapped, because the loop stops after NGesamt steps.
                Vektor(1) = Vektor(1) + 1
                For i2 = 1 To DesZahl - 1
                    If Vektor(i2) > ZusZahl(i2) Then
                        Vektor(i2) = 1
                        Vektor(i2 + 1) = Vektor(i2 + 1) + 1
                    End If
                Next i2
            Else
                For i2 = 1 To DesZahl
                    ' Rnd() lies in [0,1), so this yields 1 to ZusZahl. The clamp on the next line
                    ' keeps the upper bound.
                    Vektor(i2) = Int(ZusZahl(i2) * Rnd() + 1)
                    If Vektor(i2) > ZusZahl(i2) Then Vektor(i2) = ZusZahl(i2)
                Next i2
            End If
            For i2 = 1 To DesZahl
                SVE(i2) = Vektor(i2)
            Next i2

            'Die Array Link1 speichert einen Attraktor
            'in Form einer Systemzustandesnummern-Kette.
            j = 1
            Link1(1) = ""
            For i2 = 1 To DesZahl
                ' Str puts a leading space before each non-negative number, so every descriptor
                ' takes two characters, e.g. " 1 3 2". The output code later relies on this
                ' layout.
                Link1(1) = Link1(1) & Str(SVE(i2))
            Next i2

            ' Applies Sukzession repeatedly and records each successor as Link1(j). The loop ends
            ' when the new state repeats an earlier one or after 99 steps (j = 100).
            Do
                j = j + 1
                For i2 = 1 To DesZahl
                    Suk(i2) = SVE(i2)
                Next i2
                Sukzession()
                For i2 = 1 To DesZahl
                    SVE(i2) = Suk(i2)
                Next i2
                Link1(j) = ""
                For i2 = 1 To DesZahl
                    Link1(j) = Link1(j) & Str(SVE(i2))
                Next i2

                k = j - 1
                ' Searches backwards for an earlier copy of the newest state and stops at index 2,
                ' so k = 1 means no match. A return to the start state is therefore caught one
                ' step later. Example: cycle A→B→A starting at A gives Link1 = A,B,A,B. At j=3 the
                ' search ends at k=1, and at j=4 it finds k=2, so the cycle length j-k = 2.
                Do While Link1(k) <> Link1(j) And k > 1
                    k = k - 1
                Loop
            Loop While k = 1 And j < 100

            'Bei der Untersuchung aller Attraktoren wird festgestellt,
            'ob es sich um einen neuen Attraktor handelt.
            Merker2 = False

            ' The first run's cycle is stored without comparison, since there is nothing to
            ' compare it with yet.
            If Merker1 = 0 Then
                Merker1 = 1
                ' The cycle is Link1(k) to Link1(j-1), so it has j-k states. Example: k=3 and j=6
                ' store states 3, 4 and 5. If no repeat occurred within 99 steps, k is 1 and the
                ' 99 recorded states are stored instead.
                Alle(Merker1) = j - k
                For n = 1 To Alle(Merker1)
                    Link2(Merker1, n) = Link1(k - 1 + n)
                Next n

            Else
                Merker2 = True

                ' The new run counts as known if its final state appears in any stored attractor,
                ' and every match raises that attractor's hit count.
                For n = 1 To Merker1
                    For l = 1 To Alle(n)
                        If Link2(n, l) = Link1(j) Then
                            Merker2 = False
                            AlleZahl(n) = AlleZahl(n) + 1
                        End If
                    Next l
                Next n
            End If

            'Gibt es einen neuen Attrakator, wird er endgûltig gespeichert.
            If Merker2 = True Then
                ' Once 1000 attractors are stored, each further new one overwrites slot 1000.
                If Merker1 < 1000 Then Merker1 = Merker1 + 1
                Alle(Merker1) = j - k
                For n = 1 To Alle(Merker1)
                    Link2(Merker1, n) = Link1(k - 1 + n)
                Next n
            End If
        Next i

        'Ende der Attraktorengenerierung
        frmProgress.Close()
        'Generierte Attraktoren in der Ausgabeform ausgeben
        If frmSAusgabe.Visible = True Then frmSAusgabe.Close()
        frmAusgabe.Show()
        frmAusgabe.Text = X_frmWAusgabe

        Dim Ausgabe As String = X_AlleAttraktoren1 & CIMDateiName & ":" & vbCrLf

        ' The header lines depend on KonFlag and Imax. Only one of the three conditions can hold
        ' at a time.
        If KonFlag = False And Imax = 0 Then Ausgabe = Ausgabe & X_frmSAusgabe_Proto2 & vbCrLf
        If KonFlag = True Then Ausgabe = Ausgabe & X_frmSAusgabe_Proto3 & vbCrLf
        If KonFlag = False And Imax > 0 Then Ausgabe = Ausgabe & X_frmSAusgabe_Proto4 & Str(Imax) & vbCrLf

        If FlagBasic = False Then
            If OptSuk = 1 Then Ausgabe = Ausgabe & X_frmOptAus_Suk & ": " & X_frmOptAus_Suk1 & vbCrLf
            If OptSuk = 2 Then Ausgabe = Ausgabe & X_frmOptAus_Suk & ": " & X_frmOptAus_Suk2 & vbCrLf
            If OptSuk = 3 Then Ausgabe = Ausgabe & X_frmOptAus_Suk & ": " & X_frmOptAus_Suk3 & vbCrLf
            If OptSuk = 4 Then Ausgabe = Ausgabe & X_frmOptAus_Suk & ": " & X_frmOptAus_Suk4 & vbCrLf
        End If

        If Solver = False Then Ausgabe = Ausgabe & X_frmSAusgabe_Proto15 & " " & Format(N_MonteCarlo, "") & vbCrLf


        Ausgabe = Ausgabe & vbCrLf

        'Zwangswarhl

        Dim ZWahlOK As Boolean

        ZWahlOK = False

        ' The list of forced states is printed only if at least one descriptor has a nonzero ZWahl
        ' entry.
        For IntLoop = 1 To DesZahl

            If ZWahl(IntLoop) > 0 Then
                ZWahlOK = True
            End If

        Next IntLoop

        If ZWahlOK = True Then

            Ausgabe = Ausgabe & X_frmSAusgabe_Proto6 & vbCrLf

            For IntLoop = 1 To DesZahl
                Ausgabe = Ausgabe & Str(ZWahl(IntLoop))
            Next IntLoop

            Ausgabe = Ausgabe & vbCrLf

        End If

        Ausgabe = Ausgabe & vbCrLf

        ' Merker1 equal to 1000 means the attractor table was filled, so a notice is added to the
        ' report.
        If Merker1 = 1000 Then
            Ausgabe = Ausgabe & X_frmSAusgabe_Proto7 & vbCrLf
            Ausgabe = Ausgabe & vbCrLf
        End If


        'Konstanten definieren
        j = 0
        ' j, l and M become the longest descriptor name, long state name and short state name.
        ' They serve below as column widths.
        For i = 1 To DesZahl
            If Len(DesName(i)) > j Then j = Len(DesName(i))
        Next i

        l = 0
        For i = 1 To DesZahl
            For i3 = 1 To ZusZahl(i)
                If Len(ZusName(i, i3)) > l Then l = Len(ZusName(i, i3))
            Next i3
        Next i

        M = 0
        For i = 1 To DesZahl
            For i3 = 1 To ZusZahl(i)
                If Len(ZusNameK(i, i3)) > M Then M = Len(ZusNameK(i, i3))
            Next i3
        Next i

        strStern = ""
        strBindestrich = ""

        ' The separator lines are sized to the name width plus the long-state width plus 2.
        For n = 1 To j + l + 2
            strStern = strStern & "="
            strBindestrich = strBindestrich & "-"
        Next n

        If OptAus1 = True Or OptAus4 = True Then
            ' The raw state strings take two characters per descriptor, so these separators match
            ' their width. Example: 5 descriptors give 10 characters for " 1 2 3 1 2".
            strStern = StrDup(2 * DesZahl, "=")
            strBindestrich = StrDup(2 * DesZahl, "-")
        End If

        'Ausgabe der Zustandesmaum

        Ausgabe = Ausgabe & vbCrLf

        For i = 1 To Merker1

            Ausgabe = Ausgabe & strStern & vbCrLf
            Ausgabe = Ausgabe & X_AlleAttraktoren2 & Str(i) & vbCrLf

            ' A length of exactly 99 marks a run that found no repeat within the step limit, and
            ' it is reported with a different label.
            If Alle(i) = 99 Then
                Ausgabe = Ausgabe & X_AlleAttraktoren3 & Str(AlleZahl(i)) & vbCrLf
            Else
                Ausgabe = Ausgabe & X_AlleAttraktoren4 & Str(Alle(i)) & vbCrLf
            End If

            Ausgabe = Ausgabe & X_AlleAttraktoren5 & Str(AlleZahl(i)) & vbCrLf
            Ausgabe = Ausgabe & strBindestrich & vbCrLf

            If OptAus1 = True Or OptAus4 = True Then

                If OptAus4 Then
                    For i2 = 1 To DesZahl
                        ' Each initial letter is preceded by a space, so it sits above the
                        ' matching digit of the raw state strings.
                        Ausgabe = Ausgabe & " " & Left(DesName(i2), 1)
                    Next
                    Ausgabe = Ausgabe & vbCrLf
                End If


                ' Prints the raw state strings of the cycle, one per line.
                For i2 = 1 To Alle(i)
                    Ausgabe = Ausgabe & Link2(i, i2) & vbCrLf
                Next i2

                Ausgabe = Ausgabe & strStern & vbCrLf
            End If

            If OptAus2 = True Then
                For i2 = 1 To DesZahl
                    T1 = DesName(i2)
                    ' Names are truncated or padded with spaces to exactly j characters, so the
                    ' colons line up.
                    If Len(T1) > j Then T1 = Mid(T1, 1, j)
                    Do While Len(T1) < j
                        T1 = T1 & " "
                    Loop
                    Ausgabe = Ausgabe & T1 & ": "

                    For n = 1 To Alle(i)
                        ' Character 2*i2 of a state string is descriptor i2's digit. This holds
                        ' while every state number has one digit, and Val turns it back into the
                        ' state index.
                        k = Val(Mid(Link2(i, n), 2 * i2, 1))
                        T1 = ZusNameK(i2, k)
                        If Len(T1) > M Then T1 = Mid(T1, 1, M)
                        Do While Len(T1) < M
                            T1 = T1 & " "
                        Loop
                        Ausgabe = Ausgabe & T1 & " "
                    Next n
                    Ausgabe = Ausgabe & vbCrLf
                Next 'i2
                Ausgabe = Ausgabe & strStern & vbCrLf
            End If

            If OptAus3 = True Then
                For i2 = 1 To DesZahl
                    T1 = DesName(i2)
                    If Len(T1) > j Then T1 = Mid(T1, 1, j)
                    Do While Len(T1) < j
                        T1 = T1 & " "
                    Loop
                    Ausgabe = Ausgabe & T1 & ": "

                    ' A fixed point (one state) shows the long state name. Longer cycles show
                    ' padded short names side by side, one column per cycle step.
                    If Alle(i) = 1 Then
                        k = Val(Mid(Link2(i, 1), 2 * i2, 1))
                        Ausgabe = Ausgabe & ZusName(i2, k)
                    Else
                        For n = 1 To Alle(i)
                            k = Val(Mid(Link2(i, n), 2 * i2, 1))
                            T1 = ZusNameK(i2, k)
                            If Len(T1) > M Then T1 = Mid(T1, 1, M)
                            Do While Len(T1) < M
                                T1 = T1 & " "
                            Loop
                            Ausgabe = Ausgabe & T1 & " "
                        Next n
                    End If
                    Ausgabe = Ausgabe & vbCrLf
                Next i2
                Ausgabe = Ausgabe & strStern & vbCrLf
            End If

            Ausgabe = Ausgabe & vbCrLf
        Next i

        If OptAus4 Then

            Ausgabe = Ausgabe & vbCrLf & vbCrLf

            ' Legend mapping each short descriptor name to its full name and numbered states, used
            ' to read the compact raw output.
            For i = 1 To DesZahl
                Ausgabe = Ausgabe & DesNameK(i) & ": " & DesName(i) & vbCrLf

                ' j is reused as a loop counter here, which is safe because the name width is no
                ' longer needed.
                For j = 1 To ZusZahl(i)
                    Ausgabe = Ausgabe & "  (" & Trim(Str(j)) & ") " & ZusName(i, j) & vbCrLf
                Next j
            Next i
        End If
        'Attraktorenübersicht
        frmAusgabe.txtAusgabe.Text = Ausgabe
        frmAusgabe.Text = X_frmSAusgabe
    End Sub


    Public Sub GenSchritt()
        Dim Link As String
        Dim i, j, k, n, m, zeile, spalte As Integer
        Dim MerkerSpVek As Boolean 'Erlaubt die Spalte und Vektor anzuzeigen
        Dim Merker(,) As Boolean 'Zur Unterdrückung von Nullspalten
        Dim Summe As Integer
        Dim MaxUebergang As Integer


        'Eingabe in Schrittfenster Spalten-Zeilen-Überschriften

        If WahlFlag = False Then
            ' Without a prior choice, each descriptor starts in state 1, unless forcing is on and
            ' ZWahl gives it a forced state.
            j = DesZahl
            For i = 1 To j
                If ZWahl(i) = 0 Or ForceFlag = False Then
                    Wahl(i) = 1
                Else
                    Wahl(i) = ZWahl(i)
                End If
            Next i
        End If

        frmSchritt.cmdTest.Text = X_frmSchritt_cmdTest1
        frmSchritt.cmdKommentar.Text = X_frmSchritt_Komm
        frmSchritt.cmdProt.Text = X_frmSchritt_Prot
        frmSchritt.cmdExport.Text = X_frmSchritt_Exp
        frmSchritt.chkHiddenRows.Text = X_frmSchritt_OptRows

        Dim WerteTabelle As DataGridView
        Dim SchrittTabelle As DataGridView

        frmSchritt.Text = X_frmSchritt

        n = DesZahl

        For i = 1 To DesZahl
            n = n + ZusZahl(i)
        Next i

        'Eigenschaften der SchrittTabelle
        SchrittTabelle = frmSchritt.grdSchritt

        ' Layout: column 0 holds labels, then each descriptor's state columns with one separator
        ' column between descriptors, giving n = DesZahl + sum of states columns. Rows 0-3 are
        ' headers, then one title row plus the state rows per descriptor. Example: ZusZahl (2,3)
        ' gives 7 columns and 11 rows.
        SchrittTabelle.RowCount = n + 4
        SchrittTabelle.ColumnCount = n

        'Berücksichtigt, daß die Schrittgrid Werte erst ab 1 bzw. ab 4 eingesetzt werden.
        'Beginnt mit 0 weil es SchrittTabelle[0, mhi] gibt.

        m = 0
        ' The separator column is skipped only between descriptors, so m stays aligned with the
        ' state columns.
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                m = m + 1
                frmSchritt.grdSchritt(m, 0).Style.BackColor = Color.Black
                frmSchritt.grdSchritt(m, 0).Style.ForeColor = Color.White

                frmSchritt.grdSchritt(m, 3).Style.BackColor = Color.Black
                frmSchritt.grdSchritt(m, 3).Style.ForeColor = Color.White
            Next j
            If i < DesZahl Then m = m + 1
        Next i

        'Kenntlichmachung des Diagonalbereices

        spalte = 4

        ' Here the first grid index is the column and the second is the row. Despite their names,
        ' zeile counts columns and spalte counts rows, with spalte starting at 4 for the first
        ' title row.
        For i = 1 To DesZahl

            zeile = 0

            For j = 1 To DesZahl
                ' Diagonal blocks (a descriptor acting on itself) are shaded only when Diag is 1.
                ' The same test later decides which blocks receive values.
                If i <> j Or Diag = 1 Then

                    For m = 1 To ZusZahl(i)
                        frmSchritt.grdSchritt(0, spalte + m).Style.ForeColor = Color.Gray

                        For n = 1 To ZusZahl(j)
                            frmSchritt.grdSchritt(zeile + n, spalte + m).Style.BackColor = Color.LightGray
                            frmSchritt.grdSchritt(zeile + n, spalte + m).Style.ForeColor = Color.Gray
                        Next n
                    Next m
                End If
                zeile = zeile + ZusZahl(j) + 1
            Next j

            spalte = spalte + ZusZahl(i) + 1

        Next i

        'Zentrierung der Einträge
        For i = 1 To SchrittTabelle.ColumnCount - 1
            SchrittTabelle.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        Next i
        SchrittTabelle.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet

        'Eingabe der Überschriften
        frmSchritt.grdSchritt(0, 0).Value = X_frmSchritt_Titel
        frmSchritt.grdSchritt(0, 3).Value = X_frmSchritt_Bilanz

        spalte = 3
        For i = 1 To DesZahl
            spalte = spalte + 1
            frmSchritt.grdSchritt(0, spalte).Value = DesName(i) & ":"
            For j = 1 To ZusZahl(i)
                spalte = spalte + 1
                frmSchritt.grdSchritt(0, spalte).Value = "   " & ZusName(i, j)
            Next j
        Next i


        'Anzeige der Wahl
        spalte = 0
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                spalte = spalte + 1
                If j = Wahl(i) Then frmSchritt.grdSchritt(spalte, 0).Value = "x"
            Next j
            If i < DesZahl Then spalte = spalte + 1
        Next i

        spalte = 0
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                spalte = spalte + 1
                frmSchritt.grdSchritt(spalte, 1).Value = DesNameK(i)
                frmSchritt.grdSchritt(spalte, 2).Value = ZusNameK(i, j)
            Next j
            If i < DesZahl Then spalte = spalte + 1
        Next i


        'Kenntlichmachung der Leersektoren
        ReDim Merker(DesZahl, DesZahl)
        ' A block whose CIM entries are all zero is marked empty. When OptLeersektor is set, its
        ' values are left out of the grid.
        For i = 1 To DesZahl
            For j = 1 To DesZahl
                MerkerSpVek = True
                For k = 1 To ZusZahl(i)
                    For m = 1 To ZusZahl(j)
                        If CIM(i, k, j, m) <> 0 Then MerkerSpVek = False
                    Next 'm
                Next 'k

                If OptLeersektor = True And MerkerSpVek = True Then
                    Merker(i, j) = False
                Else
                    Merker(i, j) = True
                End If
            Next j
        Next i


        'Eingabe der ganzen ShrittMatrix
        If CIMFlag = True Then

            zeile = 3
            For i = 1 To DesZahl 'i row Vektor
                zeile = zeile + 1 'Vektorzeile

                For j = 1 To ZusZahl(i)
                    zeile = zeile + 1 'Vektorzeile

                    ' Starting at -1 makes the first descriptor's increment land on label column
                    ' 0, so its states begin at column 1. Each later descriptor's increment skips
                    ' the separator column.
                    spalte = -1
                    For k = 1 To DesZahl 'k column Vektor
                        spalte = spalte + 1 'Vektorspalte

                        For m = 1 To ZusZahl(k) 'l spalte Eintrag
                            spalte = spalte + 1 'Spalte

                            If (i <> k Or Diag = 1) And Merker(i, k) = True Then
                                If NumberFlag = 0 Or NumberFlag = 2 Then
                                    Link = Str(CIM(i, j, k, m))
                                Else
                                    Link = ""
                                End If
                                ' In sign mode, the magnitude becomes repeated symbols, e.g. CIM =
                                ' -2 shows a red "--" and a zero leaves the cell empty.
                                If NumberFlag = 1 And CIM(i, j, k, m) > 0 Then 'NumberFlag = 0:, Plus, minus, 0
                                    frmSchritt.grdSchritt(spalte, zeile).Style.ForeColor = Color.Green
                                    Link = StrDup(Math.Abs(CIM(i, j, k, m)), "+")
                                End If
                                If NumberFlag = 1 And CIM(i, j, k, m) < 0 Then
                                    frmSchritt.grdSchritt(spalte, zeile).Style.ForeColor = Color.Red
                                    Link = StrDup(Math.Abs(CIM(i, j, k, m)), "-")
                                End If
                                frmSchritt.grdSchritt(spalte, zeile).Value = Link
                            End If
                        Next 'm
                    Next 'k

                    ' The row of each descriptor's currently chosen state is highlighted across
                    ' all columns.
                    If j = Wahl(i) Then
                        For n = 0 To SchrittTabelle.ColumnCount - 1
                            frmSchritt.grdSchritt(n, zeile).Style.BackColor = Color.Tan
                            frmSchritt.grdSchritt(n, zeile).Style.ForeColor = Color.Black
                        Next n

                    End If

                Next 'j
            Next 'i
        End If

        'Eingabe der Bilanz
        spalte = 0
        For i = 1 To DesZahl
            MaxUebergang = -10000
            For j = 1 To ZusZahl(i)
                Summe = 0

                'Matrixmethode
                For k = 1 To DesZahl
                    ' The balance of target state j of descriptor i is the sum of the impacts of
                    ' every descriptor's chosen state on it. This pass only finds the largest such
                    ' sum.
                    Summe = Summe + CIM(k, Wahl(k), i, j)
                Next k

                If Summe > MaxUebergang Then MaxUebergang = Summe
            Next j

            For j = 1 To ZusZahl(i)
                spalte = spalte + 1

                Summe = 0

                'Matrixmethode
                For k = 1 To DesZahl
                    Summe = Summe + CIM(k, Wahl(k), i, j)
                Next k

                ' Descriptors held by a forced choice get no balance entry.
                If ZWahl(i) = 0 Or ForceFlag = False Then
                    If NumberFlag = 0 Or NumberFlag = 2 Then 'NumberFlag = 0:, Plus, minus, 0
                        Link = Str(Summe)
                    End If

                    ' In sign mode every state with the maximal sum shows [+], ties included.
                    ' Example: sums (2,-1,2) give [+],[-],[+].
                    If NumberFlag = 1 Then
                        If Summe < 0 Then
                            Link = "[-]"
                        Else
                            Link = "[0]"
                        End If
                        If Summe = MaxUebergang Then Link = "[+]"
                    End If

                    frmSchritt.grdSchritt(spalte, 3).Value = Link
                End If
            Next j

            If i < DesZahl Then spalte = spalte + 1
        Next i


        ' Sukzession runs with OptSuk 1 when OptSuk is 5. MerkerSpVek is reused to remember this
        ' so that 5 can be restored afterwards.
        If OptSuk = 5 Then
            MerkerSpVek = True
            OptSuk = 1
        Else
            MerkerSpVek = False
        End If

        For j = 1 To DesZahl
            Suk(j) = Wahl(j)
        Next j
        ' Feeds the chosen states through Sukzession and marks in dark red the balance cells of
        ' every descriptor whose state would change.
        Sukzession()
        spalte = 0
        For i = 1 To DesZahl
            If Wahl(i) <> Suk(i) Then
                For j = 1 To ZusZahl(i)
                    frmSchritt.grdSchritt(spalte + j, 3).Style.BackColor = Color.DarkRed
                Next j
            End If
            spalte = spalte + ZusZahl(i) + 1
        Next i

        If MerkerSpVek = True Then OptSuk = 5

        frmSchritt.grdSchritt.CurrentCell = frmSchritt.grdSchritt(0, 1)

        'Gibt die Grids variable
        WerteTabelle = frmSchritt.grdSchritt
        WerteTabelle.Columns(0).DefaultCellStyle.BackColor = Color.Silver
        WerteTabelle.Rows(0).DefaultCellStyle.BackColor = Color.Silver
        WerteTabelle.Rows(1).DefaultCellStyle.BackColor = Color.Silver
        WerteTabelle.Rows(2).DefaultCellStyle.BackColor = Color.Silver
        WerteTabelle.Rows(3).DefaultCellStyle.BackColor = Color.Silver

        ' The label column and the four header rows stay frozen while the matrix scrolls.
        WerteTabelle.Columns(0).Frozen = True
        WerteTabelle.Rows(0).Frozen = True
        WerteTabelle.Rows(1).Frozen = True
        WerteTabelle.Rows(2).Frozen = True
        WerteTabelle.Rows(3).Frozen = True

        'Gibt die Grids
        frmSchritt.grdSchritt.CurrentCell = frmSchritt.grdSchritt(0, 0)

        WerteTabelle.CurrentCell.Selected = False
        WerteTabelle = Nothing

        'SchrittProtokolldatei
        SukProt = ""
        SukProtNum = 0

        ' The protocol restarts with one line prefixed "000" that lists the chosen states, and its
        ' counter SukProtNum is reset to 0.
        SukProt = "000  "
        For i = 1 To DesZahl
            SukProt = SukProt & Str(Wahl(i))
        Next i
        SukProt = SukProt & vbCrLf

        If SukProtFlag = True Then frmSukProt.txtSukProt.Text = SukProt


        If SukProtFlag = True Then frmSukProt.BringToFront()
    End Sub

End Module
