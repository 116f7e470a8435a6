' Builds two HTML strings from module-level arrays and stores them in module-level fields instead
' of returning them. TabDiag lays out a nine-column diagram around a central box for entry 0.
' Entries 3, 7, 1, 9 and 5 sit above it with down arrows, and entries 6, 10, 2, 8 and 4 sit below
' it with up arrows. Z_Diag decides which numbered boxes beyond 1 appear, and the result goes to
' T_Diag. Tableau renders one column per SzenTab column and one row per Index entry into
' T_Tableau, and can merge neighbouring equal cells. Both read shared arrays such as DesName,
' ZusName and SystemPfad, so these must be filled before either is called.
Option Strict Off
Option Explicit On

Partial Module Auswertung

    ''' <summary>
    ''' Q is used only when calling BookOfReasons_Link. Boxes 0 and 1 are always drawn, and any
    ''' other box k is drawn only when Z_Diag is at least k. A box that is left out still emits
    ''' empty cells of the same span, so every row totals nine columns.
    ''' </summary>
    Public Sub TabDiag(ByVal Q As Integer)

        Dim End_Low As Integer
        Dim Value As String
        Dim Html As String

        ' Example: with Z_Diag = 5, boxes 0 to 5 are drawn, and the places for 6 to 10 become
        ' blank cells with no connector lines or arrows.
        End_Low = Z_Diag
        Html = "<font face='Arial'><table cellspacing='0' cellpadding='0' style='font-size: 8pt;'>"
        ' The nine column widths are fixed here. The 120-wide middle column holds box 1 and the
        ' arrows in and out of the centre, and each side box spans two 60-wide columns.
        Html = Html & "<colgroup>" _
        & " <col width= 60 span=1>" _
        & " <col width= 60 span=1>" _
        & " <col width= 60 span=1>" _
        & " <col width= 60 span=1>" _
        & " <col width= 120 span=1>" _
        & " <col width= 60 span=1>" _
        & " <col width= 60 span=1>" _
        & " <col width= 60 span=1>" _
        & " <col width= 60 span=1>" _
        & " </colgroup>"

        ' Top row: columns 1-2 are blank, box 7 spans 3-4, column 5 is blank, box 9 spans 6-7, and
        ' columns 8-9 are blank.
        Html = Html & "<tr align=center>" & "<td>&nbsp;</td>" & "<td>&nbsp;</td>"

        If End_Low < 7 Then
            Html = Html & "<td colspan=2>" & "</td>"
        Else
            ' Value formatting repeats for every side box. With NumberFlag 0 or 2 it shows a
            ' signed number: 3 gives "+3", -2 gives "-2" and 0 gives "0", with Trim removing the
            ' leading space Str puts before nonnegative numbers. With NumberFlag 1 it shows a
            ' tally: 3 gives "+++", -2 gives "--" and 0 gives an empty string.
            If B_Diag(7) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(7)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(7), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(7)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(7), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            ' The fill colour depends only on the sign of P_Diag: above zero gives '#B0E0E0', and
            ' zero or below gives '#F0C0B0'. B_Diag affects only the text in brackets.
            If P_Diag(7) > 0 Then
                Html = Html & " bgcolor='#B0E0E0' colspan=2>"
            Else
                Html = Html & " bgcolor='#F0C0B0' colspan=2>"
            End If
            ' Only box 7 and the centre box call BookOfReasons_Link and wrap their text in Link1
            ' and Link2; the other boxes are plain text.
            BookOfReasons_Link(Q, G_Diag(7))
            ' G_Diag(k) selects the DesName entry, and Wahl of that entry selects the ZusName
            ' column. Each name is cut to at most 99 characters.
            Html = Html & Link1 & Left(DesName(G_Diag(7)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(7), Wahl(G_Diag(7))), 99) & "</i><br>" _
            & "(" & Value & ")" & Link2 & "</td>"
        End If
        Html = Html & "<td>&nbsp;</td>"
        If End_Low < 9 Then
            Html = Html & "<td colspan=2>" & "</td>"
        Else
            If B_Diag(9) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(9)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(9), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(9)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(9), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            If P_Diag(9) > 0 Then
                Html = Html & " bgcolor='#B0E0E0' colspan=2>"
            Else
                Html = Html & " bgcolor='#F0C0B0' colspan=2>"
            End If
            Html = Html & Left(DesName(G_Diag(9)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(9), Wahl(G_Diag(9))), 99) & "</i><br>" _
            & "(" & Value & ")" & "</td>"
        End If
        Html = Html & "<td>&nbsp;</td>" & "<td>&nbsp;</td></tr>"

        ' Connector row: a 1.25pt right border on columns 3 and 6 falls on the midline of the
        ' two-column boxes 7 and 9. It draws a vertical line down from each box, but only when
        ' that box exists.
        Html = Html & "<tr align=center>" & "<td>&nbsp;</td>" & "<td>&nbsp;</td>"
        If End_Low < 7 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td style='border-right:solid windowtext 1.25pt'>" & "&nbsp;" & "</td>"
        End If
        Html = Html & "<td>&nbsp;</td><td>&nbsp;</td>"
        If End_Low < 9 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td style='border-right:solid windowtext 1.25pt'>" & "&nbsp;" & "</td>"
        End If
        Html = Html & "<td>&nbsp;</td>" & "<td>&nbsp;</td>" & "<td>&nbsp;</td></tr>"

        ' Third row: box 3 spans columns 1-2, the line from box 7 continues in column 3, box 1
        ' sits in column 5, the line from box 9 continues in column 6, and box 5 spans columns
        ' 8-9. The lines from the top boxes therefore pass beside box 1 down to the arrow row.
        Html = Html & "<tr align=center>"
        If End_Low < 3 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        Else
            If B_Diag(3) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(3)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(3), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(3)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(3), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            If P_Diag(3) > 0 Then
                Html = Html & " bgcolor='#B0E0E0' colspan=2>"
            Else
                Html = Html & " bgcolor='#F0C0B0' colspan=2>"
            End If
            Html = Html & Left(DesName(G_Diag(3)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(3), Wahl(G_Diag(3))), 99) & "</i><br>" _
            & "(" & Value & ")" & "</td>"
        End If
        If End_Low < 7 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        Else
            Html = Html & "<td style='border-right:solid windowtext 1.25pt'>" & "&nbsp;" & "</td>" _
            & "<td>&nbsp;</td>"
        End If

        ' Box 1 has no Z_Diag check and no colspan; it always fills the 120-wide middle column.
        Html = Html & "<td style='border:solid windowtext .5pt'"
        If P_Diag(1) > 0 Then
            Html = Html & " bgcolor='#B0E0E0'>"
        Else
            Html = Html & " bgcolor='#F0C0B0'>"
        End If
        If B_Diag(1) > 0 Then
            If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(1)))
            If NumberFlag = 1 Then Value = StrDup(B_Diag(1), "+")
        Else
            If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(1)))
            If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(1), "-")
        End If
        Html = Html & Left(DesName(G_Diag(1)), 99) & ":<br>" _
        & "<i>" & Left(ZusName(G_Diag(1), Wahl(G_Diag(1))), 99) & "</i><br>" _
        & "(" & Value & ")" & "</td>"
        If End_Low < 9 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        Else
            Html = Html & "<td style='border-right:solid windowtext 1.25pt'>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        End If

        If End_Low < 5 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        Else
            If B_Diag(5) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(5)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(5), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(5)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(5), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            If P_Diag(5) > 0 Then
                Html = Html & " bgcolor='#B0E0E0' colspan=2>"
            Else
                Html = Html & " bgcolor='#F0C0B0' colspan=2>"
            End If
            Html = Html & Left(DesName(G_Diag(5)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(5), Wahl(G_Diag(5))), 99) & "</i><br>" _
            & "(" & Value & ")" & "</td>"
        End If

        Html = Html & "</tr>"

        ' Down-arrow row: column 2 is for box 3, columns 3-4 for box 7, column 5 for box 1 (always
        ' drawn), columns 6-7 for box 9 and column 8 for box 5. Each image path is SystemPfad
        ' joined with a backslash, and the spans add up to nine columns.
        Html = Html & "<tr align=center>" & "<td>&nbsp;</td>"
        If End_Low < 3 Then
            Html = Html & "<td>&nbsp;</td>"
        Else
            Html = Html & "<td><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        End If
        If End_Low < 7 Then
            Html = Html & "<td colspan=2>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td colspan=2><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        End If
        Html = Html & "<td valign=top><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        If End_Low < 9 Then
            Html = Html & "<td colspan=2>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td colspan=2><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        End If
        If End_Low < 5 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        End If
        Html = Html & "<td>&nbsp;</td></tr>"

        ' The centre box spans columns 2-8 and always uses the fill '#FFFFD0', whatever P_Diag(0)
        ' holds.
        Html = Html & "<tr align=center>" & "<td>&nbsp;</td>"
        ' Here Value is only a sign prefix, because Str already writes the minus on negative
        ' numbers. So 4 gives "+4", -4 gives "-4" and 0 gives "0".
        If B_Diag(0) > 0 Then
            Value = "+"
        Else
            Value = ""
        End If
        BookOfReasons_Link(Q, G_Diag(0))
        Html = Html & "<td style='border:solid windowtext .5pt' bgcolor='#FFFFD0' colspan=7>" & Link1 & Left(DesName(G_Diag(0)), 99) & ":<br>" _
        & "<i>" & Left(ZusName(G_Diag(0), Wahl(G_Diag(0))), 99) & "</i>"
        ' The number line, prefixed by X_Report(41), appears only for NumberFlag 0 or 2; with
        ' NumberFlag 1 the centre box shows no number at all.
        If NumberFlag = 0 Or NumberFlag = 2 Then
            Html = Html & "<br>(" _
            & X_Report(41) & Value _
            & Trim(Str(B_Diag(0))) & ")"
        End If
        Html = Html & Link2 & "</td>" _
        & "<td>&nbsp;</td></tr>"

        ' Up-arrow row, mirroring the row above: column 2 is for box 6, columns 3-4 for box 10,
        ' column 5 for box 2, columns 6-7 for box 8 and column 8 for box 4. Unlike the down-arrow
        ' row, the middle arrow here depends on Z_Diag being at least 2.
        Html = Html & "<tr align=center>" & "<td>&nbsp;</td>"
        If End_Low < 6 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        If End_Low < 10 Then
            Html = Html & "<td colspan=2>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td colspan=2><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        If End_Low < 2 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        If End_Low < 8 Then
            Html = Html & "<td colspan=2>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td colspan=2><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        If End_Low < 4 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If

        Html = Html & "<td>&nbsp;</td></tr>"

        ' Lower box row, mirroring the third row: box 6 spans columns 1-2, the line for box 10
        ' runs in column 3, box 2 sits in column 5, the line for box 8 runs in column 6, and box 4
        ' spans columns 8-9.
        Html = Html & "<tr align=center>"
        If End_Low < 6 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        Else
            If B_Diag(6) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(6)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(6), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(6)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(6), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            If P_Diag(6) > 0 Then
                Html = Html & " bgcolor='#B0E0E0' colspan=2>"
            Else
                Html = Html & " bgcolor='#F0C0B0' colspan=2>"
            End If
            Html = Html & Left(DesName(G_Diag(6)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(6), Wahl(G_Diag(6))), 99) & "</i><br>" _
            & "(" & Value & ")" & "</td>"
        End If
        If End_Low < 10 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        Else
            Html = Html & "<td style='border-right:solid windowtext 1.25pt'>" & "&nbsp;" & "</td>" _
            & "<td>&nbsp;</td>"
        End If
        ' Box 2 occupies only the middle column, so a single blank cell stands in for it rather
        ' than two.
        If End_Low < 2 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            If B_Diag(2) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(2)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(2), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(2)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(2), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            If P_Diag(2) > 0 Then
                Html = Html & " bgcolor='#B0E0E0'>"
            Else
                Html = Html & " bgcolor='#F0C0B0'>"
            End If
            Html = Html & Left(DesName(G_Diag(2)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(2), Wahl(G_Diag(2))), 99) & "</i><br>" _
            & "(" & Value & ")" & "</td>"
        End If
        If End_Low < 8 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        Else
            Html = Html & "<td style='border-right:solid windowtext 1.25pt'>" & "&nbsp;" & "</td>" _
            & "<td>&nbsp;</td>"
        End If
        If End_Low < 4 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>" & "<td>&nbsp;</td>"
        Else
            If B_Diag(4) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(4)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(4), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(4)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(4), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            If P_Diag(4) > 0 Then
                Html = Html & " bgcolor='#B0E0E0' colspan=2>"
            Else
                Html = Html & " bgcolor='#F0C0B0' colspan=2>"
            End If
            Html = Html & Left(DesName(G_Diag(4)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(4), Wahl(G_Diag(4))), 99) & "</i><br>" _
            & "(" & Value & ")" & "</td>"
        End If
        Html = Html & "</tr>"

        ' These borders draw the lines rising from boxes 10 and 8, which sit in the bottom row.
        Html = Html & "<tr align=center>" & "<td>&nbsp;</td>" & "<td>&nbsp;</td>"
        If End_Low < 10 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td style='border-right:solid windowtext 1.25pt'>" & "&nbsp;" & "</td>"
        End If
        Html = Html & "<td>&nbsp;</td>" & "<td>&nbsp;</td>"
        If End_Low < 8 Then
            Html = Html & "<td>" & "&nbsp;" & "</td>"
        Else
            Html = Html & "<td style='border-right:solid windowtext 1.25pt'>" & "&nbsp;" & "</td>"
        End If
        Html = Html & "<td>&nbsp;</td>" & "<td>&nbsp;</td>" & "<td>&nbsp;</td></tr>"

        ' Bottom row, mirroring the top row: box 10 spans columns 3-4 and box 8 spans columns 6-7.
        Html = Html & "<tr align=center>" & "<td>&nbsp;</td>" & "<td>&nbsp;</td>"
        If End_Low < 10 Then
            Html = Html & "<td colspan=2>" & "</td>"
        Else
            If B_Diag(10) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(10)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(10), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(10)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(10), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            If P_Diag(10) > 0 Then
                Html = Html & " bgcolor='#B0E0E0' colspan=2>"
            Else
                Html = Html & " bgcolor='#F0C0B0' colspan=2>"
            End If
            Html = Html & Left(DesName(G_Diag(10)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(10), Wahl(G_Diag(10))), 99) & "</i><br>" _
            & "(" & Value & ")" & "</td>"
        End If
        Html = Html & "<td>&nbsp;</td>"
        If End_Low < 8 Then
            Html = Html & "<td colspan=2>" & "</td>"
        Else
            If B_Diag(8) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = "+" & Trim(Str(B_Diag(8)))
                If NumberFlag = 1 Then Value = StrDup(B_Diag(8), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then Value = Trim(Str(B_Diag(8)))
                If NumberFlag = 1 Then Value = StrDup(0 - B_Diag(8), "-")
            End If
            Html = Html & "<td style='border:solid windowtext .5pt'"
            If P_Diag(8) > 0 Then
                Html = Html & " bgcolor='#B0E0E0' colspan=2>"
            Else
                Html = Html & " bgcolor='#F0C0B0' colspan=2>"
            End If
            Html = Html & Left(DesName(G_Diag(8)), 99) & ":<br>" _
            & "<i>" & Left(ZusName(G_Diag(8), Wahl(G_Diag(8))), 99) & "</i><br>" _
            & "(" & Value & ")" & "</td>"
        End If
        Html = Html & "<td>&nbsp;</td>" & "<td>&nbsp;</td></tr>"

        ' The finished HTML is only stored in T_Diag. These closing tags match the table and font
        ' tags opened at the start; there is no html wrapper, unlike T_Tableau.
        T_Diag = Html & "</table></font>"

    End Sub

    ''' <summary>
    ''' Columns run over z = 1 to SznZahl, with headers taken from SzenTab(z, 0), and rows run over
    ''' y = 1 to DesZahl. Index(y) chooses the DesName, ZusName and ZusColor entry for row y, and
    ''' SzenTab(z, y) chooses the value within it. OptTabMerge switches between a bordered table
    ''' with merged cells and a borderless table with spacer columns.
    ''' </summary>
    Public Sub Tableau()

        Dim z, y, x As Integer
        Dim Html As String
        Dim S, Value As String
        Value = Str(SGrad)
        ' S becomes the table border attribute: 1 when merging, and 0 otherwise, where each data
        ' cell draws its own border instead.
        If OptTabMerge = True Then
            S = "1"
        Else
            S = "0"
        End If

        Html = "<html><font face='Arial'><table border=" & S & " cellpadding=3 style='font-size: " & Value & "pt;'>"

        Html = Html & "<tr align='center' bgcolor='#C0C0C0'>"

        z = 0
        ' Run-length grouping: y counts how many consecutive columns from z share the same
        ' SznTitel. Because y starts at 0 and compares z with itself, every run is at least 1.
        ' Example with titles A, A, B: z = 1 gives y = 2 and colspan 2, then z = 3 gives y = 1.
        If OptTabMerge = True Then
            Do While z < SznZahl
                z = z + 1
                y = 0
                ' And evaluates both operands, so the title at column SznZahl + 1 is read whenever
                ' a run reaches the last column; SzenTab must have a row at that index.
                Do While SznTitel(SzenTab(z, 0)) = SznTitel(SzenTab(z + y, 0)) And z + y <= SznZahl
                    y = y + 1
                Loop
                Html = Html & "<td bgcolor='#1F497D'" & " colspan=" & Trim(Str(y)) & "><font color='#FFFFFF'>" & SznTitel(SzenTab(z, 0)) & "</font></td>"
                ' Setting z to the run's last column means the increment at the top of the loop
                ' starts the next run.
                z = z + y - 1
            Loop
        End If
        ' Without merging, each title gets its own cell with a white spacer between neighbours and
        ' none after the last. That gives 2 * SznZahl - 1 cells, the same count as every other
        ' row.
        If OptTabMerge = False Then
            For z = 1 To SznZahl
                Html = Html & "<td bgcolor='#1F497D'><font color='#FFFFFF'>" & SznTitel(SzenTab(z, 0)) & "</font></td>"
                If z < SznZahl Then Html = Html & "<td bgcolor='#FFFFFF'></td>"
            Next z
        End If
        Html = Html & "</tr>"

        Html = Html & "<tr align='center' bgcolor='#C0C0C0'>"
        For z = 1 To SznZahl
            ' This second header row is never merged, even in merge mode, so each column gets its
            ' own X_TableauHeadrow label followed by Str of its SzenTab(z, 0) value.
            Html = Html & "<td bgcolor='#000000'><font color='#FFFFFF'>" & X_TableauHeadrow & Str(SzenTab(z, 0)) & "</font></td>"
            If OptTabMerge = False And z < SznZahl Then Html = Html & "<td bgcolor='#FFFFFF'>&nbsp;</td>"
        Next z
        Html = Html & "</tr>"

        If OptTabMerge = True Then
            For y = 1 To DesZahl
                Html = Html & "<tr align='center'>"
                z = 0
                Do While z < SznZahl
                    z = z + 1
                    x = 0
                    ' The same run counting is applied per row: consecutive columns whose
                    ' SzenTab(z, y) values match become one cell. For example, row values 2, 2, 2,
                    ' 1 give one cell with colspan 3 and one with colspan 1. ZusColor is written
                    ' straight after '#', so it must be a hex colour string.
                    Do While SzenTab(z, y) = SzenTab(z + x, y)
                        x = x + 1
                    Loop
                    Html = Html & "<td bgcolor='#" & ZusColor(Index(y), SzenTab(z, y)) & "'" & " colspan=" & Trim(Str(x)) & ">" & DesName(Index(y)) & ":<br>" & ZusName(Index(y), SzenTab(z, y)) & "</td>"
                    z = z + x - 1
                Loop
                Html = Html & "</tr>"
            Next y
        End If

        If OptTabMerge = False Then
            For y = 1 To DesZahl
                Html = Html & "<tr align='center'>"
                For z = 1 To SznZahl
                    ' With border 0 on the table, each unmerged cell draws its own half-point
                    ' border, and an empty cell separates neighbouring columns.
                    Html = Html & "<td style='border:solid windowtext .5pt' bgcolor='#" & ZusColor(Index(y), SzenTab(z, y)) & "'>" & DesName(Index(y)) & ":<br>" & ZusName(Index(y), SzenTab(z, y)) & "</td>"
                    If z < SznZahl Then Html = Html & "<td>&nbsp;</td>"
                Next z
                Html = Html & "</tr>"
            Next y
        End If

        Html = Html & "</table></font></html>"
        ' Unlike T_Diag, the stored string includes the html wrapper.
        T_Tableau = Html

    End Sub

End Module
