<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDzlEdit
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
    Public WithEvents cmdNeu As System.Windows.Forms.Button
    Public WithEvents cmdCut As System.Windows.Forms.Button
    Public WithEvents cmdDown As System.Windows.Forms.Button
    Public WithEvents cmdUp As System.Windows.Forms.Button
    Public WithEvents cmdEnde As System.Windows.Forms.Button
    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDzlEdit))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdNeu = New System.Windows.Forms.Button()
        Me.cmdCut = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdEnde = New System.Windows.Forms.Button()
        Me.grdDzl = New System.Windows.Forms.DataGridView()
        Me.cmdNamen = New System.Windows.Forms.Button()
        Me.cmdLeft = New System.Windows.Forms.Button()
        Me.cmdRight = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.cmdColor = New System.Windows.Forms.Button()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.grpColor = New System.Windows.Forms.GroupBox()
        CType(Me.grdDzl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpColor.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdNeu
        '
        Me.cmdNeu.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNeu.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNeu.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNeu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNeu.Location = New System.Drawing.Point(8, 225)
        Me.cmdNeu.Name = "cmdNeu"
        Me.cmdNeu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNeu.Size = New System.Drawing.Size(110, 30)
        Me.cmdNeu.TabIndex = 6
        Me.cmdNeu.Text = "Insert"
        Me.cmdNeu.UseVisualStyleBackColor = False
        '
        'cmdCut
        '
        Me.cmdCut.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCut.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCut.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCut.Location = New System.Drawing.Point(123, 225)
        Me.cmdCut.Name = "cmdCut"
        Me.cmdCut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCut.Size = New System.Drawing.Size(110, 30)
        Me.cmdCut.TabIndex = 3
        Me.cmdCut.Text = "&Löschen"
        Me.cmdCut.UseVisualStyleBackColor = False
        '
        'cmdDown
        '
        Me.cmdDown.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDown.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(260, 225)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDown.Size = New System.Drawing.Size(28, 30)
        Me.cmdDown.TabIndex = 2
        Me.cmdDown.UseVisualStyleBackColor = False
        '
        'cmdUp
        '
        Me.cmdUp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUp.Font = New System.Drawing.Font("Symbol", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.cmdUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.Location = New System.Drawing.Point(226, 225)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUp.Size = New System.Drawing.Size(28, 30)
        Me.cmdUp.TabIndex = 1
        Me.cmdUp.UseVisualStyleBackColor = False
        '
        'cmdEnde
        '
        Me.cmdEnde.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEnde.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnde.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnde.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnde.Location = New System.Drawing.Point(362, 226)
        Me.cmdEnde.Name = "cmdEnde"
        Me.cmdEnde.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnde.Size = New System.Drawing.Size(140, 30)
        Me.cmdEnde.TabIndex = 0
        Me.cmdEnde.Text = "&Schließen"
        Me.cmdEnde.UseVisualStyleBackColor = False
        '
        'grdDzl
        '
        Me.grdDzl.AllowUserToAddRows = False
        Me.grdDzl.AllowUserToDeleteRows = False
        Me.grdDzl.AllowUserToResizeRows = False
        Me.grdDzl.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdDzl.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.grdDzl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdDzl.ColumnHeadersVisible = False
        Me.grdDzl.Location = New System.Drawing.Point(160, 29)
        Me.grdDzl.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.grdDzl.Name = "grdDzl"
        Me.grdDzl.RowHeadersVisible = False
        Me.grdDzl.RowTemplate.Height = 24
        Me.grdDzl.Size = New System.Drawing.Size(182, 124)
        Me.grdDzl.TabIndex = 7
        '
        'cmdNamen
        '
        Me.cmdNamen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNamen.Location = New System.Drawing.Point(513, 226)
        Me.cmdNamen.Name = "cmdNamen"
        Me.cmdNamen.Size = New System.Drawing.Size(90, 30)
        Me.cmdNamen.TabIndex = 10
        Me.cmdNamen.Text = "Namen"
        Me.cmdNamen.UseVisualStyleBackColor = True
        '
        'cmdLeft
        '
        Me.cmdLeft.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLeft.Image = CType(resources.GetObject("cmdLeft.Image"), System.Drawing.Image)
        Me.cmdLeft.Location = New System.Drawing.Point(294, 224)
        Me.cmdLeft.Name = "cmdLeft"
        Me.cmdLeft.Size = New System.Drawing.Size(28, 30)
        Me.cmdLeft.TabIndex = 11
        Me.cmdLeft.UseVisualStyleBackColor = True
        '
        'cmdRight
        '
        Me.cmdRight.Image = CType(resources.GetObject("cmdRight.Image"), System.Drawing.Image)
        Me.cmdRight.Location = New System.Drawing.Point(328, 225)
        Me.cmdRight.Name = "cmdRight"
        Me.cmdRight.Size = New System.Drawing.Size(28, 30)
        Me.cmdRight.TabIndex = 12
        Me.cmdRight.UseVisualStyleBackColor = True
        '
        'cmdColor
        '
        Me.cmdColor.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdColor.Location = New System.Drawing.Point(7, 14)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(85, 30)
        Me.cmdColor.TabIndex = 13
        Me.cmdColor.Text = "Farbe"
        Me.cmdColor.UseVisualStyleBackColor = True
        '
        'lblColor
        '
        Me.lblColor.BackColor = System.Drawing.SystemColors.Window
        Me.lblColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor.Location = New System.Drawing.Point(99, 17)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(25, 25)
        Me.lblColor.TabIndex = 14
        '
        'grpColor
        '
        Me.grpColor.Controls.Add(Me.lblColor)
        Me.grpColor.Controls.Add(Me.cmdColor)
        Me.grpColor.Location = New System.Drawing.Point(617, 216)
        Me.grpColor.Margin = New System.Windows.Forms.Padding(0)
        Me.grpColor.Name = "grpColor"
        Me.grpColor.Size = New System.Drawing.Size(136, 48)
        Me.grpColor.TabIndex = 15
        Me.grpColor.TabStop = False
        '
        'frmDzlEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(785, 265)
        Me.Controls.Add(Me.grpColor)
        Me.Controls.Add(Me.cmdRight)
        Me.Controls.Add(Me.cmdLeft)
        Me.Controls.Add(Me.cmdNamen)
        Me.Controls.Add(Me.grdDzl)
        Me.Controls.Add(Me.cmdNeu)
        Me.Controls.Add(Me.cmdCut)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdEnde)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(95, 125)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDzlEdit"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Deskriptoren-Attribut-Liste bearbeiten"
        CType(Me.grdDzl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpColor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdDzl As DataGridView
    Friend WithEvents cmdNamen As Button
    Friend WithEvents cmdLeft As Button
    Friend WithEvents cmdRight As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents cmdColor As Button
    Friend WithEvents lblColor As Label
    Friend WithEvents grpColor As GroupBox
End Class
