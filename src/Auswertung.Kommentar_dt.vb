' Builds a German-language HTML commentary on the currently selected cross-impact scenario and
' shows it in the browser control on frmKomment. Kommentar_dt first works out, for every
' descriptor, the impact balance of the chosen variant against its strongest alternative. From
' these balances it finds the inconsistent descriptors, the descriptors with no incoming
' influence, and a ranking by consistency value. It then writes the project info, descriptor
' explanations, a colour-coded Tab. 1, a pro/contra discussion per descriptor with optional
' diagrams from TabDiag, a ranked Tab. 2 and a closing verdict. Every user-supplied name and text
' passes through HtmlText before it is concatenated.
Partial Module Auswertung

    ''' <summary>
    ''' Reads the module-level scenario state (Deszahl, ZusZahl, Wahl, ZWahl, ForceFlag, EssayFlag,
    ''' CIM, Texte, DesName, ZusName) and writes the shared diagram buffers G_Diag, P_Diag, B_Diag,
    ''' Z_Diag before each TabDiag call. CIM(source descriptor, source variant, target descriptor,
    ''' target variant) gives the impact weight. Descriptors and variants are 1-based. Wahl(n) must
    ''' lie in 1..ZusZahl(n).
    ''' </summary>
    Sub Kommentar_dt()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim h As Integer
        Dim C As Integer
        Dim dz As Integer
        Dim z As Integer
        Dim v As Integer
        Dim L_wert As Integer
        Dim Nr_inkons As Integer

        ' These local arrays are indexed by descriptor number or by inconsistency count from 1,
        ' and element 0 is unused. With the ReDim to 199 below, Deszahl may not exceed 199.
        Dim Sprung() As Integer
        Dim MaxPos() As Integer
        Dim MaxWert() As Integer
        Dim Rang() As Integer
        Dim CCR() As Integer

        Dim String2 As String
        Dim Ausgabe2 As String

        Dim bTauschen As Boolean
        Dim bAusgabe As Boolean
        Dim bAusgabe2 As Boolean
        Dim bEigenICR() As Boolean

        Dim bEigenICRAusg As Boolean
        Dim bOhneEI As Boolean

        ReDim Sprung(199)
        ReDim MaxPos(199)
        ReDim MaxWert(199)
        ReDim Rang(199)
        ReDim CCR(199)
        ReDim bEigenICR(199)

        ' Sets the window caption before the report is assembled. The HTML is only handed to the
        ' form at the very end.
        frmKomment.Text = X_frmSchritt_Komm

        bEigenICRAusg = False
        bOhneEI = False

        ' Opens an outer two-row table whose second cell holds the whole report. The closing tags
        ' are appended just before the document is displayed.
        Ausgabe2 = "<html><table><tr><td bgcolor='#408080'><font face='Arial' size='+1'>"
        Ausgabe2 = Ausgabe2 & "<center><b>ScenarioWizard</b></center></font></td></tr>"
        Ausgabe2 = Ausgabe2 & "<tr><td><br><br>"
        Ausgabe2 = Ausgabe2 & "<center><b><font size='+1'>Szenario-Kommentierung</font></center></b><br><br>"

        ' Texte(0, 0) holds free project information, and the section is skipped entirely when it
        ' is empty.
        If Texte(0, 0) <> "" Then
            Ausgabe2 = Ausgabe2 & "<b>" & X_PInfo & "</b><br>"
            Ausgabe2 = Ausgabe2 & HtmlText(Texte(0, 0)) & "<br><br>"
        End If

        ' The topic section is written only if at least one descriptor has an explanation in
        ' Texte(m, 0). Once it is written, every descriptor is listed, with a placeholder for
        ' those lacking a text.
        bAusgabe = False
        For m = 1 To Deszahl
            If Texte(m, 0) <> "" Then
                bAusgabe = True
            End If
        Next m

        If bAusgabe Then
            Ausgabe2 = Ausgabe2 & "<b>Themenfeld</b><br><br>Das Themenfeld der Szenario-Analyse wird durch folgende Deskriptoren beschrieben:<br><br>"

            For z = 1 To Deszahl
                If Texte(z, 0) = "" Then
                    String2 = " - keine Erläuterung vorhanden - "
                Else
                    String2 = Texte(z, 0)
                End If

                Ausgabe2 = Ausgabe2 & "<i>Deskriptor '" & HtmlText(DesName(z)) & "': </i>" & HtmlText(String2) & "<br><br>"
            Next z

            Ausgabe2 = Ausgabe2 & "<br><b>Szenario-Übersicht</b><br><br>"
        End If


        ' For each descriptor n, compares the summed impacts on the chosen variant with the
        ' best-scoring other variant. CCR(n) is the difference, and MaxPos(n) is that alternative.
        ' A descriptor with only one variant never enters the inner branch, so its CCR stays 0
        ' from the ReDim and MaxPos stays 0.
        For n = 1 To Deszahl
            l = 0
            For z = 1 To Deszahl
                ' l is the impact balance of the chosen variant: the sum over every descriptor z,
                ' at its chosen variant, of its weight on n's chosen variant.
                l = l + CIM(z, Wahl(z), n, Wahl(n))
            Next z

            ' Starting floor for the running maximum, so that the first alternative whose sum
            ' exceeds it becomes the initial best.
            h = -30000
            For z = 1 To ZusZahl(n)
                If z <> Wahl(n) Then
                    j = 0
                    For m = 1 To Deszahl
                        j = j + CIM(m, Wahl(m), n, z)
                    Next m

                    ' Because the comparison is strict, ties keep the lower-numbered alternative
                    ' as MaxPos.
                    If j > h Then
                        h = j
                        MaxPos(n) = z
                        ' Example: the chosen sum is 3 and the alternatives score 1 and 5, so
                        ' MaxPos is the variant scoring 5 and CCR = 3 - 5 = -2. A negative CCR
                        ' means some alternative is better supported than the chosen variant.
                        CCR(n) = l - j
                    End If
                End If
            Next z
        Next n

        ' Collects the inconsistent descriptors in ascending descriptor order. Sprung(k) is the
        ' descriptor and MaxWert(k) its best alternative. Descriptors whose variant is forced
        ' (ZWahl set while ForceFlag is on) and single-variant descriptors are excluded.
        Nr_inkons = 0
        For i = 1 To Deszahl
            If CCR(i) < 0 And (ZWahl(i) = 0 Or Not ForceFlag) And ZusZahl(i) > 1 Then
                Nr_inkons = Nr_inkons + 1
                Sprung(Nr_inkons) = i
                MaxWert(Nr_inkons) = MaxPos(i)
            End If
        Next i

        ' A descriptor is marked influence-free when every CIM entry targeting any of its variants
        ' is zero. This check covers all source descriptors and all source variants, including
        ' itself. Such a descriptor always ends up with CCR 0.
        For i = 1 To Deszahl
            bTauschen = True
            For z = 1 To Deszahl
                For m = 1 To ZusZahl(z)
                    For v = 1 To ZusZahl(i)
                        If CIM(z, m, i, v) <> 0 Then bTauschen = False
                    Next v
                Next m
            Next z

            bEigenICR(i) = bTauschen
        Next i

        ' bTauschen is reused here as "at least one influence-free descriptor exists". It feeds
        ' the note above Tab. 2.
        bTauschen = False
        For i = 1 To Deszahl
            If bEigenICR(i) Then
                bTauschen = True
            End If
        Next i

        Ausgabe2 = Ausgabe2 & "Das in Tab. 1 beschriebene Szenario "

        If Nr_inkons = 0 Then
            Ausgabe2 = Ausgabe2 & "ist perfekt konsistent, d.h. die Bestandteile des Szenarios bilden ein Geflecht sich gegenseitig stützender Annahmen."
        Else
            ' Exactly one inconsistent descriptor gets a singular sentence. For more than one, the
            ' names are joined as a list.
            If Nr_inkons = 1 Then
                Ausgabe2 = Ausgabe2 & "ist in Deskriptor '" & HtmlText(DesName(Sprung(1))) & "' inkonsistent (rot markiert). "
            End If
            If Nr_inkons > 1 Then
                Ausgabe2 = Ausgabe2 & "ist in den Deskriptoren "
                For i = 1 To Nr_inkons
                    Ausgabe2 = Ausgabe2 & "'" & HtmlText(DesName(Sprung(i))) & "'"
                    ' The separator logic puts commas between names and "und" before the last one.
                    ' With three names this yields 'A', 'B' und 'C'.
                    If i < Nr_inkons - 1 Then
                        Ausgabe2 = Ausgabe2 & ", "
                    End If
                    If i = Nr_inkons - 1 Then
                        Ausgabe2 = Ausgabe2 & " und "
                    End If
                Next i
                Ausgabe2 = Ausgabe2 & " inkonsistent (rot markiert)."
            End If
        End If

        ' Keeps the heading and Tab. 1 together on one printed page.
        Ausgabe2 = Ausgabe2 & "<p style='page-break-inside:avoid'>"

        Ausgabe2 = Ausgabe2 & "<br><br><b>Tab. 1:</b> Die Elemente des Szenarios<br><br><table border=1 cellpadding=4> "

        ' Row colour encodes the descriptor status, and the legend text below relies on it. Yellow
        ' marks descriptors with a single variant, the blue-green shade marks forced descriptors,
        ' red marks CCR < 0, and grey marks all others. The checks run in that order, so a
        ' single-variant descriptor is shown yellow even if it is also forced.
        For i = 1 To Deszahl

            If ZusZahl(i) = 1 Then
                ' Records that at least one single-variant descriptor was shown, so the intro can
                ' say these are not discussed.
                bEigenICRAusg = True
                Ausgabe2 = Ausgabe2 & "<tr><td bgcolor='#DDDDDD'>" & HtmlText(DesName(i)) & ":</td><td bgcolor='#FFFFD0'>" & HtmlText(ZusName(i, Wahl(i))) & "</td></tr>"
            Else
                If ZWahl(i) > 0 And ForceFlag Then
                    Ausgabe2 = Ausgabe2 & "<tr><td bgcolor='#DDDDDD'>" & HtmlText(DesName(i)) & ":</td><td bgcolor='#B0E0E0'>" & HtmlText(ZusName(i, Wahl(i))) & "</td></tr>"
                    ' Records that at least one forced descriptor was shown, for the intro
                    ' sentence and the Tab. 2 note.
                    bOhneEI = True
                Else
                    If CCR(i) < 0 Then
                        Ausgabe2 = Ausgabe2 & "<tr><td bgcolor='#DDDDDD'>" & HtmlText(DesName(i)) & ":</td><td bgcolor='#F0C0B0'>" & HtmlText(ZusName(i, Wahl(i))) & "</td></tr>"
                    Else
                        Ausgabe2 = Ausgabe2 & "<tr><td bgcolor='#DDDDDD'>" & HtmlText(DesName(i)) & ":</td><td bgcolor='#EEEEEE'>" & HtmlText(ZusName(i, Wahl(i))) & "</td></tr>"
                    End If
                End If
            End If
        Next i

        Ausgabe2 = Ausgabe2 & "</table></p><br>"

        Ausgabe2 = Ausgabe2 & "Es folgt eine Einzelerörterung der Deskriptoren auf Basis der Cross-Impact Urteile"
        ' EssayFlag only changes the wording of this intro sentence. The explanation texts are
        ' printed below whenever they exist.
        If EssayFlag Then
            Ausgabe2 = Ausgabe2 & " und ihrer Erläuterungen"
        End If
        Ausgabe2 = Ausgabe2 & ". "

        If bOhneEI Then
            Ausgabe2 = Ausgabe2 & "Szenario-Elemente, die durch Vorgaben erzwungen sind (grün markiert), bleiben dabei unberücksichtigt."
        End If

        If bEigenICRAusg Then
            ' The wording changes ("Auch ...") when the forced-descriptor sentence has already
            ' been written.
            If bOhneEI Then
                Ausgabe2 = Ausgabe2 & " Auch Deskriptoren, für die keine Varianten formuliert sind (gelb markiert), werden nicht erörtert."
            Else
                Ausgabe2 = Ausgabe2 & " Deskriptoren, für die keine Varianten formuliert sind (gelb markiert), bleiben dabei unberücksichtigt."
            End If

        End If

        Ausgabe2 = Ausgabe2 & "<br><br>"

        ' dz numbers the figures across both branches below. l is reset here and reused as a
        ' cursor into Sprung.
        dz = 0
        l = 0
        For i = 1 To Deszahl
            ' The first branch handles consistent or forced descriptors, and the Else branch
            ' handles exactly the descriptors collected in Sprung. Both loops visit descriptors in
            ' ascending order, so in the Else branch Sprung(l) always equals i.
            If CCR(i) >= 0 Or (ZWahl(i) <> 0 And ForceFlag) Then

                ' Forced and single-variant descriptors fall through without any text, matching
                ' the intro sentence that says they are skipped.
                If ZusZahl(i) > 1 And (ZWahl(i) = 0 Or Not ForceFlag) Then

                    Ausgabe2 = Ausgabe2 & "<br><b>Deskriptor '" & HtmlText(DesName(i)) & "'</b><br><br>"

                    ' The "Überlegungen" block appears only if some descriptor has an explanation
                    ' text for influences on i.
                    bAusgabe = False
                    For m = 1 To Deszahl
                        If Texte(m, i) <> "" Then
                            bAusgabe = True
                        End If
                    Next m

                    If bAusgabe Then
                        Ausgabe2 = Ausgabe2 & "Für den Deskriptor '" & HtmlText(DesName(i)) & "' sind unter den Bedingungen des Szenarios folgende Überlegungen relevant:<br><br>"

                        For m = 1 To Deszahl
                            bAusgabe2 = False

                            ' Within that block, an explanation from descriptor m is printed only
                            ' if m's chosen variant has a non-zero impact on at least one variant
                            ' of i. A placeholder appears when such an impact exists but no text
                            ' was entered.
                            For z = 1 To ZusZahl(i)
                                If CIM(m, Wahl(m), i, z) <> 0 Then
                                    bAusgabe2 = True
                                End If
                            Next z

                            If Texte(m, i) = "" Then
                                String2 = " - keine Erläuterung vorhanden - "
                            Else
                                String2 = Texte(m, i)
                            End If

                            If bAusgabe2 Then
                                Ausgabe2 = Ausgabe2 & "<i>Einfluss des Deskriptors '" & HtmlText(DesName(m)) & "': </i>" & HtmlText(String2) & "<br><br>"
                            End If
                        Next m
                    End If

                    ' An influence-free descriptor gets a short fixed statement instead of the
                    ' balance analysis. Every alternative scores 0 just like the chosen variant,
                    ' so no comparison is meaningful.
                    If bEigenICR(i) Then
                        Ausgabe2 = Ausgabe2 & "Der Deskriptor '" & HtmlText(DesName(i)) & "' unterliegt keinen Einflüssen durch die anderen Deskriptoren. Für ihn sind daher alle Varianten denkbar und auch die gewählte Variante '" & HtmlText(ZusName(i, Wahl(i))) & "' kann als konsistent gelten. <br>"
                    Else
                        Ausgabe2 = Ausgabe2 & "Für den Deskriptor '" & HtmlText(DesName(i))
                        Ausgabe2 = Ausgabe2 & "' ist '" & HtmlText(ZusName(i, Wahl(i)))


                        ' Positive influences on the chosen variant go into diagram slots 1..k
                        ' with P_Diag = 1. The same pass counts them for the singular or plural
                        ' wording.
                        k = 0
                        For m = 1 To Deszahl
                            If CIM(m, Wahl(m), i, Wahl(i)) > 0 Then
                                k = k + 1
                                G_Diag(k) = m
                                P_Diag(k) = 1
                                B_Diag(k) = CIM(m, Wahl(m), i, Wahl(i))
                            End If
                        Next m

                        ' C remembers how many positive entries were stored, so the negative
                        ' entries can be appended after them in the same diagram buffers.
                        C = k

                        If k = 0 Then
                            Ausgabe2 = Ausgabe2 & "' angenommen. Für diese Variante spricht keines der anderen Szenario-Elemente. "
                        Else
                            If k = 1 Then
                                Ausgabe2 = Ausgabe2 & "' angenommen. Für diese Variante spricht das folgende Szenario-Element:<br><ul>"
                            Else
                                Ausgabe2 = Ausgabe2 & "' angenommen. Für diese Variante sprechen folgende Szenario-Elemente:<br><ul>"
                            End If

                            For z = 1 To Deszahl
                                ' m is reused as the weight being listed, and the descriptor loop
                                ' index is not needed here.
                                m = CIM(z, Wahl(z), i, Wahl(i))
                                If m > 0 Then
                                    Ausgabe2 = Ausgabe2 & "<li>" & HtmlText(DesName(z)) & ": " & HtmlText(ZusName(z, Wahl(z))) & " (Gewicht " & Str(m) & ") </li>"
                                End If
                            Next z

                            Ausgabe2 = Ausgabe2 & "</ul>"
                        End If

                        ' Negative influences go into slots C+1..C+k with P_Diag = -1. Example: 2
                        ' pros and 3 cons give slots 1-2 and 3-5, with Z_Diag = 5.
                        k = 0
                        For m = 1 To Deszahl
                            If CIM(m, Wahl(m), i, Wahl(i)) < 0 Then
                                k = k + 1
                                G_Diag(C + k) = m
                                P_Diag(C + k) = -1
                                B_Diag(C + k) = CIM(m, Wahl(m), i, Wahl(i))
                            End If
                        Next m

                        Z_Diag = C + k
                        ' Slot 0 of the diagram buffers describes the target: G_Diag(0) is the
                        ' descriptor here, and B_Diag(0) receives its balance just before drawing.
                        G_Diag(0) = i

                        If k = 0 Then
                            Ausgabe2 = Ausgabe2 & "Gegen diese Variante spricht keines der anderen Szenario-Elemente. "
                        Else
                            If k = 1 Then
                                Ausgabe2 = Ausgabe2 & "Gegen diese Variante spricht das folgende Szenario-Element:<br><ul>"
                            Else
                                Ausgabe2 = Ausgabe2 & "Gegen diese Variante sprechen folgende Szenario-Elemente:<br><ul>"
                            End If

                            For z = 1 To Deszahl
                                m = CIM(z, Wahl(z), i, Wahl(i))
                                If m < 0 Then
                                    Ausgabe2 = Ausgabe2 & "<li>" & HtmlText(DesName(z)) & ": " & HtmlText(ZusName(z, Wahl(z))) & " (Gewicht " & Str(m) & ")</li>"
                                End If
                            Next z

                            Ausgabe2 = Ausgabe2 & "</ul>"
                        End If

                        ' m now becomes the total balance of the chosen variant. It is the same
                        ' value l held in the first pass, and it equals the sum of all listed pro
                        ' and contra weights.
                        m = 0
                        For z = 1 To Deszahl
                            m = m + CIM(z, Wahl(z), i, Wahl(i))
                        Next z


                        ' A "+" is prepended only for positive totals, because Str already
                        ' supplies the minus sign for negatives.
                        If m > 0 Then
                            String2 = "+"
                        Else
                            String2 = ""
                        End If

                        Ausgabe2 = Ausgabe2 & "Damit ergibt sich für diese Variante eine Impact-Bilanz von " & String2 & Str(m) & ". "

                        If m > 0 Then
                            Ausgabe2 = Ausgabe2 & "Es überwiegen also die Argumente für diese Variante. "
                        End If

                        ' A diagram is drawn only when there are between 1 and 10 influences. The
                        ' buffers must be complete before TabDiag(0) is called, because T_Diag is
                        ' appended right after the call.
                        If Z_Diag > 0 And Z_Diag < 11 Then
                            dz = dz + 1

                            B_Diag(0) = m

                            Ausgabe2 = Ausgabe2 & "<p style='page-break-inside:avoid'>"
                            TabDiag(0)
                            Ausgabe2 = Ausgabe2 & "<br><br><br>" & T_Diag
                            Ausgabe2 = Ausgabe2 & "<b>Abb." & Str(dz) & ":</b> Einflüsse auf das Szenario-Element '" & HtmlText(DesName(i)) & ": " & HtmlText(ZusName(i, Wahl(i))) & "'.</p><br><br><br>"
                        End If

                        ' With exactly two variants there is one alternative, so the sentence is
                        ' singular.
                        If ZusZahl(i) = 2 Then
                            Ausgabe2 = Ausgabe2 & "Für die alternative Variante fällt die Bilanz der Pro- und Kontraargumente nicht günstiger aus, wie folgende Aufstellung zeigt:<br>"
                        Else
                            Ausgabe2 = Ausgabe2 & "Für keine der alternativen Varianten fällt die Bilanz der Pro- und Kontraargumente günstiger aus, wie folgende Aufstellung zeigt:<br>"
                        End If

                        For z = 1 To ZusZahl(i)
                            If z <> Wahl(i) Then

                                ' For each alternative z, k counts its pro arguments and j
                                ' accumulates its balance. Since CCR(i) >= 0 here, j never exceeds
                                ' the chosen balance, which the fixed "nicht besser" sentence
                                ' relies on.
                                k = 0
                                j = 0
                                For v = 1 To Deszahl
                                    If CIM(v, Wahl(v), i, z) > 0 Then
                                        k = k + 1
                                    End If
                                    j = j + CIM(v, Wahl(v), i, z)
                                Next v

                                If k = 0 Then
                                    Ausgabe2 = Ausgabe2 & "<br>Für die Alternative '" & HtmlText(ZusName(i, z)) & "' existieren keine Pro-Argumente "
                                Else
                                    Ausgabe2 = Ausgabe2 & "<br>Für die Alternative '" & HtmlText(ZusName(i, z))
                                    If k = 1 Then
                                        Ausgabe2 = Ausgabe2 & "' gilt folgendes Pro-Argument:<br><ul>"
                                    Else
                                        Ausgabe2 = Ausgabe2 & "' gelten folgende Pro-Argumente:<br><ul>"
                                    End If
                                End If

                                For v = 1 To Deszahl
                                    m = CIM(v, Wahl(v), i, z)
                                    If m > 0 Then
                                        Ausgabe2 = Ausgabe2 & "<li>" & HtmlText(DesName(v)) & ": " & HtmlText(ZusName(v, Wahl(v))) & " (Gewicht " & Str(m) & ")</li>"
                                    End If
                                Next v

                                If k > 0 Then
                                    Ausgabe2 = Ausgabe2 & "</ul>"
                                End If

                                k = 0
                                For v = 1 To Deszahl
                                    If CIM(v, Wahl(v), i, z) < 0 Then
                                        k = k + 1
                                    End If
                                Next v

                                If k = 0 Then
                                    Ausgabe2 = Ausgabe2 & "und keine Kontra-Argumente. "
                                Else
                                    If k = 1 Then
                                        Ausgabe2 = Ausgabe2 & "und folgendes Kontra-Argument:<br><ul>"
                                    Else
                                        Ausgabe2 = Ausgabe2 & "und folgende Kontra-Argumente:<br><ul>"
                                    End If
                                    For v = 1 To Deszahl
                                        m = CIM(v, Wahl(v), i, z)
                                        If m < 0 Then
                                            Ausgabe2 = Ausgabe2 & "<li>" & HtmlText(DesName(v)) & ": " & HtmlText(ZusName(v, Wahl(v))) & " (Gewicht " & Str(m) & ")</li>"
                                        End If
                                    Next v
                                End If

                                If k > 0 Then
                                    Ausgabe2 = Ausgabe2 & "</ul>"
                                End If

                                Ausgabe2 = Ausgabe2 & "Die Bilanz der Pro- und Kontraargumente ist für diese Alternative mit " & Trim(Str(j)) & " nicht besser als die Bilanz der gewählten Variante. "

                                ' k becomes the highest alternative index. Example: with 3
                                ' variants and variant 3 chosen, the last alternative is 2.
                                k = ZusZahl(i)
                                If Wahl(i) = ZusZahl(i) Then
                                    k = k - 1
                                End If

                                ' Omits the trailing line break only after the last alternative of
                                ' the last descriptor.
                                If i < Deszahl Or z < k Then
                                    Ausgabe2 = Ausgabe2 & "<br>"
                                End If
                            End If
                        Next z

                        Ausgabe2 = Ausgabe2 & "<br>"

                        If ZusZahl(i) = 2 Then
                            Ausgabe2 = Ausgabe2 & "Die Alternative ist also nicht glaubwürdiger als die gewählte Variante '"
                        Else
                            Ausgabe2 = Ausgabe2 & "Keine der Alternativen ist also glaubwürdiger als die gewählte Variante '"
                        End If
                        Ausgabe2 = Ausgabe2 & HtmlText(ZusName(i, Wahl(i))) & "'. Die gewählte Variante ist daher als konsistent zu werten."

                        Ausgabe2 = Ausgabe2 & "<br>"
                    End If

                    Ausgabe2 = Ausgabe2 & "<br>"
                End If
            Else
                ' Advances the Sprung cursor, which stays in step with i because both follow
                ' ascending descriptor order.
                l = l + 1

                Ausgabe2 = Ausgabe2 & "<br><b>Deskriptor '" & HtmlText(DesName(Sprung(l))) & "'</b><br><br>"

                bAusgabe = False
                For m = 1 To Deszahl
                    If Texte(m, i) <> "" Then
                        bAusgabe = True
                    End If
                Next m

                If bAusgabe Then
                    Ausgabe2 = Ausgabe2 & "Für den Deskriptor '" & HtmlText(DesName(Sprung(l))) & "' sind unter den Bedingungen des Szenarios folgende Überlegungen relevant:<br><br>"

                    For m = 1 To Deszahl
                        bAusgabe2 = False

                        For z = 1 To ZusZahl(Sprung(l))
                            If CIM(m, Wahl(m), Sprung(l), z) <> 0 Then
                                bAusgabe2 = True
                            End If
                        Next z

                        ' Since Sprung(l) equals i here, testing Texte(m, i) and printing Texte(m,
                        ' Sprung(l)) refer to the same entry.
                        If Texte(m, i) = "" Then
                            String2 = " - keine Erläuterung vorhanden - "
                        Else
                            String2 = Texte(m, Sprung(l))
                        End If

                        If bAusgabe2 Then
                            Ausgabe2 = Ausgabe2 & "<i>Einfluss des Deskriptors '" & HtmlText(DesName(m)) & "': </i>" & HtmlText(String2) & "<br><br>"
                        End If
                    Next m
                End If

                Ausgabe2 = Ausgabe2 & "Für den Deskriptor '" & HtmlText(DesName(Sprung(l)))
                Ausgabe2 = Ausgabe2 & "' ist '" & HtmlText(ZusName(Sprung(l), Wahl(Sprung(l))))


                ' Fills the diagram buffers exactly as in the consistent branch: positive
                ' influences first, then negative ones appended after C.
                k = 0
                For m = 1 To Deszahl
                    If CIM(m, Wahl(m), Sprung(l), Wahl(Sprung(l))) > 0 Then
                        k = k + 1
                        G_Diag(k) = m
                        P_Diag(k) = 1
                        B_Diag(k) = CIM(m, Wahl(m), Sprung(l), Wahl(Sprung(l)))
                    End If
                Next m

                C = k

                If k = 0 Then
                    Ausgabe2 = Ausgabe2 & "' angenommen. Für diese Variante spricht jedoch keines der anderen Szenario-Elemente. "
                Else
                    If k = 1 Then
                        Ausgabe2 = Ausgabe2 & "' angenommen. Für diese Variante spricht folgendes Szenario-Element:<br><ul>"
                    Else
                        Ausgabe2 = Ausgabe2 & "' angenommen. Für diese Variante sprechen folgende Szenario-Elemente:<br><ul>"
                    End If

                    For z = 1 To Deszahl
                        m = CIM(z, Wahl(z), Sprung(l), Wahl(Sprung(l)))
                        If m > 0 Then
                            Ausgabe2 = Ausgabe2 & "<li>" & HtmlText(DesName(z)) & ": " & HtmlText(ZusName(z, Wahl(z))) & " (Gewicht " & Str(m) & ")</li>"
                        End If
                    Next z

                    Ausgabe2 = Ausgabe2 & "</ul>"
                End If

                k = 0
                For m = 1 To Deszahl
                    If CIM(m, Wahl(m), Sprung(l), Wahl(Sprung(l))) < 0 Then
                        k = k + 1
                        G_Diag(C + k) = m
                        P_Diag(C + k) = -1
                        B_Diag(C + k) = CIM(m, Wahl(m), Sprung(l), Wahl(Sprung(l)))
                    End If
                Next m

                Z_Diag = C + k
                G_Diag(0) = Sprung(l)

                If k = 0 Then
                    Ausgabe2 = Ausgabe2 & "Gegen diese Variante spricht keines der anderen Szenario-Elemente. "
                Else
                    If k = 1 Then
                        Ausgabe2 = Ausgabe2 & "Gegen diese Variante spricht folgendes Szenario-Element:<br><ul>"
                    Else
                        Ausgabe2 = Ausgabe2 & "Gegen diese Variante sprechen folgende Szenario-Elemente:<br><ul>"
                    End If

                    For z = 1 To Deszahl
                        m = CIM(z, Wahl(z), Sprung(l), Wahl(Sprung(l)))
                        If m < 0 Then
                            Ausgabe2 = Ausgabe2 & "<li>" & HtmlText(DesName(z)) & ": " & HtmlText(ZusName(z, Wahl(z))) & " (Gewicht " & Str(m) & ")</li>"
                        End If
                    Next z

                    Ausgabe2 = Ausgabe2 & "</ul>"
                End If

                ' m is the chosen variant's balance, and l_wert is the balance of the best
                ' alternative recorded in MaxWert. Because CCR < 0, l_wert is always greater than
                ' m.
                m = 0
                For z = 1 To Deszahl
                    m = m + CIM(z, Wahl(z), Sprung(l), Wahl(Sprung(l)))
                Next z

                l_wert = 0
                For z = 1 To Deszahl
                    l_wert = l_wert + CIM(z, Wahl(z), Sprung(l), MaxWert(l))
                Next z

                If m > 0 Then
                    String2 = "+"
                Else
                    String2 = ""
                End If

                Ausgabe2 = Ausgabe2 & "Damit ergibt sich für diese Variante eine Impact-Bilanz von " & String2 & Str(m) & ". "

                ' A note that the contra arguments outweigh appears only for a negative balance. A
                ' zero or positive balance can still lose to a stronger alternative.
                If m < 0 Then
                    Ausgabe2 = Ausgabe2 & "Es überwiegen also die Argumente gegen diese Variante."
                End If

                Ausgabe2 = Ausgabe2 & "<br><br><br>"

                ' Same 1-to-10 limit and figure numbering as in the consistent branch. The chosen
                ' balance goes into B_Diag(0) before drawing.
                If Z_Diag > 0 And Z_Diag < 11 Then
                    dz = dz + 1
                    B_Diag(0) = m

                    Ausgabe2 = Ausgabe2 & "<p style='page-break-inside:avoid'>"
                    TabDiag(0)
                    Ausgabe2 = Ausgabe2 & T_Diag
                    Ausgabe2 = Ausgabe2 & "<b>Abb." & Str(dz) & ":</b> Einflüsse auf das Szenario-Element '" & HtmlText(DesName(Sprung(l))) & ": " & HtmlText(ZusName(Sprung(l), Wahl(Sprung(l)))) & "'.</p><br><br><br>"
                End If

                Ausgabe2 = Ausgabe2 & "Die Bilanz der Pro- und Kontraargumente für die alternative Variante '" & HtmlText(ZusName(Sprung(l), MaxWert(l)))
                ' Wording differs depending on whether the chosen variant itself had a positive
                ' balance ("jedoch") or not ("demgegenüber").
                If m > 0 Then
                    Ausgabe2 = Ausgabe2 & "' ist jedoch überzeugender. "
                Else
                    Ausgabe2 = Ausgabe2 & "' ist demgegenüber überzeugender. "
                End If

                ' k counts the pro arguments and j the contra arguments for the best alternative.
                ' Together they build one sentence of the form "Hier stehen den Pro-Argumenten …
                ' die Kontraargumente … gegenüber".
                k = 0
                For z = 1 To Deszahl
                    If CIM(z, Wahl(z), Sprung(l), MaxWert(l)) > 0 Then
                        k = k + 1
                    End If
                Next z

                If k = 0 Then
                    Ausgabe2 = Ausgabe2 & "Hier existieren keine Pro-Argumente und "
                Else
                    If k = 1 Then
                        Ausgabe2 = Ausgabe2 & "Hier stehen dem Pro-Argument:<br><ul>"
                    Else
                        Ausgabe2 = Ausgabe2 & "Hier stehen den Pro-Argumenten:<br><ul>"
                    End If

                    For z = 1 To Deszahl
                        m = CIM(z, Wahl(z), Sprung(l), MaxWert(l))
                        If m > 0 Then
                            Ausgabe2 = Ausgabe2 & "<li>" & HtmlText(DesName(z)) & ": " & HtmlText(ZusName(z, Wahl(z))) & " (Gewicht " & Str(m) & ")</li>"
                        End If
                    Next z

                    Ausgabe2 = Ausgabe2 & "</ul>"
                End If

                j = 0
                For z = 1 To Deszahl
                    If CIM(z, Wahl(z), Sprung(l), MaxWert(l)) < 0 Then
                        j = j + 1
                    End If
                Next z

                If j = 0 Then
                    Ausgabe2 = Ausgabe2 & "keine Kontraargumente "
                Else
                    If j = 1 Then
                        Ausgabe2 = Ausgabe2 & "das Kontraargument:<br><ul>"
                    Else
                        Ausgabe2 = Ausgabe2 & "die Kontraargumente:<br><ul>"
                    End If

                    For z = 1 To Deszahl
                        m = CIM(z, Wahl(z), Sprung(l), MaxWert(l))
                        If m < 0 Then
                            Ausgabe2 = Ausgabe2 & "<li>" & HtmlText(DesName(z)) & ": " & HtmlText(ZusName(z, Wahl(z))) & " (Gewicht " & Str(m) & ")</li>"
                        End If
                    Next z

                    Ausgabe2 = Ausgabe2 & "</ul>"
                End If

                ' The closing verb is needed only when at least one list was printed. Otherwise
                ' the sentence already reads "keine Pro-Argumente und keine Kontraargumente".
                If k > 0 Or j > 0 Then
                    Ausgabe2 = Ausgabe2 & "gegenüber"
                End If

                If l_wert > 0 Then
                    String2 = "+"
                Else
                    String2 = ""
                End If

                ' The sign prefix is handled as for the chosen balance, and the verdict for this
                ' descriptor is always "inkonsistent".
                Ausgabe2 = Ausgabe2 & ". Die alternative Variante erreicht also eine Impact-Bilanz von " & String2 & Str(l_wert) & " und wäre damit glaubwürdiger. Die in Tab. 1 gewählte Variante '" & HtmlText(ZusName(Sprung(l), Wahl(Sprung(l)))) & "' ist folglich als inkonsistent zu werten.<br>"

                Ausgabe2 = Ausgabe2 & "<br>"
            End If
        Next i


        ' Rang starts as the identity permutation and is sorted together with CCR.
        For i = 1 To Deszahl
            Rang(i) = i
        Next i

        ' Bubble sort of CCR in descending order, swapping Rang in step. Equal values keep their
        ' order. Example: CCR 2, -1, 5 becomes 5, 2, -1 with Rang 3, 1, 2. From here on, CCR(i)
        ' belongs to descriptor Rang(i) and no longer to descriptor i.
        Do
            bAusgabe2 = False
            For i = 1 To Deszahl - 1

                If CCR(i) < CCR(i + 1) Then
                    k = Rang(i)
                    Rang(i) = Rang(i + 1)
                    Rang(i + 1) = k

                    k = CCR(i)
                    CCR(i) = CCR(i + 1)
                    CCR(i + 1) = k

                    ' bAusgabe2 is reused as the "swapped in this pass" flag, and the loop repeats
                    ' until a pass makes no swap.
                    bAusgabe2 = True
                End If
            Next i
        Loop While bAusgabe2


        Ausgabe2 = Ausgabe2 & "<br><b>Festigkeit der Szenario-Annahmen</b><br><br>Die einzelnen Annahmen des Szenarios werden mit unterschiedlicher Festigkeit durch die jeweils anderen Annahmen gestützt. Der Grad der Festigkeit der getroffenen Annahme für einen Deskriptor lässt sich durch den Konsistenzwert ausdrücken, der angibt, um wieviel die Impact-Bilanz der angenommenen Variante die Impact-Bilanz der besten alternativen Variante überschreitet (bzw. hinter ihr zurückbleibt). Als Rangfolge der Deskriptoren nach absteigender Festigkeit geordnet ergibt sich"
        ' The parenthetical note mirrors the filter used for Tab. 2 rows below.
        If bTauschen Or bOhneEI Then
            Ausgabe2 = Ausgabe2 & " ("
        End If

        If bTauschen Then
            Ausgabe2 = Ausgabe2 & "einflussfreie Deskriptoren "
        End If

        If bTauschen And bOhneEI Then
            Ausgabe2 = Ausgabe2 & "und "
        End If

        If bOhneEI Then
            Ausgabe2 = Ausgabe2 & "Deskriptoren mit erzwungenen Varianten "
        End If

        If bTauschen Or bOhneEI Then
            Ausgabe2 = Ausgabe2 & "bleiben unberücksichtigt)"
        End If

        Ausgabe2 = Ausgabe2 & ":<br><br>"

        Ausgabe2 = Ausgabe2 & "<p style='page-break-inside:avoid'>"
        Ausgabe2 = Ausgabe2 & "<b>Tab. 2:</b> Konsistenz-Rangfolge der Deskriptoren<br><br>"
        Ausgabe2 = Ausgabe2 & "<table cellpadding=5><tr><td style='border-bottom:solid windowtext .5pt'>Deskriptor</td>"
        Ausgabe2 = Ausgabe2 & "<td style='border-bottom:solid windowtext .5pt'>Variante</td>"
        Ausgabe2 = Ausgabe2 & "<td style='border-bottom:solid windowtext .5pt'>Konsistenz</td></tr>"

        ' C counts the listed descriptors with consistency 0. z tracks the lowest listed
        ' consistency and starts at 0, so it ends at 0 or at the most negative value.
        C = 0
        z = 0
        For i = 1 To Deszahl
            ' Tab. 2 shows only descriptors with several variants that are neither forced nor
            ' influence-free. Every inconsistent descriptor passes this filter, so z reflects them
            ' all.
            If ZusZahl(Rang(i)) > 1 And (ZWahl(Rang(i)) = 0 Or Not ForceFlag) And Not bEigenICR(Rang(i)) Then
                ' CCR(i) is read by rank position here, while names use Rang(i), because the sort
                ' reordered CCR.
                Ausgabe2 = Ausgabe2 & "<tr><td>" & HtmlText(DesName(Rang(i))) & "</td><td>" & HtmlText(ZusName(Rang(i), Wahl(Rang(i)))) & "</td><td align='center'>" & Str(CCR(i)) & "</td><tr>"
                If CCR(i) = 0 Then
                    C = C + 1
                End If


                If CCR(i) < z Then z = CCR(i)
            End If
        Next i

        Ausgabe2 = Ausgabe2 & "<tr><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><tr>"
        Ausgabe2 = Ausgabe2 & "</table></p><br>"

        ' With no inconsistency, the descriptors whose consistency is exactly 0 are named as the
        ' weakest points. C decides between singular and plural wording.
        If Nr_inkons = 0 Then
            Ausgabe2 = Ausgabe2 & "<b>Fazit:</b><br><br> Für alle Deskriptoren sind in diesem Szenario also gegenseitig verträgliche Varianten ausgewählt worden. Das Szenario kann daher als in seinem inneren Aufbau konsistent bewertet werden. "
            If C = 1 Then
                Ausgabe2 = Ausgabe2 & "Für den Deskriptor "
                For i = 1 To Deszahl
                    ' This uses the same filter as the Tab. 2 rows, so exactly the C zero-valued
                    ' descriptors counted there are named.
                    If (CCR(i) = 0 And (ZWahl(Rang(i)) = 0 Or Not ForceFlag)) And ZusZahl(Rang(i)) > 1 And Not bEigenICR(Rang(i)) Then
                        Ausgabe2 = Ausgabe2 & "'" & HtmlText(DesName(Rang(i))) & "'"
                    End If
                Next i
                Ausgabe2 = Ausgabe2 & " wird die angenommene Variante allerdings nur verhältnismäßig schwach durch die anderen Szenario-Elemente gestützt. Störeinflüsse auf diesen Deskriptor könnten am leichtesten zu einer Destabilisierung des Szenarios führen."
            End If

            If C > 1 Then
                Ausgabe2 = Ausgabe2 & "Für die Deskriptoren "
                m = 0
                For i = 1 To Deszahl
                    If CCR(i) = 0 And (ZWahl(Rang(i)) = 0 Or Not ForceFlag) And ZusZahl(Rang(i)) > 1 And Not bEigenICR(Rang(i)) Then
                        m = m + 1
                        Ausgabe2 = Ausgabe2 & "'" & HtmlText(DesName(Rang(i))) & "'"

                        ' m counts the names written so far, and they are joined like the earlier
                        ' inconsistency list.
                        If m < C - 1 Then
                            Ausgabe2 = Ausgabe2 & ", "
                        End If

                        If m = C - 1 Then
                            Ausgabe2 = Ausgabe2 & " und "
                        End If
                    End If
                Next i
                Ausgabe2 = Ausgabe2 & " werden die angenommenen Varianten allerdings nur verhältnismäßig schwach durch die anderen Szenarioannahmen gestützt. Störeinflüsse auf diese Deskriptoren könnten am leichtesten zu einer Destabilisierung des Szenarios führen."
            End If
        Else
            Ausgabe2 = Ausgabe2 & "<b>Fazit:</b><br><br> Das Szenario enthält also Elemente, die in einem logischen Spannungsverhältnis zueinander stehen. Der inneren Aufbau dieses Szenarios muss daher insgesamt als inkonsistent bewertet werden. "

            ' A single inconsistent descriptor is always Sprung(1). z = -1 means its best
            ' alternative beats the chosen variant by only 1.
            If Nr_inkons = 1 Then
                Ausgabe2 = Ausgabe2 & "Allerdings ist nur ein Deskriptor (" & HtmlText(DesName(Sprung(1))) & ") inkonsistent"
                If z = -1 Then
                    Ausgabe2 = Ausgabe2 & " und dies überdies auch nur sehr schwach"
                End If
                Ausgabe2 = Ausgabe2 & ". Unter der Voraussetzung, dass die hier gewählte Variante (" & HtmlText(ZusName(Sprung(1), Wahl(Sprung(1)))) & ") durch einen hinreichend starken externen Zusatzeinfluss unterstützt wird, könnte das Szenario stabilisiert werden. "
            Else
                ' With several inconsistencies, z = -1 means none of them is worse than -1, so all
                ' are weak.
                If z = -1 Then
                    Ausgabe2 = Ausgabe2 & "Allerdings sind die Inkonsistenzen nur schwach ausgeprägt. Vor dem Hintergrund der unvermeidlichen Unsicherheiten der Cross-Impact Urteile kann das Szenario daher mit Einschränkungen dennoch in Betracht gezogen werden."
                End If
            End If
        End If

        Ausgabe2 = Ausgabe2 & "</td></tr></table></html>"

        ' Assigns the finished HTML to the browser control on frmKomment.
        frmKomment.webKomment.DocumentText = Ausgabe2

    End Sub

    ''' <summary>
    ''' Encodes characters such as &lt;, &gt;, &amp; and quotes as HTML entities, so descriptor
    ''' names and free texts cannot break the generated markup.
    ''' </summary>
    Private Function HtmlText(ByVal s As String) As String
        Return System.Net.WebUtility.HtmlEncode(s)
    End Function

End Module
