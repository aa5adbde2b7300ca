Partial Class Frm_Rireki
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Rireki))
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMenuItemUpd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMenuItemDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClsButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblGrid = New System.Windows.Forms.Label()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Txt_daimei = New System.Windows.Forms.TextBox()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PanelList = New System.Windows.Forms.Panel()
        Me.PanelTitle = New System.Windows.Forms.Panel()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LabelRow = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboK1 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboS1 = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ComboB1 = New System.Windows.Forms.ComboBox()
        Me.PanelData = New System.Windows.Forms.Panel()
        Me.ComboBC = New System.Windows.Forms.ComboBox()
        Me.SyubetuBtn = New System.Windows.Forms.Button()
        Me.ComboBS = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LastB2 = New System.Windows.Forms.Button()
        Me.TimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.TimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DatePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PrevB2 = New System.Windows.Forms.Button()
        Me.MemoBox = New System.Windows.Forms.TextBox()
        Me.NextB2 = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.PicVideo = New System.Windows.Forms.PictureBox()
        Me.PicFileda = New System.Windows.Forms.PictureBox()
        Me.lblState2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.AVPanel = New System.Windows.Forms.Panel()
        Me.SBLbl_Position = New System.Windows.Forms.Label()
        Me.Btn_Stop = New System.Windows.Forms.Button()
        Me.Btn_Play = New System.Windows.Forms.Button()
        Me.TBar_Position = New System.Windows.Forms.TrackBar()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Txt_File3 = New System.Windows.Forms.TextBox()
        Me.Txt_File2 = New System.Windows.Forms.TextBox()
        Me.Txt_File1 = New System.Windows.Forms.TextBox()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.FirstB2 = New System.Windows.Forms.Button()
        Me.DatePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.LastB1 = New System.Windows.Forms.Button()
        Me.FirstB1 = New System.Windows.Forms.Button()
        Me.NextB1 = New System.Windows.Forms.Button()
        Me.PrevB1 = New System.Windows.Forms.Button()
        Me.ComboK01 = New System.Windows.Forms.ComboBox()
        Me.ComboKC1 = New System.Windows.Forms.ComboBox()
        Me.ComboB01 = New System.Windows.Forms.ComboBox()
        Me.ComboBC1 = New System.Windows.Forms.ComboBox()
        Me.ComboSC1 = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.lblLinkFile = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.Timer_View = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Picture4 = New System.Windows.Forms.PictureBox()
        Me.Picture5 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.UpdFrame = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DTPicker2 = New System.Windows.Forms.DateTimePicker()
        Me.GroupDay = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.CheckDay = New System.Windows.Forms.CheckBox()
        Me.CheckB2 = New System.Windows.Forms.CheckBox()
        Me.GroupK2 = New System.Windows.Forms.GroupBox()
        Me.RadioK1 = New System.Windows.Forms.RadioButton()
        Me.RadioK2 = New System.Windows.Forms.RadioButton()
        Me.ComboKC2 = New System.Windows.Forms.ComboBox()
        Me.ComboK02 = New System.Windows.Forms.ComboBox()
        Me.ComboKC02 = New System.Windows.Forms.ComboBox()
        Me.ComboK2 = New System.Windows.Forms.ComboBox()
        Me.GroupB2 = New System.Windows.Forms.GroupBox()
        Me.RadioS1 = New System.Windows.Forms.RadioButton()
        Me.RadioS2 = New System.Windows.Forms.RadioButton()
        Me.ComboB02 = New System.Windows.Forms.ComboBox()
        Me.ComboBC02 = New System.Windows.Forms.ComboBox()
        Me.ComboB2 = New System.Windows.Forms.ComboBox()
        Me.ComboBC2 = New System.Windows.Forms.ComboBox()
        Me.CheckK2 = New System.Windows.Forms.CheckBox()
        Me.ComboKMKD = New System.Windows.Forms.ComboBox()
        Me.CheckSSS = New System.Windows.Forms.CheckBox()
        Me.CheckS2 = New System.Windows.Forms.CheckBox()
        Me.ComboSSS = New System.Windows.Forms.ComboBox()
        Me.ComboSC2 = New System.Windows.Forms.ComboBox()
        Me.ComboSSC = New System.Windows.Forms.ComboBox()
        Me.ComboS2 = New System.Windows.Forms.ComboBox()
        Me.SearchB = New System.Windows.Forms.Button()
        Me.CancelB = New System.Windows.Forms.Button()
        Me.UpdShape = New System.Windows.Forms.Label()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMenuItemUpd2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMenuItemDel2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        Me.PanelList.SuspendLayout()
        Me.PanelTitle.SuspendLayout()
        Me.PanelData.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.PicVideo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicFileda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AVPanel.SuspendLayout()
        CType(Me.TBar_Position, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.Picture4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.UpdFrame.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupDay.SuspendLayout()
        Me.GroupK2.SuspendLayout()
        Me.GroupB2.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(360, 698)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(14, 11)
        Me.Text1.TabIndex = 0
        '
        'AddButton
        '
        Me.AddButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddButton.Location = New System.Drawing.Point(427, 11)
        Me.AddButton.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddButton.Size = New System.Drawing.Size(64, 25)
        Me.AddButton.TabIndex = 1
        Me.AddButton.Text = "追加(A)"
        Me.AddButton.UseVisualStyleBackColor = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMenuItemUpd, Me.ToolStripSeparator1, Me.TSMenuItemDel})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(95, 54)
        '
        'TSMenuItemUpd
        '
        Me.TSMenuItemUpd.Name = "TSMenuItemUpd"
        Me.TSMenuItemUpd.Size = New System.Drawing.Size(94, 22)
        Me.TSMenuItemUpd.Text = "変更"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(91, 6)
        '
        'TSMenuItemDel
        '
        Me.TSMenuItemDel.Name = "TSMenuItemDel"
        Me.TSMenuItemDel.Size = New System.Drawing.Size(94, 22)
        Me.TSMenuItemDel.Text = "削除"
        '
        'ClsButton
        '
        Me.ClsButton.BackColor = System.Drawing.SystemColors.Control
        Me.ClsButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ClsButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ClsButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ClsButton.Location = New System.Drawing.Point(347, 11)
        Me.ClsButton.Margin = New System.Windows.Forms.Padding(5, 2, 5, 2)
        Me.ClsButton.Name = "ClsButton"
        Me.ClsButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ClsButton.Size = New System.Drawing.Size(64, 25)
        Me.ClsButton.TabIndex = 2
        Me.ClsButton.Text = "ｸﾘｱ(C)"
        Me.ClsButton.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.MSHFlexGrid1)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(367, 522)
        Me.GroupBox1.TabIndex = 45
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.lblGrid)
        Me.Panel2.Location = New System.Drawing.Point(12, 497)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(326, 20)
        Me.Panel2.TabIndex = 13
        '
        'lblGrid
        '
        Me.lblGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrid.AutoSize = True
        Me.lblGrid.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid.Location = New System.Drawing.Point(133, 4)
        Me.lblGrid.Name = "lblGrid"
        Me.lblGrid.Size = New System.Drawing.Size(60, 12)
        Me.lblGrid.TabIndex = 2
        Me.lblGrid.Text = "( 0 件 )"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.CausesValidation = False
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(12, 10)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(345, 502)
        Me.MSHFlexGrid1.TabIndex = 12
        '
        'Txt_daimei
        '
        Me.Txt_daimei.AcceptsReturn = True
        Me.Txt_daimei.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_daimei.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_daimei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_daimei.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_daimei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Txt_daimei.Location = New System.Drawing.Point(98, 40)
        Me.Txt_daimei.MaxLength = 0
        Me.Txt_daimei.Name = "Txt_daimei"
        Me.Txt_daimei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_daimei.Size = New System.Drawing.Size(397, 22)
        Me.Txt_daimei.TabIndex = 12
        '
        'lblCode
        '
        Me.lblCode.BackColor = System.Drawing.SystemColors.Window
        Me.lblCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCode.Location = New System.Drawing.Point(45, 10)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCode.Size = New System.Drawing.Size(40, 22)
        Me.lblCode.TabIndex = 16
        Me.lblCode.Text = "000"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1102, 24)
        Me.MenuStrip.TabIndex = 49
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
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDocument1
        '
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowPrintToFile = False
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PanelList
        '
        Me.PanelList.BackColor = System.Drawing.Color.White
        Me.PanelList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelList.Controls.Add(Me.GroupBox1)
        Me.PanelList.Location = New System.Drawing.Point(12, 12)
        Me.PanelList.Name = "PanelList"
        Me.PanelList.Size = New System.Drawing.Size(383, 548)
        Me.PanelList.TabIndex = 50
        '
        'PanelTitle
        '
        Me.PanelTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTitle.Controls.Add(Me.DateLabel)
        Me.PanelTitle.Controls.Add(Me.Label9)
        Me.PanelTitle.Controls.Add(Me.Label4)
        Me.PanelTitle.Controls.Add(Me.Label13)
        Me.PanelTitle.Controls.Add(Me.Txt_daimei)
        Me.PanelTitle.Controls.Add(Me.lblCode)
        Me.PanelTitle.Location = New System.Drawing.Point(0, 0)
        Me.PanelTitle.Name = "PanelTitle"
        Me.PanelTitle.Size = New System.Drawing.Size(508, 73)
        Me.PanelTitle.TabIndex = 51
        '
        'DateLabel
        '
        Me.DateLabel.BackColor = System.Drawing.SystemColors.Window
        Me.DateLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DateLabel.Location = New System.Drawing.Point(181, 11)
        Me.DateLabel.Name = "DateLabel"
        Me.DateLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateLabel.Size = New System.Drawing.Size(160, 22)
        Me.DateLabel.TabIndex = 101
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(16, 10)
        Me.Label9.Margin = New System.Windows.Forms.Padding(8)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(27, 22)
        Me.Label9.TabIndex = 99
        Me.Label9.Text = "NO"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(16, 40)
        Me.Label4.Margin = New System.Windows.Forms.Padding(8)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(80, 22)
        Me.Label4.TabIndex = 98
        Me.Label4.Text = "題　　名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(98, 11)
        Me.Label13.Margin = New System.Windows.Forms.Padding(8)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(80, 22)
        Me.Label13.TabIndex = 97
        Me.Label13.Text = "日　　付"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelRow
        '
        Me.LabelRow.BackColor = System.Drawing.SystemColors.Window
        Me.LabelRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelRow.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelRow.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LabelRow.Location = New System.Drawing.Point(497, 684)
        Me.LabelRow.Name = "LabelRow"
        Me.LabelRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelRow.Size = New System.Drawing.Size(40, 22)
        Me.LabelRow.TabIndex = 102
        Me.LabelRow.Text = "000"
        Me.LabelRow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelRow.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(17, 60)
        Me.Label12.Margin = New System.Windows.Forms.Padding(8)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(116, 22)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "機　　器"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboK1
        '
        Me.ComboK1.BackColor = System.Drawing.Color.White
        Me.ComboK1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboK1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboK1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboK1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboK1.Location = New System.Drawing.Point(181, 61)
        Me.ComboK1.Name = "ComboK1"
        Me.ComboK1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboK1.Size = New System.Drawing.Size(180, 21)
        Me.ComboK1.TabIndex = 2
        Me.ComboK1.TabStop = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(17, 6)
        Me.Label10.Margin = New System.Windows.Forms.Padding(8)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(116, 22)
        Me.Label10.TabIndex = 37
        Me.Label10.Text = "施　　設"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboS1
        '
        Me.ComboS1.BackColor = System.Drawing.Color.White
        Me.ComboS1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboS1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboS1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboS1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboS1.Location = New System.Drawing.Point(181, 6)
        Me.ComboS1.Margin = New System.Windows.Forms.Padding(8)
        Me.ComboS1.Name = "ComboS1"
        Me.ComboS1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboS1.Size = New System.Drawing.Size(180, 21)
        Me.ComboS1.TabIndex = 0
        Me.ComboS1.TabStop = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(17, 33)
        Me.Label11.Margin = New System.Windows.Forms.Padding(8)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(116, 22)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "設　　備"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboB1
        '
        Me.ComboB1.BackColor = System.Drawing.Color.White
        Me.ComboB1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboB1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboB1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboB1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboB1.Location = New System.Drawing.Point(181, 34)
        Me.ComboB1.Name = "ComboB1"
        Me.ComboB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboB1.Size = New System.Drawing.Size(180, 21)
        Me.ComboB1.TabIndex = 1
        Me.ComboB1.TabStop = False
        '
        'PanelData
        '
        Me.PanelData.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PanelData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelData.Controls.Add(Me.ComboBC)
        Me.PanelData.Controls.Add(Me.SyubetuBtn)
        Me.PanelData.Controls.Add(Me.ComboBS)
        Me.PanelData.Controls.Add(Me.Label7)
        Me.PanelData.Controls.Add(Me.Label3)
        Me.PanelData.Controls.Add(Me.Label12)
        Me.PanelData.Controls.Add(Me.Label2)
        Me.PanelData.Controls.Add(Me.LastB2)
        Me.PanelData.Controls.Add(Me.TimePicker2)
        Me.PanelData.Controls.Add(Me.TimePicker1)
        Me.PanelData.Controls.Add(Me.DatePicker2)
        Me.PanelData.Controls.Add(Me.Label1)
        Me.PanelData.Controls.Add(Me.PrevB2)
        Me.PanelData.Controls.Add(Me.MemoBox)
        Me.PanelData.Controls.Add(Me.NextB2)
        Me.PanelData.Controls.Add(Me.ComboK1)
        Me.PanelData.Controls.Add(Me.Panel6)
        Me.PanelData.Controls.Add(Me.Panel7)
        Me.PanelData.Controls.Add(Me.FirstB2)
        Me.PanelData.Controls.Add(Me.DatePicker1)
        Me.PanelData.Controls.Add(Me.Label10)
        Me.PanelData.Controls.Add(Me.LastB1)
        Me.PanelData.Controls.Add(Me.FirstB1)
        Me.PanelData.Controls.Add(Me.ComboS1)
        Me.PanelData.Controls.Add(Me.ComboB1)
        Me.PanelData.Controls.Add(Me.NextB1)
        Me.PanelData.Controls.Add(Me.Label11)
        Me.PanelData.Controls.Add(Me.PrevB1)
        Me.PanelData.Location = New System.Drawing.Point(0, 72)
        Me.PanelData.Name = "PanelData"
        Me.PanelData.Size = New System.Drawing.Size(508, 430)
        Me.PanelData.TabIndex = 52
        '
        'ComboBC
        '
        Me.ComboBC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBC.Location = New System.Drawing.Point(182, 88)
        Me.ComboBC.Name = "ComboBC"
        Me.ComboBC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBC.Size = New System.Drawing.Size(57, 21)
        Me.ComboBC.TabIndex = 99
        Me.ComboBC.TabStop = False
        '
        'SyubetuBtn
        '
        Me.SyubetuBtn.Location = New System.Drawing.Point(361, 89)
        Me.SyubetuBtn.Name = "SyubetuBtn"
        Me.SyubetuBtn.Size = New System.Drawing.Size(69, 20)
        Me.SyubetuBtn.TabIndex = 98
        Me.SyubetuBtn.Text = "種別編集"
        Me.SyubetuBtn.UseVisualStyleBackColor = True
        '
        'ComboBS
        '
        Me.ComboBS.BackColor = System.Drawing.Color.White
        Me.ComboBS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBS.Location = New System.Drawing.Point(240, 88)
        Me.ComboBS.Name = "ComboBS"
        Me.ComboBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBS.Size = New System.Drawing.Size(121, 21)
        Me.ComboBS.TabIndex = 97
        Me.ComboBS.TabStop = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(17, 146)
        Me.Label7.Margin = New System.Windows.Forms.Padding(8)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(116, 22)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "完 了 日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(17, 117)
        Me.Label3.Margin = New System.Windows.Forms.Padding(8)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(116, 22)
        Me.Label3.TabIndex = 95
        Me.Label3.Text = "発 生 日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(17, 88)
        Me.Label2.Margin = New System.Windows.Forms.Padding(8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(116, 22)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "種　　別"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LastB2
        '
        Me.LastB2.BackColor = System.Drawing.SystemColors.Control
        Me.LastB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LastB2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LastB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LastB2.Image = CType(resources.GetObject("LastB2.Image"), System.Drawing.Image)
        Me.LastB2.Location = New System.Drawing.Point(379, 60)
        Me.LastB2.Name = "LastB2"
        Me.LastB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LastB2.Size = New System.Drawing.Size(18, 22)
        Me.LastB2.TabIndex = 33
        Me.LastB2.TabStop = False
        Me.LastB2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.LastB2.UseVisualStyleBackColor = False
        '
        'TimePicker2
        '
        Me.TimePicker2.CalendarFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TimePicker2.Checked = False
        Me.TimePicker2.CustomFormat = "HH 時 mm 分"
        Me.TimePicker2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.6!)
        Me.TimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TimePicker2.Location = New System.Drawing.Point(347, 146)
        Me.TimePicker2.Name = "TimePicker2"
        Me.TimePicker2.ShowCheckBox = True
        Me.TimePicker2.ShowUpDown = True
        Me.TimePicker2.Size = New System.Drawing.Size(108, 22)
        Me.TimePicker2.TabIndex = 93
        '
        'TimePicker1
        '
        Me.TimePicker1.CalendarFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TimePicker1.Checked = False
        Me.TimePicker1.CustomFormat = "HH 時 mm 分"
        Me.TimePicker1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.6!)
        Me.TimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TimePicker1.Location = New System.Drawing.Point(347, 116)
        Me.TimePicker1.Name = "TimePicker1"
        Me.TimePicker1.ShowCheckBox = True
        Me.TimePicker1.ShowUpDown = True
        Me.TimePicker1.Size = New System.Drawing.Size(108, 22)
        Me.TimePicker1.TabIndex = 92
        '
        'DatePicker2
        '
        Me.DatePicker2.CalendarFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DatePicker2.Checked = False
        Me.DatePicker2.CustomFormat = "yyyy 年 MM 月 dd 日"
        Me.DatePicker2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.6!)
        Me.DatePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DatePicker2.Location = New System.Drawing.Point(182, 146)
        Me.DatePicker2.Name = "DatePicker2"
        Me.DatePicker2.ShowCheckBox = True
        Me.DatePicker2.Size = New System.Drawing.Size(160, 22)
        Me.DatePicker2.TabIndex = 91
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(17, 175)
        Me.Label1.Margin = New System.Windows.Forms.Padding(8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(40, 18)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "内容"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PrevB2
        '
        Me.PrevB2.BackColor = System.Drawing.SystemColors.Control
        Me.PrevB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrevB2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrevB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrevB2.Image = CType(resources.GetObject("PrevB2.Image"), System.Drawing.Image)
        Me.PrevB2.Location = New System.Drawing.Point(163, 60)
        Me.PrevB2.Name = "PrevB2"
        Me.PrevB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrevB2.Size = New System.Drawing.Size(18, 22)
        Me.PrevB2.TabIndex = 31
        Me.PrevB2.TabStop = False
        Me.PrevB2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PrevB2.UseVisualStyleBackColor = False
        '
        'MemoBox
        '
        Me.MemoBox.AcceptsReturn = True
        Me.MemoBox.AcceptsTab = True
        Me.MemoBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MemoBox.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MemoBox.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.MemoBox.Location = New System.Drawing.Point(17, 192)
        Me.MemoBox.Multiline = True
        Me.MemoBox.Name = "MemoBox"
        Me.MemoBox.Size = New System.Drawing.Size(261, 114)
        Me.MemoBox.TabIndex = 89
        '
        'NextB2
        '
        Me.NextB2.BackColor = System.Drawing.SystemColors.Control
        Me.NextB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextB2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NextB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextB2.Image = CType(resources.GetObject("NextB2.Image"), System.Drawing.Image)
        Me.NextB2.Location = New System.Drawing.Point(361, 60)
        Me.NextB2.Name = "NextB2"
        Me.NextB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextB2.Size = New System.Drawing.Size(18, 22)
        Me.NextB2.TabIndex = 32
        Me.NextB2.TabStop = False
        Me.NextB2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.NextB2.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Black
        Me.Panel6.Controls.Add(Me.PicVideo)
        Me.Panel6.Controls.Add(Me.PicFileda)
        Me.Panel6.Controls.Add(Me.lblState2)
        Me.Panel6.Controls.Add(Me.PictureBox1)
        Me.Panel6.Controls.Add(Me.LinkLabel1)
        Me.Panel6.Controls.Add(Me.AVPanel)
        Me.Panel6.Location = New System.Drawing.Point(291, 192)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(204, 230)
        Me.Panel6.TabIndex = 84
        '
        'PicVideo
        '
        Me.PicVideo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicVideo.Image = My.Resources.Resources.Videoda
        Me.PicVideo.Location = New System.Drawing.Point(65, 50)
        Me.PicVideo.Name = "PicVideo"
        Me.PicVideo.Size = New System.Drawing.Size(70, 94)
        Me.PicVideo.TabIndex = 97
        Me.PicVideo.TabStop = False
        Me.PicVideo.Visible = False
        '
        'PicFileda
        '
        Me.PicFileda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicFileda.Image = My.Resources.Resources.Fileda
        Me.PicFileda.Location = New System.Drawing.Point(65, 50)
        Me.PicFileda.Name = "PicFileda"
        Me.PicFileda.Size = New System.Drawing.Size(70, 94)
        Me.PicFileda.TabIndex = 62
        Me.PicFileda.TabStop = False
        Me.PicFileda.Visible = False
        '
        'lblState2
        '
        Me.lblState2.AutoSize = True
        Me.lblState2.BackColor = System.Drawing.Color.Black
        Me.lblState2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblState2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblState2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblState2.Location = New System.Drawing.Point(24, 95)
        Me.lblState2.Name = "lblState2"
        Me.lblState2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblState2.Size = New System.Drawing.Size(156, 13)
        Me.lblState2.TabIndex = 62
        Me.lblState2.Text = "ファイルが存在しません。"
        Me.lblState2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 180)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.White
        Me.LinkLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LinkLabel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel1.Location = New System.Drawing.Point(2, 208)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(200, 20)
        Me.LinkLabel1.TabIndex = 59
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AVPanel
        '
        Me.AVPanel.BackColor = System.Drawing.Color.Black
        Me.AVPanel.Controls.Add(Me.SBLbl_Position)
        Me.AVPanel.Controls.Add(Me.Btn_Stop)
        Me.AVPanel.Controls.Add(Me.Btn_Play)
        Me.AVPanel.Controls.Add(Me.TBar_Position)
        Me.AVPanel.Location = New System.Drawing.Point(1, 183)
        Me.AVPanel.Name = "AVPanel"
        Me.AVPanel.Size = New System.Drawing.Size(204, 25)
        Me.AVPanel.TabIndex = 60
        Me.AVPanel.Visible = False
        '
        'SBLbl_Position
        '
        Me.SBLbl_Position.BackColor = System.Drawing.Color.White
        Me.SBLbl_Position.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SBLbl_Position.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SBLbl_Position.Location = New System.Drawing.Point(151, 4)
        Me.SBLbl_Position.Margin = New System.Windows.Forms.Padding(0)
        Me.SBLbl_Position.Name = "SBLbl_Position"
        Me.SBLbl_Position.Size = New System.Drawing.Size(50, 16)
        Me.SBLbl_Position.TabIndex = 58
        Me.SBLbl_Position.Text = "00:00:00"
        Me.SBLbl_Position.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Btn_Stop
        '
        Me.Btn_Stop.ImageKey = "STOP"
        Me.Btn_Stop.Location = New System.Drawing.Point(20, 2)
        Me.Btn_Stop.Name = "Btn_Stop"
        Me.Btn_Stop.Size = New System.Drawing.Size(20, 20)
        Me.Btn_Stop.TabIndex = 55
        Me.Btn_Stop.UseVisualStyleBackColor = True
        '
        'Btn_Play
        '
        Me.Btn_Play.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Btn_Play.ImageKey = "PLAY"
        Me.Btn_Play.Location = New System.Drawing.Point(1, 2)
        Me.Btn_Play.Name = "Btn_Play"
        Me.Btn_Play.Size = New System.Drawing.Size(20, 20)
        Me.Btn_Play.TabIndex = 54
        Me.Btn_Play.UseVisualStyleBackColor = True
        '
        'TBar_Position
        '
        Me.TBar_Position.Location = New System.Drawing.Point(36, 0)
        Me.TBar_Position.Margin = New System.Windows.Forms.Padding(0)
        Me.TBar_Position.Maximum = 0
        Me.TBar_Position.Name = "TBar_Position"
        Me.TBar_Position.Size = New System.Drawing.Size(120, 45)
        Me.TBar_Position.TabIndex = 56
        Me.TBar_Position.TabStop = False
        Me.TBar_Position.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Txt_File3)
        Me.Panel7.Controls.Add(Me.Txt_File2)
        Me.Panel7.Controls.Add(Me.Txt_File1)
        Me.Panel7.Controls.Add(Me.MSHFlexGrid2)
        Me.Panel7.Location = New System.Drawing.Point(11, 308)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(274, 120)
        Me.Panel7.TabIndex = 87
        '
        'Txt_File3
        '
        Me.Txt_File3.AcceptsReturn = True
        Me.Txt_File3.BackColor = System.Drawing.Color.White
        Me.Txt_File3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txt_File3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_File3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_File3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_File3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Txt_File3.Location = New System.Drawing.Point(70, 94)
        Me.Txt_File3.MaxLength = 0
        Me.Txt_File3.Name = "Txt_File3"
        Me.Txt_File3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_File3.Size = New System.Drawing.Size(195, 15)
        Me.Txt_File3.TabIndex = 69
        Me.Txt_File3.WordWrap = False
        '
        'Txt_File2
        '
        Me.Txt_File2.AcceptsReturn = True
        Me.Txt_File2.BackColor = System.Drawing.Color.White
        Me.Txt_File2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txt_File2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_File2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_File2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_File2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Txt_File2.Location = New System.Drawing.Point(70, 67)
        Me.Txt_File2.MaxLength = 0
        Me.Txt_File2.Name = "Txt_File2"
        Me.Txt_File2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_File2.Size = New System.Drawing.Size(195, 15)
        Me.Txt_File2.TabIndex = 68
        Me.Txt_File2.WordWrap = False
        '
        'Txt_File1
        '
        Me.Txt_File1.AcceptsReturn = True
        Me.Txt_File1.BackColor = System.Drawing.Color.White
        Me.Txt_File1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Txt_File1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_File1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_File1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_File1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Txt_File1.Location = New System.Drawing.Point(70, 85)
        Me.Txt_File1.MaxLength = 0
        Me.Txt_File1.Name = "Txt_File1"
        Me.Txt_File1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_File1.Size = New System.Drawing.Size(195, 15)
        Me.Txt_File1.TabIndex = 67
        Me.Txt_File1.WordWrap = False
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(6, 6)
        Me.MSHFlexGrid2.Margin = New System.Windows.Forms.Padding(8)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(261, 108)
        Me.MSHFlexGrid2.TabIndex = 46
        '
        'FirstB2
        '
        Me.FirstB2.BackColor = System.Drawing.SystemColors.Control
        Me.FirstB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstB2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FirstB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstB2.Image = CType(resources.GetObject("FirstB2.Image"), System.Drawing.Image)
        Me.FirstB2.Location = New System.Drawing.Point(145, 60)
        Me.FirstB2.Name = "FirstB2"
        Me.FirstB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstB2.Size = New System.Drawing.Size(18, 22)
        Me.FirstB2.TabIndex = 30
        Me.FirstB2.TabStop = False
        Me.FirstB2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FirstB2.UseVisualStyleBackColor = False
        '
        'DatePicker1
        '
        Me.DatePicker1.CalendarFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DatePicker1.Checked = False
        Me.DatePicker1.CustomFormat = "yyyy 年 MM 月 dd 日"
        Me.DatePicker1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.6!)
        Me.DatePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DatePicker1.Location = New System.Drawing.Point(182, 116)
        Me.DatePicker1.Name = "DatePicker1"
        Me.DatePicker1.ShowCheckBox = True
        Me.DatePicker1.Size = New System.Drawing.Size(160, 22)
        Me.DatePicker1.TabIndex = 81
        '
        'LastB1
        '
        Me.LastB1.BackColor = System.Drawing.SystemColors.Control
        Me.LastB1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LastB1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LastB1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LastB1.Image = CType(resources.GetObject("LastB1.Image"), System.Drawing.Image)
        Me.LastB1.Location = New System.Drawing.Point(379, 33)
        Me.LastB1.Name = "LastB1"
        Me.LastB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LastB1.Size = New System.Drawing.Size(18, 22)
        Me.LastB1.TabIndex = 29
        Me.LastB1.TabStop = False
        Me.LastB1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.LastB1.UseVisualStyleBackColor = False
        '
        'FirstB1
        '
        Me.FirstB1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstB1.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstB1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FirstB1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstB1.Image = CType(resources.GetObject("FirstB1.Image"), System.Drawing.Image)
        Me.FirstB1.Location = New System.Drawing.Point(145, 33)
        Me.FirstB1.Name = "FirstB1"
        Me.FirstB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstB1.Size = New System.Drawing.Size(18, 22)
        Me.FirstB1.TabIndex = 26
        Me.FirstB1.TabStop = False
        Me.FirstB1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FirstB1.UseVisualStyleBackColor = False
        '
        'NextB1
        '
        Me.NextB1.BackColor = System.Drawing.SystemColors.Control
        Me.NextB1.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextB1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NextB1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextB1.Image = CType(resources.GetObject("NextB1.Image"), System.Drawing.Image)
        Me.NextB1.Location = New System.Drawing.Point(361, 33)
        Me.NextB1.Name = "NextB1"
        Me.NextB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextB1.Size = New System.Drawing.Size(18, 22)
        Me.NextB1.TabIndex = 28
        Me.NextB1.TabStop = False
        Me.NextB1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.NextB1.UseVisualStyleBackColor = False
        '
        'PrevB1
        '
        Me.PrevB1.BackColor = System.Drawing.SystemColors.Control
        Me.PrevB1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrevB1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrevB1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrevB1.Image = CType(resources.GetObject("PrevB1.Image"), System.Drawing.Image)
        Me.PrevB1.Location = New System.Drawing.Point(163, 33)
        Me.PrevB1.Name = "PrevB1"
        Me.PrevB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrevB1.Size = New System.Drawing.Size(18, 22)
        Me.PrevB1.TabIndex = 27
        Me.PrevB1.TabStop = False
        Me.PrevB1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PrevB1.UseVisualStyleBackColor = False
        '
        'ComboK01
        '
        Me.ComboK01.BackColor = System.Drawing.SystemColors.Window
        Me.ComboK01.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboK01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboK01.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboK01.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboK01.Location = New System.Drawing.Point(629, 686)
        Me.ComboK01.Name = "ComboK01"
        Me.ComboK01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboK01.Size = New System.Drawing.Size(40, 20)
        Me.ComboK01.TabIndex = 80
        Me.ComboK01.TabStop = False
        '
        'ComboKC1
        '
        Me.ComboKC1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKC1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKC1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKC1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKC1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKC1.Location = New System.Drawing.Point(579, 686)
        Me.ComboKC1.Name = "ComboKC1"
        Me.ComboKC1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKC1.Size = New System.Drawing.Size(41, 20)
        Me.ComboKC1.TabIndex = 78
        Me.ComboKC1.TabStop = False
        '
        'ComboB01
        '
        Me.ComboB01.BackColor = System.Drawing.SystemColors.Window
        Me.ComboB01.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboB01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboB01.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboB01.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboB01.Location = New System.Drawing.Point(629, 656)
        Me.ComboB01.Name = "ComboB01"
        Me.ComboB01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboB01.Size = New System.Drawing.Size(40, 20)
        Me.ComboB01.TabIndex = 75
        Me.ComboB01.TabStop = False
        '
        'ComboBC1
        '
        Me.ComboBC1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBC1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBC1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBC1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBC1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBC1.Location = New System.Drawing.Point(579, 656)
        Me.ComboBC1.Name = "ComboBC1"
        Me.ComboBC1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBC1.Size = New System.Drawing.Size(41, 20)
        Me.ComboBC1.TabIndex = 76
        Me.ComboBC1.TabStop = False
        '
        'ComboSC1
        '
        Me.ComboSC1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboSC1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSC1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSC1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSC1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSC1.Location = New System.Drawing.Point(579, 626)
        Me.ComboSC1.Name = "ComboSC1"
        Me.ComboSC1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSC1.Size = New System.Drawing.Size(40, 20)
        Me.ComboSC1.TabIndex = 77
        Me.ComboSC1.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.AcceptsReturn = True
        Me.TextBox1.BackColor = System.Drawing.Color.Black
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(918, 643)
        Me.TextBox1.MaxLength = 0
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox1.Size = New System.Drawing.Size(14, 11)
        Me.TextBox1.TabIndex = 74
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.Color.Black
        Me.Text3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(918, 703)
        Me.Text3.MaxLength = 0
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(14, 11)
        Me.Text3.TabIndex = 86
        Me.Text3.TabStop = False
        '
        'lblLinkFile
        '
        Me.lblLinkFile.BackColor = System.Drawing.Color.White
        Me.lblLinkFile.Location = New System.Drawing.Point(713, 689)
        Me.lblLinkFile.Name = "lblLinkFile"
        Me.lblLinkFile.Size = New System.Drawing.Size(180, 20)
        Me.lblLinkFile.TabIndex = 85
        Me.lblLinkFile.Text = "LinkFile"
        Me.lblLinkFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.Color.Black
        Me.Text2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(918, 673)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(14, 11)
        Me.Text2.TabIndex = 79
        Me.Text2.TabStop = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel8.Controls.Add(Me.Panel3)
        Me.Panel8.Controls.Add(Me.PanelTitle)
        Me.Panel8.Controls.Add(Me.PanelData)
        Me.Panel8.Location = New System.Drawing.Point(401, 12)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(508, 548)
        Me.Panel8.TabIndex = 53
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.SearchButton)
        Me.Panel3.Controls.Add(Me.AddButton)
        Me.Panel3.Controls.Add(Me.ClsButton)
        Me.Panel3.Location = New System.Drawing.Point(0, 501)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(508, 47)
        Me.Panel3.TabIndex = 53
        '
        'SearchButton
        '
        Me.SearchButton.BackColor = System.Drawing.SystemColors.Control
        Me.SearchButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SearchButton.Enabled = False
        Me.SearchButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SearchButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SearchButton.Location = New System.Drawing.Point(11, 11)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SearchButton.Size = New System.Drawing.Size(82, 25)
        Me.SearchButton.TabIndex = 109
        Me.SearchButton.TabStop = False
        Me.SearchButton.Text = "検索(S)"
        Me.SearchButton.UseVisualStyleBackColor = False
        '
        'Timer_View
        '
        Me.Timer_View.Enabled = True
        Me.Timer_View.Interval = 200
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.Color.White
        Me.Picture4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture4.Image = My.Resources.Resources.File13
        Me.Picture4.Location = New System.Drawing.Point(712, 671)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.Size = New System.Drawing.Size(18, 15)
        Me.Picture4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture4.TabIndex = 83
        Me.Picture4.TabStop = False
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.Color.White
        Me.Picture5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture5.Image = My.Resources.Resources.File32
        Me.Picture5.Location = New System.Drawing.Point(712, 650)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.Size = New System.Drawing.Size(18, 15)
        Me.Picture5.TabIndex = 82
        Me.Picture5.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.UpdFrame)
        Me.Panel1.Controls.Add(Me.PanelList)
        Me.Panel1.Controls.Add(Me.Panel8)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1102, 721)
        Me.Panel1.TabIndex = 103
        '
        'UpdFrame
        '
        Me.UpdFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UpdFrame.Controls.Add(Me.GroupBox3)
        Me.UpdFrame.Controls.Add(Me.GroupDay)
        Me.UpdFrame.Controls.Add(Me.CheckDay)
        Me.UpdFrame.Controls.Add(Me.CheckB2)
        Me.UpdFrame.Controls.Add(Me.GroupK2)
        Me.UpdFrame.Controls.Add(Me.GroupB2)
        Me.UpdFrame.Controls.Add(Me.CheckK2)
        Me.UpdFrame.Controls.Add(Me.ComboKMKD)
        Me.UpdFrame.Controls.Add(Me.CheckSSS)
        Me.UpdFrame.Controls.Add(Me.CheckS2)
        Me.UpdFrame.Controls.Add(Me.ComboSSS)
        Me.UpdFrame.Controls.Add(Me.ComboSC2)
        Me.UpdFrame.Controls.Add(Me.ComboSSC)
        Me.UpdFrame.Controls.Add(Me.ComboS2)
        Me.UpdFrame.Controls.Add(Me.SearchB)
        Me.UpdFrame.Controls.Add(Me.CancelB)
        Me.UpdFrame.Controls.Add(Me.UpdShape)
        Me.UpdFrame.Font = New System.Drawing.Font("ＭＳ ゴシック", 2.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdFrame.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UpdFrame.Location = New System.Drawing.Point(0, 186)
        Me.UpdFrame.Margin = New System.Windows.Forms.Padding(0)
        Me.UpdFrame.Name = "UpdFrame"
        Me.UpdFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpdFrame.Size = New System.Drawing.Size(344, 410)
        Me.UpdFrame.TabIndex = 108
        Me.UpdFrame.TabStop = False
        Me.UpdFrame.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DTPicker1)
        Me.GroupBox3.Controls.Add(Me.DTPicker2)
        Me.GroupBox3.Location = New System.Drawing.Point(103, 326)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(166, 60)
        Me.GroupBox3.TabIndex = 117
        Me.GroupBox3.TabStop = False
        '
        'DTPicker1
        '
        Me.DTPicker1.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker1.Checked = False
        Me.DTPicker1.CustomFormat = "yyyy 年 MM 月 dd 日"
        Me.DTPicker1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPicker1.Location = New System.Drawing.Point(8, 6)
        Me.DTPicker1.MinDate = New Date(1800, 1, 1, 0, 0, 0, 0)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.ShowCheckBox = True
        Me.DTPicker1.Size = New System.Drawing.Size(149, 20)
        Me.DTPicker1.TabIndex = 21
        '
        'DTPicker2
        '
        Me.DTPicker2.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker2.Checked = False
        Me.DTPicker2.CustomFormat = "yyyy 年 MM 月 dd 日"
        Me.DTPicker2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPicker2.Location = New System.Drawing.Point(8, 32)
        Me.DTPicker2.MinDate = New Date(1800, 1, 1, 0, 0, 0, 0)
        Me.DTPicker2.Name = "DTPicker2"
        Me.DTPicker2.ShowCheckBox = True
        Me.DTPicker2.Size = New System.Drawing.Size(149, 20)
        Me.DTPicker2.TabIndex = 23
        '
        'GroupDay
        '
        Me.GroupDay.Controls.Add(Me.RadioButton1)
        Me.GroupDay.Controls.Add(Me.RadioButton2)
        Me.GroupDay.Location = New System.Drawing.Point(103, 292)
        Me.GroupDay.Name = "GroupDay"
        Me.GroupDay.Size = New System.Drawing.Size(166, 28)
        Me.GroupDay.TabIndex = 116
        Me.GroupDay.TabStop = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton1.Location = New System.Drawing.Point(8, 6)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "発生日"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton2.Location = New System.Drawing.Point(90, 6)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "完了日"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'CheckDay
        '
        Me.CheckDay.AutoSize = True
        Me.CheckDay.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckDay.Location = New System.Drawing.Point(25, 297)
        Me.CheckDay.Name = "CheckDay"
        Me.CheckDay.Size = New System.Drawing.Size(68, 17)
        Me.CheckDay.TabIndex = 114
        Me.CheckDay.Text = "日　付"
        Me.CheckDay.UseVisualStyleBackColor = True
        '
        'CheckB2
        '
        Me.CheckB2.AutoSize = True
        Me.CheckB2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckB2.Location = New System.Drawing.Point(25, 82)
        Me.CheckB2.Name = "CheckB2"
        Me.CheckB2.Size = New System.Drawing.Size(68, 17)
        Me.CheckB2.TabIndex = 110
        Me.CheckB2.Text = "設　備"
        Me.CheckB2.UseVisualStyleBackColor = True
        '
        'GroupK2
        '
        Me.GroupK2.Controls.Add(Me.RadioK1)
        Me.GroupK2.Controls.Add(Me.RadioK2)
        Me.GroupK2.Controls.Add(Me.ComboKC2)
        Me.GroupK2.Controls.Add(Me.ComboK02)
        Me.GroupK2.Controls.Add(Me.ComboKC02)
        Me.GroupK2.Controls.Add(Me.ComboK2)
        Me.GroupK2.Location = New System.Drawing.Point(30, 185)
        Me.GroupK2.Name = "GroupK2"
        Me.GroupK2.Size = New System.Drawing.Size(286, 60)
        Me.GroupK2.TabIndex = 113
        Me.GroupK2.TabStop = False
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
        'ComboKC2
        '
        Me.ComboKC2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboKC2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboKC2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKC2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKC2.DropDownWidth = 49
        Me.ComboKC2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKC2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKC2.Location = New System.Drawing.Point(228, 35)
        Me.ComboKC2.Name = "ComboKC2"
        Me.ComboKC2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKC2.Size = New System.Drawing.Size(49, 20)
        Me.ComboKC2.TabIndex = 88
        Me.ComboKC2.Text = "          "
        '
        'ComboK02
        '
        Me.ComboK02.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboK02.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboK02.BackColor = System.Drawing.Color.White
        Me.ComboK02.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboK02.DropDownWidth = 149
        Me.ComboK02.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboK02.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboK02.Location = New System.Drawing.Point(73, 7)
        Me.ComboK02.Name = "ComboK02"
        Me.ComboK02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboK02.Size = New System.Drawing.Size(149, 20)
        Me.ComboK02.TabIndex = 12
        '
        'ComboKC02
        '
        Me.ComboKC02.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboKC02.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboKC02.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKC02.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKC02.DropDownWidth = 49
        Me.ComboKC02.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKC02.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKC02.Location = New System.Drawing.Point(228, 7)
        Me.ComboKC02.Name = "ComboKC02"
        Me.ComboKC02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKC02.Size = New System.Drawing.Size(49, 20)
        Me.ComboKC02.TabIndex = 13
        '
        'ComboK2
        '
        Me.ComboK2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboK2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboK2.BackColor = System.Drawing.Color.White
        Me.ComboK2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboK2.DropDownWidth = 149
        Me.ComboK2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboK2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboK2.Location = New System.Drawing.Point(73, 35)
        Me.ComboK2.Name = "ComboK2"
        Me.ComboK2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboK2.Size = New System.Drawing.Size(149, 20)
        Me.ComboK2.TabIndex = 15
        '
        'GroupB2
        '
        Me.GroupB2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupB2.Controls.Add(Me.RadioS1)
        Me.GroupB2.Controls.Add(Me.RadioS2)
        Me.GroupB2.Controls.Add(Me.ComboB02)
        Me.GroupB2.Controls.Add(Me.ComboBC02)
        Me.GroupB2.Controls.Add(Me.ComboB2)
        Me.GroupB2.Controls.Add(Me.ComboBC2)
        Me.GroupB2.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupB2.Location = New System.Drawing.Point(30, 102)
        Me.GroupB2.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupB2.Name = "GroupB2"
        Me.GroupB2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupB2.Size = New System.Drawing.Size(286, 60)
        Me.GroupB2.TabIndex = 112
        Me.GroupB2.TabStop = False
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
        'ComboB02
        '
        Me.ComboB02.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboB02.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboB02.BackColor = System.Drawing.Color.White
        Me.ComboB02.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboB02.DropDownWidth = 149
        Me.ComboB02.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboB02.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboB02.Location = New System.Drawing.Point(73, 7)
        Me.ComboB02.Name = "ComboB02"
        Me.ComboB02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboB02.Size = New System.Drawing.Size(149, 20)
        Me.ComboB02.TabIndex = 6
        '
        'ComboBC02
        '
        Me.ComboBC02.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBC02.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBC02.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBC02.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBC02.DropDownWidth = 49
        Me.ComboBC02.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBC02.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBC02.Location = New System.Drawing.Point(228, 7)
        Me.ComboBC02.Name = "ComboBC02"
        Me.ComboBC02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBC02.Size = New System.Drawing.Size(49, 20)
        Me.ComboBC02.TabIndex = 7
        '
        'ComboB2
        '
        Me.ComboB2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboB2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboB2.BackColor = System.Drawing.Color.White
        Me.ComboB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboB2.DropDownWidth = 149
        Me.ComboB2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboB2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboB2.Location = New System.Drawing.Point(73, 35)
        Me.ComboB2.Name = "ComboB2"
        Me.ComboB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboB2.Size = New System.Drawing.Size(149, 20)
        Me.ComboB2.TabIndex = 9
        '
        'ComboBC2
        '
        Me.ComboBC2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBC2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBC2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBC2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBC2.DropDownWidth = 49
        Me.ComboBC2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBC2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBC2.Location = New System.Drawing.Point(228, 35)
        Me.ComboBC2.Name = "ComboBC2"
        Me.ComboBC2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBC2.Size = New System.Drawing.Size(49, 20)
        Me.ComboBC2.TabIndex = 10
        '
        'CheckK2
        '
        Me.CheckK2.AutoSize = True
        Me.CheckK2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckK2.Location = New System.Drawing.Point(25, 165)
        Me.CheckK2.Name = "CheckK2"
        Me.CheckK2.Size = New System.Drawing.Size(68, 17)
        Me.CheckK2.TabIndex = 111
        Me.CheckK2.Text = "機　器"
        Me.CheckK2.UseVisualStyleBackColor = True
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
        'CheckSSS
        '
        Me.CheckSSS.AutoSize = True
        Me.CheckSSS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckSSS.Location = New System.Drawing.Point(25, 255)
        Me.CheckSSS.Name = "CheckSSS"
        Me.CheckSSS.Size = New System.Drawing.Size(68, 17)
        Me.CheckSSS.TabIndex = 17
        Me.CheckSSS.Text = "種　別"
        Me.CheckSSS.UseVisualStyleBackColor = True
        '
        'CheckS2
        '
        Me.CheckS2.AutoSize = True
        Me.CheckS2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckS2.Location = New System.Drawing.Point(25, 46)
        Me.CheckS2.Name = "CheckS2"
        Me.CheckS2.Size = New System.Drawing.Size(68, 17)
        Me.CheckS2.TabIndex = 2
        Me.CheckS2.Text = "施　設"
        Me.CheckS2.UseVisualStyleBackColor = True
        '
        'ComboSSS
        '
        Me.ComboSSS.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboSSS.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboSSS.BackColor = System.Drawing.Color.White
        Me.ComboSSS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSSS.DropDownWidth = 149
        Me.ComboSSS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSSS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSSS.Location = New System.Drawing.Point(103, 255)
        Me.ComboSSS.Name = "ComboSSS"
        Me.ComboSSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSSS.Size = New System.Drawing.Size(149, 20)
        Me.ComboSSS.TabIndex = 18
        '
        'ComboSC2
        '
        Me.ComboSC2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboSC2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboSC2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboSC2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSC2.DropDownWidth = 49
        Me.ComboSC2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSC2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSC2.Location = New System.Drawing.Point(258, 61)
        Me.ComboSC2.Name = "ComboSC2"
        Me.ComboSC2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSC2.Size = New System.Drawing.Size(49, 20)
        Me.ComboSC2.TabIndex = 4
        Me.ComboSC2.Text = "          "
        '
        'ComboSSC
        '
        Me.ComboSSC.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboSSC.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboSSC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboSSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSSC.DropDownWidth = 49
        Me.ComboSSC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSSC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSSC.Location = New System.Drawing.Point(258, 255)
        Me.ComboSSC.Name = "ComboSSC"
        Me.ComboSSC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSSC.Size = New System.Drawing.Size(49, 20)
        Me.ComboSSC.TabIndex = 19
        '
        'ComboS2
        '
        Me.ComboS2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboS2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboS2.BackColor = System.Drawing.Color.White
        Me.ComboS2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboS2.DropDownWidth = 149
        Me.ComboS2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboS2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboS2.Location = New System.Drawing.Point(103, 61)
        Me.ComboS2.Name = "ComboS2"
        Me.ComboS2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboS2.Size = New System.Drawing.Size(149, 20)
        Me.ComboS2.TabIndex = 3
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
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMenuItemUpd2, Me.ToolStripSeparator2, Me.TSMenuItemDel2})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(95, 54)
        '
        'TSMenuItemUpd2
        '
        Me.TSMenuItemUpd2.Name = "TSMenuItemUpd2"
        Me.TSMenuItemUpd2.Size = New System.Drawing.Size(94, 22)
        Me.TSMenuItemUpd2.Text = "変更"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(91, 6)
        '
        'TSMenuItemDel2
        '
        Me.TSMenuItemDel2.Name = "TSMenuItemDel2"
        Me.TSMenuItemDel2.Size = New System.Drawing.Size(94, 22)
        Me.TSMenuItemDel2.Text = "削除"
        '
        'Frm_Rireki
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1102, 721)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LabelRow)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblLinkFile)
        Me.Controls.Add(Me.Picture4)
        Me.Controls.Add(Me.Picture5)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.ComboK01)
        Me.Controls.Add(Me.ComboSC1)
        Me.Controls.Add(Me.ComboKC1)
        Me.Controls.Add(Me.ComboBC1)
        Me.Controls.Add(Me.ComboB01)
        Me.Controls.Add(Me.MenuStrip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 41)
        Me.MinimizeBox = False
        Me.Name = "Frm_Rireki"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "履歴"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.PanelList.ResumeLayout(False)
        Me.PanelTitle.ResumeLayout(False)
        Me.PanelTitle.PerformLayout()
        Me.PanelData.ResumeLayout(False)
        Me.PanelData.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.PicVideo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicFileda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AVPanel.ResumeLayout(False)
        Me.AVPanel.PerformLayout()
        CType(Me.TBar_Position, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.Picture4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.UpdFrame.ResumeLayout(False)
        Me.UpdFrame.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupDay.ResumeLayout(False)
        Me.GroupDay.PerformLayout()
        Me.GroupK2.ResumeLayout(False)
        Me.GroupK2.PerformLayout()
        Me.GroupB2.ResumeLayout(False)
        Me.GroupB2.PerformLayout()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
