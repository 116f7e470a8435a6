<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgress
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = frmMain
		frmMain.Show
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents pgbAuswertung As System.Windows.Forms.ProgressBar
	Public WithEvents cmdBreak As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProgress))
        Me.pgbAuswertung = New System.Windows.Forms.ProgressBar
        Me.cmdBreak = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'pgbAuswertung
        '
        Me.pgbAuswertung.Location = New System.Drawing.Point(20, 20)
        Me.pgbAuswertung.Maximum = 100
        Me.pgbAuswertung.Minimum = 0
        Me.pgbAuswertung.Name = "pgbAuswertung"
        Me.pgbAuswertung.Size = New System.Drawing.Size(360, 24)
        Me.pgbAuswertung.TabIndex = 0
        '
        'cmdBreak
        '
        Me.cmdBreak.Location = New System.Drawing.Point(150, 60)
        Me.cmdBreak.Name = "cmdBreak"
        Me.cmdBreak.Size = New System.Drawing.Size(100, 28)
        Me.cmdBreak.TabIndex = 1
        Me.cmdBreak.Text = "X"
        '
        'frmProgress
        '
        Me.ClientSize = New System.Drawing.Size(400, 104)
        Me.Controls.Add(Me.cmdBreak)
        Me.Controls.Add(Me.pgbAuswertung)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Auswertung"
        Me.ResumeLayout(False)
	End Sub
#End Region
End Class
