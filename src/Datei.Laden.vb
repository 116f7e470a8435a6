Option Explicit On

Partial Module Datei
    ''' <summary>
    ''' A project as read from a file: the descriptor block that DzlSpeichern and ScwSpeichern
    ''' write, white state colours, and an empty matrix and comments of the read sizes. Nothing
    ''' global changes until Setzen, so a file that fails halfway leaves the loaded project alone.
    ''' </summary>
    Private Class Projekt
        Public n, m, Zus(200) As Integer, Lang(200), Kurz(200), ZLang(200, 9), ZKurz(200, 9), Farbe(200, 9) As String
        Public Matrix(,,,) As Integer, Text(,) As String

        ''' <summary>
        ''' Reads from the line after the stored name through the closing "#", "#". Raises error 5
        ''' unless both halves have the same 1 to 199 descriptors with 1 to 9 states each.
        ''' </summary>
        Sub New(Kanal As Integer)
            Dim ZusK(200), i, j As Integer
            ' Slots past the read ones hold "" and white as at the start: the editors grow into them.
            For i = 0 To 200
                Lang(i) = "" : Kurz(i) = ""
                For j = 0 To 9
                    ZLang(i, j) = "" : ZKurz(i, j) = "" : Farbe(i, j) = "FFFFFF"
                Next
            Next
            n = Haelfte(Kanal, " -", Lang, ZLang, Zus)
            If Haelfte(Kanal, " ", Kurz, ZKurz, ZusK) <> n Or n > 199 Or LineInput(Kanal) <> "#" Then Error 5
            For i = 1 To n
                If Zus(i) <> ZusK(i) Or Zus(i) < 1 Then Error 5
                m = Math.Max(m, Zus(i))
            Next
            If n < 1 Then Error 5
            ReDim Matrix(n, m, n, m), Text(n, n)
        End Sub

        ''' <summary>
        ''' One half of the block, up to its "#": a line "&amp;name" starts the next descriptor, every
        ''' other line is one of its states, Vorsatz (" -" long, " " short) followed by the name.
        ''' A short name "-" gives " -", so the lines are told apart by the half, not the prefix.
        ''' </summary>
        Private Shared Function Haelfte(Kanal%, Vorsatz$, Des$(), ZusN$(,), Zahl%()) As Integer
            Dim d As Integer, Zeile$ = LineInput(Kanal)
            Do Until Zeile = "#"
                If Left(Zeile, 1) = "&" Then
                    d += 1 : Des(d) = Mid(Zeile, 2)
                ElseIf d > 0 And Left(Zeile, Len(Vorsatz)) = Vorsatz Then
                    Zahl(d) += 1 : ZusN(d, Zahl(d)) = Mid(Zeile, Len(Vorsatz) + 1)
                Else
                    Error 5
                End If
                Zeile = LineInput(Kanal)
            Loop
            Return d
        End Function

        ''' <summary>
        ''' One comment of a .scw: its "#" header line, then the quoted text, which may hold commas
        ''' and line breaks.
        ''' </summary>
        Sub Kommentar(Kanal As Integer, i As Integer, t As Integer)
            If Left(LineInput(Kanal), 1) <> "#" Then Error 5
            Input(Kanal, Text(i, t))
        End Sub

        ''' <summary>Makes this the loaded project.</summary>
        Sub Setzen()
            DesZahl = n : ZusZahl = Zus : ZusZahlM = m
            DesName = Lang : ZusName = ZLang : DesNameK = Kurz : ZusNameK = ZKurz : ZusColor = Farbe
            CIM = Matrix : Texte = Text
        End Sub
    End Class

    ''' <summary>
    ''' Loads a descriptor file written by DzlSpeichern; the matrix and comments become empty and
    ''' no file name is kept. False, after a message, when the file is not such a file.
    ''' </summary>
    Function DzlLaden(ByRef DzlName) As Boolean
        Dim DateiKanal As Integer, P As Projekt
        On Error GoTo Fehler
        DateiKanal = FreeFile()
        FileOpen(DateiKanal, DzlName, OpenMode.Input)
        If LineInput(DateiKanal) <> "$ ScenarioWizard 1.0" Then MsgBox(Signaturfehler, 48) : GoTo Fehler
        LineInput(DateiKanal)                                'Dateiname
        P = New Projekt(DateiKanal)
        FileClose(DateiKanal)
        P.Setzen()
        CIMFlag = False : EssayFlag = False : DzlMod = False : CimMod = False : CIMDateiName = ""
        Return True
Fehler:
        FileClose(DateiKanal)
        MsgBox(Ladefehler, 48)
        Return False
    End Function

    ''' <summary>
    ''' Loads a project written by ScwSpeichern: its name into CIMDateiName, descriptors, colours,
    ''' matrix and comments. CIMFlag tells whether it worked; on failure the loaded project stays.
    ''' </summary>
    Sub ScwLaden(ByRef ScwName)
        Dim DateiKanal, i, k, t, l, Max As Integer, Name As String, P As Projekt, Diagonal As Boolean = True
        On Error GoTo Fehler
        If frmEdit.Visible = True Then frmEdit.Close()
        DateiKanal = FreeFile()
        FileOpen(DateiKanal, ScwName, OpenMode.Input)
        If LineInput(DateiKanal) <> "$ ScenarioWizard 4.0" Then MsgBox(Signaturfehler, 48) : GoTo Fehler
        Name = LineInput(DateiKanal)
        P = New Projekt(DateiKanal)
        For i = 1 To P.n
            For k = 1 To P.Zus(i)
                P.Farbe(i, k) = LineInput(DateiKanal)
            Next
        Next
        If LineInput(DateiKanal) <> "#" Then Error 5
        If LineInput(DateiKanal) <> "#" Then Error 5
        For i = 1 To P.n
            For k = 1 To P.Zus(i)
                For t = 1 To P.n
                    For l = 1 To P.Zus(t)
                        Input(DateiKanal, P.Matrix(i, k, t, l))
                        Max = Math.Max(Max, Math.Abs(P.Matrix(i, k, t, l)))
                        If i = t And P.Matrix(i, k, t, l) <> 0 Then Diagonal = False
                    Next
                Next
            Next
        Next
        If LineInput(DateiKanal) <> "#" Then Error 5
        P.Kommentar(DateiKanal, 0, 0)
        For i = 1 To P.n
            P.Kommentar(DateiKanal, i, 0)
        Next
        For i = 1 To P.n
            For t = 1 To P.n
                P.Kommentar(DateiKanal, i, t)
            Next
        Next
        FileClose(DateiKanal)
        P.Setzen()
        CIMDateiName = Name : CIMFlag = True : CimMod = False : DzlMod = False : EssayFlag = False
        ' CIMax, NumberFlag and Diag as CIMLaden sets them.
        CIMax = Max : Diag = If(Diagonal, 0, 1)
        If Max > 3 Then NumberFlag = 0
        For Each Text As String In Texte
            If Text <> "" Then EssayFlag = True
        Next
        frmMain.mnuKommentareZeigen.Enabled = EssayFlag
        Exit Sub
Fehler:
        FileClose(DateiKanal)
        MsgBox(Ladefehler, 48) : CIMFlag = False
    End Sub
End Module
