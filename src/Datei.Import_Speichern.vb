' Reads a delimited text table into the four-index array CIM, writes descriptors, state colours,
' matrix and comment texts into one text file split into sections by "#" lines, and writes the
' pixels of frm into a 24-bit BMP file. All three work on module-level state (DesZahl, ZusZahl,
' the name arrays, CIM, Texte and the modified flags). DesZahl and ZusZahl must therefore already
' describe the matrix before Import or ScwSpeichern runs. Import leaves CIMDateiName empty, so a
' later ScwSpeichern takes the name from its target path.
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module Datei
#Region "CimImportieren"
    '=========================================================================================
    Sub Import(ByRef ImportName)
        Dim i, ImportKanal, k, l, m, e As Integer, Akku$, Wert$
        On Error GoTo Fehler
        ImportKanal = FreeFile()
        FileOpen(ImportKanal, ImportName, OpenMode.Input)
        Akku$ = LineInput(ImportKanal) 'Kopfzeile ueberlesen
        Akku$ = LineInput(ImportKanal) 'CIM-Name ueberlesen
        ' ReDim throws away the previous matrix. Index 0 in each dimension is allocated but never
        ' filled, because every loop starts at 1.
        ReDim CIM(0 To DesZahl, 0 To ZusZahlM, 0 To DesZahl, 0 To ZusZahlM)
        'CIM-Einträge ubernehmen
        For i = 1 To DesZahl
            Akku$ = LineInput(ImportKanal)
            For k = 1 To ZusZahl(i)
                Akku$ = LineInput(ImportKanal)
                ' Commas become semicolons, so the table may use either character as its field
                ' separator.
                Akku$ = Akku$.Replace(",", ";")
                ' l starts at the 0-based index of the first separator. For m, l moves one step,
                ' and for e it moves one more, which as a 1-based Mid position lands on the first
                ' character after it. Example: with two descriptors of 2 and 1 states, the line
                ' "Z1;1;-2;;3" gives 1, -2, 3. The m step skips the empty field between descriptor
                ' blocks.
                l = Akku$.IndexOf(";")
                For m = 1 To DesZahl
                    l = l + 1
                    For e = 1 To ZusZahl(m)
                        Wert = ""
                        l = l + 1
                        ' Collects characters up to the next separator or the end of the line, and
                        ' leaves l on that separator for the next field.
                        Do While Mid(Akku$, l, 1) <> ";" And l <= Len(Akku$)
                            Wert = Wert & Mid(Akku$, l, 1) : l = l + 1
                        Loop
                        ' Val of an empty or non-numeric field gives 0, so missing cells load as
                        ' 0.
                        CIM(i, k, m, e) = CInt(Val(Wert))
                    Next
                Next
            Next
        Next
        ' CimMod marks the matrix as changed. The empty CIMDateiName makes ScwSpeichern derive a
        ' name from its path.
        FileClose(ImportKanal) : CIMFlag = True : CIMDateiName = "" : CimMod = True
        Exit Sub
        'Kommt hier hin falls Fehler aufgetreten
Fehler:
        ' Any runtime error in the read loop ends here. CIM may then be partly filled, and CIMFlag
        ' keeps its old value.
        FileClose(ImportKanal)
        MsgBox(Ladefehler, 48)
    End Sub
    '*******************************************************************************************
#End Region

#Region "ScwSpeichern"
    Sub ScwSpeichern(ByRef ScwName)
        Dim i, k, t, Dummy, DateiKanal, ww As Integer, Schutz As Boolean, Prot$
        On Error GoTo Fehler
        DateiKanal = FreeFile()
        FileOpen(DateiKanal, ScwName, OpenMode.Output)
        'erste Zeile: Signatur und CIMName
        Prot = CIMDateiName : t = Len(ScwName)
        ' When no name is known, the name is built from the characters after the last backslash.
        ' Example: "C:\d\test.scw" gives "test.scw", and then "test".
        If Prot = "" Then
            For i = t To 1 Step -1
                If Mid(ScwName, i, 1) <> "\" Then
                    Prot = Mid(ScwName, i, 1) & Prot
                Else
                    Exit For
                End If
            Next
            CIMDateiName = Prot
        End If
        ' Replace removes every ".scw" in the name, not only the extension.
        Prot = Prot.Replace(".scw", "")
        CIMDateiName = Prot
        PrintLine(DateiKanal, "$ ScenarioWizard 4.0")
        PrintLine(DateiKanal, Prot)
        '=========================================================================================
        'Desziplinen eintragen
        For i = 1 To DesZahl
            PrintLine(DateiKanal, "&" & DesName(i))
            ww = ZusZahl(i)
            For k = 1 To ww
                PrintLine(DateiKanal, " -" & ZusName(i, k))
            Next k
        Next i
        PrintLine(DateiKanal, "#") 'Ende der Desziplinen
        For i = 1 To DesZahl
            PrintLine(DateiKanal, "&" & DesNameK(i))
            ww = ZusZahl(i)
            For k = 1 To ww
                PrintLine(DateiKanal, " " & ZusNameK(i, k))
            Next k
        Next i
        PrintLine(DateiKanal, "#") 'Ende der Desziplinen
        PrintLine(DateiKanal, "#") 'Ende der Desziplinen
        '**************************************************************************************************
        'Passiert zwischen Desziplinen und CIM
        '**************************************************************************************************
        'Zustandsfarben speichern
        For i = 1 To DesZahl
            For k = 1 To ZusZahl(i)
                PrintLine(DateiKanal, ZusColor(i, k))
            Next
        Next
        PrintLine(DateiKanal, "#")
        PrintLine(DateiKanal, "#")
        'CIM speichern
        For i = 1 To DesZahl
            For k = 1 To ZusZahl(i)
                'Die CIM wird Zeilenweise ausgegeben
                Schutz = False
                For t = 1 To DesZahl
                    For Dummy = 1 To ZusZahl(t)
                        If Schutz = True Then Print(DateiKanal, ",")
                        Print(DateiKanal, CIM(i, k, t, Dummy))
                        Schutz = True
                    Next
                Next
                PrintLine(DateiKanal)
            Next
        Next
        PrintLine(DateiKanal, "#") 'Ende der CIM sichern
        '**********************************************************************************************************
        '                       Kommentare in der VL speichern
        '**********************************************************************************************************
        PrintLine(DateiKanal, "# 0-0") 'Kommentarkennung Texte(0,...
        PrintLine(DateiKanal, """" & Texte(0, 0) & """")
        For i = 1 To DesZahl
            PrintLine(DateiKanal, "# " & DesNameK(i))
            PrintLine(DateiKanal, """" & Texte(i, 0) & """")
        Next
        For i = 1 To DesZahl
            For t = 1 To DesZahl
                PrintLine(DateiKanal, "# " & DesNameK(i) & " -> " & DesNameK(t))
                PrintLine(DateiKanal, """" & Texte(i, t) & """")
            Next t
        Next i
        'Ende der Kommentare im VL-Modus
        PrintLine(DateiKanal, "#") : PrintLine(DateiKanal, "#") : FileClose(DateiKanal) : DzlMod = False : CimMod = False
        Exit Sub
Fehler:
        FileClose(DateiKanal)
        MsgBox(Speicherfehler, 48)
    End Sub
#End Region

#Region "GrafikExport"
    Sub SaveGrafics()
        Dim i, j As Integer, DKAN, L As Integer, Farbe As Color, c As Char = "0"c
        Dim Breite As Integer = frm.Width, Höhe As Integer = frm.Height
        ' L is the BMP file size. -4*Int(-3*Breite/4) rounds the 3 bytes per pixel up to a
        ' multiple of 4. Example: Breite 10 gives Int(-7.5) = -8, so each row takes 32 bytes, and
        ' L = 54 + 32*Höhe.
        L = 54 - 4 * Höhe * Int(-3 * Breite / 4)
        DKAN = FreeFile()
        ' The old file is deleted first, because a Binary open does not shorten an existing file
        ' and stale trailing bytes would remain.
        If Dir("Grafics.bmp") <> "" Then Kill("Grafics.bmp")
        FileOpen(DKAN, "Grafics.bmp", OpenMode.Binary)
        Try
            FilePut(DKAN, "BM") : FilePut(DKAN, L) : L = 0 : FilePut(DKAN, L)
            L = 54 : FilePut(DKAN, L) : L = 40 : FilePut(DKAN, L)
            ' A negative height stores the rows top-down, matching the loop that starts at pixel
            ' row 0.
            FilePut(DKAN, Breite) : FilePut(DKAN, -Höhe)
            Dim w1 As Short = 1 : FilePut(DKAN, w1) : w1 = 24 : FilePut(DKAN, w1)
            L = 0 : FilePut(DKAN, L) : FilePut(DKAN, L) : FilePut(DKAN, L) : FilePut(DKAN, L) : FilePut(DKAN, L) : FilePut(DKAN, L)
            ' Number of padding bytes per row. For Breite 10 this is 32 - 30 = 2.
            L = -4 * Int(-3 * Breite / 4) - 3 * Breite
            For i = 0 To Höhe - 1
                For j = 0 To Breite - 1
                    Farbe = frm.GetPixel(j, i)
                    ' 24-bit BMP pixels are stored in blue, green, red order.
                    FilePut(DKAN, Farbe.B) : FilePut(DKAN, Farbe.G) : FilePut(DKAN, Farbe.R)
                Next
                If L > 0 Then
                    For j = 1 To L
                        FilePut(DKAN, CByte(Asc(c)))
                    Next
                End If
            Next i
        Finally
            ' Finally closes the channel even when an exception leaves the method. No message is
            ' shown here and the exception is passed on to the caller.
            FileClose(DKAN)
        End Try
    End Sub
#End Region

End Module
