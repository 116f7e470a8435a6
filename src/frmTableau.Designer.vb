<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTableau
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTableau))
        Me.webTableau = New System.Windows.Forms.WebBrowser()
        Me.cmdSort = New System.Windows.Forms.Button()
        Me.lblSznWahl = New System.Windows.Forms.Label()
        Me.cmdRight = New System.Windows.Forms.Button()
        Me.cmdLeft = New System.Windows.Forms.Button()
        Me.cboSznWahl = New System.Windows.Forms.ComboBox()
        Me.lblDesWahl = New System.Windows.Forms.Label()
        Me.cboDesWahl = New System.Windows.Forms.ComboBox()
        Me.cmdDown = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.txtTitel = New System.Windows.Forms.TextBox()
        Me.cmdTitel2 = New System.Windows.Forms.Button()
        Me.cmdTitel1 = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'webTableau
        '
        Me.webTableau.Location = New System.Drawing.Point(24, 37)
        Me.webTableau.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.webTableau.MinimumSize = New System.Drawing.Size(23, 25)
        Me.webTableau.Name = "webTableau"
        Me.webTableau.Size = New System.Drawing.Size(1132, 600)
        Me.webTableau.TabIndex = 3
        '
        'cmdSort
        '
        Me.cmdSort.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSort.Location = New System.Drawing.Point(499, 644)
        Me.cmdSort.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmdSort.Name = "cmdSort"
        Me.cmdSort.Size = New System.Drawing.Size(102, 37)
        Me.cmdSort.TabIndex = 16
        Me.cmdSort.Text = "Sortieren"
        Me.cmdSort.UseVisualStyleBackColor = True
        '
        'lblSznWahl
        '
        Me.lblSznWahl.AutoSize = True
        Me.lblSznWahl.Location = New System.Drawing.Point(24, 653)
        Me.lblSznWahl.Name = "lblSznWahl"
        Me.lblSznWahl.Size = New System.Drawing.Size(158, 20)
        Me.lblSznWahl.TabIndex = 15
        Me.lblSznWahl.Text = "Bewege Szenario Nr."
        Me.lblSznWahl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdRight
        '
        Me.cmdRight.Image = CType(resources.GetObject("cmdRight.Image"), System.Drawing.Image)
        Me.cmdRight.Location = New System.Drawing.Point(361, 644)
        Me.cmdRight.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmdRight.Name = "cmdRight"
        Me.cmdRight.Size = New System.Drawing.Size(42, 37)
        Me.cmdRight.TabIndex = 14
        Me.cmdRight.UseVisualStyleBackColor = True
        '
        'cmdLeft
        '
        Me.cmdLeft.Image = CType(resources.GetObject("cmdLeft.Image"), System.Drawing.Image)
        Me.cmdLeft.Location = New System.Drawing.Point(302, 644)
        Me.cmdLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdLeft.Name = "cmdLeft"
        Me.cmdLeft.Size = New System.Drawing.Size(42, 37)
        Me.cmdLeft.TabIndex = 13
        Me.cmdLeft.UseVisualStyleBackColor = True
        '
        'cboSznWahl
        '
        Me.cboSznWahl.FormattingEnabled = True
        Me.cboSznWahl.Location = New System.Drawing.Point(197, 649)
        Me.cboSznWahl.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboSznWahl.Name = "cboSznWahl"
        Me.cboSznWahl.Size = New System.Drawing.Size(79, 28)
        Me.cboSznWahl.TabIndex = 12
        '
        'lblDesWahl
        '
        Me.lblDesWahl.AutoSize = True
        Me.lblDesWahl.Location = New System.Drawing.Point(625, 653)
        Me.lblDesWahl.Name = "lblDesWahl"
        Me.lblDesWahl.Size = New System.Drawing.Size(144, 20)
        Me.lblDesWahl.TabIndex = 17
        Me.lblDesWahl.Text = "Bewege Deskriptor"
        Me.lblDesWahl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboDesWahl
        '
        Me.cboDesWahl.FormattingEnabled = True
        Me.cboDesWahl.Location = New System.Drawing.Point(781, 649)
        Me.cboDesWahl.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cboDesWahl.Name = "cboDesWahl"
        Me.cboDesWahl.Size = New System.Drawing.Size(113, 28)
        Me.cboDesWahl.TabIndex = 18
        '
        'cmdDown
        '
        Me.cmdDown.Image = CType(resources.GetObject("cmdDown.Image"), System.Drawing.Image)
        Me.cmdDown.Location = New System.Drawing.Point(918, 644)
        Me.cmdDown.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(42, 37)
        Me.cmdDown.TabIndex = 19
        Me.cmdDown.UseVisualStyleBackColor = True
        '
        'cmdUp
        '
        Me.cmdUp.Image = CType(resources.GetObject("cmdUp.Image"), System.Drawing.Image)
        Me.cmdUp.Location = New System.Drawing.Point(974, 644)
        Me.cmdUp.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(42, 37)
        Me.cmdUp.TabIndex = 20
        Me.cmdUp.UseVisualStyleBackColor = True
        '
        'txtTitel
        '
        Me.txtTitel.Location = New System.Drawing.Point(295, 6)
        Me.txtTitel.Name = "txtTitel"
        Me.txtTitel.Size = New System.Drawing.Size(337, 26)
        Me.txtTitel.TabIndex = 21
        '
        'cmdTitel2
        '
        Me.cmdTitel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTitel2.Location = New System.Drawing.Point(643, 6)
        Me.cmdTitel2.Name = "cmdTitel2"
        Me.cmdTitel2.Size = New System.Drawing.Size(38, 27)
        Me.cmdTitel2.TabIndex = 22
        Me.cmdTitel2.Text = "OK"
        Me.cmdTitel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdTitel2.UseVisualStyleBackColor = True
        '
        'cmdTitel1
        '
        Me.cmdTitel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTitel1.Location = New System.Drawing.Point(430, 644)
        Me.cmdTitel1.Name = "cmdTitel1"
        Me.cmdTitel1.Size = New System.Drawing.Size(43, 37)
        Me.cmdTitel1.TabIndex = 23
        Me.cmdTitel1.Text = "T"
        Me.cmdTitel1.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.Location = New System.Drawing.Point(1043, 644)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(110, 37)
        Me.cmdSave.TabIndex = 24
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'frmTableau
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1180, 698)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdTitel1)
        Me.Controls.Add(Me.cmdTitel2)
        Me.Controls.Add(Me.txtTitel)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cboDesWahl)
        Me.Controls.Add(Me.lblDesWahl)
        Me.Controls.Add(Me.cmdSort)
        Me.Controls.Add(Me.lblSznWahl)
        Me.Controls.Add(Me.cmdRight)
        Me.Controls.Add(Me.cmdLeft)
        Me.Controls.Add(Me.cboSznWahl)
        Me.Controls.Add(Me.webTableau)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTableau"
        Me.Text = " Tableau"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents webTableau As Windows.Forms.WebBrowser
    Friend WithEvents cmdSort As Button
    Friend WithEvents lblSznWahl As Label
    Friend WithEvents cmdRight As Button
    Friend WithEvents cmdLeft As Button
    Friend WithEvents cboSznWahl As ComboBox
    Friend WithEvents lblDesWahl As Label
    Friend WithEvents cboDesWahl As ComboBox
    Friend WithEvents cmdDown As Button
    Friend WithEvents cmdUp As Button
    Friend WithEvents txtTitel As TextBox
    Friend WithEvents cmdTitel2 As Button
    Friend WithEvents cmdTitel1 As Button
    Friend WithEvents cmdSave As Button
    Friend WithEvents dlgFileSave As SaveFileDialog
End Class
