' Lets the user pick one of four design types and keeps the chosen type in the shared flags
' optDesTyp1 to optDesTyp4. On load, a stored choice that the current level counts cannot support
' falls back to type 1, and options that are unavailable are disabled. Types 2 and 3 need every
' factor in ZusZahl to have exactly 2 levels, and type 4 needs exactly 3. On OK, the chosen flags
' are written back, level names and counts are overwritten for types 2 to 4, and then CIM is
' rebuilt from its stored entries.
Option Strict Off
Option Explicit On
Friend Class frmMuster

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' Attaching as an MDI child only displays correctly once the main form is shown.
        Me.MdiParent = My.Forms.frmMain
        My.Forms.frmMain.Show()
    End Sub
	
	Private Sub frmMuster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim K As Integer
		Dim OK As Boolean
		
		Me.Width = 180
		
        ' Centres on the main form and shifts up by 50, e.g. heights 600 and 300 give Top = 100.
        Me.Top = CInt((frmMain.Height - Me.Height) / 2 - 50)
        Me.Left = CInt((frmMain.Width - Me.Width) / 2)
        cmdOK.Top = optPol3.Top + optPol3.Height + 15
        ' Two caption heights leave room below the button for the title bar and border.
        Me.Height = cmdOK.Top + cmdOK.Height + 2 * SystemInformation.CaptionHeight

        Me.Text = X_Muster_Titel
        optMehr.Text = X_frmMuster_DesTyp1
        optEvent.Text = X_frmMuster_DesTyp2
        optPol2.Text = X_frmMuster_DesTyp3
        optPol3.Text = X_frmMuster_DesTyp4

        ' If DesZahl is 0 the loops never run and OK stays False, so the stored flags are kept.
        If (optDesTyp2 Or optDesTyp3) Then
            OK = False
            For K = 1 To DesZahl
                If (ZusZahl(K) <> 2) Then OK = True
            Next
            If OK Then
                optDesTyp1 = True
                optDesTyp2 = False
                optDesTyp3 = False
            End If
        End If

        If (optDesTyp4) Then
            OK = False
            For K = 1 To DesZahl
                If (ZusZahl(K) <> 3) Then OK = True
            Next
            If OK Then
                optDesTyp1 = True
                optDesTyp4 = False
            End If
        End If


        optMehr.Checked = optDesTyp1
        optEvent.Checked = optDesTyp2
        optPol2.Checked = optDesTyp3
        optPol3.Checked = optDesTyp4
        optMehr.Enabled = True
        optEvent.Enabled = True
        optPol2.Enabled = True
        optPol3.Enabled = True

        ' Any single factor with a level count other than 2 disables both two-level options.
        OK = False
        For K = 1 To DesZahl
            If (ZusZahl(K) <> 2) Then OK = True
        Next
        If OK Then
            optEvent.Enabled = False
			optPol2.Enabled = False
		End If

        OK = False
        For K = 1 To DesZahl
            If (ZusZahl(K) <> 3) Then OK = True
        Next
        If OK Then optPol3.Enabled = False
    End Sub
	
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		Dim N, NT As Integer

        If optDesTyp1 And Not optMehr.Checked Then
            ' Answering No closes the form with every flag and array left unchanged.
            If MsgBox(X_TypChange, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Me.Close()
                Exit Sub
            End If
        End If
		
        optDesTyp1 = optMehr.Checked
        optDesTyp2 = optEvent.Checked
        optDesTyp3 = optPol2.Checked
        optDesTyp4 = optPol3.Checked
        ' Only the branch for the selected type runs, because exactly one radio button is checked.
        If (optDesTyp2) Then
            For N = 1 To DesZahl
                ZusZahl(N) = 2
                ZusName(N, 1) = "0"
                ZusName(N, 2) = "1"
                ZusNameK(N, 1) = "0"
                ZusNameK(N, 2) = "1"
            Next N
            ZusZahlM = 2
        End If
		
        If (optDesTyp3) Then
            For N = 1 To DesZahl
                ZusZahl(N) = 2
                ZusName(N, 1) = "-"
                ZusName(N, 2) = "+"
                ZusNameK(N, 1) = "-"
                ZusNameK(N, 2) = "+"
            Next N
            ZusZahlM = 2
        End If
		
        If (optDesTyp4) Then
            For N = 1 To DesZahl
                ZusZahl(N) = 3
                ZusName(N, 1) = "-"
                ZusName(N, 2) = "0"
                ZusName(N, 3) = "+"
                ZusNameK(N, 1) = "-"
                ZusNameK(N, 2) = "0"
                ZusNameK(N, 3) = "+"
            Next N
            ZusZahlM = 3
        End If
		
        ' The handler keeps running after Close, so the CIM rebuild below still takes place.
        Me.Close()
		
        If (optDesTyp2) Then
            For N = 1 To DesZahl
                For NT = 1 To DesZahl
                    ' Row 1 is zeroed and entry (2,1) mirrors (2,2) with its sign flipped.
                    CIM(N, 2, NT, 1) = -CIM(N, 2, NT, 2)
                    CIM(N, 1, NT, 1) = 0
                    CIM(N, 1, NT, 2) = 0
                Next NT
            Next N
        End If
        If (optDesTyp3) Then
            For N = 1 To DesZahl
                For NT = 1 To DesZahl
                    ' If (2,2) is 5, entries (2,1) and (1,2) become -5 and (1,1) becomes 5.
                    CIM(N, 2, NT, 1) = -CIM(N, 2, NT, 2)
                    CIM(N, 1, NT, 2) = -CIM(N, 2, NT, 2)
                    CIM(N, 1, NT, 1) = CIM(N, 2, NT, 2)
                Next NT
            Next N
        End If
		
        If (optDesTyp4) Then
            For N = 1 To DesZahl
                For NT = 1 To DesZahl
                    ' If (3,3) is 4, entry (1,1) becomes 4, entries (1,3) and (3,1) become -4, and
                    ' every other entry except (3,3) becomes 0.
                    CIM(N, 1, NT, 1) = CIM(N, 3, NT, 3)
                    CIM(N, 1, NT, 2) = 0
                    CIM(N, 1, NT, 3) = -CIM(N, 3, NT, 3)
                    CIM(N, 2, NT, 1) = 0
                    CIM(N, 2, NT, 2) = 0
                    CIM(N, 2, NT, 3) = 0
                    CIM(N, 3, NT, 1) = -CIM(N, 3, NT, 3)
                    CIM(N, 3, NT, 2) = 0
                Next NT
            Next N
        End If
    End Sub
End Class
