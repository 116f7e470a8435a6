<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSAusgabe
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdFilter As System.Windows.Forms.Button
	Public WithEvents cmdSpeichern As System.Windows.Forms.Button
	Public WithEvents cmdStatistik As System.Windows.Forms.Button
	Public WithEvents cmdDrucken As System.Windows.Forms.Button
	Public WithEvents cmdSA As System.Windows.Forms.Button
	Public WithEvents txtAusgabe As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSAusgabe))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.cmdFilter = New System.Windows.Forms.Button
		Me.cmdSpeichern = New System.Windows.Forms.Button
		Me.cmdStatistik = New System.Windows.Forms.Button
		Me.cmdDrucken = New System.Windows.Forms.Button
		Me.cmdSA = New System.Windows.Forms.Button
		Me.txtAusgabe = New System.Windows.Forms.TextBox
		Me.DruckDokument = New System.Drawing.Printing.PrintDocument
		Me.txtSznNr = New System.Windows.Forms.TextBox
		Me.grpAnalyse = New System.Windows.Forms.GroupBox
		Me.cmdKom = New System.Windows.Forms.Button
		Me.cmdLT = New System.Windows.Forms.Button
		Me.cmdTableau = New System.Windows.Forms.Button
		Me.grpAnalyse.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdFilter
		'
		Me.cmdFilter.BackColor = System.Drawing.SystemColors.Control
		Me.cmdFilter.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdFilter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdFilter.Location = New System.Drawing.Point(164, 768)
		Me.cmdFilter.Name = "cmdFilter"
		Me.cmdFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdFilter.Size = New System.Drawing.Size(112, 40)
		Me.cmdFilter.TabIndex = 5
		Me.cmdFilter.Text = "&Filter"
		Me.cmdFilter.UseVisualStyleBackColor = False
		'
		'cmdSpeichern
		'
		Me.cmdSpeichern.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSpeichern.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSpeichern.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSpeichern.Location = New System.Drawing.Point(447, 768)
		Me.cmdSpeichern.Name = "cmdSpeichern"
		Me.cmdSpeichern.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSpeichern.Size = New System.Drawing.Size(112, 40)
		Me.cmdSpeichern.TabIndex = 4
		Me.cmdSpeichern.Text = "S&peichern"
		Me.cmdSpeichern.UseVisualStyleBackColor = False
		'
		'cmdStatistik
		'
		Me.cmdStatistik.BackColor = System.Drawing.SystemColors.Control
		Me.cmdStatistik.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdStatistik.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdStatistik.Location = New System.Drawing.Point(24, 768)
		Me.cmdStatistik.Name = "cmdStatistik"
		Me.cmdStatistik.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdStatistik.Size = New System.Drawing.Size(112, 40)
		Me.cmdStatistik.TabIndex = 1
		Me.cmdStatistik.Text = "&Häufigkeiten"
		Me.cmdStatistik.UseVisualStyleBackColor = False
		'
		'cmdDrucken
		'
		Me.cmdDrucken.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDrucken.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDrucken.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDrucken.Location = New System.Drawing.Point(306, 768)
		Me.cmdDrucken.Name = "cmdDrucken"
		Me.cmdDrucken.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDrucken.Size = New System.Drawing.Size(112, 40)
		Me.cmdDrucken.TabIndex = 3
		Me.cmdDrucken.Text = "&Drucken"
		Me.cmdDrucken.UseVisualStyleBackColor = False
		'
		'cmdSA
		'
		Me.cmdSA.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSA.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSA.Location = New System.Drawing.Point(58, 15)
		Me.cmdSA.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
		Me.cmdSA.Name = "cmdSA"
		Me.cmdSA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSA.Size = New System.Drawing.Size(45, 32)
		Me.cmdSA.TabIndex = 2
		Me.cmdSA.Text = "&SA"
		Me.cmdSA.UseVisualStyleBackColor = False
		'
		'txtAusgabe
		'
		Me.txtAusgabe.AcceptsReturn = True
		Me.txtAusgabe.BackColor = System.Drawing.SystemColors.Window
		Me.txtAusgabe.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAusgabe.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAusgabe.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAusgabe.Location = New System.Drawing.Point(12, 18)
		Me.txtAusgabe.MaxLength = 0
		Me.txtAusgabe.Multiline = True
		Me.txtAusgabe.Name = "txtAusgabe"
		Me.txtAusgabe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAusgabe.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.txtAusgabe.Size = New System.Drawing.Size(943, 732)
		Me.txtAusgabe.TabIndex = 0
		Me.txtAusgabe.WordWrap = False
		'
		'txtSznNr
		'
		Me.txtSznNr.Location = New System.Drawing.Point(6, 18)
		Me.txtSznNr.Name = "txtSznNr"
		Me.txtSznNr.Size = New System.Drawing.Size(43, 26)
		Me.txtSznNr.TabIndex = 6
		Me.txtSznNr.Text = "000"
		Me.txtSznNr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'grpAnalyse
		'
		Me.grpAnalyse.Controls.Add(Me.cmdKom)
		Me.grpAnalyse.Controls.Add(Me.cmdLT)
		Me.grpAnalyse.Controls.Add(Me.txtSznNr)
		Me.grpAnalyse.Controls.Add(Me.cmdSA)
		Me.grpAnalyse.Location = New System.Drawing.Point(726, 758)
		Me.grpAnalyse.Name = "grpAnalyse"
		Me.grpAnalyse.Size = New System.Drawing.Size(222, 52)
		Me.grpAnalyse.TabIndex = 7
		Me.grpAnalyse.TabStop = False
		'
		'cmdKom
		'
		Me.cmdKom.Location = New System.Drawing.Point(166, 15)
		Me.cmdKom.Name = "cmdKom"
		Me.cmdKom.Size = New System.Drawing.Size(45, 32)
		Me.cmdKom.TabIndex = 8
		Me.cmdKom.Text = "Ko"
		Me.cmdKom.UseVisualStyleBackColor = True
		'
		'cmdLT
		'
		Me.cmdLT.BackColor = System.Drawing.SystemColors.Control
		Me.cmdLT.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdLT.Enabled = False
		Me.cmdLT.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdLT.Location = New System.Drawing.Point(111, 15)
		Me.cmdLT.Name = "cmdLT"
		Me.cmdLT.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdLT.Size = New System.Drawing.Size(45, 32)
		Me.cmdLT.TabIndex = 7
		Me.cmdLT.Text = "&LT"
		Me.cmdLT.UseVisualStyleBackColor = False
		'
		'cmdTableau
		'
		Me.cmdTableau.Location = New System.Drawing.Point(588, 768)
		Me.cmdTableau.Name = "cmdTableau"
		Me.cmdTableau.Size = New System.Drawing.Size(112, 40)
		Me.cmdTableau.TabIndex = 8
		Me.cmdTableau.Text = "Tableau"
		Me.cmdTableau.UseVisualStyleBackColor = True
		'
		'frmSAusgabe
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(975, 818)
		Me.Controls.Add(Me.cmdTableau)
		Me.Controls.Add(Me.grpAnalyse)
		Me.Controls.Add(Me.cmdFilter)
		Me.Controls.Add(Me.cmdSpeichern)
		Me.Controls.Add(Me.cmdStatistik)
		Me.Controls.Add(Me.cmdDrucken)
		Me.Controls.Add(Me.txtAusgabe)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(324, 262)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSAusgabe"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = " Ergebnisausgabe"
		Me.grpAnalyse.ResumeLayout(False)
		Me.grpAnalyse.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents DruckDokument As System.Drawing.Printing.PrintDocument
	Friend WithEvents txtSznNr As System.Windows.Forms.TextBox
	Friend WithEvents grpAnalyse As System.Windows.Forms.GroupBox
	Public WithEvents cmdLT As System.Windows.Forms.Button
	Friend WithEvents cmdKom As System.Windows.Forms.Button
	Friend WithEvents cmdTableau As System.Windows.Forms.Button
#End Region
End Class
