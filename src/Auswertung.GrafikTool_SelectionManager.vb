' Draws a bar chart of the YWert values onto the form frm, and cuts the scenario set down by one
' of three selection rules. GrafikTool reads the slot count from YWert(0) and the values from
' YWert(1) on. It lays the bars out in DesZahl groups of ZusZahl(i) bars, with one empty slot
' after each group, and labels each bar and each group. When Offset is positive, it draws a
' smaller chart shifted right by 1000 pixels and down by Offset, over the existing picture.
' SelectionManager rebuilds the scenario arrays from their saved copies, may run the filter, and
' sorts by KO in descending order. It then applies diversity, count and resilience selection in
' that order, each working on what the one before left. The chosen scenarios are packed to the
' front of SznList, KO, NIK, W and SznTitel, and SznZahl is set to how many remain.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Module Auswertung
    '####################################################################################
    Public Sub GrafikTool()

        Dim grafx As Graphics
        Dim Bleistift As New Pen(Color.Silver)
        Dim Skala, YMax, YMin As Single
        Dim Schrift As Font
        Dim Standort As Brush
        Dim Buchstabe As String
        Dim Ausdehnung As System.Drawing.SizeF
        Dim AusdehnungTitel As System.Drawing.SizeF
        Dim Hilfe As Single
        Dim Strich, Ecke, Links, Breite, Komplettstrich, Rechts, Hoch, y0 As Integer
        Dim i, j, k, x, Strichschritt, anzeigen As Integer
        Dim Breitebalken, Nullscohn As Integer


        ' CreateGraphics draws straight onto the form, so the picture is not kept when the form
        ' repaints; this object and the pen are disposed on both exit paths.
        grafx = frm.CreateGraphics()
        Schrift = frm.Font

        ' Only the first chart (Offset 0) clears the form, so later charts with a positive Offset
        ' are drawn beside it.
        If Offset = 0 Then grafx.Clear(Color.Black)
        Breite = frm.Width
        Hoch = frm.Height
        anzeigen = 0
        If Offset > 0 Then
            Breite = CInt(Breite / 2)   'Reduktion des Bildschirms für Grafik 2-4
            Hoch = CInt(Hoch / 3)
            anzeigen = 1000
        End If
        ' The width of one slot spreads 86% of the width over 1.2 slot units per YWert entry, e.g.
        ' Breite 1000 and YWert(0) = 10 give 0.86*1000/12 = 71.7, which rounds to 72 pixels.
        Breitebalken = CInt(0.86 * Breite / (1.2 * YWert(0)))
        Links = CInt(0.1 * Breite + anzeigen)
        Komplettstrich = CInt(0.05 * Hoch + Offset)   'ab hier Berechnung der Koordinaten des Rechtecks und zeichnen
        Rechts = CInt(0.87 * Breite + anzeigen)
        Ecke = CInt(0.7 * Hoch + Offset)
        ' The rectangle's width and height work out to about 0.77*Breite and 0.65*Hoch, because
        ' anzeigen and Offset are taken back out.
        grafx.DrawRectangle(Bleistift, Links, Komplettstrich, Rechts - anzeigen, Ecke - Offset)

        '###### Ermitteln der Skalierung der y-Achse

        YMax = 0 : YMin = 0
        ' YMax and YMin both start at 0, so the range always includes the zero line.
        For i = 1 To YWert(0)
            If YWert(i) > YMax Then YMax = YWert(i)
        Next i
        For i = 1 To YWert(0)
            If YWert(i) < YMin Then YMin = YWert(i)
        Next i
        ' Because YMax >= 0 >= YMin, the two are equal only when every value is zero, and then
        ' only the frame is drawn.
        If YMin = YMax Then grafx.Dispose() : Bleistift.Dispose() : Exit Sub
        ' Adds 3% headroom above and 5% below; the next two lines force a span of at least 1 on
        ' each side that has any data.
        YMax = CSng(1.03 * YMax) : YMin = CSng(1.05 * YMin)
        If YMin > -1 And YMin < 0 Then YMin = -1
        If YMax < 1 And YMax > 0 Then YMax = 1
        'Strichschritt= Weite in % zwischen den Strichen (=hoch/8 silberne Striche)
        Strichschritt = 1
        ' Picks the tick step from the scaled range, e.g. YMax 60 and YMin -10 give 61.8 - (-10.5)
        ' = 72.3, so the step is 25.
        If (YMax - YMin) >= 7 Then Strichschritt = 2
        If (YMax - YMin) >= 14 Then Strichschritt = 5
        If (YMax - YMin) >= 35 Then Strichschritt = 10
        If (YMax - YMin) >= 70 Then Strichschritt = 25
        If (YMax - YMin) >= 175 Then Strichschritt = 50

        '#############   Zeichnen der Striche an der y-Achse und schreiben der Skalierung

        Standort = Brushes.Silver
        ' Only the multiples -10 to 10 of the step are tried, so gridlines reach at most ten steps
        ' from zero in either direction.
        For j = -10 To 10
            If (Strichschritt * j) >= YMin And (Strichschritt * j) <= YMax Then
                ' Maps a value to a pixel row: YMax lands on 0.05*Hoch (the top of the frame),
                ' YMin on 0.75*Hoch, and Offset shifts both.
                Strich = CInt(0.75 * Hoch - 0.7 * Hoch * ((Strichschritt * j) - YMin) / (YMax - YMin) + Offset)
                ' 43 marks spaced 0.02*Breite apart make the gridline; in the reduced chart each
                ' mark is a 20-pixel dash ending at the point.
                For k = 1 To 43
                    Links = CInt(0.1 * Breite + 0.02 * Breite * k + anzeigen)
                    If anzeigen = 0 Then grafx.DrawLine(Bleistift, Links, Strich, Links, Strich)
                    If anzeigen > 0 Then grafx.DrawLine(Bleistift, Links - 20, Strich, Links, Strich)

                Next k
                Buchstabe = Format((Strichschritt * j), "####0") & " %"
                Ausdehnung = grafx.MeasureString(Buchstabe, Schrift)
                ' The label is right-aligned to 0.09*Breite and centred on the gridline by half
                ' its measured height.
                grafx.DrawString(Buchstabe, Schrift, Standort, CSng(0.09 * Breite - Ausdehnung.Width + anzeigen), CSng(Strich - Ausdehnung.Height / 2))

            End If
        Next j

        Hilfe = 0 'Positionierung der Null-Linie
        ' Clamps 0 into [YMin, YMax]; since the range always holds 0, Nullscohn ends up as the
        ' pixel row of the value zero.
        If YMin > Hilfe Then Hilfe = YMin
        If YMax < Hilfe Then Hilfe = YMax
        Nullscohn = CInt((0.75 * Hoch) - ((0.7 * Hoch * (Hilfe - YMin)) / (YMax - YMin)) + Offset)



        '############ Zeichnen der Balken

        j = 0 'j-Zählung als Zeiger auf die YWert-Elemente
        ' j walks the YWert slots, and the extra step after each group skips a slot, e.g. ZusZahl
        ' = {2,3} uses slots 1,2, leaves 3 empty, then uses 4,5,6 and leaves 7 empty.
        For i = 1 To DesZahl
            For k = 1 To ZusZahl(i)
                j = j + 1
                ' Slot j starts at 1.2*j - 1.1 bar widths, which leaves a 0.2-width gap between
                ' neighbouring bars.
                Links = CInt(0.1 * Breite + ((1.2 * j - 1.1) * Breitebalken) + anzeigen)
                Strich = CInt(0.75 * Hoch - 0.7 * Hoch * (YWert(j) - YMin) / (YMax - YMin) + Offset)
                ' Positive values are filled green from their row down to the zero line; zero and
                ' negative values are filled red from the zero line down.
                If YWert(j) > 0 Then
                    Standort = Brushes.DarkSeaGreen
                    grafx.FillRectangle(Standort, Links, Strich, Breitebalken, Nullscohn - Strich)
                Else
                    Standort = Brushes.IndianRed
                    grafx.FillRectangle(Standort, Links, Nullscohn, Breitebalken, Strich - Nullscohn)
                End If
            Next k
            j = j + 1
        Next i
        '######### Zeichnen der Null-Linie
        Links = CInt(0.1 * Breite + anzeigen)
        Rechts = CInt(0.97 * Breite + anzeigen)
        grafx.DrawLine(Bleistift, Links, Nullscohn, Rechts, Nullscohn)

        '######### Beschriften der Balken

        Standort = Brushes.Silver
        j = 0 'j-Zählung als Zeiger auf die YWert-Elemente
        For i = 1 To DesZahl
            For k = 1 To ZusZahl(i)
                j = j + 1
            Next k
            AusdehnungTitel = grafx.MeasureString(DesNameK(i), Schrift)
            ' After the inner loop j is the group's last slot, so 1.2*j - 0.6*ZusZahl(i) is the
            ' group's centre, e.g. j = 6 and ZusZahl 3 give 5.4, which lies midway between the
            ' first bar's left edge 3.7 and the last bar's right edge 7.1.
            Links = CInt((0.1 * Breite) + ((1.2 * j - 0.6 * ZusZahl(i)) * Breitebalken) - (AusdehnungTitel.Width / 2))
            Strich = CInt(0.85 * Hoch + Offset)
            ' anzeigen is added only after centring, so the reduced chart's labels move with its
            ' bars.
            grafx.DrawString(DesNameK(i), Schrift, Standort, CSng(Links + anzeigen), CSng(Strich))
            j = j + 1
        Next i
        j = 0 'Beschriften der Balken mit Suptitel
        For i = 1 To DesZahl
            For k = 1 To ZusZahl(i)
                j = j + 1
                AusdehnungTitel = grafx.MeasureString(ZusNameK(i, k), Schrift)
                ' 1.2*(j - 0.5) is the centre of bar j, which spans 1.2*j - 1.1 to 1.2*j - 0.1.
                Links = CInt((0.1 * Breite) + (1.2 * (j - 0.5) * Breitebalken) - (AusdehnungTitel.Width / 2))
                Strich = CInt(0.79 * Hoch + Offset)
                grafx.DrawString(ZusNameK(i, k), Schrift, Standort, CSng(Links + anzeigen), CSng(Strich))
            Next k
            j = j + 1
        Next i
        grafx.Dispose()
        Bleistift.Dispose()

    End Sub
    '########################################################################################################################
    '###### Selektion
    Public Sub SelectionManager()

        Dim zt, i, j, k, l, m, n As Integer
        Dim KOmp As Integer
        Dim Max1, Max2, Sum1 As Integer
        Dim temp As Integer
        Dim tempT As String 'temporärer Szenario-Text
        Dim MoBool As Boolean
        Dim Mat(,) As Integer
        Dim Liste() As Integer
        Dim ListeRes(,) As Integer
        Dim SznName() As String
        Dim KO9() As Integer
        Dim NIK9() As Integer
        Dim W9() As Integer
        Dim Nam9() As String
        Dim nr() As Integer
        ' Each run starts again from the full saved scenario set, so repeated selections do not
        ' shrink the results further.
        SznZahl = SznZahl0 'ALLE Aus vorher gewählten Szenarien immer neu segeln

        For i = 1 To SznZahl
            SznList(i) = SznList0(i)
            gList(i) = gList0(i)
            KO(i) = KO0(i)
            NIK(i) = NIK0(i)
            W(i) = W0(i)
            SznTitel(i) = SznTitel0(i)
        Next i
        ' The filter runs before the size check, so what is counted is the filtered set.
        If frmZusbest.Visible And FilterContext = 2 Then ExecFilter()
        ' With fewer than three scenarios, the selection is empty (SznZahl 0), the log window is
        ' shown, and the routine leaves after a message.
        If SznZahl < 3 Then
            SznZahl = 0
            Protokoll_Fenster()
            MsgBox(X_SelMan_Msg_3)
            Exit Sub
        End If
        '##### Diversifizierte Selektion ####################################
        If optSelManDiv Then
            ' A bubble sort, highest KO first, that swaps the five parallel arrays together so
            ' each index stays one scenario; it repeats until a full pass makes no swap.
            Do
                MoBool = True
                For j = 1 To SznZahl - 1
                    If KO(j) < KO(j + 1) Then   'absteigend sortieren
                        tempT = SznList(j) : SznList(j) = SznList(j + 1) : SznList(j + 1) = tempT
                        temp = W(j) : W(j) = W(j + 1) : W(j + 1) = temp
                        temp = KO(j) : KO(j) = KO(j + 1) : KO(j + 1) = temp
                        temp = NIK(j) : NIK(j) = NIK(j + 1) : NIK(j + 1) = temp
                        tempT = SznTitel(j) : SznTitel(j) = SznTitel(j + 1) : SznTitel(j + 1) = tempT
                        MoBool = False
                    End If
                Next j
            Loop While MoBool = False


            ' Mat(j,k) counts the positions m = 1..DesZahl where the two scenario strings differ
            ' at character 2*m, e.g. codes whose even characters read 1,2 and 1,3 are at distance
            ' 1; the matrix is symmetric.
            ReDim Mat(SznZahl, SznZahl), Liste((SznZahl)), Nam9((SznZahl))
            ReDim KO9((SznZahl)), NIK9((SznZahl)), W9((SznZahl)), SznName((SznZahl))
            For j = 1 To SznZahl - 1
                For k = j + 1 To SznZahl
                    l = 0
                    For m = 1 To DesZahl
                        If Mid(SznList(j), ((2 * m)), 1) <> Mid(SznList(k), ((2 * m)), 1) Then l = l + 1
                    Next m
                    Mat(j, k) = l
                    Mat(k, j) = l
                Next k
            Next j
            ' Seeds the choice with the most distant pair; the strict > keeps the first such pair
            ' found, which favours higher KO because of the sort.
            l = 0
            For j = 1 To SznZahl - 1
                For k = j + 1 To SznZahl
                    If (Mat(j, k) > l) Then
                        l = Mat(j, k)
                        Liste(1) = j
                        Liste(2) = k
                    End If
                Next k
            Next j

            ' If no pair reaches the required diversity, the threshold drops to the largest
            ' distance there is, and the dialog is updated to match.
            If l < SelManDiv Then
                SelManDiv = l
                frmConSelMan.txtDiversity.Text = Str(SelManDiv)
                MsgBox(X_SelMan_Msg_2)
            End If
            n = 2
            ' Greedy max-min choice: Max1 is a candidate's smallest distance to those already
            ' picked (1000 is above any possible count), the candidate with the largest such value
            ' is added, and the loop stops once that value falls below SelManDiv.
            For i = 3 To SznZahl
                KOmp = 0
                For j = 1 To SznZahl
                    Max1 = 1000
                    For k = 1 To i - 1
                        If Mat(j, (Liste(k))) < Max1 Then Max1 = Mat(j, (Liste(k)))
                    Next k
                    If Max1 > KOmp Then
                        KOmp = Max1
                        Max2 = j      'nimmt die Sznummer mit der größten minimalen Diversifität
                    End If
                Next j
                If KOmp >= SelManDiv Then     'nimmt die Diversifität zur Untergrenze als Kriterium,
                    Liste(i) = Max2
                    n = i 'Anzahl der segelbaren Szenarien
                Else
                    Exit For
                End If
            Next i
            ' The picks are copied out first because Liste holds indices into the very arrays
            ' about to be overwritten.
            For i = 1 To n
                Nam9(i) = SznList(Liste(i))
                KO9(i) = KO(Liste(i))
                NIK9(i) = NIK(Liste(i))
                W9(i) = W(Liste(i))
                SznName(i) = SznTitel(Liste(i))
            Next i
            For i = 1 To n
                SznList(i) = Nam9(i)
                KO(i) = KO9(i)
                NIK(i) = NIK9(i)
                W(i) = W9(i)
                SznTitel(i) = SznName(i)
            Next i
            SznZahl = n
        End If

        If optSelManNum Then
            ' The requested count is capped at the number of scenarios there are, and the dialog
            ' shows the capped number.
            If SznZahl < SelManNum Then 'Wenn die Zahl der Szenarien kleiner, als die angegebene Limite ist
                MsgBox(X_SelMan_Msg_1)
                SelManNum = SznZahl
                frmConSelMan.txtNumber.Text = Str(SelManNum)
            End If
            Do
                MoBool = True
                For j = 1 To SznZahl - 1
                    If KO(j) < KO(j + 1) Then   'absteigend sortieren
                        tempT = SznList(j) : SznList(j) = SznList(j + 1) : SznList(j + 1) = tempT
                        temp = W(j) : W(j) = W(j + 1) : W(j + 1) = temp
                        temp = KO(j) : KO(j) = KO(j + 1) : KO(j + 1) = temp
                        temp = NIK(j) : NIK(j) = NIK(j + 1) : NIK(j + 1) = temp
                        tempT = SznTitel(j) : SznTitel(j) = SznTitel(j + 1) : SznTitel(j + 1) = tempT
                        MoBool = False
                    End If
                Next j
            Loop While MoBool = False

            ReDim Mat(SznZahl, SznZahl), Liste((SznZahl)), Nam9((SznZahl))
            ReDim KO9((SznZahl)), NIK9((SznZahl)), W9((SznZahl)), SznName((SznZahl))
            For j = 1 To SznZahl - 1
                For k = j + 1 To SznZahl
                    l = 0
                    For m = 1 To DesZahl
                        If Mid(SznList(j), ((2 * m)), 1) <> Mid(SznList(k), ((2 * m)), 1) Then l = l + 1
                    Next m
                    Mat(j, k) = l
                    Mat(k, j) = l
                Next k
            Next j
            l = 0
            For j = 1 To SznZahl - 1
                For k = j + 1 To SznZahl
                    If (Mat(j, k) > l) Then
                        l = Mat(j, k)
                        Liste(1) = j
                        Liste(2) = k
                    End If
                Next k
            Next j

            ' SelManDiv reports the diversity reached: the seed pair's distance, or, when more are
            ' picked, the min-distance of the last pick.
            SelManDiv = l
            If SelManNum > 2 Then
                ' Same greedy max-min step as in the diversity branch, but with no threshold; it
                ' always takes exactly SelManNum entries.
                For i = 3 To SelManNum
                    KOmp = 0
                    For j = 1 To SznZahl
                        Max1 = 1000
                        For k = 1 To i - 1
                            If Mat(j, (Liste(k))) < Max1 Then Max1 = Mat(j, (Liste(k)))
                        Next k
                        If Max1 > KOmp Then
                            KOmp = Max1
                            Max2 = j      'nimmt die Sznummer mit der größten minimalen Diversifität
                        End If
                    Next j
                    Liste(i) = Max2
                Next i
                SelManDiv = KOmp
            End If
            For i = 1 To SelManNum
                Nam9(i) = SznList(Liste(i))
                KO9(i) = KO(Liste(i))
                NIK9(i) = NIK(Liste(i))
                W9(i) = W(Liste(i))
                SznName(i) = SznTitel(Liste(i))
            Next i
            For i = 1 To SelManNum
                SznList(i) = Nam9(i)
                KO(i) = KO9(i)
                NIK(i) = NIK9(i)
                W(i) = W9(i)
                SznTitel(i) = SznName(i)
            Next i
            SznZahl = SelManNum
        End If
        '###### Selekton mit dem Kriterium - Resilienz ( KO - Summe ########
        If optSelManRes Then
            Do
                MoBool = True
                For j = 1 To SznZahl - 1
                    If KO(j) < KO(j + 1) Then   'absteigend sortieren
                        tempT = SznList(j) : SznList(j) = SznList(j + 1) : SznList(j + 1) = tempT
                        temp = W(j) : W(j) = W(j + 1) : W(j + 1) = temp
                        temp = KO(j) : KO(j) = KO(j + 1) : KO(j + 1) = temp
                        temp = NIK(j) : NIK(j) = NIK(j + 1) : NIK(j + 1) = temp
                        tempT = SznTitel(j) : SznTitel(j) = SznTitel(j + 1) : SznTitel(j + 1) = tempT
                        MoBool = False
                    End If
                Next j
            Loop While MoBool = False

            ' Here Mat is reused as a count table: Mat(k, m) is how many scenarios use option m at
            ' position k; ListeRes holds each scenario's options and nr its original index.
            ReDim Mat(DesZahl, ZusZahlM), ListeRes(SznZahl, DesZahl)
            ReDim Nam9((SznZahl))
            ReDim KO9((SznZahl)), NIK9((SznZahl)), W9((SznZahl)), SznName((SznZahl)), nr((SznZahl))

            For j = 1 To DesZahl
                For k = 1 To ZusZahlM
                    Mat(j, k) = 0
                Next k
            Next j

            For j = 1 To SznZahl
                For k = 1 To DesZahl
                    ' Val turns the character at position 2*k into the option number that indexes
                    ' the count table.
                    m = Val(Mid(SznList(j), ((2 * k)), 1))
                    Mat(k, m) = Mat(k, m) + 1
                    ListeRes(j, k) = m
                Next k
                nr(j) = j
            Next j


            m = SznZahl
            ' Each pass finds, for each remaining scenario, how common its rarest option is, and
            ' removes the scenario whose rarest option is most common, provided that count is
            ' above 1. The loop ends when every remaining scenario owns an option no other
            ' scenario left uses. Example: options (1,1), (1,1), (2,1) have minimum counts 2, 2,
            ' 1, so the first is dropped; the other two then both reach 1 and the loop stops.
            Do
                KOmp = 0
                For j = 1 To m
                    Max1 = 1000
                    For k = 1 To DesZahl
                        If Mat(k, (ListeRes(j, k))) < Max1 Then Max1 = Mat(k, (ListeRes(j, k)))
                    Next k
                    If Max1 > KOmp Then
                        KOmp = Max1
                        Max2 = j
                    End If
                Next j
                If KOmp > 1 Then
                    For k = 1 To DesZahl
                        ' Removal lowers the counts for the dropped scenario's options and then
                        ' shifts the later rows up, so nr keeps matching rows to the original
                        ' indices.
                        Mat(k, ListeRes(Max2, k)) = (Mat(k, ListeRes(Max2, k)) - 1)
                    Next k
                    For j = Max2 To m - 1
                        For k = 1 To DesZahl
                            ListeRes(j, k) = ListeRes(j + 1, k)
                        Next k
                        nr(j) = nr(j + 1)
                    Next j
                    m = m - 1
                End If
            Loop Until KOmp = 1
            For i = 1 To m
                Nam9(i) = SznList(nr(i))
                KO9(i) = KO(nr(i))
                NIK9(i) = NIK(nr(i))
                W9(i) = W(nr(i))
                SznName(i) = SznTitel(nr(i))
            Next i
            For i = 1 To m
                SznList(i) = Nam9(i)
                KO(i) = KO9(i)
                NIK(i) = NIK9(i)
                W(i) = W9(i)
                SznTitel(i) = SznName(i)
            Next i
            SznZahl = m

        End If

        ' The progress window is closed, then the log goes to a window or to a file depending on
        ' ProtFlag.
        frmProgress.Close()
        If Not ProtFlag Then Protokoll_Fenster() Else Protokoll_Datei()
        Exit Sub

    End Sub

End Module
