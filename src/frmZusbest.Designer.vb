<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmZusbest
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
    Friend WithEvents grdZus As System.Windows.Forms.DataGridView
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZusbest))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grdZus = New System.Windows.Forms.DataGridView()
        CType(Me.grdZus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdZus
        '
        Me.grdZus.AllowUserToAddRows = False
        Me.grdZus.AllowUserToDeleteRows = False
        Me.grdZus.AllowUserToResizeColumns = False
        Me.grdZus.AllowUserToResizeRows = False
        Me.grdZus.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdZus.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.grdZus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdZus.ColumnHeadersVisible = False
        Me.grdZus.Location = New System.Drawing.Point(70, 58)
        Me.grdZus.Name = "grdZus"
        Me.grdZus.ReadOnly = True
        Me.grdZus.RowHeadersVisible = False
        Me.grdZus.RowTemplate.Height = 24
        Me.grdZus.Size = New System.Drawing.Size(240, 150)
        Me.grdZus.TabIndex = 2
        '
        'frmZusbest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(384, 345)
        Me.Controls.Add(Me.grdZus)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(95, 127)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmZusbest"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = " Attribut einprägen"
        CType(Me.grdZus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

End Sub
End Class
