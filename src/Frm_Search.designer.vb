Partial Class Frm_Search
    Inherits System.Windows.Forms.Form

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Search))
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.SearchButton = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblGrid = New System.Windows.Forms.Label
        Me.UpdFrame = New System.Windows.Forms.GroupBox
        Me.CheckBMS = New System.Windows.Forms.CheckBox
        Me.GroupKMS = New System.Windows.Forms.GroupBox
        Me.RadioK1 = New System.Windows.Forms.RadioButton
        Me.RadioK2 = New System.Windows.Forms.RadioButton
        Me.ComboKKSC = New System.Windows.Forms.ComboBox
        Me.ComboKMS = New System.Windows.Forms.ComboBox
        Me.ComboKMSC = New System.Windows.Forms.ComboBox
        Me.ComboKKS = New System.Windows.Forms.ComboBox
        Me.GroupBMS = New System.Windows.Forms.GroupBox
        Me.RadioS1 = New System.Windows.Forms.RadioButton
        Me.RadioS2 = New System.Windows.Forms.RadioButton
        Me.ComboBMS = New System.Windows.Forms.ComboBox
        Me.ComboBMSC = New System.Windows.Forms.ComboBox
        Me.ComboSBS = New System.Windows.Forms.ComboBox
        Me.ComboSBSC = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ComboOpt2 = New System.Windows.Forms.ComboBox
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker
        Me.DTPicker2 = New System.Windows.Forms.DateTimePicker
        Me.ComboOpt1 = New System.Windows.Forms.ComboBox
        Me.Txt_Key1 = New System.Windows.Forms.TextBox
        Me.Txt_Key2 = New System.Windows.Forms.TextBox
        Me.ComboKMKD = New System.Windows.Forms.ComboBox
        Me.CheckKMK = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.CheckKMS = New System.Windows.Forms.CheckBox
        Me.CheckSIS = New System.Windows.Forms.CheckBox
        Me.ComboKMK = New System.Windows.Forms.ComboBox
        Me.ComboSISC = New System.Windows.Forms.ComboBox
        Me.ComboKMKC = New System.Windows.Forms.ComboBox
        Me.ComboSIS = New System.Windows.Forms.ComboBox
        Me.SearchB = New System.Windows.Forms.Button
        Me.CancelB = New System.Windows.Forms.Button
        Me.UpdShape = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblJoken = New System.Windows.Forms.Label
        Me.lblGok = New System.Windows.Forms.Label
        Me.mnuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.CloseAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.GroupBox2.SuspendLayout()
        Me.UpdFrame.SuspendLayout()
        Me.GroupKMS.SuspendLayout()
        Me.GroupBMS.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.mnuStrip.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(818, 692)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(14, 18)
        Me.Text1.TabIndex = 0
        '
        'SearchButton
        '
        Me.SearchButton.BackColor = System.Drawing.SystemColors.Control
        Me.SearchButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SearchButton.Enabled = False
        Me.SearchButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SearchButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchButton.Location = New System.Drawing.Point(6, 3)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchButton.Size = New System.Drawing.Size(82, 25)
        Me.SearchButton.TabIndex = 26
        Me.SearchButton.TabStop = False
        Me.SearchButton.Text = "検索(S)"
        Me.SearchButton.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SearchButton)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(862, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(94, 33)
        Me.GroupBox2.TabIndex = 44
        Me.GroupBox2.TabStop = False
        '
        'lblGrid
        '
        Me.lblGrid.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid.Location = New System.Drawing.Point(7, 641)
        Me.lblGrid.Name = "lblGrid"
        Me.lblGrid.Size = New System.Drawing.Size(952, 20)
        Me.lblGrid.TabIndex = 2
        Me.lblGrid.Text = " "
        Me.lblGrid.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UpdFrame
        '
        Me.UpdFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UpdFrame.Controls.Add(Me.CheckBMS)
        Me.UpdFrame.Controls.Add(Me.GroupKMS)
        Me.UpdFrame.Controls.Add(Me.GroupBMS)
        Me.UpdFrame.Controls.Add(Me.GroupBox3)
        Me.UpdFrame.Controls.Add(Me.ComboKMKD)
        Me.UpdFrame.Controls.Add(Me.CheckKMK)
        Me.UpdFrame.Controls.Add(Me.GroupBox4)
        Me.UpdFrame.Controls.Add(Me.CheckKMS)
        Me.UpdFrame.Controls.Add(Me.CheckSIS)
        Me.UpdFrame.Controls.Add(Me.ComboKMK)
        Me.UpdFrame.Controls.Add(Me.ComboSISC)
        Me.UpdFrame.Controls.Add(Me.ComboKMKC)
        Me.UpdFrame.Controls.Add(Me.ComboSIS)
        Me.UpdFrame.Controls.Add(Me.SearchB)
        Me.UpdFrame.Controls.Add(Me.CancelB)
        Me.UpdFrame.Controls.Add(Me.UpdShape)
        Me.UpdFrame.Font = New System.Drawing.Font("ＭＳ ゴシック", 2.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdFrame.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UpdFrame.Location = New System.Drawing.Point(247, 502)
        Me.UpdFrame.Margin = New System.Windows.Forms.Padding(0)
        Me.UpdFrame.Name = "UpdFrame"
        Me.UpdFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpdFrame.Size = New System.Drawing.Size(344, 410)
        Me.UpdFrame.TabIndex = 46
        Me.UpdFrame.TabStop = False
        Me.UpdFrame.Visible = False
        '
        'CheckBMS
        '
        Me.CheckBMS.AutoSize = True
        Me.CheckBMS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBMS.Location = New System.Drawing.Point(30, 137)
        Me.CheckBMS.Name = "CheckBMS"
        Me.CheckBMS.Size = New System.Drawing.Size(68, 17)
        Me.CheckBMS.TabIndex = 5
        Me.CheckBMS.Text = "設　備"
        Me.CheckBMS.UseVisualStyleBackColor = True
        '
        'GroupKMS
        '
        Me.GroupKMS.Controls.Add(Me.RadioK1)
        Me.GroupKMS.Controls.Add(Me.RadioK2)
        Me.GroupKMS.Controls.Add(Me.ComboKKSC)
        Me.GroupKMS.Controls.Add(Me.ComboKMS)
        Me.GroupKMS.Controls.Add(Me.ComboKMSC)
        Me.GroupKMS.Controls.Add(Me.ComboKKS)
        Me.GroupKMS.Location = New System.Drawing.Point(35, 244)
        Me.GroupKMS.Name = "GroupKMS"
        Me.GroupKMS.Size = New System.Drawing.Size(286, 60)
        Me.GroupKMS.TabIndex = 90
        Me.GroupKMS.TabStop = False
        '
        'RadioK1
        '
        Me.RadioK1.AutoSize = True
        Me.RadioK1.Checked = True
        Me.RadioK1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioK1.Location = New System.Drawing.Point(8, 9)
        Me.RadioK1.Name = "RadioK1"
        Me.RadioK1.Size = New System.Drawing.Size(59, 16)
        Me.RadioK1.TabIndex = 0
        Me.RadioK1.TabStop = True
        Me.RadioK1.Text = "大分類"
        Me.RadioK1.UseVisualStyleBackColor = True
        '
        'RadioK2
        '
        Me.RadioK2.AutoSize = True
        Me.RadioK2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioK2.Location = New System.Drawing.Point(8, 37)
        Me.RadioK2.Name = "RadioK2"
        Me.RadioK2.Size = New System.Drawing.Size(59, 16)
        Me.RadioK2.TabIndex = 1
        Me.RadioK2.TabStop = True
        Me.RadioK2.Text = "詳　細"
        Me.RadioK2.UseVisualStyleBackColor = True
        '
        'ComboKKSC
        '
        Me.ComboKKSC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboKKSC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboKKSC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKKSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKKSC.DropDownWidth = 49
        Me.ComboKKSC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKKSC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKKSC.Location = New System.Drawing.Point(228, 35)
        Me.ComboKKSC.Name = "ComboKKSC"
        Me.ComboKKSC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKKSC.Size = New System.Drawing.Size(49, 20)
        Me.ComboKKSC.TabIndex = 88
        Me.ComboKKSC.Text = "          "
        '
        'ComboKMS
        '
        Me.ComboKMS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboKMS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboKMS.BackColor = System.Drawing.Color.White
        Me.ComboKMS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKMS.DropDownWidth = 149
        Me.ComboKMS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKMS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKMS.Location = New System.Drawing.Point(73, 7)
        Me.ComboKMS.Name = "ComboKMS"
        Me.ComboKMS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKMS.Size = New System.Drawing.Size(149, 20)
        Me.ComboKMS.TabIndex = 12
        '
        'ComboKMSC
        '
        Me.ComboKMSC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboKMSC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboKMSC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKMSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKMSC.DropDownWidth = 49
        Me.ComboKMSC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKMSC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKMSC.Location = New System.Drawing.Point(228, 7)
        Me.ComboKMSC.Name = "ComboKMSC"
        Me.ComboKMSC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKMSC.Size = New System.Drawing.Size(49, 20)
        Me.ComboKMSC.TabIndex = 13
        '
        'ComboKKS
        '
        Me.ComboKKS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboKKS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboKKS.BackColor = System.Drawing.Color.White
        Me.ComboKKS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKKS.DropDownWidth = 149
        Me.ComboKKS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKKS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKKS.Location = New System.Drawing.Point(73, 35)
        Me.ComboKKS.Name = "ComboKKS"
        Me.ComboKKS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKKS.Size = New System.Drawing.Size(149, 20)
        Me.ComboKKS.TabIndex = 15
        '
        'GroupBMS
        '
        Me.GroupBMS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBMS.Controls.Add(Me.RadioS1)
        Me.GroupBMS.Controls.Add(Me.RadioS2)
        Me.GroupBMS.Controls.Add(Me.ComboBMS)
        Me.GroupBMS.Controls.Add(Me.ComboBMSC)
        Me.GroupBMS.Controls.Add(Me.ComboSBS)
        Me.GroupBMS.Controls.Add(Me.ComboSBSC)
        Me.GroupBMS.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBMS.Location = New System.Drawing.Point(35, 157)
        Me.GroupBMS.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBMS.Name = "GroupBMS"
        Me.GroupBMS.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBMS.Size = New System.Drawing.Size(286, 60)
        Me.GroupBMS.TabIndex = 89
        Me.GroupBMS.TabStop = False
        '
        'RadioS1
        '
        Me.RadioS1.AutoSize = True
        Me.RadioS1.Checked = True
        Me.RadioS1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioS1.Location = New System.Drawing.Point(5, 9)
        Me.RadioS1.Name = "RadioS1"
        Me.RadioS1.Size = New System.Drawing.Size(59, 16)
        Me.RadioS1.TabIndex = 0
        Me.RadioS1.TabStop = True
        Me.RadioS1.Text = "大分類"
        Me.RadioS1.UseVisualStyleBackColor = True
        '
        'RadioS2
        '
        Me.RadioS2.AutoSize = True
        Me.RadioS2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioS2.Location = New System.Drawing.Point(5, 37)
        Me.RadioS2.Name = "RadioS2"
        Me.RadioS2.Size = New System.Drawing.Size(59, 16)
        Me.RadioS2.TabIndex = 1
        Me.RadioS2.TabStop = True
        Me.RadioS2.Text = "詳　細"
        Me.RadioS2.UseVisualStyleBackColor = True
        '
        'ComboBMS
        '
        Me.ComboBMS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBMS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBMS.BackColor = System.Drawing.Color.White
        Me.ComboBMS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBMS.DropDownWidth = 149
        Me.ComboBMS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBMS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBMS.Location = New System.Drawing.Point(73, 7)
        Me.ComboBMS.Name = "ComboBMS"
        Me.ComboBMS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBMS.Size = New System.Drawing.Size(149, 20)
        Me.ComboBMS.TabIndex = 6
        '
        'ComboBMSC
        '
        Me.ComboBMSC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBMSC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBMSC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBMSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBMSC.DropDownWidth = 49
        Me.ComboBMSC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBMSC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBMSC.Location = New System.Drawing.Point(228, 7)
        Me.ComboBMSC.Name = "ComboBMSC"
        Me.ComboBMSC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBMSC.Size = New System.Drawing.Size(49, 20)
        Me.ComboBMSC.TabIndex = 7
        '
        'ComboSBS
        '
        Me.ComboSBS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboSBS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboSBS.BackColor = System.Drawing.Color.White
        Me.ComboSBS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSBS.DropDownWidth = 149
        Me.ComboSBS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSBS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSBS.Location = New System.Drawing.Point(73, 35)
        Me.ComboSBS.Name = "ComboSBS"
        Me.ComboSBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSBS.Size = New System.Drawing.Size(149, 20)
        Me.ComboSBS.TabIndex = 9
        '
        'ComboSBSC
        '
        Me.ComboSBSC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboSBSC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboSBSC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboSBSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSBSC.DropDownWidth = 49
        Me.ComboSBSC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSBSC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSBSC.Location = New System.Drawing.Point(228, 35)
        Me.ComboSBSC.Name = "ComboSBSC"
        Me.ComboSBSC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSBSC.Size = New System.Drawing.Size(49, 20)
        Me.ComboSBSC.TabIndex = 10
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ComboOpt2)
        Me.GroupBox3.Controls.Add(Me.DTPicker1)
        Me.GroupBox3.Controls.Add(Me.DTPicker2)
        Me.GroupBox3.Controls.Add(Me.ComboOpt1)
        Me.GroupBox3.Controls.Add(Me.Txt_Key1)
        Me.GroupBox3.Controls.Add(Me.Txt_Key2)
        Me.GroupBox3.Location = New System.Drawing.Point(35, 336)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(286, 58)
        Me.GroupBox3.TabIndex = 87
        Me.GroupBox3.TabStop = False
        '
        'ComboOpt2
        '
        Me.ComboOpt2.BackColor = System.Drawing.Color.White
        Me.ComboOpt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboOpt2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOpt2.DropDownWidth = 40
        Me.ComboOpt2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboOpt2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboOpt2.Location = New System.Drawing.Point(17, 32)
        Me.ComboOpt2.Name = "ComboOpt2"
        Me.ComboOpt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboOpt2.Size = New System.Drawing.Size(44, 20)
        Me.ComboOpt2.TabIndex = 22
        '
        'DTPicker1
        '
        Me.DTPicker1.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker1.Checked = False
        Me.DTPicker1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker1.Location = New System.Drawing.Point(73, 6)
        Me.DTPicker1.MinDate = New Date(1800, 1, 1, 0, 0, 0, 0)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.ShowCheckBox = True
        Me.DTPicker1.Size = New System.Drawing.Size(179, 20)
        Me.DTPicker1.TabIndex = 21
        '
        'DTPicker2
        '
        Me.DTPicker2.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker2.Checked = False
        Me.DTPicker2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker2.Location = New System.Drawing.Point(73, 32)
        Me.DTPicker2.MinDate = New Date(1800, 1, 1, 0, 0, 0, 0)
        Me.DTPicker2.Name = "DTPicker2"
        Me.DTPicker2.ShowCheckBox = True
        Me.DTPicker2.Size = New System.Drawing.Size(179, 20)
        Me.DTPicker2.TabIndex = 23
        '
        'ComboOpt1
        '
        Me.ComboOpt1.BackColor = System.Drawing.Color.White
        Me.ComboOpt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboOpt1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOpt1.DropDownWidth = 40
        Me.ComboOpt1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboOpt1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboOpt1.Location = New System.Drawing.Point(17, 6)
        Me.ComboOpt1.Name = "ComboOpt1"
        Me.ComboOpt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboOpt1.Size = New System.Drawing.Size(44, 20)
        Me.ComboOpt1.TabIndex = 20
        '
        'Txt_Key1
        '
        Me.Txt_Key1.AcceptsReturn = True
        Me.Txt_Key1.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Key1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Key1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Key1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Key1.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.Txt_Key1.Location = New System.Drawing.Point(73, 6)
        Me.Txt_Key1.MaxLength = 0
        Me.Txt_Key1.Name = "Txt_Key1"
        Me.Txt_Key1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Key1.Size = New System.Drawing.Size(179, 20)
        Me.Txt_Key1.TabIndex = 11
        '
        'Txt_Key2
        '
        Me.Txt_Key2.AcceptsReturn = True
        Me.Txt_Key2.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Key2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_Key2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_Key2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_Key2.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.Txt_Key2.Location = New System.Drawing.Point(73, 32)
        Me.Txt_Key2.MaxLength = 0
        Me.Txt_Key2.Name = "Txt_Key2"
        Me.Txt_Key2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_Key2.Size = New System.Drawing.Size(179, 20)
        Me.Txt_Key2.TabIndex = 14
        '
        'ComboKMKD
        '
        Me.ComboKMKD.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKMKD.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKMKD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKMKD.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKMKD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKMKD.Location = New System.Drawing.Point(361, 314)
        Me.ComboKMKD.Name = "ComboKMKD"
        Me.ComboKMKD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKMKD.Size = New System.Drawing.Size(49, 19)
        Me.ComboKMKD.TabIndex = 80
        '
        'CheckKMK
        '
        Me.CheckKMK.AutoSize = True
        Me.CheckKMK.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckKMK.Location = New System.Drawing.Point(30, 316)
        Me.CheckKMK.Name = "CheckKMK"
        Me.CheckKMK.Size = New System.Drawing.Size(68, 17)
        Me.CheckKMK.TabIndex = 17
        Me.CheckKMK.Text = "項　目"
        Me.CheckKMK.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButton1)
        Me.GroupBox4.Controls.Add(Me.RadioButton2)
        Me.GroupBox4.Location = New System.Drawing.Point(23, 40)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(300, 30)
        Me.GroupBox4.TabIndex = 72
        Me.GroupBox4.TabStop = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(16, 8)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "設備データ"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(161, 8)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "機器データ"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'CheckKMS
        '
        Me.CheckKMS.AutoSize = True
        Me.CheckKMS.Enabled = False
        Me.CheckKMS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckKMS.Location = New System.Drawing.Point(30, 224)
        Me.CheckKMS.Name = "CheckKMS"
        Me.CheckKMS.Size = New System.Drawing.Size(68, 17)
        Me.CheckKMS.TabIndex = 11
        Me.CheckKMS.Text = "機　器"
        Me.CheckKMS.UseVisualStyleBackColor = True
        '
        'CheckSIS
        '
        Me.CheckSIS.AutoSize = True
        Me.CheckSIS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSIS.Location = New System.Drawing.Point(30, 83)
        Me.CheckSIS.Name = "CheckSIS"
        Me.CheckSIS.Size = New System.Drawing.Size(68, 17)
        Me.CheckSIS.TabIndex = 2
        Me.CheckSIS.Text = "施　設"
        Me.CheckSIS.UseVisualStyleBackColor = True
        '
        'ComboKMK
        '
        Me.ComboKMK.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboKMK.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboKMK.BackColor = System.Drawing.Color.White
        Me.ComboKMK.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKMK.DropDownWidth = 149
        Me.ComboKMK.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKMK.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKMK.Location = New System.Drawing.Point(108, 315)
        Me.ComboKMK.Name = "ComboKMK"
        Me.ComboKMK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKMK.Size = New System.Drawing.Size(149, 20)
        Me.ComboKMK.TabIndex = 18
        '
        'ComboSISC
        '
        Me.ComboSISC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboSISC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboSISC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboSISC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSISC.DropDownWidth = 49
        Me.ComboSISC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSISC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSISC.Location = New System.Drawing.Point(263, 106)
        Me.ComboSISC.Name = "ComboSISC"
        Me.ComboSISC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSISC.Size = New System.Drawing.Size(49, 20)
        Me.ComboSISC.TabIndex = 4
        Me.ComboSISC.Text = "          "
        '
        'ComboKMKC
        '
        Me.ComboKMKC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboKMKC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboKMKC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKMKC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKMKC.DropDownWidth = 49
        Me.ComboKMKC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKMKC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKMKC.Location = New System.Drawing.Point(263, 315)
        Me.ComboKMKC.Name = "ComboKMKC"
        Me.ComboKMKC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKMKC.Size = New System.Drawing.Size(49, 20)
        Me.ComboKMKC.TabIndex = 19
        '
        'ComboSIS
        '
        Me.ComboSIS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboSIS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboSIS.BackColor = System.Drawing.Color.White
        Me.ComboSIS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSIS.DropDownWidth = 149
        Me.ComboSIS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSIS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSIS.Location = New System.Drawing.Point(108, 106)
        Me.ComboSIS.Name = "ComboSIS"
        Me.ComboSIS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSIS.Size = New System.Drawing.Size(149, 20)
        Me.ComboSIS.TabIndex = 3
        '
        'SearchB
        '
        Me.SearchB.BackColor = System.Drawing.SystemColors.Control
        Me.SearchB.Cursor = System.Windows.Forms.Cursors.Default
        Me.SearchB.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SearchB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchB.Location = New System.Drawing.Point(266, 15)
        Me.SearchB.Name = "SearchB"
        Me.SearchB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchB.Size = New System.Drawing.Size(57, 20)
        Me.SearchB.TabIndex = 24
        Me.SearchB.Text = "検索"
        Me.SearchB.UseVisualStyleBackColor = False
        '
        'CancelB
        '
        Me.CancelB.BackColor = System.Drawing.SystemColors.Control
        Me.CancelB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelB.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CancelB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelB.Location = New System.Drawing.Point(200, 15)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelB.Size = New System.Drawing.Size(57, 20)
        Me.CancelB.TabIndex = 25
        Me.CancelB.Text = "ｷｬﾝｾﾙ"
        Me.CancelB.UseVisualStyleBackColor = False
        '
        'UpdShape
        '
        Me.UpdShape.BackColor = System.Drawing.Color.Transparent
        Me.UpdShape.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UpdShape.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdShape.Location = New System.Drawing.Point(6, 7)
        Me.UpdShape.Margin = New System.Windows.Forms.Padding(3)
        Me.UpdShape.Name = "UpdShape"
        Me.UpdShape.Size = New System.Drawing.Size(333, 397)
        Me.UpdShape.TabIndex = 22
        '
        'lblJoken
        '
        Me.lblJoken.AutoSize = True
        Me.lblJoken.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJoken.Location = New System.Drawing.Point(13, 21)
        Me.lblJoken.Name = "lblJoken"
        Me.lblJoken.Size = New System.Drawing.Size(0, 15)
        Me.lblJoken.TabIndex = 49
        Me.lblJoken.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblGok
        '
        Me.lblGok.AutoSize = True
        Me.lblGok.Location = New System.Drawing.Point(13, 660)
        Me.lblGok.Name = "lblGok"
        '
        'mnuStrip
        '
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectMenu})
        Me.mnuStrip.Name = "mnuFile"
        Me.mnuStrip.Size = New System.Drawing.Size(95, 26)
        '
        'SelectMenu
        '
        Me.SelectMenu.Name = "SelectMenu"
        Me.SelectMenu.Size = New System.Drawing.Size(94, 22)
        Me.SelectMenu.Text = "選択"
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(974, 24)
        Me.MenuStrip.TabIndex = 50
        Me.MenuStrip.Text = "MenuStrip"
        Me.MenuStrip.Visible = False
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator3, Me.CloseAsToolStripMenuItem, Me.ToolStripSeparator4, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.PrintSetupToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.FileMenu.MergeIndex = 0
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(66, 20)
        Me.FileMenu.Text = "ファイル(&F)"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Enabled = False
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.NewToolStripMenuItem.Text = "新規作成(&N)"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Enabled = False
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.OpenToolStripMenuItem.Text = "台帳を開く(&O)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(172, 6)
        '
        'CloseAsToolStripMenuItem
        '
        Me.CloseAsToolStripMenuItem.Enabled = False
        Me.CloseAsToolStripMenuItem.Name = "CloseAsToolStripMenuItem"
        Me.CloseAsToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.CloseAsToolStripMenuItem.Text = "台帳を閉じる(&A)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(172, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.PrintToolStripMenuItem.Text = "印刷(&P)"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "印刷プレビュー(&V)"
        '
        'PrintSetupToolStripMenuItem
        '
        Me.PrintSetupToolStripMenuItem.Name = "PrintSetupToolStripMenuItem"
        Me.PrintSetupToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.PrintSetupToolStripMenuItem.Text = "ページの設定"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(172, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ExitToolStripMenuItem.Text = "終了(&X)"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowPrintToFile = False
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox1.Controls.Add(Me.UpdFrame)
        Me.GroupBox1.Controls.Add(Me.lblGrid)
        Me.GroupBox1.Controls.Add(Me.MSHFlexGrid1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1005, 990)
        Me.GroupBox1.TabIndex = 51
        Me.GroupBox1.TabStop = False
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.CausesValidation = False
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(14, 44)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(967, 610)
        Me.MSHFlexGrid1.TabIndex = 12
        Me.MSHFlexGrid1.TabStop = False
        '
        'Frm_Search
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1005, 990)
        Me.Controls.Add(Me.lblJoken)
        Me.Controls.Add(Me.lblGok)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 41)
        Me.MinimizeBox = False
        Me.Name = "Frm_Search"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "データ検索"
        Me.GroupBox2.ResumeLayout(False)
        Me.UpdFrame.ResumeLayout(False)
        Me.UpdFrame.PerformLayout()
        Me.GroupKMS.ResumeLayout(False)
        Me.GroupKMS.PerformLayout()
        Me.GroupBMS.ResumeLayout(False)
        Me.GroupBMS.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.mnuStrip.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
