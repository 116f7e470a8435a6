' Builds an HTML report on the current selection Wahl and shows it in frmKomment.webKomment. It
' first computes, for every element, the summed CIM score of its chosen alternative, its best
' competing alternative and the margin between the two, and it collects the elements with a
' negative margin in Route_en. It then writes an intro with the user texts and a colour-coded
' table of all choices. Next comes one section per element, with diagrams drawn by TabDiag from
' the shared G_Diag, P_Diag, B_Diag and Z_Diag globals. The report ends with a ranking table
' sorted by margin and a closing verdict. Wahr_min_des is indexed by element until the final sort
' and by rank through Reihung afterwards, so the per-element sections must run before the sort.
Imports System.Math

Partial Module Auswertung

    Sub Kommentar_es()

        Dim akt_des As Integer
        Dim akt_zus As Integer
        Dim pos_zus As Integer
        Dim pos_des As Integer
        Dim pos_zus1 As Integer
        Dim max_zus As Integer
        Dim akt_dir As Integer
        Dim ist_stark As Integer
        Dim Wahr_min As Integer
        Dim Entscheidung_n As Integer
        ' Pfeil and Pfeil1 count the positive and the negative contributions of whichever list is
        ' being written at the moment.
        Dim Pfeil As Integer
        Dim Pfeil1 As Integer
        Dim G1_Diag As Integer
        Dim sgTIO As Integer
        ' Route_en and z_Symp are filled in parallel from slot 1: Route_en(k) is the k-th element
        ' with a negative margin and z_Symp(k) is its best competing alternative. Every array here
        ' is read at indices up to DesZahl, so DesZahl must stay at or below 199.
        Dim Route_en() As Integer = New Integer(199) {}
        ' Best_zus(i) holds the highest-scoring alternative of element i other than the chosen
        ' one. Wahr_min_des(i) holds the chosen score minus that competitor's score. Both stay 0
        ' for an element with a single alternative, because its competitor loop never runs.
        Dim Best_zus() As Integer = New Integer(199) {}
        Dim Wahr_min_des() As Integer = New Integer(199) {}
        Dim Reihung() As Integer = New Integer(199) {}
        Dim z_Symp() As Integer = New Integer(199) {}
        Dim zaehl As Integer
        Dim flag As Boolean
        Dim flag2 As Boolean
        Dim flag_Einfluss As Boolean
        Dim flag_Rand_z As Boolean
        Dim flag_Rand_d As Boolean
        ' flag_eindeutig(i) is True when no CIM entry points at any alternative of element i.
        Dim flag_eindeutig(199) As Boolean
        Dim ergebnis_txt As String
        Dim ergebnis_text As String
        Dim zeile As Integer

        frmKomment.Text = X_frmSchritt_Komm

        ' flag_Rand_d records whether the choice table shows a row with only one alternative, and
        ' flag_Rand_z whether it shows a row fixed through ZWahl under ForceFlag. They select the
        ' footnotes after the table and the notes above the ranking table.
        flag_Rand_z = False
        flag_Rand_d = False

        'Texterzeugung

        '----------------------------------------

        ergebnis_txt = "<html><table><tr><td bgcolor='#408080'><font face='Arial' size='+1'><center><b>ScenarioWizard</b></center></font></td></tr><tr><td><br><br>"
        ergebnis_txt = ergebnis_txt & "<center><b><font size='+1'>" & X_Report(01) & "</font></center></b><br><br>"

        If Texte(0, 0) <> "" Then ' Mit Kommentar zum Primäranliegen?
            ergebnis_txt = ergebnis_txt & "<b>" & X_PInfo & "</b><br>"
            ergebnis_txt = ergebnis_txt & Texte(0, 0) & "<br><br>"
        End If

        flag = False
        ' A first pass only detects whether any element text in column 0 of Texte exists. If one
        ' does, the second pass lists every element and puts X_Report(04) in place of each empty
        ' text, so the list stays complete.
        For akt_des = 1 To DesZahl ' Mit Kommentaren zu Desideraten
            If Texte(akt_des, 0) <> "" Then flag = True
        Next akt_des

        If flag = True Then

            ergebnis_txt = ergebnis_txt & "<b>" & X_Report(02) & "</b><br>"
            ergebnis_txt = ergebnis_txt & X_Report(03) & "<br><br>"
            For akt_des = 1 To DesZahl
                If Texte(akt_des, 0) = "" Then
                    ergebnis_text = X_Report(04)
                Else
                    ergebnis_text = Texte(akt_des, 0)
                End If
                ergebnis_txt = ergebnis_txt & "<i>" & X_Report(05) & " '" & DesName(akt_des) & "': </i>" & ergebnis_text & "<br><br>"
            Next akt_des

            ergebnis_txt = ergebnis_txt & "<br><b>" & X_Report(06) & "</b><br>"

        End If

        ' For each element akt_zus, ist_stark sums the CIM entries from each element's chosen
        ' alternative, the element itself included, onto the chosen alternative of akt_zus. Every
        ' other alternative is scored the same way; the best one sets Best_zus, and the margin
        ' becomes ist_stark minus its score. Example: if the chosen alternative scores 5 and the
        ' competitors score 3 and 7, Best_zus is the one scoring 7 and the margin is -2.
        For akt_zus = 1 To DesZahl

            ist_stark = 0
            For akt_des = 1 To DesZahl
                ist_stark = ist_stark + CIM(akt_des, Wahl(akt_des), akt_zus, Wahl(akt_zus))
            Next akt_des
            ' -30000 lies below any reachable score, so the first competitor always becomes the
            ' initial best. The strict comparison below keeps the earliest of several equally
            ' scored competitors.
            max_zus = -30000
            For pos_zus = 1 To ZusZahl(akt_zus)
                If pos_zus <> Wahl(akt_zus) Then
                    Wahr_min = 0
                    For akt_des = 1 To DesZahl
                        Wahr_min = Wahr_min + CIM(akt_des, Wahl(akt_des), akt_zus, pos_zus)
                    Next akt_des
                    If Wahr_min > max_zus Then
                        max_zus = Wahr_min
                        Best_zus(akt_zus) = pos_zus
                        Wahr_min_des(akt_zus) = ist_stark - Wahr_min
                    End If
                End If
            Next pos_zus
        Next akt_zus

        'Bestimmung der Rangfolge in der TIO

        Entscheidung_n = 0
        ' Collects, in ascending element order, every element whose chosen alternative is beaten,
        ' that is not fixed by ZWahl under ForceFlag and that has more than one alternative;
        ' Entscheidung_n ends as their count. The per-element loop later selects exactly these
        ' elements in the same order, which is what lets RouteZaehler walk Route_en in step with
        ' akt_des.
        For akt_des = 1 To DesZahl
            If Wahr_min_des(akt_des) < 0 And (ZWahl(akt_des) = 0 Or ForceFlag = False) And ZusZahl(akt_des) > 1 Then
                Entscheidung_n = Entscheidung_n + 1
                Route_en(Entscheidung_n) = akt_des
                z_Symp(Entscheidung_n) = Best_zus(akt_des)
            End If
        Next akt_des

        ' flag_eindeutig(i) becomes True only when every CIM entry from any alternative of any
        ' element, i itself included, onto any alternative of i is zero. Such an element
        ' necessarily has margin 0. It gets a one-line section and is left out of the ranking
        ' table.
        For akt_des = 1 To DesZahl
            flag2 = True
            For akt_zus = 1 To DesZahl
                For pos_zus = 1 To ZusZahl(akt_zus)
                    For pos_des = 1 To ZusZahl(akt_des)
                        If CIM(akt_zus, pos_zus, akt_des, pos_des) <> 0 Then
                            flag2 = False
                        End If
                    Next pos_des
                Next pos_zus
            Next akt_zus
            flag_eindeutig(akt_des) = flag2
        Next akt_des

        ' flag2 now records whether at least one element has no incoming entry. Nothing changes it
        ' before the notes above the ranking table read it.
        flag2 = False
        For akt_des = 1 To DesZahl
            If flag_eindeutig(akt_des) Then flag2 = True
        Next akt_des

        ' Begin des eigentlichen Kommentars

        ergebnis_txt = ergebnis_txt & X_Report(07)

        If Entscheidung_n = 0 Then

            ergebnis_txt = ergebnis_txt & X_Report(08)

        Else

            If Entscheidung_n = 1 Then
                ergebnis_txt = ergebnis_txt & X_Report(09) & DesName(Route_en(1)) & X_Report(10)
            End If

            If Entscheidung_n > 1 Then
                ergebnis_txt = ergebnis_txt & X_Report(11)
                For zaehl = 1 To Entscheidung_n
                    ergebnis_txt = ergebnis_txt & "'" & DesName(Route_en(zaehl)) & "'"
                    ' Names are separated by commas, and the last two are joined by X_Report(12).
                    ' With three names the result is 'A', 'B' X_Report(12) 'C'.
                    If zaehl < Entscheidung_n - 1 Then ergebnis_txt = ergebnis_txt & ", "
                    If zaehl = Entscheidung_n - 1 Then ergebnis_txt = ergebnis_txt & X_Report(12)
                Next zaehl
                ergebnis_txt = ergebnis_txt & X_Report(13)
            End If

        End If

        'Theaterbeschreibung
        'Verbindungen
        ergebnis_txt = ergebnis_txt & "<br><br><b>" & X_Report(14) & "</b> " & X_Report(15) & "<br><br><table border=1 cellpadding=4> "

        ' Each element gets one row, and the colour of its value cell shows its case. The cases
        ' are checked in this order: a single alternative, a fixed choice under ForceFlag, a
        ' negative margin, and otherwise neutral. Because the single-alternative test comes first,
        ' such an element never sets flag_Rand_z.
        For akt_des = 1 To DesZahl

            If (ZusZahl(akt_des) = 1) Then
                flag_Rand_d = True
                ergebnis_txt = ergebnis_txt & "<tr><td bgcolor='#DDDDDD'>" & DesName(akt_des) & ":</td><td bgcolor='#FFFFD0'>" & ZusName(akt_des, Wahl(akt_des)) & "</td></tr>"
            Else
                If (ZWahl(akt_des) > 0 And ForceFlag) Then
                    ergebnis_txt = ergebnis_txt & "<tr><td bgcolor='#DDDDDD'>" & DesName(akt_des) & ":</td><td bgcolor='#B0E0E0'>" & ZusName(akt_des, Wahl(akt_des)) & "</td></tr>"
                    flag_Rand_z = True
                Else
                    If Wahr_min_des(akt_des) < 0 Then
                        ergebnis_txt = ergebnis_txt & "<tr><td bgcolor='#DDDDDD'>" & DesName(akt_des) & ":</td><td bgcolor='#F0C0B0'>" & ZusName(akt_des, Wahl(akt_des)) & "</td></tr>"
                    Else
                        ergebnis_txt = ergebnis_txt & "<tr><td bgcolor='#DDDDDD'>" & DesName(akt_des) & ":</td><td bgcolor='#EEEEEE'>" & ZusName(akt_des, Wahl(akt_des)) & "</td></tr>"
                    End If
                End If
            End If

        Next akt_des

        ergebnis_txt = ergebnis_txt & "</table><br>"

        ergebnis_txt = ergebnis_txt & X_Report(16)

        If EssayFlag = True Then
            ergebnis_txt = ergebnis_txt & X_Report(17)
        End If

        ergebnis_txt = ergebnis_txt & ". "

        ' The footnotes depend on which special rows the table showed. X_Report(19) is used when
        ' both kinds occurred, and X_Report(20) when only single-alternative rows did.
        If flag_Rand_z = True Then
            ergebnis_txt = ergebnis_txt & X_Report(18)
        End If

        If flag_Rand_d = True Then
            If flag_Rand_z = True Then
                ergebnis_txt = ergebnis_txt & X_Report(19)
            Else
                ergebnis_txt = ergebnis_txt & X_Report(20)
            End If
        End If

        ergebnis_txt = ergebnis_txt & "<br><br>"

        'die einzelnen Routen

        Dim DiagrammNr As Integer = 0
        ' DiagrammNr numbers the diagrams actually drawn, across both branches. RouteZaehler is
        ' the position in Route_en of the current element in the Else branch.
        Dim RouteZaehler As Integer = 0

        ' The sections read Wahr_min_des by element index, so this loop must finish before the
        ' sort below reorders that array.
        For akt_des = 1 To DesZahl

            ' A non-negative margin gets the standard commentary. A negative margin of a factor not
            ' fixed under ForceFlag takes the Else branch, which also explains the stronger
            ' alternative.
            If Wahr_min_des(akt_des) >= 0 Or (ZWahl(akt_des) > 0 And ForceFlag) Then

                ' Fixed elements reach this branch through the Or above only to be skipped here.
                ' Single-alternative elements are skipped too, so neither kind gets a section.
                If (ZusZahl(akt_des) > 1) And (ZWahl(akt_des) = 0 Or ForceFlag = False) Then

                    ergebnis_txt = ergebnis_txt & "<br><b>" & X_Report(05) & " '" & DesName(akt_des) & "'</b><br>"


                    ' flag is reused here: it becomes True when any text exists in column akt_des
                    ' of Texte.
                    flag = False
                    ' Prüfung, ob Kommentare zu Desideraten existieren
                    For akt_zus = 1 To DesZahl
                        If Texte(akt_zus, akt_des) <> "" Then
                            flag = True
                        End If
                    Next akt_zus

                    If flag Then 'Es folgt der Zusatzcontrolling-Text
                        ergebnis_txt = ergebnis_txt & X_Report(21) & DesName(akt_des) & X_Report(22) & "<br><br>"
                        ' Lists the text of each element akt_zus whose chosen alternative has a
                        ' non-zero CIM entry onto any alternative of akt_des. Elements without
                        ' such an entry are skipped even if they have a text, and a listed element
                        ' without a text shows X_Report(04).
                        For akt_zus = 1 To DesZahl
                            flag_Einfluss = False
                            For pos_zus = 1 To ZusZahl(akt_des)
                                If CIM(akt_zus, Wahl(akt_zus), akt_des, pos_zus) <> 0 Then
                                    flag_Einfluss = True
                                End If
                            Next pos_zus
                            If Texte(akt_zus, akt_des) = "" Then
                                ergebnis_text = X_Report(04)
                            Else
                                ergebnis_text = Texte(akt_zus, akt_des)
                            End If
                            If flag_Einfluss Then ergebnis_txt = ergebnis_txt & "<i>" & X_Report(23) & DesName(akt_zus) & "': </i>" & ergebnis_text & "<br><br>"
                        Next akt_zus
                    End If

                    ' Hauptkommentar

                    If flag_eindeutig(akt_des) Then

                        ergebnis_txt = ergebnis_txt & X_Report(24) & DesName(akt_des) & X_Report(25) & ZusName(akt_des, Wahl(akt_des)) & X_Report(26) & " <br>"

                    Else

                        ergebnis_txt = ergebnis_txt & X_Report(21) & DesName(akt_des)
                        ergebnis_txt = ergebnis_txt & X_Report(28) & ZusName(akt_des, Wahl(akt_des))

                        ' Positive contributions to the chosen alternative go into slots 1 to
                        ' G1_Diag of the shared G_Diag, P_Diag and B_Diag arrays as source
                        ' element, sign +1 and value. The negative pass below appends after them,
                        ' so this pass must run first.
                        Pfeil = 0
                        For akt_zus = 1 To DesZahl
                            If CIM(akt_zus, Wahl(akt_zus), akt_des, Wahl(akt_des)) > 0 Then
                                Pfeil = Pfeil + 1
                                G_Diag(Pfeil) = akt_zus
                                P_Diag(Pfeil) = 1
                                B_Diag(Pfeil) = CIM(akt_zus, Wahl(akt_zus), akt_des, Wahl(akt_des))
                            End If
                        Next akt_zus
                        G1_Diag = Pfeil

                        If Pfeil = 0 Then
                            ergebnis_txt = ergebnis_txt & X_Report(29)
                        Else
                            If Pfeil = 1 Then
                                ergebnis_txt = ergebnis_txt & X_Report(30) & "<br><ul>"
                            Else
                                ergebnis_txt = ergebnis_txt & X_Report(31) & "<br><ul>"
                            End If
                            For akt_zus = 1 To DesZahl
                                ' zeile is reused to hold each single contribution. Str puts a
                                ' leading space before non-negative numbers and a minus sign
                                ' before negative ones.
                                zeile = CIM(akt_zus, Wahl(akt_zus), akt_des, Wahl(akt_des))
                                If zeile > 0 Then
                                    ergebnis_txt = ergebnis_txt & "<li>" & DesName(akt_zus) & ": " & ZusName(akt_zus, Wahl(akt_zus)) & X_Report(32) & Str(zeile) & ") </li>"
                                End If
                            Next akt_zus
                            ergebnis_txt = ergebnis_txt & "</ul>"
                        End If


                        ' Negative contributions fill slots G1_Diag+1 to Z_Diag with sign -1, so
                        ' Z_Diag is the number of filled entries. Slot 0 of G_Diag then names the
                        ' target element, and B_Diag(0) receives the total just before drawing.
                        ' Entries beyond Z_Diag keep values left from earlier elements.
                        Pfeil = 0
                        For akt_zus = 1 To DesZahl
                            If CIM(akt_zus, Wahl(akt_zus), akt_des, Wahl(akt_des)) < 0 Then
                                Pfeil = Pfeil + 1
                                G_Diag(G1_Diag + Pfeil) = akt_zus
                                P_Diag(G1_Diag + Pfeil) = -1
                                B_Diag(G1_Diag + Pfeil) = CIM(akt_zus, Wahl(akt_zus), akt_des, Wahl(akt_des))
                            End If
                        Next akt_zus
                        Z_Diag = G1_Diag + Pfeil
                        G_Diag(0) = akt_des
                        If Pfeil = 0 Then
                            ergebnis_txt = ergebnis_txt & X_Report(33)
                        Else
                            If Pfeil = 1 Then
                                ergebnis_txt = ergebnis_txt & X_Report(34) & "<br><ul>"
                            Else
                                ergebnis_txt = ergebnis_txt & X_Report(35) & "<br><ul>"
                            End If
                            For akt_zus = 1 To DesZahl
                                zeile = CIM(akt_zus, Wahl(akt_zus), akt_des, Wahl(akt_des))
                                If zeile < 0 Then
                                    ergebnis_txt = ergebnis_txt & "<li>" & DesName(akt_zus) & ": " & ZusName(akt_zus, Wahl(akt_zus)) & X_Report(32) & Str(zeile) & ")</li>"
                                End If
                            Next akt_zus
                            ergebnis_txt = ergebnis_txt & "</ul>"
                        End If

                        ' This total equals the ist_stark computed earlier for this element, since
                        ' it sums the same entries. A positive total gets an explicit '+' and a
                        ' zero total gets none, so a total of 4 prints as '+' followed by Str's '
                        ' 4'.
                        zeile = 0
                        For akt_zus = 1 To DesZahl
                            zeile = zeile + CIM(akt_zus, Wahl(akt_zus), akt_des, Wahl(akt_des))
                        Next akt_zus
                        If zeile > 0 Then
                            ergebnis_text = "+"
                        Else
                            ergebnis_text = ""
                        End If

                        ergebnis_txt = ergebnis_txt & X_Report(36) & ergebnis_text & Str(zeile) & ". "
                        If zeile > 0 Then ergebnis_txt = ergebnis_txt & X_Report(37)

                        ' A diagram is drawn only when there are 1 to 10 contributions. TabDiag(0)
                        ' is called after B_Diag(0) is set, and its output is read from T_Diag.
                        ' With no contributions or more than ten, no diagram appears and
                        ' DiagrammNr does not advance, so the caption numbers stay consecutive.
                        If Z_Diag > 0 And Z_Diag < 11 Then

                            DiagrammNr = DiagrammNr + 1
                            B_Diag(0) = zeile
                            TabDiag(0)
                            ergebnis_txt = ergebnis_txt & "<br><br><br>" & T_Diag
                            ergebnis_txt = ergebnis_txt & "<b>" & X_Report(38) & Str(DiagrammNr) & ":</b> " & X_Report(39) & DesName(akt_des) & ": " & ZusName(akt_des, Wahl(akt_des)) & "'" & X_Report(40) & ".<br><br><br>"

                        End If

                        ' die einzelnen Desiderata

                        If ZusZahl(akt_des) = 2 Then
                            ergebnis_txt = ergebnis_txt & X_Report(42) & "<br>"
                        Else
                            ergebnis_txt = ergebnis_txt & X_Report(43) & "<br>"
                        End If

                        ' Each competing alternative is scored like the chosen one: Pfeil counts
                        ' its positive entries and Wahr_min sums all entries onto pos_zus. With no
                        ' positive entry, only X_Report(45) follows and no list is opened. The
                        ' item loop then adds nothing, and the closing tag is written only when a
                        ' list was opened.
                        For pos_zus = 1 To ZusZahl(akt_des)
                            If pos_zus <> Wahl(akt_des) Then

                                Pfeil = 0
                                Wahr_min = 0
                                For akt_zus = 1 To DesZahl
                                    If CIM(akt_zus, Wahl(akt_zus), akt_des, pos_zus) > 0 Then Pfeil = Pfeil + 1
                                    Wahr_min = Wahr_min + CIM(akt_zus, Wahl(akt_zus), akt_des, pos_zus)
                                Next akt_zus
                                If Pfeil = 0 Then
                                    ergebnis_txt = ergebnis_txt & "<br>" & X_Report(44) & ZusName(akt_des, pos_zus) & X_Report(45)
                                Else
                                    ergebnis_txt = ergebnis_txt & "<br>" & X_Report(44) & ZusName(akt_des, pos_zus)
                                    If Pfeil = 1 Then
                                        ergebnis_txt = ergebnis_txt & X_Report(46) & "<br><ul>"
                                    Else
                                        ergebnis_txt = ergebnis_txt & X_Report(47) & "<br><ul>"
                                    End If
                                End If
                                For akt_zus = 1 To DesZahl
                                    zeile = CIM(akt_zus, Wahl(akt_zus), akt_des, pos_zus)
                                    If zeile > 0 Then
                                        ergebnis_txt = ergebnis_txt & "<li>" & DesName(akt_zus) & ": " & ZusName(akt_zus, Wahl(akt_zus)) & X_Report(32) & Str(zeile) & ")</li>"
                                    End If
                                Next akt_zus
                                If Pfeil > 0 Then ergebnis_txt = ergebnis_txt & "</ul>"

                                ' Pfeil is reset to count the negative entries, and the closing
                                ' tag again depends on this count.
                                Pfeil = 0
                                For akt_zus = 1 To DesZahl
                                    If CIM(akt_zus, Wahl(akt_zus), akt_des, pos_zus) < 0 Then Pfeil = Pfeil + 1
                                Next akt_zus
                                If Pfeil = 0 Then
                                    ergebnis_txt = ergebnis_txt & X_Report(48)
                                Else
                                    If Pfeil = 1 Then
                                        ergebnis_txt = ergebnis_txt & X_Report(49) & "<br><ul>"
                                    Else
                                        ergebnis_txt = ergebnis_txt & X_Report(50) & "<br><ul>"
                                    End If
                                    For akt_zus = 1 To DesZahl
                                        zeile = CIM(akt_zus, Wahl(akt_zus), akt_des, pos_zus)
                                        If zeile < 0 Then
                                            ergebnis_txt = ergebnis_txt & "<li>" & DesName(akt_zus) & ": " & ZusName(akt_zus, Wahl(akt_zus)) & X_Report(32) & Str(zeile) & ")</li>"
                                        End If
                                    Next akt_zus
                                End If
                                If Pfeil > 0 Then ergebnis_txt = ergebnis_txt & "</ul>"
                                ' Trim removes the space that Str puts before a non-negative
                                ' total.
                                ergebnis_txt = ergebnis_txt & X_Report(51) & Trim(Str(Wahr_min)) & X_Report(52)

                                ' pos_zus1 is the last competing alternative: ZusZahl, or one less
                                ' when the chosen alternative is the last. A break follows every
                                ' competitor except the last competitor of the last element.
                                ' Example: with three alternatives and the third chosen, pos_zus1
                                ' is 2.
                                pos_zus1 = ZusZahl(akt_des)
                                If Wahl(akt_des) = ZusZahl(akt_des) Then
                                    pos_zus1 = ZusZahl(akt_des) - 1
                                End If
                                If akt_des < DesZahl Or pos_zus < pos_zus1 Then
                                    ergebnis_txt = ergebnis_txt & "<br>"
                                End If

                            End If

                        Next pos_zus
                        ergebnis_txt = ergebnis_txt & "<br>"

                        If ZusZahl(akt_des) = 2 Then
                            ergebnis_txt = ergebnis_txt & X_Report(53)
                        Else
                            ergebnis_txt = ergebnis_txt & X_Report(54)
                        End If

                        ergebnis_txt = ergebnis_txt & ZusName(akt_des, Wahl(akt_des)) & X_Report(55) & "<br>"

                    End If

                    ergebnis_txt = ergebnis_txt & "<br>"

                End If

            Else


                'die einzelnen Essay-Routen

                RouteZaehler = RouteZaehler + 1

                ' Elements arrive here in the same order and under the same conditions that filled
                ' Route_en, because a single-alternative element keeps margin 0 and can never be
                ' negative. Route_en(RouteZaehler) therefore equals akt_des, so the text lookups
                ' by akt_des and by Route_en refer to the same element.
                ergebnis_txt = ergebnis_txt & "<br><b>" & X_Report(05) & " '" & DesName(Route_en(RouteZaehler)) & "'</b><br>"

                flag = False

                ' Prüfung, ob Kommentare zu Desideraten existieren
                For akt_zus = 1 To DesZahl
                    If Texte(akt_zus, akt_des) <> "" Then
                        flag = True
                    End If
                Next akt_zus

                If flag Then 'Es folgt der Zusatzcontrolling-Text
                    ergebnis_txt = ergebnis_txt & X_Report(21) & DesName(Route_en(RouteZaehler)) & X_Report(22) & "<br><br>"
                    For akt_zus = 1 To DesZahl
                        flag_Einfluss = False
                        For pos_zus = 1 To ZusZahl(Route_en(RouteZaehler))
                            If CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), pos_zus) <> 0 Then
                                flag_Einfluss = True
                            End If
                        Next pos_zus
                        If Texte(akt_zus, akt_des) = "" Then
                            ergebnis_text = X_Report(04)
                        Else
                            ergebnis_text = Texte(akt_zus, Route_en(RouteZaehler))
                        End If
                        If flag_Einfluss Then ergebnis_txt = ergebnis_txt & "<i>" & X_Report(23) & DesName(akt_zus) & "': </i>" & ergebnis_text & "<br><br>"
                    Next akt_zus
                End If

                ' Hauptkommentar


                ergebnis_txt = ergebnis_txt & X_Report(21) & DesName(Route_en(RouteZaehler))
                ergebnis_txt = ergebnis_txt & X_Report(28) & ZusName(Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler)))

                ' The chosen alternative's contributions are listed and stored for the diagram
                ' exactly as in the first branch.
                Pfeil = 0
                For akt_zus = 1 To DesZahl
                    If CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler))) > 0 Then
                        Pfeil = Pfeil + 1
                        G_Diag(Pfeil) = akt_zus
                        P_Diag(Pfeil) = 1
                        B_Diag(Pfeil) = CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler)))
                    End If
                Next akt_zus
                G1_Diag = Pfeil

                If Pfeil = 0 Then
                    ergebnis_txt = ergebnis_txt & X_Report(29)
                Else
                    If Pfeil = 1 Then
                        ergebnis_txt = ergebnis_txt & X_Report(30) & "<br><ul>"
                    Else
                        ergebnis_txt = ergebnis_txt & X_Report(31) & "<br><ul>"
                    End If
                    For akt_zus = 1 To DesZahl
                        zeile = CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler)))
                        If zeile > 0 Then
                            ergebnis_txt = ergebnis_txt & "<li>" & DesName(akt_zus) & ": " & ZusName(akt_zus, Wahl(akt_zus)) & X_Report(32) & Str(zeile) & ")</li>"
                        End If
                    Next akt_zus
                    ergebnis_txt = ergebnis_txt & "</ul>"
                End If


                Pfeil = 0
                For akt_zus = 1 To DesZahl
                    If CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler))) < 0 Then
                        Pfeil = Pfeil + 1
                        G_Diag(G1_Diag + Pfeil) = akt_zus
                        P_Diag(G1_Diag + Pfeil) = -1
                        B_Diag(G1_Diag + Pfeil) = CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler)))
                    End If
                Next akt_zus
                Z_Diag = G1_Diag + Pfeil
                G_Diag(0) = Route_en(RouteZaehler)
                If Pfeil = 0 Then
                    ergebnis_txt = ergebnis_txt & X_Report(33)
                Else
                    If Pfeil = 1 Then
                        ergebnis_txt = ergebnis_txt & X_Report(34) & "<br><ul>"
                    Else
                        ergebnis_txt = ergebnis_txt & X_Report(35) & "<br><ul>"
                    End If
                    For akt_zus = 1 To DesZahl
                        zeile = CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler)))
                        If zeile < 0 Then
                            ergebnis_txt = ergebnis_txt & "<li>" & DesName(akt_zus) & ": " & ZusName(akt_zus, Wahl(akt_zus)) & X_Report(32) & Str(zeile) & ")</li>"
                        End If
                    Next akt_zus
                    ergebnis_txt = ergebnis_txt & "</ul>"
                End If

                ' zeile becomes the chosen alternative's total and Wahr_min the total of the best
                ' competitor z_Symp(RouteZaehler). Because the margin is negative, the
                ' competitor's total is the larger. Example: totals of 2 and 5 match a margin of
                ' -3. Unlike the first branch, a negative total adds X_Report(63).
                zeile = 0
                For akt_zus = 1 To DesZahl
                    zeile = zeile + CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler)))
                Next akt_zus
                Wahr_min = 0
                For akt_zus = 1 To DesZahl
                    Wahr_min = Wahr_min + CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), z_Symp(RouteZaehler))
                Next akt_zus
                If zeile > 0 Then
                    ergebnis_text = "+"
                Else
                    ergebnis_text = ""
                End If

                ergebnis_txt = ergebnis_txt & X_Report(36) & ergebnis_text & Str(zeile) & ". "
                If zeile < 0 Then ergebnis_txt = ergebnis_txt & X_Report(63)
                ergebnis_txt = ergebnis_txt & "<br><br><br>"

                ' This diagram works as in the first branch, except that the spacing breaks have
                ' already been written.
                If Z_Diag > 0 And Z_Diag < 11 Then

                    DiagrammNr = DiagrammNr + 1
                    B_Diag(0) = zeile
                    TabDiag(0)
                    ergebnis_txt = ergebnis_txt & T_Diag
                    ergebnis_txt = ergebnis_txt & "<b>" & X_Report(38) & Str(DiagrammNr) & ":</b>" & X_Report(39) & DesName(Route_en(RouteZaehler)) & ": " & ZusName(Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler))) & "'" & X_Report(40) & ".<br><br><br>"

                End If

                ' die einzelnen kritischen Desiderata

                ergebnis_txt = ergebnis_txt & X_Report(64) & ZusName(Route_en(RouteZaehler), z_Symp(RouteZaehler))


                ' zeile still holds the chosen total here, since only the diagram step ran in
                ' between. Its sign picks X_Report(65) or X_Report(66).
                If zeile > 0 Then
                    ergebnis_txt = ergebnis_txt & X_Report(65)
                Else
                    ergebnis_txt = ergebnis_txt & X_Report(66)
                End If

                ' The positive and negative counts are kept separately in Pfeil and Pfeil1,
                ' because together they decide afterwards whether the closing X_Report(27) is
                ' written.
                Pfeil = 0
                For akt_zus = 1 To DesZahl
                    If CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), z_Symp(RouteZaehler)) > 0 Then Pfeil = Pfeil + 1
                Next akt_zus
                If Pfeil = 0 Then
                    ergebnis_txt = ergebnis_txt & X_Report(67)
                Else
                    If Pfeil = 1 Then
                        ergebnis_txt = ergebnis_txt & X_Report(68) & "<br><ul>"
                    Else
                        ergebnis_txt = ergebnis_txt & X_Report(69) & "<br><ul>"
                    End If
                    For akt_zus = 1 To DesZahl
                        zeile = CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), z_Symp(RouteZaehler))
                        If zeile > 0 Then
                            ergebnis_txt = ergebnis_txt & "<li>" & DesName(akt_zus) & ": " & ZusName(akt_zus, Wahl(akt_zus)) & X_Report(32) & Str(zeile) & ")</li>"
                        End If
                    Next akt_zus
                    ergebnis_txt = ergebnis_txt & "</ul>"
                End If

                Pfeil1 = 0
                For akt_zus = 1 To DesZahl
                    If CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), z_Symp(RouteZaehler)) < 0 Then Pfeil1 = Pfeil1 + 1
                Next akt_zus
                If Pfeil1 = 0 Then
                    ergebnis_txt = ergebnis_txt & X_Report(70)
                Else
                    If Pfeil1 = 1 Then
                        ergebnis_txt = ergebnis_txt & X_Report(71) & "<br><ul>"
                    Else
                        ergebnis_txt = ergebnis_txt & X_Report(72) & "<br><ul>"
                    End If
                    For akt_zus = 1 To DesZahl
                        zeile = CIM(akt_zus, Wahl(akt_zus), Route_en(RouteZaehler), z_Symp(RouteZaehler))
                        If zeile < 0 Then
                            ergebnis_txt = ergebnis_txt & "<li>" & DesName(akt_zus) & ": " & ZusName(akt_zus, Wahl(akt_zus)) & X_Report(32) & Str(zeile) & ")</li>"
                        End If
                    Next akt_zus
                    ergebnis_txt = ergebnis_txt & "</ul>"
                End If
                If Pfeil > 0 Or Pfeil1 > 0 Then ergebnis_txt = ergebnis_txt & X_Report(27) 'Punkt
                ' The competitor's total gets the same sign handling as the chosen totals: '+'
                ' only when positive.
                If Wahr_min > 0 Then
                    ergebnis_text = "+"
                Else
                    ergebnis_text = ""
                End If

                ergebnis_txt = ergebnis_txt & X_Report(73) & ergebnis_text & Str(Wahr_min) & X_Report(74) & ZusName(Route_en(RouteZaehler), Wahl(Route_en(RouteZaehler))) & X_Report(75) & "<br>"

                ergebnis_txt = ergebnis_txt & "<br>"
            End If ' Essay


        Next akt_des

        ' Reihung starts as the identity and is swapped along with Wahr_min_des in a bubble sort
        ' by margin, largest first. Afterwards Wahr_min_des(k) is the k-th largest margin and
        ' Reihung(k) is its element, so every later lookup pairs Wahr_min_des(akt_des) with
        ' Reihung(akt_des). Example: element margins -2, 3, 0 give Reihung 2, 3, 1 and
        ' Wahr_min_des 3, 0, -2.
        For akt_des = 1 To DesZahl
            Reihung(akt_des) = akt_des
        Next akt_des

        ' Passes repeat until one makes no swap. Only a strictly smaller left neighbour is
        ' swapped, so equal margins keep element order. With DesZahl = 1 the inner loop is empty
        ' and a single pass ends the sort.
        Do ' File sortieren

            flag = False

            For akt_des = 1 To DesZahl - 1
                If Wahr_min_des(akt_des) < Wahr_min_des(akt_des + 1) Then
                    akt_dir = Reihung(akt_des)
                    Reihung(akt_des) = Reihung(akt_des + 1)
                    Reihung(akt_des + 1) = akt_dir
                    akt_dir = Wahr_min_des(akt_des)
                    Wahr_min_des(akt_des) = Wahr_min_des(akt_des + 1)
                    Wahr_min_des(akt_des + 1) = akt_dir
                    flag = True
                End If
            Next akt_des

        Loop While flag


        ergebnis_txt = ergebnis_txt & "<br><b>" & X_Report(76) & "</b><br>" & X_Report(77)

        ' The parenthetical names what the table leaves out: elements without any incoming entry
        ' (flag2) and fixed elements (flag_Rand_z). The two are joined by X_Report(12) when both
        ' apply.
        If flag2 = True Or flag_Rand_z = True Then ergebnis_txt = ergebnis_txt & " ("
        If flag2 = True Then ergebnis_txt = ergebnis_txt & X_Report(78)
        If flag2 = True And flag_Rand_z = True Then ergebnis_txt = ergebnis_txt & X_Report(12)
        If flag_Rand_z = True Then ergebnis_txt = ergebnis_txt & X_Report(79)
        If flag2 = True Or flag_Rand_z = True Then ergebnis_txt = ergebnis_txt & X_Report(80)

        ergebnis_txt = ergebnis_txt & ":<br><br><b>" & X_Report(81) & "</b>" & X_Report(82) & "<br><br>"

        ergebnis_txt = ergebnis_txt & "<table cellpadding=5><tr><td style='border-bottom:solid windowtext .5pt'>" & X_Report(05) & "</td><td style='border-bottom:solid windowtext .5pt'>" & X_Report(83) & "</td><td style='border-bottom:solid windowtext .5pt'>" & X_Report(84) & "</td></tr>"

        ' Rows cover elements with more than one alternative that are neither fixed nor without
        ' incoming entries. sgTIO counts the rows with margin 0. max_zus is reused as the lowest
        ' margin shown; it starts at 0, so it stays 0 when no margin is negative.
        sgTIO = 0
        max_zus = 0
        For akt_des = 1 To DesZahl
            If ZusZahl(Reihung(akt_des)) > 1 And (ZWahl(Reihung(akt_des)) = 0 Or ForceFlag = False) And (flag_eindeutig(Reihung(akt_des)) = False) Then
                ergebnis_txt = ergebnis_txt & "<tr><td>" & DesName(Reihung(akt_des)) & "</td><td>" & ZusName(Reihung(akt_des), Wahl(Reihung(akt_des))) & "</td><td align='center'>" & Str(Wahr_min_des(akt_des)) & "</td><tr>"
                If Wahr_min_des(akt_des) = 0 Then sgTIO = sgTIO + 1
                If Wahr_min_des(akt_des) < max_zus Then max_zus = Wahr_min_des(akt_des)
            End If
        Next akt_des

        ergebnis_txt = ergebnis_txt & "<tr><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><tr>"

        ergebnis_txt = ergebnis_txt & "</table><br>"

        ' With no beaten element, the verdict names the zero-margin elements. The name loops apply
        ' the table's row filter plus margin 0, so they find exactly sgTIO names and the comma
        ' joining ends correctly.
        If Entscheidung_n = 0 Then
            ' Fall 1

            ergebnis_txt = ergebnis_txt & "<b>" & X_Report(85) & "</b><br>" & X_Report(86)

            If sgTIO = 1 Then
                ergebnis_txt = ergebnis_txt & X_Report(21)

                ' beeinflusst auch Widerspruchfreiheit !!!

                For akt_des = 1 To DesZahl
                    If Wahr_min_des(akt_des) = 0 And (ZWahl(Reihung(akt_des)) = 0 Or ForceFlag = False) And ZusZahl(Reihung(akt_des)) > 1 And flag_eindeutig(Reihung(akt_des)) = False Then
                        ergebnis_txt = ergebnis_txt & "'" & DesName(Reihung(akt_des)) & "'"
                    End If
                Next akt_des

                ergebnis_txt = ergebnis_txt & X_Report(87)
            End If

            If sgTIO > 1 Then
                ergebnis_txt = ergebnis_txt & X_Report(88)

                zeile = 0

                For akt_des = 1 To DesZahl
                    If Wahr_min_des(akt_des) = 0 And (ZWahl(Reihung(akt_des)) = 0 Or ForceFlag = False) And ZusZahl(Reihung(akt_des)) > 1 And flag_eindeutig(Reihung(akt_des)) = False Then
                        zeile = zeile + 1 ' hier Zeile als Hochzählvariable zweckentfremdet
                        ergebnis_txt = ergebnis_txt & "'" & DesName(Reihung(akt_des)) & "'"
                        If zeile < sgTIO - 1 Then ergebnis_txt = ergebnis_txt & ", "
                        If zeile = sgTIO - 1 Then ergebnis_txt = ergebnis_txt & X_Report(12)
                    End If
                Next akt_des

                ergebnis_txt = ergebnis_txt & X_Report(89)
            End If

        Else

            ' Fall 2

            ergebnis_txt = ergebnis_txt & "<b>" & X_Report(85) & "</b><br>" & X_Report(90)

            ' Every element in Route_en has a negative margin and passes the table filter, so
            ' max_zus is at most -1 here. max_zus = -1 means the worst margin shown is exactly -1,
            ' which adds X_Report(92) or X_Report(95).
            If Entscheidung_n = 1 Then
                ergebnis_txt = ergebnis_txt & X_Report(91) & DesName(Route_en(1)) & ")"
                If max_zus = -1 Then
                    ergebnis_txt = ergebnis_txt & X_Report(92)
                End If
                ergebnis_txt = ergebnis_txt & X_Report(93) & ZusName(Route_en(1), Wahl(Route_en(1))) & X_Report(94)
            Else
                If max_zus = -1 Then
                    ergebnis_txt = ergebnis_txt & X_Report(95)
                End If
            End If
        End If


        ' Closes the outer cell, table and html opened at the start of the report.
        ergebnis_txt = ergebnis_txt & "</td></tr></table></html>"

        ' Assigning DocumentText replaces the control's whole page with the finished report.
        frmKomment.webKomment.DocumentText = ergebnis_txt


    End Sub


End Module
