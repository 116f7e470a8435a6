''' <summary>
''' Edits, displays and transforms the cross-impact matrix held in shared module-level arrays
''' (DesZahl, ZusZahl, names, CIM indexed as row descriptor, row state, column descriptor, column
''' state, all from 1). It builds the matrix grid in frmEdit for multi-state and binary descriptors
''' and prints it onto a Graphics surface. It fills the matrix randomly, standardises its row
''' segments and transposes it. It collapses ensemble members in CIE into a sum or a disagreement
''' measure, builds the descriptor-list and state-selection grids, resets the session and filters
''' scenario lists. Several grid layouts interlock: Standard3 walks the rows and columns GenCI
''' created, and ExecFilter reads the marks column of the grid ZustandsWahl built.
''' </summary>
Module Bearbeiten

    ''' <summary>
    ''' Builds the grid in one pass per concern: magnitude scan, sizing, locking and greying,
    ''' headers, sector visibility, values, freezing, hiding empty columns and the corner label.
    ''' Each descriptor takes one name row plus one row per state, and one column per state plus a
    ''' separator column after it, except after the last. Every counter loop below rebuilds this
    ''' same layout, and Standard3 walks it again, so a layout change must be made in all of them.
    ''' </summary>
    Sub GenCI(DatFlag As Boolean)

        ' Generiert Grid frmEdit.grdEdit fuer CIM, linke obere Ecke (DesName, ZusName)
        ' Optionen: DatFlag = True : Gitter wird mit CI-Zahlen ausgefüllt
        '           DatFlag = False : es werden die Ergebnisse (ErgDat) angezeigt

        Dim i, j, k, l, z1, z2, s1, s2 As Integer
        Dim ZusZahlM As Integer
        ' Starts at 1, not 0, so an all-zero matrix still gives a non-zero divisor in the colour
        ' formula further down.
        Dim MaxCImax As Integer = 1
        Dim StrTemp As String
        Dim CtStr As String
        Dim Rot, Gruen, Blau, z_x As Integer
        Dim Factor As Single
        Dim LeerFlag As Boolean

        ' Betragsmaximum der CI-Zahlen ermitteln (fuer die Farbskala)

        For i = 1 To DesZahl
            s1 = ZusZahl(i)
            For j = 1 To s1
                s2 = DesZahl
                For k = 1 To s2
                    z2 = ZusZahl(k)
                    For l = 1 To z2
                        z_x = Math.Abs(CIM(i, j, k, l))
                        If z_x > MaxCImax Then
                            MaxCImax = z_x
                        End If
                    Next
                Next
            Next
        Next


        With frmEdit.grdEdit

            ' Neue Fontgroesse im Arbeitsblatt setzen:

            .Font = New Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)

            ' Ermittlung der Zeilenzahl
            ZusZahlM = 0
            ' This local ZusZahlM is the total number of states over all descriptors. Example:
            ' descriptors with 3 and 2 states give 5.
            For i = 1 To DesZahl
                ZusZahlM = ZusZahlM + ZusZahl(i)
            Next

            ' Two header rows, one name row per descriptor and one row per state. With 3 and 2
            ' states there are 9 rows (0-1 headers, 2 name, 3-5 states, 6 name, 7-8 states). There
            ' are 7 columns: 0 names, 1-3 states, 4 separator, 5-6 states.
            .RowCount = ZusZahlM + DesZahl + 2
            .ColumnCount = ZusZahlM + DesZahl

            ' Kopfzeilen und Kopfspalte schreibschuetzen und grau hinterlegen

            .Rows(0).ReadOnly = True
            .Rows(1).ReadOnly = True
            .Columns(0).ReadOnly = True

            ' Header styling is set on the whole row or column; later per-row styles override
            ' these defaults.
            .Rows(0).DefaultCellStyle.BackColor = Color.Silver
            .Rows(1).DefaultCellStyle.BackColor = Color.Silver
            .Columns(0).DefaultCellStyle.BackColor = Color.Silver

            ' j is one less than the current name row: j = 1 makes row 2 the first name row.
            ' Adding ZusZahl(i)+1 jumps past the state rows, and because columns have no second
            ' header, j-1 is then the separator column. With 3 states j becomes 5: row 6 names
            ' descriptor 2 and column 4 separates the blocks.
            j = 1
            For i = 1 To DesZahl
                ' Die Zeile jedes DesName sperren
                .Rows(j + 1).ReadOnly = True
                .Rows(j + 1).DefaultCellStyle.BackColor = Color.White
                ' A row's default style takes precedence over a column's default style in a
                ' DataGridView, so the name cell of this now-white row is re-greyed by hand.
                frmEdit.grdEdit(0, j + 1).Style.BackColor = Color.Silver
                j = j + ZusZahl(i) + 1
                ' No separator follows the last descriptor, which is why ColumnCount is two less
                ' than RowCount.
                If i < DesZahl Then
                    ' Die Trennspalte vor jedem weiteren DesName sperren
                    .Columns(j - 1).ReadOnly = True
                    .Columns(j - 1).DefaultCellStyle.BackColor = Color.White
                End If
            Next i

            ' Diagonalfelder sperren

            If Diag = 0 Then
                ' Only with Diag = 0 are the self-sectors locked. Here i is the first state column
                ' of descriptor l and i+1 its name row, so column i+j-1 and row i+k+1 stay inside
                ' its square block. First block: columns 1-3, rows 3-5. Then i = 5: columns 5-6,
                ' rows 7-8. The grid indexer takes column first, then row.
                i = 1
                For l = 1 To DesZahl
                    z1 = ZusZahl(l)
                    For j = 1 To z1
                        z2 = ZusZahl(l)
                        For k = 1 To z2
                            frmEdit.grdEdit(i + j - 1, i + k + 1).ReadOnly = True
                            frmEdit.grdEdit(i + j - 1, i + k + 1).Style.BackColor = Color.White
                        Next
                    Next
                    i = i + ZusZahl(l) + 1
                Next

            End If

            ' Ausrichtung der Zellinhalte

            For j = 1 To .ColumnCount - 1
                .Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            Next

            ' Ausschreiben der DesNamen und der ZusNamen (Kopfstrings)

            k = 1

            ' k is incremented before each write, so descriptor 1 lands in row 2 and its states,
            ' indented by three spaces, in the rows after it, matching the locking loop above.
            For l = 1 To DesZahl
                k = k + 1

                frmEdit.grdEdit(0, k).Value = DesName(l) & ":"

                For j = 1 To ZusZahl(l)
                    k = k + 1

                    frmEdit.grdEdit(0, k).Value = "   " & ZusName(l, j)

                Next j
            Next l

            ' Ausschreiben der DesNameK und der ZusNameK (Kopfstrings)

            k = 0

            ' Short names fill the two header rows: row 0 repeats the descriptor's short name
            ' above every one of its state columns, and row 1 holds the state's short name. k
            ' skips one column between descriptors for the separator.
            For l = 1 To DesZahl
                For j = 1 To ZusZahl(l)
                    k = k + 1
                    frmEdit.grdEdit(k, 0).Value = DesNameK(l)
                    frmEdit.grdEdit(k, 1).Value = ZusNameK(l, j)
                Next
                If l < DesZahl Then
                    ' Trennspalte, nicht nach der letzten Kopfspalte
                    k = k + 1
                End If
            Next


            ' Ermittlung der Leersektoren

            Dim Leersektor(DesZahl, DesZahl) As Boolean
            ' Leersektor(i, j) ends up True when sector (row descriptor i, column descriptor j) is
            ' to be shown. It first records whether every entry is zero (a non-zero Integer counts
            ' as True in the If), then is turned around. Only an all-zero sector with
            ' OptLeersektor on becomes False; any non-zero entry, or OptLeersektor off, yields
            ' True.
            For i = 1 To DesZahl
                For j = 1 To DesZahl
                    Leersektor(i, j) = True
                    For k = 1 To ZusZahl(i)
                        For l = 1 To ZusZahl(j)
                            If CIM(i, k, j, l) Then Leersektor(i, j) = False

                        Next
                    Next
                    If OptLeersektor And Leersektor(i, j) Then
                        Leersektor(i, j) = False
                    Else
                        Leersektor(i, j) = True
                    End If
                Next
            Next

            ' Einbringen der Zahlenwerte

            If ScenarioWizard4.CIMFlag Then
                ' s1 counts rows like the header loop: +1 per descriptor lands on its name row, +1
                ' per state on each state row. s2 starts at -1 so the first descriptor's first
                ' state column is 1, and the extra +1 per later descriptor skips its separator
                ' column.
                s1 = 1
                For i = 1 To DesZahl
                    s1 = s1 + 1
                    For j = 1 To ZusZahl(i)
                        s1 = s1 + 1
                        s2 = -1
                        For l = 1 To DesZahl
                            s2 = s2 + 1
                            For k = 1 To ZusZahl(l)
                                s2 = s2 + 1
                                ' Self-sectors are filled only when Diag = 1, and sectors hidden
                                ' by the Leersektor rule are not written at all.
                                If (i <> l Or Diag = 1) And Leersektor(i, l) Then
                                    If DatFlag Then

                                        ' NumberFlag 0 writes the number with Str, which puts a
                                        ' space before non-negative values: 2 shows as " 2".
                                        ' NumberFlag 1 and 2 start from an empty text that the
                                        ' branches below may replace.
                                        If NumberFlag = 0 Then
                                            CtStr = Str(CIM(i, j, l, k))
                                        Else
                                            CtStr = ""
                                        End If

                                        ' NumberFlag 1 turns a value into repeated signs: 3
                                        ' becomes "+++" in green, -2 becomes "--" in red, and 0
                                        ' stays empty.
                                        If NumberFlag = 1 And CIM(i, j, l, k) > 0 Then
                                            frmEdit.grdEdit(s2, s1).Style.ForeColor = Color.Green
                                            CtStr = StrDup(Math.Abs(CIM(i, j, l, k)), "+")
                                        End If
                                        If NumberFlag = 1 And CIM(i, j, l, k) < 0 Then
                                            frmEdit.grdEdit(s2, s1).Style.ForeColor = Color.Red
                                            CtStr = StrDup(Math.Abs(CIM(i, j, l, k)), "-")
                                        End If

                                        If NumberFlag = 2 Then

                                            ' Ableitungen der RGB-Werte für begrenzten Farbfächer (ca. 0.85 der Spektrumsbreite)

                                            Factor = (1.9 * CIM(i, j, l, k) / MaxCImax)
                                            If Factor > 0 Then
                                                Rot = Int(255 - 73 * Factor)
                                                Gruen = Int(255 - 48 * Factor)
                                                Blau = Int(255 - 120 * Factor)
                                            Else
                                                Rot = Int(255 + 2 * Factor)
                                                Gruen = Int(255 + 77 * Factor)
                                                Blau = Int(255 + 134 * Factor)
                                            End If
                                            CtStr = ""
                                            ' A zero entry would come out as 255, 255, 255 from
                                            ' the formula; it is marked light grey instead.
                                            If CIM(i, j, l, k) = 0 Then
                                                frmEdit.grdEdit(s2, s1).Style.BackColor = Color.LightGray
                                            Else
                                                frmEdit.grdEdit(s2, s1).Style.BackColor = System.Drawing.Color.FromArgb(Rot, Gruen, Blau)
                                            End If

                                        End If

                                        frmEdit.grdEdit(s2, s1).Value = CtStr

                                    Else

                                        ' AFlag(i, j) is read per row state; rows without it get
                                        ' only the "-" placeholder.
                                        If AFlag(i, j) Then

                                            ' In classification mode only -1, 0 and 1 are written;
                                            ' any other result leaves the cell's value unchanged.
                                            If ProfilAnaType = 1 Then 'Classification_Mode

                                                If ErgDat(i, j, l, k) = 0 Then frmEdit.grdEdit(s2, s1).Value = ""
                                                If ErgDat(i, j, l, k) = -1 Then frmEdit.grdEdit(s2, s1).Value = "[-]"
                                                If ErgDat(i, j, l, k) = 1 Then frmEdit.grdEdit(s2, s1).Value = "[+]"

                                            Else

                                                frmEdit.grdEdit(s2, s1).Value = Str(ErgDat(i, j, l, k))

                                            End If

                                        Else

                                            ' kein Profil vorhanden

                                            frmEdit.grdEdit(s2, s1).Value = "-"

                                        End If

                                    End If
                                End If
                            Next
                        Next
                    Next
                Next
            End If

            ' Kopfzeilen und Kopfspalte einfrieren: sie bleiben beim Scrollen sichtbar

            .Columns(0).Frozen = True
            .Rows(0).Frozen = True
            .Rows(1).Frozen = True

            ' Cursor positionieren "ganz oben links"

            frmEdit.grdEdit.CurrentCell = frmEdit.grdEdit(0, 0)

            ' Hervorheben der aktuellen Zelle deaktivieren

            .CurrentCell.Selected = False


            ' Leerspalten ausblenden

            If OptLeerspalte And DatFlag Then
                ' Runs only in data mode. A column descriptor whose whole column block is zero in
                ' every row is hidden together with the separator after it. s1 steps like the
                ' header loop: +1 per state column, then +1 for the separator. For the last
                ' descriptor that last step points past the grid and is not used.
                s1 = 0
                For i = 1 To DesZahl
                    LeerFlag = True
                    For j = 1 To ZusZahl(i)
                        For k = 1 To DesZahl
                            For l = 1 To ZusZahl(k)
                                If CIM(k, l, i, j) Then LeerFlag = False
                            Next
                        Next
                    Next
                    For j = 1 To ZusZahl(i)
                        s1 = s1 + 1
                        If LeerFlag Then
                            .Columns(s1).Visible = False
                        End If
                    Next
                    s1 = s1 + 1
                    If LeerFlag And i < DesZahl Then
                        .Columns(s1).Visible = False
                    End If
                Next

            End If


            ' The matrix file name is shown in the navy corner cell, shortened to fit the width
            ' estimate below.
            StrTemp = CIMDateiName

            ' Breite erste Spalten-Grid = Laenge des laengsten Namens+3 aber mindestens 6 Zeichen

            s1 = 0
            ' s1 becomes the longest descriptor name, or longest state name plus its three indent
            ' spaces, and at least 6. It is used here only to shorten the corner label.
            For j = 1 To DesZahl
                If Len(DesName(j)) > s1 Then s1 = Len(DesName(j))
                For k = 1 To ZusZahl(j)
                    If Len(ZusName(j, k)) + 3 > s1 Then s1 = Len(ZusName(j, k)) + 3
                Next
            Next
            If s1 < 6 Then s1 = 6

            ' A label longer than s1-2 keeps its first s1-5 characters plus "...". With s1 = 10, a
            ' 12-character name becomes 5 characters plus "...", 8 in all.
            If Len(StrTemp) > s1 - 2 Then StrTemp = Mid(StrTemp, 1, s1 - 5) & "..."

            frmEdit.grdEdit(0, 0).Style.BackColor = Color.Navy
            frmEdit.grdEdit(0, 0).Style.ForeColor = Color.White
            frmEdit.grdEdit(0, 0).Value = StrTemp

        End With

    End Sub

    ''' <summary>
    ''' Draws the matrix inside the rectangle (x1, y1)-(x2, y2) of g. It works on local copies of
    ''' the shared data, removes empty column descriptors from the copy, and picks a font size
    ''' fitting both height and width. It then draws the title, headers, values, frames and grid
    ''' lines; the shared arrays are only read.
    ''' </summary>
    Sub CIMDruck(ByVal g As Graphics, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)


        Dim DesZH As New Pen(Color.Black) ' Stift für Rahmen und Gitterlinien
        Dim i, j, k, l, m, n As Integer
        ' ZLen holds the state count of each printed column block and DZaeh the number of printed
        ' blocks; both shrink as empty blocks are removed.
        Dim ZLen(DesZahl), DZaeh As Integer
        Dim Leersektor(,) As Boolean
        Dim KopfBreite, ZellBreite As Single
        Dim schr, schrh, schrb As Single
        Dim xPos, yPos, xMax, yMax, xStart, yStart As Single
        Dim Font1 As Font
        Dim CIMFlag2 As Boolean
        Dim CtStr As String
        ' des(m) is the original index of the descriptor now printed in block m; it lets
        ' self-sectors be recognised after blocks have moved.
        Dim des(DesZahl) As Integer 'Reihenfolge DesName-Spalten im Ausdruck
        Dim DesName1(DesZahl), DesNameK1(DesZahl), ZusName1(DesZahl, 9), ZusNameK1(DesZahl, 9) As String
        ' The copies allow up to 9 states per descriptor.
        Dim CIM1(DesZahl, 9, DesZahl, 9) As Integer


        ' Vorbereitungen für Ausdruck


        DZaeh = DesZahl

        For j = 1 To DesZahl
            ZLen(j) = ZusZahl(j)
        Next

        For i = 1 To DesZahl
            DesName1(i) = DesName(i)
            DesNameK1(i) = DesNameK(i)
            For j = 1 To ZusZahl(i)
                ZusName1(i, j) = ZusName(i, j)
                ZusNameK1(i, j) = ZusNameK(i, j)
            Next
        Next

        For j = 1 To DesZahl
            des(j) = j
        Next

        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)

                        ' The editor state picks the source: with cmdAuf visible the matrix itself
                        ' is printed, otherwise the ErgDat results.
                        If frmEdit.cmdAuf.Visible Then
                            CIM1(i, j, k, l) = CIM(i, j, k, l)  ' CIM nur nach Ausklammerungen
                        Else
                            CIM1(i, j, k, l) = ErgDat(i, j, k, l) ' Ergebnisse nach Auflösung
                        End If

                    Next
                Next
            Next
        Next

        ' Leerspalten streichen und ausblenden

        If OptLeerspalte Then
            ' Descriptors are tested from last to first (l = DesZahl, DesZahl-1, ...). Removing
            ' block l only shifts blocks that were already tested, so the blocks still to be
            ' tested keep their original positions and content.
            k = DesZahl
            For i = 1 To k

                l = DesZahl + 1 - i
                CIMFlag2 = True

                For j = 1 To ZusZahl(l)
                    For m = 1 To DesZahl
                        For n = 1 To ZusZahl(m)
                            If CIM1(m, n, l, j) Then CIMFlag2 = False
                        Next
                    Next
                Next

                If CIMFlag2 Then
                    ' Removing block l moves every later block one position left with its values,
                    ' names and state count. If l is already the last printed block nothing has to
                    ' move.
                    If l < DZaeh Then
                        For m = l To DZaeh - 1

                            For j = 1 To ZLen(m + 1)
                                For k = 1 To DesZahl
                                    For n = 1 To ZusZahl(k)
                                        CIM1(k, n, m, j) = CIM1(k, n, m + 1, j)
                                    Next
                                Next
                            Next

                            DesName1(m) = DesName1(m + 1)
                            DesNameK1(m) = DesNameK1(m + 1)
                            ZLen(m) = ZLen(m + 1)

                            For j = 1 To ZLen(m)
                                ZusName1(m, j) = ZusName1(m + 1, j)
                                ZusNameK1(m, j) = ZusNameK1(m + 1, j)
                            Next

                        Next

                    End If

                    ' des(m) anpassen

                    For m = l To DZaeh - 1
                        des(m) = des(m + 1)
                    Next

                    DZaeh = DZaeh - 1

                End If

            Next
        End If


        ' Berechnung der benötigten Schriftgrösse

        ' Summe der ZLen
        schrb = DZaeh
        ' schrb becomes printed blocks plus printed states; blocks of 3 and 2 states give 7.
        For j = 1 To DZaeh
            schrb = schrb + ZLen(j)
        Next

        ' Maximale Schrifthoehe fuer Kopfspaltentext
        Font1 = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point, 0)

        ' schrh is the tallest name at 10 pt in g's units. The size then scales 10 pt so that
        ' schrb+2 lines of that height fill y2-y1. With a height of 700, schrh 16 and schrb 12:
        ' 10·700/16/14 ≈ 31 pt.
        schrh = 0
        For i = 1 To DesZahl
            If schrh < g.MeasureString(DesName(i), Font1).Height Then
                schrh = g.MeasureString(DesName(i), Font1).Height
            End If
            For j = 1 To ZusZahl(i)
                If schrh < g.MeasureString(ZusName(i, j), Font1).Height Then
                    schrh = g.MeasureString(ZusName(i, j), Font1).Height
                End If
            Next
        Next

        ' Schriftgroesse aus der verfuegbaren Hoehe

        schr = 10 * (y2 - y1) / schrh / (schrb + 2)

        ' Row-header width; state names are measured with the five leading spaces they are drawn
        ' with.
        KopfBreite = 0
        For i = 1 To DesZahl
            If KopfBreite < g.MeasureString(DesName(i), Font1).Width Then
                KopfBreite = g.MeasureString(DesName(i), Font1).Width
            End If
            For j = 1 To ZusZahl(i)
                If KopfBreite < g.MeasureString("     " + ZusName(i, j), Font1).Width Then
                    KopfBreite = g.MeasureString("     " + ZusName(i, j), Font1).Width
                End If
            Next
        Next

        ' A block's short descriptor name spans its ZLen cells, so its width is divided by the
        ' state count. State short names are counted 0.2 narrower because 0.2 is added to every
        ' cell afterwards.
        ZellBreite = 0
        For j = 1 To DZaeh
            If ZellBreite < g.MeasureString(DesNameK1(j), Font1).Width / ZLen(j) Then
                ZellBreite = g.MeasureString(DesNameK1(j), Font1).Width / ZLen(j)
            End If
            For k = 1 To ZLen(j)
                If ZellBreite < g.MeasureString(ZusNameK1(j, k), Font1).Width - 0.2 Then
                    ZellBreite = g.MeasureString(ZusNameK1(j, k), Font1).Width - 0.2
                End If
            Next
        Next


        ' Widens the cell to the widest value text in the active NumberFlag style. Under
        ' NumberFlag 1 a zero measures as an empty string.
        For k = 1 To DesZahl
            For l = 1 To ZusZahl(k)
                For i = 1 To DZaeh
                    For j = 1 To ZLen(i)

                        If NumberFlag = 0 Or NumberFlag = 2 Then
                            If ZellBreite < g.MeasureString(Trim(Str(CIM1(k, l, i, j))), Font1).Width Then
                                ZellBreite = g.MeasureString(Trim(Str(CIM1(k, l, i, j))), Font1).Width
                            End If
                        End If

                        If NumberFlag = 1 Then
                            If CIM1(k, l, i, j) > 0 Then
                                If ZellBreite < g.MeasureString(StrDup(Math.Abs(CIM1(k, l, i, j)), "+"), Font1).Width Then
                                    ZellBreite = g.MeasureString(StrDup(Math.Abs(CIM1(k, l, i, j)), "+"), Font1).Width
                                End If
                            Else
                                If ZellBreite < g.MeasureString(StrDup(Math.Abs(CIM1(k, l, i, j)), "-"), Font1).Width Then
                                    ZellBreite = g.MeasureString(StrDup(Math.Abs(CIM1(k, l, i, j)), "-"), Font1).Width
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        Next

        ZellBreite = ZellBreite + 0.2
        ' Scales 10 pt so that the row header, schrb-DZaeh state cells and DesZahl-1 gaps of schrh
        ' fit into x2-x1. Example: width 900, header 120, 5 cells of 20, one gap of 16 gives about
        ' 38 pt. The smaller of the height and width sizes wins, then it is capped at 12.
        schrb = 10 * (x2 - x1) / (KopfBreite + (schrb - DZaeh) * ZellBreite + (DesZahl - 1) * schrh)

        If schrb < schr Then
            schr = schrb ' Umdimensionierung, wenn Breite der vorhandenen Schrift überschritten würde
        End If

        If schr > 12 Then
            schr = 12
        End If

        ' Neuberechnung der Masse mit der endgueltigen Schrift

        Font1.Dispose()
        ' All dimensions scale with the font, so they are measured again at the final bold size.
        Font1 = New Font("Arial", schr, FontStyle.Bold, GraphicsUnit.Point, 0)
        schrh = 0

        ' Counts up to DZaeh but measures names by original index.
        For i = 1 To DZaeh
            If schrh < g.MeasureString(DesName(i), Font1).Height Then
                schrh = g.MeasureString(DesName(i), Font1).Height
            End If
            For j = 1 To ZusZahl(i)
                If schrh < g.MeasureString(ZusName(i, j), Font1).Height Then
                    schrh = g.MeasureString(ZusName(i, j), Font1).Height
                End If
            Next
        Next

        KopfBreite = 0  ' Kopfspaltenbreite
        For i = 1 To DesZahl
            If KopfBreite < g.MeasureString(DesName(i), Font1).Width Then
                KopfBreite = g.MeasureString(DesName(i), Font1).Width
            End If
            For j = 1 To ZusZahl(i)
                If KopfBreite < g.MeasureString("     " + ZusName(i, j), Font1).Width Then
                    KopfBreite = g.MeasureString("     " + ZusName(i, j), Font1).Width
                End If
            Next
        Next

        ZellBreite = 0
        For j = 1 To DZaeh
            If ZellBreite < g.MeasureString(DesNameK1(j), Font1).Width / ZLen(j) Then
                ZellBreite = g.MeasureString(DesNameK1(j), Font1).Width / ZLen(j)
            End If
            For k = 1 To ZLen(j)
                If ZellBreite < g.MeasureString(ZusNameK1(j, k), Font1).Width - 0.2 Then
                    ZellBreite = g.MeasureString(ZusNameK1(j, k), Font1).Width - 0.2
                End If
            Next
        Next

        For k = 1 To DesZahl
            For l = 1 To ZusZahl(k)
                For i = 1 To DZaeh
                    For j = 1 To ZLen(i)

                        If NumberFlag = 0 Or NumberFlag = 2 Then
                            If ZellBreite < g.MeasureString(Trim(Str(CIM1(k, l, i, j))), Font1).Width Then
                                ZellBreite = g.MeasureString(Trim(Str(CIM1(k, l, i, j))), Font1).Width
                            End If
                        End If

                        If NumberFlag = 1 Then
                            If CIM1(k, l, i, j) > 0 Then
                                If ZellBreite < g.MeasureString(StrDup(Math.Abs(CIM1(k, l, i, j)), "+"), Font1).Width Then
                                    ZellBreite = g.MeasureString(StrDup(Math.Abs(CIM1(k, l, i, j)), "+"), Font1).Width
                                End If
                            Else
                                If ZellBreite < g.MeasureString(StrDup(Math.Abs(CIM1(k, l, i, j)), "-"), Font1).Width Then
                                    ZellBreite = g.MeasureString(StrDup(Math.Abs(CIM1(k, l, i, j)), "-"), Font1).Width
                                End If
                            End If
                        End If

                    Next
                Next
            Next
        Next

        ZellBreite = ZellBreite + 0.2

        ' Ausgabe der CIM-Tabelle: Ursprung bestimmen

        xStart = (x2 - x1) - KopfBreite
        ' xStart starts with the width left after the row header and loses schrh per state and per
        ' gap. yStart starts with the height below the title band and loses schrh+1 per name and
        ' state row. The remainders are then combined with x1 (divided by 3) and y1 (halved).
        yStart = (y2 - y1) - schrh - 52
        For i = 1 To DesZahl
            yStart = yStart - schrh - 1
            For j = 1 To ZLen(i)
                xStart = xStart - schrh
                yStart = yStart - schrh - 1
            Next
            If i < DZaeh Then xStart = xStart - schrh
        Next

        xStart = (x1 + xStart) / 3
        yStart = (y1 + yStart) / 2


        ' Druck der Überschrift

        g.DrawString("CI-Matrix " + CIMDateiName, Font1, Brushes.Black, xStart, yStart)

        ' Erzeugung neuer Font für eigentlichen Druck

        Font1.Dispose()
        Font1 = New Font("Arial", schr, FontStyle.Regular, GraphicsUnit.Point, 0)

        ' Druck der Kopfzeilen

        xPos = KopfBreite - ZellBreite + 13
        ' xPos starts one cell left of the first data column because each state adds ZellBreite
        ' before drawing; 13 units pad the row header. Both header rows start at 50, the second
        ' one line lower.
        yPos = 50

        For k = 1 To DZaeh
            ' The descriptor short name is centred over its whole block, which starts one cell
            ' right of xPos and is ZLen(k) cells wide.
            g.DrawString(DesNameK1(k), Font1, Brushes.Black, xStart + xPos + ZellBreite + (ZLen(k) * ZellBreite - g.MeasureString(DesNameK1(k), Font1).Width) / 2, yStart + yPos)
            For j = 1 To ZLen(k)
                xPos = xPos + ZellBreite
                g.DrawString(ZusNameK1(k, j), Font1, Brushes.Black, xStart + xPos + (ZellBreite - g.MeasureString(ZusNameK1(k, j), Font1).Width) / 2, yStart + yPos + schrh + 1)
            Next
            ' Blocks are separated by a gap of schrh, the same gap the value loop and grid lines
            ' use.
            If k < DZaeh Then
                xPos = xPos + schrh
            End If
        Next

        ' Druck der Kopfspalte

        xPos = 10
        ' Both this loop and the value loop add schrh+1 before drawing, so names, states and their
        ' values share the same baselines.
        yPos = 52 + schrh

        For k = 1 To DesZahl
            yPos = yPos + schrh + 1
            g.DrawString(DesName(k), Font1, Brushes.Black, xStart + xPos, yStart + yPos)
            For j = 1 To ZusZahl(k)
                yPos = yPos + schrh + 1
                g.DrawString("     " + ZusName(k, j), Font1, Brushes.Black, xStart + xPos, yStart + yPos)
            Next
        Next

        ' Ermittlung der Leersektoren

        ReDim Leersektor(DesZahl, DesZahl)
        ' Same visibility rule as in GenCI, but over printed blocks j and the shifted copy.
        For i = 1 To DesZahl
            For j = 1 To DZaeh
                CIMFlag2 = True
                For k = 1 To ZusZahl(i)
                    For l = 1 To ZLen(j)
                        If CIM1(i, k, j, l) Then CIMFlag2 = False
                    Next
                Next
                If OptLeersektor And CIMFlag2 Then
                    Leersektor(i, j) = False
                Else
                    Leersektor(i, j) = True
                End If
            Next
        Next

        ' Ausdruck der CIM-Werte

        xMax = 0
        yMax = 0
        yPos = 52 + schrh

        For i = 1 To DesZahl
            yPos = yPos + schrh + 1
            For j = 1 To ZusZahl(i)
                yPos = yPos + schrh + 1
                xPos = KopfBreite - ZellBreite + 13
                For k = 1 To DZaeh
                    For l = 1 To ZLen(k)
                        xPos = xPos + ZellBreite
                        ' xMax and yMax record the furthest cell reached, hidden sectors included;
                        ' they size both frames below.
                        If xPos > xMax Then xMax = xPos
                        If yPos > yMax Then yMax = yPos

                        ' Comparing with des(k) rather than k finds the row descriptor's own block
                        ' even after earlier blocks were removed.
                        If CIMFlag And ((i <> des(k)) Or (Diag = 1)) And Leersektor(i, k) Then

                            If NumberFlag = 0 Or NumberFlag = 2 Then
                                CtStr = Str(CIM1(i, j, k, l))
                            Else
                                CtStr = ""
                            End If

                            If NumberFlag = 1 And CIM1(i, j, k, l) > 0 Then CtStr = StrDup(Math.Abs(CIM1(i, j, k, l)), "+")
                            If NumberFlag = 1 And CIM1(i, j, k, l) < 0 Then CtStr = StrDup(Math.Abs(CIM1(i, j, k, l)), "-")

                            If NumberFlag = 0 Or NumberFlag = 2 Then

                                ' In classification mode with cmdAuf hidden, results print as
                                ' "[+]", "[-]" or nothing. Rows whose AFlag is false print "-".
                                ' With cmdAuf visible the plain number is printed.
                                If ProfilAnaType = 1 Then 'Classification_Mode

                                    If frmEdit.cmdAuf.Visible = False And CIM1(i, j, k, l) = 0 Then CtStr = ""
                                    If frmEdit.cmdAuf.Visible = False And CIM1(i, j, k, l) > 0 Then CtStr = "[+]"
                                    If frmEdit.cmdAuf.Visible = False And CIM1(i, j, k, l) < 0 Then CtStr = "[-]"
                                    If frmEdit.cmdAuf.Visible = False And AFlag(i, j) = False Then CtStr = "-"

                                Else

                                    CtStr = Str(CIM1(i, j, k, l))

                                End If

                            End If

                            'Zentrierung CI-Zahl in der Zelle:

                            g.DrawString(CtStr, Font1, Brushes.Black, xStart + xPos + (ZellBreite - g.MeasureString(CtStr, Font1).Width) / 2 - 0.4, yStart + yPos)

                        End If
                    Next
                    If k < DZaeh Then xPos = xPos + schrh
                Next
            Next
        Next


        'Rahmen...................................................................................................

        g.DrawRectangle(DesZH, xStart, yStart + 45, xMax + ZellBreite, yMax + schrh - 45)
        ' The inner rectangle encloses the value area, starting below the two header rows.
        g.DrawRectangle(DesZH, xStart + KopfBreite + 13, yStart + 52 + 2 * schrh, xMax + ZellBreite - KopfBreite - 13, yMax + schrh - 52 - 2 * schrh)

        ' Gitterlinien

        yPos = 53 + 3 * schrh
        ' The frames above use the default pen width; the grid lines that follow are thinner.
        DesZH.Width = 0.3

        For i = 1 To DesZahl
            ' Each row descriptor gets a line across the row-header column above its name row.
            g.DrawLine(DesZH, xStart, yStart + yPos - schrh - 1, xStart + KopfBreite + 13, yStart + yPos - schrh - 1)
            xPos = KopfBreite + 13
            For j = 1 To DZaeh
                ' Vertical edges of every printed block within the header band.
                g.DrawLine(DesZH, xStart + xPos, yStart + 45, xStart + xPos, yStart + 52 + 2 * schrh)
                g.DrawLine(DesZH, xStart + xPos + ZellBreite * ZLen(j), yStart + 45, xStart + xPos + ZellBreite * ZLen(j), yStart + 52 + 2 * schrh)
                ' Full cell grids appear only in shown sectors: ZusZahl(i)+1 horizontal and
                ' ZLen(j)+1 vertical lines.
                If ((i <> des(j)) Or (Diag = 1)) And Leersektor(i, j) Then
                    For k = 0 To ZusZahl(i)
                        g.DrawLine(DesZH, xStart + xPos, yStart + yPos + k * (schrh + 1), xStart + xPos + ZellBreite * ZLen(j), yStart + yPos + k * (schrh + 1))
                    Next
                    For l = 0 To ZLen(j)
                        g.DrawLine(DesZH, xStart + xPos + ZellBreite * l, yStart + yPos, xStart + xPos + ZellBreite * l, yStart + yPos + ZusZahl(i) * (schrh + 1))
                    Next
                End If
                xPos = xPos + ZellBreite * ZLen(j) + schrh
            Next
            ' Moves past the name row and all state rows of descriptor i.
            yPos = yPos + (schrh + 1) * (ZusZahl(i) + 1)
        Next

        Font1.Dispose()
        DesZH.Dispose()

    End Sub

    ''' <summary>
    ''' Adds the ensemble members entry by entry into CIM: members holding 1, 2 and -1 give 2. It
    ''' also merges their sector texts, then discards the ensemble. EnsZahl is 0 afterwards, so this
    ''' must run while an ensemble is loaded; run again, it writes zeros into CIM.
    ''' </summary>
    Sub CIEnsMit()

        ' Sized by the shared ZusZahlM, so no state index may exceed it.
        Dim CIM2(DesZahl, ZusZahlM, DesZahl, ZusZahlM) As Integer
        Dim h1, h2, h3, h4, h5 As Integer
        Dim trenn As String

        ' Summe in CIM2 berechnen

        For h1 = 1 To DesZahl
            For h2 = 1 To ZusZahl(h1)
                For h4 = 1 To DesZahl
                    For h5 = 1 To ZusZahl(h4)
                        CIM2(h1, h2, h4, h5) = 0
                    Next
                Next
            Next
        Next

        For h3 = 1 To EnsZahl
            For h1 = 1 To DesZahl
                For h2 = 1 To ZusZahl(h1)
                    For h4 = 1 To DesZahl
                        For h5 = 1 To ZusZahl(h4)
                            CIM2(h1, h2, h4, h5) = CIM2(h1, h2, h4, h5) + CIE(h3, h1, h2, h4, h5)
                        Next
                    Next
                Next
            Next
        Next

        'Alle Memo-Texte der Ensembleszenarien in einen gemeinsamen Text umschreiben
        'Zu jedem neuen Texteintrag wird der entsprechende Ensemblename eingefügt

        trenn = vbCrLf & vbCrLf

        ' Each non-empty member text is prefixed with that member's name and a colon and followed
        ' by a blank line pair. Members with empty text add nothing; a sector with no text stays
        ' empty.
        For h1 = 1 To DesZahl
            For h4 = 1 To DesZahl
                Texte(h1, h4) = ""
                For h3 = 1 To EnsZahl
                    If EnsText(h3, h1, h4) <> "" Then
                        Texte(h1, h4) = Texte(h1, h4) & EnsName(h3) & ":" & trenn & EnsText(h3, h1, h4) & trenn
                    End If
                Next 'h3
            Next 'h4
        Next 'h1

        ' Column 0 texts, row 0 included, are taken from the last member only, not merged.
        For h1 = 0 To DesZahl
            Texte(h1, 0) = EnsText(EnsZahl, h1, 0) 'Vorstellung, Profile & Autoren nicht mitteln.
        Next

        ' Ergebnis ins CIM übertragen

        For h1 = 1 To DesZahl
            For h2 = 1 To ZusZahl(h1)
                For h4 = 1 To DesZahl
                    For h5 = 1 To ZusZahl(h4)
                        CIM(h1, h2, h4, h5) = CIM2(h1, h2, h4, h5)
                    Next
                Next
            Next
        Next

        ' CIE is shrunk to a minimal array once members exist; the sum now lives only in CIM.
        CIMDateiName = X_Ensemble_Mittel
        CIMFlag = True ' damit CI-Matrix sichtbar wird
        If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
        EnsZahl = 0

        ' hier können auch einzelne Einträge aus Ensembleszenarien zusammengetragen werden.
        ' Man kann zunächst einen Ensemblenamen vergeben, der gar nicht im Ensemble vorkommt (EnsZahl = 0)
        ' und sich dann die fraglichen Einträge zusammenkopieren.

    End Sub

    ''' <summary>
    ''' Clears ZWahl for every descriptor, then fills frmZusbest.grdZus with one silver name row per
    ''' descriptor followed by one row per state. Column 1 is left for marks; ExecFilter reads "X"
    ''' there using the same row layout.
    ''' </summary>
    Sub ZustandsWahl()

        ' Erzeugt die Liste der Zustaende im Grid frmZusbest.grdZus

        Dim i, j, z As Integer

        For i = 1 To DesZahl
            ZWahl(i) = 0
        Next

        With frmZusbest.grdZus

            z = 0
            For i = 1 To DesZahl
                z = z + ZusZahl(i)
            Next

            ' Descriptors with 3 and 2 states give 7 rows.
            .RowCount = z + DesZahl
            .ColumnCount = 2
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter

            ' z starts at -1 so the first descriptor's name lands in row 0 and its states directly
            ' below.
            z = -1
            For i = 1 To DesZahl
                z = z + 1
                frmZusbest.grdZus(0, z).Value = DesName(i) & ":"
                frmZusbest.grdZus(0, z).Style.BackColor = Color.Silver
                frmZusbest.grdZus(1, z).Style.BackColor = Color.Silver
                For j = 1 To ZusZahl(i)
                    z = z + 1
                    frmZusbest.grdZus(0, z).Value = "   " & ZusName(i, j)
                    frmZusbest.grdZus(0, z).Style.BackColor = Color.LightGray
                Next
            Next

            .CurrentCell = frmZusbest.grdZus(0, 0)
            .CurrentCell.Selected = False

        End With

    End Sub

    ''' <summary>
    ''' Sizes the form and its bottom button row, then fills frmDzlEdit.grdDzl. Row i holds
    ''' descriptor i: column 0 its name, columns 1 to 9 its states coloured from ZusColor. Cells and
    ''' rows beyond the current counts are locked.
    ''' </summary>
    Sub GenDzlEdit()

        ' Erzeugt das Grid frmDzlEdit.grdDzl zur Bearbeitung der Deskriptorenliste

        Dim i, j, Rot, Gruen, Blau As Integer

        With frmDzlEdit

            ' The form is 80% of frmMain's size and centred horizontally. Buttons sit 100 units
            ' above the bottom, each 10 right of the previous, starting 390 left of centre.
            .Width = 0.8 * frmMain.Width
            .Height = 0.8 * frmMain.Height
            .Top = 20
            .Left = (frmMain.Width - .Width) / 2

            .cmdNeu.Top = .Height - 100
            .cmdUp.Top = .Height - 100
            .cmdDown.Top = .Height - 100
            .cmdCut.Top = .Height - 100
            .cmdLeft.Top = .Height - 100
            .cmdRight.Top = .Height - 100
            .cmdEnde.Top = .Height - 100
            .cmdNamen.Top = .Height - 100
            .grpColor.Top = .Height - 115

            .cmdCut.Left = .Width / 2 - 390
            .cmdNeu.Left = .cmdCut.Left + .cmdCut.Width + 10
            .cmdDown.Left = .cmdNeu.Left + .cmdNeu.Width + 10
            .cmdUp.Left = .cmdDown.Left + .cmdDown.Width + 10
            .cmdLeft.Left = .cmdUp.Left + .cmdUp.Width + 10
            .cmdRight.Left = .cmdLeft.Left + .cmdLeft.Width + 10
            .cmdNamen.Left = .cmdRight.Left + .cmdRight.Width + 10
            .cmdEnde.Left = .cmdNamen.Left + .cmdNamen.Width + 10
            .grpColor.Left = .cmdEnde.Left + .cmdEnde.Width + 10

        End With

        With frmDzlEdit.grdDzl

            .Font = New Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)
            ' Fixed size: row 0 for headers leaves room for 199 descriptors, and column 0 for
            ' names leaves 9 state columns.
            .RowCount = 200
            .ColumnCount = 10

            ' Leere Liste: zwei Deskriptoren mit je einem Zustand vorgeben

            If DesZahl = 0 Then
                DesZahl = 2
                ZusZahl(1) = 1
                ZusZahl(2) = 1
                ZusZahlM = 1
            End If

            ' Nicht belegte Zustandsfelder sperren

            For i = 1 To DesZahl
                ' Cells with a column number above the descriptor's state count are greyed and
                ' locked.
                For j = 0 To 9
                    If j > ZusZahl(i) Then
                        frmDzlEdit.grdDzl(j, i).Style.BackColor = Color.DarkGray
                        frmDzlEdit.grdDzl(j, i).ReadOnly = True
                    End If
                Next
            Next

            ' Rows past the last descriptor, up to 199, are locked.
            If DesZahl < 199 Then
                For i = DesZahl + 1 To 199
                    .Rows(i).ReadOnly = True
                    .Rows(i).DefaultCellStyle.BackColor = Color.DarkGray
                Next
            End If

            .Rows(0).DefaultCellStyle.BackColor = Color.Silver
            .Columns(0).DefaultCellStyle.BackColor = Color.LightGray
            .Rows(0).ReadOnly = True
            .Rows(0).Frozen = True
            .Columns(0).Frozen = True

            .Top = 30
            .Left = 20
            .Width = frmDzlEdit.Width - 45
            .Height = frmDzlEdit.Height - 145

            ' Kopfzeile

            frmDzlEdit.grdDzl(0, 0).Value = X_DzlEdit_DesFeld
            For i = 1 To .ColumnCount - 1
                frmDzlEdit.grdDzl(i, 0).Value = X_DzlEdit_msg3 & Str(i) & " ]"
            Next

            ' Deskriptoren, Zustaende und Zustandsfarben

            If DesZahl > 0 Then
                For i = 1 To DesZahl
                    frmDzlEdit.grdDzl(0, i).Value = DesName(i)
                    For j = 1 To ZusZahl(i)
                        frmDzlEdit.grdDzl(j, i).Value = ZusName(i, j)
                        ' ZusColor holds six hex digits, RRGGBB, and each pair is read in base 16.
                        ' "FF8000" gives 255, 128, 0; the "FFFFFF" set by ResetScW gives white.
                        Rot = Convert.ToInt16(Mid(ZusColor(i, j), 1, 2), 16)
                        Gruen = Convert.ToInt16(Mid(ZusColor(i, j), 3, 2), 16)
                        Blau = Convert.ToInt16(Mid(ZusColor(i, j), 5, 2), 16)
                        frmDzlEdit.grdDzl(j, i).Style.BackColor = Color.FromArgb(Rot, Gruen, Blau)
                    Next
                Next
            End If

            .CurrentCell = frmDzlEdit.grdDzl(0, 0)
            .CurrentCell.Selected = False

        End With

        ' GrdFlag is cleared once the grid is fully built.
        GrdFlag = False

    End Sub

    ''' <summary>
    ''' When the shared ZusZahlM exceeds 5 only the X_Zufall message appears. Otherwise each
    ''' selected descriptor type fills segments with values from -3 to 3 that sum to zero per row
    ''' segment. Diagonal sectors are cleared when Diag = 0, and CIMFlag and CimMod are set.
    ''' </summary>
    Sub Zufallsmatrix()

        ' Belegt die CI-Matrix mit zufaelligen CI-Zahlen zwischen -3 und +3,
        ' deren Summe je Zeilenabschnitt null ergibt

        If ZusZahlM > 5 Then
            MsgBox(X_Zufall)
        Else
            Randomize()
            Dim i, j, k, c1, c2, c3, c4, c5, nZus, Wahl, Anzahl, Zaehler As Integer

            ' For each column descriptor with 2 to 5 states, every tuple from -3 to 3 is
            ' enumerated whose last value (minus the sum of the others) also lies in -3..3, and
            ' the Wahl-th one is kept. Anzahl equals the count of such tuples (7, 37, 231, 1451),
            ' so each is equally likely. Segments of 1 state or more than 5 states are not
            ' written.
            If OptDesTyp1 Then
                For i = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        For k = 1 To DesZahl
                            nZus = ZusZahl(k)

                            If nZus = 2 Then
                                Anzahl = 7
                                ' Rnd returns values from 0 up to but excluding 1, so Wahl runs
                                ' from 1 to Anzahl.
                                Wahl = Int(Anzahl * Rnd() + 1)
                                Zaehler = 0
                                For c1 = -3 To 3
                                    c2 = -c1
                                    If c2 > -4 And c2 < 4 Then
                                        Zaehler = Zaehler + 1
                                        If Zaehler = Wahl Then
                                            CIM(i, j, k, 1) = c1
                                            CIM(i, j, k, 2) = c2
                                        End If
                                    End If
                                Next
                            End If

                            If nZus = 3 Then
                                ' 49 pairs minus the 12 whose sum is beyond ±3 (sums 4, 5, 6 occur
                                ' 3, 2, 1 times, and the same on the negative side).
                                Anzahl = 37
                                Wahl = Int(Anzahl * Rnd() + 1)
                                Zaehler = 0
                                For c1 = -3 To 3
                                    For c2 = -3 To 3
                                        c3 = -c1 - c2
                                        If c3 > -4 And c3 < 4 Then
                                            Zaehler = Zaehler + 1
                                            If Zaehler = Wahl Then
                                                CIM(i, j, k, 1) = c1
                                                CIM(i, j, k, 2) = c2
                                                CIM(i, j, k, 3) = c3
                                            End If
                                        End If
                                    Next
                                Next
                            End If

                            If nZus = 4 Then
                                Anzahl = 231
                                Wahl = Int(Anzahl * Rnd() + 1)
                                Zaehler = 0
                                For c1 = -3 To 3
                                    For c2 = -3 To 3
                                        For c3 = -3 To 3
                                            c4 = -c1 - c2 - c3
                                            If c4 > -4 And c4 < 4 Then
                                                Zaehler = Zaehler + 1
                                                If Zaehler = Wahl Then
                                                    CIM(i, j, k, 1) = c1
                                                    CIM(i, j, k, 2) = c2
                                                    CIM(i, j, k, 3) = c3
                                                    CIM(i, j, k, 4) = c4
                                                End If
                                            End If
                                        Next
                                    Next
                                Next
                            End If

                            If nZus = 5 Then
                                Anzahl = 1451
                                Wahl = Int(Anzahl * Rnd() + 1)
                                Zaehler = 0
                                For c1 = -3 To 3
                                    For c2 = -3 To 3
                                        For c3 = -3 To 3
                                            For c4 = -3 To 3
                                                c5 = -c1 - c2 - c3 - c4
                                                If c5 > -4 And c5 < 4 Then
                                                    Zaehler = Zaehler + 1
                                                    If Zaehler = Wahl Then
                                                        CIM(i, j, k, 1) = c1
                                                        CIM(i, j, k, 2) = c2
                                                        CIM(i, j, k, 3) = c3
                                                        CIM(i, j, k, 4) = c4
                                                        CIM(i, j, k, 5) = c5
                                                    End If
                                                End If
                                            Next
                                        Next
                                    Next
                                Next
                            End If

                        Next
                    Next
                Next
            End If

            ' Type 2: the first row state's segment stays zero and the second gets c1 and -c1.
            If OptDesTyp2 Then
                For i = 1 To DesZahl
                    For k = 1 To DesZahl
                        Anzahl = 7
                        Wahl = Int(Anzahl * Rnd() + 1)
                        Zaehler = 0
                        For c1 = -3 To 3
                            c2 = -c1
                            If c2 > -4 And c2 < 4 Then
                                Zaehler = Zaehler + 1
                                If Zaehler = Wahl Then
                                    CIM(i, 1, k, 1) = 0
                                    CIM(i, 1, k, 2) = 0
                                    CIM(i, 2, k, 1) = c1
                                    CIM(i, 2, k, 2) = c2
                                End If
                            End If
                        Next
                    Next
                Next
            End If

            ' Type 3: the second row state's segment is the negative of the first.
            If OptDesTyp3 Then
                For i = 1 To DesZahl
                    For k = 1 To DesZahl
                        Anzahl = 7
                        Wahl = Int(Anzahl * Rnd() + 1)
                        Zaehler = 0
                        For c1 = -3 To 3
                            c2 = -c1
                            If c2 > -4 And c2 < 4 Then
                                Zaehler = Zaehler + 1
                                If Zaehler = Wahl Then
                                    CIM(i, 1, k, 1) = c1
                                    CIM(i, 1, k, 2) = c2
                                    CIM(i, 2, k, 1) = -c1
                                    CIM(i, 2, k, 2) = -c2
                                End If
                            End If
                        Next
                    Next
                Next
            End If

            ' Type 4: only the four corners of the 3×3 segment are set. The middle row and middle
            ' column are zero, and the third row negates the first.
            If OptDesTyp4 Then
                For i = 1 To DesZahl
                    For k = 1 To DesZahl
                        Anzahl = 7
                        Wahl = Int(Anzahl * Rnd() + 1)
                        Zaehler = 0
                        For c1 = -3 To 3
                            c2 = -c1
                            If c2 > -4 And c2 < 4 Then
                                Zaehler = Zaehler + 1
                                If Zaehler = Wahl Then
                                    CIM(i, 1, k, 1) = c1
                                    CIM(i, 1, k, 2) = 0
                                    CIM(i, 1, k, 3) = c2
                                    CIM(i, 2, k, 1) = 0
                                    CIM(i, 2, k, 2) = 0
                                    CIM(i, 2, k, 3) = 0
                                    CIM(i, 3, k, 1) = -c1
                                    CIM(i, 3, k, 2) = 0
                                    CIM(i, 3, k, 3) = -c2
                                End If
                            End If
                        Next
                    Next
                Next
            End If

            ' Diagonalsektoren leeren

            If Diag = 0 Then
                ' Runs after all types, so random values in self-sectors are overwritten with
                ' zeros.
                For i = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        For k = 1 To ZusZahl(i)
                            CIM(i, j, i, k) = 0
                        Next
                    Next
                Next
            End If

            CIMFlag = True
            CimMod = True
        End If

    End Sub

    ''' <summary>
    ''' For each entry, computes the sample standard deviation over the ensemble members, rounds it
    ''' to the nearest integer and writes it into CIM. Members 1 and 3: mean 2, mean of squares 5,
    ''' 2·(5-4) = 2, root ≈ 1.41, stored as 1. With EnsZahl of 0 or 1 the entry is 0.
    ''' </summary>
    Sub CIEnsDis_StdDev()

        Dim h1, h2, h3, h4, h5 As Integer
        Dim temp, temp2 As Single

        ' Berechnung der Standardabweichung

        For h1 = 1 To DesZahl
            For h2 = 1 To ZusZahl(h1)
                For h4 = 1 To DesZahl
                    For h5 = 1 To ZusZahl(h4)
                        temp = 0
                        temp2 = 0
                        For h3 = 1 To EnsZahl
                            temp = temp + CIE(h3, h1, h2, h4, h5)
                            temp2 = temp2 + CIE(h3, h1, h2, h4, h5) * CIE(h3, h1, h2, h4, h5)

                        Next
                        ' Floating division, so EnsZahl = 0 does not throw; that case takes the
                        ' Else branch below.
                        temp = temp / EnsZahl
                        If EnsZahl > 1 Then
                            ' n/(n-1) turns the population variance into the sample variance. Abs
                            ' keeps rounding noise from making the value under the root negative
                            ' when all members agree.
                            temp2 = Math.Sqrt(EnsZahl / (EnsZahl - 1) * Math.Abs(temp2 / EnsZahl - temp * temp))
                            CIM(h1, h2, h4, h5) = Int(temp2 + 0.5)
                        Else
                            CIM(h1, h2, h4, h5) = 0
                        End If
                    Next
                Next
            Next
        Next

        CIMDateiName = X_Ensemble_Dissens & " - " & frmMain.mnuEnsDisStdDev.Text

        CIMFlag = True ' damit CI-Matrix sichtbar wird

    End Sub

    ''' <summary>
    ''' For each entry, counts members with positive and with negative values and stores the smaller
    ''' count, or 0 when either sign is missing; zeros are ignored. Three positive, one negative and
    ''' two zero values give 1.
    ''' </summary>
    Sub CIEnsDis_Signs()

        Dim h1, h2, h3, h4, h5 As Integer
        Dim temp, Spos, Sneg As Integer

        ' ermittlung des kleineren der beiden Anzahlen + und - im Betrag

        For h1 = 1 To DesZahl
            For h2 = 1 To ZusZahl(h1)
                For h4 = 1 To DesZahl
                    For h5 = 1 To ZusZahl(h4)
                        Spos = 0
                        Sneg = 0
                        For h3 = 1 To EnsZahl
                            If CIE(h3, h1, h2, h4, h5) > 0 Then
                                Spos = Spos + 1
                            End If
                            If CIE(h3, h1, h2, h4, h5) < 0 Then
                                Sneg = Sneg + 1
                            End If
                        Next
                        temp = 0
                        ' With equal counts both checks hold and give the same number.
                        If Spos > 0 And Sneg > 0 Then
                            If Spos <= Sneg Then
                                temp = Spos
                            End If
                        End If
                        If Spos > 0 And Sneg > 0 Then
                            If Sneg <= Spos Then
                                temp = Sneg
                            End If
                        End If
                        CIM(h1, h2, h4, h5) = temp

                    Next
                Next
            Next
        Next

        CIMDateiName = X_Ensemble_Dissens & " - " & frmMain.mnuEnsDisSigns.Text

        CIMFlag = True ' damit CI-Matrix sichtbar wird

    End Sub

    ''' <summary>
    ''' Looks for any row segment (one row state against one column descriptor) whose sum is
    ''' non-zero. If none exists, only a message is shown; otherwise JaNein is set to 2 and
    ''' frmJaNein is shown.
    ''' </summary>
    Sub Standard1()

        ' 1. Standardisierung: Entfernung von Zeilenkonstanten

        ' Testen, ob Entfernung von Zeilenkonstanten überhaupt nötig ist

        Dim First As Boolean
        Dim zsum, i, j, k, l As Integer

        First = True

        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    zsum = 0
                    For l = 1 To ZusZahl(k)
                        zsum = zsum + CIM(i, j, k, l)
                    Next
                    ' A non-zero Integer counts as True here.
                    If zsum Then First = False
                Next
            Next
        Next

        If First Then
            MsgBox(X_Standard_msg1)

            Exit Sub

        Else
            JaNein = 2
            frmJaNein.Show()
        End If

    End Sub

    ''' <summary>
    ''' Multiplies the whole matrix by a factor chosen so that row segment sums divide by the
    ''' segment's state count. It then subtracts each segment's integer mean, leaving every segment
    ''' summing to zero or close to it. It marks the matrix as modified and redisplays it through
    ''' CIZeigen.
    ''' </summary>
    Sub Standard2()

        ' 2. Standardisierung: Entfernung von Spaltenkonstanten

        Dim h(9) As Boolean
        Dim AllesNull As Boolean
        Dim i, j, k, l, sum, faktor As Integer

        ' h(n) marks state counts n that have at least one segment whose sum n does not divide.
        For i = 2 To 9
            h(i) = False
        Next

        ' Checks the segments that fall under column descriptor i, across every row state.
        For i = 1 To DesZahl
            AllesNull = False
            For j = 1 To DesZahl
                For k = 1 To ZusZahl(j)
                    sum = 0
                    For l = 1 To ZusZahl(i)
                        sum = sum + CIM(j, k, i, l)
                    Next
                    If sum Mod ZusZahl(i) <> 0 Then AllesNull = True
                Next
            Next
            If AllesNull Then h(ZusZahl(i)) = True
        Next

        ' Drops counts already covered by a larger marked one: 9 covers 3, 8 covers 4 and 2, 6
        ' covers 3 and 2, 4 covers 2. The factor is the product of what remains: marks at 2 and 3
        ' give 6, marks at 2 and 4 give 4.
        If h(9) Then h(3) = False
        If h(8) Then h(4) = False : h(2) = False
        If h(6) Then h(3) = False : h(2) = False
        If h(4) Then h(2) = False

        faktor = 1
        For i = 2 To 9
            If h(i) Then faktor = i * faktor
        Next


        ' Normierung des CIM durch Multiplikation mit LCM der Spaltensumme

        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)
                        CIM(i, j, k, l) = faktor * CIM(i, j, k, l)
                    Next
                Next
            Next
        Next

        ' Entfernung der Spaltenkonstanten

        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    sum = 0
                    For l = 1 To ZusZahl(k)
                        sum = sum + CIM(i, j, k, l)
                    Next
                    sum = sum \ ZusZahl(k)
                    For l = 1 To ZusZahl(k)
                        CIM(i, j, k, l) = CIM(i, j, k, l) - sum ' Ohne vorheriges Aufrunden !!!
                    Next
                Next
            Next
        Next

        CimMod = True
        ModSave = True

        ' Rebuilds the grid from the changed CIM.
        CIZeigen()

    End Sub

    ''' <summary>
    ''' Shows CIM in the matrix editor with its buttons; after the standardisation and after a
    ''' matrix is loaded.
    ''' </summary>
    Sub CIZeigen()

        ' Multi-state descriptors get the full state grid in data mode; the binary types get one
        ' cell per descriptor pair.
        If OptDesTyp1 Then
            GenCI(True)
        Else
            GenCI_Bin()
        End If

        ' Anzeigen des transformierten Grid

        ScenarioWizard4.frmEdit.Show()

        ' With cmdAuf visible, CIMDruck prints CIM rather than ErgDat.
        frmEdit.cmdAuf.Visible = True
        frmEdit.cmdAb.Visible = True
        frmEdit.cmdEnde.Visible = True
        frmEdit.cmdDruck.Visible = True

        CimOpen = True

    End Sub

    ''' <summary>
    ''' Hides the grid while it works and clears every selection. It then selects each row segment
    ''' whose shown values do not sum to zero, reading the cell text with Val. sp and ze step
    ''' exactly like the row and column counters in GenCI, so the grid must have been built by
    ''' GenCI.
    ''' </summary>
    Sub Standard3()

        Dim i, j, k, l, sum, sp, ze As Integer

        With frmEdit.grdEdit
            ' Nach dem Standardisieren werden die Spaltenabweichungen von null markiert
            .Visible = False
            For i = 0 To .RowCount - 1
                For j = 0 To .ColumnCount - 1
                    .Item(j, i).Selected = False
                Next
            Next
            sp = 1
            For i = 1 To DesZahl

                sp = sp + 1

                For j = 1 To ZusZahl(i)
                    sp = sp + 1
                    ze = -1
                    For k = 1 To DesZahl
                        ze = ze + 1
                        sum = 0
                        For l = 1 To ZusZahl(k)
                            ze = ze + 1
                            sum = sum + Val(.Item(ze, sp).Value)
                        Next
                        If sum Then
                            For l = 1 To ZusZahl(k)
                                ' After the inner loop ze is the segment's last column, so
                                ' ze+l-ZusZahl(k) runs from its first column to its last.
                                .Item(ze + l - ZusZahl(k), sp).Selected = True
                            Next
                        End If
                    Next
                Next
            Next
            .Visible = True
        End With
    End Sub

    ''' <summary>
    ''' Swaps each sector (a, b) with the transpose of sector (b, a), so CIM(1,1,2,3) = 2 becomes
    ''' CIM(2,3,1,1) = 2. Without an ensemble this is applied to CIM and, when EssayFlag is set, to
    ''' Texte. With an ensemble it is applied to every member in CIE and to EnsText, and CIM is not
    ''' touched.
    ''' </summary>
    Sub Transponieren()

        Dim h1, h2, h3, h4, h5 As Integer
        Dim C1(9, 9), C2(9, 9) As Integer
        Dim h6 As String

        If EnsZahl = 0 Then

            ' h2 starts at h1 so each pair of descriptors is handled once. Both sectors are read
            ' into C1 and C2 before either is written, which also lets a self-sector (h1 = h2) be
            ' transposed in place. The buffers hold at most 9 states per side.
            For h1 = 1 To DesZahl
                For h2 = h1 To DesZahl
                    For h4 = 1 To ZusZahl(h1)
                        For h5 = 1 To ZusZahl(h2)
                            C1(h4, h5) = CIM(h1, h4, h2, h5)
                            C2(h5, h4) = CIM(h2, h5, h1, h4)

                        Next
                    Next
                    For h4 = 1 To ZusZahl(h1)
                        For h5 = 1 To ZusZahl(h2)
                            CIM(h1, h4, h2, h5) = C2(h5, h4)
                            CIM(h2, h5, h1, h4) = C1(h4, h5)
                        Next
                    Next

                Next
            Next

            ' Transponieren des Texte-Arrays (nicht für Ensembleszenarios)

            If EssayFlag Then
                ' Only texts off the diagonal are swapped; each pair once.
                For h1 = 1 To DesZahl - 1
                    For h2 = h1 + 1 To DesZahl
                        h6 = Texte(h1, h2)
                        Texte(h1, h2) = Texte(h2, h1)
                        Texte(h2, h1) = h6
                    Next
                Next
            End If

        End If

        If EnsZahl > 0 Then

            ' Same swap as above, repeated for every ensemble member.
            For h3 = 1 To EnsZahl
                For h1 = 1 To DesZahl
                    For h2 = h1 To DesZahl
                        For h4 = 1 To ZusZahl(h1)
                            For h5 = 1 To ZusZahl(h2)
                                C1(h4, h5) = CIE(h3, h1, h4, h2, h5)
                                C2(h5, h4) = CIE(h3, h2, h5, h1, h4)

                            Next
                        Next
                        For h4 = 1 To ZusZahl(h1)
                            For h5 = 1 To ZusZahl(h2)
                                CIE(h3, h1, h4, h2, h5) = C2(h5, h4)
                                CIE(h3, h2, h5, h1, h4) = C1(h4, h5)
                            Next
                        Next

                    Next
                Next
            Next

            ' Transponieren des EnsText-Arrays

            For h1 = 1 To DesZahl - 1
                For h2 = h1 + 1 To DesZahl
                    For h3 = 1 To EnsZahl
                        h6 = EnsText(h3, h1, h2)
                        EnsText(h3, h1, h2) = EnsText(h3, h2, h1)
                        EnsText(h3, h2, h1) = h6
                    Next
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds a square grid with one row and one column per descriptor. Each cell shows one
    ''' representative entry: state 2 against state 2 for types 2 and 3, state 3 against state 3 for
    ''' type 4. Sector visibility, empty-column hiding and the corner label follow the same rules as
    ''' GenCI.
    ''' </summary>
    Sub GenCI_Bin()

        ' Generiert Grid frmEdit.grdEdit fuer CIM mit binaeren Deskriptoren, linke obere Ecke (DesName)

        Dim i, j, k, l, CIWert1 As Integer
        Dim LeerFlag As Boolean
        Dim CtStr As String
        Dim Leersektor(,) As Boolean

        With frmEdit.grdEdit

            ' neue Fontgroesse im Arbeitsblatt setzen:

            .Font = New Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)

            ' Light grid lines separate the cells.
            .GridColor = Color.LightGray

            ' Einstellungen für das Grid

            .RowCount = DesZahl + 1  ' ergibt 1 zeile oben für die Namen
            .ColumnCount = DesZahl + 1   ' ergibt 1 spalte links für die Namen

            .Rows(0).ReadOnly = True
            .Columns(0).ReadOnly = True
            .Rows(0).DefaultCellStyle.BackColor = Color.Silver
            .Columns(0).DefaultCellStyle.BackColor = Color.Silver

            ' Zeilen weiss, Namensspalte grau
            For i = 1 To DesZahl
                ' A row's default style beats the column default, so the name cell is re-greyed
                ' after the row is whitened.
                .Rows(i).DefaultCellStyle.BackColor = Color.White
                frmEdit.grdEdit(0, i).Style.BackColor = Color.Silver
            Next i

            ' Diagonale sperren
            If Diag = 0 Then
                ' Self-cells are locked but keep the row colour.
                For i = 1 To DesZahl
                    frmEdit.grdEdit(i, i).ReadOnly = True
                Next i
            End If

            ' Ausrichtung der Zellinhalte
            For j = 1 To .ColumnCount - 1
                .Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            Next

            ' DesNamen in Kopfspalten und Kopfzeilen
            For i = 1 To DesZahl
                frmEdit.grdEdit(0, i).Value = DesName(i)
                frmEdit.grdEdit(i, 0).Value = DesNameK(i)
            Next

            ' Ermittlung der Leersektoren
            ReDim Leersektor(DesZahl, DesZahl)
            ' Same rule as in GenCI: True means the sector is shown.
            For i = 1 To DesZahl
                For j = 1 To DesZahl
                    Leersektor(i, j) = True
                    For k = 1 To ZusZahl(i)
                        For l = 1 To ZusZahl(j)
                            If CIM(i, k, j, l) Then Leersektor(i, j) = False
                        Next
                    Next
                    If OptLeersektor And Leersektor(i, j) Then
                        Leersektor(i, j) = False
                    Else
                        Leersektor(i, j) = True
                    End If
                Next
            Next


            ' Einbringen der CI-Zahlen
            If CIMFlag Then
                For i = 1 To DesZahl
                    For j = 1 To DesZahl
                        ' Row i, column j; the indexer below takes the column first.
                        If ((i <> j) Or (Diag = 1)) And Leersektor(i, j) Then
                            If OptDesTyp2 Or OptDesTyp3 Then
                                CIWert1 = CIM(i, 2, j, 2)
                            End If
                            If OptDesTyp4 Then
                                CIWert1 = CIM(i, 3, j, 3)
                            End If
                            If NumberFlag = 0 Or NumberFlag = 2 Then
                                CtStr = Str(CIWert1)
                            Else
                                CtStr = ""
                            End If
                            If NumberFlag = 1 And CIWert1 > 0 Then
                                frmEdit.grdEdit(j, i).Style.ForeColor = Color.Green
                                CtStr = StrDup(Math.Abs(CIWert1), "+")
                            End If
                            If NumberFlag = 1 And CIWert1 < 0 Then
                                frmEdit.grdEdit(j, i).Style.ForeColor = Color.Red
                                CtStr = StrDup(Math.Abs(CIWert1), "-")
                            End If
                            frmEdit.grdEdit(j, i).Value = CtStr
                        End If
                    Next j
                Next i
            End If

            ' Kopfzeile und Kopfspalte einfrieren

            .Columns(0).Frozen = True
            .Rows(0).Frozen = True

            ' Cursor positionieren "ganz oben links"
            frmEdit.grdEdit.CurrentCell = frmEdit.grdEdit(0, 0)
            ' Hervorheben der aktuellen Zelle deaktivieren
            .CurrentCell.Selected = False

            ' Leerspalten ausblenden
            If OptLeerspalte Then
                ' Column i is hidden when its representative entry is zero in every row.
                For i = 1 To DesZahl
                    LeerFlag = True
                    For j = 1 To DesZahl
                        If OptDesTyp2 Or OptDesTyp3 Then
                            CIWert1 = CIM(j, 2, i, 2)
                        End If
                        If OptDesTyp4 Then
                            CIWert1 = CIM(j, 3, i, 3)
                        End If
                        If CIWert1 Then
                            LeerFlag = False
                        End If
                    Next
                    If LeerFlag Then

                        .Columns(i).Visible = False

                    End If
                Next
            End If

            ' Anzeige des CIM-Dateinamens links oben

            CtStr = CIMDateiName

            ' Breite erste Spalten-Grid = Laenge des laengsten Namens aber mindestens 6 Zeichen

            k = 0
            ' k is the longest descriptor name, at least 6; the corner label is cut to its first
            ' k-5 characters plus "..." when longer than k-2.
            For j = 1 To DesZahl
                If Len(DesName(j)) > k Then
                    k = Len(DesName(j))
                End If
            Next
            If k < 6 Then k = 6
            If Len(CtStr) > k - 2 Then CtStr = Mid(CtStr, 1, k - 5) & "..."
            frmEdit.grdEdit(0, 0).Style.BackColor = Color.Navy
            frmEdit.grdEdit(0, 0).Style.ForeColor = Color.White
            frmEdit.grdEdit(0, 0).Value = CtStr

        End With

    End Sub

    ''' <summary>
    ''' Prints the binary grid of GenCI_Bin inside (x1, y1)-(x2, y2) of g. It removes empty column
    ''' descriptors from a local copy as CIMDruck does, then prints one representative value per
    ''' descriptor pair. Unlike CIMDruck it always prints CIM, and it draws frames but no inner grid
    ''' lines.
    ''' </summary>
    Sub CIMDruck_bin(ByVal g As Graphics, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)

        Dim DesZH As New Pen(Color.Black)
        Dim i, j, k, l, m, n As Integer
        Dim DZaeh As Integer
        Dim CtStr As String = ""
        Dim KopfBreite, ZellBreite As Single
        Dim schr, schrh, schrb As Single
        Dim xPos, yPos, xMax, yMax, xStart, yStart As Single
        Dim Font1 As Font
        Dim LeerFlag As Boolean
        Dim ZLen(DesZahl) As Integer
        Dim DesName1(DesZahl), DesNameK1(DesZahl), ZusName1(DesZahl, 9), ZusNameK1(DesZahl, 9) As String
        Dim CIM1(DesZahl, 9, DesZahl, 9) As Integer
        ' des(m) is the original index of the descriptor printed in column m.
        Dim des(DesZahl) As Integer

        ' Vorbereitungen für Ausdruck
        DZaeh = DesZahl

        For i = 1 To DesZahl
            ZLen(i) = ZusZahl(i)
        Next

        For i = 1 To DesZahl
            DesName1(i) = DesName(i)
            DesNameK1(i) = DesNameK(i)
            For j = 1 To ZusZahl(i)
                ZusName1(i, j) = ZusName(i, j)
                ZusNameK1(i, j) = ZusNameK(i, j)
            Next
        Next

        For j = 1 To DesZahl
            des(j) = j
        Next

        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)
                        CIM1(i, j, k, l) = CIM(i, j, k, l)
                    Next
                Next
            Next
        Next

        ' Leerspalten streichen und ausblenden
        If OptLeerspalte Then
            ' Tested from last to first, so removing a column only shifts columns already tested.
            For i = 1 To DesZahl
                k = DesZahl + 1 - i
                LeerFlag = True
                For j = 1 To ZusZahl(k)
                    For l = 1 To DesZahl
                        For m = 1 To ZusZahl(l)
                            If CIM1(l, m, k, j) Then LeerFlag = False
                        Next
                    Next
                Next
                If LeerFlag Then
                    If k < DZaeh Then
                        For n = k To DZaeh - 1
                            For j = 1 To ZLen(n + 1)
                                For l = 1 To DesZahl
                                    For m = 1 To ZusZahl(l)
                                        CIM1(l, m, n, j) = CIM1(l, m, n + 1, j)
                                    Next
                                Next
                            Next
                            DesName1(n) = DesName1(n + 1)
                            DesNameK1(n) = DesNameK1(n + 1)
                            ZLen(n) = ZLen(n + 1)
                            For j = 1 To ZLen(n)
                                ZusName1(n, j) = ZusName1(n + 1, j)
                                ZusNameK1(n, j) = ZusNameK1(n + 1, j)
                            Next
                        Next
                    End If
                    For j = k To DZaeh - 1
                        des(j) = des(j + 1)
                    Next
                    DZaeh = DZaeh - 1
                End If
            Next
        End If

        ' Berechnung der benötigten Schriftgrösse

        Font1 = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point, 0)

        ' schrh is the tallest name at 10 pt. The height-based size then fits DesZahl+1 lines into
        ' y2-y1: height 600, schrh 15, 9 descriptors gives 10·600/15/10 = 40 pt.
        schrh = 0
        ' Ermittlung Schrifthöhe = Kopfspaltenhöhe.
        For i = 1 To DesZahl
            If schrh < g.MeasureString(DesName(i), Font1).Height Then
                schrh = g.MeasureString(DesName(i), Font1).Height
            End If
        Next

        ' Schriftgroesse aus der verfuegbaren Hoehe
        schr = 10 * (y2 - y1) / schrh / (DesZahl + 1)

        KopfBreite = 0
        For i = 1 To DesZahl
            If KopfBreite < g.MeasureString(DesName(i), Font1).Width Then
                KopfBreite = g.MeasureString(DesName(i), Font1).Width
            End If
        Next
        ' 0.5 units of padding for the row header.
        KopfBreite = KopfBreite + 0.5

        ZellBreite = 0
        For j = 1 To DZaeh
            If ZellBreite < g.MeasureString(DesNameK1(j), Font1).Width Then
                ZellBreite = g.MeasureString(DesNameK1(j), Font1).Width
            End If
        Next

        ' Measures every representative value in the active NumberFlag style to find the cell
        ' width.
        For i = 1 To DesZahl
            For j = 1 To DZaeh
                If OptDesTyp2 Or OptDesTyp3 Then
                    If NumberFlag = 0 Or NumberFlag = 2 Then CtStr = Trim(Str(CIM1(i, 2, j, 2)))
                    If NumberFlag = 1 Then
                        If CIM1(i, 2, j, 2) > 0 Then
                            CtStr = StrDup(Math.Abs(CIM1(i, 2, j, 2)), "+")
                        Else : CtStr = StrDup(Math.Abs(CIM1(i, 2, j, 2)), "-")
                        End If
                    End If
                End If
                If OptDesTyp4 Then
                    If NumberFlag = 0 Or NumberFlag = 2 Then CtStr = Trim(Str(CIM1(i, 3, j, 3)))
                    If NumberFlag = 1 Then
                        If CIM1(i, 3, j, 3) > 0 Then
                            CtStr = StrDup(Math.Abs(CIM1(i, 3, j, 3)), "+")
                        Else : CtStr = StrDup(Math.Abs(CIM1(i, 3, j, 3)), "-")
                        End If
                    End If
                End If
                If ZellBreite < g.MeasureString(CtStr, Font1).Width Then
                    ZellBreite = g.MeasureString(CtStr, Font1).Width
                End If
            Next
        Next
        ZellBreite = ZellBreite + 0.5

        ' Width-based size: row header plus DZaeh cells must fit into x2-x1. The smaller of the
        ' two sizes wins, capped at 12.
        schrb = 10 * (x2 - x1) / (KopfBreite + DZaeh * ZellBreite)

        If schrb < schr Then
            schr = schrb ' Umdimensionierung, wenn Breite der vorhandenen Schrift überschritten würde
        End If

        If schr > 12 Then
            schr = 12
        End If

        ' Neuberechnung der Masse mit der endgueltigen Schrift

        Font1.Dispose()
        ' Every dimension is measured again at the final bold size.
        Font1 = New Font("Arial", schr, FontStyle.Bold, GraphicsUnit.Point, 0)
        schrh = 0
        For i = 1 To DesZahl
            If schrh < g.MeasureString(DesName(i), Font1).Height Then
                schrh = g.MeasureString(DesName(i), Font1).Height
            End If
        Next
        KopfBreite = 0
        For i = 1 To DesZahl
            If KopfBreite < g.MeasureString(DesName(i), Font1).Width Then
                KopfBreite = g.MeasureString(DesName(i), Font1).Width
            End If
        Next
        KopfBreite = KopfBreite + 0.5

        ZellBreite = 0
        For j = 1 To DZaeh
            If ZellBreite < g.MeasureString(DesNameK1(j), Font1).Width Then
                ZellBreite = g.MeasureString(DesNameK1(j), Font1).Width
            End If
        Next

        For i = 1 To DesZahl
            For j = 1 To DZaeh
                If OptDesTyp2 Or OptDesTyp3 Then
                    If NumberFlag = 0 Or NumberFlag = 2 Then CtStr = Trim(Str(CIM1(i, 2, j, 2)))
                    If NumberFlag = 1 Then
                        If CIM1(i, 2, j, 2) > 0 Then
                            CtStr = StrDup(Math.Abs(CIM1(i, 2, j, 2)), "+")
                        Else : CtStr = StrDup(Math.Abs(CIM1(i, 2, j, 2)), "-")
                        End If
                    End If
                End If
                If OptDesTyp4 Then
                    If NumberFlag = 0 Or NumberFlag = 2 Then CtStr = Trim(Str(CIM1(i, 3, j, 3)))
                    If NumberFlag = 1 Then
                        If CIM1(i, 3, j, 3) > 0 Then
                            CtStr = StrDup(Math.Abs(CIM1(i, 3, j, 3)), "+")
                        Else : CtStr = StrDup(Math.Abs(CIM1(i, 3, j, 3)), "-")
                        End If
                    End If
                End If
                If ZellBreite < g.MeasureString(CtStr, Font1).Width Then
                    ZellBreite = g.MeasureString(CtStr, Font1).Width
                End If
            Next
        Next
        ZellBreite = ZellBreite + 0.5

        ' Ursprung der Tabelle

        xStart = (x2 - x1) - KopfBreite - DZaeh * ZellBreite
        ' Origin: the space left after the header and all cells, and after the title band and all
        ' rows. Then x1 plus that space is divided by 3 and y1 plus it halved.
        yStart = (y2 - y1) - schrh - 52 - DesZahl * (schrh + 1)

        xStart = (x1 + xStart) / 3
        yStart = (y1 + yStart) / 2


        ' Druck der Überschrift

        g.DrawString("CI-Matrix " + CIMDateiName, Font1, Brushes.Black, xStart, yStart)

        Font1.Dispose()
        Font1 = New Font("Arial", schr, FontStyle.Regular, GraphicsUnit.Point, 0)

        ' Druck der Kopfzeile

        xPos = KopfBreite + 13
        ' The header names are centred over their cells.
        yPos = 50
        For j = 1 To DZaeh
            g.DrawString(DesNameK1(j), Font1, Brushes.Black, xStart + xPos + (ZellBreite - g.MeasureString(DesNameK1(j), Font1).Width) / 2, yStart + yPos)
            If j < DZaeh Then xPos = xPos + ZellBreite
        Next

        ' Druck der Kopfspalte

        xPos = 10
        yPos = 52
        For k = 1 To DesZahl
            yPos = yPos + schrh + 1
            g.DrawString(DesName(k), Font1, Brushes.Black, xStart + xPos, yStart + yPos)
        Next

        ' Ausdruck der CIM-Werte

        xMax = 0
        yMax = 0

        yPos = 52
        ' m is the representative state index: 3 for type 4, 2 otherwise.
        If OptDesTyp4 Then
            m = 3
        Else
            m = 2
        End If
        For k = 1 To DesZahl
            yPos = yPos + schrh + 1
            xPos = KopfBreite + 13
            For j = 1 To DZaeh
                ' The sector rule is inlined: with OptLeersektor a zero cell is skipped. des(j)
                ' still finds the self-cell after columns were removed.
                If CIMFlag And ((k <> des(j)) Or (Diag = 1)) And (Not OptLeersektor Or CIM1(k, m, j, m) <> 0) Then

                    If OptDesTyp2 Or OptDesTyp3 Then
                        If NumberFlag = 0 Or NumberFlag = 2 Then
                            CtStr = Str(CIM1(k, 2, j, 2))
                        Else : CtStr = ""
                        End If
                        If NumberFlag = 1 And CIM1(k, 2, j, 2) > 0 Then CtStr = StrDup(Math.Abs(CIM1(k, 2, j, 2)), "+")
                        If NumberFlag = 1 And CIM1(k, 2, j, 2) < 0 Then CtStr = StrDup(Math.Abs(CIM1(k, 2, j, 2)), "-")
                        g.DrawString(CtStr, Font1, Brushes.Black, xStart + xPos + (ZellBreite - g.MeasureString(CtStr, Font1).Width) / 2 - 0.4, yStart + yPos)
                    End If
                    If OptDesTyp4 Then
                        If NumberFlag = 0 Or NumberFlag = 2 Then
                            CtStr = Str(CIM1(k, 3, j, 3))
                        Else : CtStr = ""
                        End If
                        If NumberFlag = 1 And CIM1(k, 3, j, 3) > 0 Then CtStr = StrDup(Math.Abs(CIM1(k, 3, j, 3)), "+")
                        If NumberFlag = 1 And CIM1(k, 3, j, 3) < 0 Then CtStr = StrDup(Math.Abs(CIM1(k, 3, j, 3)), "-")
                        g.DrawString(CtStr, Font1, Brushes.Black, xStart + xPos + (ZellBreite - g.MeasureString(CtStr, Font1).Width) / 2 - 0.4, yStart + yPos)
                    End If

                    ' Only printed cells update xMax and yMax, so the frames end at the last
                    ' printed cell.
                    If xPos > xMax Then xMax = xPos
                    If yPos > yMax Then yMax = yPos
                End If
                xPos = xPos + ZellBreite
            Next j
        Next k

        'Rahmen...................................................................................................

        g.DrawRectangle(DesZH, xStart, yStart + 45, xMax + ZellBreite, yMax + schrh - 45)
        g.DrawRectangle(DesZH, xStart + KopfBreite + 13, yStart + 52 + schrh, xMax + ZellBreite - KopfBreite - 13, yMax - 52)
        Font1.Dispose()
        DesZH.Dispose()
    End Sub

    ''' <summary>
    ''' Reuses GenCI_Bin's companion editor layout from GenDzlEdit, then hides the nine state
    ''' columns and narrows the form. Buttons are re-spaced 38 units apart around the centre, with
    ''' cmdNeu and cmdCut further left.
    ''' </summary>
    Sub GenDzlEdit_bin()

        Dim i As Integer

        GenDzlEdit()
        With frmDzlEdit

            For i = 1 To 9
                .grdDzl.Columns(i).Visible = False
            Next
            frmDzlEdit.Width = 600

            frmDzlEdit.grdDzl.Width = 550

            .cmdDown.Left = .Width / 2 - 85
            .cmdUp.Left = .cmdDown.Left + 38
            .cmdLeft.Left = .cmdUp.Left + 38
            .cmdRight.Left = .cmdLeft.Left + 38
            .cmdNamen.Left = .cmdRight.Left + 38
            .cmdEnde.Left = .cmdNamen.Left + 100
            .cmdNeu.Left = .cmdDown.Left - 90
            .cmdCut.Left = .cmdNeu.Left - 90

        End With

    End Sub

    ''' <summary>
    ''' Disables every matrix-related menu of frmMain and restores option flags, counters and output
    ''' settings to their starting values. It then clears names, texts and matrix entries over the
    ''' old dimensions, zeroes the counts and whitens all state colours.
    ''' </summary>
    Sub ResetScW()

        Dim i, j, k, l As Integer

        ' Menues zurücksetzen
        With frmMain

            .mnuCimLaden.Enabled = False
            .mnuSlmLaden.Enabled = False
            .mnuDzlSpeichern.Enabled = False
            .mnuProjectInfo.Enabled = False
            .mnuExport.Enabled = False
            .mnuImportCSV.Enabled = False

            .mnuCiBearbeiten.Enabled = False
            .mnuCISector.Enabled = False
            .mnuBooksWorkbookColumns.Enabled = False
            .mnuBooksWorkbookRows.Enabled = False
            .mnuCiStandard.Enabled = False
            .mnuFaktor.Enabled = False
            .mnuTransponieren.Enabled = False
            .mnuCiEnsMit.Enabled = False
            .mnuCIEnsDis.Enabled = False
            .mnuZufall.Enabled = False
            .mnuZusBest.Enabled = False
            .mnuCiStatAtt.Enabled = False
            .mnuSystemGrid.Enabled = False
            .mnuProfilAnaP.Enabled = False
            .mnuCiEinzel.Enabled = False
            .mnuKonsStat.Enabled = False
            .mnuEinflAna.Enabled = False
            .mnuKommentareZeigen.Enabled = False
            .mnuPresentation.Enabled = False

        End With


        ' Default grid font size and state limit per descriptor.
        SGrad = 9
        LimitZusZahl = 9

        ' Zurücksetzen der Optionen

        OptAus1 = False
        OptAus2 = False
        OptAus3 = True
        CycleFlag = False
        EssayFlag = False

        OptSort1 = True
        OptSort2 = False
        OptSort3 = False
        OptSort4 = False
        OptSort5 = False
        OptSort6 = False

        OptLeerspalte = False
        OptDesTyp1 = True
        OptDesTyp2 = False
        OptDesTyp3 = False
        OptDesTyp4 = False

        SznZahl = 0
        EnsZahl = 0
        Imax = 0
        KonFlag = False
        ForceFlag = True
        OptSuk = 1
        CIMFlag = False
        ProtFlag = False
        CimMod = False
        DzlMod = False
        CimOpen = False
        Solver = True
        WahlFlag = False
        FilterFlag = False

        ' Default number of runs, together with the default option choice in frmOptAus.
        N_MonteCarlo = 10000

        With frmOptAus

            .opt4.Checked = True
            .opt5.Enabled = False
            .txtMC.Enabled = False

        End With

        EnsFilePath = ("\")
        CIMDateiName = ""

        ' Zurücksetzen der Namen und Texte (erst hier, solange DesZahl und ZusZahl noch gesetzt sind)

        For i = 1 To DesZahl

            DesName(i) = ""
            DesNameK(i) = ""
            For j = 0 To DesZahl
                Texte(i, j) = ""
            Next j
            For j = 1 To ZusZahl(i)
                ZusName(i, j) = ""
                ZusNameK(i, j) = ""
            Next
        Next

        ' Cleared over the old dimensions before the counts are zeroed.
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)
                        CIM(i, j, k, l) = 0
                    Next
                Next
            Next
        Next

        ' The counts are zeroed last, because every loop above uses them as bounds.
        For i = 1 To DesZahl
            ZusZahl(i) = 0
        Next
        DesZahl = 0

        ' All 199×9 colour slots are reset, independent of DesZahl.
        For i = 1 To 199
            For j = 1 To 9
                ZusColor(i, j) = "FFFFFF"
            Next
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the displayed scenario list from the full list (the arrays ending in 0), keeping
    ''' only scenarios that pass the state marks in frmZusbest.grdZus. For each descriptor with at
    ''' least one state marked "X", the scenario's state must be one of the marked ones; unmarked
    ''' descriptors do not restrict. Kept scenarios keep their order, and SznZahl becomes their
    ''' count.
    ''' </summary>
    Sub ExecFilter()

        ' Sortiert die Ausgabe entsprechend der Filterung nach implizierten, bzw.
        ' ausgeschlossenen Zuständen

        Dim i, j, szn, ZL, DesNr, zN As Integer
        Dim wa, found As Boolean

        szn = 0
        For i = 1 To SznZahl0
            wa = True
            ZL = 0
            For DesNr = 1 To DesZahl
                ' The state number is the single character at position 2·DesNr of the scenario
                ' string, read with Val; descriptor 3 reads character 6.
                zN = Val(Mid(SznList0(i), 2 * DesNr, 1))
                found = False
                For j = 1 To ZusZahl(DesNr)
                    ' ZL is the descriptor's name row in grdZus, as laid out by ZustandsWahl; its
                    ' states follow at ZL+1 onward.
                    If frmZusbest.grdZus(1, ZL + j).Value = "X" Then
                        found = True  ' impliziter Zustand zur Filterung vorhanden
                    End If
                Next
                ' Example: states 1 to 3 with only state 2 marked; a scenario in state 2 passes,
                ' one in state 3 is dropped.
                If found And (frmZusbest.grdZus(1, ZL + zN).Value <> "X") Then
                    wa = False ' das Szenario soll nicht gelistet werden
                End If
                ' Skips the name row and all state rows of this descriptor.
                ZL = ZL + ZusZahl(DesNr) + 1
            Next
            If wa Then
                szn = szn + 1
                ' All six parallel arrays are copied at the same index so each scenario's entries
                ' stay together.
                SznList(szn) = SznList0(i)
                gList(szn) = gList0(i)
                KO(szn) = KO0(i)
                NIK(szn) = NIK0(i)
                W(szn) = W0(i)
                SznTitel(szn) = SznTitel0(i)
            End If
        Next
        SznZahl = szn

    End Sub

End Module
