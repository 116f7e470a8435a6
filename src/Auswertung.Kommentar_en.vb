' Builds an English HTML scenario report from the global cross-impact data and shows it in
' frmKomment's web control. It first computes, for each descriptor, the impact score of the
' selected variant and of its best alternative. The difference (the consistency value) goes into
' FirmeListe and the best alternative into GastFirmeListe, and inconsistent, unforced
' multi-variant descriptors are packed into Firmheit and FirmReihe. These arrays then drive, in
' order, the colour-coded element table, a per-descriptor discussion of pros and cons with an
' optional diagram from TabDiag fed through the shared G_Diag, P_Diag, B_Diag and Z_Diag globals,
' a firmness ranking and the closing conclusions. The report is accumulated in one string and
' handed to the browser control only once, at the very end.
Partial Module Auswertung
    Public Sub Kommentar_en()
        ' All work arrays are used from index 1 up to DesZahl, so DesZahl must not exceed 199. As
        ' fresh locals they start at 0, which matters because FirmeListe keeps 0 for any
        ' descriptor whose variants are never compared.
        Dim i, j, k, l, n1, n2, w, Delta1, n3, n4, Anzahl, FirmeZahl, FirmWert, FirmeListe(199), GastFirmeListe(199), Firmheit(199), FirmReihe(199), FirmUnten, Tab As Integer
        Dim Kommentar As String
        Dim Text As String
        Dim alleFix, gastVorhanden, alleSingle, HatMuss As Boolean
        Dim AllFree(199) As Boolean

        frmKomment.Text = X_frmSchritt_Komm

        ' These flags are set while Tab. 1 is written and are used afterwards to explain which
        ' descriptors the discussion and Tab. 2 leave out.
        gastVorhanden = False
        alleSingle = False

        ' The report opens an outer one-column table whose cell is closed only by the final
        ' append, so every section below lands inside that cell.
        Kommentar = "<html><table><tr><td bgcolor='#408080'><font face='Arial' size='+1'><center><b>ScenarioWizard</b></center></font></td></tr><tr><td><br><br>"
        Kommentar = Kommentar & "<center><b><font size='+1'>Scenario Report</font></center></b><br><br>"

        'Einleitung

        If Texte(0, 0) <> "" Then
            ' Texte(0, 0) holds the general project text; the whole block is omitted when it is
            ' empty.
            Kommentar = Kommentar + "<b>" + X_PInfo + "</b><br>"
            Kommentar = Kommentar + Texte(0, 0) + "<br><br>"
        End If

        'Thema einleiten

        Dim hatEinleitung As Boolean
        ' The topic section appears only if at least one descriptor has a text in column 0 of
        ' Texte; once it does, every descriptor is listed and those without text show the
        ' placeholder.
        hatEinleitung = False

        For i = 1 To DesZahl
            If Texte(i, 0) <> "" Then hatEinleitung = True
        Next

        If hatEinleitung = True Then

            Kommentar = Kommentar + "<b>Scenario topic</b><br>The topic of the scenario analysis includes the following descriptors:<br><br>"

            For i = 1 To DesZahl
                If Texte(i, 0) = "" Then
                    Text = " - n.a. - "
                Else
                    Text = Texte(i, 0)
                End If

                Kommentar = Kommentar + "<i>Descriptor '" + DesName(i) + "': </i>" + Text + "<br><br>"
            Next

            Kommentar = Kommentar + "<br><b>Scenario overview</b><br>"

        End If

        'Fixierte Elemente abhandeln

        For k = 1 To DesZahl
            ' n1 becomes the impact score of the selected variant of descriptor k: the sum over
            ' all descriptors l of CIM from l's selected variant onto k's selected variant. The
            ' term with l = k is included like any other.
            n1 = 0
            For l = 1 To DesZahl
                n1 = n1 + CIM(l, Wahl(l), k, Wahl(k))
            Next
            ' n2 tracks the best alternative score so far; starting far below any realistic sum
            ' means the first alternative examined always replaces it. A descriptor with a single
            ' variant never enters this loop, so its FirmeListe and GastFirmeListe entries keep
            ' their initial 0.
            n2 = -30000
            For i = 1 To ZusZahl(k)
                If i <> Wahl(k) Then
                    ' n3 restarts for every alternative i so that each alternative's score is
                    ' summed independently of the previous one.
                    n3 = 0              ' +++++++  Aenderung 07.08.20  ++++++++++++++
                    For l = 1 To DesZahl
                        n3 = n3 + CIM(l, Wahl(l), k, i)
                    Next
                    ' The strict comparison keeps the lowest-numbered variant on ties.
                    ' FirmeListe(k) ends as selected score minus best alternative score: selected
                    ' 3 with alternatives scoring 5 and 1 gives GastFirmeListe(k) = the variant
                    ' scoring 5 and FirmeListe(k) = 3 - 5 = -2, so a negative value means an
                    ' alternative beats the selection.
                    If n3 > n2 Then
                        n2 = n3
                        GastFirmeListe(k) = i
                        Delta1 = n1 - n3
                        FirmeListe(k) = Delta1
                    End If
                End If
            Next
        Next

        'Firmheit errechnen

        FirmeZahl = 0
        For i = 1 To DesZahl
            ' A descriptor counts as inconsistent only when an alternative scores strictly higher,
            ' it is not forced (ZWahl zero, or ForceFlag off) and it has more than one variant.
            ' Firmheit and FirmReihe are packed from index 1 in ascending descriptor order, which
            ' the inconsistent branch of the discussion loop relies on.
            If FirmeListe(i) < 0 And (ZWahl(i) = 0 Or ForceFlag = False) And ZusZahl(i) > 1 Then
                FirmeZahl = FirmeZahl + 1
                Firmheit(FirmeZahl) = i
                FirmReihe(FirmeZahl) = GastFirmeListe(i)
            End If
        Next

        ' AllFree(i) ends True only when every CIM entry from any variant of any descriptor,
        ' including i itself, onto any variant of i is zero, so nothing influences descriptor i at
        ' all.
        For i = 1 To DesZahl
            alleFix = True
            For j = 1 To DesZahl
                For k = 1 To ZusZahl(j)
                    For l = 1 To ZusZahl(i)
                        If CIM(j, k, i, l) <> 0 Then
                            alleFix = False
                        End If
                    Next
                Next
            Next
            AllFree(i) = alleFix
        Next

        ' alleFix is reused here to mean that at least one descriptor is free of influence; it
        ' later adds the skip note before Tab. 2.
        alleFix = False
        For i = 1 To DesZahl
            If AllFree(i) = True Then alleFix = True
        Next

        'Alle Elemente ausgeben

        Kommentar = Kommentar + "The scenario shown in Tab. 1 "
        If FirmeZahl = 0 Then
            Kommentar = Kommentar + "is perfectly consistent, i.e. the elements of the scenario form a set of mutual supporting assumptions."
        Else
            If FirmeZahl = 1 Then
                Kommentar = Kommentar + "includes the inconsistent descriptor '" + DesName(Firmheit(1)) + "' (in red). "
            End If
            If FirmeZahl > 1 Then
                Kommentar = Kommentar + "includes the inconsistent descriptors "
                For i = 1 To FirmeZahl
                    Kommentar = Kommentar + "'" + DesName(Firmheit(i)) + "'"
                    ' The separators produce a natural list: for three names the loop emits 'A',
                    ' 'B' and 'C', with a comma after every name except the last two and " and "
                    ' before the last.
                    If i < FirmeZahl - 1 Then Kommentar = Kommentar + ", "
                    If i = FirmeZahl - 1 Then Kommentar = Kommentar + " and "
                Next
                Kommentar = Kommentar + " (in red)."
            End If
        End If

        Kommentar = Kommentar + "<br><br><b>Tab. 1:</b> Elements of the scenario<br><br><table border=1 cellpadding=4> "

        ' Row colour is chosen by precedence: a single variant (yellow) wins over forcing (green),
        ' forcing wins over inconsistency (red), and everything else is grey. So a forced
        ' descriptor is never shown red even with a negative FirmeListe value, matching the skip
        ' rules of the discussion.
        For i = 1 To DesZahl
            If ZusZahl(i) = 1 Then
                alleSingle = True
                Kommentar = Kommentar + "<tr><td bgcolor='#DDDDDD'>"
                Kommentar = Kommentar + DesName(i) + ":"
                Kommentar = Kommentar + "</td><td bgcolor='#FFFFD0'>"
                Kommentar = Kommentar + ZusName(i, Wahl(i))
                Kommentar = Kommentar + "</td></tr>"
            Else
                If ZWahl(i) > 0 And ForceFlag = True Then
                    Kommentar = Kommentar + "<tr><td bgcolor='#DDDDDD'>"
                    Kommentar = Kommentar + DesName(i) + ":"
                    Kommentar = Kommentar + "</td><td bgcolor='#B0E0E0'>"
                    Kommentar = Kommentar + ZusName(i, Wahl(i))
                    Kommentar = Kommentar + "</td></tr>"
                    gastVorhanden = True
                Else
                    If FirmeListe(i) < 0 Then
                        Kommentar = Kommentar + "<tr><td bgcolor='#DDDDDD'>"
                        Kommentar = Kommentar + DesName(i) + ":"
                        Kommentar = Kommentar + "</td><td bgcolor='#F0C0B0'>"
                        Kommentar = Kommentar + ZusName(i, Wahl(i))
                        Kommentar = Kommentar + "</td></tr>"
                    Else
                        Kommentar = Kommentar + "<tr><td bgcolor='#DDDDDD'>"
                        Kommentar = Kommentar + DesName(i) + ":"
                        Kommentar = Kommentar + "</td><td bgcolor='#EEEEEE'>"
                        Kommentar = Kommentar + ZusName(i, Wahl(i))
                        Kommentar = Kommentar + "</td></tr>"
                    End If
                End If
            End If
        Next

        Kommentar = Kommentar + "</table><br>"

        Kommentar = Kommentar + "In the following sections, the descriptors are discussed based on the cross-impact judgements"
        ' EssayFlag only changes the wording of this sentence.
        If EssayFlag = True Then Kommentar = Kommentar + " and comments"
        Kommentar = Kommentar + ". "

        ' These notes read flags set inside the Tab. 1 loop, so they must stay after it.
        If gastVorhanden = True Then
            Kommentar = Kommentar + "Forced descriptors (highlighted in green) are skipped."
        End If

        If alleSingle = True Then
            If gastVorhanden = True Then
                Kommentar = Kommentar + " Descriptors with only a single variant (highlighted in yellow) are skipped, too."
            Else
                Kommentar = Kommentar + " Descriptors with only a single variant (highlighted in yellow) are skipped."
            End If
        End If

        Kommentar = Kommentar + "<br><br>"

        '... nun die einzelnen Hauptelemente

        Tab = 0
        ' Tab numbers the figures emitted by both discussion branches; FirmUnten counts the
        ' inconsistent descriptors discussed so far and indexes Firmheit.
        FirmUnten = 0

        For k = 1 To DesZahl
            ' Non-negative consistency values take the consistent branch, but only multi-variant,
            ' unforced descriptors get a section there; single-variant and forced descriptors
            ' produce nothing. Negative values go to the ElseIf branch, which repeats the forcing
            ' test.
            If FirmeListe(k) >= 0 Then

                '... Elemente, die keine oder eine Gast-Alternative haben

                If ZusZahl(k) > 1 And (ZWahl(k) = 0 Or ForceFlag = False) Then

                    Kommentar = Kommentar + "<br><b>Descriptor '" + DesName(k) + "'</b><br>"

                    'Hauptnot zeigen

                    hatEinleitung = False

                    ' The notes block appears only if some descriptor has a text about k; a
                    ' descriptor's note, or the placeholder, is then listed only if its selected
                    ' variant has a non-zero CIM entry on at least one variant of k.
                    For n1 = 1 To DesZahl
                        If Texte(n1, k) <> "" Then hatEinleitung = True
                    Next

                    If hatEinleitung = True Then
                        Kommentar = Kommentar + "Concering descriptor '" + DesName(k) + "' the following considerations are relevant:<br><br>"
                        For n1 = 1 To DesZahl
                            HatMuss = False
                            For l = 1 To ZusZahl(k)
                                If CIM(n1, Wahl(n1), k, l) <> 0 Then HatMuss = True
                            Next
                            If Texte(n1, k) = "" Then
                                Text = " - n.a. - "
                            Else
                                Text = Texte(n1, k)
                            End If
                            If HatMuss = True Then

                                Kommentar = Kommentar + "<i>Influence of descriptor '" + DesName(n1) + "': </i>" + Text + "<br><br>"
                            End If
                        Next
                    End If

                    'Abfragen, ob Firmheit 1. Grades oder zuvor fixiert

                    If AllFree(k) = True Then

                        ' With no incoming influence every variant of k scores 0, so there is
                        ' nothing to argue for or against and the pros and cons discussion is
                        ' skipped.
                        Kommentar = Kommentar + "Descriptor '" + DesName(k) + "' isn't object to any influence excerted by other descriptors. All assumptions concerning this descriptor are equal plausibe, therefore, including the selected assumption '" + ZusName(k, Wahl(k)) + "'. <br>"

                    Else

                        Kommentar = Kommentar + "Concerning descriptor '" + DesName(k)
                        Kommentar = Kommentar + "' the assumption '" + ZusName(k, Wahl(k))

                        ' Supporters go into G_Diag, P_Diag and B_Diag at slots 1 to n3 in
                        ' descriptor order, with P_Diag = 1 and B_Diag holding the positive
                        ' weight; n3 keeps their count so the opponents can be appended after
                        ' them.
                        n1 = 0

                        For i = 1 To DesZahl
                            If CIM(i, Wahl(i), k, Wahl(k)) > 0 Then
                                n1 = n1 + 1
                                G_Diag(n1) = i
                                P_Diag(n1) = 1
                                B_Diag(n1) = CIM(i, Wahl(i), k, Wahl(k))
                            End If
                        Next

                        n3 = n1

                        If n1 = 0 Then
                            Kommentar = Kommentar + "' is selected. None of the scenario's other elements supports this assumption. "
                        Else
                            If n1 = 1 Then
                                Kommentar = Kommentar + "' is selected. This assumption is supported by:<br><ul>"
                            Else
                                Kommentar = Kommentar + "' is selected. This assumption is supported by the following scenario elements:<br><ul>"
                            End If

                            For i = 1 To DesZahl
                                w = CIM(i, Wahl(i), k, Wahl(k))
                                If w > 0 Then
                                    Kommentar = Kommentar + "<li>" + DesName(i) + ": " + ZusName(i, Wahl(i)) + " (weight " + Str(w) + ") </li>"
                                End If
                            Next
                            Kommentar = Kommentar + "</ul>"
                        End If


                        ' Opponents fill slots n3 + 1 onward with P_Diag = -1. Z_Diag gets the
                        ' total entry count and slot 0 the target descriptor, so the diagram data
                        ' is complete before TabDiag runs.
                        n1 = 0
                        For i = 1 To DesZahl
                            If CIM(i, Wahl(i), k, Wahl(k)) < 0 Then
                                n1 = n1 + 1
                                G_Diag(n3 + n1) = i
                                P_Diag(n3 + n1) = -1
                                B_Diag(n3 + n1) = CIM(i, Wahl(i), k, Wahl(k))
                            End If
                        Next

                        Z_Diag = n3 + n1

                        G_Diag(0) = k

                        If n1 = 0 Then
                            Kommentar = Kommentar + "None of the other scenario elements contradicts this assumption. "
                        Else
                            If n1 = 1 Then
                                Kommentar = Kommentar + "The following scenario element contradicts this assumption:<br><ul>"
                            Else
                                Kommentar = Kommentar + "The following scenario elements contradict this assumption:<br><ul>"
                            End If

                            For i = 1 To DesZahl
                                w = CIM(i, Wahl(i), k, Wahl(k))
                                If w < 0 Then
                                    Kommentar = Kommentar + "<li>" + DesName(i) + ": " + ZusName(i, Wahl(i)) + " (weight " + Str(w) + ")</li>"
                                End If
                            Next
                            Kommentar = Kommentar + "</ul>"
                        End If

                        ' w is the selected variant's impact score, the same sum that fed
                        ' FirmeListe earlier. Str leaves a leading blank for non-negative numbers,
                        ' and the "+" is prepended only for positive scores.
                        w = 0
                        For i = 1 To DesZahl
                            w = w + CIM(i, Wahl(i), k, Wahl(k))
                        Next
                        If w > 0 Then
                            Text = "+"
                        Else
                            Text = ""
                        End If
                        Kommentar = Kommentar + "In summary, the assumption shows the impact score of " + Text + Str(w) + ". "

                        If w > 0 Then Kommentar = Kommentar + "Therefore, the arguments in favour of this assumption are predominant. "

                        ' A diagram is produced only for 1 to 10 influencing entries. B_Diag(0)
                        ' must receive the score before TabDiag(0) is called, and T_Diag is
                        ' appended right after the call.
                        If Z_Diag > 0 And Z_Diag < 11 Then
                            Tab = Tab + 1
                            B_Diag(0) = w
                            TabDiag(0)
                            Kommentar = Kommentar + "<br><br><br>" + T_Diag
                            Kommentar = Kommentar + "<b>Fig." + Str(Tab) + ":</b> Influences on the scenario element '" + DesName(k) + ": " + ZusName(k, Wahl(k)) + "'.<br><br><br>"
                        End If

                        'Gegnerbeschreibung abaendern

                        If ZusZahl(k) = 2 Then
                            ' With exactly two variants there is a single alternative, hence the
                            ' singular wording.
                            Kommentar = Kommentar + "The alternative assumption of the descriptor isn't able to produce a better balance of pros and cons, as revealed by the following consideration:<br>"
                        Else
                            Kommentar = Kommentar + "None of the other possible assumptions shows a better balance of pros and cons, as revealed by the following consideration:<br>"
                        End If

                        ' Every non-selected variant j is compared against the selection; because
                        ' this branch only handles non-negative consistency values, no
                        ' alternative's total here exceeds the selected score.
                        For j = 1 To ZusZahl(k)

                            If j <> Wahl(k) Then

                                'Pros

                                n1 = 0
                                ' n1 counts the descriptors supporting alternative j, while n2
                                ' sums its full score, positive and negative terms alike.
                                n2 = 0
                                For i = 1 To DesZahl
                                    If CIM(i, Wahl(i), k, j) > 0 Then n1 = n1 + 1
                                    n2 = n2 + CIM(i, Wahl(i), k, j)
                                Next

                                If n1 = 0 Then
                                    Kommentar = Kommentar + "<br>The alternative assumption '" + ZusName(k, j) + "' is supported by none of the other scenario elements "
                                Else
                                    Kommentar = Kommentar + "<br>The alternative assumption '" + ZusName(k, j)
                                    If n1 = 1 Then
                                        Kommentar = Kommentar + "' is supported by the scenario element<br><ul>"
                                    Else
                                        Kommentar = Kommentar + "' is supported by the following scenario elements:<br><ul>"
                                    End If
                                End If

                                For i = 1 To DesZahl
                                    w = CIM(i, Wahl(i), k, j)
                                    If w > 0 Then
                                        Kommentar = Kommentar + "<li>" + DesName(i) + ": " + ZusName(i, Wahl(i)) + " (weight " + Str(w) + ")</li>"
                                    End If
                                Next

                                ' The bullet list is opened only when at least one supporter
                                ' exists, so it is closed under the same condition.
                                If n1 > 0 Then Kommentar = Kommentar + "</ul>"

                                'Cons

                                n1 = 0
                                For i = 1 To DesZahl
                                    If CIM(i, Wahl(i), k, j) < 0 Then
                                        n1 = n1 + 1
                                    End If
                                Next
                                If n1 = 0 Then
                                    Kommentar = Kommentar + "and contradicted by none of the other scenario elements. "
                                Else
                                    If n1 = 1 Then
                                        Kommentar = Kommentar + "and contradicted by the scenario element<br><ul>"
                                    Else
                                        Kommentar = Kommentar + "and contradicted by the following scenario elements:<br><ul>"
                                    End If

                                    For i = 1 To DesZahl
                                        w = CIM(i, Wahl(i), k, j)
                                        If w < 0 Then
                                            Kommentar = Kommentar + "<li>" + DesName(i) + ": " + ZusName(i, Wahl(i)) + " (weight " + Str(w) + ")</li>"
                                        End If
                                    Next
                                End If

                                If n1 > 0 Then Kommentar = Kommentar + "</ul>"

                                ' Trim strips the blank that Str puts before non-negative numbers.
                                Kommentar = Kommentar + "<u>Conclusion:</u> The balance of pros and cons of this assumption amount to " + Trim(Str(n2)) + ". This result is not better than the balance of the selected assumption '" + ZusName(k, Wahl(k)) + "'. "

                                ' w is reused as the number of the last alternative to be printed:
                                ' ZusZahl(k), or one less when the selected variant is the last
                                ' one. With 3 variants and variant 3 selected, w = 2, so after
                                ' alternative 2 no break is added if k is also the last
                                ' descriptor.
                                w = ZusZahl(k)

                                If Wahl(k) = ZusZahl(k) Then w = w - 1

                                If k < DesZahl Or j < w Then Kommentar = Kommentar + "<br>"

                            End If

                        Next

                        Kommentar = Kommentar + "<br><br>"

                        If ZusZahl(k) = 2 Then
                            Kommentar = Kommentar + "In summary, the alternative assumption is not more plausible than the selected assumption '"
                        Else
                            Kommentar = Kommentar + "In summary, none of the alternative assumptions is more plausible than the selected assumption '"
                        End If

                        Kommentar = Kommentar + ZusName(k, Wahl(k)) + "'. Thus, the selected assumption can be assessed as being consistent.<br>"

                    End If

                    Kommentar = Kommentar + "<br>"

                    '... Elemente, die eine Zusatzalternative bekommen haben

                End If
            ElseIf ZWahl(k) = 0 Or ForceFlag = False Then
                ' Reaching here means FirmeListe(k) < 0 and k is unforced; Firmheit was built in
                ' ascending order by the same filter, and a single-variant descriptor keeps
                ' FirmeListe at 0 and never arrives here, so advancing FirmUnten keeps
                ' Firmheit(FirmUnten) equal to k.
                FirmUnten = FirmUnten + 1

                Kommentar = Kommentar + "<br><b>Descriptor '" + DesName(Firmheit(FirmUnten)) + "'</b><br>"

                'Hauptnoten zeigen

                hatEinleitung = False

                For n1 = 1 To DesZahl
                    If Texte(n1, k) <> "" Then hatEinleitung = True
                Next

                If hatEinleitung = True Then
                    Kommentar = Kommentar + "Concering descriptor '" + DesName(Firmheit(FirmUnten)) + "' the following considerations are relevant:<br><br>"

                    For n1 = 1 To DesZahl
                        HatMuss = False
                        For l = 1 To ZusZahl(Firmheit(FirmUnten))
                            If CIM(n1, Wahl(n1), Firmheit(FirmUnten), l) <> 0 Then HatMuss = True
                        Next
                        ' Since Firmheit(FirmUnten) equals k, testing Texte(n1, k) and reading
                        ' Texte(n1, Firmheit(FirmUnten)) address the same cell.
                        If Texte(n1, k) = "" Then
                            Text = " - n.a. - "
                        Else
                            Text = Texte(n1, Firmheit(FirmUnten))
                        End If
                        If HatMuss = True Then
                            Kommentar = Kommentar + "<i>Influence of descriptor '" + DesName(n1) + "': </i>" + Text + "<br><br>"
                        End If
                    Next
                End If

                Kommentar = Kommentar + "Concerning descriptor '" + DesName(Firmheit(FirmUnten))
                Kommentar = Kommentar + "' the assumption '" + ZusName(Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten)))

                ' Supporters and opponents are collected into the diagram globals exactly as in
                ' the consistent branch, here for the inconsistent descriptor.
                n1 = 0

                For i = 1 To DesZahl
                    If CIM(i, Wahl(i), Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten))) > 0 Then
                        n1 = n1 + 1
                        G_Diag(n1) = i
                        P_Diag(n1) = 1
                        B_Diag(n1) = CIM(i, Wahl(i), Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten)))
                    End If
                Next

                n3 = n1

                If n1 = 0 Then
                    Kommentar = Kommentar + "' is selected. None of the scenario's other elements supports this assumption. "
                Else
                    If n1 = 1 Then
                        Kommentar = Kommentar + "' is selected. This assumption is supported by:<br><ul>"
                    Else
                        Kommentar = Kommentar + "' is selected. This assumption is supported by the following scenario elements:<br><ul>"
                    End If

                    For i = 1 To DesZahl
                        w = CIM(i, Wahl(i), Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten)))
                        If w > 0 Then
                            Kommentar = Kommentar + "<li>" + DesName(i) + ": " + ZusName(i, Wahl(i)) + " (weight " + Str(w) + ")</li>"
                        End If
                    Next
                    Kommentar = Kommentar + "</ul>"
                End If


                n1 = 0
                For i = 1 To DesZahl
                    If CIM(i, Wahl(i), Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten))) < 0 Then
                        n1 = n1 + 1
                        G_Diag(n3 + n1) = i
                        P_Diag(n3 + n1) = -1
                        B_Diag(n3 + n1) = CIM(i, Wahl(i), Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten)))
                    End If
                Next

                Z_Diag = n3 + n1

                G_Diag(0) = Firmheit(FirmUnten)

                If n1 = 0 Then
                    Kommentar = Kommentar + "None of the other scenario elements contradicts this assumption. "
                Else
                    If n1 = 1 Then
                        Kommentar = Kommentar + "However, the following scenario element contradicts this assumption:<br><ul>"
                    Else
                        Kommentar = Kommentar + "The following scenario elements contradict this assumption:<br><ul>"
                    End If

                    For i = 1 To DesZahl
                        w = CIM(i, Wahl(i), Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten)))
                        If w < 0 Then
                            Kommentar = Kommentar + "<li>" + DesName(i) + ": " + ZusName(i, Wahl(i)) + " (weight " + Str(w) + ")</li>"
                        End If
                    Next
                    Kommentar = Kommentar + "</ul>"
                End If

                w = 0
                For i = 1 To DesZahl
                    w = w + CIM(i, Wahl(i), Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten)))
                Next

                ' n2 is the score of the best alternative FirmReihe(FirmUnten); w minus n2 equals
                ' the negative consistency value computed at the start, so n2 is always greater
                ' than w here.
                n2 = 0
                For i = 1 To DesZahl
                    n2 = n2 + CIM(i, Wahl(i), Firmheit(FirmUnten), FirmReihe(FirmUnten))
                Next

                If w > 0 Then
                    Text = "+"
                Else
                    Text = ""
                End If
                Kommentar = Kommentar + "In summary, the assumption shows the impact score " + Text + Str(w) + ". "

                If w < 0 Then Kommentar = Kommentar + "So, the arguments contradicting this assumption are predominant."

                Kommentar = Kommentar + "<br><br><br>"
                ' Same 1-to-10 limit for the diagram, and Tab continues the figure numbering
                ' shared with the consistent branch.
                If Z_Diag > 0 And Z_Diag < 11 Then
                    Tab = Tab + 1
                    B_Diag(0) = w
                    TabDiag(0)
                    Kommentar = Kommentar + T_Diag

                    Kommentar = Kommentar + "<b>Fig." + Str(Tab) + ":</b> Influences on the scenario element '" + DesName(Firmheit(FirmUnten)) + ": " + ZusName(Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten))) + "'.<br><br><br>"
                End If

                Kommentar = Kommentar + "The balance of pro-s and con-s of the alternative assumption '" + ZusName(Firmheit(FirmUnten), FirmReihe(FirmUnten))


                If w > 0 Then
                    Kommentar = Kommentar + "' is more convincing. "
                Else
                    Kommentar = Kommentar + "' is more convincing. "
                End If

                'Pros

                n1 = 0
                ' n1 counts the best alternative's supporters and n4 below its opponents; the
                ' sentence is stitched from the pieces, so with neither it reads "there are no
                ' pro-s and no con-s."
                For i = 1 To DesZahl
                    If CIM(i, Wahl(i), Firmheit(FirmUnten), FirmReihe(FirmUnten)) > 0 Then n1 = n1 + 1
                Next

                If n1 = 0 Then
                    Kommentar = Kommentar + "In this case, there are no pro-s and "
                Else
                    If n1 = 1 Then
                        Kommentar = Kommentar + "In this case we see the pro:<br><ul>"
                    Else
                        Kommentar = Kommentar + "In this case we see the pro-s:<br><ul>"
                    End If

                    For i = 1 To DesZahl
                        w = CIM(i, Wahl(i), Firmheit(FirmUnten), FirmReihe(FirmUnten))
                        If w > 0 Then
                            Kommentar = Kommentar + "<li>" + DesName(i) + ": " + ZusName(i, Wahl(i)) + " (weight " + Str(w) + ")</li>"
                        End If
                    Next

                    Kommentar = Kommentar + "</ul>"
                End If

                'Cons

                n4 = 0
                For i = 1 To DesZahl
                    If CIM(i, Wahl(i), Firmheit(FirmUnten), FirmReihe(FirmUnten)) < 0 Then
                        n4 = n4 + 1
                    End If
                Next
                If n4 = 0 Then
                    Kommentar = Kommentar + "no con-s. "
                Else
                    If n4 = 1 Then
                        Kommentar = Kommentar + "and the con:<br><ul>"
                    Else
                        Kommentar = Kommentar + "and the con-s:<br><ul>"
                    End If

                    For i = 1 To DesZahl
                        w = CIM(i, Wahl(i), Firmheit(FirmUnten), FirmReihe(FirmUnten))
                        If w < 0 Then
                            Kommentar = Kommentar + "<li>" + DesName(i) + ": " + ZusName(i, Wahl(i)) + " (weight " + Str(w) + ")</li>"
                        End If
                    Next

                    Kommentar = Kommentar + "</ul>"
                End If

                If n1 > 0 Or n4 > 0 Then Kommentar = Kommentar + ""

                ' n2 gets the same sign handling as w before being printed.
                If n2 > 0 Then
                    Text = "+"
                Else
                    Text = ""
                End If

                Kommentar = Kommentar + "The impact score of the alternative assumption amounts to " + Text + Str(n2) + ". This makes the alternative assumption more plausible than the scenario assumption '" + ZusName(Firmheit(FirmUnten), Wahl(Firmheit(FirmUnten))) + "'. This scenario assumption is inconsistent, therefore.<br>"
                Kommentar = Kommentar + "<br>"
            End If
        Next

        ' FirmReihe is reused from here on as a permutation of descriptor numbers; starting it as
        ' the identity lets it record which descriptor each sorted FirmeListe entry belongs to.
        For k = 1 To DesZahl
            FirmReihe(k) = k
        Next

        '... Bubble-Sort bei FirmeListe (und FirmReihe)

        Do
            ' HatMuss is reused as the swapped flag, and a pass without a swap ends the loop. The
            ' sort is descending, stable for equal values and moves FirmReihe in step: FirmeListe
            ' (-2, 3, 0) becomes (3, 0, -2) with FirmReihe (2, 3, 1). Afterwards FirmeListe is
            ' indexed by rank, so descriptor data must be reached through FirmReihe.
            HatMuss = False
            For k = 1 To DesZahl - 1
                If FirmeListe(k) < FirmeListe(k + 1) Then
                    w = FirmReihe(k)
                    FirmReihe(k) = FirmReihe(k + 1)
                    FirmReihe(k + 1) = w
                    w = FirmeListe(k)
                    FirmeListe(k) = FirmeListe(k + 1)
                    FirmeListe(k + 1) = w
                    HatMuss = True
                End If
            Next
        Loop Until Not HatMuss

        Kommentar = Kommentar + "<br><b>Firmness of assumptions</b><br>In general the assumptions of a scenario are supported with unequal firmness. The degree of firmness can be expressed by the 'consistency value'. It measures the difference between the assumption's impact score and the impact score of the best alternative assumption. In the following list, the descriptors are ranked in order of descending firmness"

        ' The parenthesis opens only when at least one kind of descriptor is skipped, and the same
        ' condition closes it.
        If alleFix = True Or gastVorhanden = True Then
            Kommentar = Kommentar + " ("
        End If

        If alleFix = True Then Kommentar = Kommentar + "descriptors free from influence "

        If alleFix = True And gastVorhanden = True Then Kommentar = Kommentar + "and "

        If gastVorhanden = True Then Kommentar = Kommentar + "forced descriptors "

        If alleFix = True Or gastVorhanden = True Then
            Kommentar = Kommentar + "are skipped)"
        End If

        Kommentar = Kommentar + ":<br><br><br><b>Tab. 2:</b> Firmness of descriptors<br><br>"
        Kommentar = Kommentar + "<table cellpadding=5><tr><td style='border-bottom:solid windowtext .5pt'>Descriptor</td><td style='border-bottom:solid windowtext .5pt'>Assumption</td><td style='border-bottom:solid windowtext .5pt'>Consistency value</td></tr>"

        ' FirmWert counts listed descriptors whose consistency value is 0; FirmUnten is reused as
        ' the lowest listed value, starting at 0 so it stays 0 when nothing negative appears.
        FirmWert = 0
        FirmUnten = 0

        For k = 1 To DesZahl
            ' Rows use the discussion's filter plus AllFree; k is a rank, so FirmeListe(k) is read
            ' directly while descriptor data is reached through FirmReihe(k).
            If ZusZahl(FirmReihe(k)) > 1 And (ZWahl(FirmReihe(k)) = 0 Or ForceFlag = False) And AllFree(FirmReihe(k)) = False Then

                Kommentar = Kommentar + "<tr><td>" + DesName(FirmReihe(k)) + "</td>"
                Kommentar = Kommentar + "<td>" + ZusName(FirmReihe(k), Wahl(FirmReihe(k))) + "</td>"
                Kommentar = Kommentar + "<td align='center'>" + Str(FirmeListe(k)) + "</td><tr>"
                If FirmeListe(k) = 0 Then FirmWert = FirmWert + 1
                If FirmeListe(k) < FirmUnten Then FirmUnten = FirmeListe(k)
            End If
        Next

        Kommentar = Kommentar + "<tr><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><tr>"

        Kommentar = Kommentar + "</table><br>"

        If FirmeZahl = 0 Then
            Kommentar = Kommentar + "<b>Conclusions:</b><br> The elements of the reported scenario constitute a perfect set of mutual supporting assumptions. The scenario can be assessed as beeing internal consistent, therefore. "

            ' With no inconsistency, a value of 0 is the weakest support, meaning an alternative
            ' ties with the selection. The name loops repeat Tab. 2's filter, so they pick exactly
            ' the FirmWert descriptors counted there.
            If FirmWert = 1 Then
                Kommentar = Kommentar + "The support of the assumption of descriptor "
                For k = 1 To DesZahl
                    If FirmeListe(k) = 0 And (ZWahl(FirmReihe(k)) = 0 Or ForceFlag = False) And ZusZahl(FirmReihe(k)) > 1 And Not AllFree(FirmReihe(k)) Then
                        Kommentar = Kommentar + "'" + DesName(FirmReihe(k)) + "'"
                    End If
                Next
                Kommentar = Kommentar + " is pretty weak, however. Unexpected interferences in this descriptor might be able to destabilize the scenario."
            End If

            If FirmWert > 1 Then
                Kommentar = Kommentar + "The support of the assumptions of descriptors "
                ' Anzahl counts the names printed so far so the separators follow the same
                ' comma-and rule as the inconsistency list.
                Anzahl = 0
                For k = 1 To DesZahl
                    If FirmeListe(k) = 0 And (ZWahl(FirmReihe(k)) = 0 Or ForceFlag = False) And ZusZahl(FirmReihe(k)) > 1 And Not AllFree(FirmReihe(k)) Then
                        Anzahl = Anzahl + 1
                        Kommentar = Kommentar + "'" + DesName(FirmReihe(k)) + "'"
                        If Anzahl < FirmWert - 1 Then Kommentar = Kommentar + ", "
                        If Anzahl = FirmWert - 1 Then Kommentar = Kommentar + " and "
                    End If
                Next
                Kommentar = Kommentar + " is pretty weak, however. Unexpected interferences in these descriptors might be able to destabilize the scenario."
            End If

        Else

            Kommentar = Kommentar + "<b>Conclusions:</b><br> The scenario includes poorly backed assumptions. That is why the construction of the scenario must be described as internally inconsistent. "

            If FirmeZahl = 1 Then
                Kommentar = Kommentar + "However, only one descriptor (" + DesName(Firmheit(1)) + ") is inconsistent"
                ' FirmUnten = -1 means the worst listed value is -1, so the best alternative beats
                ' the selection by a single point.
                If FirmUnten = -1 Then Kommentar = Kommentar + " and moreover, the inconsistency is weak"
                Kommentar = Kommentar + ". On the condition that the inconsistent assumption (" + ZusName(Firmheit(1), Wahl(Firmheit(1))) + ") is supported by an additional outside influence, the scenario might gain sufficient stability. "
            Else
                ' Since FirmUnten is the minimum and at least one value is negative, a minimum of
                ' -1 means every inconsistent descriptor is off by exactly one point.
                If FirmUnten = -1 Then

                    Kommentar = Kommentar + "However, the inconsistencies are weak. To make allowances for the inevitable uncertainty of the cross-impact judgments the scenario might come into consideration nevertheless."
                End If
            End If
        End If

        ' Closes the cell and table opened at the start of the report.
        Kommentar = Kommentar + "</td></tr></table></html>"

        ' The finished HTML reaches the browser control in this single assignment; nothing earlier
        ' displays partial output.
        frmKomment.webKomment.DocumentText = Kommentar
    End Sub

End Module
