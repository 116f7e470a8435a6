<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPresenter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPresenter))
        Me.grpPresenter = New System.Windows.Forms.GroupBox()
        Me.cmdMyScenario = New System.Windows.Forms.Button()
        Me.cmdInside = New System.Windows.Forms.Button()
        Me.cmdTableau = New System.Windows.Forms.Button()
        Me.cmdDatabase = New System.Windows.Forms.Button()
        Me.cmdDescriptors = New System.Windows.Forms.Button()
        Me.cmdAbout = New System.Windows.Forms.Button()
        Me.txtLong = New System.Windows.Forms.TextBox()
        Me.grpPresenter.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPresenter
        '
        Me.grpPresenter.Controls.Add(Me.cmdMyScenario)
        Me.grpPresenter.Controls.Add(Me.cmdInside)
        Me.grpPresenter.Controls.Add(Me.cmdTableau)
        Me.grpPresenter.Controls.Add(Me.cmdDatabase)
        Me.grpPresenter.Controls.Add(Me.cmdDescriptors)
        Me.grpPresenter.Controls.Add(Me.cmdAbout)
        Me.grpPresenter.Location = New System.Drawing.Point(20, 20)
        Me.grpPresenter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpPresenter.Name = "grpPresenter"
        Me.grpPresenter.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.grpPresenter.Size = New System.Drawing.Size(210, 608)
        Me.grpPresenter.TabIndex = 0
        Me.grpPresenter.TabStop = False
        '
        'cmdMyScenario
        '
        Me.cmdMyScenario.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdMyScenario.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMyScenario.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMyScenario.Location = New System.Drawing.Point(15, 488)
        Me.cmdMyScenario.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdMyScenario.Name = "cmdMyScenario"
        Me.cmdMyScenario.Size = New System.Drawing.Size(180, 94)
        Me.cmdMyScenario.TabIndex = 5
        Me.cmdMyScenario.Text = "My Scenario"
        Me.cmdMyScenario.UseVisualStyleBackColor = False
        '
        'cmdInside
        '
        Me.cmdInside.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdInside.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdInside.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdInside.Location = New System.Drawing.Point(15, 395)
        Me.cmdInside.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdInside.Name = "cmdInside"
        Me.cmdInside.Size = New System.Drawing.Size(180, 94)
        Me.cmdInside.TabIndex = 4
        Me.cmdInside.Text = "Inside the Scenarios"
        Me.cmdInside.UseVisualStyleBackColor = False
        '
        'cmdTableau
        '
        Me.cmdTableau.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdTableau.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdTableau.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdTableau.Location = New System.Drawing.Point(15, 301)
        Me.cmdTableau.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdTableau.Name = "cmdTableau"
        Me.cmdTableau.Size = New System.Drawing.Size(180, 94)
        Me.cmdTableau.TabIndex = 3
        Me.cmdTableau.Text = "Scenario Tableau"
        Me.cmdTableau.UseVisualStyleBackColor = False
        '
        'cmdDatabase
        '
        Me.cmdDatabase.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDatabase.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdDatabase.Location = New System.Drawing.Point(15, 209)
        Me.cmdDatabase.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDatabase.Name = "cmdDatabase"
        Me.cmdDatabase.Size = New System.Drawing.Size(180, 94)
        Me.cmdDatabase.TabIndex = 2
        Me.cmdDatabase.Text = "Database"
        Me.cmdDatabase.UseVisualStyleBackColor = False
        '
        'cmdDescriptors
        '
        Me.cmdDescriptors.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdDescriptors.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdDescriptors.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdDescriptors.Location = New System.Drawing.Point(15, 116)
        Me.cmdDescriptors.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdDescriptors.Name = "cmdDescriptors"
        Me.cmdDescriptors.Size = New System.Drawing.Size(180, 94)
        Me.cmdDescriptors.TabIndex = 1
        Me.cmdDescriptors.Text = "Descriptors"
        Me.cmdDescriptors.UseVisualStyleBackColor = False
        '
        'cmdAbout
        '
        Me.cmdAbout.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdAbout.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAbout.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.cmdAbout.Location = New System.Drawing.Point(15, 24)
        Me.cmdAbout.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdAbout.Name = "cmdAbout"
        Me.cmdAbout.Size = New System.Drawing.Size(180, 94)
        Me.cmdAbout.TabIndex = 0
        Me.cmdAbout.Text = "About"
        Me.cmdAbout.UseVisualStyleBackColor = False
        '
        'txtLong
        '
        Me.txtLong.BackColor = System.Drawing.SystemColors.Info
        Me.txtLong.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLong.Location = New System.Drawing.Point(350, 301)
        Me.txtLong.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLong.Multiline = True
        Me.txtLong.Name = "txtLong"
        Me.txtLong.ReadOnly = True
        Me.txtLong.Size = New System.Drawing.Size(70, 73)
        Me.txtLong.TabIndex = 59
        Me.txtLong.Visible = False
        '
        'frmPresenter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 675)
        Me.Controls.Add(Me.txtLong)
        Me.Controls.Add(Me.grpPresenter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmPresenter"
        Me.Text = " Presenter"
        Me.grpPresenter.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPresenter As System.Windows.Forms.GroupBox
    Friend WithEvents cmdInside As System.Windows.Forms.Button
    Friend WithEvents cmdTableau As System.Windows.Forms.Button
    Friend WithEvents cmdDatabase As System.Windows.Forms.Button
    Friend WithEvents cmdDescriptors As System.Windows.Forms.Button
    Friend WithEvents cmdAbout As System.Windows.Forms.Button
    Friend WithEvents cmdMyScenario As System.Windows.Forms.Button
    Friend WithEvents txtLong As TextBox
End Class
