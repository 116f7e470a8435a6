' Evaluates a cross-impact matrix CIM over DesZahl descriptors, each with ZusZahl states, together
' with the scenarios in SznList, where a scenario's state for descriptor d is the single digit at
' character 2*d. SystemGrid plots each descriptor on frmGrafik by its summed outgoing and incoming
' impacts. Raumgewichte_Test and Raumgewichte both write one weight per scenario into the shared
' gList: the first from pairwise agreement between scenarios, the second by enumerating every
' state combination. BookOfReasons writes four linked HTML pages under SystemPfad and shows them
' as a frameset, and BookOfReasons_Link builds link wrappers into the explanation page. TIS sums a
' scenario's internal impacts, while SystemGrid reads the global Wahl that BookOfReasons
' overwrites scenario by scenario.
Partial Module Auswertung

  ' -----------------------------------------------------------------
  ' SystemGrid
  ' ---
  ' Druck einer Systemebene
  ' -----------------------------------------------------------------
  Public Sub SystemGrid()
    Dim i, reihe, j, k, rs, bx, hx, mx, nl, Ni1, x, hrz As Integer
    ' Bmax(i) holds descriptor i's outgoing (active) sum and MaxSumK(i) its incoming (passive)
    ' sum, indexed 1..DesZahl, so DesZahl must stay below 200.
    Dim Bmax(199), MaxSumK(199) As Single
    Dim [Step], SumK, Wert, BMa, chc, rx As Single
    Dim StrK As String
    Dim DeGri As Pen, DeFon As Font
    Dim myGraphics As System.Drawing.Graphics
    DeGri = New Pen(Color.Black)

    myGraphics = frmGrafik.CreateGraphics()
    DeFon = frmGrafik.Font

    With frmGrafik
      .Text = frmMain.mnuSystemGrid.Text & " " & CIMDateiName
    End With
    myGraphics.Clear(Color.White)
    Dim myBrush As Brush = System.Drawing.Brushes.Black
    BMa = 0
    Dim g As SizeF
    ' With the step window open and hidden rows checked, only the chosen state pair from Wahl
    ' counts and only positive impacts add up. Otherwise every state pair contributes its absolute
    ' value, averaged over ZusZahl(i)*ZusZahl(reihe) pairs: 2 and 3 states whose absolute values
    ' total 12 add 12/6 = 2.
    If frmSchritt.Visible And frmSchritt.chkHiddenRows.Checked Then
      For i = 1 To DesZahl
        SumK = 0
        For reihe = 1 To DesZahl
          Wert = CIM(i, Wahl(i), reihe, Wahl(reihe))
          If Wert > 0 Then SumK = SumK + Wert
        Next reihe
        Bmax(i) = SumK
        If SumK > BMa Then BMa = SumK
        SumK = 0
        For reihe = 1 To DesZahl
          ' Swapped indices: the same loop now collects the impacts that descriptor i receives.
          Wert = CIM(reihe, Wahl(reihe), i, Wahl(i))
          If Wert > 0 Then SumK = SumK + Wert
        Next reihe
        MaxSumK(i) = SumK
        If SumK > BMa Then BMa = SumK
      Next i
    Else
      For i = 1 To DesZahl
        SumK = 0
        For reihe = 1 To DesZahl
          Wert = 0
          For j = 1 To ZusZahl(i)
            For k = 1 To ZusZahl(reihe)
              Wert = Wert + Math.Abs(CIM(i, j, reihe, k))
            Next k
          Next j
          SumK = SumK + Wert / (ZusZahl(i) * ZusZahl(reihe))
        Next reihe
        Bmax(i) = SumK
        If SumK > BMa Then BMa = SumK
        SumK = 0
        For reihe = 1 To DesZahl
          Wert = 0
          For j = 1 To ZusZahl(i)
            For k = 1 To ZusZahl(reihe)
              Wert = Wert + Math.Abs(CIM(reihe, k, i, j))
            Next k
          Next j
          SumK = SumK + Wert / (ZusZahl(i) * ZusZahl(reihe))
        Next reihe
        MaxSumK(i) = SumK
        If SumK > BMa Then BMa = SumK
      Next i

    End If

    ' BMa is the largest sum on either axis, and the 5% margin keeps the biggest point off the
    ' frame edge.
    BMa = 1.05 * BMa

    ' The frame spans 10% to 90% horizontally and 5% to 80% vertically, and every later position
    ' is a fraction of these same sizes.
    bx = frmGrafik.Height : hx = frmGrafik.Height : mx = 0.1 * bx : nl = 0.05 * hx : x = 0.8 * bx : hrz = 0.75 * hx
    myGraphics.DrawRectangle(DeGri, mx, nl, x, hrz)
    ' Tick spacing grows with the scale so labels stay sparse. BMa 20 gives step 5 and rs =
    ' Int(20/5) = 4 ticks at 5, 10, 15 and 20, while BMa 0 gives no ticks at all.
    [Step] = 1
    If BMa >= 7 Then [Step] = 2
    If BMa >= 14 Then [Step] = 5
    If BMa >= 35 Then [Step] = 10
    If BMa >= 70 Then [Step] = 25
    If BMa >= 175 Then [Step] = 50
    rs = Int(BMa / [Step])
    For i = 1 To rs
      StrK = Format([Step] * i, "##0")
      g = myGraphics.MeasureString(StrK, DeFon)
      ' Each tick value gets marks on the bottom and top edges with a label below, and the same
      ' value marks both side edges with a label on the left.
      mx = 0.1 * bx + 0.8 * bx * [Step] * i / BMa : nl = 0.05 * hx
      myGraphics.DrawLine(DeGri, mx, nl, mx, nl + 10)
      nl = 0.8 * hx
      myGraphics.DrawLine(DeGri, mx, nl, mx, nl - 10)
      myGraphics.DrawString(StrK, DeFon, myBrush, mx - g.Width / 2, nl + 5)
      mx = 0.1 * bx : nl = 0.8 * hx - 0.75 * hx * [Step] * i / BMa
      myGraphics.DrawLine(DeGri, mx, nl, mx + 10, nl)
      myGraphics.DrawString(StrK, DeFon, myBrush, mx - g.Width - 5, nl - g.Height / 2)
      mx = 0.9 * bx : myGraphics.DrawLine(DeGri, mx, nl, mx - 10, nl)
    Next i
    StrK = X_SystemGrid_Passive
    g = myGraphics.MeasureString(StrK, DeFon)
    mx = 0.1 * bx + x / 2 - g.Width / 2 : nl = 0.85 * hx
    myGraphics.DrawString(StrK, DeFon, myBrush, mx, nl)
    StrK = X_SystemGrid_Active
    mx = 0.1 * bx : nl = 0.01 * hx
    myGraphics.DrawString(StrK, DeFon, myBrush, mx, nl)

    ' Each short name is centred at (passive sum, active sum) scaled by BMa. When BMa is 0 the
    ' division is skipped and every name sits at the lower-left corner.
    For i = 1 To DesZahl
      If BMa > 0 Then
        mx = 0.1 * bx + 0.8 * bx * MaxSumK(i) / BMa : nl = 0.8 * hx - 0.75 * hx * Bmax(i) / BMa
      Else
        mx = 0.1 * bx : nl = 0.8 * hx
      End If
      StrK = DesNameK(i)
      g = myGraphics.MeasureString(StrK, DeFon)
      myGraphics.DrawString(StrK, DeFon, myBrush, mx - g.Width / 2, nl - g.Height / 2)
    Next i
    mx = 0.95 * bx : nl = 0.05 * hx
    ' The legend needs DesZahl lines of 1.2 times the text height. If that exceeds the form
    ' height, the font shrinks one point at a time, down to SGrad-4, with tighter spacing, and
    ' replaces frmGrafik.Font.
    g = myGraphics.MeasureString("Ay", DeFon)
    Ni1 = 1.2 * g.Height
    If DesZahl * Ni1 > hx Then
      frmGrafik.Font = New Font("Arial", SGrad - 1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
      DeFon = frmGrafik.Font
      g = myGraphics.MeasureString("Ay", DeFon)
      Ni1 = 1.2 * g.Height
    End If
    If DesZahl * Ni1 > hx Then
      frmGrafik.Font = New Font("Arial", SGrad - 2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
      DeFon = frmGrafik.Font
      g = myGraphics.MeasureString("Ay", DeFon)
      Ni1 = 1.1 * g.Height
    End If
    If DesZahl * Ni1 > hx Then
      frmGrafik.Font = New Font("Arial", SGrad - 3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
      DeFon = frmGrafik.Font
      g = myGraphics.MeasureString("Ay", DeFon)
      Ni1 = 1.0 * g.Height
    End If
    If DesZahl * Ni1 > hx Then
      frmGrafik.Font = New Font("Arial", SGrad - 4, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
      DeFon = frmGrafik.Font
      g = myGraphics.MeasureString("Ay", DeFon)
      Ni1 = 1.0 * g.Height
    End If
    rx = 0
    ' The first legend column holds the short names, and rx records the widest one so the second
    ' column starts right after it.
    For i = 1 To DesZahl
      StrK = DesNameK(i)
      g = myGraphics.MeasureString(StrK, DeFon)
      chc = g.Width
      If chc > rx Then rx = chc
      myGraphics.DrawString(StrK, DeFon, myBrush, mx, nl)
      nl = nl + Ni1
    Next i
    chc = 0
    nl = 0.05 * hx
    For i = 1 To DesZahl
      StrK = ":  " & DesName(i)
      g = myGraphics.MeasureString(StrK, DeFon)
      If g.Width > chc Then chc = g.Width
      myGraphics.DrawString(StrK, DeFon, myBrush, mx + rx, nl)
      nl = nl + Ni1
    Next i
    ' The form width is only ever reduced, to end 25 units past the widest full name.
    rx = mx + rx + chc + 25
    If frmGrafik.Width > rx Then frmGrafik.Width = rx
    ' Only the pen and graphics created here are disposed; DeFon is the form's own font and is
    ' kept.
    DeGri.Dispose()
    myGraphics.Dispose()

  End Sub

  ''' <summary>
  ''' Weights each scenario by how little it shares its states with the other scenarios.
  ''' </summary>
  Public Sub Raumgewichte_Test()

    '---------------------
    '| Dim and set values
    '---------------------

    Dim a(SznZahl, SznZahl) As Integer
    ' ReDim discards any earlier weights, and gList is then indexed 1..SznZahl.
    ReDim gList(SznZahl)
    Dim d As Integer
    Dim i As Integer
    Dim k As Integer
    Dim Sum As Single
    Dim lineEq As Integer
    Dim Z1 As Single

    '---------------------
    '| Main part
    '---------------------

    For i = 1 To SznZahl - 1
      ' a(i,k) counts descriptors whose state character is equal in scenarios i and k; states
      ' 1,2,3 against 1,2,1 give 2. The matrix is symmetric and the diagonal stays 0, so a
      ' scenario never counts against itself.
      a(i, i) = 0
      For k = i + 1 To SznZahl
        lineEq = 0
        For d = 1 To DesZahl
          If (Mid(SznList(i), 2 * d, 1) = Mid(SznList(k), 2 * d, 1)) Then
            lineEq = lineEq + 1
          End If
        Next d
        a(i, k) = lineEq
        a(k, i) = lineEq
      Next k
    Next i

    Sum = 0
    For i = 1 To SznZahl
      Z1 = 0
      For k = 1 To SznZahl
        Z1 = Z1 + a(i, k)
      Next k
      ' Each weight is the reciprocal of the scenario's total overlap and is then scaled so all
      ' weights sum to about 1000. For row sums 4, 2 and 2 this gives 0.25, 0.5 and 0.5, which
      ' scale to 200, 400 and 400. A scenario that shares no state with any other, or the only
      ' one, counts as overlap 1, so its weight stays finite.
      If Z1 = 0 Then Z1 = 1
      gList(i) = 1 / Z1
      Sum = Sum + gList(i)
    Next i
    For i = 1 To SznZahl
      gList(i) = Int(1000 * gList(i) / Sum + 0.5)
    Next i

  End Sub

  ' ----------------------------------------------------------------
  ' Raumgewichte
  ' ---
  ' Ermittlung der Raumgewichte
  ' ----------------------------------------------------------------
  Public Sub Raumgewichte()

    Dim Con(199) As Integer, Con_E(10000) As Integer, Count As Long, Anzahl_E As Long
    Dim E As Long, D As Long, I As Long, Treffer As Long, Zaehler As Long
    Dim Max As Long, Proz As Single

    ' gList gets up to 10000 scenario slots. Outside Solver mode this ReDim only clears it.
    ReDim gList(10000)
    frmProgress.Show()

    ' Solver mode walks every combination of descriptor states, Anzahl_E being the product of
    ' ZusZahl (2*3*4 = 24), and Proz turns the counter into a 0 to 100 progress value.
    If Solver Then
      Anzahl_E = 1
      For E = 1 To DesZahl
        Anzahl_E = Anzahl_E * ZusZahl(E)
      Next
      Proz = 100 / Anzahl_E
      For I = 1 To SznZahl
        gList(I) = 0
      Next
      ' Con works as an odometer over states, and Con(1) starts at 0 so that the first increment
      ' yields all ones.
      ReDim Con(DesZahl)
      For D = 1 To DesZahl
        Con(D) = 1
      Next
      Con(1) = 0

      For Count = 1 To Anzahl_E

        frmProgress.pgbAuswertung.Value = Int(Proz * Count)
        ' BreakFlag leaves at once and keeps the partial weights.
        If BreakFlag = True Then Exit Sub

        ' Increment with carry from the low digit upward. Because D ascends, a carry made at D is
        ' checked again at D+1 in the same pass. With ZusZahl 2 and 3 the sequence is (1,1),
        ' (2,1), (1,2), (2,2), (1,3), (2,3).
        Con(1) = Con(1) + 1
        For D = 1 To DesZahl - 1
          If Con(D) > ZusZahl(D) Then
            Con(D) = 1
            Con(D + 1) = Con(D + 1) + 1
          End If
        Next

        ' The first pass finds the best match count Max and how many scenarios reach it. Max
        ' starts at -1 so that even zero matches set it.
        Max = -1
        Zaehler = 0
        For I = 1 To SznZahl
          Treffer = 0
          For E = 1 To DesZahl
            If Val(Mid(SznList(I), 2 * E, 1)) = Con(E) Then
              Treffer = Treffer + 1
            End If
          Next
          If Treffer = Max Then Zaehler = Zaehler + 1
          If Treffer > Max Then
            Zaehler = 1
            Max = Treffer
          End If
        Next
        ' The second pass splits one unit of weight evenly among the tied best scenarios, so
        ' matches of 4, 4 and 2 give 0.5 to each of the first two. A full run makes the weights
        ' total Anzahl_E.
        For I = 1 To SznZahl
          Treffer = 0
          For E = 1 To DesZahl
            If Val(Mid(SznList(I), 2 * E, 1)) = Con(E) Then
              Treffer = Treffer + 1
            End If
          Next
          If Treffer = Max Then
            gList(I) = gList(I) + 1 / Zaehler
          End If
        Next

      Next
    End If

  End Sub

  ' -----------------------------------------------------------------
  ' BookOfReasons
  ' ---
  ' Kombinierte Übersicht ueber alle Begründungsstrukturen
  ' -----------------------------------------------------------------

  Public Sub BookOfReasons()
    Dim i, h, j, k, BaeZahl, i2, Lf As Integer
    Dim AusS, AusD, BaeExt, Cr As String
    Dim Anfrage As Boolean
    Cr = Chr(13) + Chr(10)

    Lf = FreeFile()
    ' Each scenario entry links to anchor "s" & Str(i) in the descriptor page, opened in the frame
    ' named Descriptors. Str puts a space before positive numbers, and the anchor uses the same
    ' Str form, so both match.
    FileOpen(Lf, SystemPfad & "/tmp_scenarios.htm", OpenMode.Output)
    PrintLine(Lf, "<html><body style='background-color:#F9FBF0'><font face='Arial'><table width='100%' cellpadding=5><tr><td bgcolor='#408080'><font face='Arial'><center><b>Scenarios</b></center></font></td></tr></table>")
    PrintLine(Lf, "<br><center><table border=1 cellpadding=5>")
    For i = 1 To SznZahl
      PrintLine(Lf, "<tr><td bgcolor='#DDDDDD'><font size=-1><a href='" & SystemPfad & "/tmp_descriptors.htm#s" & Str(i) & "' target='Descriptors'>Scenario no." & Str(i) & "</a></font></td></tr>")
    Next i
    PrintLine(Lf, "</center></table></font></body></html>")
    FileClose(Lf)

    Lf = FreeFile()
    FileOpen(Lf, SystemPfad & "/tmp_descriptors.htm", OpenMode.Output)
    PrintLine(Lf, "<html><font face='Arial'><table width='100%' cellpadding=5><tr><td bgcolor='#408080'><center><b>Descriptors</b></center></td></tr></table>")
    PrintLine(Lf, "<center>")
    ' Decoding each scenario into the global Wahl overwrites it, so after the loop Wahl holds the
    ' last scenario's states.
    For i = 1 To SznZahl
      For j = 1 To DesZahl
        Wahl(j) = Val(Mid(SznList(i), 2 * j, 1))
      Next j
      PrintLine(Lf, "<a name='s" & Str(i) & "'>&nbsp;</a><br>")
      PrintLine(Lf, "<table border=1 cellpadding=5>")
      PrintLine(Lf, "<tr><td bgcolor='#000000' colspan=2><font color='#FFFFFF' size=-1>Scenario no." + Str(i) + "</font></td></tr>")
      For j = 1 To DesZahl
        ' Each descriptor name links to anchor d<i>_<j> in the diagram page, with Trim on both
        ' sides, and shows the name of the scenario's chosen state.
        PrintLine(Lf, "<tr><td bgcolor='#DDDDDD'><font size=-1><a href='" & SystemPfad & "/tmp_main.htm#d" + Trim(Str(i)) + "_" + Trim(Str(j)) & "' target='Diagrams'>" + DesName(j) + "</a></font></td><td bgcolor='#FFFFD0'><font size=-1>" + ZusName(j, Wahl(j)) + "</font></td></tr>")
      Next j
      PrintLine(Lf, "</table><br>")
    Next i
    PrintLine(Lf, "</center></font></html>")
    FileClose(Lf)

    Lf = FreeFile()
    FileOpen(Lf, SystemPfad & "/tmp_main.htm", OpenMode.Output)
    PrintLine(Lf, "<html><font face='Arial'><table width='100%' cellpadding=5><tr><td bgcolor='#408080'><center><b>Impact Diagrams</b></center></td></tr></table>")

    ' The whole diagram page is built in BaeExt and printed once at the end.
    BaeExt = ""
    For i2 = 1 To SznZahl
      For i = 1 To DesZahl
        Wahl(i) = Val(Mid(SznList(i2), 2 * i, 1))
      Next i
      BaeExt = BaeExt & "<table><tr><td><br><br>"
      BaeExt = BaeExt & "<br><b>Scenario no." + Str(i2) + "</b><br><br>"
      For j = 1 To DesZahl
        ' Only descriptors with more than one state are shown, and while ForceFlag is set, those
        ' with a nonzero ZWahl are skipped.
        If ZusZahl(j) > 1 And (ZWahl(j) = 0 Or Not ForceFlag) Then
          AusD = "d" + Trim(Str(i2)) + "_" + Trim(Str(j))
          BaeExt = BaeExt & "<br><b><a name='" + AusD + "'>Descriptor</a> '" + DesName(j) + "'</b><br>"
          ' Anfrage stays True only if no descriptor has any nonzero impact on any state of j,
          ' whatever the scenario.
          Anfrage = True
          For h = 1 To DesZahl
            For k = 1 To ZusZahl(h)
              For i = 1 To ZusZahl(j)
                If CIM(h, k, j, i) <> 0 Then Anfrage = False
              Next i
            Next k
          Next h
          If Anfrage Then
            BaeExt = BaeExt & "Descriptor '" + DesName(j) + "' isn't object to any influence excerted by other descriptors.' <br>"
          Else
            ' Positive influencers are listed first and negative ones are appended after index k,
            ' filling entries 1..Z_Diag. For example, +2 from descriptor 1, -1 from 3 and +1 from
            ' 4 give sources 1, 4, 3 and Z_Diag 3.
            BaeZahl = 0
            For h = 1 To DesZahl
              If CIM(h, Wahl(h), j, Wahl(j)) > 0 Then
                BaeZahl = BaeZahl + 1
                G_Diag(BaeZahl) = h
                P_Diag(BaeZahl) = 1
                B_Diag(BaeZahl) = CIM(h, Wahl(h), j, Wahl(j))
              End If
            Next h
            k = BaeZahl
            BaeZahl = 0
            For h = 1 To DesZahl
              If CIM(h, Wahl(h), j, Wahl(j)) < 0 Then
                BaeZahl = BaeZahl + 1
                G_Diag(k + BaeZahl) = h
                P_Diag(k + BaeZahl) = -1
                B_Diag(k + BaeZahl) = CIM(h, Wahl(h), j, Wahl(j))
              End If
            Next h
            Z_Diag = k + BaeZahl
            ' Slot 0 carries the target descriptor, and below it the net sum, which is 2 in the
            ' example.
            G_Diag(0) = j
            Dim Sum As Integer
            Sum = 0
            For h = 1 To DesZahl
              Sum = Sum + CIM(h, Wahl(h), j, Wahl(j))
            Next h
            If Sum > 0 Then
              AusS = "+"
            Else
              AusS = ""
            End If
            ' Only 1 to 10 influences are drawn. The arrays and Z_Diag must be filled before
            ' TabDiag(1), and its text is then taken from T_Diag.
            If Z_Diag = 0 Then BaeExt = BaeExt & "<br> - No influences - <br><br>"
            If Z_Diag > 10 Then BaeExt = BaeExt & "<br> - Too much influences - <br>"
            If Z_Diag > 0 And Z_Diag < 11 Then
              B_Diag(0) = Sum
              TabDiag(1)
              BaeExt = BaeExt & T_Diag
            End If
          End If
        End If
      Next j
      BaeExt = BaeExt & "</td></tr></table>" & Cr & Cr
    Next i2
    Print(Lf, BaeExt)
    PrintLine(Lf, "</html>")
    FileClose(Lf)


    '   expl.htm

    Lf = FreeFile()
    FileOpen(Lf, SystemPfad & "/tmp_explanations.htm", OpenMode.Output)
    PrintLine(Lf, "<html><font face='Arial'><table width='100%' cellpadding=5><tr><td bgcolor='#408080'><center><b>Explanations</b></center></td></tr></table>")
    PrintLine(Lf, "<font size='-1'>")
    ' Anchor e<j> carries descriptor j's text Texte(j,0), and anchor e<j>_<k> carries the text for
    ' j's impact on k. Self-pairs appear only when Diag is 1.
    For j = 1 To DesZahl
      PrintLine(Lf, "<a name='e" + Trim(Str(j)) + "'>&nbsp;</a><br>")
      PrintLine(Lf, "<b>" + DesName(j) + "</b><br>")
      PrintLine(Lf, Texte(j, 0) + "<br>" + Cr)
    Next j
    For j = 1 To DesZahl
      For k = 1 To DesZahl
        If (j <> k) Or (Diag = 1) Then
          PrintLine(Lf, "<a name='e" + Trim(Str(j)) + "_" + Trim(Str(k)) + "'>&nbsp;</a><br>")
          PrintLine(Lf, "<b>" + DesName(j) + "<br>")
          PrintLine(Lf, "impacts on <br>")
          PrintLine(Lf, DesName(k) + "</b><br>")
          PrintLine(Lf, Texte(j, k) + "<br>" + Cr)
        End If
      Next k
    Next j
    PrintLine(Lf, "</font></font></html>")
    FileClose(Lf)

    '    index.htm

    BaeExt = "<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 4.01 Frameset//EN'" + Cr
    ' The frameset puts the scenario list on the left, descriptors above diagrams in the middle,
    ' and explanations on the right. Its frame names match the link targets, and it goes straight
    ' to the browser control instead of to disk.
    BaeExt = BaeExt + "'http://www.w3.org/TR/html4/frameset.dtd'>" + Cr
    BaeExt = BaeExt + "<html>" + Cr
    BaeExt = BaeExt + "<frameset cols='25%,*,25%'>" + Cr
    BaeExt = BaeExt + "<frame src='" & SystemPfad & "/tmp_scenarios.htm'>" + Cr
    BaeExt = BaeExt + "  <frameset rows='40%,60%'>" + Cr
    BaeExt = BaeExt + "    <frame src='" & SystemPfad & "/tmp_descriptors.htm' name='Descriptors'>" + Cr
    BaeExt = BaeExt + "    <frame src='" & SystemPfad & "/tmp_main.htm' name='Diagrams'>" + Cr
    BaeExt = BaeExt + "  </frameset>" + Cr
    BaeExt = BaeExt + "  <frame src='" & SystemPfad & "/tmp_explanations.htm' name='Explanations'>" + Cr
    BaeExt = BaeExt + "</frameset>" + Cr
    BaeExt = BaeExt + "</html>" + Cr

    With frmKomment
      .Show()
      ' The window is sized and placed relative to frmMain: 90% wide from 5% in, and 85% high from
      ' 2% down.
      .Width = 0.9 * frmMain.Width
      .Left = 0.05 * frmMain.Width
      .Height = 0.85 * frmMain.Height
      .Top = 0.02 * frmMain.Height
      .Text = X_BookOfReasons_02
      .webKomment.DocumentText = BaeExt
    End With

  End Sub

  ''' <summary>
  ''' Sets the shared Link1/Link2 wrapper. With Q = 1 it is an anchor to explanation e&lt;S&gt; that
  ''' opens in the Explanations frame; otherwise both are empty, so wrapped text stays plain.
  ''' </summary>
  Public Sub BookOfReasons_Link(ByVal Q As Integer, ByVal S As Integer)
    If Q = 1 Then ' Link
      Link1 = "<a href='" & SystemPfad & "/tmp_explanations.htm#e" & Trim(Str(S)) & "' target='Explanations'>"
      Link2 = "</a>"
    Else
      Link1 = ""
      Link2 = ""
    End If
  End Sub
  ' -----------------------------------------------------------------
  ' TIS = gesamte Einflussstärke eines Szenarios
  ' ---
  ' Prognose nach der Einfluß-Methode
  ' -----------------------------------------------------------------
  Public Function TIS(ByVal S As Integer) As Integer
    Dim h, k, IStaerke As Integer
    Dim Wahlv(199) As Integer
    ' States go into the local Wahlv, so the global Wahl is left untouched.
    For k = 1 To DesZahl
      Wahlv(k) = Val(Mid(SznList(S), 2 * k, 1))
    Next k
    IStaerke = 0
    ' Sums CIM over every ordered descriptor pair, diagonal included: an impact of 2 from
    ' descriptor 1 on 2 and -1 back, with all others 0, gives 1.
    For k = 1 To DesZahl
      For h = 1 To DesZahl
        IStaerke = IStaerke + CIM(k, Wahlv(k), h, Wahlv(h))
      Next h
    Next k
    TIS = IStaerke
  End Function

End Module
