<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKomment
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKomment))
        Me.webKomment = New System.Windows.Forms.WebBrowser()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'webKomment
        '
        Me.webKomment.Location = New System.Drawing.Point(9, 9)
        Me.webKomment.Margin = New System.Windows.Forms.Padding(2)
        Me.webKomment.MinimumSize = New System.Drawing.Size(15, 16)
        Me.webKomment.Name = "webKomment"
        Me.webKomment.Size = New System.Drawing.Size(599, 405)
        Me.webKomment.TabIndex = 0
        '
        'cmdSave
        '
        Me.cmdSave.AutoSize = True
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(259, 422)
        Me.cmdSave.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(101, 31)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'frmKomment
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(617, 455)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.webKomment)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmKomment"
        Me.Text = "Kommentar"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents webKomment As System.Windows.Forms.WebBrowser
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
End Class
