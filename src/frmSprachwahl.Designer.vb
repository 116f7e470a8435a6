<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSprachwahl
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents chkEnglisch As System.Windows.Forms.CheckBox
    Public WithEvents chkDeutsch As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lblSprachwahl As System.Windows.Forms.Label
    Public WithEvents lblScenWiz As System.Windows.Forms.Label
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSprachwahl))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkEnglisch = New System.Windows.Forms.CheckBox()
        Me.chkDeutsch = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.lblSprachwahl = New System.Windows.Forms.Label()
        Me.lblScenWiz = New System.Windows.Forms.Label()
        Me.GroupBox = New System.Windows.Forms.GroupBox()
        Me.chkSpanisch = New System.Windows.Forms.CheckBox()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkEnglisch
        '
        Me.chkEnglisch.AutoSize = True
        Me.chkEnglisch.BackColor = System.Drawing.SystemColors.Control
        Me.chkEnglisch.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEnglisch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnglisch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEnglisch.Location = New System.Drawing.Point(219, 151)
        Me.chkEnglisch.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkEnglisch.Name = "chkEnglisch"
        Me.chkEnglisch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEnglisch.Size = New System.Drawing.Size(86, 23)
        Me.chkEnglisch.TabIndex = 4
        Me.chkEnglisch.Text = "English"
        Me.chkEnglisch.UseVisualStyleBackColor = False
        '
        'chkDeutsch
        '
        Me.chkDeutsch.AutoSize = True
        Me.chkDeutsch.BackColor = System.Drawing.SystemColors.Control
        Me.chkDeutsch.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDeutsch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeutsch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDeutsch.Location = New System.Drawing.Point(91, 151)
        Me.chkDeutsch.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkDeutsch.Name = "chkDeutsch"
        Me.chkDeutsch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDeutsch.Size = New System.Drawing.Size(93, 23)
        Me.chkDeutsch.TabIndex = 3
        Me.chkDeutsch.Text = "Deutsch"
        Me.chkDeutsch.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(219, 199)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(51, 30)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(97, 42)
        Me.Image1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 5
        Me.Image1.TabStop = False
        '
        'lblSprachwahl
        '
        Me.lblSprachwahl.AutoSize = True
        Me.lblSprachwahl.BackColor = System.Drawing.SystemColors.Control
        Me.lblSprachwahl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSprachwahl.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSprachwahl.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblSprachwahl.Location = New System.Drawing.Point(51, 98)
        Me.lblSprachwahl.Name = "lblSprachwahl"
        Me.lblSprachwahl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSprachwahl.Size = New System.Drawing.Size(418, 22)
        Me.lblSprachwahl.TabIndex = 1
        Me.lblSprachwahl.Text = "Sprachwahl  -  Language Selection  -  Idioma"
        '
        'lblScenWiz
        '
        Me.lblScenWiz.AutoSize = True
        Me.lblScenWiz.BackColor = System.Drawing.SystemColors.Control
        Me.lblScenWiz.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblScenWiz.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScenWiz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblScenWiz.Location = New System.Drawing.Point(149, 39)
        Me.lblScenWiz.Name = "lblScenWiz"
        Me.lblScenWiz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblScenWiz.Size = New System.Drawing.Size(272, 40)
        Me.lblScenWiz.TabIndex = 0
        Me.lblScenWiz.Text = "ScenarioWizard"
        Me.lblScenWiz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.chkSpanisch)
        Me.GroupBox.Controls.Add(Me.cmdOK)
        Me.GroupBox.Controls.Add(Me.chkEnglisch)
        Me.GroupBox.Controls.Add(Me.lblScenWiz)
        Me.GroupBox.Controls.Add(Me.chkDeutsch)
        Me.GroupBox.Controls.Add(Me.lblSprachwahl)
        Me.GroupBox.Controls.Add(Me.Image1)
        Me.GroupBox.Location = New System.Drawing.Point(12, 2)
        Me.GroupBox.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox.Size = New System.Drawing.Size(511, 258)
        Me.GroupBox.TabIndex = 6
        Me.GroupBox.TabStop = False
        '
        'chkSpanisch
        '
        Me.chkSpanisch.AutoSize = True
        Me.chkSpanisch.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSpanisch.Location = New System.Drawing.Point(337, 151)
        Me.chkSpanisch.Name = "chkSpanisch"
        Me.chkSpanisch.Size = New System.Drawing.Size(91, 23)
        Me.chkSpanisch.TabIndex = 6
        Me.chkSpanisch.Text = "Espanol"
        Me.chkSpanisch.UseVisualStyleBackColor = True
        '
        'frmSprachwahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(536, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(5, 5)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmSprachwahl"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents chkSpanisch As System.Windows.Forms.CheckBox
End Class
