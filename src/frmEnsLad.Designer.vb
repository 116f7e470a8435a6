<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnsLad
#Region "Vom Windows Form-Designer generierter Code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'MDIParent-Statement sollte direkt nach InitializeComponent-Aufruf erfolgen
		MdiParent = My.Forms.frmMain
		My.Forms.frmMain.Show()
	End Sub
	'Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdAlle As System.Windows.Forms.Button
	Public WithEvents cmdBreak As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdWeg As System.Windows.Forms.Button
	Public WithEvents cmdZu As System.Windows.Forms.Button
	Public WithEvents txtList As System.Windows.Forms.TextBox
	Public WithEvents cboList As System.Windows.Forms.ComboBox
	Public WithEvents filList As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents drvList As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents dirList As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents lbl3 As System.Windows.Forms.Label
	Public WithEvents lbl2 As System.Windows.Forms.Label
	Public WithEvents lbl1 As System.Windows.Forms.Label
	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Sie kann mit dem Windows Form-Designer modifiziert werden.
	'Die Prozedur kann nicht mit dem Code Editor modifiziert werden.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnsLad))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdAlle = New System.Windows.Forms.Button
		Me.cmdBreak = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdWeg = New System.Windows.Forms.Button
		Me.cmdZu = New System.Windows.Forms.Button
		Me.txtList = New System.Windows.Forms.TextBox
		Me.cboList = New System.Windows.Forms.ComboBox
		Me.filList = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
		Me.drvList = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
		Me.dirList = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
		Me.lbl3 = New System.Windows.Forms.Label
		Me.lbl2 = New System.Windows.Forms.Label
		Me.lbl1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'cmdAlle
		'
		Me.cmdAlle.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAlle.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAlle.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAlle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAlle.Location = New System.Drawing.Point(562, 259)
		Me.cmdAlle.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cmdAlle.Name = "cmdAlle"
		Me.cmdAlle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAlle.Size = New System.Drawing.Size(120, 31)
		Me.cmdAlle.TabIndex = 12
		Me.cmdAlle.Text = "A&lle"
		Me.cmdAlle.UseVisualStyleBackColor = False
		'
		'cmdBreak
		'
		Me.cmdBreak.BackColor = System.Drawing.SystemColors.Control
		Me.cmdBreak.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBreak.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBreak.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdBreak.Location = New System.Drawing.Point(414, 270)
		Me.cmdBreak.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cmdBreak.Name = "cmdBreak"
		Me.cmdBreak.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBreak.Size = New System.Drawing.Size(120, 31)
		Me.cmdBreak.TabIndex = 8
		Me.cmdBreak.Text = "&Abbrechen"
		Me.cmdBreak.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(289, 270)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(120, 31)
		Me.cmdOK.TabIndex = 7
		Me.cmdOK.Text = "&OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'cmdWeg
		'
		Me.cmdWeg.BackColor = System.Drawing.SystemColors.Control
		Me.cmdWeg.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdWeg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdWeg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdWeg.Location = New System.Drawing.Point(682, 225)
		Me.cmdWeg.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cmdWeg.Name = "cmdWeg"
		Me.cmdWeg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdWeg.Size = New System.Drawing.Size(120, 31)
		Me.cmdWeg.TabIndex = 6
		Me.cmdWeg.Text = "&Entfernen"
		Me.cmdWeg.UseVisualStyleBackColor = False
		'
		'cmdZu
		'
		Me.cmdZu.BackColor = System.Drawing.SystemColors.Control
		Me.cmdZu.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdZu.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdZu.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdZu.Location = New System.Drawing.Point(562, 225)
		Me.cmdZu.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cmdZu.Name = "cmdZu"
		Me.cmdZu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdZu.Size = New System.Drawing.Size(120, 31)
		Me.cmdZu.TabIndex = 5
		Me.cmdZu.Text = "&Hinzufügen"
		Me.cmdZu.UseVisualStyleBackColor = False
		'
		'txtList
		'
		Me.txtList.AcceptsReturn = True
		Me.txtList.BackColor = System.Drawing.SystemColors.Window
		Me.txtList.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtList.Location = New System.Drawing.Point(560, 46)
		Me.txtList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.txtList.MaxLength = 0
		Me.txtList.Multiline = True
		Me.txtList.Name = "txtList"
		Me.txtList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtList.Size = New System.Drawing.Size(242, 166)
		Me.txtList.TabIndex = 4
		'
		'cboList
		'
		Me.cboList.BackColor = System.Drawing.SystemColors.Window
		Me.cboList.Cursor = System.Windows.Forms.Cursors.Default
		Me.cboList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cboList.Location = New System.Drawing.Point(290, 225)
		Me.cboList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.cboList.Name = "cboList"
		Me.cboList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cboList.Size = New System.Drawing.Size(242, 29)
		Me.cboList.TabIndex = 3
		'
		'filList
		'
		Me.filList.BackColor = System.Drawing.SystemColors.Window
		Me.filList.Cursor = System.Windows.Forms.Cursors.Default
		Me.filList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.filList.FormattingEnabled = True
		Me.filList.Location = New System.Drawing.Point(290, 46)
		Me.filList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.filList.Name = "filList"
		Me.filList.Pattern = "*.*"
		Me.filList.Size = New System.Drawing.Size(242, 130)
		Me.filList.TabIndex = 2
		'
		'drvList
		'
		Me.drvList.BackColor = System.Drawing.SystemColors.Window
		Me.drvList.Cursor = System.Windows.Forms.Cursors.Default
		Me.drvList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.drvList.FormattingEnabled = True
		Me.drvList.Location = New System.Drawing.Point(20, 225)
		Me.drvList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.drvList.Name = "drvList"
		Me.drvList.Size = New System.Drawing.Size(242, 29)
		Me.drvList.TabIndex = 1
		'
		'dirList
		'
		Me.dirList.BackColor = System.Drawing.SystemColors.Window
		Me.dirList.Cursor = System.Windows.Forms.Cursors.Default
		Me.dirList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.dirList.FormattingEnabled = True
		Me.dirList.IntegralHeight = False
		Me.dirList.Location = New System.Drawing.Point(20, 46)
		Me.dirList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.dirList.Name = "dirList"
		Me.dirList.Size = New System.Drawing.Size(242, 172)
		Me.dirList.TabIndex = 0
		'
		'lbl3
		'
		Me.lbl3.BackColor = System.Drawing.SystemColors.Control
		Me.lbl3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl3.Location = New System.Drawing.Point(560, 15)
		Me.lbl3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lbl3.Name = "lbl3"
		Me.lbl3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl3.Size = New System.Drawing.Size(206, 31)
		Me.lbl3.TabIndex = 11
		Me.lbl3.Text = "Ensemble:"
		'
		'lbl2
		'
		Me.lbl2.BackColor = System.Drawing.SystemColors.Control
		Me.lbl2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl2.Location = New System.Drawing.Point(290, 15)
		Me.lbl2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lbl2.Name = "lbl2"
		Me.lbl2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl2.Size = New System.Drawing.Size(102, 31)
		Me.lbl2.TabIndex = 10
		Me.lbl2.Text = "Datei:"
		'
		'lbl1
		'
		Me.lbl1.BackColor = System.Drawing.SystemColors.Control
		Me.lbl1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbl1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbl1.Location = New System.Drawing.Point(20, 15)
		Me.lbl1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lbl1.Name = "lbl1"
		Me.lbl1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbl1.Size = New System.Drawing.Size(109, 31)
		Me.lbl1.TabIndex = 9
		Me.lbl1.Text = "Verzeichnis:"
		'
		'frmEnsLad
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(828, 326)
		Me.Controls.Add(Me.cmdAlle)
		Me.Controls.Add(Me.cmdBreak)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdWeg)
		Me.Controls.Add(Me.cmdZu)
		Me.Controls.Add(Me.txtList)
		Me.Controls.Add(Me.cboList)
		Me.Controls.Add(Me.filList)
		Me.Controls.Add(Me.drvList)
		Me.Controls.Add(Me.dirList)
		Me.Controls.Add(Me.lbl3)
		Me.Controls.Add(Me.lbl2)
		Me.Controls.Add(Me.lbl1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(95, 127)
		Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmEnsLad"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = " Ensemble auswählen"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
