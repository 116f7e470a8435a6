<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmAusgabe
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
    Public WithEvents cmdDruck As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents txtAusgabe As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusgabe))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDruck = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.txtAusgabe = New System.Windows.Forms.TextBox()
        Me.DruckDokument = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'cmdDruck
        '
        Me.cmdDruck.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDruck.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDruck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDruck.Location = New System.Drawing.Point(340, 645)
        Me.cmdDruck.Name = "cmdDruck"
        Me.cmdDruck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDruck.Size = New System.Drawing.Size(102, 32)
        Me.cmdDruck.TabIndex = 2
        Me.cmdDruck.Text = "Drucken"
        Me.cmdDruck.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(140, 645)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(102, 32)
        Me.cmdExit.TabIndex = 1
        Me.cmdExit.Text = "Schließen"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'txtAusgabe
        '
        Me.txtAusgabe.AcceptsReturn = True
        Me.txtAusgabe.BackColor = System.Drawing.SystemColors.Window
        Me.txtAusgabe.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAusgabe.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAusgabe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAusgabe.Location = New System.Drawing.Point(10, 15)
        Me.txtAusgabe.MaxLength = 0
        Me.txtAusgabe.Multiline = True
        Me.txtAusgabe.Name = "txtAusgabe"
        Me.txtAusgabe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAusgabe.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtAusgabe.Size = New System.Drawing.Size(582, 617)
        Me.txtAusgabe.TabIndex = 0
        Me.txtAusgabe.WordWrap = False
        '
        'frmAusgabe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(603, 679)
        Me.Controls.Add(Me.cmdDruck)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.txtAusgabe)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(112, 174)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAusgabe"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ergebnis-Ausgabe"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DruckDokument As System.Drawing.Printing.PrintDocument
#End Region
End Class
