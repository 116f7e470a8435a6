<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFont
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		MdiParent = frmMain
		frmMain.Show()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents optWT As System.Windows.Forms.RadioButton
	Public WithEvents optK As System.Windows.Forms.RadioButton
	Public WithEvents optGewicht As System.Windows.Forms.RadioButton
	Public WithEvents optCode As System.Windows.Forms.RadioButton
	Public WithEvents optKeine As System.Windows.Forms.RadioButton
	Public WithEvents frmSort As System.Windows.Forms.GroupBox
	Public WithEvents chkDatei As System.Windows.Forms.CheckBox
	Public WithEvents opt3 As System.Windows.Forms.RadioButton
	Public WithEvents opt2 As System.Windows.Forms.RadioButton
	Public WithEvents opt1 As System.Windows.Forms.RadioButton
	Public WithEvents frmForm As System.Windows.Forms.GroupBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cboFont As System.Windows.Forms.ComboBox
	Public WithEvents lblFont As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFont))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.optWT = New System.Windows.Forms.RadioButton()
        Me.optK = New System.Windows.Forms.RadioButton()
        Me.optGewicht = New System.Windows.Forms.RadioButton()
        Me.optCode = New System.Windows.Forms.RadioButton()
        Me.optKeine = New System.Windows.Forms.RadioButton()
        Me.frmSort = New System.Windows.Forms.GroupBox()
        Me.frmForm = New System.Windows.Forms.GroupBox()
        Me.opt4 = New System.Windows.Forms.RadioButton()
        Me.chkDatei = New System.Windows.Forms.CheckBox()
        Me.opt3 = New System.Windows.Forms.RadioButton()
        Me.opt2 = New System.Windows.Forms.RadioButton()
        Me.opt1 = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cboFont = New System.Windows.Forms.ComboBox()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.optID = New System.Windows.Forms.RadioButton()
        Me.chkLeerspalten = New System.Windows.Forms.CheckBox()
        Me.grpCIFormat = New System.Windows.Forms.GroupBox()
        Me.optColor = New System.Windows.Forms.RadioButton()
        Me.optPoints = New System.Windows.Forms.RadioButton()
        Me.optNumber = New System.Windows.Forms.RadioButton()
        Me.grpDisplay = New System.Windows.Forms.GroupBox()
        Me.chkMerge = New System.Windows.Forms.CheckBox()
        Me.chkExpBalRow = New System.Windows.Forms.CheckBox()
        Me.chkLeersektor = New System.Windows.Forms.CheckBox()
        Me.frmForm.SuspendLayout()
        Me.grpCIFormat.SuspendLayout()
        Me.grpDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'optWT
        '
        Me.optWT.BackColor = System.Drawing.SystemColors.Control
        Me.optWT.Cursor = System.Windows.Forms.Cursors.Default
        Me.optWT.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optWT.Location = New System.Drawing.Point(324, 330)
        Me.optWT.Margin = New System.Windows.Forms.Padding(4)
        Me.optWT.Name = "optWT"
        Me.optWT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optWT.Size = New System.Drawing.Size(234, 50)
        Me.optWT.TabIndex = 12
        Me.optWT.TabStop = True
        Me.optWT.Text = "Wirkungstotale"
        Me.optWT.UseVisualStyleBackColor = False
        '
        'optK
        '
        Me.optK.BackColor = System.Drawing.SystemColors.Control
        Me.optK.Cursor = System.Windows.Forms.Cursors.Default
        Me.optK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optK.Location = New System.Drawing.Point(324, 226)
        Me.optK.Margin = New System.Windows.Forms.Padding(4)
        Me.optK.Name = "optK"
        Me.optK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optK.Size = New System.Drawing.Size(192, 50)
        Me.optK.TabIndex = 11
        Me.optK.TabStop = True
        Me.optK.Text = "Konsistenzwert"
        Me.optK.UseVisualStyleBackColor = False
        '
        'optGewicht
        '
        Me.optGewicht.BackColor = System.Drawing.SystemColors.Control
        Me.optGewicht.Cursor = System.Windows.Forms.Cursors.Default
        Me.optGewicht.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGewicht.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optGewicht.Location = New System.Drawing.Point(324, 174)
        Me.optGewicht.Margin = New System.Windows.Forms.Padding(4)
        Me.optGewicht.Name = "optGewicht"
        Me.optGewicht.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optGewicht.Size = New System.Drawing.Size(192, 50)
        Me.optGewicht.TabIndex = 10
        Me.optGewicht.TabStop = True
        Me.optGewicht.Text = "Gewicht"
        Me.optGewicht.UseVisualStyleBackColor = False
        '
        'optCode
        '
        Me.optCode.BackColor = System.Drawing.SystemColors.Control
        Me.optCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.optCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optCode.Location = New System.Drawing.Point(324, 125)
        Me.optCode.Margin = New System.Windows.Forms.Padding(4)
        Me.optCode.Name = "optCode"
        Me.optCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optCode.Size = New System.Drawing.Size(192, 50)
        Me.optCode.TabIndex = 9
        Me.optCode.TabStop = True
        Me.optCode.Text = "Code"
        Me.optCode.UseVisualStyleBackColor = False
        '
        'optKeine
        '
        Me.optKeine.BackColor = System.Drawing.SystemColors.Control
        Me.optKeine.Checked = True
        Me.optKeine.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKeine.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optKeine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKeine.Location = New System.Drawing.Point(324, 72)
        Me.optKeine.Margin = New System.Windows.Forms.Padding(4)
        Me.optKeine.Name = "optKeine"
        Me.optKeine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKeine.Size = New System.Drawing.Size(192, 62)
        Me.optKeine.TabIndex = 8
        Me.optKeine.TabStop = True
        Me.optKeine.Text = "Keine"
        Me.optKeine.UseVisualStyleBackColor = False
        '
        'frmSort
        '
        Me.frmSort.BackColor = System.Drawing.SystemColors.Control
        Me.frmSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSort.Location = New System.Drawing.Point(301, 53)
        Me.frmSort.Margin = New System.Windows.Forms.Padding(4)
        Me.frmSort.Name = "frmSort"
        Me.frmSort.Padding = New System.Windows.Forms.Padding(0)
        Me.frmSort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmSort.Size = New System.Drawing.Size(274, 343)
        Me.frmSort.TabIndex = 7
        Me.frmSort.TabStop = False
        Me.frmSort.Text = "Sortierung Szenarien"
        '
        'frmForm
        '
        Me.frmForm.BackColor = System.Drawing.SystemColors.Control
        Me.frmForm.Controls.Add(Me.opt4)
        Me.frmForm.Controls.Add(Me.chkDatei)
        Me.frmForm.Controls.Add(Me.opt3)
        Me.frmForm.Controls.Add(Me.opt2)
        Me.frmForm.Controls.Add(Me.opt1)
        Me.frmForm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmForm.Location = New System.Drawing.Point(35, 52)
        Me.frmForm.Margin = New System.Windows.Forms.Padding(4)
        Me.frmForm.Name = "frmForm"
        Me.frmForm.Padding = New System.Windows.Forms.Padding(0)
        Me.frmForm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmForm.Size = New System.Drawing.Size(234, 344)
        Me.frmForm.TabIndex = 3
        Me.frmForm.TabStop = False
        Me.frmForm.Text = "Ausgabe-Form"
        '
        'opt4
        '
        Me.opt4.AutoSize = True
        Me.opt4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt4.Location = New System.Drawing.Point(23, 92)
        Me.opt4.Margin = New System.Windows.Forms.Padding(4)
        Me.opt4.Name = "opt4"
        Me.opt4.Size = New System.Drawing.Size(162, 25)
        Me.opt4.TabIndex = 14
        Me.opt4.TabStop = True
        Me.opt4.Text = "Code und Titel"
        Me.opt4.UseVisualStyleBackColor = True
        '
        'chkDatei
        '
        Me.chkDatei.BackColor = System.Drawing.SystemColors.Control
        Me.chkDatei.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDatei.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDatei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDatei.Location = New System.Drawing.Point(26, 290)
        Me.chkDatei.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDatei.Name = "chkDatei"
        Me.chkDatei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDatei.Size = New System.Drawing.Size(119, 24)
        Me.chkDatei.TabIndex = 13
        Me.chkDatei.Text = "&Datei"
        Me.chkDatei.UseVisualStyleBackColor = False
        '
        'opt3
        '
        Me.opt3.BackColor = System.Drawing.SystemColors.Control
        Me.opt3.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt3.Location = New System.Drawing.Point(23, 187)
        Me.opt3.Margin = New System.Windows.Forms.Padding(4)
        Me.opt3.Name = "opt3"
        Me.opt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt3.Size = New System.Drawing.Size(203, 56)
        Me.opt3.TabIndex = 6
        Me.opt3.TabStop = True
        Me.opt3.Text = "&Langnamen"
        Me.opt3.UseVisualStyleBackColor = False
        '
        'opt2
        '
        Me.opt2.BackColor = System.Drawing.SystemColors.Control
        Me.opt2.Checked = True
        Me.opt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt2.Location = New System.Drawing.Point(23, 132)
        Me.opt2.Margin = New System.Windows.Forms.Padding(4)
        Me.opt2.Name = "opt2"
        Me.opt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt2.Size = New System.Drawing.Size(203, 56)
        Me.opt2.TabIndex = 5
        Me.opt2.TabStop = True
        Me.opt2.Text = "&Kurznamen"
        Me.opt2.UseVisualStyleBackColor = False
        '
        'opt1
        '
        Me.opt1.BackColor = System.Drawing.SystemColors.Control
        Me.opt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt1.Location = New System.Drawing.Point(23, 24)
        Me.opt1.Margin = New System.Windows.Forms.Padding(4)
        Me.opt1.Name = "opt1"
        Me.opt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt1.Size = New System.Drawing.Size(181, 56)
        Me.opt1.TabIndex = 4
        Me.opt1.TabStop = True
        Me.opt1.Text = "&Codiert"
        Me.opt1.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(425, 407)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(72, 36)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cboFont
        '
        Me.cboFont.BackColor = System.Drawing.SystemColors.Window
        Me.cboFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFont.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFont.Location = New System.Drawing.Point(17, 37)
        Me.cboFont.Margin = New System.Windows.Forms.Padding(4)
        Me.cboFont.Name = "cboFont"
        Me.cboFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFont.Size = New System.Drawing.Size(74, 30)
        Me.cboFont.TabIndex = 0
        '
        'lblFont
        '
        Me.lblFont.BackColor = System.Drawing.SystemColors.Control
        Me.lblFont.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFont.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFont.Location = New System.Drawing.Point(98, 43)
        Me.lblFont.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFont.Size = New System.Drawing.Size(218, 38)
        Me.lblFont.TabIndex = 1
        Me.lblFont.Text = "Bildschirm-Schriftgrad"
        '
        'optID
        '
        Me.optID.BackColor = System.Drawing.SystemColors.Control
        Me.optID.Cursor = System.Windows.Forms.Cursors.Default
        Me.optID.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optID.Location = New System.Drawing.Point(324, 278)
        Me.optID.Margin = New System.Windows.Forms.Padding(4)
        Me.optID.Name = "optID"
        Me.optID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optID.Size = New System.Drawing.Size(234, 50)
        Me.optID.TabIndex = 13
        Me.optID.TabStop = True
        Me.optID.Text = "Inko. Deskriptoren"
        Me.optID.UseVisualStyleBackColor = False
        '
        'chkLeerspalten
        '
        Me.chkLeerspalten.AutoSize = True
        Me.chkLeerspalten.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLeerspalten.Location = New System.Drawing.Point(42, 81)
        Me.chkLeerspalten.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLeerspalten.Name = "chkLeerspalten"
        Me.chkLeerspalten.Size = New System.Drawing.Size(254, 25)
        Me.chkLeerspalten.TabIndex = 14
        Me.chkLeerspalten.Text = "Leere Spalten verbergen"
        Me.chkLeerspalten.UseVisualStyleBackColor = True
        '
        'grpCIFormat
        '
        Me.grpCIFormat.Controls.Add(Me.optColor)
        Me.grpCIFormat.Controls.Add(Me.optPoints)
        Me.grpCIFormat.Controls.Add(Me.optNumber)
        Me.grpCIFormat.Location = New System.Drawing.Point(605, 275)
        Me.grpCIFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.grpCIFormat.Name = "grpCIFormat"
        Me.grpCIFormat.Padding = New System.Windows.Forms.Padding(4)
        Me.grpCIFormat.Size = New System.Drawing.Size(324, 121)
        Me.grpCIFormat.TabIndex = 15
        Me.grpCIFormat.TabStop = False
        Me.grpCIFormat.Text = "Cross-Impact Format"
        '
        'optColor
        '
        Me.optColor.AutoSize = True
        Me.optColor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optColor.Location = New System.Drawing.Point(67, 84)
        Me.optColor.Margin = New System.Windows.Forms.Padding(4)
        Me.optColor.Name = "optColor"
        Me.optColor.Size = New System.Drawing.Size(85, 25)
        Me.optColor.TabIndex = 2
        Me.optColor.Text = "Farbe"
        Me.optColor.UseVisualStyleBackColor = True
        '
        'optPoints
        '
        Me.optPoints.AutoSize = True
        Me.optPoints.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPoints.Location = New System.Drawing.Point(67, 57)
        Me.optPoints.Margin = New System.Windows.Forms.Padding(4)
        Me.optPoints.Name = "optPoints"
        Me.optPoints.Size = New System.Drawing.Size(104, 25)
        Me.optPoints.TabIndex = 1
        Me.optPoints.Text = "Zeichen"
        Me.optPoints.UseVisualStyleBackColor = True
        '
        'optNumber
        '
        Me.optNumber.AutoSize = True
        Me.optNumber.Checked = True
        Me.optNumber.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNumber.Location = New System.Drawing.Point(67, 30)
        Me.optNumber.Margin = New System.Windows.Forms.Padding(4)
        Me.optNumber.Name = "optNumber"
        Me.optNumber.Size = New System.Drawing.Size(93, 25)
        Me.optNumber.TabIndex = 0
        Me.optNumber.TabStop = True
        Me.optNumber.Text = "Zahlen"
        Me.optNumber.UseVisualStyleBackColor = True
        '
        'grpDisplay
        '
        Me.grpDisplay.Controls.Add(Me.chkMerge)
        Me.grpDisplay.Controls.Add(Me.chkExpBalRow)
        Me.grpDisplay.Controls.Add(Me.chkLeersektor)
        Me.grpDisplay.Controls.Add(Me.cboFont)
        Me.grpDisplay.Controls.Add(Me.lblFont)
        Me.grpDisplay.Controls.Add(Me.chkLeerspalten)
        Me.grpDisplay.Location = New System.Drawing.Point(605, 52)
        Me.grpDisplay.Margin = New System.Windows.Forms.Padding(4)
        Me.grpDisplay.Name = "grpDisplay"
        Me.grpDisplay.Padding = New System.Windows.Forms.Padding(4)
        Me.grpDisplay.Size = New System.Drawing.Size(324, 210)
        Me.grpDisplay.TabIndex = 16
        Me.grpDisplay.TabStop = False
        Me.grpDisplay.Text = "Darstellung"
        '
        'chkMerge
        '
        Me.chkMerge.AutoSize = True
        Me.chkMerge.Checked = True
        Me.chkMerge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMerge.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMerge.Location = New System.Drawing.Point(42, 177)
        Me.chkMerge.Name = "chkMerge"
        Me.chkMerge.Size = New System.Drawing.Size(257, 25)
        Me.chkMerge.TabIndex = 17
        Me.chkMerge.Text = "Tableau-Zellen verbinden"
        Me.chkMerge.UseVisualStyleBackColor = True
        '
        'chkExpBalRow
        '
        Me.chkExpBalRow.AutoSize = True
        Me.chkExpBalRow.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExpBalRow.Location = New System.Drawing.Point(42, 145)
        Me.chkExpBalRow.Margin = New System.Windows.Forms.Padding(4)
        Me.chkExpBalRow.Name = "chkExpBalRow"
        Me.chkExpBalRow.Size = New System.Drawing.Size(193, 25)
        Me.chkExpBalRow.TabIndex = 16
        Me.chkExpBalRow.Text = "Export Bilanzzeile"
        Me.chkExpBalRow.UseVisualStyleBackColor = True
        '
        'chkLeersektor
        '
        Me.chkLeersektor.AutoSize = True
        Me.chkLeersektor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLeersektor.Location = New System.Drawing.Point(42, 113)
        Me.chkLeersektor.Margin = New System.Windows.Forms.Padding(4)
        Me.chkLeersektor.Name = "chkLeersektor"
        Me.chkLeersektor.Size = New System.Drawing.Size(267, 25)
        Me.chkLeersektor.TabIndex = 15
        Me.chkLeersektor.Text = "Leere Sektoren verbergen"
        Me.chkLeersektor.UseVisualStyleBackColor = True
        '
        'frmFont
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(966, 461)
        Me.Controls.Add(Me.grpDisplay)
        Me.Controls.Add(Me.grpCIFormat)
        Me.Controls.Add(Me.optID)
        Me.Controls.Add(Me.optWT)
        Me.Controls.Add(Me.optK)
        Me.Controls.Add(Me.optGewicht)
        Me.Controls.Add(Me.optCode)
        Me.Controls.Add(Me.optKeine)
        Me.Controls.Add(Me.frmSort)
        Me.Controls.Add(Me.frmForm)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(522, 357)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFont"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = " Ausgabe-Optionen"
        Me.frmForm.ResumeLayout(False)
        Me.frmForm.PerformLayout()
        Me.grpCIFormat.ResumeLayout(False)
        Me.grpCIFormat.PerformLayout()
        Me.grpDisplay.ResumeLayout(False)
        Me.grpDisplay.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents optID As RadioButton
    Friend WithEvents chkLeerspalten As CheckBox
    Friend WithEvents opt4 As RadioButton
    Friend WithEvents grpCIFormat As GroupBox
    Friend WithEvents optPoints As RadioButton
    Friend WithEvents optNumber As RadioButton
    Friend WithEvents grpDisplay As GroupBox
    Friend WithEvents chkLeersektor As CheckBox
    Friend WithEvents chkExpBalRow As CheckBox
    Friend WithEvents chkMerge As CheckBox
    Friend WithEvents optColor As RadioButton
#End Region
End Class
