' Lets the user assemble a list of files from drive, directory and file list controls, then loads
' them as one ensemble into shared module state. cmdZu, cmdAlle and cmdWeg edit the working list
' held in EnsName and EnsPath (1-based) with EnsZahl0 as its count, redisplaying it in txtList.
' cmdOK loads each file through ScwLaden, checks that every file has the same structure as the
' first, and copies each file's CIM and Texte into slot p of CIE and EnsText. A structural
' mismatch or a failed load resets EnsZahl to 0, and FormClosed then disables the ensemble menus.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmEnsLad
	Inherits System.Windows.Forms.Form
	
	Private Sub cboList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboList.SelectedIndexChanged
		
		' Index 0 is the first filter added in Load and index 1 the second, so the combo order
		' decides the file pattern.
		If cboList.SelectedIndex = 0 Then
			filList.Pattern = "*.scw"
		End If
		If cboList.SelectedIndex = 1 Then
			filList.Pattern = "*.*"
		End If
	End Sub
	
	Private Sub cmdAlle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAlle.Click
		
		Dim i As Integer
		
		' Replaces the whole working list rather than appending; filList items are 0-based while
		' EnsName and EnsPath are 1-based, hence i - 1.
		EnsZahl0 = filList.Items.Count
		For i = 1 To EnsZahl0
			EnsName(i) = filList.Items(i - 1)
			EnsPath(i) = dirList.Path
		Next i
		txtList.Text = ""
		For i = 1 To EnsZahl0
			txtList.Text = txtList.Text & EnsName(i) & vbCrLf
		Next i
		
	End Sub
	
	Private Sub cmdBreak_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBreak.Click
		
		' Closing first runs FormClosed while EnsZahl is still 0 from Load, so the ensemble menus
		' are disabled before ResetScW runs.
		Me.Close()
		Call ResetScW()
		
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim i, j, k, l, m, n, o, p As Integer

        Dim DesZahlX(199) As Integer

        ' The working count becomes the ensemble count only here; with an empty list nothing is
        ' loaded and the form just closes.
        EnsZahl = EnsZahl0


        If EnsZahl > 0 Then


            ' alle weiteren Bearbeitungsmöglichkeiten blockieren
            frmMain.mnuDzlSpeichern.Enabled = False
            frmMain.mnuProjectInfo.Enabled = False
            frmMain.mnuExport.Enabled = False
            frmMain.mnuDzlBearbeiten.Enabled = False
            frmMain.mnuCiBearbeiten.Enabled = False
            frmMain.mnuCiStandard.Enabled = False
            frmMain.mnuZufall.Enabled = False
            frmMain.mnuCiStatAtt.Enabled = True
            frmMain.mnuSystemGrid.Enabled = False
            frmMain.mnuProfilAnaP.Enabled = False
            frmMain.mnuCiEinzel.Enabled = False
            frmMain.mnuKonsStat.Enabled = False
            frmMain.mnuEinflAna.Enabled = False
            frmMain.mnuPresentation.Enabled = False
            frmMain.mnuDesTyp.Enabled = False

            ' The first file is loaded once on its own so that DesZahl and ZusZahlM can size CIE
            ' and EnsText before any copying starts.
            Call ScwLaden(EnsPath(1) & "\" & EnsName(1))

            If CIMFlag Then

                ReDim CIE(EnsZahl, DesZahl, ZusZahlM, DesZahl, ZusZahlM)
                ReDim EnsText(EnsZahl, DesZahl, DesZahl)

                ' m and DesZahlX keep the first file's descriptor count and per-descriptor variant
                ' counts as the reference for every later file.
                m = DesZahl
                For i = 1 To DesZahl
                    DesZahlX(i) = ZusZahl(i)
                Next i
                For p = 1 To EnsZahl
                    Call ScwLaden(EnsPath(p) & "\" & EnsName(p))

                    EnsName(p) = CIMDateiName
                    ' For example, a first file with 3 descriptors and 2, 3 and 4 variants accepts
                    ' a second file only if it also has 3 descriptors with exactly 2, 3 and 4; a
                    ' count of 5 on the third descriptor jumps to Vorgang2.
                    If DesZahl <> m Then GoTo Vorgang2
                    For i = 1 To DesZahl
                        If ZusZahl(i) <> DesZahlX(i) Then GoTo Vorgang2
                    Next i

                    If CIMFlag Then
                        For i = 1 To DesZahl
                            n = ZusZahl(i)
                            For j = 1 To n
                                For k = 1 To DesZahl
                                    o = ZusZahl(k)
                                    For l = 1 To o
                                        CIE(p, i, j, k, l) = CIM(i, j, k, l)
                                    Next l
                                Next k
                            Next j
                        Next i

                        ' Unlike the clearing loop below, this copy starts at 0, so row and column
                        ' 0 of Texte are carried into EnsText as well.
                        For i = 0 To DesZahl
                            For j = 0 To DesZahl
                                EnsText(p, i, j) = Texte(i, j)
                            Next j
                        Next i
                    Else
                        GoTo Vorgang2
                    End If

                Next p

                ' Once copied, the single matrix and its texts are blanked so the main window
                ' works only from the ensemble data.
                For i = 1 To DesZahl
                    n = ZusZahl(i)
                    For j = 1 To n
                        For k = 1 To DesZahl
                            o = ZusZahl(k)
                            For l = 1 To o
                                CIM(i, j, k, l) = 0
                            Next l
                        Next k
                    Next j
                Next i

                For i = 1 To DesZahl
                    For k = 1 To DesZahl
                        Texte(i, k) = ""
                    Next k
                Next i
                CIMFlag = False
                EssayFlag = False
                frmMain.mnuKommentareZeigen.Enabled = False
                CIMDateiName = "Neu"
                frmMain.mnuFaktor.Enabled = True
                frmMain.mnuTransponieren.Enabled = True
                frmMain.mnuCiEnsMit.Enabled = True
                frmMain.mnuCIEnsDis.Enabled = True
                frmMain.mnuZusBest.Enabled = True
                frmMain.mnuBooksWorkbookColumns.Enabled = True
                frmMain.mnuBooksWorkbookRows.Enabled = True
            Else
                GoTo Vorgang2
            End If

        End If


        EnsFilePath = dirList.Path

        Me.Close()


        Exit Sub
' The form is not closed on this path; the user sees the message and can change the list, while
' the menus disabled above stay off.
Vorgang2:

        EnsZahl = 0
        CIMFlag = False
        MsgBox(Ladefehler)

    End Sub
	
	Private Sub cmdWeg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdWeg.Click
		
		Dim i As Integer
		Dim k As Integer
		Dim found As Boolean
		
		' With an empty list there is nothing to remove.
		If EnsZahl0 = 0 Then Exit Sub
		found = False

		' Only the file name is compared, not the path, and the loop keeps the last match, so of
		' several entries with that name the latest one is removed.
		For i = 1 To EnsZahl0
			If EnsName(i) = filList.FileName Then
				found = True
				k = i
			End If
		Next i
		If found Then
			' The slot past the end is blanked first so that the shift below pulls an empty entry
			' into the vacated last position.
			EnsName(EnsZahl0 + 1) = ""
			EnsPath(EnsZahl0 + 1) = ""
			For i = k To EnsZahl0
				EnsName(i) = EnsName(i + 1)
				EnsPath(i) = EnsPath(i + 1)
			Next i
			EnsZahl0 = EnsZahl0 - 1
		End If
		txtList.Text = ""
		If EnsZahl0 > 0 Then
			For i = 1 To EnsZahl0
				txtList.Text = txtList.Text & EnsName(i) & vbCrLf
			Next i
		End If
		
	End Sub
	
	Private Sub cmdZu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdZu.Click
		
		Dim i As Integer
		
		' Duplicates are not checked, so the same file can be added more than once and will be
		' loaded once per entry.
		EnsZahl0 = EnsZahl0 + 1
		EnsName(EnsZahl0) = filList.FileName
		EnsPath(EnsZahl0) = dirList.Path
		txtList.Text = ""
		For i = 1 To EnsZahl0
			txtList.Text = txtList.Text & EnsName(i) & vbCrLf
		Next i
		
	End Sub
	
	Private Sub dirList_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dirList.Change
		
		filList.Path = dirList.Path
		
	End Sub
	
	Private Sub drvList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles drvList.SelectedIndexChanged
		
		dirList.Path = drvList.Drive
		
	End Sub
	
	Private Sub filList_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles filList.DoubleClick
		
		cmdZu_Click(eventSender, eventArgs)
		
	End Sub
	
	Private Sub frmEnsLad_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Me.Width = 834
		Me.Height = 370
		' Centers the form horizontally over frmMain with a 10-unit shift to the left.
		Me.Left = CInt((frmMain.Width - Me.Width) / 2 - 10)
		Me.Top = 100
		Me.Text = X_EnsLad
		lbl1.Text = X_EnsLad_lbl1
		lbl2.Text = X_EnsLad_lbl2
		lbl3.Text = X_EnsLad_lbl3
		cmdAlle.Text = X_EnsLad_cmdAlle
		cmdBreak.Text = X_EnsLad_cmdBreak
		cmdOK.Text = X_EnsLad_cmdOK
		cmdWeg.Text = X_EnsLad_cmdWeg
		cmdZu.Text = X_EnsLad_cmdZu
		dirList.Path = EnsFilePath
		cboList.Items.Add((EnsFilter1))
		cboList.Items.Add((EnsFilter2))
		cboList.SelectedIndex = 0
		' Both counts are reset on every opening, so an earlier ensemble is discarded from the
		' working list.
		EnsZahl = 0
		EnsZahl0 = 0
		
	End Sub
	
	Private Sub frmEnsLad_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		' EnsZahl is still 0 after a cancel, a failed load or an OK with an empty list; only a
		' successful load leaves the ensemble menus enabled.
		If EnsZahl = 0 Then
			frmMain.mnuCiEnsMit.Enabled = False
			frmMain.mnuCIEnsDis.Enabled = False
			frmMain.mnuZusBest.Enabled = False
			frmMain.mnuDzlBearbeiten.Enabled = True
		End If
		
	End Sub
End Class
