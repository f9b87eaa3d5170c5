Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.lblTemplate = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpLL = New System.Windows.Forms.TabPage
        Me.lblGround = New System.Windows.Forms.Label
        Me.tpLH = New System.Windows.Forms.TabPage
        Me.lblTerrain = New System.Windows.Forms.Label
        Me.tpHL = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.tpHH = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.tpExt = New System.Windows.Forms.TabPage
        Me.gbResting = New System.Windows.Forms.GroupBox
        Me.btnAutoRest = New System.Windows.Forms.Button
        Me.tpFull = New System.Windows.Forms.TabPage
        Me.tpObjects = New System.Windows.Forms.TabPage
        Me.cbDirection = New System.Windows.Forms.ComboBox
        Me.dgObjects = New System.Windows.Forms.DataGridView
        Me.dgObjX = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgObjY = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgObjID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.dgObjFront = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tpMonster = New System.Windows.Forms.TabPage
        Me.dgMonsters = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnInspector = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbCategory = New System.Windows.Forms.TextBox
        Me.tbItem = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbMapNum = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnFixLLLookup = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.contextGround = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.contextTerrain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiT0 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT2 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT3 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT4 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT5 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT6 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT7 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT8 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT9 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT10 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT11 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT12 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT13 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT14 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiT15 = New System.Windows.Forms.ToolStripMenuItem
        Me.cbDarkSide = New System.Windows.Forms.CheckBox
        Me.btnTemplate2 = New System.Windows.Forms.Button
        Me.contextMonsters = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cbShowObjects = New System.Windows.Forms.CheckBox
        Me.cbShowMonsters = New System.Windows.Forms.CheckBox
        Me.cbShowRes = New System.Windows.Forms.CheckBox
        Me.contextObjects = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnLoad = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label5 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.tpLL.SuspendLayout()
        Me.tpLH.SuspendLayout()
        Me.tpHL.SuspendLayout()
        Me.tpHH.SuspendLayout()
        Me.tpExt.SuspendLayout()
        Me.gbResting.SuspendLayout()
        Me.tpObjects.SuspendLayout()
        CType(Me.dgObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMonster.SuspendLayout()
        CType(Me.dgMonsters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextGround.SuspendLayout()
        Me.contextTerrain.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTemplate
        '
        Me.lblTemplate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplate.Location = New System.Drawing.Point(332, 270)
        Me.lblTemplate.Name = "lblTemplate"
        Me.lblTemplate.Size = New System.Drawing.Size(22, 18)
        Me.lblTemplate.TabIndex = 10
        Me.lblTemplate.Text = "Label1"
        Me.lblTemplate.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpLL)
        Me.TabControl1.Controls.Add(Me.tpLH)
        Me.TabControl1.Controls.Add(Me.tpHL)
        Me.TabControl1.Controls.Add(Me.tpHH)
        Me.TabControl1.Controls.Add(Me.tpExt)
        Me.TabControl1.Controls.Add(Me.tpFull)
        Me.TabControl1.Controls.Add(Me.tpObjects)
        Me.TabControl1.Controls.Add(Me.tpMonster)
        Me.TabControl1.Location = New System.Drawing.Point(363, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(652, 245)
        Me.TabControl1.TabIndex = 9
        '
        'tpLL
        '
        Me.tpLL.Controls.Add(Me.lblGround)
        Me.tpLL.Location = New System.Drawing.Point(4, 22)
        Me.tpLL.Name = "tpLL"
        Me.tpLL.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLL.Size = New System.Drawing.Size(644, 219)
        Me.tpLL.TabIndex = 0
        Me.tpLL.Text = "Ground (LL)"
        Me.tpLL.UseVisualStyleBackColor = True
        '
        'lblGround
        '
        Me.lblGround.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGround.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGround.Location = New System.Drawing.Point(179, 89)
        Me.lblGround.Name = "lblGround"
        Me.lblGround.Size = New System.Drawing.Size(115, 69)
        Me.lblGround.TabIndex = 0
        Me.lblGround.Text = "(right-click buttons to modify item)"
        Me.lblGround.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpLH
        '
        Me.tpLH.Controls.Add(Me.lblTerrain)
        Me.tpLH.Location = New System.Drawing.Point(4, 22)
        Me.tpLH.Name = "tpLH"
        Me.tpLH.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLH.Size = New System.Drawing.Size(644, 219)
        Me.tpLH.TabIndex = 1
        Me.tpLH.Text = "Terrain (LH)"
        Me.tpLH.UseVisualStyleBackColor = True
        '
        'lblTerrain
        '
        Me.lblTerrain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTerrain.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTerrain.Location = New System.Drawing.Point(291, 82)
        Me.lblTerrain.Name = "lblTerrain"
        Me.lblTerrain.Size = New System.Drawing.Size(115, 69)
        Me.lblTerrain.TabIndex = 1
        Me.lblTerrain.Text = "(right-click buttons to modify item)"
        Me.lblTerrain.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpHL
        '
        Me.tpHL.Controls.Add(Me.Label4)
        Me.tpHL.Location = New System.Drawing.Point(4, 22)
        Me.tpHL.Name = "tpHL"
        Me.tpHL.Size = New System.Drawing.Size(644, 219)
        Me.tpHL.TabIndex = 2
        Me.tpHL.Text = "Objects (FH)"
        Me.tpHL.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(240, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(173, 64)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Note: This is *only* minimap display - it does *not* add the object to the map!"
        '
        'tpHH
        '
        Me.tpHH.Controls.Add(Me.Label3)
        Me.tpHH.Location = New System.Drawing.Point(4, 22)
        Me.tpHH.Name = "tpHH"
        Me.tpHH.Size = New System.Drawing.Size(644, 219)
        Me.tpHH.TabIndex = 3
        Me.tpHH.Text = "Overlay? (HH)"
        Me.tpHH.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(410, 190)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = resources.GetString("Label3.Text")
        '
        'tpExt
        '
        Me.tpExt.Controls.Add(Me.gbResting)
        Me.tpExt.Location = New System.Drawing.Point(4, 22)
        Me.tpExt.Name = "tpExt"
        Me.tpExt.Size = New System.Drawing.Size(644, 219)
        Me.tpExt.TabIndex = 4
        Me.tpExt.Text = "Flags"
        Me.tpExt.UseVisualStyleBackColor = True
        '
        'gbResting
        '
        Me.gbResting.Controls.Add(Me.btnAutoRest)
        Me.gbResting.Location = New System.Drawing.Point(3, 3)
        Me.gbResting.Name = "gbResting"
        Me.gbResting.Size = New System.Drawing.Size(170, 109)
        Me.gbResting.TabIndex = 0
        Me.gbResting.TabStop = False
        Me.gbResting.Text = "Resting Allowed?"
        '
        'btnAutoRest
        '
        Me.btnAutoRest.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAutoRest.Location = New System.Drawing.Point(47, 68)
        Me.btnAutoRest.Name = "btnAutoRest"
        Me.btnAutoRest.Size = New System.Drawing.Size(75, 36)
        Me.btnAutoRest.TabIndex = 15
        Me.btnAutoRest.Text = "AutoFill ""No Resting"""
        Me.btnAutoRest.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAutoRest.UseVisualStyleBackColor = True
        '
        'tpFull
        '
        Me.tpFull.Location = New System.Drawing.Point(4, 22)
        Me.tpFull.Name = "tpFull"
        Me.tpFull.Size = New System.Drawing.Size(644, 219)
        Me.tpFull.TabIndex = 5
        Me.tpFull.Text = "Full Map Flags"
        Me.tpFull.UseVisualStyleBackColor = True
        '
        'tpObjects
        '
        Me.tpObjects.Controls.Add(Me.cbDirection)
        Me.tpObjects.Controls.Add(Me.dgObjects)
        Me.tpObjects.Location = New System.Drawing.Point(4, 22)
        Me.tpObjects.Name = "tpObjects"
        Me.tpObjects.Size = New System.Drawing.Size(644, 219)
        Me.tpObjects.TabIndex = 6
        Me.tpObjects.Text = "Objects"
        Me.tpObjects.UseVisualStyleBackColor = True
        '
        'cbDirection
        '
        Me.cbDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDirection.FormattingEnabled = True
        Me.cbDirection.Items.AddRange(New Object() {"South", "West", "North", "East"})
        Me.cbDirection.Location = New System.Drawing.Point(462, 26)
        Me.cbDirection.Name = "cbDirection"
        Me.cbDirection.Size = New System.Drawing.Size(98, 21)
        Me.cbDirection.TabIndex = 1
        '
        'dgObjects
        '
        Me.dgObjects.AllowUserToAddRows = False
        Me.dgObjects.AllowUserToDeleteRows = False
        Me.dgObjects.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgObjects.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgObjX, Me.dgObjY, Me.dgObjID, Me.dgObjFront})
        Me.dgObjects.Location = New System.Drawing.Point(0, 53)
        Me.dgObjects.MultiSelect = False
        Me.dgObjects.Name = "dgObjects"
        Me.dgObjects.ReadOnly = True
        Me.dgObjects.Size = New System.Drawing.Size(641, 150)
        Me.dgObjects.TabIndex = 0
        '
        'dgObjX
        '
        Me.dgObjX.HeaderText = "X"
        Me.dgObjX.MaxInputLength = 3
        Me.dgObjX.Name = "dgObjX"
        Me.dgObjX.ReadOnly = True
        Me.dgObjX.Width = 146
        '
        'dgObjY
        '
        Me.dgObjY.HeaderText = "Y"
        Me.dgObjY.MaxInputLength = 3
        Me.dgObjY.Name = "dgObjY"
        Me.dgObjY.ReadOnly = True
        Me.dgObjY.Width = 147
        '
        'dgObjID
        '
        Me.dgObjID.HeaderText = "Object"
        Me.dgObjID.Name = "dgObjID"
        Me.dgObjID.ReadOnly = True
        Me.dgObjID.Width = 146
        '
        'dgObjFront
        '
        Me.dgObjFront.HeaderText = """Front"""
        Me.dgObjFront.Name = "dgObjFront"
        Me.dgObjFront.ReadOnly = True
        Me.dgObjFront.Width = 146
        '
        'tpMonster
        '
        Me.tpMonster.Controls.Add(Me.dgMonsters)
        Me.tpMonster.Location = New System.Drawing.Point(4, 22)
        Me.tpMonster.Name = "tpMonster"
        Me.tpMonster.Size = New System.Drawing.Size(644, 219)
        Me.tpMonster.TabIndex = 7
        Me.tpMonster.Text = "Monsters"
        Me.tpMonster.UseVisualStyleBackColor = True
        '
        'dgMonsters
        '
        Me.dgMonsters.AllowUserToAddRows = False
        Me.dgMonsters.AllowUserToDeleteRows = False
        Me.dgMonsters.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMonsters.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.dgMonsters.Location = New System.Drawing.Point(3, 17)
        Me.dgMonsters.MultiSelect = False
        Me.dgMonsters.Name = "dgMonsters"
        Me.dgMonsters.ReadOnly = True
        Me.dgMonsters.Size = New System.Drawing.Size(638, 150)
        Me.dgMonsters.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "X"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 3
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 169
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Y"
        Me.DataGridViewTextBoxColumn2.MaxInputLength = 3
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 168
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Monster"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 3
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.Width = 169
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = """Front"""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Visible = False
        '
        'btnInspector
        '
        Me.btnInspector.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnInspector.Location = New System.Drawing.Point(399, 312)
        Me.btnInspector.Name = "btnInspector"
        Me.btnInspector.Size = New System.Drawing.Size(75, 43)
        Me.btnInspector.TabIndex = 15
        Me.btnInspector.Text = "Inspector"
        Me.btnInspector.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnInspector.UseVisualStyleBackColor = True
        Me.btnInspector.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(366, 263)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 20)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Selected Category:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbCategory
        '
        Me.tbCategory.Location = New System.Drawing.Point(480, 263)
        Me.tbCategory.Name = "tbCategory"
        Me.tbCategory.ReadOnly = True
        Me.tbCategory.Size = New System.Drawing.Size(136, 20)
        Me.tbCategory.TabIndex = 12
        Me.tbCategory.Text = "(none)"
        '
        'tbItem
        '
        Me.tbItem.Location = New System.Drawing.Point(480, 289)
        Me.tbItem.Name = "tbItem"
        Me.tbItem.ReadOnly = True
        Me.tbItem.Size = New System.Drawing.Size(172, 20)
        Me.tbItem.TabIndex = 14
        Me.tbItem.Text = "(none)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(367, 289)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Selected Item:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbMapNum
        '
        Me.tbMapNum.Location = New System.Drawing.Point(96, 312)
        Me.tbMapNum.Name = "tbMapNum"
        Me.tbMapNum.ReadOnly = True
        Me.tbMapNum.Size = New System.Drawing.Size(42, 20)
        Me.tbMapNum.TabIndex = 1
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(93, 368)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnFixLLLookup
        '
        Me.btnFixLLLookup.Location = New System.Drawing.Point(480, 344)
        Me.btnFixLLLookup.Name = "btnFixLLLookup"
        Me.btnFixLLLookup.Size = New System.Drawing.Size(75, 23)
        Me.btnFixLLLookup.TabIndex = 17
        Me.btnFixLLLookup.Text = "AutoMagic"
        Me.btnFixLLLookup.UseVisualStyleBackColor = True
        Me.btnFixLLLookup.Visible = False
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(48, 312)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(42, 20)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = "<<"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(144, 311)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(42, 20)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = ">>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'contextGround
        '
        Me.contextGround.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10, Me.ToolStripMenuItem11, Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16})
        Me.contextGround.Name = "contextGround"
        Me.contextGround.Size = New System.Drawing.Size(219, 356)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Image = My.Resources.L00
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem1.Text = "00: Water"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = My.Resources.L01
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem2.Text = "01: Dirt"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = My.Resources.L02
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem3.Text = "02: Grass"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources.L03
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem4.Text = "03: Snow"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = My.Resources.L04
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem5.Text = "04: ?"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = My.Resources.L05
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem6.Text = "05: Lava!"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = My.Resources.L06
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem7.Text = "06: Sand?"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = My.Resources.L07
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem8.Text = "07: Path"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Image = My.Resources.L08
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem9.Text = "08: Deep/Scary Water"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Image = My.Resources.L09
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem10.Text = "09: Wood Floor"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Image = My.Resources.L10
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem11.Text = "10: Day Sky/Fall (walk on)"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Image = My.Resources.L11
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem12.Text = "11: Clouds/Walk"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Image = My.Resources.L12
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem13.Text = "12: Poop?"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Image = My.Resources.L13
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem14.Text = "13: Clouds/Fall"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Image = My.Resources.L14
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem15.Text = "14: ?"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Image = My.Resources.L15
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem16.Text = "15: Night Sky/Fall (no walk)"
        '
        'contextTerrain
        '
        Me.contextTerrain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiT0, Me.tsmiT1, Me.tsmiT2, Me.tsmiT3, Me.tsmiT4, Me.tsmiT5, Me.tsmiT6, Me.tsmiT7, Me.tsmiT8, Me.tsmiT9, Me.tsmiT10, Me.tsmiT11, Me.tsmiT12, Me.tsmiT13, Me.tsmiT14, Me.tsmiT15})
        Me.contextTerrain.Name = "contextTerrain"
        Me.contextTerrain.Size = New System.Drawing.Size(203, 356)
        '
        'tsmiT0
        '
        Me.tsmiT0.Image = My.Resources.L16
        Me.tsmiT0.Name = "tsmiT0"
        Me.tsmiT0.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT0.Text = "00: (nothing)"
        '
        'tsmiT1
        '
        Me.tsmiT1.Image = My.Resources.L17
        Me.tsmiT1.Name = "tsmiT1"
        Me.tsmiT1.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT1.Text = "01: Mountain"
        '
        'tsmiT2
        '
        Me.tsmiT2.Image = My.Resources.L18
        Me.tsmiT2.Name = "tsmiT2"
        Me.tsmiT2.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT2.Text = "02: Funny Trees"
        '
        'tsmiT3
        '
        Me.tsmiT3.Image = My.Resources.L19
        Me.tsmiT3.Name = "tsmiT3"
        Me.tsmiT3.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT3.Text = "03: Forest"
        '
        'tsmiT4
        '
        Me.tsmiT4.Image = My.Resources.L20
        Me.tsmiT4.Name = "tsmiT4"
        Me.tsmiT4.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT4.Text = "04: Basic Trees"
        '
        'tsmiT5
        '
        Me.tsmiT5.Image = My.Resources.L21
        Me.tsmiT5.Name = "tsmiT5"
        Me.tsmiT5.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT5.Text = "05: Moldy Mountain"
        '
        'tsmiT6
        '
        Me.tsmiT6.Image = My.Resources.L22
        Me.tsmiT6.Name = "tsmiT6"
        Me.tsmiT6.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT6.Text = "06: Snow Forest"
        '
        'tsmiT7
        '
        Me.tsmiT7.Image = My.Resources.L23
        Me.tsmiT7.Name = "tsmiT7"
        Me.tsmiT7.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT7.Text = "07: Snow Mountain"
        '
        'tsmiT8
        '
        Me.tsmiT8.Image = My.Resources.L24
        Me.tsmiT8.Name = "tsmiT8"
        Me.tsmiT8.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT8.Text = "08: More Trees"
        '
        'tsmiT9
        '
        Me.tsmiT9.Image = My.Resources.L25
        Me.tsmiT9.Name = "tsmiT9"
        Me.tsmiT9.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT9.Text = "09: Green Thing"
        '
        'tsmiT10
        '
        Me.tsmiT10.Image = My.Resources.L26
        Me.tsmiT10.Name = "tsmiT10"
        Me.tsmiT10.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT10.Text = "10: Scary Lava Mountain"
        '
        'tsmiT11
        '
        Me.tsmiT11.Image = My.Resources.L27
        Me.tsmiT11.Name = "tsmiT11"
        Me.tsmiT11.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT11.Text = "11: Lameass Tree"
        '
        'tsmiT12
        '
        Me.tsmiT12.Image = My.Resources.L28
        Me.tsmiT12.Name = "tsmiT12"
        Me.tsmiT12.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT12.Text = "12: Pointy Mountain"
        '
        'tsmiT13
        '
        Me.tsmiT13.Image = My.Resources.L29
        Me.tsmiT13.Name = "tsmiT13"
        Me.tsmiT13.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT13.Text = "13: Lamerass Tree 1"
        '
        'tsmiT14
        '
        Me.tsmiT14.Image = My.Resources.L30
        Me.tsmiT14.Name = "tsmiT14"
        Me.tsmiT14.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT14.Text = "14: Lameass Tree 2"
        '
        'tsmiT15
        '
        Me.tsmiT15.Image = My.Resources.L32
        Me.tsmiT15.Name = "tsmiT15"
        Me.tsmiT15.Size = New System.Drawing.Size(202, 22)
        Me.tsmiT15.Text = "15: (nofing) (again)"
        '
        'cbDarkSide
        '
        Me.cbDarkSide.Enabled = False
        Me.cbDarkSide.Location = New System.Drawing.Point(192, 312)
        Me.cbDarkSide.Name = "cbDarkSide"
        Me.cbDarkSide.Size = New System.Drawing.Size(75, 19)
        Me.cbDarkSide.TabIndex = 3
        Me.cbDarkSide.Text = "Darkside"
        Me.cbDarkSide.UseVisualStyleBackColor = True
        '
        'btnTemplate2
        '
        Me.btnTemplate2.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTemplate2.Location = New System.Drawing.Point(480, 315)
        Me.btnTemplate2.Name = "btnTemplate2"
        Me.btnTemplate2.Size = New System.Drawing.Size(98, 23)
        Me.btnTemplate2.TabIndex = 16
        Me.btnTemplate2.Text = "00 Royal Vampire"
        Me.btnTemplate2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnTemplate2.UseVisualStyleBackColor = True
        Me.btnTemplate2.Visible = False
        '
        'contextMonsters
        '
        Me.contextMonsters.Name = "contextMonsters"
        Me.contextMonsters.Size = New System.Drawing.Size(61, 4)
        '
        'cbShowObjects
        '
        Me.cbShowObjects.Image = My.Resources.zz_Objects
        Me.cbShowObjects.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbShowObjects.Location = New System.Drawing.Point(131, 337)
        Me.cbShowObjects.Name = "cbShowObjects"
        Me.cbShowObjects.Size = New System.Drawing.Size(113, 24)
        Me.cbShowObjects.TabIndex = 5
        Me.cbShowObjects.Text = "Show Objects"
        Me.cbShowObjects.UseVisualStyleBackColor = True
        '
        'cbShowMonsters
        '
        Me.cbShowMonsters.Image = My.Resources.zz_Monster
        Me.cbShowMonsters.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbShowMonsters.Location = New System.Drawing.Point(12, 338)
        Me.cbShowMonsters.Name = "cbShowMonsters"
        Me.cbShowMonsters.Size = New System.Drawing.Size(113, 24)
        Me.cbShowMonsters.TabIndex = 4
        Me.cbShowMonsters.Text = "Show Monsters"
        Me.cbShowMonsters.UseVisualStyleBackColor = True
        '
        'cbShowRes
        '
        Me.cbShowRes.Image = My.Resources.zz_NoRest
        Me.cbShowRes.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbShowRes.Location = New System.Drawing.Point(250, 337)
        Me.cbShowRes.Name = "cbShowRes"
        Me.cbShowRes.Size = New System.Drawing.Size(113, 24)
        Me.cbShowRes.TabIndex = 6
        Me.cbShowRes.Text = "Show No Sleep"
        Me.cbShowRes.UseVisualStyleBackColor = True
        '
        'contextObjects
        '
        Me.contextObjects.Name = "contextObjects"
        Me.contextObjects.Size = New System.Drawing.Size(61, 4)
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(12, 368)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(75, 23)
        Me.btnLoad.TabIndex = 7
        Me.btnLoad.Text = "Load"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "*.sav"
        Me.OpenFileDialog1.Filter = "Xeen Save Files|*.sav"
        Me.OpenFileDialog1.Title = "Open Xeen File"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label5.Location = New System.Drawing.Point(668, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(347, 95)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Xeen (outdoor) Map Editor (tech demo)" & ChrW(13) & ChrW(10) & "Build 6/1/2011" & ChrW(13) & ChrW(10) & "©2011 Jane" & _
            " Doe (jane.doe@mail.example)" & ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10) & "No warrenty; no guarentee; use at your ow" & _
            "n risk; backup your save file first!" & ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10) & "Have Fun :-)"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1027, 397)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.cbShowMonsters)
        Me.Controls.Add(Me.cbDarkSide)
        Me.Controls.Add(Me.tbMapNum)
        Me.Controls.Add(Me.btnTemplate2)
        Me.Controls.Add(Me.cbShowObjects)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbItem)
        Me.Controls.Add(Me.cbShowRes)
        Me.Controls.Add(Me.lblTemplate)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.tbCategory)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnInspector)
        Me.Controls.Add(Me.btnFixLLLookup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Xeen (outdoor) Map Editor"
        Me.TabControl1.ResumeLayout(False)
        Me.tpLL.ResumeLayout(False)
        Me.tpLH.ResumeLayout(False)
        Me.tpHL.ResumeLayout(False)
        Me.tpHH.ResumeLayout(False)
        Me.tpExt.ResumeLayout(False)
        Me.gbResting.ResumeLayout(False)
        Me.tpObjects.ResumeLayout(False)
        CType(Me.dgObjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMonster.ResumeLayout(False)
        CType(Me.dgMonsters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextGround.ResumeLayout(False)
        Me.contextTerrain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
