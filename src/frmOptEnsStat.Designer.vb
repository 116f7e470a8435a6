<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptEnsStat
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents optUng As System.Windows.Forms.RadioButton
	Public WithEvents optGew As System.Windows.Forms.RadioButton
	Public WithEvents frm3 As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents optGraf As System.Windows.Forms.RadioButton
	Public WithEvents optText As System.Windows.Forms.RadioButton
	Public WithEvents frm2 As System.Windows.Forms.GroupBox
	Public WithEvents optRel As System.Windows.Forms.RadioButton
	Public WithEvents optAbs As System.Windows.Forms.RadioButton
	Public WithEvents frm1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptEnsStat))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.optUng = New System.Windows.Forms.RadioButton()
        Me.optGew = New System.Windows.Forms.RadioButton()
        Me.frm3 = New System.Windows.Forms.GroupBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.frm2 = New System.Windows.Forms.GroupBox()
        Me.optGraf = New System.Windows.Forms.RadioButton()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.frm1 = New System.Windows.Forms.GroupBox()
        Me.optRel = New System.Windows.Forms.RadioButton()
        Me.optAbs = New System.Windows.Forms.RadioButton()
        Me.frm2.SuspendLayout()
        Me.frm1.SuspendLayout()
        Me.SuspendLayout()
        '
        'optUng
        '
        Me.optUng.BackColor = System.Drawing.SystemColors.Control
        Me.optUng.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUng.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUng.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUng.Location = New System.Drawing.Point(40, 83)
        Me.optUng.Name = "optUng"
        Me.optUng.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUng.Size = New System.Drawing.Size(160, 42)
        Me.optUng.TabIndex = 2
        Me.optUng.TabStop = True
        Me.optUng.Text = "Ungewichtet"
        Me.optUng.UseVisualStyleBackColor = False
        '
        'optGew
        '
        Me.optGew.BackColor = System.Drawing.SystemColors.Control
        Me.optGew.Checked = True
        Me.optGew.Cursor = System.Windows.Forms.Cursors.Default
        Me.optGew.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optGew.Location = New System.Drawing.Point(40, 47)
        Me.optGew.Name = "optGew"
        Me.optGew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optGew.Size = New System.Drawing.Size(149, 42)
        Me.optGew.TabIndex = 1
        Me.optGew.TabStop = True
        Me.optGew.Text = "Gewichtet"
        Me.optGew.UseVisualStyleBackColor = False
        '
        'frm3
        '
        Me.frm3.BackColor = System.Drawing.SystemColors.Control
        Me.frm3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frm3.Location = New System.Drawing.Point(20, 30)
        Me.frm3.Name = "frm3"
        Me.frm3.Padding = New System.Windows.Forms.Padding(0)
        Me.frm3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frm3.Size = New System.Drawing.Size(205, 100)
        Me.frm3.TabIndex = 0
        Me.frm3.TabStop = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(295, 151)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(80, 30)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'frm2
        '
        Me.frm2.BackColor = System.Drawing.SystemColors.Control
        Me.frm2.Controls.Add(Me.optGraf)
        Me.frm2.Controls.Add(Me.optText)
        Me.frm2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frm2.Location = New System.Drawing.Point(458, 30)
        Me.frm2.Name = "frm2"
        Me.frm2.Padding = New System.Windows.Forms.Padding(0)
        Me.frm2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frm2.Size = New System.Drawing.Size(205, 100)
        Me.frm2.TabIndex = 6
        Me.frm2.TabStop = False
        '
        'optGraf
        '
        Me.optGraf.BackColor = System.Drawing.SystemColors.Control
        Me.optGraf.Cursor = System.Windows.Forms.Cursors.Default
        Me.optGraf.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGraf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optGraf.Location = New System.Drawing.Point(30, 49)
        Me.optGraf.Name = "optGraf"
        Me.optGraf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optGraf.Size = New System.Drawing.Size(120, 47)
        Me.optGraf.TabIndex = 8
        Me.optGraf.TabStop = True
        Me.optGraf.Text = "Grafik"
        Me.optGraf.UseVisualStyleBackColor = False
        '
        'optText
        '
        Me.optText.BackColor = System.Drawing.SystemColors.Control
        Me.optText.Checked = True
        Me.optText.Cursor = System.Windows.Forms.Cursors.Default
        Me.optText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optText.Location = New System.Drawing.Point(30, 15)
        Me.optText.Name = "optText"
        Me.optText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optText.Size = New System.Drawing.Size(120, 47)
        Me.optText.TabIndex = 7
        Me.optText.TabStop = True
        Me.optText.Text = "Text"
        Me.optText.UseVisualStyleBackColor = False
        '
        'frm1
        '
        Me.frm1.BackColor = System.Drawing.SystemColors.Control
        Me.frm1.Controls.Add(Me.optRel)
        Me.frm1.Controls.Add(Me.optAbs)
        Me.frm1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frm1.Location = New System.Drawing.Point(239, 30)
        Me.frm1.Name = "frm1"
        Me.frm1.Padding = New System.Windows.Forms.Padding(0)
        Me.frm1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frm1.Size = New System.Drawing.Size(205, 100)
        Me.frm1.TabIndex = 3
        Me.frm1.TabStop = False
        '
        'optRel
        '
        Me.optRel.BackColor = System.Drawing.SystemColors.Control
        Me.optRel.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRel.Location = New System.Drawing.Point(22, 49)
        Me.optRel.Name = "optRel"
        Me.optRel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRel.Size = New System.Drawing.Size(180, 47)
        Me.optRel.TabIndex = 5
        Me.optRel.TabStop = True
        Me.optRel.Text = "Relativ-Werte"
        Me.optRel.UseVisualStyleBackColor = False
        '
        'optAbs
        '
        Me.optAbs.BackColor = System.Drawing.SystemColors.Control
        Me.optAbs.Checked = True
        Me.optAbs.Cursor = System.Windows.Forms.Cursors.Default
        Me.optAbs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAbs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAbs.Location = New System.Drawing.Point(22, 14)
        Me.optAbs.Name = "optAbs"
        Me.optAbs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optAbs.Size = New System.Drawing.Size(180, 47)
        Me.optAbs.TabIndex = 4
        Me.optAbs.TabStop = True
        Me.optAbs.Text = "Absolut-Werte"
        Me.optAbs.UseVisualStyleBackColor = False
        '
        'frmOptEnsStat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(683, 204)
        Me.Controls.Add(Me.optUng)
        Me.Controls.Add(Me.optGew)
        Me.Controls.Add(Me.frm3)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.frm2)
        Me.Controls.Add(Me.frm1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(230, 549)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptEnsStat"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = " Optionen Attribut-Häufigkeiten"
        Me.frm2.ResumeLayout(False)
        Me.frm1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
