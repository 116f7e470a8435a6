<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSukProt
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents txtSukProt As System.Windows.Forms.TextBox
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSukProt))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSukProt = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmSukProt
        '
        Me.Text = " Sukzessionsprotokoll"
        Me.ClientSize = New System.Drawing.Size(390, 267)
        Me.Location = New System.Drawing.Point(5, 29)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("frmSukProt.Icon"), System.Drawing.Icon)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmSukProt"
        '
        'txtSukProt
        '
        Me.txtSukProt.AutoSize = False
        Me.txtSukProt.Size = New System.Drawing.Size(332, 222)
        Me.txtSukProt.Location = New System.Drawing.Point(30, 20)
        Me.txtSukProt.Multiline = True
        Me.txtSukProt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSukProt.TabIndex = 0
        Me.txtSukProt.AcceptsReturn = True
        Me.txtSukProt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSukProt.BackColor = System.Drawing.SystemColors.Window
        Me.txtSukProt.CausesValidation = True
        Me.txtSukProt.Enabled = True
        Me.txtSukProt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSukProt.HideSelection = True
        Me.txtSukProt.ReadOnly = False
        Me.txtSukProt.MaxLength = 0
        Me.txtSukProt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSukProt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSukProt.TabStop = True
        Me.txtSukProt.Visible = True
        Me.txtSukProt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtSukProt.Name = "txtSukProt"
        Me.Controls.Add(Me.txtSukProt)
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
End Class
