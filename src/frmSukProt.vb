''' <summary>
''' An MDI child of frmMain that shows the shared text SukProt in a text box sized from DesZahl and
''' SGrad, places itself toward the lower right of frmMain and sets SukProtFlag once loaded.
''' </summary>
Friend Class frmSukProt
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = frmMain
		frmMain.Show()
	End Sub

	Private Sub frmSukProt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim aw As Integer
		Me.Text = X_frmSukProt_Titel
		txtSukProt.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		' The width allows DesZahl+8 character cells at SGrad points plus 30, with 300 as the
		' minimum; for example, DesZahl 10 and SGrad 12 give 18*12+30 = 246, which is raised to
		' 300, so the form is 340 wide.
		aw = (DesZahl + 8) * SGrad + 30
		If aw < 300 Then aw = 300
		Me.Width = aw + 40
		txtSukProt.Left = 20
		txtSukProt.Width = aw
		Me.Height = frmMain.Height \ 2
		txtSukProt.Height = Me.Height - 70
		txtSukProt.Top = 20
		Me.Top = frmMain.Height - Me.Height - 140
		Me.Left = frmMain.Width - Me.Width - 50
		SukProtFlag = True
		txtSukProt.Text = SukProt
	End Sub
End Class
