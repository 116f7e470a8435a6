Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
#Region "Windows Form-Designer generierter Code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()
		MdiParent = frmMain
		frmMain.Show()
	End Sub
	'Das Formular überschreibt den Löschvorgang der Basisklasse und bereinigt die Komponentenliste.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents lblInfo3 As System.Windows.Forms.Label
	Public WithEvents lblInfo2 As System.Windows.Forms.Label
	Public WithEvents lblInfo1 As System.Windows.Forms.Label
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Kann mit dem Windows Form-Designer modifiziert werden.
    'Die Verwendung des Code-Editors zum Ändern ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfo))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lblInfo3 = New System.Windows.Forms.Label
		Me.lblInfo2 = New System.Windows.Forms.Label
		Me.lblInfo1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		' 
    ' lblInfo3
    ' 
		lblInfo3.AutoSize = True
		Me.lblInfo3.BackColor = System.Drawing.SystemColors.Control
		Me.lblInfo3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInfo3.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblInfo3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInfo3.Location = New System.Drawing.Point(12, 116)
		Me.lblInfo3.Name = "lblInfo3"
		Me.lblInfo3.Padding = New System.Windows.Forms.Padding(0, 0, 30, 30)
		Me.lblInfo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInfo3.Size = New System.Drawing.Size(100, 47)
		Me.lblInfo3.TabIndex = 2
		Me.lblInfo3.Text = "Copyright"
		Me.lblInfo3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		' 
    ' lblInfo2
    ' 
		lblInfo2.AutoSize = True
		Me.lblInfo2.BackColor = System.Drawing.SystemColors.Control
		Me.lblInfo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInfo2.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblInfo2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInfo2.Location = New System.Drawing.Point(12, 57)
		Me.lblInfo2.Name = "lblInfo2"
		Me.lblInfo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInfo2.Size = New System.Drawing.Size(107, 17)
		Me.lblInfo2.TabIndex = 1
		Me.lblInfo2.Text = "Programm zur "
		Me.lblInfo2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		' 
    ' lblInfo1
    ' 
		lblInfo1.AutoSize = True
		Me.lblInfo1.BackColor = System.Drawing.SystemColors.Control
		Me.lblInfo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInfo1.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblInfo1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInfo1.Location = New System.Drawing.Point(12, 15)
		Me.lblInfo1.Name = "lblInfo1"
		Me.lblInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInfo1.Size = New System.Drawing.Size(192, 24)
		Me.lblInfo1.TabIndex = 0
		Me.lblInfo1.Text = "ScenarioWizard 3.0"
		Me.lblInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		' 
    ' frmInfo
    ' 
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        AutoSize = True
        AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(413, 271)
		Me.Controls.Add(lblInfo3)
		Me.Controls.Add(lblInfo2)
		Me.Controls.Add(lblInfo1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(209, 195)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmInfo"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = " Über ScenarioWizard"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
