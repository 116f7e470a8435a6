' Builds HTML reports from the cross-impact data held in Variable. Workbook and Workbook_Ens
' assemble one long HTML string: a title page, a table of contents with in-page anchors, and then
' one chapter per descriptor with a marker table and a judgment grid for each descriptor pair.
' Only after the string is complete do they ask, through frmMain's save dialog, where to write it.
' Par sets the orientation: "Row" treats the chapter's descriptor as the influencing one, and any
' other value treats it as the influenced one. Workbook_Ens shows every ensemble member's CIE
' values and texts side by side, and first leaves out pairs and descriptors that have no content.
' ScenDist counts how many descriptor states differ between each pair of scenarios and shows the
' result in frmKomment's browser control.
Partial Module Auswertung
    ''' <summary>
    ''' frmProgress stays open while the string is built and is closed before the save dialog
    ''' appears.
    ''' </summary>
    Public Sub Workbook(ByVal Par As String)

        Dim i, k, a, b, m, n As Integer
        Dim Txt, Ins As String
        Dim DesText(Variable.DesZahl) As String
        Dim Flag As Boolean
        Dim DateiNr As Integer

        ' Copies each descriptor's description Texte(m, 0) with line feeds turned into <br>, so
        ' its line breaks survive in HTML.
        For m = 0 To Variable.DesZahl
            DesText(m) = Replace(Variable.Texte(m, 0), vbLf, "<br>")
        Next
        frmProgress.Show()
        frmProgress.Text = Variable.X_WorkBook_01

        '***************************************
        '*** Workbook Kopf ***
        '***************************************

        ' HTML-Kopf
        Txt = "<html>" & _
        "<font face='Calibri'>" & _
        "<table>" & _
        "<tr>" & _
        "<td bgcolor='#408080' style='border:solid windowtext .5pt'>" & _
        "<font face='Arial' size='+1'>" & _
        "<center><br><b>ScenarioWizard</b><br>&nbsp;</center>" & _
        "</font></td></tr>" & _
        "<tr>" & _
        "<td>" & _
        "<br><br>"

        ' Titelbild
        Txt = Txt & "<br><br><br><br><br>"

        ' The current file name CIMDateiName appears on the title page in single quotes.
        Txt = Txt & "<center>" & _
        "<b><font face='Arial' size='+2'>" & Variable.X_WorkBook_02 & " <br><br>'" & Variable.CIMDateiName & "'</font></b><br><br>"
        Txt = Txt & "<br><br>" & Variable.X_WorkBook_03
        ' The subtitle depends on Par: "Row" picks X_WorkBook_04, and any other value picks
        ' X_WorkBook_05.
        If Par = "Row" Then
            Txt = Txt & Variable.X_WorkBook_04 & "<br><br><br><br>"
        Else
            Txt = Txt & Variable.X_WorkBook_05 & "<br><br><br><br>"
        End If


        ' Verzeichnis
        Txt = Txt & "<font face='Arial' size='+1'><b><p style='page-break-before:always'>" & Variable.X_WorkBook_06 & "</p></b></font>"
        ' VB's Str puts a leading space before non-negative numbers, so Str(1) is " 1". Every href
        ' and anchor name carries this space: href='# 1' matches name=' 1', and pair anchors look
        ' like ' 2- 3'.
        Txt = Txt & "<table>" & _
        "<tr><td><b><p style='page-break-before:always'>" & Variable.X_WorkBook_07 & "</p></b></td>" & _
        "<td><b><a href='# 0'>" & Variable.X_WorkBook_08 & " 0</a></b></td></tr>"

        ' For each descriptor the table of contents has one bold row linking to its chapter, then
        ' one row per partner k linking to the pair anchor Str(i) & "-" & Str(k).
        For i = 1 To Variable.DesZahl
            Txt = Txt & "<tr><td></td><td></td></tr>"
            Txt = Txt & "<tr>" & _
            "<td><b>" & Variable.X_WorkBook_09
            If Par = "Row" Then
                Txt = Txt & Variable.X_WorkBook_10 & " "
            Else
                Txt = Txt & Variable.X_WorkBook_11 & " "
            End If

            Txt = Txt & Variable.DesName(i) & "</b></td>" & _
            "<td><b><a href='#" & Str(i) & "'>" & Variable.X_WorkBook_08 & " " & Str(i) & "</a></b></td></tr>"

            For k = 1 To Variable.DesZahl
                ' Self-pairs (k = i) are skipped unless Diag is 1. The same test guards every pair
                ' loop, so the links written here and the anchors written below stay matched.
                If k <> i Or Variable.Diag = 1 Then
                    ' Sub-rows use the opposite label from the chapter heading: X_WorkBook_11
                    ' under a "Row" heading built with X_WorkBook_10, and the reverse otherwise.
                    If Par = "Row" Then
                        Txt = Txt & "<tr><td>..." & Variable.X_WorkBook_11 & " "
                    Else
                        Txt = Txt & "<tr><td>..." & Variable.X_WorkBook_10 & " "
                    End If

                    Txt = Txt & Variable.DesName(k) & "</td>" & _
                    "<td><a href='#" & Str(i) & "-" & Str(k) & "'>" & Variable.X_WorkBook_12 & " " & Str(i) & " -" & Str(k) & "</a></td></tr>"
                End If
            Next k
        Next i

        Txt = Txt & "</table></center><br><br>"

        ' Texte
        Txt = Txt & "<center><font face='Arial' size='+1'><b><p style='page-break-before:always'>" & _
            "<a name=' 0'>" & Variable.X_WorkBook_08 & " 0: " & Variable.X_WorkBook_07 & "</a></p></b></font></center>"
        ' Chapter 0 lists every descriptor's name and converted description, each starting a new
        ' printed page.
        For k = 1 To Variable.DesZahl
            Txt = Txt & "<center><font face='Arial' size='+1'><b><p style='page-break-before:always'>" & Variable.X_WorkBook_07 & "</p></b></font></center>"
            Txt = Txt & "<b>" & Variable.DesName(k) & ":</b><br>"
            Txt = Txt & DesText(k) & "<br><br>"
        Next k

        Txt = Txt & "<br>"

        ' Deskriptoren
        For i = 1 To Variable.DesZahl

            ' Progress is a whole percent: for i = 3 of 8 descriptors, 300 / 8 = 37.5 and Int
            ' gives 37. The last descriptor always reaches 100, and with DesZahl 0 the loop body
            ' never runs, so no division happens.
            frmProgress.pgbAuswertung.Value = CInt(Int((100 * i) / Variable.DesZahl))

            Txt = Txt & "<center><font face='Arial' size='+1'><b><p style='page-break-before:always'>" & _
            "<a name='" & Str(i) & "'>" & Variable.X_WorkBook_08 & " " & Str(i) & "</a></p>"
            Txt = Txt & Variable.X_WorkBook_09
            If Par = "Row" Then
                Txt = Txt & Variable.X_WorkBook_10 & ": "
            Else
                Txt = Txt & Variable.X_WorkBook_11 & ": "
            End If
            Txt = Txt & Variable.DesName(i) & "</b></font><br><br><br>"

            Txt = Txt & "<table>"

            For k = 1 To Variable.DesZahl
                If k <> i Or Variable.Diag = 1 Then
                    ' In CIM(a, m, b, n), a is the influencing descriptor and b the influenced
                    ' one. "Row" makes the chapter's descriptor i the source; otherwise i becomes
                    ' the target and k the source.
                    If Par = "Row" Then
                        a = i
                        b = k
                    Else
                        a = k
                        b = i
                    End If
                    ' Flag stays True only when every state-pair entry between a and b is zero.
                    ' Such partners get an empty box, and a single nonzero entry gives an X.
                    Flag = True
                    For m = 1 To Variable.ZusZahl(a)
                        For n = 1 To Variable.ZusZahl(b)
                            If Variable.CIM(a, m, b, n) <> 0 Then Flag = False
                        Next n
                    Next m
                    If Flag = True Then
                        Ins = "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"
                    Else
                        Ins = "&nbsp; X &nbsp;"
                    End If
                    Txt = Txt & "<tr><td>" & Variable.DesName(k) & "&nbsp;</td>" & _
                        "<td style='border:solid windowtext .5pt'>" & Ins & "</td></tr>"
                End If
            Next k
            Txt = Txt & "</table></center><br><br><br>"

            For k = 1 To Variable.DesZahl
                If k <> i Or Variable.Diag = 1 Then
                    If Par = "Row" Then
                        a = i
                        b = k
                    Else
                        a = k
                        b = i
                    End If
                    ' Each pair section starts a new page and carries the anchor that the table of
                    ' contents links to.
                    Txt = Txt & "<center><p style='page-break-before:always'>" & _
                    "<a name='" & Str(i) & "-" & Str(k) & "'>" & Variable.X_WorkBook_12 & Str(i) & " -" & Str(k) & "</a></p>"
                    Txt = Txt & "<font face='Arial' size='+1'><b>" & Variable.X_WorkBook_13 & "<br>"
                    Txt = Txt & Variable.DesName(a) & "<br> " & Variable.X_WorkBook_11 & " <br> " & Variable.DesName(b)
                    Txt = Txt & "</b></font></center><br>"
                    Txt = Txt & "<br><b>Cross-Impacts:</b>"

                    ' Cross-Impact-Tabellen
                    Txt = Txt & "<table cellpadding=10><tr><td>" & _
                    "<center><p style='page-break-inside:avoid'><table>" & "<colgroup><col>"
                    For m = 1 To Variable.ZusZahl(b)
                        Txt = Txt & "<col width=25>"
                    Next m
                    Txt = Txt & "<col width=300></colgroup>"

                    ' The top header row has a blank label cell, then b's name spanning all value
                    ' columns plus the wide one.
                    Txt = Txt & "<tr><td></td><td colspan=" & Str(Variable.ZusZahl(b) + 1) & "><b>" & Variable.DesName(b) & ":</b></td></tr>"
                    ' Staircase header: row m has m cells and then one cell spanning
                    ' ZusZahl(b)+2-m columns, so every row is ZusZahl(b)+2 wide. With 3 states of
                    ' b, row 1 is a blank cell plus a span of 4; row 2 is a blank cell, a "|" cell
                    ' and a span of 3; row 3 is the label of a, two "|" cells and a span of 2.
                    For m = 1 To Variable.ZusZahl(b)
                        Txt = Txt & "<tr>"
                        For n = 1 To m
                            ' The label of a goes in the last header row's first cell, directly
                            ' above the column of a's state names.
                            If m = Variable.ZusZahl(b) And n = 1 Then
                                Txt = Txt & "<td><b>" & Variable.DesName(a) & ":</b>"
                            Else
                                Txt = Txt & "<td align=center>"
                            End If
                            If n > 1 Then Txt = Txt & "|"
                            Txt = Txt & "</td>"
                        Next n
                        Txt = Txt & "<td colspan=" & Str(Variable.ZusZahl(b) + 2 - m) & ">" & Variable.ZusName(b, m) & "</td></tr>"
                    Next m
                    ' Each data row holds a's state name, one bordered cell per state of b for
                    ' CIM(a, m, b, n), and an empty cell under the wide column, which keeps the
                    ' width at ZusZahl(b)+2.
                    For m = 1 To Variable.ZusZahl(a)
                        Txt = Txt & "<tr><td>" & Variable.ZusName(a, m) & "</td>"
                        For n = 1 To Variable.ZusZahl(b)
                            Txt = Txt & "<td style='border:solid windowtext .5pt' align='center'>"
                            ' A zero value prints as a blank cell.
                            If Variable.CIM(a, m, b, n) = 0 Then
                                Txt = Txt & "&nbsp;"
                            Else
                                ' NumberFlag 0 or 2 prints the number through Str, so 2 becomes "
                                ' 2" and -1 becomes "-1". Flag 1 repeats a sign by magnitude, so 3
                                ' becomes "+++" and -2 becomes "--". Any other flag leaves nonzero
                                ' cells blank.
                                If Variable.NumberFlag = 0 Or Variable.NumberFlag = 2 Then Ins = Str(Variable.CIM(a, m, b, n)) Else Ins = ""
                                If Variable.NumberFlag = 1 And Variable.CIM(a, m, b, n) > 0 Then Ins = StrDup(Math.Abs(Variable.CIM(a, m, b, n)), "+")
                                If Variable.NumberFlag = 1 And Variable.CIM(a, m, b, n) < 0 Then Ins = StrDup(Math.Abs(Variable.CIM(a, m, b, n)), "-")
                                Txt = Txt & Ins
                            End If
                            Txt = Txt & "</td>"
                        Next n
                        Txt = Txt & "<td></td></tr>"
                    Next m
                    Txt = Txt & "</table></p></center></td></tr></table>"

                    ' Texte
                    Txt = Txt & "<br><br><b>" & Variable.X_WorkBook_15 & ":</b><br>" & Variable.Texte(a, b)
                End If
            Next k

        Next i

        Txt = Txt & "</font></html>"
        ' Ausgabe
        frmProgress.Close()

        ' Cancelling the dialog clears FileName and exits, so the built document is discarded and
        ' nothing is written.
        With frmMain.dlgFileSave
            .FileName = "Workbook.htm"
            .Filter = "htm-Files|*.htm"
            .FilterIndex = 1
            .Title = "Save Workbook"
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then .FileName = "" : Exit Sub
        End With

        ' FreeFile returns an unused file number. OpenMode.Output creates or overwrites the chosen
        ' file, and one Print call writes the whole string.
        DateiNr = FreeFile()
        FileOpen(DateiNr, frmMain.dlgFileSave.FileName, OpenMode.Output)
        Print(DateiNr, Txt)
        FileClose(DateiNr)
    End Sub

    ''' <summary>
    ''' Uses the same layout as Workbook, but each pair section shows one grid per ensemble member
    ''' side by side, read from CIE(j, ...) and EnsText(j, ...).
    ''' </summary>
    Public Sub Workbook_Ens(ByVal Par As String)

        Dim i, j, k, l, a, b, d, m, n As Integer
        Dim Txt, Ins As String
        Dim zahl As Integer
        Dim DesText(Variable.DesZahl) As String
        Dim Flag As Boolean
        Dim DateiNr As Integer
        Dim Zelle As Integer
        ' InsBoo(l, k) is True when at least one ensemble member has a text or a nonzero value for
        ' l influencing k. IsConnected marks descriptors that have any such pair in the chosen
        ' orientation.
        Dim InsBoo(Variable.DesZahl, Variable.DesZahl) As Boolean
        Dim IsConnected(Variable.DesZahl) As Boolean

        For m = 0 To Variable.DesZahl
            DesText(m) = Replace(Variable.Texte(m, 0), vbLf, "<br>")
        Next

        ' Auflistung: Welche Bewertungen stehen in der Workbook-Tabelle
        For l = 1 To Variable.DesZahl
            For k = 1 To Variable.DesZahl
                ' Flag collects over all members: if only member 2 has a text for pair (1, 3) and
                ' every value is zero, InsBoo(1, 3) is still True.
                Flag = False
                For j = 1 To Variable.EnsZahl
                    If Not Variable.EnsText(j, l, k) = "" Then Flag = True
                    For i = 1 To Variable.ZusZahl(l)
                        For d = 1 To Variable.ZusZahl(k)
                            If Variable.CIE(j, l, i, k, d) <> 0 Then Flag = True
                        Next d
                    Next i
                Next j
                InsBoo(l, k) = Flag
            Next k
        Next l

        ' "Row" scans row l of InsBoo, with l as the source; otherwise it scans column l, with l
        ' as the target. This matches the side the chapter's descriptor takes later.
        If Par = "Row" Then

            ' ob jeder Descriptor verbunden ist
            For l = 1 To Variable.DesZahl
                IsConnected(l) = False
                For k = 1 To Variable.DesZahl
                    If InsBoo(l, k) = True Then IsConnected(l) = True
                Next k
            Next l
        Else
            For l = 1 To Variable.DesZahl
                IsConnected(l) = False
                For k = 1 To Variable.DesZahl
                    If InsBoo(k, l) = True Then IsConnected(l) = True
                Next k
            Next l
        End If

        frmProgress.Show()
        frmProgress.Text = Variable.X_WorkBook_01

        '***************************************
        '*** Workbook Kopf ***
        '***************************************

        ' HTML-Kopf
        Txt = "<html>" & _
        "<font face='Calibri'>" & _
        "<table>" & _
        "<tr>" & _
        "<td bgcolor='#408080' style='border:solid windowtext .5pt'>" & _
        "<font face='Arial' size='+1'>" & _
        "<center><br><b>ScenarioWizard</b><br>&nbsp;</center>" & _
        "</font></td></tr>" & _
        "<tr>" & _
        "<td>" & _
        "<br><br>"

        ' Titelbild
        Txt = Txt & "<br><br><br><br><br>"

        Txt = Txt & "<center>" & _
        "<b><font face='Arial' size='+2'>" & Variable.X_WorkBook_02 & " <br><br>'" & Variable.CIMDateiName & "'</font></b><br><br>"
        Txt = Txt & "<br><br>" & Variable.X_WorkBook_03
        If Par = "Row" Then
            Txt = Txt & Variable.X_WorkBook_04 & "<br><br><br><br>"
        Else
            Txt = Txt & Variable.X_WorkBook_05 & "<br><br><br><br>"
        End If

        ' Ensemble
        Txt = Txt & "<b><font size='+1'>Ensemble:</font></b><br><br>"
        ' The title page lists every ensemble member's name in index order.
        For j = 1 To Variable.EnsZahl
            Txt = Txt & Variable.EnsName(j) & "<br>"
        Next j

        ' Verzeichnis
        Txt = Txt & "<font face='Arial' size='+1'><b><p style='page-break-before:always'>" & Variable.X_WorkBook_06 & "</p></b></font>"
        ' Unlike Workbook, there is no Chapter 0 link or description section; the first row only
        ' carries the page break.
        Txt = Txt & "<table>" & _
        "<tr><td><b><p style='page-break-before:always'>&nbsp;</p></b></td>" & _
        "<td></td></tr>"

        For i = 1 To Variable.DesZahl
            ' Descriptors without content in the chosen direction get neither a contents entry nor
            ' a chapter, because the same IsConnected test guards the chapters below.
            If IsConnected(i) = True Then
                Txt = Txt & "<tr><td></td><td></td></tr>"
                Txt = Txt & "<tr>" & _
                "<td><b>" & Variable.X_WorkBook_09
                If Par = "Row" Then
                    Txt = Txt & Variable.X_WorkBook_10 & " "
                Else
                    Txt = Txt & Variable.X_WorkBook_11 & " "
                End If

                Txt = Txt & Variable.DesName(i) & "</b></td>" & _
                "<td><b><a href='#" & Str(i) & "'>" & Variable.X_WorkBook_08 & " " & Str(i) & "</a></b></td></tr>"

                For k = 1 To Variable.DesZahl
                    If k <> i Or Variable.Diag = 1 Then
                        ' As elsewhere, any value other than "Row" takes the column branch.
                        If (Par = "Row" And InsBoo(i, k) = True) Or (Par <> "Row" And InsBoo(k, i) = True) Then

                            If Par = "Row" Then
                                Txt = Txt & "<tr><td>..." & Variable.X_WorkBook_11 & " "
                            Else
                                Txt = Txt & "<tr><td>..." & Variable.X_WorkBook_10 & " "
                            End If

                            Txt = Txt & Variable.DesName(k) & "</td>" & _
                            "<td><a href='#" & Str(i) & "-" & Str(k) & "'>" & Variable.X_WorkBook_12 & " " & Str(i) & " -" & Str(k) & "</a></td></tr>"
                        End If
                    End If
                Next k
            End If
        Next i

        Txt = Txt & "</table></center><br>"

        ' Einflussmatrizen
        For i = 1 To Variable.DesZahl
            If IsConnected(i) = True Then

                ' The bar is set from i, so it jumps over descriptors that are skipped.
                frmProgress.pgbAuswertung.Value = CInt(Int((100 * i) / Variable.DesZahl))

                Txt = Txt & "<center><font face='Arial' size='+1'><b><p style='page-break-before:always'>" & _
                "<a name='" & Str(i) & "'>" & Variable.X_WorkBook_08 & " " & Str(i) & "</a></p>"
                Txt = Txt & Variable.X_WorkBook_09
                If Par = "Row" Then
                    Txt = Txt & Variable.X_WorkBook_10 & ": "
                Else
                    Txt = Txt & Variable.X_WorkBook_11 & ": "
                End If
                Txt = Txt & Variable.DesName(i) & "</b></font><br><br><br>"

                Txt = Txt & "<table>"

                For k = 1 To Variable.DesZahl
                    If k <> i Or Variable.Diag = 1 Then
                        If Par = "Row" Then
                            a = i
                            b = k
                        Else
                            a = k
                            b = i
                        End If

                        Flag = True
                        For m = 1 To Variable.ZusZahl(a)
                            For n = 1 To Variable.ZusZahl(b)
                                If Variable.CIM(a, m, b, n) <> 0 Then Flag = False
                            Next n
                        Next m

                        ' The box marker follows InsBoo rather than CIM. A pair shows an X when
                        ' any member has a nonzero value or a text for it.
                        If InsBoo(a, b) = False Then
                            Ins = "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"
                        Else
                            Ins = "&nbsp; X &nbsp;"
                        End If
                        Txt = Txt & "<tr><td>" & Variable.DesName(k) & "&nbsp;</td>" & _
                        "<td style='border:solid windowtext .5pt'>" & Ins & "</td></tr>"
                    End If
                Next k

                Txt = Txt & "</table></center><br><br><br>"

                For k = 1 To Variable.DesZahl
                    If k <> i Or Variable.Diag = 1 Then
                        If Par = "Row" Then
                            a = i
                            b = k
                        Else
                            a = k
                            b = i
                        End If

                        ' Pair sections are written only for pairs with content, using the same
                        ' InsBoo test that filtered the contents links.
                        If InsBoo(a, b) = True Then

                            Txt = Txt & "<center><p style='page-break-before:always'>" & _
                            "<a name='" & Str(i) & "-" & Str(k) & "'>" & Variable.X_WorkBook_12 & Str(i) & " -" & Str(k) & "</a></p>"
                            Txt = Txt & "<font face='Arial'><b>" & Variable.X_WorkBook_13 & " "
                            Txt = Txt & Variable.DesName(a) & " " & Variable.X_WorkBook_11 & " " & Variable.DesName(b)
                            Txt = Txt & "</b></font></center><br>"

                            ' Each member's cell gets an equal, truncated share of the width: 3
                            ' members give 33% each and 7 give 14%.
                            Zelle = Int(100 / Variable.EnsZahl)
                            Txt = Txt & "<table><tr>"
                            ' One cell per member j, left to right in index order. Each holds the
                            ' member's name, a smaller-font grid in Workbook's staircase layout,
                            ' and that member's text.
                            For j = 1 To Variable.EnsZahl
                                Txt = Txt & "<td valign=top width='" & Str(Zelle) & "%'><b>"

                                Txt = Txt & Variable.EnsName(j) & ":</b><br>"

                                Txt = Txt & "<table cellpadding=10><tr><td>" & _
                                "<center><p style='page-break-inside:avoid'><table>" & "<colgroup><col>"
                                For m = 1 To Variable.ZusZahl(b)
                                    Txt = Txt & "<col width=25>"
                                Next m
                                Txt = Txt & "<col width=300></colgroup>"

                                Txt = Txt & "<tr><td></td><td colspan=" & Str(Variable.ZusZahl(b) + 1) & "><b><font size=2>" & Variable.DesName(b) & ":</font></b></td></tr>"
                                For m = 1 To Variable.ZusZahl(b)
                                    Txt = Txt & "<tr>"
                                    For n = 1 To m
                                        If m = Variable.ZusZahl(b) And n = 1 Then
                                            Txt = Txt & "<td><b><font size=2>" & Variable.DesName(a) & ":</font></b>"
                                        Else
                                            Txt = Txt & "<td align=center>"
                                        End If
                                        If n > 1 Then Txt = Txt & "|"
                                        Txt = Txt & "</td>"
                                    Next n
                                    Txt = Txt & "<td colspan=" & Str(Variable.ZusZahl(b) + 2 - m) & "><font size=2>"
                                    Txt = Txt & Variable.ZusName(b, m) & "</font></td></tr>"
                                Next m
                                For m = 1 To Variable.ZusZahl(a)
                                    Txt = Txt & "<tr><td><font size=2>" & Variable.ZusName(a, m) & "</font></td>"
                                    For n = 1 To Variable.ZusZahl(b)
                                        Txt = Txt & "<td style='border:solid windowtext .5pt' align='center'>"
                                        If Variable.CIE(j, a, m, b, n) = 0 Then
                                            Txt = Txt & "&nbsp;"
                                        Else
                                            ' This follows the same NumberFlag 0 or 2 rule as
                                            ' Workbook. Under flag 1 only values from -3 to 3 get
                                            ' sign strings, so any other nonzero value prints
                                            ' nothing.
                                            If Variable.NumberFlag = 0 Or Variable.NumberFlag = 2 Then Ins = Str(Variable.CIE(j, a, m, b, n)) Else Ins = ""

                                            zahl = Variable.CIE(j, a, m, b, n)
                                            If Variable.NumberFlag = 1 Then
                                                If zahl = -3 Then Ins = "---"
                                                If zahl = -2 Then Ins = "--"
                                                If zahl = -1 Then Ins = "-"
                                                If zahl = 1 Then Ins = "+"
                                                If zahl = 2 Then Ins = "++"
                                                If zahl = 3 Then Ins = "+++"
                                            End If

                                            Txt = Txt & Ins
                                        End If
                                        Txt = Txt & "</td>"
                                    Next n
                                    Txt = Txt & "<td></td></tr>"
                                Next m
                                Txt = Txt & "</table></p></center></td></tr></table>"

                                ' Texte
                                Txt = Txt & "<br><b><font size=2>" & Variable.X_WorkBook_15 & "</b><br>" & Variable.EnsText(j, a, b)

                                Txt = Txt & "</font></td>"

                            Next j

                            ' Closes the single row that holds all member cells of this pair.
                            Txt = Txt & "</tr></table>"
                        End If
                    End If
                Next k
            End If
        Next i

        Txt = Txt & "</font></html>"
        ' Ausgabe
        frmProgress.Close()

        ' Uses the same save step as Workbook: cancelling leaves the file name empty and writes
        ' nothing.
        With frmMain.dlgFileSave
            .FileName = "Workbook.htm"
            .Filter = "htm-Files|*.htm"
            .FilterIndex = 1
            .Title = "Save Workbook"
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then .FileName = "" : Exit Sub
        End With

        DateiNr = FreeFile()
        FileOpen(DateiNr, frmMain.dlgFileSave.FileName, OpenMode.Output)
        Print(DateiNr, Txt)
        FileClose(DateiNr)
    End Sub


    ''' <summary>
    ''' Compares every unordered pair of scenarios in SznList and reports how many descriptors
    ''' differ. The report is rendered in frmKomment's browser control, not saved to a file.
    ''' </summary>
    Public Sub ScenDist()
        Dim i, j, k, l As Integer
        Dim Txt As String
        ' Anzahl(d) counts pairs at distance d, for distances up to 199. Dist is filled on both
        ' sides of the diagonal, so Dist(i, j) equals Dist(j, i).
        Dim Anzahl(199) As Integer
        Dim Dist(Variable.SznZahl, Variable.SznZahl) As Integer

        ' j stays below i, so each pair is compared once; with fewer than two scenarios no pair is
        ' counted.
        For i = 2 To Variable.SznZahl
            For j = 1 To i - 1
                l = 0
                For k = 1 To Variable.DesZahl
                    ' Descriptor k's state is read from character 2k of each scenario string, and
                    ' l counts the differing positions. With 3 descriptors, strings that differ at
                    ' positions 2 and 6 but match at 4 give l = 2, and Anzahl(2) rises by one.
                    If Mid(Variable.SznList(i), 2 * k, 1) <> Mid(Variable.SznList(j), 2 * k, 1) Then l = l + 1
                Next k
                Anzahl(l) = Anzahl(l) + 1
                Dist(i, j) = l
                Dist(j, i) = l
            Next j
        Next i

        Txt = "<html>" & _
        "<center><b><font size='+1'>" & Variable.X_Dist_2 & "</font></center></b><br><br>"

        Txt = Txt & Variable.X_Dist_3 & ":<br><br>"
        Txt = Txt & "<table border='single'><tr><td>" & Variable.X_Dist_4 & "</td><td>" & Variable.X_Dist_5 & "</td></tr>"
        ' Histogram rows cover distances 1 to DesZahl, the largest possible value of l. Pairs at
        ' distance 0 are counted in Anzahl(0) but are not listed.
        For i = 1 To Variable.DesZahl
            Txt = Txt & "<tr align='center'><td>" & Str(i) & "</td><td>" & Str(Anzahl(i)) & "</td></tr>"

        Next i
        Txt = Txt & "</table><br><br>"

        ' Above 300 scenarios only the histogram is shown, which keeps the matrix at no more than
        ' 300 × 300 cells.
        If Variable.SznZahl <= 300 Then
            Txt = Txt & Variable.X_Dist_6 & ":<br><br>"
            Txt = Txt & "<font face='Arial'><table border='single' cellpadding=7 style='font-size: 10pt;'>" & _
                               "<tr align='center'><td></td>"
            For i = 1 To Variable.SznZahl
                Txt = Txt & "<td bgcolor='AAAAAA'><b>" & Str(i) & "</b></td>"
            Next i
            Txt = Txt & "</tr>"
            For i = 1 To Variable.SznZahl
                Txt = Txt & "<tr align='center'><td bgcolor='AAAAAA'><b>" & Str(i) & "</b></td>"
                For j = 1 To Variable.SznZahl
                    ' Because the matrix is symmetric, only cells above the diagonal show numbers,
                    ' the diagonal shows a dash, and the lower triangle stays blank.
                    If j < i Then Txt = Txt & "<td>&nbsp;</td>"
                    If j = i Then Txt = Txt & "<td>-</td>"
                    If j > i Then Txt = Txt & "<td>" & Str(Dist(i, j)) & "</td>"
                Next j
                Txt = Txt & "</tr>"
            Next i
            Txt = Txt & "</table></font>"
        End If

        Txt = Txt & "</html>"

        ' Setting DocumentText makes the browser control render the string directly.
        frmKomment.webKomment.DocumentText = Txt

    End Sub
End Module
