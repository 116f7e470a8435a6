' Writes a run summary and a list of scenarios, either to a text file (Protokoll_Datei) or into
' the output window frmSAusgabe (Protokoll_Fenster), reading only module-level state that is set
' elsewhere. Both methods first describe the problem settings: the header-limit case, the
' optimisation criterion, the Monte-Carlo count, the filter threshold and the forced-choice
' vector. They then emit up to three scenario layouts: one line per scenario for OptAus1/OptAus4,
' and per-scenario blocks with short (OptAus2) or full (OptAus3) level names. Both methods also
' change shared state: they clear FilterFlag after reporting it and lower SznZahl from 10000 to
' 9999. Whichever runs second therefore prints neither the filter line nor the limit notice. The
' file variant prints each piece as soon as it is built, while the window variant collects
' everything into one string.
Partial Module Auswertung

    Public Sub Protokoll_Datei()

		'' Variablendefinition
		Dim h, i, j, k As Long
		' Sentinel value 2147483647: a KO entry equal to it is printed as a dash instead of a
		' number.
		Dim m As Long = 2147483647
		Dim MLast As Long
		Dim MLastK As Long
		Dim FN As Long
		Dim p As Integer
		Dim FlagGew As Boolean
		Dim txt As String
		Dim Ausg As String
		Dim Dum1, Dum2 As String
		'----------------------------------------------------------------------------------------
		'' Datei anmelden
		FN = FreeFile()
		' OpenMode.Output creates the file or truncates an existing one, and FN stays reserved
		' until FileClose at the end. Print adds no line break of its own, so every chunk written
		' below carries its own vbNewLine.
		FileOpen(FN, ProtName, OpenMode.Output)

		'' --- Daten zum Problem ausgeben
		''      h. Vorgabedesskriptoren vorhanden
		Ausg = X_frmSAusgabe_Proto1 & CIMDateiName & ":" & vbNewLine
		''
		''      i. Kopfettikettenschranken nach Standard, individuell oder keine
		If (KonFlag = False) And (Imax = 0) Then Ausg = Ausg & X_frmSAusgabe_Proto2 & vbNewLine
		If KonFlag = True Then Ausg = Ausg & X_frmSAusgabe_Proto3 & vbNewLine
		' KonFlag takes precedence, and otherwise Imax zero or positive picks the line. Str adds a
		' leading space for non-negative values, so Imax = 3 prints as " 3".
		If (KonFlag = False) And (Imax > 0) Then Ausg = Ausg & X_frmSAusgabe_Proto4 & Str(Imax) & vbNewLine
		''
		''      j. Optimierungskriterium
		If (FlagBasic = False) And (OptWeight = 2) Then Ausg = Ausg & X_frmOptAus_Gewicht_b & vbNewLine
		' The OptSuk sub-option is appended only for criterion 3 without FlagBasic. An OptSuk
		' outside 1 to 4 leaves the label empty but still ends the line.
		If ((FlagBasic = False) And (OptWeight = 3)) Then
			Ausg = Ausg & X_frmOptAus_Gewicht_c & ", " & X_frmOptAus_Suk & ": "
			If OptSuk = 1 Then Ausg = Ausg & X_frmOptAus_Suk1
			If OptSuk = 2 Then Ausg = Ausg & X_frmOptAus_Suk2
			If OptSuk = 3 Then Ausg = Ausg & X_frmOptAus_Suk3
			If OptSuk = 4 Then Ausg = Ausg & X_frmOptAus_Suk4
			Ausg = Ausg & vbNewLine
		End If
		''
		''		k. Monte-Carlo - Zahl
		If Solver = False Then Ausg = Ausg & X_frmSAusgabe_Proto15 & " " & Format(N_MonteCarlo, "") & vbNewLine
		''
		''      l. Ausfilterung
		If FilterFlag Then
			Ausg = Ausg & X_frmSAusgabe_Proto14 & Str(WTmin) & vbNewLine
			' Clearing FilterFlag means that later calls of either method omit the filter line
			' until FilterFlag is set again.
			FilterFlag = False
		End If
		''
		'' --- Erzwingung und Verbot
		Ausg = Ausg & vbNewLine
		FlagGew = False
		' FlagGew becomes True if at least one ZWahl entry is positive, and only then is the whole
		' ZWahl vector listed.
		For h = 1 To DesZahl
			If ZWahl(h) > 0 Then FlagGew = True				' Desk mit Wahlzwang vorhanden?
		Next h

		If FlagGew Then
			If ForceFlag Then txt = X_frmSAusgabe_Proto6 Else txt = X_frmSAusgabe_Proto6a
			Ausg = Ausg & txt & vbNewLine
			For h = 1 To DesZahl
				' Str gives each non-negative value a leading space, so ZWahl = 0, 2, 1 prints as
				' " 0 2 1" on one line.
				Ausg = Ausg & Str(ZWahl(h))
			Next h
			Ausg = Ausg & vbNewLine
		End If
		Ausg = Ausg & vbNewLine
		''
		'' --- Drucken Text
		If SznZahl = 10000 Then
			' The shared SznZahl itself is lowered, so the notice appears only on the first call,
			' and every loop below stops at 9999.
			SznZahl = 9999
			Ausg = Ausg & X_frmSAusgabe_Proto7 & vbNewLine
			Ausg = Ausg & vbNewLine
		End If

		Print(FN, Ausg)
		'----------------------------------------------------------------------------------------

		'' --- Szenarien in Diskett drucken
		Ausg = ""
		' With NumberFlag 0 or 2, one of four headers is chosen by Imax (zero or positive) and
		' OptWeight (1 or higher). Any other NumberFlag gets Proto20, and the scenario lines then
		' carry no numeric columns.
		If (OptAus1 = True) Or (OptAus4 = True) Then
			''
			'' --- Kopfzeile
			If (NumberFlag = 0) Or (NumberFlag = 2) Then
				If (Imax = 0) And (OptWeight > 1) Then Ausg = Ausg & X_frmSAusgabe_Proto8 & vbNewLine
				If (Imax = 0) And (OptWeight = 1) Then Ausg = Ausg & X_frmSAusgabe_Proto18 & vbNewLine
				If (Imax > 0) And (OptWeight > 1) Then Ausg = Ausg & X_frmSAusgabe_Proto17 & vbNewLine
				If (Imax > 0) And (OptWeight = 1) Then Ausg = Ausg & X_frmSAusgabe_Proto19 & vbNewLine
			Else
				Ausg = Ausg & X_frmSAusgabe_Proto20 & vbNewLine
			End If

			Ausg = Ausg & vbNewLine
			Print(FN, Ausg)
			Ausg = ""
			''
			'' --- Nummer, Name und Informationswert
			If OptAus4 = True Then
				' The six spaces match the width of Format(h, "0000") plus two spaces on the
				' scenario lines. Each " X" pair therefore places descriptor k's initial at column
				' 6 + 2k, directly above character 2k of SznList, the position the block layouts
				' read as descriptor k's level.
				Ausg = Ausg & "      "
				For k = 1 To DesZahl
					Ausg = Ausg & " " & Left(DesName(k), 1)
				Next
				Ausg = Ausg & vbNewLine
			End If
			' When OptAus4 is off, Ausg is empty here and Print writes nothing.
			Print(FN, Ausg)
			Ausg = ""
			For h = 1 To SznZahl
				' Each scenario line is printed and Ausg cleared at once, so the buffer never
				' holds more than one line.
				Ausg = Ausg & Format(h, "0000") & "  " & SznList(h) & "  "
				If (NumberFlag = 0) Or (NumberFlag = 2) Then
					If OptWeight > 1 Then Ausg = Ausg & Format(gList(h), "00000000") & "  "
					If KO(h) = m Then
						Ausg = Ausg & " -  "
					Else
						' A non-negative KO gets a leading space so it lines up with negatives. KO
						' = 12 gives " 0012" and KO = -12 gives "-0012", both five characters
						' wide.
						If KO(h) < 0 Then
							Ausg = Ausg & Format(KO(h), "0000") & "  "
						Else
							Ausg = Ausg & " " & Format(KO(h), "0000") & "  "
						End If
					End If
					If Imax > 0 Then Ausg = Ausg & Format(NIK(h), "000") & "  "
					' W is aligned the same way: -7 formats as "-0007" and 7 as "00007", both five
					' characters.
					If W(h) < 0 Then
						Ausg = Ausg & Format(W(h), "0000")
					Else
						Ausg = Ausg & Format(W(h), "00000")
					End If
					' The title comes last, so its length never shifts the numeric columns.
					If SznTitel(h) <> "" Then Ausg = Ausg & "  " & SznTitel(h)
				End If
				Ausg = Ausg & vbNewLine
				Print(FN, Ausg)
				Ausg = ""
			Next h

			If OptAus4 = True Then
				''
				'' --- Deskriptoren und Ausprägungen
				Ausg = Ausg & vbNewLine & vbNewLine
				For h = 1 To DesZahl
					Ausg = Ausg & DesNameK(h) & ": " & DesName(h) & vbNewLine
					For i = 1 To ZusZahl(h)
						Ausg = Ausg & "  (" & Trim(Str(i)) & ") " & ZusName(h, i) & vbNewLine
					Next i
				Next h
				Print(FN, Ausg)
				Ausg = ""
			End If
		End If

		' The block layout is skipped entirely when there are no scenarios.
		If (OptAus2 = True) And (SznZahl > 0) Then
			''
			'' --- Kopfzeile
			MLast = 0
			' MLast is the longest DesName and MLastK the longest short level name ZusNameK.
			' Labels and values are padded to these widths.
			For k = 1 To DesZahl
				If Len(DesName(k)) > MLast Then MLast = Len(DesName(k))
			Next k

			MLastK = 0
			For k = 1 To DesZahl
				For i = 1 To ZusZahl(k)
					If Len(ZusNameK(k, i)) > MLastK Then MLastK = Len(ZusNameK(k, i))
				Next
			Next k

			' The rule width is the label width plus the ": " separator plus the value width. For
			' example, MLast 10 and MLastK 4 give rules of 16 characters, while each data row is
			' 17 characters because of its trailing space.
			p = CInt(MLast + MLastK + 2)
			Dum1 = StrDup(p, "=")
			Dum2 = StrDup(p, "-")

			For h = 1 To SznZahl
				Ausg = Ausg & Dum1 & vbNewLine
				Ausg = Ausg & X_frmSAusgabe_Proto9 & Str(h) & vbNewLine
				If SznTitel(h) <> "" Then Ausg = Ausg & X_frmSAusgabe_Proto9a & SznTitel(h) & vbNewLine

				If (NumberFlag = 0) Or (NumberFlag = 2) Then
					' Math.Round uses round-half-to-even, so a gList of 1234.5 prints as " 1234".
					If OptWeight > 1 Then Ausg = Ausg & X_frmSAusgabe_Proto10 & Str(Math.Round(gList(h))) & vbNewLine
					If KO(h) = m Then
						Ausg = Ausg & X_frmSAusgabe_Proto11 & " -  " & vbNewLine
					Else
						Ausg = Ausg & X_frmSAusgabe_Proto11 & Str(KO(h)) & vbNewLine
					End If
					If Imax > 0 Then Ausg = Ausg & X_frmSAusgabe_Proto16 & Str(NIK(h)) & vbNewLine
					Ausg = Ausg & X_frmSAusgabe_Proto12 & Str(W(h)) & vbNewLine
				End If

				Ausg = Ausg & Dum2 & vbNewLine
				''
				'' --- Anzeige der Deskriptorenausprägungen
				For i = 1 To DesZahl
					txt = DesName(i)
					If Len(txt) > MLast Then txt = Mid(txt, 1, MLast)
					' Padding with spaces brings every descriptor name to MLast characters, e.g.
					' "Cost" with MLast 10 gets six spaces.
					Do While Len(txt) < MLast
						txt = txt & " "
					Loop
					Ausg = Ausg & txt & ": "
					' Descriptor i's level is the single character at position 2*i of SznList(h),
					' so for i = 3 the sixth character is read and levels must be one digit. A
					' non-digit there makes Val return 0, which selects ZusNameK(i, 0).
					j = CLng(Val(Mid(SznList(h), 2 * i, 1)))
					txt = ZusNameK(i, j)
					If Len(txt) > MLastK Then txt = Mid(txt, 1, MLastK)
					Do While Len(txt) < MLastK
						txt = txt & " "
					Loop
					Ausg = Ausg & txt & " "
					Ausg = Ausg & vbNewLine
				Next i

				Ausg = Ausg & Dum1 & vbNewLine
				Ausg = Ausg & vbNewLine
				Print(FN, Ausg)
				Ausg = ""
			Next h
		End If

		' Same block layout as above but with the full level names ZusName, so MLastK is
		' recomputed from ZusName.
		If (OptAus3 = True) And (SznZahl > 0) Then
			'' --- Kopfzeile
			MLast = 0
			For k = 1 To DesZahl
				If Len(DesName(k)) > MLast Then MLast = Len(DesName(k))
			Next k

			MLastK = 0
			For k = 1 To DesZahl
				For i = 1 To ZusZahl(k)
					If Len(ZusName(k, i)) > MLastK Then MLastK = Len(ZusName(k, i))
				Next
			Next k

			p = CInt(MLast + MLastK + 2)
			Dum1 = StrDup(p, "=")
			Dum2 = StrDup(p, "-")

			For h = 1 To SznZahl
				Ausg = Ausg & Dum1 & vbNewLine
				Ausg = Ausg & X_frmSAusgabe_Proto9 & Str(h) & vbNewLine
				If SznTitel(h) <> "" Then Ausg = Ausg & X_frmSAusgabe_Proto9a & SznTitel(h) & vbNewLine

				If (NumberFlag = 0) Or (NumberFlag = 2) Then
					If OptWeight > 1 Then Ausg = Ausg & X_frmSAusgabe_Proto10 & Str(Math.Round(gList(h))) & vbNewLine
					If KO(h) = m Then
						Ausg = Ausg & X_frmSAusgabe_Proto11 & " -  " & vbNewLine
					Else
						Ausg = Ausg & X_frmSAusgabe_Proto11 & Str(KO(h)) & vbNewLine
					End If
					If Imax > 0 Then Ausg = Ausg & X_frmSAusgabe_Proto16 & Str(NIK(h)) & vbNewLine
					Ausg = Ausg & X_frmSAusgabe_Proto12 & Str(W(h)) & vbNewLine
				End If

				Ausg = Ausg & Dum2 & vbNewLine
				''
				'' --- Anzeige der Deskriptorenausprägungen
				For i = 1 To DesZahl
					txt = DesName(i)
					If Len(txt) > MLast Then txt = Mid(txt, 1, MLast)
					Do While Len(txt) < MLast
						txt = txt & " "
					Loop
					Ausg = Ausg & txt & ": "

					j = CLng(Val(Mid(SznList(h), 2 * i, 1)))
					txt = ZusName(i, j)
					If Len(txt) > MLastK Then txt = Mid(txt, 1, MLastK)
					Do While Len(txt) < MLastK
						txt = txt & " "
					Loop
					Ausg = Ausg & txt & " "

					Ausg = Ausg & vbNewLine
				Next i

				Ausg = Ausg & Dum1 & vbNewLine
				Ausg = Ausg & vbNewLine
				Print(FN, Ausg)
				Ausg = ""
			Next h
		End If
		''
		'' --- File schließen
		FileClose(FN)

	End Sub

	''' <summary>
	''' Builds the same report as Protokoll_Datei into one string shown in frmSAusgabe.txtAusgabe.
	''' Unlike the file version, it adds a selection-management summary. It also chooses the
	''' criterion line, the header and the gList column by Solver as well as by OptWeight.
	''' </summary>
	Public Sub Protokoll_Fenster()

		'' Variablendefinition
		Dim h, i, j, k As Long
		Dim m As Long = 2147483647
		Dim MLast As Long
		Dim MLastK As Long
		Dim p As Integer
		Dim FlagGew As Boolean
		Dim txt As String = ""
		Dim txt1, txt2 As String
		Dim Ausg As String
		''
		'' --- Show Window
		frmSAusgabe.Show()
		' The caption shows X_frmWAusgabe while the text is assembled and is replaced by
		' X_frmSAusgabe once the text is in place.
		frmSAusgabe.Text = X_frmWAusgabe
		''
		'' --- Daten zum Problem ausgeben
		Ausg = X_frmSAusgabe_Proto1 & CIMDateiName & ":" & vbNewLine    '      h. Vorgabedeskriptoren vorhanden
		''
		''      i. Kopfettikettenschranken nach Standard, individuell oder keine
		If (KonFlag = False) And (Imax = 0) Then Ausg = Ausg & X_frmSAusgabe_Proto2 & vbNewLine
		If KonFlag = True Then Ausg = Ausg & X_frmSAusgabe_Proto3 & vbNewLine
		If (KonFlag = False) And (Imax > 0) Then Ausg = Ausg & X_frmSAusgabe_Proto4 & Str(Imax) & vbNewLine
		''
		''      j. Optimierungskriterium
		If (Solver = True) And (OptWeight = 2) Then Ausg = Ausg & X_frmOptAus_Gewicht_b & vbNewLine
		If OptWeight = 3 Then
			Ausg = Ausg & X_frmOptAus_Gewicht_c & ", " & X_frmOptAus_Suk & ": "
			If OptSuk = 1 Then Ausg = Ausg & X_frmOptAus_Suk1
			If OptSuk = 2 Then Ausg = Ausg & X_frmOptAus_Suk2
			If OptSuk = 3 Then Ausg = Ausg & X_frmOptAus_Suk3
			If OptSuk = 4 Then Ausg = Ausg & X_frmOptAus_Suk4
			Ausg = Ausg & vbNewLine
		End If
		''
		''		k. Monte-Carlo - Zahl
		If Solver = False Then Ausg = Ausg & X_frmSAusgabe_Proto15 & " " & Format(N_MonteCarlo, "") & vbNewLine
		''
		''      l. Ausfilterung
		If FilterFlag Then
			Ausg = Ausg & X_frmSAusgabe_Proto14 & Str(WTmin) & vbNewLine
			' The flag is cleared here too, so the file variant called afterwards omits the filter
			' line.
			FilterFlag = False
		End If
		''
		'' --- Erzwingung und Verbot
		Ausg = Ausg & vbNewLine
		FlagGew = False
		For h = 1 To DesZahl
			If ZWahl(h) > 0 Then FlagGew = True				' Desk mit Wahlzwang vorhanden?
		Next h

		If FlagGew = True Then
			If ForceFlag = True Then txt = X_frmSAusgabe_Proto6 Else txt = X_frmSAusgabe_Proto6a
			Ausg = Ausg & txt & vbNewLine
			For h = 1 To DesZahl
				Ausg = Ausg & Str(ZWahl(h))
			Next h
			Ausg = Ausg & vbNewLine
		End If
		''
		'' --- Selektionsmanagement:
		If SelectManag Then
			' txt keeps its empty initial value if none of the three options is set. If several
			' are set, the last assignment wins.
			If optSelManNum Then txt = X_SelMan_2 & Str(SelManNum) & ")"
			If optSelManDiv Then txt = X_SelMan_3 & Str(SelManDiv) & ")"
			If optSelManRes Then txt = "(" & X_frmConSelMan_Res & ")"
			Ausg = Ausg & X_SelMan_1 & txt & vbNewLine
			' The count is reported before the 10000-to-9999 correction below, so a full list
			' reads 10000 here.
			Ausg = Ausg & X_SelMan_4 & Str(SznZahl) & vbNewLine
		End If
		''
		Ausg = Ausg & vbNewLine
		'' --- Drucken Text
		If SznZahl = 10000 Then
			SznZahl = 9999
			Ausg = Ausg & X_frmSAusgabe_Proto7 & vbNewLine
			Ausg = Ausg & vbNewLine
		End If
		''
		'' --- Szenarien in Fenster ausgeben
		If (OptAus1 = True) Or (OptAus4 = True) Then
			''
			'' --- Kopfzeile
			If (NumberFlag = 0) Or (NumberFlag = 2) Then
				' Outside Solver mode only OptWeight 3 counts as weighted and 1 or 2 as
				' unweighted, whereas under Solver any OptWeight above 1 counts. The gList column
				' below uses the same rule.
				If (Solver = True) Then
					If (Imax = 0) And (OptWeight > 1) Then Ausg = Ausg & X_frmSAusgabe_Proto8 & vbNewLine
					If (Imax = 0) And (OptWeight = 1) Then Ausg = Ausg & X_frmSAusgabe_Proto18 & vbNewLine
					If (Imax > 0) And (OptWeight > 1) Then Ausg = Ausg & X_frmSAusgabe_Proto17 & vbNewLine
					If (Imax > 0) And (OptWeight = 1) Then Ausg = Ausg & X_frmSAusgabe_Proto19 & vbNewLine
				Else
					If (Imax = 0) And (OptWeight = 3) Then Ausg = Ausg & X_frmSAusgabe_Proto8 & vbNewLine
					If (Imax = 0) And (OptWeight < 3) Then Ausg = Ausg & X_frmSAusgabe_Proto18 & vbNewLine
					If (Imax > 0) And (OptWeight = 3) Then Ausg = Ausg & X_frmSAusgabe_Proto17 & vbNewLine
					If (Imax > 0) And (OptWeight < 3) Then Ausg = Ausg & X_frmSAusgabe_Proto19 & vbNewLine
				End If
			End If

			' Unlike the file version, Proto20 is written only for NumberFlag 1. Values other than
			' 0, 1 and 2 produce no header line.
			If NumberFlag = 1 Then Ausg = Ausg & X_frmSAusgabe_Proto20 & vbNewLine
			Ausg = Ausg & vbNewLine
			If OptAus4 = True Then
				Ausg = Ausg & "      "
				For k = 1 To DesZahl
					Ausg = Ausg & " " & Left(DesName(k), 1)
				Next
				Ausg = Ausg & vbNewLine
			End If
			'' --- Nummer, Name und Informationswert
			For h = 1 To SznZahl
				' Each line is appended to Ausg instead of being printed, so the whole report
				' stays in memory until it is shown.
				Ausg = Ausg & Format(h, "0000") & "  " & SznList(h) & "  "
				If (NumberFlag = 0) Or (NumberFlag = 2) Then
					If (Solver = True And OptWeight > 1) Or (Solver = False And OptWeight > 2) Then Ausg = Ausg & Format(gList(h), "00000000") & "  "
					If KO(h) = m Then
						Ausg = Ausg & " -  "
					Else
						If KO(h) < 0 Then
							Ausg = Ausg & Format(KO(h), "0000") & "  "
						Else
							Ausg = Ausg & " " & Format(KO(h), "0000") & "  "
						End If
					End If
					If Imax > 0 Then Ausg = Ausg & Format(NIK(h), "000") & "  "
					If W(h) < 0 Then
						Ausg = Ausg & Format(W(h), "0000")
					Else
						Ausg = Ausg & Format(W(h), "00000")
					End If
					If SznTitel(h) <> "" Then Ausg = Ausg & "  " & SznTitel(h)
				End If
				Ausg = Ausg & vbNewLine
			Next h
			'' --- Deskriptoren und Ausprägungen
			If OptAus4 = True Then
				Ausg = Ausg & vbNewLine & vbNewLine
				For h = 1 To DesZahl
					Ausg = Ausg & DesNameK(h) & ": " & DesName(h) & vbNewLine
					For i = 1 To ZusZahl(h)
						Ausg = Ausg & "  (" & Trim(Str(i)) & ") " & ZusName(h, i) & vbNewLine
					Next i
				Next h
			End If
		End If

		' The block layouts match the file version, except that the gList line follows the
		' Solver-dependent rule.
		If (OptAus2 = True) And (SznZahl > 0) Then
			'' --- Kopfzeile
			MLast = 0
			For k = 1 To DesZahl
				If Len(DesName(k)) > MLast Then MLast = Len(DesName(k))
			Next k

			MLastK = 0
			For k = 1 To DesZahl
				For i = 1 To ZusZahl(k)
					If Len(ZusNameK(k, i)) > MLastK Then MLastK = Len(ZusNameK(k, i))
				Next
			Next k

			p = CInt(MLast + MLastK + 2)
			txt1 = StrDup(p, "=")
			txt2 = StrDup(p, "-")

			For h = 1 To SznZahl
				Ausg = Ausg & txt1 & vbNewLine
				Ausg = Ausg & X_frmSAusgabe_Proto9 & Str(h) & vbNewLine
				If SznTitel(h) <> "" Then Ausg = Ausg & X_frmSAusgabe_Proto9a & SznTitel(h) & vbNewLine
				If (NumberFlag = 0) Or (NumberFlag = 2) Then
					If (Solver = True And OptWeight > 1) Or (Solver = False And OptWeight > 2) Then Ausg = Ausg & X_frmSAusgabe_Proto10 & Str(Math.Round(gList(h))) & vbNewLine
					If KO(h) = m Then
						Ausg = Ausg & X_frmSAusgabe_Proto11 & " -  " & vbNewLine
					Else
						Ausg = Ausg & X_frmSAusgabe_Proto11 & Str(KO(h)) & vbNewLine
					End If
					If Imax > 0 Then Ausg = Ausg & X_frmSAusgabe_Proto16 & Str(NIK(h)) & vbNewLine
					Ausg = Ausg & X_frmSAusgabe_Proto12 & Str(W(h)) & vbNewLine
				End If
				Ausg = Ausg & txt2 & vbNewLine
				'' --- Anzeige der Deskriptorenausprägungen
				For i = 1 To DesZahl
					txt = DesName(i)
					If Len(txt) > MLast Then txt = Mid(txt, 1, MLast)
					Do While Len(txt) < MLast
						txt = txt & " "
					Loop
					Ausg = Ausg & txt & ": "
					' The level is read with the same position rule as in the file version:
					' character 2*i of SznList(h).
					j = CLng(Val(Mid(SznList(h), 2 * i, 1)))
					txt = ZusNameK(i, j)
					If Len(txt) > MLastK Then txt = Mid(txt, 1, MLastK)
					Do While Len(txt) < MLastK
						txt = txt & " "
					Loop
					Ausg = Ausg & txt & " "
					Ausg = Ausg & vbNewLine
				Next i

				Ausg = Ausg & txt1 & vbNewLine
				Ausg = Ausg & vbNewLine
			Next h
		End If

		If (OptAus3 = True) And (SznZahl > 0) Then
			'' --- Kopfzeile
			MLast = 0
			For k = 1 To DesZahl
				If Len(DesName(k)) > MLast Then MLast = Len(DesName(k))
			Next k

			MLastK = 0
			For k = 1 To DesZahl
				For i = 1 To ZusZahl(k)
					If Len(ZusName(k, i)) > MLastK Then MLastK = Len(ZusName(k, i))
				Next
			Next k

			p = CInt(MLast + MLastK + 2)
			txt1 = StrDup(p, "=")
			txt2 = StrDup(p, "-")

			For h = 1 To SznZahl
				Ausg = Ausg & txt1 & vbNewLine
				Ausg = Ausg & X_frmSAusgabe_Proto9 & Str(h) & vbNewLine
				If SznTitel(h) <> "" Then Ausg = Ausg & X_frmSAusgabe_Proto9a & SznTitel(h) & vbNewLine
				If (NumberFlag = 0) Or (NumberFlag = 2) Then
					If (Solver = True And OptWeight > 1) Or (Solver = False And OptWeight > 2) Then Ausg = Ausg & X_frmSAusgabe_Proto10 & Str(Math.Round(gList(h))) & vbNewLine
					If KO(h) = m Then
						Ausg = Ausg & X_frmSAusgabe_Proto11 & " -  " & vbNewLine
					Else
						Ausg = Ausg & X_frmSAusgabe_Proto11 & Str(KO(h)) & vbNewLine
					End If
					If Imax > 0 Then Ausg = Ausg & X_frmSAusgabe_Proto16 & Str(NIK(h)) & vbNewLine
					Ausg = Ausg & X_frmSAusgabe_Proto12 & Str(W(h)) & vbNewLine
				End If
				Ausg = Ausg & txt2 & vbNewLine
				'' --- Anzeige der Deskriptorenausprägungen
				For i = 1 To DesZahl
					txt = DesName(i)
					If Len(txt) > MLast Then txt = Mid(txt, 1, MLast)
					Do While Len(txt) < MLast
						txt = txt & " "
					Loop
					Ausg = Ausg & txt & ": "
					j = CLng(Val(Mid(SznList(h), 2 * i, 1)))
					txt = ZusName(i, j)
					If Len(txt) > MLastK Then txt = Mid(txt, 1, MLastK)
					Do While Len(txt) < MLastK
						txt = txt & " "
					Loop
					Ausg = Ausg & txt & " "
					Ausg = Ausg & vbNewLine
				Next i

				Ausg = Ausg & txt1 & vbNewLine
				Ausg = Ausg & vbNewLine
			Next h
		End If
		''
		'' --- Text ins Fenster
		frmSAusgabe.txtAusgabe.Text = Ausg
		frmSAusgabe.Text = X_frmSAusgabe
		' Select(0, 0) puts the caret at the start with nothing selected, so the text is shown
		' from the top.
		frmSAusgabe.txtAusgabe.Select(0, 0)
	End Sub

End Module
