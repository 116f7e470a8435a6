<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTexte
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTexte))
        Me.txtTexte = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtTexte
        '
        Me.txtTexte.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTexte.Location = New System.Drawing.Point(12, 13)
        Me.txtTexte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTexte.Multiline = True
        Me.txtTexte.Name = "txtTexte"
        Me.txtTexte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTexte.Size = New System.Drawing.Size(449, 380)
        Me.txtTexte.TabIndex = 0
        '
        'frmTexte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 411)
        Me.Controls.Add(Me.txtTexte)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTexte"
        Me.Text = "Essay"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents txtTexte As System.Windows.Forms.TextBox
End Class
