' For each descriptor in turn, this measures how much the set of accepted scenarios changes when
' that descriptor's impacts are left out. DescriptorWeights steps through every combination of
' states with an odometer counter. For each combination it scores every state by summing the
' impacts of the other descriptors, leaving out the current one, and keeps the combinations that
' pass the consistency and preset-state tests. The kept list is compared with SznList, which gives
' two percentages per descriptor: one from set overlap and one from the mismatch distance between
' scenarios. Both are appended to the output text box. The method reads module-level data
' (DesZahl, ZusZahl, CIM, ZWahl, SznList, SznZahl and several flags) and writes only the output
' text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module Auswertung
	
    Public Sub DescriptorWeights()
        '=========================================================
        'berechnet relative Gewichtung der Deskriptoren (DW, KW)
        '=========================================================
        Dim sHilf(200) As String
        Dim MaxIsoA As Integer
        Dim cMin() As Integer
        ' cIsoA(source, target) records which state of source is currently counted in cCrit for
        ' target, so scores can be updated by difference instead of being recomputed.
        Dim cIsoA(,) As Integer
        Dim cMinIsoA() As Integer
        ' cCrit(d, s) is the score of state s of descriptor d: the summed impacts from the current
        ' states of all descriptors except the one left out.
        Dim cCrit(,) As Integer
        ' lCanImply(d) ends True only when no descriptor other than the one left out has a nonzero
        ' impact on d.
        Dim lCanImply(199) As Boolean
        Dim lZaehler, lZaehler2, lZaehler3, lZus, lDummy, lMaxIsoAPro, lRemin As Long
        Dim bFehlt, bTest, bNeu As Boolean
        Dim ProDesFarbe, sGroesse As Single
        Dim iVist, iDesVist, iZusVist, nSzenario, iFehlProduzenten, SznProDes As Integer
        Dim strTmp As String
        Dim TMPSznProDes(10000) As String
        Dim iDesFehlProzentDW(199) As Single
        Dim iDesFehlProzentKW(199) As Single

        ReDim cMin(DesZahl)
        ReDim cIsoA(DesZahl, DesZahl)
        ReDim cMinIsoA(ZusZahlM)
        ReDim cCrit(DesZahl, ZusZahlM)

        MaxIsoA = Integer.MaxValue
        frmProgress.Show()

        'Groesse schnell berechnen
        '-------------------------
        sGroesse = 0
        For lZaehler = 1 To DesZahl
            sGroesse = sGroesse + Math.Log(ZusZahl(lZaehler))
        Next lZaehler
        If sGroesse > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
            GoTo AbSub
        End If

        lMaxIsoAPro = 1
        For lZaehler = 1 To DesZahl
            lMaxIsoAPro = lMaxIsoAPro * ZusZahl(lZaehler)
        Next lZaehler

        ' Scaled so the bar reaches 100 after DesZahl passes of lMaxIsoAPro steps each.
        ProDesFarbe = 100 / (DesZahl * lMaxIsoAPro)

        For iVist = 1 To DesZahl
            For lZaehler = 1 To DesZahl
                lCanImply(lZaehler) = True
                For lZaehler2 = 1 To DesZahl
                    If Not lZaehler2 = iVist Then
                        For lZaehler3 = 1 To ZusZahl(lZaehler)
                            For lZus = 1 To ZusZahl(lZaehler2)
                                ' With Option Strict Off, a nonzero impact value counts as True
                                ' here.
                                If CIM(lZaehler2, lZus, lZaehler, lZaehler3) Then
                                    lCanImply(lZaehler) = False
                                End If
                            Next lZus
                        Next lZaehler3
                    End If
                Next lZaehler2
            Next lZaehler
            'Erste Lösung erzeugen
            For lZaehler2 = 1 To DesZahl
                cMin(lZaehler2) = 1
            Next lZaehler2
            cMin(1) = 0
            nSzenario = 0
            'Zustandszähler für letzten Vist-Deskriptor für erste Spalte erzeugen
            For lZaehler = 1 To DesZahl
                For lZaehler2 = 1 To ZusZahl(lZaehler)
                    cCrit(lZaehler, lZaehler2) = 0
                    For lZaehler3 = 1 To DesZahl
                        If Not lZaehler3 = iVist Then
                            ' Seeds the scores for the all-ones combination, matching cIsoA being
                            ' set to 1 below.
                            cCrit(lZaehler, lZaehler2) = cCrit(lZaehler, lZaehler2) + CIM(lZaehler3, 1, lZaehler, lZaehler2)
                        End If
                    Next lZaehler3
                Next lZaehler2
            Next lZaehler
            'Zählspalten initialisieren
            For lZaehler = 1 To DesZahl
                For lZaehler2 = 1 To DesZahl
                    cIsoA(lZaehler, lZaehler2) = 1
                Next lZaehler2
            Next lZaehler
            lRemin = 10000
            For lZaehler = 1 To lMaxIsoAPro
                ' Every 10000 combinations, pending window events are processed, so a change to
                ' BreakFlag can take effect during the long loop.
                If lZaehler Mod lRemin = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
                'Fortschrittsbalken
                frmProgress.pgbAuswertung.Value = Int(ProDesFarbe * (((lMaxIsoAPro * (iVist - 1)) + lZaehler)))
                'Bei Abbruch gleich verlassen
                If BreakFlag Then
                    Exit Sub
                End If
                'dem nun folgenden Codeteil liegt eine Zweidekaden-Operation zugrunde
                cMin(1) = cMin(1) + 1
                ' This is the carry step of the counter. With states (2,3) the order is
                ' (1,1),(2,1),(1,2)...(2,3), exactly lMaxIsoAPro steps, so the last digit never
                ' needs a carry.
                For lZaehler2 = 1 To DesZahl - 1
                    If cMin(lZaehler2) > ZusZahl(lZaehler2) Then
                        cMin(lZaehler2) = 1
                        cMin(lZaehler2 + 1) = cMin(lZaehler2 + 1) + 1
                    End If
                Next lZaehler2
                'jetzt wird das Szenario ausgewertet
                bNeu = True
                For lZaehler3 = 1 To DesZahl
                    ' A descriptor with lCanImply True and no preset keeps all its scores at zero,
                    ' which cannot fail the tests, so it is skipped.
                    If Not lCanImply(lZaehler3) Or ZWahl(lZaehler3) <> 0 Then
                        For lZaehler2 = 1 To DesZahl
                            If Not lZaehler2 = iVist Then
                                If cIsoA(lZaehler2, lZaehler3) = cMin(lZaehler2) Then
                                    'nichts ändern
                                Else
                                    ' Replaces the old source state's contribution with the new
                                    ' one, for every state of the target.
                                    For lZus = 1 To ZusZahl(lZaehler3)
                                        cCrit(lZaehler3, lZus) = cCrit(lZaehler3, lZus) - CIM(lZaehler2, cIsoA(lZaehler2, lZaehler3), lZaehler3, lZus) + CIM(lZaehler2, cMin(lZaehler2), lZaehler3, lZus)
                                    Next lZus
                                    cIsoA(lZaehler2, lZaehler3) = cMin(lZaehler2)
                                End If
                            End If
                        Next lZaehler2

                        bTest = False
                        ' With KonFlag set, a combination is rejected if the chosen state's score
                        ' is negative. Otherwise it is rejected if any state beats the chosen one
                        ' by more than Imax.
                        If KonFlag Then
                            If cCrit(lZaehler3, cMin(lZaehler3)) < 0 Then
                                bTest = True
                            End If

                        Else
                            For lZus = 1 To ZusZahl(lZaehler3)
                                If cCrit(lZaehler3, lZus) > ((cCrit(lZaehler3, cMin(lZaehler3))) + Imax) Then
                                    bTest = True
                                End If
                            Next lZus

                        End If
                        ' A positive ZWahl presets the state. With ForceFlag the match alone
                        ' decides, overriding the consistency result; without it a mismatch adds a
                        ' rejection.
                        If ZWahl(lZaehler3) > 0 Then
                            If ForceFlag Then
                                If (cMin(lZaehler3) = ZWahl(lZaehler3)) Then
                                    bTest = False
                                Else
                                    bTest = True
                                End If
                            Else
                                If (cMin(lZaehler3) = ZWahl(lZaehler3)) Then
                                Else
                                    bTest = True
                                End If
                            End If

                        End If
                        If bTest Then
                            bNeu = False
                            ' Exit For stops at the first failing descriptor. Because cIsoA is
                            ' kept per target, targets skipped here are brought up to date on
                            ' their next visit.
                            Exit For
                        End If
                    End If
                Next lZaehler3
                ' At most 10000 scenarios are stored, matching the size of TMPSznProDes; further
                ' accepted ones are left out of the comparison.
                If bNeu And nSzenario < 10000 Then
                    nSzenario = nSzenario + 1
                    TMPSznProDes(nSzenario) = ""
                    For lZaehler2 = 1 To DesZahl
                        TMPSznProDes(nSzenario) = TMPSznProDes(nSzenario) & Str(cMin(lZaehler2))
                    Next lZaehler2
                End If
            Next lZaehler
            ' iDesVist counts stored scenarios that are absent from the new list; iZusVist below
            ' counts new ones that are absent from SznList.
            iDesVist = 0
            For lZaehler = 1 To SznZahl
                bFehlt = True
                For lZaehler2 = 1 To nSzenario
                    If SznList(lZaehler) = TMPSznProDes(lZaehler2) Then bFehlt = False
                Next lZaehler2
                If bFehlt Then
                    iDesVist = iDesVist + 1
                End If
            Next lZaehler
            iZusVist = 0
            For lZaehler = 1 To nSzenario
                bFehlt = True
                For lZaehler2 = 1 To SznZahl
                    If TMPSznProDes(lZaehler) = SznList(lZaehler2) Then bFehlt = False
                Next lZaehler2
                If bFehlt Then
                    iZusVist = iZusVist + 1
                End If
            Next lZaehler
            iFehlProduzenten = SznZahl - iDesVist
            ' Difference over union, as a percent. For example, SznZahl 4, nSzenario 5 and 3
            ' shared scenarios give 100*(1+2)/(4+5-3) = 50.
            iDesFehlProzentDW(iVist) = 100 * (iDesVist + iZusVist) / (SznZahl + nSzenario - iFehlProduzenten)
            iDesFehlProzentKW(iVist) = 0
            'Preise, welche niemand produziert, vergrößern die Entfernung
            For lZaehler = 1 To SznZahl
                ' Starting at DesZahl means an empty new list adds the full distance for each old
                ' scenario.
                SznProDes = DesZahl
                For lZaehler2 = 1 To nSzenario
                    lDummy = 0
                    For lZaehler3 = 1 To DesZahl
                        ' Counts the descriptors whose state differs; the minimum over all new
                        ' scenarios becomes this scenario's distance.
                        If Not Mid(SznList(lZaehler), (2 * lZaehler3), 1) = Mid(TMPSznProDes(lZaehler2), (2 * lZaehler3), 1) Then
                            lDummy = lDummy + 1
                        End If
                    Next lZaehler3
                    If lDummy < SznProDes Then
                        SznProDes = lDummy
                    End If
                Next lZaehler2
                iDesFehlProzentKW(iVist) = iDesFehlProzentKW(iVist) + SznProDes

            Next lZaehler
            'Preise, welche niemand konsumieren will, vergrößern die Entfernung
            For lZaehler = 1 To nSzenario
                SznProDes = DesZahl
                For lZaehler2 = 1 To SznZahl
                    lDummy = 0
                    For lZaehler3 = 1 To DesZahl
                        If Not Mid(TMPSznProDes(lZaehler), (2 * lZaehler3), 1) = Mid(SznList(lZaehler2), (2 * lZaehler3), 1) Then
                            lDummy = lDummy + 1
                        End If
                    Next lZaehler3
                    If lDummy < SznProDes Then
                        SznProDes = lDummy
                    End If
                Next lZaehler2
                iDesFehlProzentKW(iVist) = iDesFehlProzentKW(iVist) + SznProDes

            Next lZaehler
            ' Mean distance per scenario and per descriptor, as a percent. For example, DesZahl 3
            ' and four scenarios in total with distances summing to 2 give 100*2/4/3 = 16.7.
            iDesFehlProzentKW(iVist) = 100 * iDesFehlProzentKW(iVist) / (SznZahl + nSzenario) / DesZahl

        Next iVist
        frmProgress.Close()

        ' lDummy is reused here to hold the length of the longest descriptor name, so the colons
        ' line up.
        lDummy = 0
        For lZaehler = 1 To DesZahl
            If Len(DesName(lZaehler)) > lDummy Then lDummy = Len(DesName(lZaehler))
        Next lZaehler
        strTmp = vbCrLf & frmMain.mnuDesPower.Text & ":" & vbCrLf & StrDup(Len(frmMain.mnuDesPower.Text) + 1, "-") + vbCrLf

        For lZaehler = 1 To DesZahl
            ' Each row holds the name, then the overlap percentage, then the distance percentage.
            strTmp = strTmp & DesName(lZaehler).PadRight(lDummy) & ": " & VB.Format(iDesFehlProzentDW(lZaehler), "000.0") & " %  " & VB.Format(iDesFehlProzentKW(lZaehler), "000.0") & " %" & vbCrLf
        Next lZaehler
        frmSAusgabe.txtAusgabe.Text = frmSAusgabe.txtAusgabe.Text & strTmp

AbSub:
    End Sub

End Module
