Partial Class Frm_Setubi
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Setubi))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ImgList_View = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer_View = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMenuItemUpd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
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
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelLeft = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Lblstatus = New System.Windows.Forms.Label
        Me.CloseButton = New System.Windows.Forms.Button
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.PanelRight = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.ComboKiC = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboKCbig = New System.Windows.Forms.ComboBox
        Me.LastB2 = New System.Windows.Forms.Button
        Me.PrevB2 = New System.Windows.Forms.Button
        Me.NextB2 = New System.Windows.Forms.Button
        Me.ComboN2 = New System.Windows.Forms.ComboBox
        Me.FirstB2 = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblState = New System.Windows.Forms.Label
        Me.Text3 = New System.Windows.Forms.TextBox
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.lblGrid2 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.lblGrid1 = New System.Windows.Forms.Label
        Me.lblLinkFile = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.lblState2 = New System.Windows.Forms.Label
        Me.PicVideo = New System.Windows.Forms.PictureBox
        Me.PicFileda = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.AVPanel = New System.Windows.Forms.Panel
        Me.Btn_Play = New System.Windows.Forms.Button
        Me.Btn_Stop = New System.Windows.Forms.Button
        Me.TBar_Position = New System.Windows.Forms.TrackBar
        Me.SBLbl_Position = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Picture4 = New System.Windows.Forms.PictureBox
        Me.Picture5 = New System.Windows.Forms.PictureBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.TreeShowBtn = New System.Windows.Forms.Button
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.InfoButton = New System.Windows.Forms.Button
        Me.ComboSbC = New System.Windows.Forms.ComboBox
        Me.ComboSCBig = New System.Windows.Forms.ComboBox
        Me.LastB1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.NextB1 = New System.Windows.Forms.Button
        Me.PrevB1 = New System.Windows.Forms.Button
        Me.ComboN1 = New System.Windows.Forms.ComboBox
        Me.FirstB1 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.CancelB = New System.Windows.Forms.Button
        Me.UpdateB = New System.Windows.Forms.Button
        Me.ComboSC = New System.Windows.Forms.ComboBox
        Me.Label0 = New System.Windows.Forms.Label
        Me.ComboS = New System.Windows.Forms.ComboBox
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.mnuStrip.SuspendLayout()
        Me.PanelLeft.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRight.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.PicVideo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicFileda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AVPanel.SuspendLayout()
        CType(Me.TBar_Position, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'ImgList_View
        '
        Me.ImgList_View.ImageStream = CType(resources.GetObject("ImgList_View.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImgList_View.TransparentColor = System.Drawing.Color.Fuchsia
        Me.ImgList_View.Images.SetKeyName(0, "PLAY")
        Me.ImgList_View.Images.SetKeyName(1, "STOP")
        Me.ImgList_View.Images.SetKeyName(2, "PAUSE")
        '
        'Timer_View
        '
        Me.Timer_View.Enabled = True
        Me.Timer_View.Interval = 200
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
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1284, 24)
        Me.MenuStrip.TabIndex = 53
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
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "Select1.gif")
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
        'PanelLeft
        '
        Me.PanelLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PanelLeft.Controls.Add(Me.PictureBox2)
        Me.PanelLeft.Controls.Add(Me.Label3)
        Me.PanelLeft.Controls.Add(Me.Lblstatus)
        Me.PanelLeft.Controls.Add(Me.CloseButton)
        Me.PanelLeft.Controls.Add(Me.TreeView1)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Location = New System.Drawing.Point(0, 0)
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(290, 681)
        Me.PanelLeft.TabIndex = 54
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(4, 2)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 63
        Me.PictureBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(272, 3)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(14, 14)
        Me.Label3.TabIndex = 62
        Me.Label3.Text = "×"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lblstatus
        '
        Me.Lblstatus.AutoSize = True
        Me.Lblstatus.BackColor = System.Drawing.Color.Yellow
        Me.Lblstatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lblstatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lblstatus.Location = New System.Drawing.Point(40, 308)
        Me.Lblstatus.Name = "Lblstatus"
        Me.Lblstatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lblstatus.Size = New System.Drawing.Size(222, 13)
        Me.Lblstatus.TabIndex = 61
        Me.Lblstatus.Text = "There is no data that can be selected."
        Me.Lblstatus.Visible = False
        '
        'CloseButton
        '
        Me.CloseButton.BackColor = System.Drawing.SystemColors.Control
        Me.CloseButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CloseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CloseButton.Location = New System.Drawing.Point(109, 252)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CloseButton.Size = New System.Drawing.Size(86, 20)
        Me.CloseButton.TabIndex = 60
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = False
        Me.CloseButton.Visible = False
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Location = New System.Drawing.Point(5, 24)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 8
        Me.TreeView1.Size = New System.Drawing.Size(281, 650)
        Me.TreeView1.TabIndex = 58
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Cyan
        Me.Splitter1.Location = New System.Drawing.Point(290, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 681)
        Me.Splitter1.TabIndex = 55
        Me.Splitter1.TabStop = False
        '
        'PanelRight
        '
        Me.PanelRight.AutoSize = True
        Me.PanelRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelRight.Controls.Add(Me.Panel4)
        Me.PanelRight.Controls.Add(Me.Panel3)
        Me.PanelRight.Controls.Add(Me.Panel2)
        Me.PanelRight.Controls.Add(Me.Panel1)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRight.Location = New System.Drawing.Point(293, 0)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Size = New System.Drawing.Size(991, 681)
        Me.PanelRight.TabIndex = 56
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel4.Controls.Add(Me.ComboKiC)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.ComboKCbig)
        Me.Panel4.Controls.Add(Me.LastB2)
        Me.Panel4.Controls.Add(Me.PrevB2)
        Me.Panel4.Controls.Add(Me.NextB2)
        Me.Panel4.Controls.Add(Me.ComboN2)
        Me.Panel4.Controls.Add(Me.FirstB2)
        Me.Panel4.Location = New System.Drawing.Point(3, 637)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(862, 40)
        Me.Panel4.TabIndex = 54
        '
        'ComboKiC
        '
        Me.ComboKiC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKiC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKiC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKiC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKiC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKiC.Location = New System.Drawing.Point(704, 11)
        Me.ComboKiC.Name = "ComboKiC"
        Me.ComboKiC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKiC.Size = New System.Drawing.Size(40, 20)
        Me.ComboKiC.TabIndex = 41
        Me.ComboKiC.TabStop = False
        Me.ComboKiC.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Blue
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(9, 7)
        Me.Label2.Margin = New System.Windows.Forms.Padding(8)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 0)
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(120, 24)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "機　　器"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ComboKCbig
        '
        Me.ComboKCbig.BackColor = System.Drawing.SystemColors.Window
        Me.ComboKCbig.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboKCbig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboKCbig.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboKCbig.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboKCbig.Location = New System.Drawing.Point(657, 11)
        Me.ComboKCbig.Name = "ComboKCbig"
        Me.ComboKCbig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboKCbig.Size = New System.Drawing.Size(41, 20)
        Me.ComboKCbig.TabIndex = 21
        Me.ComboKCbig.TabStop = False
        Me.ComboKCbig.Visible = False
        '
        'LastB2
        '
        Me.LastB2.BackColor = System.Drawing.SystemColors.Control
        Me.LastB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LastB2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LastB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LastB2.Image = CType(resources.GetObject("LastB2.Image"), System.Drawing.Image)
        Me.LastB2.Location = New System.Drawing.Point(399, 10)
        Me.LastB2.Name = "LastB2"
        Me.LastB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LastB2.Size = New System.Drawing.Size(18, 20)
        Me.LastB2.TabIndex = 33
        Me.LastB2.TabStop = False
        Me.LastB2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.LastB2.UseVisualStyleBackColor = False
        '
        'PrevB2
        '
        Me.PrevB2.BackColor = System.Drawing.SystemColors.Control
        Me.PrevB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrevB2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PrevB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrevB2.Image = CType(resources.GetObject("PrevB2.Image"), System.Drawing.Image)
        Me.PrevB2.Location = New System.Drawing.Point(163, 10)
        Me.PrevB2.Name = "PrevB2"
        Me.PrevB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrevB2.Size = New System.Drawing.Size(18, 20)
        Me.PrevB2.TabIndex = 31
        Me.PrevB2.TabStop = False
        Me.PrevB2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PrevB2.UseVisualStyleBackColor = False
        '
        'NextB2
        '
        Me.NextB2.BackColor = System.Drawing.SystemColors.Control
        Me.NextB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextB2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NextB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextB2.Image = CType(resources.GetObject("NextB2.Image"), System.Drawing.Image)
        Me.NextB2.Location = New System.Drawing.Point(381, 10)
        Me.NextB2.Name = "NextB2"
        Me.NextB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextB2.Size = New System.Drawing.Size(18, 20)
        Me.NextB2.TabIndex = 32
        Me.NextB2.TabStop = False
        Me.NextB2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.NextB2.UseVisualStyleBackColor = False
        '
        'ComboN2
        '
        Me.ComboN2.BackColor = System.Drawing.Color.White
        Me.ComboN2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboN2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboN2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboN2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboN2.Location = New System.Drawing.Point(181, 10)
        Me.ComboN2.Name = "ComboN2"
        Me.ComboN2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboN2.Size = New System.Drawing.Size(200, 20)
        Me.ComboN2.TabIndex = 2
        '
        'FirstB2
        '
        Me.FirstB2.BackColor = System.Drawing.SystemColors.Control
        Me.FirstB2.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstB2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FirstB2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstB2.Image = CType(resources.GetObject("FirstB2.Image"), System.Drawing.Image)
        Me.FirstB2.Location = New System.Drawing.Point(145, 10)
        Me.FirstB2.Name = "FirstB2"
        Me.FirstB2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstB2.Size = New System.Drawing.Size(18, 20)
        Me.FirstB2.TabIndex = 30
        Me.FirstB2.TabStop = False
        Me.FirstB2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FirstB2.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel3.Controls.Add(Me.lblState)
        Me.Panel3.Controls.Add(Me.Text3)
        Me.Panel3.Controls.Add(Me.Panel8)
        Me.Panel3.Controls.Add(Me.Panel7)
        Me.Panel3.Controls.Add(Me.lblLinkFile)
        Me.Panel3.Controls.Add(Me.Panel9)
        Me.Panel3.Controls.Add(Me.Picture4)
        Me.Panel3.Controls.Add(Me.Picture5)
        Me.Panel3.Controls.Add(Me.Text1)
        Me.Panel3.Controls.Add(Me.DTPicker1)
        Me.Panel3.Controls.Add(Me.MSHFlexGrid2)
        Me.Panel3.Controls.Add(Me.Text2)
        Me.Panel3.Controls.Add(Me.TreeShowBtn)
        Me.Panel3.Controls.Add(Me.MSHFlexGrid1)
        Me.Panel3.Location = New System.Drawing.Point(3, 89)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1087, 545)
        Me.Panel3.TabIndex = 53
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblState.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblState.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblState.Location = New System.Drawing.Point(891, 120)
        Me.lblState.Name = "lblState"
        Me.lblState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblState.Size = New System.Drawing.Size(113, 13)
        Me.lblState.TabIndex = 24
        Me.lblState.Text = "Now Loading ･･･"
        Me.lblState.Visible = False
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Window
        Me.Text3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(954, 397)
        Me.Text3.MaxLength = 0
        Me.Text3.Name = "Text3"
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(14, 11)
        Me.Text3.TabIndex = 62
        Me.Text3.TabStop = False
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.lblGrid2)
        Me.Panel8.Location = New System.Drawing.Point(535, 503)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(300, 24)
        Me.Panel8.TabIndex = 61
        '
        'lblGrid2
        '
        Me.lblGrid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrid2.AutoSize = True
        Me.lblGrid2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid2.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid2.Location = New System.Drawing.Point(118, 6)
        Me.lblGrid2.Name = "lblGrid2"
        Me.lblGrid2.Size = New System.Drawing.Size(60, 12)
        Me.lblGrid2.TabIndex = 2
        Me.lblGrid2.Text = "( 0 件 )"
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel7.Controls.Add(Me.lblGrid1)
        Me.Panel7.Location = New System.Drawing.Point(9, 495)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(494, 24)
        Me.Panel7.TabIndex = 60
        '
        'lblGrid1
        '
        Me.lblGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrid1.AutoSize = True
        Me.lblGrid1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid1.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid1.Location = New System.Drawing.Point(217, 6)
        Me.lblGrid1.Name = "lblGrid1"
        Me.lblGrid1.Size = New System.Drawing.Size(60, 12)
        Me.lblGrid1.TabIndex = 2
        Me.lblGrid1.Text = "( 0 件 )"
        '
        'lblLinkFile
        '
        Me.lblLinkFile.BackColor = System.Drawing.Color.White
        Me.lblLinkFile.Location = New System.Drawing.Point(869, 295)
        Me.lblLinkFile.Name = "lblLinkFile"
        Me.lblLinkFile.Size = New System.Drawing.Size(180, 20)
        Me.lblLinkFile.TabIndex = 59
        Me.lblLinkFile.Text = "LinkFile"
        Me.lblLinkFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Black
        Me.Panel9.Controls.Add(Me.lblState2)
        Me.Panel9.Controls.Add(Me.PicVideo)
        Me.Panel9.Controls.Add(Me.PicFileda)
        Me.Panel9.Controls.Add(Me.PictureBox1)
        Me.Panel9.Controls.Add(Me.AVPanel)
        Me.Panel9.Controls.Add(Me.LinkLabel1)
        Me.Panel9.Location = New System.Drawing.Point(534, 8)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(320, 324)
        Me.Panel9.TabIndex = 58
        '
        'lblState2
        '
        Me.lblState2.AutoSize = True
        Me.lblState2.BackColor = System.Drawing.Color.Black
        Me.lblState2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblState2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblState2.Location = New System.Drawing.Point(89, 134)
        Me.lblState2.Name = "lblState2"
        Me.lblState2.Size = New System.Drawing.Size(156, 13)
        Me.lblState2.TabIndex = 63
        Me.lblState2.Text = "ファイルが存在しません。"
        Me.lblState2.Visible = False
        '
        'PicVideo
        '
        Me.PicVideo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicVideo.Image = My.Resources.Resources.Videoda
        Me.PicVideo.Location = New System.Drawing.Point(127, 95)
        Me.PicVideo.Name = "PicVideo"
        Me.PicVideo.Size = New System.Drawing.Size(70, 94)
        Me.PicVideo.TabIndex = 63
        Me.PicVideo.TabStop = False
        Me.PicVideo.Visible = False
        '
        'PicFileda
        '
        Me.PicFileda.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PicFileda.Image = My.Resources.Resources.Fileda
        Me.PicFileda.Location = New System.Drawing.Point(127, 95)
        Me.PicFileda.Name = "PicFileda"
        Me.PicFileda.Size = New System.Drawing.Size(70, 94)
        Me.PicFileda.TabIndex = 62
        Me.PicFileda.TabStop = False
        Me.PicFileda.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(2, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(316, 269)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'AVPanel
        '
        Me.AVPanel.BackColor = System.Drawing.Color.Black
        Me.AVPanel.Controls.Add(Me.Btn_Play)
        Me.AVPanel.Controls.Add(Me.Btn_Stop)
        Me.AVPanel.Controls.Add(Me.TBar_Position)
        Me.AVPanel.Controls.Add(Me.SBLbl_Position)
        Me.AVPanel.Location = New System.Drawing.Point(2, 274)
        Me.AVPanel.Name = "AVPanel"
        Me.AVPanel.Size = New System.Drawing.Size(315, 24)
        Me.AVPanel.TabIndex = 60
        Me.AVPanel.Visible = False
        '
        'Btn_Play
        '
        Me.Btn_Play.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Btn_Play.ImageKey = "PLAY"
        Me.Btn_Play.Location = New System.Drawing.Point(0, 0)
        Me.Btn_Play.Name = "Btn_Play"
        Me.Btn_Play.Size = New System.Drawing.Size(24, 24)
        Me.Btn_Play.TabIndex = 54
        Me.Btn_Play.UseVisualStyleBackColor = True
        '
        'Btn_Stop
        '
        Me.Btn_Stop.ImageKey = "STOP"
        Me.Btn_Stop.Location = New System.Drawing.Point(25, 0)
        Me.Btn_Stop.Name = "Btn_Stop"
        Me.Btn_Stop.Size = New System.Drawing.Size(24, 24)
        Me.Btn_Stop.TabIndex = 55
        Me.Btn_Stop.UseVisualStyleBackColor = True
        '
        'TBar_Position
        '
        Me.TBar_Position.Location = New System.Drawing.Point(46, 1)
        Me.TBar_Position.Margin = New System.Windows.Forms.Padding(1)
        Me.TBar_Position.Maximum = 0
        Me.TBar_Position.Name = "TBar_Position"
        Me.TBar_Position.Size = New System.Drawing.Size(200, 45)
        Me.TBar_Position.TabIndex = 56
        Me.TBar_Position.TabStop = False
        Me.TBar_Position.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'SBLbl_Position
        '
        Me.SBLbl_Position.BackColor = System.Drawing.Color.White
        Me.SBLbl_Position.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SBLbl_Position.Location = New System.Drawing.Point(246, 5)
        Me.SBLbl_Position.Name = "SBLbl_Position"
        Me.SBLbl_Position.Size = New System.Drawing.Size(66, 16)
        Me.SBLbl_Position.TabIndex = 58
        Me.SBLbl_Position.Text = " 00:00:00 "
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.White
        Me.LinkLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LinkLabel1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LinkLabel1.Location = New System.Drawing.Point(2, 301)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(315, 20)
        Me.LinkLabel1.TabIndex = 59
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Picture4
        '
        Me.Picture4.BackColor = System.Drawing.Color.White
        Me.Picture4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture4.Image = My.Resources.Resources.File13
        Me.Picture4.Location = New System.Drawing.Point(887, 346)
        Me.Picture4.Name = "Picture4"
        Me.Picture4.Size = New System.Drawing.Size(18, 15)
        Me.Picture4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Picture4.TabIndex = 57
        Me.Picture4.TabStop = False
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.Color.White
        Me.Picture5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture5.Image = My.Resources.Resources.File32
        Me.Picture5.Location = New System.Drawing.Point(887, 325)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.Size = New System.Drawing.Size(18, 15)
        Me.Picture5.TabIndex = 56
        Me.Picture5.TabStop = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.Color.White
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(872, 19)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(198, 15)
        Me.Text1.TabIndex = 3
        Me.Text1.Text = "Text1"
        Me.Text1.Visible = False
        Me.Text1.WordWrap = False
        '
        'DTPicker1
        '
        Me.DTPicker1.CalendarFont = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker1.Checked = False
        Me.DTPicker1.CustomFormat = "yyyy 年 MM 月 dd 日"
        Me.DTPicker1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10.6!)
        Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPicker1.Location = New System.Drawing.Point(872, 64)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.ShowCheckBox = True
        Me.DTPicker1.Size = New System.Drawing.Size(199, 22)
        Me.DTPicker1.TabIndex = 55
        Me.DTPicker1.Visible = False
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(535, 341)
        Me.MSHFlexGrid2.Margin = New System.Windows.Forms.Padding(8)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(318, 176)
        Me.MSHFlexGrid2.TabIndex = 46
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(891, 397)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(14, 11)
        Me.Text2.TabIndex = 25
        Me.Text2.TabStop = False
        '
        'TreeShowBtn
        '
        Me.TreeShowBtn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TreeShowBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeShowBtn.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TreeShowBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TreeShowBtn.Image = CType(resources.GetObject("TreeShowBtn.Image"), System.Drawing.Image)
        Me.TreeShowBtn.Location = New System.Drawing.Point(904, 447)
        Me.TreeShowBtn.Name = "TreeShowBtn"
        Me.TreeShowBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TreeShowBtn.Size = New System.Drawing.Size(25, 25)
        Me.TreeShowBtn.TabIndex = 7
        Me.TreeShowBtn.TabStop = False
        Me.TreeShowBtn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TreeShowBtn.UseVisualStyleBackColor = False
        Me.TreeShowBtn.Visible = False
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.CausesValidation = False
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(9, 8)
        Me.MSHFlexGrid1.Margin = New System.Windows.Forms.Padding(8)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(512, 509)
        Me.MSHFlexGrid1.TabIndex = 45
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.InfoButton)
        Me.Panel2.Controls.Add(Me.ComboSbC)
        Me.Panel2.Controls.Add(Me.ComboSCBig)
        Me.Panel2.Controls.Add(Me.LastB1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.NextB1)
        Me.Panel2.Controls.Add(Me.PrevB1)
        Me.Panel2.Controls.Add(Me.ComboN1)
        Me.Panel2.Controls.Add(Me.FirstB1)
        Me.Panel2.Location = New System.Drawing.Point(3, 46)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(862, 40)
        Me.Panel2.TabIndex = 52
        '
        'InfoButton
        '
        Me.InfoButton.BackColor = System.Drawing.SystemColors.Control
        Me.InfoButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.InfoButton.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InfoButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InfoButton.Location = New System.Drawing.Point(773, 8)
        Me.InfoButton.Name = "InfoButton"
        Me.InfoButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InfoButton.Size = New System.Drawing.Size(80, 24)
        Me.InfoButton.TabIndex = 4
        Me.InfoButton.Text = "機器詳細(J)"
        Me.InfoButton.UseVisualStyleBackColor = False
        '
        'ComboSbC
        '
        Me.ComboSbC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboSbC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSbC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSbC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSbC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSbC.Location = New System.Drawing.Point(704, 11)
        Me.ComboSbC.Name = "ComboSbC"
        Me.ComboSbC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSbC.Size = New System.Drawing.Size(40, 20)
        Me.ComboSbC.TabIndex = 9
        Me.ComboSbC.TabStop = False
        Me.ComboSbC.Visible = False
        '
        'ComboSCBig
        '
        Me.ComboSCBig.BackColor = System.Drawing.SystemColors.Window
        Me.ComboSCBig.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSCBig.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSCBig.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSCBig.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSCBig.Location = New System.Drawing.Point(657, 10)
        Me.ComboSCBig.Name = "ComboSCBig"
        Me.ComboSCBig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSCBig.Size = New System.Drawing.Size(41, 20)
        Me.ComboSCBig.TabIndex = 10
        Me.ComboSCBig.TabStop = False
        Me.ComboSCBig.Visible = False
        '
        'LastB1
        '
        Me.LastB1.BackColor = System.Drawing.SystemColors.Control
        Me.LastB1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LastB1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LastB1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LastB1.Image = CType(resources.GetObject("LastB1.Image"), System.Drawing.Image)
        Me.LastB1.Location = New System.Drawing.Point(399, 10)
        Me.LastB1.Name = "LastB1"
        Me.LastB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LastB1.Size = New System.Drawing.Size(18, 20)
        Me.LastB1.TabIndex = 29
        Me.LastB1.TabStop = False
        Me.LastB1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.LastB1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Blue
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(9, 8)
        Me.Label1.Margin = New System.Windows.Forms.Padding(8)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 0)
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(120, 24)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "設　　備"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NextB1
        '
        Me.NextB1.BackColor = System.Drawing.SystemColors.Control
        Me.NextB1.Cursor = System.Windows.Forms.Cursors.Default
        Me.NextB1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NextB1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NextB1.Image = CType(resources.GetObject("NextB1.Image"), System.Drawing.Image)
        Me.NextB1.Location = New System.Drawing.Point(381, 10)
        Me.NextB1.Name = "NextB1"
        Me.NextB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NextB1.Size = New System.Drawing.Size(18, 20)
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
        Me.PrevB1.Location = New System.Drawing.Point(163, 10)
        Me.PrevB1.Name = "PrevB1"
        Me.PrevB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrevB1.Size = New System.Drawing.Size(18, 20)
        Me.PrevB1.TabIndex = 27
        Me.PrevB1.TabStop = False
        Me.PrevB1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PrevB1.UseVisualStyleBackColor = False
        '
        'ComboN1
        '
        Me.ComboN1.BackColor = System.Drawing.Color.White
        Me.ComboN1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboN1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboN1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboN1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboN1.Location = New System.Drawing.Point(181, 10)
        Me.ComboN1.Name = "ComboN1"
        Me.ComboN1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboN1.Size = New System.Drawing.Size(200, 20)
        Me.ComboN1.TabIndex = 1
        '
        'FirstB1
        '
        Me.FirstB1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstB1.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstB1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FirstB1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstB1.Image = CType(resources.GetObject("FirstB1.Image"), System.Drawing.Image)
        Me.FirstB1.Location = New System.Drawing.Point(145, 10)
        Me.FirstB1.Name = "FirstB1"
        Me.FirstB1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FirstB1.Size = New System.Drawing.Size(18, 20)
        Me.FirstB1.TabIndex = 26
        Me.FirstB1.TabStop = False
        Me.FirstB1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.FirstB1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.ComboSC)
        Me.Panel1.Controls.Add(Me.Label0)
        Me.Panel1.Controls.Add(Me.ComboS)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(862, 40)
        Me.Panel1.TabIndex = 51
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Black
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.CancelB)
        Me.Panel5.Controls.Add(Me.UpdateB)
        Me.Panel5.Location = New System.Drawing.Point(709, 5)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(5)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(148, 30)
        Me.Panel5.TabIndex = 38
        '
        'CancelB
        '
        Me.CancelB.BackColor = System.Drawing.SystemColors.Control
        Me.CancelB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelB.Enabled = False
        Me.CancelB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CancelB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelB.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CancelB.Location = New System.Drawing.Point(77, 2)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelB.Size = New System.Drawing.Size(66, 24)
        Me.CancelB.TabIndex = 6
        Me.CancelB.Text = "ｷｬﾝｾﾙ(Q)"
        Me.CancelB.UseVisualStyleBackColor = False
        '
        'UpdateB
        '
        Me.UpdateB.BackColor = System.Drawing.SystemColors.Control
        Me.UpdateB.Cursor = System.Windows.Forms.Cursors.Default
        Me.UpdateB.Enabled = False
        Me.UpdateB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdateB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UpdateB.Location = New System.Drawing.Point(3, 2)
        Me.UpdateB.Name = "UpdateB"
        Me.UpdateB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpdateB.Size = New System.Drawing.Size(66, 24)
        Me.UpdateB.TabIndex = 5
        Me.UpdateB.Text = "変更(W)"
        Me.UpdateB.UseVisualStyleBackColor = False
        '
        'ComboSC
        '
        Me.ComboSC.BackColor = System.Drawing.SystemColors.Window
        Me.ComboSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboSC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSC.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboSC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboSC.Location = New System.Drawing.Point(657, 12)
        Me.ComboSC.Name = "ComboSC"
        Me.ComboSC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboSC.Size = New System.Drawing.Size(40, 20)
        Me.ComboSC.TabIndex = 19
        Me.ComboSC.TabStop = False
        Me.ComboSC.Visible = False
        '
        'Label0
        '
        Me.Label0.BackColor = System.Drawing.Color.Blue
        Me.Label0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0.ForeColor = System.Drawing.Color.White
        Me.Label0.Location = New System.Drawing.Point(9, 8)
        Me.Label0.Margin = New System.Windows.Forms.Padding(8)
        Me.Label0.Name = "Label0"
        Me.Label0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 0)
        Me.Label0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label0.Size = New System.Drawing.Size(120, 24)
        Me.Label0.TabIndex = 37
        Me.Label0.Text = "施　　設"
        Me.Label0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ComboS
        '
        Me.ComboS.BackColor = System.Drawing.Color.White
        Me.ComboS.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboS.Location = New System.Drawing.Point(181, 10)
        Me.ComboS.Margin = New System.Windows.Forms.Padding(8)
        Me.ComboS.Name = "ComboS"
        Me.ComboS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboS.Size = New System.Drawing.Size(200, 20)
        Me.ComboS.TabIndex = 0
        '
        'Frm_Setubi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1284, 681)
        Me.Controls.Add(Me.PanelRight)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.PanelLeft)
        Me.Controls.Add(Me.MenuStrip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(2, 2)
        Me.MinimizeBox = False
        Me.Name = "Frm_Setubi"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "設備台帳"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.mnuStrip.ResumeLayout(False)
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelLeft.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRight.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.PicVideo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicFileda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AVPanel.ResumeLayout(False)
        Me.AVPanel.PerformLayout()
        CType(Me.TBar_Position, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
