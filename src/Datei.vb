' Loads and saves the four-index matrix CIM and its comment side file as comma-separated text,
' saves the descriptor list and a scenario list, reloads a scenario list for display, and writes
' the matrix as HTML tables. Every routine works directly on module-level state. DesZahl and
' ZusZahl give the shape; CIM(i, k, j, l) holds the value from state k of descriptor i to state l
' of descriptor j; Texte holds comments. Flags such as CimMod, DzlMod, CIMFlag and EssayFlag
' record load and save status. Each routine opens a FreeFile channel and sends runtime errors to a
' Fehler label that closes the channel and shows a message box.
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module Datei

#Region "CimLaden"
    '========================================================================================
    Sub CIMLaden(ByRef CIMName)
        Dim i, j, k, c As Integer
        Dim DateiKanal As Integer, TextDummy$, kom$
        Dim Zeile$ = "", Diagonal As Boolean
        On Error GoTo Fehler
        ' The edit form is closed before its matrix is overwritten.
        If frmEdit.Visible = True Then frmEdit.Close()

        TextDummy$ = ""
        DateiKanal = FreeFile()
        FileOpen(DateiKanal, CIMName, OpenMode.Input)
        Input(DateiKanal, TextDummy)
        ' The signature must match exactly. On a mismatch the jump to Fehler shows the general
        ' load error after the signature message and sets CIMFlag to False.
        If TextDummy <> "$ ScenarioWizard 1.0" Then          'Versionskontrolle
            MsgBox(Signaturfehler, 48) : GoTo Fehler         'Signatur fehlt, nicht lesen
        End If
        ' The stored name stays in TextDummy until it is copied to CIMDateiName after the matrix
        ' is read. It must be copied before TextDummy is reused for the comment texts.
        Input(DateiKanal, TextDummy)                         'CIM-Name lesen
        ' Input reads comma-separated fields, so the count line written by CIMSpeichern ("DesZahl
        ' , Zus1 , Zus2 ...") is read one number at a time. CIM is not resized, so the counts in
        ' the file must equal the current DesZahl and ZusZahl.
        Input(DateiKanal, i)                                 'Desziplinanzahl
        If i <> DesZahl Then MsgBox(DesFehler, 48) : GoTo Fehler 'Fehlermeldung falls ungueltig
        'Lesen der technischen Anzahlen
        For j = 1 To DesZahl
            Input(DateiKanal, k)
            If k <> ZusZahl(j) Then MsgBox(ZusFehler, 48) : GoTo Fehler 'Fehlermeldung falls ungueltig
        Next
        ' CIMax is rebuilt from zero as the largest absolute entry in the file.
        CIMax = 0
        For i = 1 To DesZahl
            For c = 1 To ZusZahl(i)
                For j = 1 To DesZahl
                    For k = 1 To ZusZahl(j)
                        ' Values go into the existing CIM array, which must already have the
                        ' current dimensions. A failed read partway through leaves a mix of old
                        ' and new entries.
                        Input(DateiKanal, CIM(i, c, j, k))
                        ' NumberFlag is only ever lowered to 0 here, never raised, so one entry
                        ' above 3 in absolute value is enough to keep it at 0.
                        If Math.Abs(CIM(i, c, j, k)) > 3 Then NumberFlag = 0 'Zu gross fuer Sensitivitaetsanalyse
                        If Math.Abs(CIM(i, c, j, k)) > CIMax Then CIMax = Math.Abs(CIM(i, c, j, k))
                    Next
                Next
            Next
        Next
        'Feststellen ob Diagonalelemente vorhanden sind
        Diagonal = True
        ' Checks the blocks where a descriptor meets itself (i to i). Diagonal stays True only if
        ' every such entry is 0.
        For i = 1 To DesZahl
            For c = 1 To ZusZahl(i)
                For k = 1 To ZusZahl(i)
                    If CIM(i, c, i, k) <> 0 Then Diagonal = False
                Next
            Next
        Next
        'Diag-Option gewählt
        If Diagonal = True Then
            Diag = 0
        Else
            Diag = 1
        End If
        'SpezielleCIM durchrechnen
        If OptDesTyp2 = True Then
            For i = 1 To DesZahl
                For k = 1 To DesZahl
                    CIM(i, 2, k, 1) = -CIM(i, 2, k, 2) : CIM(i, 1, k, 1) = 0 : CIM(i, 1, k, 2) = 0
                Next
            Next
        End If
        ' The whole 2x2 block mirrors the entry (2,2). With v = CIM(i,2,k,2): (1,1) = v, (1,2) =
        ' -v, (2,1) = -v. If several OptDesTyp flags are set, the later blocks overwrite the
        ' earlier ones.
        If OptDesTyp3 = True Then
            For i = 1 To DesZahl
                For k = 1 To DesZahl
                    CIM(i, 2, k, 1) = -CIM(i, 2, k, 2) : CIM(i, 1, k, 2) = -CIM(i, 2, k, 2)
                    CIM(i, 1, k, 1) = CIM(i, 2, k, 2)
                Next
            Next
        End If
        ' For three states per descriptor, the corners follow the entry (3,3). With v =
        ' CIM(i,3,k,3): (1,1) = v, (1,3) = -v, (3,1) = -v. The middle row and the middle column
        ' are zeroed.
        If OptDesTyp4 = True Then
            For i = 1 To DesZahl
                For k = 1 To DesZahl
                    CIM(i, 1, k, 1) = CIM(i, 3, k, 3)
                    CIM(i, 1, k, 2) = 0 : CIM(i, 1, k, 3) = -CIM(i, 3, k, 3)
                    CIM(i, 2, k, 1) = 0 : CIM(i, 2, k, 2) = 0 : CIM(i, 2, k, 3) = 0
                    CIM(i, 3, k, 1) = -CIM(i, 3, k, 3) : CIM(i, 3, k, 2) = 0
                Next
            Next
        End If

        'Ende der Lese-Dateioperation
        FileClose(DateiKanal)
        ' CimMod is False because the matrix now matches the file. EssayFlag is False until a
        ' non-empty comment turns up.
        CIMFlag = True : CIMDateiName = TextDummy : CimMod = False : EssayFlag = False
        ' The comment menu stays disabled unless the side file gives at least one non-empty text.
        frmMain.mnuKommentareZeigen.Enabled = False
        'Kommentardatei öffnen
        kom = Left(CIMName, Len(CIMName) - 3) & "kom"
        If My.Computer.FileSystem.FileExists(kom) = True Then
            DateiKanal = FreeFile()
            FileOpen(DateiKanal, kom, OpenMode.Input)
            For i = 1 To DesZahl
                TextDummy = ""
                ' The quoted text written by CIMSpeichern normally arrives as one field. The loop
                ' joins every field up to the next one that starts with "#", the descriptor header
                ' that follows each text. Texte(0,0) is neither stored in nor read from this file.
                Input(DateiKanal, Zeile)
                Do While Left(Zeile, 1) <> "#"
                    TextDummy = TextDummy & Zeile
                    Input(DateiKanal, Zeile)
                Loop
                Texte(i, 0) = TextDummy
                If TextDummy <> "" Then EssayFlag = True : frmMain.mnuKommentareZeigen.Enabled = True
            Next
            ' The pair comments are read in the same row-by-row order that CIMSpeichern writes
            ' them.
            For i = 1 To DesZahl
                For j = 1 To DesZahl
                    TextDummy = ""
                    Input(DateiKanal, Zeile)
                    Do While Left(Zeile, 1) <> "#"
                        TextDummy = TextDummy & Zeile
                        Input(DateiKanal, Zeile)
                    Loop
                    Texte(i, j) = TextDummy
                    If TextDummy <> "" Then EssayFlag = True : frmMain.mnuKommentareZeigen.Enabled = True
                Next
            Next
            FileClose(DateiKanal)
        End If
        Exit Sub
        'Fehler beim Laden
Fehler:
        ' Reached on any read error, including a side file that ends before all texts are read.
        ' CIMFlag is then False even though CIM may already hold new values.
        FileClose(DateiKanal)
        MsgBox(Ladefehler, 48) : CIMFlag = False
    End Sub
    '*******************************************************************************************
#End Region

#Region "CimSpeichern"
    '=======================================================================================
    Sub CIMSpeichern(ByRef CIMName)
        ' The local CIMDateiName hides any module-level variable of the same name. The name
        ' written to the file therefore does not change the global one.
        Dim kom$, CIMDateiName$
        Dim i, j, k, Dummy, CIMKanal As Integer, Schutz As Boolean
        On Error GoTo Fehler
        CIMKanal = FreeFile()
        FileOpen(CIMKanal, CIMName, OpenMode.Output)
        CIMDateiName = "" : i = Len(CIMName)
        'Lese Dateiname (ohne Pfadname) aus
        For j = i To 1 Step -1
            ' Keeps only the part after the last backslash. Example: "C:\x\m.cim" gives "m.cim".
            If Mid(CIMName, j, 1) <> "\" Then CIMDateiName = Mid(CIMName, j, 1) & CIMDateiName Else Exit For
        Next
        'Erste 2 Zeilen schreiben
        PrintLine(CIMKanal, "$ ScenarioWizard 1.0")
        PrintLine(CIMKanal, CIMDateiName) 'CIM-Name eintragen
        '========================================================================================
        'Desziplinanzahl und technische Anzahl
        Print(CIMKanal, DesZahl)
        For i = 1 To DesZahl
            Print(CIMKanal, " , " & ZusZahl(i))
        Next
        PrintLine(CIMKanal)
        '=========================================================================================
        'Speichern der Dateneintraege
        For i = 1 To DesZahl
            For k = 1 To ZusZahl(i)
                ' Schutz puts a comma before every value except the first, so each source state
                ' becomes one line with all target states in descriptor order.
                Schutz = False
                For j = 1 To DesZahl
                    For Dummy = 1 To ZusZahl(j)
                        If Schutz = True Then Print(CIMKanal, ",")
                        Print(CIMKanal, CIM(i, k, j, Dummy))
                        Schutz = True
                    Next
                Next
                PrintLine(CIMKanal)
            Next
        Next
        ' CimMod is cleared once the matrix file is closed. An error while writing the side file
        ' after this point still shows the save error, but the matrix file is already complete.
        FileClose(CIMKanal) : CimMod = False
        ' The side file is written only when comments exist. An old .kom file is otherwise left
        ' untouched.
        If EssayFlag = True Then
            'Dateinamen fuer Kommentare
            kom = Left(CIMName, Len(CIMName) - 3) & "kom"
            CIMKanal = FreeFile()
            FileOpen(CIMKanal, kom, OpenMode.Output)
            For i = 1 To DesZahl
                ' The text comes before its "#" header, the reverse of ScwSpeichern, because
                ' CIMLaden reads text fields until it meets a "#" line.
                PrintLine(CIMKanal, """" & Texte(i, 0) & """")
                PrintLine(CIMKanal, "# " & DesNameK(i))
            Next
            For i = 1 To DesZahl
                For j = 1 To DesZahl
                    PrintLine(CIMKanal, """" & Texte(i, j) & """")
                    PrintLine(CIMKanal, "# " & DesNameK(i) & " -> " & DesNameK(j))
                Next
            Next
            FileClose(CIMKanal)
        End If
        Exit Sub
        'Kommt hier hin falls Fehler aufgetreten
Fehler:
        FileClose(CIMKanal)
        MsgBox(Speicherfehler, 48)
    End Sub

    ''' <summary>
    ''' Writes the descriptor sections alone. The layout matches the opening sections of
    ''' ScwSpeichern, but with a different signature line.
    ''' </summary>
    Sub DzlSpeichern(ByRef DzlName)
        Dim PfadToken$ = "", DateiKanal As Integer
        Dim i, ww, j As Integer

        On Error GoTo Fehler
        DateiKanal = FreeFile()
        FileOpen(DateiKanal, DzlName, OpenMode.Output)
        j = Len(DzlName)
        ' Takes the file name without its folder as the second line, walking back from the end to
        ' the last backslash.
        For i = j To 1 Step -1
            If Mid(DzlName, i, 1) <> "\" Then
                PfadToken = Mid(DzlName, i, 1) & PfadToken
            Else
                Exit For
            End If
        Next i
        PrintLine(DateiKanal, "$ ScenarioWizard 1.0")
        PrintLine(DateiKanal, PfadToken)
        For i = 1 To DesZahl
            ' Long names: a descriptor line starts with "&", each state line with " -".
            PrintLine(DateiKanal, "&" & DesName(i))
            ww = ZusZahl(i)
            For j = 1 To ww
                PrintLine(DateiKanal, " -" & ZusName(i, j))
            Next j
        Next i
        ' A single "#" ends the long-name section, and the short names follow with only a leading
        ' space per state.
        PrintLine(DateiKanal, "#")
        For i = 1 To DesZahl
            PrintLine(DateiKanal, "&" & DesNameK(i))
            ww = ZusZahl(i)
            For j = 1 To ww
                PrintLine(DateiKanal, " " & ZusNameK(i, j))
            Next j
        Next i
        ' The two final "#" lines close the file. DzlMod is cleared only after a successful close.
        PrintLine(DateiKanal, "#")
        PrintLine(DateiKanal, "#")
        'ende reintragen
        FileClose(DateiKanal)
        DzlMod = False
        Exit Sub
Fehler:
        FileClose(DateiKanal)
        MsgBox(Speicherfehler, 48)
    End Sub
    '***********************************************************************************
    Sub SLMSpeichern(ByRef SLMName)
        Dim DateiKanal, i As Integer
        ' Written as a placeholder value in both the NIK and W columns when EnsZahl is positive.
        Dim RegistryJN As Integer = 0
        On Error GoTo Fehler
        DateiKanal = FreeFile()
        FileOpen(DateiKanal, SLMName, OpenMode.Output)
        PrintLine(DateiKanal, "$ ScenarioWizard 3.0")
        ' A "#" in front of the caption line tells SLMLaden to treat the file as the EnsZahl > 0
        ' variant, which it stores in Registry.
        If EnsZahl > 0 Then
            PrintLine(DateiKanal, "#" & X_SLM)
        Else
            PrintLine(DateiKanal, X_SLM)
        End If
        ' The scenario count is written first, followed by one empty line. SLMLaden reads one
        ' field between the count and the records.
        PrintLine(DateiKanal, SznZahl)
        PrintLine(DateiKanal)
        For i = 1 To SznZahl
            ' This local SznTitel0 only carries the title into WriteLine. Both branches produce
            ' the same text.
            Dim SznTitel0 As String
            If Not (SznTitel(i) = "") Then
                SznTitel0 = SznTitel(i)
            Else
                SznTitel0 = ""
            End If
            ' WriteLine writes comma-separated fields with strings in quotes, which Input in
            ' SLMLaden reads back. With EnsZahl > 0 the NIK and W columns are written as 0.
            If EnsZahl > 0 Then
                WriteLine(DateiKanal, SznList(i), gList(i), KO(i), RegistryJN, RegistryJN, SznTitel0)
            Else
                WriteLine(DateiKanal, SznList(i), gList(i), KO(i), NIK(i), W(i), SznTitel0)
            End If
        Next
        FileClose(DateiKanal)
        Exit Sub

Fehler:
        FileClose(DateiKanal)
        MsgBox(Speicherfehler, 48)
    End Sub

    Sub SLMLaden(ByRef SLMName)
        Dim DateiKanal, i, k As Integer, Zeile$ = "", KOText$
        Dim Registry, NeuFormat As Boolean
        On Error GoTo Fehler
        DateiKanal = FreeFile()
        FileOpen(DateiKanal, SLMName, OpenMode.Input)
        Input(DateiKanal, Zeile)
        ' Only the two known signatures are accepted. "2.0" files have no title field per
        ' scenario.
        If Zeile <> "$ ScenarioWizard 2.0" And Zeile <> "$ ScenarioWizard 3.0" Then
            MsgBox(Signaturfehler, 48) : GoTo Fehler
        End If
        If Zeile = "$ ScenarioWizard 2.0" Then
            NeuFormat = False
        Else
            NeuFormat = True
        End If
        Input(DateiKanal, Zeile)
        ' A leading "#" on the caption line marks the variant that SLMSpeichern writes when
        ' EnsZahl > 0. It only adds a line to the displayed protocol.
        If Mid(Zeile, 1, 1) = "#" Then
            Registry = True
        Else
            Registry = False
        End If
        Input(DateiKanal, SznZahl)
        ' The arrays are recreated with a fixed capacity, which discards any loaded list. A file
        ' with more than 10000 scenarios raises an index error and ends in Fehler.
        ReDim SznList(10000)
        ReDim SznTitel(10001)
        ReDim gList(10000)
        ReDim KO(10000)
        ReDim NIK(10000)
        ReDim W(10000)
        ' Discards the field between the count and the first record.
        Input(DateiKanal, Zeile)
        For i = 1 To SznZahl
            Input(DateiKanal, SznList(i))
            Input(DateiKanal, gList(i))
            Input(DateiKanal, KO(i))
            Input(DateiKanal, NIK(i))
            Input(DateiKanal, W(i))
            ' In the old format the titles stay empty strings.
            If NeuFormat Then Input(DateiKanal, SznTitel(i))
        Next
        'Szenarien auf gueltige Zustaende pruefen
        For i = 1 To SznZahl
            For k = 1 To DesZahl
                If Val(Mid(SznList(i), 2 * k, 1)) < 1 Then GoTo Fehler
                If Val(Mid(SznList(i), 2 * k, 1)) > ZusZahlM Then GoTo Fehler
            Next
        Next
        'Dateiname ohne Pfad
        Zeile = ""
        ' Keeps only the part of the path after the last backslash, for the caption of the output
        ' text.
        For i = Len(SLMName) To 1 Step -1
            If Mid(SLMName, i, 1) <> "\" Then
                Zeile = Mid(SLMName, i, 1) & Zeile
            Else
                Exit For
            End If
        Next
        ' Selects the first output option before the output form is shown.
        OptAus1 = True : OptAus2 = False : OptAus3 = False : OptAus4 = False
        frmSAusgabe.Show()
        With frmSAusgabe.txtAusgabe
            .Text = X_SLM & " " & Zeile & ":" & vbCrLf
            If Registry Then .Text = .Text & SLMProtokollE & vbCrLf
            .Text = .Text & vbCrLf
            .Text = .Text & SLMProtokoll & vbCrLf
            .Text = .Text & vbCrLf
            For i = 1 To SznZahl
                ' The KO, NIK and W values read from the file are replaced by fresh values.
                ' IK_Anzahl is read right after ConIdx(i) and before TIS(i) for the same scenario.
                KO(i) = Auswertung.ConIdx(i)
                NIK(i) = IK_Anzahl
                W(i) = Auswertung.TIS(i)
                ' Format of a negative number already includes its minus sign, so positive values
                ' get a leading space to keep the columns aligned. Example: 5 gives " 005" and -5
                ' gives "-005".
                If KO(i) < 0 Then
                    KOText = Format(KO(i), "000")
                Else
                    KOText = " " & Format(KO(i), "000")
                End If
                ' Fixed zero-padded widths keep the columns aligned. Example: scenario 7 prints as
                ' "0007".
                .Text = .Text & Format(i, "0000") & "  " & SznList(i) & "  " & Format(gList(i), "00000000") & "  " & KOText & "  " & Format(NIK(i), "000") & "  " & Format(W(i), "00000") & "  " & SznTitel(i)
                .Text = .Text & vbCrLf
            Next
        End With
        FileClose(DateiKanal)
        ' Keeps a copy of the loaded and recomputed list in the arrays ending in 0, sized to
        ' SznZahl. Index 0 stays unused.
        ReDim SznList0(SznZahl)
        ReDim gList0(SznZahl)
        ReDim KO0(SznZahl)
        ReDim NIK0(SznZahl)
        ReDim W0(SznZahl)
        ReDim SznTitel0(SznZahl)
        SznZahl0 = SznZahl
        For i = 1 To SznZahl
            SznList0(i) = SznList(i)
            gList0(i) = gList(i)
            KO0(i) = KO(i)
            NIK0(i) = NIK(i)
            W0(i) = W(i)
            SznTitel0(i) = SznTitel(i)
        Next
        Exit Sub

Fehler:
        FileClose(DateiKanal)
        MsgBox(Ladefehler, 48)
    End Sub
    '***************************************************************************************
    Sub Export(ByRef FileName)
        On Error GoTo Fehler
        Dim i, j, k, l, Zeichen, Kan, Max, Spalten, Schritt, LA As Integer
        Dim IstZiel As Boolean
        ' IstNull(i, j) True means the block from descriptor i to descriptor j is drawn with
        ' borders and values. It is False only when OptLeersektor is set and every entry in the
        ' block is 0.
        Dim IstNull(DesZahl, DesZahl) As Boolean
        Dim SumColSpecM As Single, StrSum0$

        For i = 1 To DesZahl
            For j = 1 To DesZahl
                IstZiel = True
                For k = 1 To ZusZahl(i)
                    For l = 1 To ZusZahl(j)
                        If CIM(i, k, j, l) <> 0 Then IstZiel = False
                    Next
                Next
                If OptLeersektor = True And IstZiel = True Then
                    IstNull(i, j) = False
                Else
                    IstNull(i, j) = True
                End If
            Next
        Next
        '-----------------------------------------------------------------------------------------------------------------------
        'Feststellen ob Diagonalelemente vorhanden sind
        IstZiel = True
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To ZusZahl(i)
                    If CIM(i, j, i, k) <> 0 Then IstZiel = False
                Next
            Next
        Next
        '----------------------------------------------------------------------------
        'Groesster Betrag in der CIM
        Max = 1
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)
                        Zeichen = Math.Abs(CIM(i, j, k, l))
                        If Zeichen > Max Then Max = Zeichen
                    Next
                Next
            Next
        Next
        'Schrittweite der Legende
        Spalten = DesZahl
        For i = 1 To DesZahl
            Spalten = Spalten + ZusZahl(i)
        Next
        Schritt = 1
        ' The step makes the 2*Max+1 legend values fit into those rows. Example: Max 10 and
        ' Spalten 8 give 21 > 8, so Schritt = Ceiling(21/8) = 3.
        If 2 * Max + 1 > Spalten Then Schritt = CInt(Math.Ceiling((2 * Max + 1) / Spalten))
        '----------------------------------------------------------------------------
        'Größe des Druckobjektes festlegen
        Zeichen = 0
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                If Len(ZusNameK(i, j)) > Zeichen Then
                    Zeichen = Len(ZusNameK(i, j))
                End If
            Next
        Next
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)
                        ' Str adds a leading space to non-negative numbers, so the width counts a
                        ' sign position either way.
                        If Len(Str(CIM(i, j, k, l))) > Zeichen Then
                            Zeichen = Len(Str(CIM(i, j, k, l)))
                        End If
                    Next
                Next
            Next
        Next

        'Speicherbreite der Spalten in Word festlegen
        Zeichen = 9 * Zeichen \ 2

        Kan = FreeFile()
        FileOpen(Kan, FileName, OpenMode.Output)
        PrintLine(Kan, "<html>")
        PrintLine(Kan, "<head>")
        PrintLine(Kan, "<title>CIM Name</title>")
        PrintLine(Kan, "</head>")
        PrintLine(Kan, "<body>")
        PrintLine(Kan, "<font face='Arial,Times'>")
        PrintLine(Kan, "<table align=center border='0' cellspacing='0'>")
        PrintLine(Kan, "<colgroup>")
        PrintLine(Kan, "<col>")
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                ' By now Zeichen is 4.5 times the longest text, using integer division (5 becomes
                ' 22). Each state column gets twice that width, and the gap column after each
                ' descriptor except the last gets the single width.
                PrintLine(Kan, "<col width=", Str(2 * Zeichen), "span=1>")
            Next
            If i < DesZahl Then PrintLine(Kan, "<col width=", Str(Zeichen), "span=1>")
        Next
        PrintLine(Kan, "</colgroup>")
        '-------------------------------------------------------------------------------------------
        'Puffer Ausgabe der CIM-Dezeichnung
        PrintLine(Kan, "  <tr>")
        ' First header row: a grey spacer cell, then the short descriptor name spanning all its
        ' state columns. Only the last descriptor gets a right border.
        For i = 1 To DesZahl
            'Puffer am Spaltenanfang
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-top:solid windowtext .5pt;border-right:solid windowtext .5pt'>&nbsp;</td>")
            'Namenstitel für den Kopfeintrag
            If i = DesZahl Then
                PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap colspan=", Str(ZusZahl(i)), " align='center'> <b>", DesNameK(i), "</b> </td>")
            Else
                PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt' nowrap colspan=", Str(ZusZahl(i)), " align='center'> <b>", DesNameK(i), "</b> </td>")
            End If
        Next
        PrintLine(Kan, "  </tr>")
        'Ausgabe der technischen Anzahlen
        PrintLine(Kan, "  <tr>")
        ' Second header row: a spacer, then one short state name per column. The last cell closes
        ' the right border.
        For i = 1 To DesZahl
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>&nbsp;</td>")
            For j = 1 To ZusZahl(i)
                If i = DesZahl And j = ZusZahl(i) Then
                    PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", ZusNameK(i, j), "</td>")
                Else
                    PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt' nowrap align='center'>", ZusNameK(i, j), "</td>")
                End If
            Next
        Next
        PrintLine(Kan, "  </tr>")
        '----------------------------------------------------------------------------------------------
        'die eigentliche CIM
        LA = -Max
        For i = 1 To DesZahl
            PrintLine(Kan, "  <tr>")
            'Beschriftung
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap> <b>", DesName(i), "</b> </td>")

            For j = 1 To DesZahl
                For k = 1 To ZusZahl(j)
                    ' When all self-blocks are empty, the descriptor's own block is left blank in
                    ' its label row.
                    If i = j And IstZiel = True Then 'Diagonalelementanpassung
                        If j = DesZahl And k = ZusZahl(j) Then
                            PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                        Else
                            PrintLine(Kan, "    <td></td>")
                        End If
                    Else
                        If j = DesZahl And k = ZusZahl(j) Then
                            If IstNull(i, j) = True Then
                                PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                            Else
                                PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                            End If
                        Else
                            If IstNull(i, j) = True Then
                                PrintLine(Kan, "    <td style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                            Else
                                PrintLine(Kan, "    <td>&nbsp;</td>")
                            End If
                        End If
                    End If
                Next
                ' An empty gap cell separates descriptor blocks, matching the narrow columns in
                ' the column group.
                If j < DesZahl Then PrintLine(Kan, "    <td></td>")
            Next
            'Ausgabe des Numberflags
            '********************************************************************************************************
            If NumberFlag = 2 Then
                If LA <= Max And LA > -Max Then
                    ' The value is scaled to (-1.9, 1.9]. Positive values lower the three colour
                    ' channels from 255 by 73, 48 and 120 per unit. Zero goes to the other branch
                    ' and gives "#FFFFFF".
                    SumColSpecM = 1.9 * LA / Max
                    StrSum0 = "#"
                    If SumColSpecM > 0 Then
                        StrSum0 = StrSum0 & Hex(Int(255 - 73 * SumColSpecM))
                        StrSum0 = StrSum0 & Hex(Int(255 - 48 * SumColSpecM))
                        StrSum0 = StrSum0 & Hex(Int(255 - 120 * SumColSpecM))
                    Else
                        StrSum0 = StrSum0 & Hex(Int(255 + 2 * SumColSpecM))
                        StrSum0 = StrSum0 & Hex(Int(255 + 77 * SumColSpecM))
                        ' In the negative branch only the third channel can fall below 16 (255 +
                        ' 134*(-1.9) is about 0.4), so only it is padded to two hex digits. The
                        ' other channels stay at 16 or above in both branches.
                        StrSum0 = StrSum0 & Right("0" & Hex(Int(255 + 134 * SumColSpecM)), 2)
                    End If
                    PrintLine(Kan, "  <td>&nbsp;&nbsp;&nbsp;</td><td style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt;' bgcolor='" & StrSum0 & "'>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;" & Str(LA) & "</td>")
                    LA = LA + Schritt
                Else
                    PrintLine(Kan, "  <td>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;&nbsp;&nbsp;</td><td></td>")
                End If
            End If
            '*****************************************************************************************************************
            PrintLine(Kan, "  </tr>")
            ' One row per state: its long name, then its values, indented, with a bottom border
            ' under the last state of the descriptor.
            For j = 1 To ZusZahl(i)
                PrintLine(Kan, "  <tr>")
                If j = ZusZahl(i) Then  'Puffer und Titelstring
                    PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(i, j), "</td>")
                Else
                    PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(i, j), "</td>")
                End If
                'Systembeschreibung in Tabelle ausgeben
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)
                        ' A blank self-block still gets right or bottom borders where it lies on
                        ' the table's outer edge.
                        If i = k And IstZiel = True Then 'Diagonalelementanpassung an NullMatrix
                            If k = DesZahl And l = ZusZahl(k) Then
                                If i = DesZahl And j = ZusZahl(i) Then
                                    PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                End If
                            Else
                                If i = DesZahl And j = ZusZahl(i) Then
                                    PrintLine(Kan, "    <td style='border-bottom:solid windowtext .5pt'> &nbsp; </td>")
                                Else
                                    PrintLine(Kan, "    <td> </td>")
                                End If
                            End If
                        Else
                            If IstNull(i, k) = True Then
                                ' For NumberFlag 0 or 1 the cell shows the number itself. For 2 it
                                ' shows only a background colour.
                                If NumberFlag < 2 Then
                                    PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap align='center'>", Str(CIM(i, j, k, l)), "</td>")
                                End If
                                '**********************************************************************************************************
                                If NumberFlag = 2 Then
                                    ' Uses the same colour mapping as the legend, so equal values
                                    ' share a colour with their legend entry.
                                    SumColSpecM = 1.9 * CIM(i, j, k, l) / Max
                                    StrSum0 = "#"
                                    If SumColSpecM > 0 Then
                                        StrSum0 = StrSum0 & Hex(Int(255 - 73 * SumColSpecM))
                                        StrSum0 = StrSum0 & Hex(Int(255 - 48 * SumColSpecM))
                                        StrSum0 = StrSum0 & Hex(Int(255 - 120 * SumColSpecM))
                                    Else
                                        StrSum0 = StrSum0 & Hex(Int(255 + 2 * SumColSpecM))
                                        StrSum0 = StrSum0 & Hex(Int(255 + 77 * SumColSpecM))
                                        StrSum0 = StrSum0 & Right("0" & Hex(Int(255 + 134 * SumColSpecM)), 2)
                                    End If
                                    PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap align='center' bgcolor='", StrSum0, "'>&nbsp;</td>")
                                End If
                                '********************************************************************************************************
                            Else
                                ' A block hidden by OptLeersektor keeps only the outer right and
                                ' bottom edges of the table.
                                If k = DesZahl And l = ZusZahl(k) Then
                                    If i = DesZahl And j = ZusZahl(i) Then
                                        PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                    Else
                                        PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                    End If
                                Else
                                    If i = DesZahl And j = ZusZahl(i) Then
                                        PrintLine(Kan, "    <td style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                    Else
                                        PrintLine(Kan, "    <td>&nbsp;</td>")
                                    End If
                                End If
                            End If
                        End If
                    Next
                    'Leerzellen ausgeben
                    If k < DesZahl Then
                        ' The gap cell before block k+1 takes its right border from that block, so
                        ' a border is drawn only when the next block is shown. If the next block
                        ' is a blank self-block, it gets no right border.
                        If i = k + 1 And IstZiel = True Then 'Diagonalelementanpassung an NullMatrix
                            If i = DesZahl And j = ZusZahl(i) Then
                                PrintLine(Kan, "    <td style='border-bottom:solid windowtext .5pt'> &nbsp; </td>")
                            Else
                                PrintLine(Kan, "    <td> </td>")
                            End If
                        Else
                            If i = DesZahl And j = ZusZahl(i) Then
                                If IstNull(i, k + 1) = True Then
                                    PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(Kan, "    <td style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                End If
                            Else
                                If IstNull(i, k + 1) = True Then
                                    PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(Kan, "    <td>&nbsp;</td>")
                                End If
                            End If
                        End If
                    End If
                Next
                'Ausgabe des Numberflags
                '*************************************************************************************************************
                If NumberFlag = 2 Then
                    ' In state rows only LA <= Max is checked, so the legend runs from the first
                    ' state row until it passes Max.
                    If LA <= Max Then
                        SumColSpecM = 1.9 * LA / Max
                        StrSum0 = "#"
                        If SumColSpecM > 0 Then
                            StrSum0 = StrSum0 & Hex(Int(255 - 73 * SumColSpecM))
                            StrSum0 = StrSum0 & Hex(Int(255 - 48 * SumColSpecM))
                            StrSum0 = StrSum0 & Hex(Int(255 - 120 * SumColSpecM))
                        Else
                            StrSum0 = StrSum0 & Hex(Int(255 + 2 * SumColSpecM))
                            StrSum0 = StrSum0 & Hex(Int(255 + 77 * SumColSpecM))
                            StrSum0 = StrSum0 & Right("0" & Hex(Int(255 + 134 * SumColSpecM)), 2)
                        End If
                        ' The first legend cell (descriptor 1, state 1) also gets a top border,
                        ' which closes the legend box.
                        If i = 1 And j = 1 Then
                            PrintLine(Kan, "  <td>&nbsp;&nbsp;&nbsp;</td><td style='border:solid windowtext .5pt' bgcolor='" & StrSum0 & "'>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;" & Str(LA) & "</td>")
                        Else
                            PrintLine(Kan, "  <td>&nbsp;&nbsp;&nbsp;</td><td style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt;' bgcolor='" & StrSum0 & "'>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;" & Str(LA) & "</td>")
                        End If
                        LA = LA + Schritt
                    Else
                        PrintLine(Kan, "  <td>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;&nbsp;&nbsp;</td><td></td>")
                    End If
                End If
                '***************************************************************************************************************
                PrintLine(Kan, "  </tr>")
            Next
        Next
        'Wenn noetig Bilanzzeile ausgeben
        '-----------------------------------------
        If OptExpBalRow = True Then
            ' The optional balance row is preceded by a spacer row of empty cells, one per state
            ' column plus one per descriptor.
            PrintLine(Kan, "<tr>")
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i) + 1
                    PrintLine(Kan, "<td>&nbsp;</td>")
                Next
            Next
            PrintLine(Kan, "</tr>")

            PrintLine(Kan, "<tr>")
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i) + 1
                    If i = 1 And j = 1 Then
                        ' Only the first cell carries the balance label. Every other state column
                        ' gets a bordered but empty cell, and each descriptor's first cell acts as
                        ' a gap with only a right border.
                        PrintLine(Kan, "<td bgcolor='#D0D0D0' style='border:solid windowtext .5pt'>&nbsp;<b>", X_frmSchritt_Bilanz, "</b></td>")
                    Else
                        If j > 1 Then
                            PrintLine(Kan, "<td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-top:solid windowtext .5pt'></td>")
                        Else
                            PrintLine(Kan, "<td style='border-right:solid windowtext .5pt'></td>")
                        End If
                    End If
                Next
            Next
            PrintLine(Kan, "</tr>")
        End If
        ' The closing tags are written only on the success path. On an error the partly written
        ' file is closed as is.
        PrintLine(Kan, "</table>")
        PrintLine(Kan, "</font>")
        PrintLine(Kan, "</body>")
        PrintLine(Kan, "</html>")

        FileClose(Kan)
        Exit Sub

Fehler:
        FileClose(Kan)
        MsgBox(Speicherfehler, 48)
    End Sub

    ''' <summary>
    ''' Writes a compact table with one column per descriptor. Each shows only the value from the
    ''' chosen state Wahl(i) to the chosen state Wahl(j).
    ''' </summary>
    Sub ExportBilanzSpez(ByRef FileName)
        Dim i, j, k, Kan As Integer, OK As Boolean
        On Error GoTo Fehler
        ' OK stays True only if every self-block is zero, which blanks the diagonal cells.
        OK = True
        For i = 1 To DesZahl
            For k = 1 To ZusZahl(i)
                For j = 1 To ZusZahl(i)
                    If CIM(i, k, i, j) <> 0 Then OK = False
                Next
            Next
        Next
        Kan = FreeFile()
        FileOpen(Kan, FileName, OpenMode.Output)
        PrintLine(Kan, "<html>")
        PrintLine(Kan, "<head>")
        PrintLine(Kan, "<title>CIM Name</title>")
        PrintLine(Kan, "</head>")
        PrintLine(Kan, "<body>")
        PrintLine(Kan, "<font face='Arial,Times'>")
        PrintLine(Kan, "<table align=center border='0' cellspacing='0'>")
        PrintLine(Kan, "  <tr><td style='border-right:solid windowtext .5pt'></td>")
        For i = 1 To DesZahl
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", DesNameK(i), "</td>")
        Next
        PrintLine(Kan, "  </tr>")

        PrintLine(Kan, "  <tr><td style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'></td>")
        For i = 1 To DesZahl
            ' The second header row names the chosen state of each descriptor, so Wahl must hold a
            ' valid state index for every descriptor.
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt;border-top:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", ZusNameK(i, Wahl(i)), "</td>")
        Next
        PrintLine(Kan, "  </tr>")

        For i = 1 To DesZahl
            'Zeile By Zeile Ausgeben
            PrintLine(Kan, "  <tr>")
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt;border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap>", DesName(i), ": ", ZusName(i, Wahl(i)), "</td>")
            For j = 1 To DesZahl
                If i = j And OK = True Then
                    PrintLine(Kan, "    <td align='center' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'></td>")
                Else
                    ' Exactly one of the three tests matches, so each cell is written once, with
                    ' one of three background colours for positive, zero and negative values.
                    If CIM(i, Wahl(i), j, Wahl(j)) > 0 Then PrintLine(Kan, "    <td bgcolor='#C3D69B' align='center' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>", CIM(i, Wahl(i), j, Wahl(j)), "</td>")
                    If CIM(i, Wahl(i), j, Wahl(j)) = 0 Then PrintLine(Kan, "    <td bgcolor='#DCDCDC' align='center' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>", CIM(i, Wahl(i), j, Wahl(j)), "</td>")
                    If CIM(i, Wahl(i), j, Wahl(j)) < 0 Then PrintLine(Kan, "    <td bgcolor='#FAC090' align='center' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>", CIM(i, Wahl(i), j, Wahl(j)), "</td>")
                End If
            Next
            PrintLine(Kan, "  </tr>")
        Next
        PrintLine(Kan, "</table>")
        PrintLine(Kan, "</font>")
        PrintLine(Kan, "</body>")
        PrintLine(Kan, "</html>")
        FileClose(Kan)
        Exit Sub

Fehler:
        FileClose(Kan)
        MsgBox(Speicherfehler, 48)
    End Sub
    '***************************************************************************************
    Sub ExportBilanz(ByRef FileName)
        Dim WStr$
        On Error GoTo Fehler
        Dim i, j, k, l, Zeichen, Kan, SumColSpec, SumMax As Integer
        Dim Eintrag$, hinSpalte$
        Dim IstZiel As Boolean
        Dim IstNull(DesZahl, DesZahl) As Boolean

        ' IstNull and IstZiel are built exactly as in Export: hidden empty blocks when
        ' OptLeersektor is set, and blank self-blocks when all of them are zero.
        For i = 1 To DesZahl
            For j = 1 To DesZahl
                IstZiel = True
                For k = 1 To ZusZahl(i)
                    For l = 1 To ZusZahl(j)
                        If CIM(i, k, j, l) <> 0 Then IstZiel = False
                    Next
                Next
                If OptLeersektor = True And IstZiel = True Then
                    IstNull(i, j) = False
                Else
                    IstNull(i, j) = True
                End If
            Next
        Next
        '-----------------------------------------------------------------------------------------------------------------------
        'Feststellen ob Diagonalelemente vorhanden sind
        IstZiel = True
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To ZusZahl(i)
                    If CIM(i, j, i, k) <> 0 Then IstZiel = False
                Next
            Next
        Next
        '----------------------------------------------------------------------------
        'Größe des Druckobjektes festlegen
        Zeichen = 0
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                If Len(ZusNameK(i, j)) > Zeichen Then
                    Zeichen = Len(ZusNameK(i, j))
                End If
            Next
        Next
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)
                        If Len(Str(CIM(i, j, k, l))) > Zeichen Then
                            Zeichen = Len(Str(CIM(i, j, k, l)))
                        End If
                    Next
                Next
            Next
        Next
        'Spaltensummen berechnen für SpaltenmaxFestlegung
        For i = 1 To DesZahl
            ' Column sums count toward the width only for descriptors with ZWahl(i) = 0. For the
            ' others the balance row shows "-" instead of a number.
            If ZWahl(i) = 0 Then
                For j = 1 To ZusZahl(i)
                    SumColSpec = 0
                    For k = 1 To DesZahl
                        ' The balance of target state (i, j) is the sum, over every descriptor k,
                        ' of the entry from k's chosen state. Example: with chosen-row entries 2,
                        ' -1 and 0 into that state, the sum is 1.
                        SumColSpec = SumColSpec + CIM(k, Wahl(k), i, j)
                    Next
                    If Len(Str(SumColSpec)) > Zeichen Then Zeichen = Len(Str(SumColSpec))
                Next
            End If
        Next

        'Speicherbreite der Spalten in Word festlegen
        Zeichen = 9 * Zeichen \ 2

        Kan = FreeFile()
        FileOpen(Kan, FileName, OpenMode.Output)
        PrintLine(Kan, "<html>")
        PrintLine(Kan, "<head>")
        PrintLine(Kan, "<title>CIM Name</title>")
        PrintLine(Kan, "</head>")
        PrintLine(Kan, "<body>")
        PrintLine(Kan, "<font face='Arial,Times'>")
        PrintLine(Kan, "<table align=center border='0' cellspacing='0'>")
        PrintLine(Kan, "<colgroup>")
        PrintLine(Kan, "<col>")
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                PrintLine(Kan, "<col width=", Str(2 * Zeichen), "span=1>")
            Next
            If i < DesZahl Then PrintLine(Kan, "<col width=", Str(Zeichen), "span=1>")
        Next
        PrintLine(Kan, "</colgroup>")
        '-------------------------------------------------------------------------------------------
        'Puffer Ausgabe der CIM-Dezeichnung
        PrintLine(Kan, "  <tr>")
        For i = 1 To DesZahl
            'Puffer am Spaltenanfang
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-top:solid windowtext .5pt;border-right:solid windowtext .5pt'>&nbsp;</td>")
            'Namenstitel für den Kopfeintrag
            If i = DesZahl Then
                PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap colspan=", Str(ZusZahl(i)), " align='center'> <b>", DesNameK(i), "</b> </td>")
            Else
                PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt' nowrap colspan=", Str(ZusZahl(i)), " align='center'> <b>", DesNameK(i), "</b> </td>")
            End If
        Next
        PrintLine(Kan, "  </tr>")
        'Ausgabe der technischen Anzahlen
        PrintLine(Kan, "  <tr>")
        For i = 1 To DesZahl
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>&nbsp;</td>")
            For j = 1 To ZusZahl(i)
                If i = DesZahl And j = ZusZahl(i) Then
                    PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", ZusNameK(i, j), "</td>")
                Else
                    PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt' nowrap align='center'>", ZusNameK(i, j), "</td>")
                End If
            Next
        Next
        PrintLine(Kan, "  </tr>")
        '----------------------------------------------------------------------------------------------
        'die eigentliche CIM
        For i = 1 To DesZahl
            PrintLine(Kan, "  <tr>")
            'Beschriftung
            PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap> <b>", DesName(i), "</b> </td>")

            For j = 1 To DesZahl
                For k = 1 To ZusZahl(j)
                    If i = j And IstZiel = True Then 'Diagonalelementanpassung
                        If j = DesZahl And k = ZusZahl(j) Then
                            PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                        Else
                            PrintLine(Kan, "    <td></td>")
                        End If
                    Else
                        If j = DesZahl And k = ZusZahl(j) Then
                            If IstNull(i, j) = True Then
                                PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                            Else
                                PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                            End If
                        Else
                            If IstNull(i, j) = True Then
                                PrintLine(Kan, "    <td style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                            Else
                                PrintLine(Kan, "    <td>&nbsp;</td>")
                            End If
                        End If
                    End If
                Next
                If j < DesZahl Then PrintLine(Kan, "    <td></td>")
            Next
            PrintLine(Kan, "  </tr>")
            For j = 1 To ZusZahl(i)
                'Gewaehlten Zustand hervorheben
                If j = Wahl(i) Then
                    hinSpalte = " bgcolor='#D0D0D0'"
                Else
                    hinSpalte = ""
                End If
                PrintLine(Kan, "  <tr>")
                If j = ZusZahl(i) Then  'Puffer und Titelstring
                    PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(i, j), "</td>")
                Else
                    PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(i, j), "</td>")
                End If
                'Systembeschreibung in Tabelle ausgeben
                For k = 1 To DesZahl
                    For l = 1 To ZusZahl(k)
                        If i = k And IstZiel = True Then 'Diagonalelementanpassung an NullMatrix
                            If k = DesZahl And l = ZusZahl(k) Then
                                If i = DesZahl And j = ZusZahl(i) Then
                                    PrintLine(Kan, "    <td", hinSpalte, " style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(Kan, "    <td", hinSpalte, " style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                End If
                            Else
                                If i = DesZahl And j = ZusZahl(i) Then
                                    PrintLine(Kan, "    <td", hinSpalte, " style='border-bottom:solid windowtext .5pt'> &nbsp; </td>")
                                Else
                                    PrintLine(Kan, "    <td", hinSpalte, "> &nbsp; </td>")
                                End If
                            End If
                        Else
                            ' NumberFlag 0 or 2 shows the number. No colour cells are drawn here,
                            ' unlike in Export.
                            If NumberFlag = 0 Or NumberFlag = 2 Then
                                Eintrag = Str(CIM(i, j, k, l))
                            End If
                            If NumberFlag = 1 Then
                                If CIM(i, j, k, l) > 0 Then
                                    ' NumberFlag 1 shows the magnitude as repeated signs. Example:
                                    ' -2 gives "--", 3 gives "+++" and 0 gives a non-breaking
                                    ' space.
                                    Eintrag = StrDup(Math.Abs(CIM(i, j, k, l)), "+")
                                Else
                                    Eintrag = StrDup(Math.Abs(CIM(i, j, k, l)), "-")
                                End If
                                If CIM(i, j, k, l) = 0 Then Eintrag = "&nbsp;"
                            End If
                            ' Unlike Export, the value is printed only inside visible blocks.
                            ' Hidden blocks keep just the outer table edges.
                            If IstNull(i, k) = True Then
                                PrintLine(Kan, "    <td", hinSpalte, " style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap align='center'>", Eintrag, "</td>")
                            Else
                                If k = DesZahl And l = ZusZahl(k) Then
                                    If i = DesZahl And j = ZusZahl(i) Then
                                        PrintLine(Kan, "    <td", hinSpalte, " style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                    Else
                                        PrintLine(Kan, "    <td", hinSpalte, " style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                    End If
                                Else
                                    If i = DesZahl And j = ZusZahl(i) Then
                                        PrintLine(Kan, "    <td", hinSpalte, " style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                    Else
                                        PrintLine(Kan, "    <td", hinSpalte, ">&nbsp;</td>")
                                    End If
                                End If
                            End If
                        End If
                    Next
                    'Leerzellen ausgeben
                    If k < DesZahl Then
                        ' The gap cell takes its right border from the block after it, as in
                        ' Export, and inherits the highlight of the chosen row.
                        If i = k + 1 And IstZiel = True Then 'Diagonalelementanpassung an NullMatrix
                            If i = DesZahl And j = ZusZahl(i) Then
                                PrintLine(Kan, "    <td", hinSpalte, " style='border-bottom:solid windowtext .5pt'> &nbsp; </td>")
                            Else
                                PrintLine(Kan, "    <td", hinSpalte, "> &nbsp; </td>")
                            End If
                        Else
                            If i = DesZahl And j = ZusZahl(i) Then
                                If IstNull(i, k + 1) = True Then
                                    PrintLine(Kan, "    <td", hinSpalte, " style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(Kan, "    <td", hinSpalte, " style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                End If
                            Else
                                If IstNull(i, k + 1) = True Then
                                    PrintLine(Kan, "    <td", hinSpalte, " style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(Kan, "    <td", hinSpalte, ">&nbsp;</td>")
                                End If
                            End If
                        End If
                    End If
                Next
                PrintLine(Kan, "  </tr>")
            Next
        Next
        'Markierung der gewaehlten Zustaende
        PrintLine(Kan, "  <tr><td></td>")
        ' A "v" under each column of a chosen state, with empty gap cells between descriptors to
        ' keep the columns aligned.
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                If j = Wahl(i) Then
                    PrintLine(Kan, "    <td align='center'>v</td>")
                Else
                    PrintLine(Kan, "    <td> </td>")
                End If
            Next
            If i < DesZahl Then PrintLine(Kan, "    <td></td>")
        Next
        PrintLine(Kan, "  </tr>")
        'Bilanzzeile ausgeben
        '-----------------------------------------
        PrintLine(Kan, "  <tr>")
        PrintLine(Kan, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-left:solid windowtext .5pt;border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap><b>", X_frmSchritt_Bilanz, "</b></td>")
        For i = 1 To DesZahl
            ' SumMax starts far below any sum, and the first pass finds the largest balance among
            ' the states of descriptor i before the second pass prints them.
            SumMax = -30000
            For j = 1 To ZusZahl(i)
                SumColSpec = 0
                For k = 1 To DesZahl
                    SumColSpec = SumColSpec + CIM(k, Wahl(k), i, j)
                Next
                If SumColSpec > SumMax Then SumMax = SumColSpec
            Next
            For j = 1 To ZusZahl(i)
                SumColSpec = 0
                For k = 1 To DesZahl
                    SumColSpec = SumColSpec + CIM(k, Wahl(k), i, j)
                Next
                ' A descriptor with a non-zero ZWahl shows "-" instead of its sum.
                If ZWahl(i) = 0 Then
                    WStr = Str(SumColSpec)
                Else
                    WStr = "-"
                End If
                ' NumberFlag 1 replaces numbers with tags, and this replaces the "-" as well.
                ' Every state whose sum equals the maximum gets "[+]", ties included. Example:
                ' sums 3, -1, 3 give "[+]", "[-]", "[+]". With sums -2 and -5, the first is the
                ' maximum and gets "[+]" despite being negative.
                If NumberFlag = 1 Then
                    If SumColSpec < 0 Then WStr = "[-]"
                    If SumColSpec >= 0 Then WStr = "[0]"
                    If SumColSpec = SumMax Then WStr = "[+]"
                End If
                PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-top:solid windowtext .5pt' nowrap align='center'>", WStr, "</td>")
            Next
            ' A bordered gap cell follows every descriptor except the last, matching the gap
            ' columns above.
            If i < DesZahl Then PrintLine(Kan, "    <td style='border-right:solid windowtext .5pt'> &nbsp; </td>")
        Next
        PrintLine(Kan, "  </tr>")
        PrintLine(Kan, "</table>")
        PrintLine(Kan, "</font>")
        PrintLine(Kan, "</body>")
        PrintLine(Kan, "</html>")

        FileClose(Kan)
        Exit Sub

Fehler:
        FileClose(Kan)
        MsgBox(Speicherfehler, 48)
    End Sub
    'Ende der Tabellenerstellung
#End Region

End Module
