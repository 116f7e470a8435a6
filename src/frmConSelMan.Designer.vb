<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConSelMan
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConSelMan))
        Me.grpStyle = New System.Windows.Forms.GroupBox()
        Me.optResiduum = New System.Windows.Forms.RadioButton()
        Me.optSelMan = New System.Windows.Forms.RadioButton()
        Me.lblNumber = New System.Windows.Forms.Label()
        Me.lblDiversity = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.txtDiversity = New System.Windows.Forms.TextBox()
        Me.optDiversity = New System.Windows.Forms.RadioButton()
        Me.optNumber = New System.Windows.Forms.RadioButton()
        Me.cmdDist = New System.Windows.Forms.Button()
        Me.grpStyle.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpStyle
        '
        Me.grpStyle.Controls.Add(Me.optResiduum)
        Me.grpStyle.Controls.Add(Me.optSelMan)
        Me.grpStyle.Controls.Add(Me.lblNumber)
        Me.grpStyle.Controls.Add(Me.lblDiversity)
        Me.grpStyle.Controls.Add(Me.txtNumber)
        Me.grpStyle.Controls.Add(Me.txtDiversity)
        Me.grpStyle.Controls.Add(Me.optDiversity)
        Me.grpStyle.Controls.Add(Me.optNumber)
        Me.grpStyle.Location = New System.Drawing.Point(22, 10)
        Me.grpStyle.Margin = New System.Windows.Forms.Padding(5)
        Me.grpStyle.Name = "grpStyle"
        Me.grpStyle.Padding = New System.Windows.Forms.Padding(5)
        Me.grpStyle.Size = New System.Drawing.Size(404, 375)
        Me.grpStyle.TabIndex = 3
        Me.grpStyle.TabStop = False
        '
        'optResiduum
        '
        Me.optResiduum.AutoSize = True
        Me.optResiduum.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optResiduum.Location = New System.Drawing.Point(23, 321)
        Me.optResiduum.Margin = New System.Windows.Forms.Padding(5)
        Me.optResiduum.Name = "optResiduum"
        Me.optResiduum.Size = New System.Drawing.Size(124, 25)
        Me.optResiduum.TabIndex = 8
        Me.optResiduum.Text = "Residuum"
        Me.optResiduum.UseVisualStyleBackColor = True
        '
        'optSelMan
        '
        Me.optSelMan.AutoSize = True
        Me.optSelMan.Checked = True
        Me.optSelMan.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelMan.Location = New System.Drawing.Point(23, 47)
        Me.optSelMan.Margin = New System.Windows.Forms.Padding(4)
        Me.optSelMan.Name = "optSelMan"
        Me.optSelMan.Size = New System.Drawing.Size(285, 25)
        Me.optSelMan.TabIndex = 7
        Me.optSelMan.TabStop = True
        Me.optSelMan.Text = "Auswahlmanager deaktiviert"
        Me.optSelMan.UseVisualStyleBackColor = True
        '
        'lblNumber
        '
        Me.lblNumber.AutoSize = True
        Me.lblNumber.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumber.Location = New System.Drawing.Point(168, 258)
        Me.lblNumber.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblNumber.Name = "lblNumber"
        Me.lblNumber.Size = New System.Drawing.Size(132, 21)
        Me.lblNumber.TabIndex = 6
        Me.lblNumber.Text = "Szenarienzahl"
        '
        'lblDiversity
        '
        Me.lblDiversity.AutoSize = True
        Me.lblDiversity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiversity.Location = New System.Drawing.Point(167, 158)
        Me.lblDiversity.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblDiversity.Name = "lblDiversity"
        Me.lblDiversity.Size = New System.Drawing.Size(172, 21)
        Me.lblDiversity.TabIndex = 4
        Me.lblDiversity.Text = "Minimaler Abstand"
        '
        'txtNumber
        '
        Me.txtNumber.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumber.Location = New System.Drawing.Point(61, 254)
        Me.txtNumber.Margin = New System.Windows.Forms.Padding(5)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(90, 28)
        Me.txtNumber.TabIndex = 5
        Me.txtNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDiversity
        '
        Me.txtDiversity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiversity.Location = New System.Drawing.Point(61, 153)
        Me.txtDiversity.Margin = New System.Windows.Forms.Padding(5)
        Me.txtDiversity.Name = "txtDiversity"
        Me.txtDiversity.Size = New System.Drawing.Size(90, 28)
        Me.txtDiversity.TabIndex = 4
        Me.txtDiversity.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'optDiversity
        '
        Me.optDiversity.AutoSize = True
        Me.optDiversity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDiversity.Location = New System.Drawing.Point(23, 112)
        Me.optDiversity.Margin = New System.Windows.Forms.Padding(5)
        Me.optDiversity.Name = "optDiversity"
        Me.optDiversity.Size = New System.Drawing.Size(345, 25)
        Me.optDiversity.TabIndex = 1
        Me.optDiversity.Text = "Steuerung über Szenariendiversität"
        Me.optDiversity.UseVisualStyleBackColor = True
        '
        'optNumber
        '
        Me.optNumber.AutoSize = True
        Me.optNumber.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNumber.Location = New System.Drawing.Point(23, 213)
        Me.optNumber.Margin = New System.Windows.Forms.Padding(5)
        Me.optNumber.Name = "optNumber"
        Me.optNumber.Size = New System.Drawing.Size(298, 25)
        Me.optNumber.TabIndex = 0
        Me.optNumber.Text = "Steuerung über Szenarienzahl"
        Me.optNumber.UseVisualStyleBackColor = True
        '
        'cmdDist
        '
        Me.cmdDist.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDist.Location = New System.Drawing.Point(169, 405)
        Me.cmdDist.Name = "cmdDist"
        Me.cmdDist.Size = New System.Drawing.Size(117, 35)
        Me.cmdDist.TabIndex = 4
        Me.cmdDist.Text = "Distanzen"
        Me.cmdDist.UseVisualStyleBackColor = True
        '
        'frmConSelMan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(448, 466)
        Me.Controls.Add(Me.cmdDist)
        Me.Controls.Add(Me.grpStyle)
        Me.Font = New System.Drawing.Font("Arial", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(200, 200)
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConSelMan"
        Me.Text = "Auswahlmanager"
        Me.grpStyle.ResumeLayout(False)
        Me.grpStyle.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpStyle As System.Windows.Forms.GroupBox
    Friend WithEvents optDiversity As System.Windows.Forms.RadioButton
    Friend WithEvents optNumber As System.Windows.Forms.RadioButton
    Friend WithEvents txtDiversity As System.Windows.Forms.TextBox
    Friend WithEvents lblNumber As System.Windows.Forms.Label
    Friend WithEvents lblDiversity As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents optSelMan As System.Windows.Forms.RadioButton
    Friend WithEvents optResiduum As System.Windows.Forms.RadioButton
    Friend WithEvents cmdDist As System.Windows.Forms.Button
End Class
