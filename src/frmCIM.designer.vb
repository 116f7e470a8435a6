<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCIM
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCIM))
        Me.cboCol = New System.Windows.Forms.ComboBox()
        Me.cboRow = New System.Windows.Forms.ComboBox()
        Me.grdData = New System.Windows.Forms.DataGridView()
        Me.lblCboRow = New System.Windows.Forms.Label()
        Me.lblCboCol = New System.Windows.Forms.Label()
        Me.lblRowVar1 = New System.Windows.Forms.Label()
        Me.lblRowVar2 = New System.Windows.Forms.Label()
        Me.lblRowVar3 = New System.Windows.Forms.Label()
        Me.lblRowVar4 = New System.Windows.Forms.Label()
        Me.lblRowVar5 = New System.Windows.Forms.Label()
        Me.lblRowVar6 = New System.Windows.Forms.Label()
        Me.lblRowVar7 = New System.Windows.Forms.Label()
        Me.lblRowVar8 = New System.Windows.Forms.Label()
        Me.lblRowVar9 = New System.Windows.Forms.Label()
        Me.lblColVar1 = New System.Windows.Forms.Label()
        Me.lblColVar2 = New System.Windows.Forms.Label()
        Me.lblColVar3 = New System.Windows.Forms.Label()
        Me.lblColVar4 = New System.Windows.Forms.Label()
        Me.lblColVar5 = New System.Windows.Forms.Label()
        Me.lblColVar6 = New System.Windows.Forms.Label()
        Me.lblColVar7 = New System.Windows.Forms.Label()
        Me.lblColVar8 = New System.Windows.Forms.Label()
        Me.lblColVar9 = New System.Windows.Forms.Label()
        Me.txtSector = New System.Windows.Forms.TextBox()
        Me.lblSectorText = New System.Windows.Forms.Label()
        Me.cmdPlus = New System.Windows.Forms.Button()
        Me.cmdMinus = New System.Windows.Forms.Button()
        Me.cmdNavL = New System.Windows.Forms.Button()
        Me.cmdNavU = New System.Windows.Forms.Button()
        Me.cmdNavR = New System.Windows.Forms.Button()
        Me.cmdNavD = New System.Windows.Forms.Button()
        Me.lblTitel1 = New System.Windows.Forms.Label()
        Me.lblTitel2 = New System.Windows.Forms.Label()
        Me.lblTitel3 = New System.Windows.Forms.Label()
        Me.lblTitel4 = New System.Windows.Forms.Label()
        Me.txtDesRow = New System.Windows.Forms.TextBox()
        Me.txtDesCol = New System.Windows.Forms.TextBox()
        Me.lblDesRow = New System.Windows.Forms.Label()
        Me.lblDesCol = New System.Windows.Forms.Label()
        Me.lblRowVar0 = New System.Windows.Forms.Label()
        Me.lblColVar0 = New System.Windows.Forms.Label()
        Me.txtLong = New System.Windows.Forms.TextBox()
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboCol
        '
        Me.cboCol.FormattingEnabled = True
        Me.cboCol.Location = New System.Drawing.Point(317, 169)
        Me.cboCol.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboCol.Name = "cboCol"
        Me.cboCol.Size = New System.Drawing.Size(270, 28)
        Me.cboCol.TabIndex = 0
        '
        'cboRow
        '
        Me.cboRow.FormattingEnabled = True
        Me.cboRow.Location = New System.Drawing.Point(22, 169)
        Me.cboRow.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cboRow.Name = "cboRow"
        Me.cboRow.Size = New System.Drawing.Size(270, 28)
        Me.cboRow.TabIndex = 1
        '
        'grdData
        '
        Me.grdData.AllowDrop = True
        Me.grdData.AllowUserToAddRows = False
        Me.grdData.AllowUserToDeleteRows = False
        Me.grdData.AllowUserToResizeColumns = False
        Me.grdData.AllowUserToResizeRows = False
        Me.grdData.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdData.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.grdData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdData.ColumnHeadersVisible = False
        Me.grdData.Location = New System.Drawing.Point(304, 511)
        Me.grdData.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grdData.Name = "grdData"
        Me.grdData.RowHeadersVisible = False
        Me.grdData.RowTemplate.Height = 24
        Me.grdData.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdData.Size = New System.Drawing.Size(218, 209)
        Me.grdData.TabIndex = 2
        '
        'lblCboRow
        '
        Me.lblCboRow.AutoSize = True
        Me.lblCboRow.BackColor = System.Drawing.Color.LightGray
        Me.lblCboRow.Location = New System.Drawing.Point(21, 141)
        Me.lblCboRow.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCboRow.Name = "lblCboRow"
        Me.lblCboRow.Size = New System.Drawing.Size(83, 20)
        Me.lblCboRow.TabIndex = 4
        Me.lblCboRow.Text = "Select row"
        '
        'lblCboCol
        '
        Me.lblCboCol.AutoSize = True
        Me.lblCboCol.BackColor = System.Drawing.Color.LightGray
        Me.lblCboCol.Location = New System.Drawing.Point(314, 142)
        Me.lblCboCol.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCboCol.Name = "lblCboCol"
        Me.lblCboCol.Size = New System.Drawing.Size(109, 20)
        Me.lblCboCol.TabIndex = 5
        Me.lblCboCol.Text = "Select column"
        '
        'lblRowVar1
        '
        Me.lblRowVar1.AutoEllipsis = True
        Me.lblRowVar1.AutoSize = True
        Me.lblRowVar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar1.Location = New System.Drawing.Point(241, 509)
        Me.lblRowVar1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar1.Name = "lblRowVar1"
        Me.lblRowVar1.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar1.TabIndex = 6
        Me.lblRowVar1.Text = "Label1"
        Me.lblRowVar1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar1.Visible = False
        '
        'lblRowVar2
        '
        Me.lblRowVar2.AutoEllipsis = True
        Me.lblRowVar2.AutoSize = True
        Me.lblRowVar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar2.Location = New System.Drawing.Point(241, 556)
        Me.lblRowVar2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar2.Name = "lblRowVar2"
        Me.lblRowVar2.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar2.TabIndex = 7
        Me.lblRowVar2.Text = "Label2"
        Me.lblRowVar2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar2.Visible = False
        '
        'lblRowVar3
        '
        Me.lblRowVar3.AutoEllipsis = True
        Me.lblRowVar3.AutoSize = True
        Me.lblRowVar3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar3.Location = New System.Drawing.Point(241, 532)
        Me.lblRowVar3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar3.Name = "lblRowVar3"
        Me.lblRowVar3.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar3.TabIndex = 8
        Me.lblRowVar3.Text = "Label3"
        Me.lblRowVar3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar3.Visible = False
        '
        'lblRowVar4
        '
        Me.lblRowVar4.AutoEllipsis = True
        Me.lblRowVar4.AutoSize = True
        Me.lblRowVar4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar4.Location = New System.Drawing.Point(241, 580)
        Me.lblRowVar4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar4.Name = "lblRowVar4"
        Me.lblRowVar4.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar4.TabIndex = 9
        Me.lblRowVar4.Text = "Label4"
        Me.lblRowVar4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar4.Visible = False
        '
        'lblRowVar5
        '
        Me.lblRowVar5.AutoEllipsis = True
        Me.lblRowVar5.AutoSize = True
        Me.lblRowVar5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar5.Location = New System.Drawing.Point(241, 604)
        Me.lblRowVar5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar5.Name = "lblRowVar5"
        Me.lblRowVar5.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar5.TabIndex = 10
        Me.lblRowVar5.Text = "Label5"
        Me.lblRowVar5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar5.Visible = False
        '
        'lblRowVar6
        '
        Me.lblRowVar6.AutoEllipsis = True
        Me.lblRowVar6.AutoSize = True
        Me.lblRowVar6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar6.Location = New System.Drawing.Point(241, 626)
        Me.lblRowVar6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar6.Name = "lblRowVar6"
        Me.lblRowVar6.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar6.TabIndex = 11
        Me.lblRowVar6.Text = "Label6"
        Me.lblRowVar6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar6.Visible = False
        '
        'lblRowVar7
        '
        Me.lblRowVar7.AutoEllipsis = True
        Me.lblRowVar7.AutoSize = True
        Me.lblRowVar7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar7.Location = New System.Drawing.Point(241, 650)
        Me.lblRowVar7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar7.Name = "lblRowVar7"
        Me.lblRowVar7.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar7.TabIndex = 12
        Me.lblRowVar7.Text = "Label7"
        Me.lblRowVar7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar7.Visible = False
        '
        'lblRowVar8
        '
        Me.lblRowVar8.AutoEllipsis = True
        Me.lblRowVar8.AutoSize = True
        Me.lblRowVar8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar8.Location = New System.Drawing.Point(241, 672)
        Me.lblRowVar8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar8.Name = "lblRowVar8"
        Me.lblRowVar8.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar8.TabIndex = 13
        Me.lblRowVar8.Text = "Label8"
        Me.lblRowVar8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar8.Visible = False
        '
        'lblRowVar9
        '
        Me.lblRowVar9.AutoEllipsis = True
        Me.lblRowVar9.AutoSize = True
        Me.lblRowVar9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRowVar9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar9.Location = New System.Drawing.Point(241, 696)
        Me.lblRowVar9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar9.Name = "lblRowVar9"
        Me.lblRowVar9.Size = New System.Drawing.Size(59, 22)
        Me.lblRowVar9.TabIndex = 14
        Me.lblRowVar9.Text = "Label9"
        Me.lblRowVar9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar9.Visible = False
        '
        'lblColVar1
        '
        Me.lblColVar1.AutoEllipsis = True
        Me.lblColVar1.AutoSize = True
        Me.lblColVar1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar1.Location = New System.Drawing.Point(308, 272)
        Me.lblColVar1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar1.Name = "lblColVar1"
        Me.lblColVar1.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar1.TabIndex = 15
        Me.lblColVar1.Text = "Label1"
        Me.lblColVar1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar1.Visible = False
        '
        'lblColVar2
        '
        Me.lblColVar2.AutoEllipsis = True
        Me.lblColVar2.AutoSize = True
        Me.lblColVar2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar2.Location = New System.Drawing.Point(333, 298)
        Me.lblColVar2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar2.Name = "lblColVar2"
        Me.lblColVar2.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar2.TabIndex = 16
        Me.lblColVar2.Text = "Label2"
        Me.lblColVar2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar2.Visible = False
        '
        'lblColVar3
        '
        Me.lblColVar3.AutoEllipsis = True
        Me.lblColVar3.AutoSize = True
        Me.lblColVar3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar3.Location = New System.Drawing.Point(358, 322)
        Me.lblColVar3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar3.Name = "lblColVar3"
        Me.lblColVar3.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar3.TabIndex = 17
        Me.lblColVar3.Text = "Label3"
        Me.lblColVar3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar3.Visible = False
        '
        'lblColVar4
        '
        Me.lblColVar4.AutoEllipsis = True
        Me.lblColVar4.AutoSize = True
        Me.lblColVar4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar4.Location = New System.Drawing.Point(381, 346)
        Me.lblColVar4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar4.Name = "lblColVar4"
        Me.lblColVar4.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar4.TabIndex = 18
        Me.lblColVar4.Text = "Label4"
        Me.lblColVar4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar4.Visible = False
        '
        'lblColVar5
        '
        Me.lblColVar5.AutoEllipsis = True
        Me.lblColVar5.AutoSize = True
        Me.lblColVar5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar5.Location = New System.Drawing.Point(400, 371)
        Me.lblColVar5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar5.Name = "lblColVar5"
        Me.lblColVar5.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar5.TabIndex = 19
        Me.lblColVar5.Text = "Label5"
        Me.lblColVar5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar5.Visible = False
        '
        'lblColVar6
        '
        Me.lblColVar6.AutoEllipsis = True
        Me.lblColVar6.AutoSize = True
        Me.lblColVar6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar6.Location = New System.Drawing.Point(422, 396)
        Me.lblColVar6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar6.Name = "lblColVar6"
        Me.lblColVar6.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar6.TabIndex = 20
        Me.lblColVar6.Text = "Label6"
        Me.lblColVar6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar6.Visible = False
        '
        'lblColVar7
        '
        Me.lblColVar7.AutoEllipsis = True
        Me.lblColVar7.AutoSize = True
        Me.lblColVar7.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar7.Location = New System.Drawing.Point(444, 421)
        Me.lblColVar7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar7.Name = "lblColVar7"
        Me.lblColVar7.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar7.TabIndex = 21
        Me.lblColVar7.Text = "Label7"
        Me.lblColVar7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar7.Visible = False
        '
        'lblColVar8
        '
        Me.lblColVar8.AutoEllipsis = True
        Me.lblColVar8.AutoSize = True
        Me.lblColVar8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar8.Location = New System.Drawing.Point(468, 445)
        Me.lblColVar8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar8.Name = "lblColVar8"
        Me.lblColVar8.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar8.TabIndex = 22
        Me.lblColVar8.Text = "Label8"
        Me.lblColVar8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar8.Visible = False
        '
        'lblColVar9
        '
        Me.lblColVar9.AutoEllipsis = True
        Me.lblColVar9.AutoSize = True
        Me.lblColVar9.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblColVar9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar9.Location = New System.Drawing.Point(493, 470)
        Me.lblColVar9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar9.Name = "lblColVar9"
        Me.lblColVar9.Size = New System.Drawing.Size(59, 22)
        Me.lblColVar9.TabIndex = 23
        Me.lblColVar9.Text = "Label9"
        Me.lblColVar9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblColVar9.Visible = False
        '
        'txtSector
        '
        Me.txtSector.Location = New System.Drawing.Point(22, 799)
        Me.txtSector.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtSector.Multiline = True
        Me.txtSector.Name = "txtSector"
        Me.txtSector.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSector.Size = New System.Drawing.Size(634, 115)
        Me.txtSector.TabIndex = 26
        '
        'lblSectorText
        '
        Me.lblSectorText.AutoSize = True
        Me.lblSectorText.BackColor = System.Drawing.Color.LightGray
        Me.lblSectorText.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSectorText.Location = New System.Drawing.Point(27, 772)
        Me.lblSectorText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSectorText.Name = "lblSectorText"
        Me.lblSectorText.Size = New System.Drawing.Size(96, 20)
        Me.lblSectorText.TabIndex = 29
        Me.lblSectorText.Text = "Explanation:"
        '
        'cmdPlus
        '
        Me.cmdPlus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlus.Location = New System.Drawing.Point(381, 746)
        Me.cmdPlus.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdPlus.Name = "cmdPlus"
        Me.cmdPlus.Size = New System.Drawing.Size(34, 34)
        Me.cmdPlus.TabIndex = 30
        Me.cmdPlus.Text = "+"
        Me.cmdPlus.UseVisualStyleBackColor = True
        '
        'cmdMinus
        '
        Me.cmdMinus.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMinus.Location = New System.Drawing.Point(441, 746)
        Me.cmdMinus.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdMinus.Name = "cmdMinus"
        Me.cmdMinus.Size = New System.Drawing.Size(34, 34)
        Me.cmdMinus.TabIndex = 31
        Me.cmdMinus.Text = "-"
        Me.cmdMinus.UseVisualStyleBackColor = True
        '
        'cmdNavL
        '
        Me.cmdNavL.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNavL.Image = CType(resources.GetObject("cmdNavL.Image"), System.Drawing.Image)
        Me.cmdNavL.Location = New System.Drawing.Point(394, 206)
        Me.cmdNavL.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdNavL.Name = "cmdNavL"
        Me.cmdNavL.Size = New System.Drawing.Size(34, 38)
        Me.cmdNavL.TabIndex = 32
        Me.cmdNavL.UseVisualStyleBackColor = True
        '
        'cmdNavU
        '
        Me.cmdNavU.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNavU.Image = CType(resources.GetObject("cmdNavU.Image"), System.Drawing.Image)
        Me.cmdNavU.Location = New System.Drawing.Point(114, 206)
        Me.cmdNavU.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdNavU.Name = "cmdNavU"
        Me.cmdNavU.Size = New System.Drawing.Size(34, 38)
        Me.cmdNavU.TabIndex = 33
        Me.cmdNavU.UseVisualStyleBackColor = True
        '
        'cmdNavR
        '
        Me.cmdNavR.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNavR.Image = CType(resources.GetObject("cmdNavR.Image"), System.Drawing.Image)
        Me.cmdNavR.Location = New System.Drawing.Point(439, 206)
        Me.cmdNavR.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdNavR.Name = "cmdNavR"
        Me.cmdNavR.Size = New System.Drawing.Size(34, 38)
        Me.cmdNavR.TabIndex = 34
        Me.cmdNavR.UseVisualStyleBackColor = True
        '
        'cmdNavD
        '
        Me.cmdNavD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNavD.Image = CType(resources.GetObject("cmdNavD.Image"), System.Drawing.Image)
        Me.cmdNavD.Location = New System.Drawing.Point(159, 206)
        Me.cmdNavD.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdNavD.Name = "cmdNavD"
        Me.cmdNavD.Size = New System.Drawing.Size(34, 38)
        Me.cmdNavD.TabIndex = 35
        Me.cmdNavD.UseVisualStyleBackColor = True
        '
        'lblTitel1
        '
        Me.lblTitel1.AutoEllipsis = True
        Me.lblTitel1.BackColor = System.Drawing.Color.LightGray
        Me.lblTitel1.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitel1.ForeColor = System.Drawing.Color.IndianRed
        Me.lblTitel1.Location = New System.Drawing.Point(22, 22)
        Me.lblTitel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitel1.Name = "lblTitel1"
        Me.lblTitel1.Size = New System.Drawing.Size(636, 22)
        Me.lblTitel1.TabIndex = 36
        Me.lblTitel1.Text = "Impact of"
        Me.lblTitel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitel2
        '
        Me.lblTitel2.AutoEllipsis = True
        Me.lblTitel2.BackColor = System.Drawing.Color.LightGray
        Me.lblTitel2.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitel2.ForeColor = System.Drawing.Color.IndianRed
        Me.lblTitel2.Location = New System.Drawing.Point(22, 46)
        Me.lblTitel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitel2.Name = "lblTitel2"
        Me.lblTitel2.Size = New System.Drawing.Size(636, 22)
        Me.lblTitel2.TabIndex = 37
        Me.lblTitel2.Text = "Row"
        Me.lblTitel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitel3
        '
        Me.lblTitel3.AutoEllipsis = True
        Me.lblTitel3.BackColor = System.Drawing.Color.LightGray
        Me.lblTitel3.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitel3.ForeColor = System.Drawing.Color.IndianRed
        Me.lblTitel3.Location = New System.Drawing.Point(22, 69)
        Me.lblTitel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitel3.Name = "lblTitel3"
        Me.lblTitel3.Size = New System.Drawing.Size(636, 22)
        Me.lblTitel3.TabIndex = 38
        Me.lblTitel3.Text = "on"
        Me.lblTitel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTitel4
        '
        Me.lblTitel4.AutoEllipsis = True
        Me.lblTitel4.BackColor = System.Drawing.Color.LightGray
        Me.lblTitel4.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitel4.ForeColor = System.Drawing.Color.IndianRed
        Me.lblTitel4.Location = New System.Drawing.Point(22, 91)
        Me.lblTitel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitel4.Name = "lblTitel4"
        Me.lblTitel4.Size = New System.Drawing.Size(636, 22)
        Me.lblTitel4.TabIndex = 39
        Me.lblTitel4.Text = "Column"
        Me.lblTitel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDesRow
        '
        Me.txtDesRow.BackColor = System.Drawing.SystemColors.Info
        Me.txtDesRow.Location = New System.Drawing.Point(588, 298)
        Me.txtDesRow.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDesRow.Multiline = True
        Me.txtDesRow.Name = "txtDesRow"
        Me.txtDesRow.ReadOnly = True
        Me.txtDesRow.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesRow.Size = New System.Drawing.Size(77, 26)
        Me.txtDesRow.TabIndex = 44
        '
        'txtDesCol
        '
        Me.txtDesCol.BackColor = System.Drawing.SystemColors.Info
        Me.txtDesCol.Location = New System.Drawing.Point(588, 332)
        Me.txtDesCol.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDesCol.Multiline = True
        Me.txtDesCol.Name = "txtDesCol"
        Me.txtDesCol.ReadOnly = True
        Me.txtDesCol.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesCol.Size = New System.Drawing.Size(77, 26)
        Me.txtDesCol.TabIndex = 45
        '
        'lblDesRow
        '
        Me.lblDesRow.AutoEllipsis = True
        Me.lblDesRow.BackColor = System.Drawing.Color.LightGray
        Me.lblDesRow.Location = New System.Drawing.Point(585, 232)
        Me.lblDesRow.Name = "lblDesRow"
        Me.lblDesRow.Size = New System.Drawing.Size(81, 29)
        Me.lblDesRow.TabIndex = 46
        Me.lblDesRow.Text = "DesRow"
        '
        'lblDesCol
        '
        Me.lblDesCol.AutoEllipsis = True
        Me.lblDesCol.BackColor = System.Drawing.Color.LightGray
        Me.lblDesCol.Location = New System.Drawing.Point(585, 259)
        Me.lblDesCol.Name = "lblDesCol"
        Me.lblDesCol.Size = New System.Drawing.Size(81, 29)
        Me.lblDesCol.TabIndex = 47
        Me.lblDesCol.Text = "DesCol"
        '
        'lblRowVar0
        '
        Me.lblRowVar0.AutoEllipsis = True
        Me.lblRowVar0.BackColor = System.Drawing.Color.DarkKhaki
        Me.lblRowVar0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowVar0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRowVar0.ForeColor = System.Drawing.Color.Black
        Me.lblRowVar0.Location = New System.Drawing.Point(241, 485)
        Me.lblRowVar0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRowVar0.Name = "lblRowVar0"
        Me.lblRowVar0.Size = New System.Drawing.Size(59, 23)
        Me.lblRowVar0.TabIndex = 56
        Me.lblRowVar0.Text = "Label0"
        Me.lblRowVar0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRowVar0.Visible = False
        '
        'lblColVar0
        '
        Me.lblColVar0.AutoEllipsis = True
        Me.lblColVar0.BackColor = System.Drawing.Color.DarkKhaki
        Me.lblColVar0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColVar0.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColVar0.ForeColor = System.Drawing.Color.Black
        Me.lblColVar0.Location = New System.Drawing.Point(251, 249)
        Me.lblColVar0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColVar0.Name = "lblColVar0"
        Me.lblColVar0.Size = New System.Drawing.Size(59, 23)
        Me.lblColVar0.TabIndex = 57
        Me.lblColVar0.Text = "Label0"
        Me.lblColVar0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLong
        '
        Me.txtLong.BackColor = System.Drawing.SystemColors.Info
        Me.txtLong.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLong.Location = New System.Drawing.Point(132, 421)
        Me.txtLong.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtLong.Multiline = True
        Me.txtLong.Name = "txtLong"
        Me.txtLong.ReadOnly = True
        Me.txtLong.Size = New System.Drawing.Size(70, 73)
        Me.txtLong.TabIndex = 58
        Me.txtLong.Visible = False
        '
        'frmCIM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 937)
        Me.Controls.Add(Me.txtLong)
        Me.Controls.Add(Me.lblColVar0)
        Me.Controls.Add(Me.lblRowVar0)
        Me.Controls.Add(Me.lblDesCol)
        Me.Controls.Add(Me.lblDesRow)
        Me.Controls.Add(Me.txtDesCol)
        Me.Controls.Add(Me.txtDesRow)
        Me.Controls.Add(Me.lblTitel4)
        Me.Controls.Add(Me.lblTitel3)
        Me.Controls.Add(Me.lblTitel2)
        Me.Controls.Add(Me.lblTitel1)
        Me.Controls.Add(Me.cmdNavD)
        Me.Controls.Add(Me.cmdNavR)
        Me.Controls.Add(Me.cmdNavU)
        Me.Controls.Add(Me.cmdNavL)
        Me.Controls.Add(Me.cmdMinus)
        Me.Controls.Add(Me.cmdPlus)
        Me.Controls.Add(Me.lblSectorText)
        Me.Controls.Add(Me.txtSector)
        Me.Controls.Add(Me.lblColVar9)
        Me.Controls.Add(Me.lblColVar8)
        Me.Controls.Add(Me.lblColVar7)
        Me.Controls.Add(Me.lblColVar6)
        Me.Controls.Add(Me.lblColVar5)
        Me.Controls.Add(Me.lblColVar4)
        Me.Controls.Add(Me.lblColVar3)
        Me.Controls.Add(Me.lblColVar2)
        Me.Controls.Add(Me.lblColVar1)
        Me.Controls.Add(Me.lblRowVar9)
        Me.Controls.Add(Me.lblRowVar8)
        Me.Controls.Add(Me.lblRowVar7)
        Me.Controls.Add(Me.lblRowVar6)
        Me.Controls.Add(Me.lblRowVar5)
        Me.Controls.Add(Me.lblRowVar4)
        Me.Controls.Add(Me.lblRowVar3)
        Me.Controls.Add(Me.lblRowVar2)
        Me.Controls.Add(Me.lblRowVar1)
        Me.Controls.Add(Me.lblCboCol)
        Me.Controls.Add(Me.lblCboRow)
        Me.Controls.Add(Me.grdData)
        Me.Controls.Add(Me.cboRow)
        Me.Controls.Add(Me.cboCol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCIM"
        Me.Text = " Edit sector"
        CType(Me.grdData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboCol As System.Windows.Forms.ComboBox
    Friend WithEvents cboRow As System.Windows.Forms.ComboBox
    Friend WithEvents grdData As System.Windows.Forms.DataGridView
    Friend WithEvents lblCboRow As System.Windows.Forms.Label
    Friend WithEvents lblCboCol As System.Windows.Forms.Label
    Friend WithEvents lblRowVar1 As System.Windows.Forms.Label
    Friend WithEvents lblRowVar2 As System.Windows.Forms.Label
    Friend WithEvents lblRowVar3 As System.Windows.Forms.Label
    Friend WithEvents lblRowVar4 As System.Windows.Forms.Label
    Friend WithEvents lblRowVar5 As System.Windows.Forms.Label
    Friend WithEvents lblRowVar6 As System.Windows.Forms.Label
    Friend WithEvents lblRowVar7 As System.Windows.Forms.Label
    Friend WithEvents lblRowVar8 As System.Windows.Forms.Label
    Friend WithEvents lblRowVar9 As System.Windows.Forms.Label
    Friend WithEvents lblColVar1 As System.Windows.Forms.Label
    Friend WithEvents lblColVar2 As System.Windows.Forms.Label
    Friend WithEvents lblColVar3 As System.Windows.Forms.Label
    Friend WithEvents lblColVar4 As System.Windows.Forms.Label
    Friend WithEvents lblColVar5 As System.Windows.Forms.Label
    Friend WithEvents lblColVar6 As System.Windows.Forms.Label
    Friend WithEvents lblColVar7 As System.Windows.Forms.Label
    Friend WithEvents lblColVar8 As System.Windows.Forms.Label
    Friend WithEvents lblColVar9 As System.Windows.Forms.Label
    Friend WithEvents txtSector As System.Windows.Forms.TextBox
    Friend WithEvents lblSectorText As System.Windows.Forms.Label
    Friend WithEvents cmdPlus As System.Windows.Forms.Button
    Friend WithEvents cmdMinus As System.Windows.Forms.Button
    Friend WithEvents cmdNavL As System.Windows.Forms.Button
    Friend WithEvents cmdNavU As System.Windows.Forms.Button
    Friend WithEvents cmdNavR As System.Windows.Forms.Button
    Friend WithEvents cmdNavD As System.Windows.Forms.Button
    Friend WithEvents lblTitel1 As System.Windows.Forms.Label
    Friend WithEvents lblTitel2 As System.Windows.Forms.Label
    Friend WithEvents lblTitel3 As System.Windows.Forms.Label
    Friend WithEvents lblTitel4 As System.Windows.Forms.Label
    Friend WithEvents txtDesRow As System.Windows.Forms.TextBox
    Friend WithEvents txtDesCol As System.Windows.Forms.TextBox
    Friend WithEvents lblDesRow As System.Windows.Forms.Label
    Friend WithEvents lblDesCol As System.Windows.Forms.Label
    Friend WithEvents lblRowVar0 As System.Windows.Forms.Label
    Friend WithEvents lblColVar0 As System.Windows.Forms.Label
    Friend WithEvents txtLong As System.Windows.Forms.TextBox
End Class
