Partial Class Frm_Masta1
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Masta1))
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.UpdFrame = New System.Windows.Forms.GroupBox
        Me.UpButton = New System.Windows.Forms.Button
        Me.CancelB = New System.Windows.Forms.Button
        Me.Combo20 = New System.Windows.Forms.ComboBox
        Me.Combo10 = New System.Windows.Forms.ComboBox
        Me.Txt_kana = New System.Windows.Forms.TextBox
        Me.Txt_name = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.UpdShape = New System.Windows.Forms.Label
        Me.Frame20 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblGrid1 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Label20 = New System.Windows.Forms.Label
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me.SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.AddButton0 = New System.Windows.Forms.Button
        Me.Frame30 = New System.Windows.Forms.GroupBox
        Me.CancellButton0 = New System.Windows.Forms.Button
        Me.SaveButton0 = New System.Windows.Forms.Button
        Me.SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.AddButton1 = New System.Windows.Forms.Button
        Me.Frame21 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblGrid2 = New System.Windows.Forms.Label
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Frame31 = New System.Windows.Forms.GroupBox
        Me.CancellButton1 = New System.Windows.Forms.Button
        Me.SaveButton1 = New System.Windows.Forms.Button
        Me.Label0 = New System.Windows.Forms.Label
        Me.Shape0 = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMenuItemUpd = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMenuItemDel = New System.Windows.Forms.ToolStripMenuItem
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
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.Picture2 = New System.Windows.Forms.PictureBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.TabBack = New System.Windows.Forms.Label
        Me.PanelWaku = New System.Windows.Forms.Panel
        Me.UpdFrame.SuspendLayout()
        Me.Frame20.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me.SSTab1_TabPage0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame30.SuspendLayout()
        Me.SSTab1_TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Frame21.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame31.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelWaku.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(762, 643)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(14, 11)
        Me.Text1.TabIndex = 0
        '
        'UpdFrame
        '
        Me.UpdFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UpdFrame.Controls.Add(Me.UpButton)
        Me.UpdFrame.Controls.Add(Me.CancelB)
        Me.UpdFrame.Controls.Add(Me.Combo20)
        Me.UpdFrame.Controls.Add(Me.Combo10)
        Me.UpdFrame.Controls.Add(Me.Txt_kana)
        Me.UpdFrame.Controls.Add(Me.Txt_name)
        Me.UpdFrame.Controls.Add(Me.lblCode)
        Me.UpdFrame.Controls.Add(Me.Label1)
        Me.UpdFrame.Controls.Add(Me.Label5)
        Me.UpdFrame.Controls.Add(Me.Label2)
        Me.UpdFrame.Controls.Add(Me.Label3)
        Me.UpdFrame.Controls.Add(Me.Label4)
        Me.UpdFrame.Controls.Add(Me.UpdShape)
        Me.UpdFrame.Font = New System.Drawing.Font("ＭＳ ゴシック", 2.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdFrame.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UpdFrame.Location = New System.Drawing.Point(18, 634)
        Me.UpdFrame.Name = "UpdFrame"
        Me.UpdFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpdFrame.Size = New System.Drawing.Size(647, 100)
        Me.UpdFrame.TabIndex = 2
        Me.UpdFrame.TabStop = False
        Me.UpdFrame.Visible = False
        '
        'UpButton
        '
        Me.UpButton.BackColor = System.Drawing.SystemColors.Control
        Me.UpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.UpButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UpButton.Location = New System.Drawing.Point(576, 65)
        Me.UpButton.Name = "UpButton"
        Me.UpButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpButton.Size = New System.Drawing.Size(57, 20)
        Me.UpButton.TabIndex = 7
        Me.UpButton.Text = "変更"
        Me.UpButton.UseVisualStyleBackColor = False
        '
        'CancelB
        '
        Me.CancelB.BackColor = System.Drawing.SystemColors.Control
        Me.CancelB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelB.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CancelB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelB.Location = New System.Drawing.Point(507, 65)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelB.Size = New System.Drawing.Size(57, 20)
        Me.CancelB.TabIndex = 6
        Me.CancelB.Text = "ｷｬﾝｾﾙ"
        Me.CancelB.UseVisualStyleBackColor = False
        '
        'Combo20
        '
        Me.Combo20.BackColor = System.Drawing.SystemColors.Window
        Me.Combo20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Combo20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo20.Location = New System.Drawing.Point(328, 64)
        Me.Combo20.Name = "Combo20"
        Me.Combo20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo20.Size = New System.Drawing.Size(147, 20)
        Me.Combo20.TabIndex = 36
        '
        'Combo10
        '
        Me.Combo10.BackColor = System.Drawing.SystemColors.Window
        Me.Combo10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Combo10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo10.Location = New System.Drawing.Point(176, 64)
        Me.Combo10.Name = "Combo10"
        Me.Combo10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo10.Size = New System.Drawing.Size(147, 20)
        Me.Combo10.TabIndex = 8
        '
        'Txt_kana
        '
        Me.Txt_kana.AcceptsReturn = True
        Me.Txt_kana.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_kana.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_kana.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_kana.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_kana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.Txt_kana.Location = New System.Drawing.Point(384, 40)
        Me.Txt_kana.MaxLength = 0
        Me.Txt_kana.Name = "Txt_kana"
        Me.Txt_kana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_kana.Size = New System.Drawing.Size(249, 19)
        Me.Txt_kana.TabIndex = 4
        '
        'Txt_name
        '
        Me.Txt_name.AcceptsReturn = True
        Me.Txt_name.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_name.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Txt_name.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Txt_name.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Txt_name.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.Txt_name.Location = New System.Drawing.Point(88, 40)
        Me.Txt_name.MaxLength = 0
        Me.Txt_name.Name = "Txt_name"
        Me.Txt_name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Txt_name.Size = New System.Drawing.Size(289, 19)
        Me.Txt_name.TabIndex = 3
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.BackColor = System.Drawing.SystemColors.Window
        Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCode.Location = New System.Drawing.Point(38, 43)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCode.Size = New System.Drawing.Size(23, 12)
        Me.lblCode.TabIndex = 14
        Me.lblCode.Text = "000"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(16, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(65, 17)
        Me.Label1.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(101, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "大　分　類"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(30, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "コード"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(160, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "小 分 類 名 称"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(464, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "フリガナ"
        '
        'UpdShape
        '
        Me.UpdShape.BackColor = System.Drawing.Color.Transparent
        Me.UpdShape.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UpdShape.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdShape.Location = New System.Drawing.Point(8, 8)
        Me.UpdShape.Name = "UpdShape"
        Me.UpdShape.Size = New System.Drawing.Size(631, 84)
        Me.UpdShape.TabIndex = 37
        '
        'Frame20
        '
        Me.Frame20.BackColor = System.Drawing.Color.White
        Me.Frame20.Controls.Add(Me.Panel1)
        Me.Frame20.Controls.Add(Me.Label10)
        Me.Frame20.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame20.Controls.Add(Me.Label20)
        Me.Frame20.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame20.Location = New System.Drawing.Point(6, 6)
        Me.Frame20.Name = "Frame20"
        Me.Frame20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame20.Size = New System.Drawing.Size(790, 458)
        Me.Frame20.TabIndex = 18
        Me.Frame20.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblGrid1)
        Me.Panel1.Location = New System.Drawing.Point(16, 428)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(748, 20)
        Me.Panel1.TabIndex = 49
        '
        'lblGrid1
        '
        Me.lblGrid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblGrid1.AutoSize = True
        Me.lblGrid1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid1.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid1.Location = New System.Drawing.Point(344, 4)
        Me.lblGrid1.Name = "lblGrid1"
        Me.lblGrid1.Size = New System.Drawing.Size(60, 12)
        Me.lblGrid1.TabIndex = 2
        Me.lblGrid1.Text = "( 0 件 )"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Blue
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(16, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(120, 22)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "設備小分類名"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(16, 40)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(766, 407)
        Me.MSHFlexGrid1.TabIndex = 45
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(146, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(17, 13)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "　"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage1)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(18, 45)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(812, 550)
        Me.SSTab1.TabIndex = 0
        Me.SSTab1.TabStop = False
        '
        'SSTab1_TabPage0
        '
        Me.SSTab1_TabPage0.BackColor = System.Drawing.Color.White
        Me.SSTab1_TabPage0.Controls.Add(Me.GroupBox1)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame30)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame20)
        Me.SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage0.Name = "SSTab1_TabPage0"
        Me.SSTab1_TabPage0.Size = New System.Drawing.Size(804, 524)
        Me.SSTab1_TabPage0.TabIndex = 0
        Me.SSTab1_TabPage0.Text = "設備小分類(S）"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.AddButton0)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(550, 470)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(84, 45)
        Me.GroupBox1.TabIndex = 43
        Me.GroupBox1.TabStop = False
        '
        'AddButton0
        '
        Me.AddButton0.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton0.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddButton0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddButton0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddButton0.Location = New System.Drawing.Point(10, 10)
        Me.AddButton0.Name = "AddButton0"
        Me.AddButton0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddButton0.Size = New System.Drawing.Size(64, 25)
        Me.AddButton0.TabIndex = 1
        Me.AddButton0.Text = "追加(A)"
        Me.AddButton0.UseVisualStyleBackColor = False
        '
        'Frame30
        '
        Me.Frame30.BackColor = System.Drawing.Color.White
        Me.Frame30.Controls.Add(Me.CancellButton0)
        Me.Frame30.Controls.Add(Me.SaveButton0)
        Me.Frame30.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame30.Location = New System.Drawing.Point(641, 470)
        Me.Frame30.Name = "Frame30"
        Me.Frame30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame30.Size = New System.Drawing.Size(155, 45)
        Me.Frame30.TabIndex = 42
        Me.Frame30.TabStop = False
        '
        'CancellButton0
        '
        Me.CancellButton0.BackColor = System.Drawing.SystemColors.Control
        Me.CancellButton0.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancellButton0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CancellButton0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancellButton0.Location = New System.Drawing.Point(82, 10)
        Me.CancellButton0.Name = "CancellButton0"
        Me.CancellButton0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancellButton0.Size = New System.Drawing.Size(64, 25)
        Me.CancellButton0.TabIndex = 3
        Me.CancellButton0.Text = "ｷｬﾝｾﾙ(Q)"
        Me.CancellButton0.UseVisualStyleBackColor = False
        '
        'SaveButton0
        '
        Me.SaveButton0.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton0.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SaveButton0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton0.Location = New System.Drawing.Point(10, 10)
        Me.SaveButton0.Name = "SaveButton0"
        Me.SaveButton0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton0.Size = New System.Drawing.Size(64, 25)
        Me.SaveButton0.TabIndex = 2
        Me.SaveButton0.Text = "確定(W)"
        Me.SaveButton0.UseVisualStyleBackColor = False
        '
        'SSTab1_TabPage1
        '
        Me.SSTab1_TabPage1.BackColor = System.Drawing.Color.White
        Me.SSTab1_TabPage1.Controls.Add(Me.GroupBox2)
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame21)
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame31)
        Me.SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage1.Name = "SSTab1_TabPage1"
        Me.SSTab1_TabPage1.Size = New System.Drawing.Size(804, 524)
        Me.SSTab1_TabPage1.TabIndex = 1
        Me.SSTab1_TabPage1.Text = "機器小分類(K）"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.AddButton1)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(550, 470)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(85, 45)
        Me.GroupBox2.TabIndex = 44
        Me.GroupBox2.TabStop = False
        '
        'AddButton1
        '
        Me.AddButton1.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddButton1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddButton1.Location = New System.Drawing.Point(10, 10)
        Me.AddButton1.Name = "AddButton1"
        Me.AddButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddButton1.Size = New System.Drawing.Size(64, 25)
        Me.AddButton1.TabIndex = 5
        Me.AddButton1.Text = "追加(A)"
        Me.AddButton1.UseVisualStyleBackColor = False
        '
        'Frame21
        '
        Me.Frame21.BackColor = System.Drawing.Color.White
        Me.Frame21.Controls.Add(Me.Panel2)
        Me.Frame21.Controls.Add(Me.MSHFlexGrid2)
        Me.Frame21.Controls.Add(Me.Label11)
        Me.Frame21.Controls.Add(Me.Label21)
        Me.Frame21.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame21.Location = New System.Drawing.Point(6, 6)
        Me.Frame21.Name = "Frame21"
        Me.Frame21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame21.Size = New System.Drawing.Size(790, 458)
        Me.Frame21.TabIndex = 43
        Me.Frame21.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblGrid2)
        Me.Panel2.Location = New System.Drawing.Point(16, 428)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(748, 20)
        Me.Panel2.TabIndex = 50
        '
        'lblGrid2
        '
        Me.lblGrid2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblGrid2.AutoSize = True
        Me.lblGrid2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid2.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid2.Location = New System.Drawing.Point(344, 4)
        Me.lblGrid2.Name = "lblGrid2"
        Me.lblGrid2.Size = New System.Drawing.Size(60, 12)
        Me.lblGrid2.TabIndex = 2
        Me.lblGrid2.Text = "( 0 件 )"
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(16, 40)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(766, 407)
        Me.MSHFlexGrid2.TabIndex = 46
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Blue
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(16, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(120, 22)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "機器小分類名"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(146, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(17, 13)
        Me.Label21.TabIndex = 34
        Me.Label21.Text = "　"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame31
        '
        Me.Frame31.BackColor = System.Drawing.Color.White
        Me.Frame31.Controls.Add(Me.CancellButton1)
        Me.Frame31.Controls.Add(Me.SaveButton1)
        Me.Frame31.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame31.Location = New System.Drawing.Point(641, 470)
        Me.Frame31.Name = "Frame31"
        Me.Frame31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame31.Size = New System.Drawing.Size(155, 45)
        Me.Frame31.TabIndex = 40
        Me.Frame31.TabStop = False
        '
        'CancellButton1
        '
        Me.CancellButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CancellButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancellButton1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CancellButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancellButton1.Location = New System.Drawing.Point(82, 10)
        Me.CancellButton1.Name = "CancellButton1"
        Me.CancellButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancellButton1.Size = New System.Drawing.Size(64, 25)
        Me.CancellButton1.TabIndex = 7
        Me.CancellButton1.Text = "ｷｬﾝｾﾙ(Q)"
        Me.CancellButton1.UseVisualStyleBackColor = False
        '
        'SaveButton1
        '
        Me.SaveButton1.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SaveButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton1.Location = New System.Drawing.Point(10, 10)
        Me.SaveButton1.Name = "SaveButton1"
        Me.SaveButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton1.Size = New System.Drawing.Size(64, 25)
        Me.SaveButton1.TabIndex = 6
        Me.SaveButton1.Text = "確定(W)"
        Me.SaveButton1.UseVisualStyleBackColor = False
        '
        'Label0
        '
        Me.Label0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label0.Location = New System.Drawing.Point(232, 10)
        Me.Label0.Name = "Label0"
        Me.Label0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label0.Size = New System.Drawing.Size(368, 25)
        Me.Label0.TabIndex = 1
        Me.Label0.Text = "小分類登録"
        Me.Label0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Shape0
        '
        Me.Shape0.BackColor = System.Drawing.Color.Black
        Me.Shape0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape0.Location = New System.Drawing.Point(233, 11)
        Me.Shape0.Name = "Shape0"
        Me.Shape0.Size = New System.Drawing.Size(368, 25)
        Me.Shape0.TabIndex = 28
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
        Me.MenuStrip.Size = New System.Drawing.Size(846, 24)
        Me.MenuStrip.TabIndex = 31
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
        Me.PrintPreviewDialog1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Picture2
        '
        Me.Picture2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Picture2.BackColor = System.Drawing.Color.White
        Me.Picture2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture2.Image = My.Resources.Resources.pinx
        Me.Picture2.Location = New System.Drawing.Point(761, 714)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(15, 15)
        Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Picture2.TabIndex = 58
        Me.Picture2.TabStop = False
        '
        'Picture1
        '
        Me.Picture1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture1.Image = My.Resources.Resources.pin1
        Me.Picture1.Location = New System.Drawing.Point(761, 678)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(15, 15)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Picture1.TabIndex = 57
        Me.Picture1.TabStop = False
        '
        'TabBack
        '
        Me.TabBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabBack.Location = New System.Drawing.Point(200, 45)
        Me.TabBack.Name = "TabBack"
        Me.TabBack.Size = New System.Drawing.Size(630, 19)
        Me.TabBack.TabIndex = 62
        '
        'PanelWaku
        '
        Me.PanelWaku.Controls.Add(Me.Label0)
        Me.PanelWaku.Controls.Add(Me.Shape0)
        Me.PanelWaku.Controls.Add(Me.TabBack)
        Me.PanelWaku.Controls.Add(Me.SSTab1)
        Me.PanelWaku.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelWaku.Location = New System.Drawing.Point(0, 0)
        Me.PanelWaku.Name = "PanelWaku"
        Me.PanelWaku.Size = New System.Drawing.Size(854, 748)
        Me.PanelWaku.TabIndex = 63
        '
        'Frm_Masta1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(854, 748)
        Me.Controls.Add(Me.UpdFrame)
        Me.Controls.Add(Me.PanelWaku)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 41)
        Me.MinimizeBox = False
        Me.Name = "Frm_Masta1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "小分類登録"
        Me.UpdFrame.ResumeLayout(False)
        Me.UpdFrame.PerformLayout()
        Me.Frame20.ResumeLayout(False)
        Me.Frame20.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1_TabPage0.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame30.ResumeLayout(False)
        Me.SSTab1_TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.Frame21.ResumeLayout(False)
        Me.Frame21.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame31.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelWaku.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
