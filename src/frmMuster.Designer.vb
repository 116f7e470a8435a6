<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMuster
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
    Public WithEvents optPol3 As System.Windows.Forms.RadioButton
    Public WithEvents optPol2 As System.Windows.Forms.RadioButton
    Public WithEvents optEvent As System.Windows.Forms.RadioButton
    Public WithEvents optMehr As System.Windows.Forms.RadioButton
    Public WithEvents cmdOK As System.Windows.Forms.Button
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMuster))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.optPol3 = New System.Windows.Forms.RadioButton()
        Me.optPol2 = New System.Windows.Forms.RadioButton()
        Me.optEvent = New System.Windows.Forms.RadioButton()
        Me.optMehr = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'optPol3
        '
        Me.optPol3.BackColor = System.Drawing.SystemColors.Control
        Me.optPol3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPol3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPol3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPol3.Location = New System.Drawing.Point(31, 130)
        Me.optPol3.Margin = New System.Windows.Forms.Padding(2)
        Me.optPol3.Name = "optPol3"
        Me.optPol3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPol3.Size = New System.Drawing.Size(152, 26)
        Me.optPol3.TabIndex = 4
        Me.optPol3.TabStop = True
        Me.optPol3.Text = "Polar-3"
        Me.optPol3.UseVisualStyleBackColor = False
        '
        'optPol2
        '
        Me.optPol2.BackColor = System.Drawing.SystemColors.Control
        Me.optPol2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPol2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPol2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPol2.Location = New System.Drawing.Point(31, 89)
        Me.optPol2.Margin = New System.Windows.Forms.Padding(2)
        Me.optPol2.Name = "optPol2"
        Me.optPol2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPol2.Size = New System.Drawing.Size(152, 42)
        Me.optPol2.TabIndex = 3
        Me.optPol2.TabStop = True
        Me.optPol2.Text = "Polar-2"
        Me.optPol2.UseVisualStyleBackColor = False
        '
        'optEvent
        '
        Me.optEvent.BackColor = System.Drawing.SystemColors.Control
        Me.optEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEvent.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEvent.Location = New System.Drawing.Point(31, 58)
        Me.optEvent.Margin = New System.Windows.Forms.Padding(2)
        Me.optEvent.Name = "optEvent"
        Me.optEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEvent.Size = New System.Drawing.Size(152, 34)
        Me.optEvent.TabIndex = 2
        Me.optEvent.TabStop = True
        Me.optEvent.Text = "Ereignis"
        Me.optEvent.UseVisualStyleBackColor = False
        '
        'optMehr
        '
        Me.optMehr.BackColor = System.Drawing.SystemColors.Control
        Me.optMehr.Checked = True
        Me.optMehr.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMehr.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMehr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMehr.Location = New System.Drawing.Point(31, 25)
        Me.optMehr.Margin = New System.Windows.Forms.Padding(2)
        Me.optMehr.Name = "optMehr"
        Me.optMehr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMehr.Size = New System.Drawing.Size(152, 34)
        Me.optMehr.TabIndex = 1
        Me.optMehr.TabStop = True
        Me.optMehr.Text = "Mehrwertig"
        Me.optMehr.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(58, 166)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(46, 26)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'frmMuster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(174, 219)
        Me.Controls.Add(Me.optPol3)
        Me.Controls.Add(Me.optPol2)
        Me.Controls.Add(Me.optEvent)
        Me.Controls.Add(Me.optMehr)
        Me.Controls.Add(Me.cmdOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(5, 29)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMuster"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Typen"
        Me.ResumeLayout(False)

    End Sub
End Class
