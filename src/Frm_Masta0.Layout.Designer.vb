Partial Class Frm_Masta0
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Masta0))
        Me.AddButton0 = New System.Windows.Forms.Button
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.UpdFrame = New System.Windows.Forms.GroupBox
        Me.UpButton = New System.Windows.Forms.Button
        Me.CancelB = New System.Windows.Forms.Button
        Me.Txt_kana = New System.Windows.Forms.TextBox
        Me.Txt_name = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.UpdShape = New System.Windows.Forms.Label
        Me.Frame0 = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblGrid1 = New System.Windows.Forms.Label
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label00 = New System.Windows.Forms.Label
        Me.Frame30 = New System.Windows.Forms.GroupBox
        Me.CancellButton0 = New System.Windows.Forms.Button
        Me.SaveButton0 = New System.Windows.Forms.Button
        Me.Frame31 = New System.Windows.Forms.GroupBox
        Me.CancellButton1 = New System.Windows.Forms.Button
        Me.SaveButton1 = New System.Windows.Forms.Button
        Me.AddButton1 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblGrid2 = New System.Windows.Forms.Label
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label01 = New System.Windows.Forms.Label
        Me.Frame32 = New System.Windows.Forms.GroupBox
        Me.SaveButton2 = New System.Windows.Forms.Button
        Me.CancellButton2 = New System.Windows.Forms.Button
        Me.AddButton2 = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblGrid3 = New System.Windows.Forms.Label
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label02 = New System.Windows.Forms.Label
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me.SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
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
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.Picture2 = New System.Windows.Forms.PictureBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.TabBack = New System.Windows.Forms.Label
        Me.PanelWaku = New System.Windows.Forms.Panel
        Me.UpdFrame.SuspendLayout()
        Me.Frame0.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame30.SuspendLayout()
        Me.Frame31.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame32.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me.SSTab1_TabPage0.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SSTab1_TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SSTab1_TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelWaku.SuspendLayout()
        Me.SuspendLayout()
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
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(681, 670)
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
        Me.UpdFrame.Controls.Add(Me.Txt_kana)
        Me.UpdFrame.Controls.Add(Me.Txt_name)
        Me.UpdFrame.Controls.Add(Me.lblCode)
        Me.UpdFrame.Controls.Add(Me.Label2)
        Me.UpdFrame.Controls.Add(Me.Label3)
        Me.UpdFrame.Controls.Add(Me.Label4)
        Me.UpdFrame.Controls.Add(Me.Label1)
        Me.UpdFrame.Controls.Add(Me.UpdShape)
        Me.UpdFrame.Font = New System.Drawing.Font("ＭＳ ゴシック", 2.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdFrame.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UpdFrame.Location = New System.Drawing.Point(12, 656)
        Me.UpdFrame.Name = "UpdFrame"
        Me.UpdFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpdFrame.Size = New System.Drawing.Size(647, 100)
        Me.UpdFrame.TabIndex = 27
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
        Me.UpButton.TabIndex = 32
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
        Me.CancelB.TabIndex = 31
        Me.CancelB.Text = "ｷｬﾝｾﾙ"
        Me.CancelB.UseVisualStyleBackColor = False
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
        Me.Txt_kana.TabIndex = 29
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
        Me.Txt_name.TabIndex = 28
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.BackColor = System.Drawing.SystemColors.Window
        Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblCode.Location = New System.Drawing.Point(38, 44)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCode.Size = New System.Drawing.Size(23, 12)
        Me.lblCode.TabIndex = 37
        Me.lblCode.Text = "000"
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
        Me.Label2.TabIndex = 36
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
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "名　　　　称"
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
        Me.Label4.TabIndex = 34
        Me.Label4.Text = "フリガナ"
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
        Me.Label1.Size = New System.Drawing.Size(65, 20)
        Me.Label1.TabIndex = 33
        '
        'UpdShape
        '
        Me.UpdShape.BackColor = System.Drawing.Color.Transparent
        Me.UpdShape.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UpdShape.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdShape.Location = New System.Drawing.Point(8, 8)
        Me.UpdShape.Name = "UpdShape"
        Me.UpdShape.Size = New System.Drawing.Size(631, 84)
        Me.UpdShape.TabIndex = 38
        '
        'Frame0
        '
        Me.Frame0.BackColor = System.Drawing.Color.White
        Me.Frame0.Controls.Add(Me.Panel1)
        Me.Frame0.Controls.Add(Me.MSHFlexGrid1)
        Me.Frame0.Controls.Add(Me.Label10)
        Me.Frame0.Controls.Add(Me.Label00)
        Me.Frame0.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame0.Location = New System.Drawing.Point(6, 6)
        Me.Frame0.Name = "Frame0"
        Me.Frame0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame0.Size = New System.Drawing.Size(643, 458)
        Me.Frame0.TabIndex = 23
        Me.Frame0.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblGrid1)
        Me.Panel1.Location = New System.Drawing.Point(16, 428)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(601, 20)
        Me.Panel1.TabIndex = 45
        '
        'lblGrid1
        '
        Me.lblGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrid1.AutoSize = True
        Me.lblGrid1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid1.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid1.Location = New System.Drawing.Point(270, 4)
        Me.lblGrid1.Name = "lblGrid1"
        Me.lblGrid1.Size = New System.Drawing.Size(60, 12)
        Me.lblGrid1.TabIndex = 1
        Me.lblGrid1.Text = "( 0 件 )"
        '
        'MSHFlexGrid1
        '
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(16, 40)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid1.OcxState = CType(resources.GetObject("MSHFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(618, 407)
        Me.MSHFlexGrid1.TabIndex = 44
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(146, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(17, 13)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "　"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label00
        '
        Me.Label00.BackColor = System.Drawing.Color.Blue
        Me.Label00.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label00.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label00.ForeColor = System.Drawing.Color.White
        Me.Label00.Location = New System.Drawing.Point(16, 10)
        Me.Label00.Name = "Label00"
        Me.Label00.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label00.Size = New System.Drawing.Size(120, 22)
        Me.Label00.TabIndex = 25
        Me.Label00.Text = "施設名称"
        Me.Label00.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frame30
        '
        Me.Frame30.BackColor = System.Drawing.Color.Transparent
        Me.Frame30.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Frame30.Controls.Add(Me.CancellButton0)
        Me.Frame30.Controls.Add(Me.SaveButton0)
        Me.Frame30.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame30.Location = New System.Drawing.Point(494, 470)
        Me.Frame30.Name = "Frame30"
        Me.Frame30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame30.Size = New System.Drawing.Size(155, 45)
        Me.Frame30.TabIndex = 22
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
        'Frame31
        '
        Me.Frame31.BackColor = System.Drawing.Color.White
        Me.Frame31.Controls.Add(Me.CancellButton1)
        Me.Frame31.Controls.Add(Me.SaveButton1)
        Me.Frame31.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame31.Location = New System.Drawing.Point(494, 470)
        Me.Frame31.Name = "Frame31"
        Me.Frame31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame31.Size = New System.Drawing.Size(155, 45)
        Me.Frame31.TabIndex = 20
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
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.White
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.MSHFlexGrid2)
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Frame1.Controls.Add(Me.Label01)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame1.Location = New System.Drawing.Point(6, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(643, 458)
        Me.Frame1.TabIndex = 17
        Me.Frame1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblGrid2)
        Me.Panel2.Location = New System.Drawing.Point(16, 428)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(601, 20)
        Me.Panel2.TabIndex = 46
        '
        'lblGrid2
        '
        Me.lblGrid2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrid2.AutoSize = True
        Me.lblGrid2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid2.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid2.Location = New System.Drawing.Point(270, 4)
        Me.lblGrid2.Name = "lblGrid2"
        Me.lblGrid2.Size = New System.Drawing.Size(60, 12)
        Me.lblGrid2.TabIndex = 1
        Me.lblGrid2.Text = "( 0 件 )"
        '
        'MSHFlexGrid2
        '
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(16, 40)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.MSHFlexGrid2.OcxState = CType(resources.GetObject("MSHFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(618, 407)
        Me.MSHFlexGrid2.TabIndex = 45
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(146, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(17, 13)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "　"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label01
        '
        Me.Label01.BackColor = System.Drawing.Color.Blue
        Me.Label01.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label01.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label01.ForeColor = System.Drawing.Color.White
        Me.Label01.Location = New System.Drawing.Point(16, 10)
        Me.Label01.Name = "Label01"
        Me.Label01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label01.Size = New System.Drawing.Size(120, 22)
        Me.Label01.TabIndex = 19
        Me.Label01.Text = "設備名称"
        Me.Label01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frame32
        '
        Me.Frame32.BackColor = System.Drawing.Color.White
        Me.Frame32.Controls.Add(Me.SaveButton2)
        Me.Frame32.Controls.Add(Me.CancellButton2)
        Me.Frame32.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame32.Location = New System.Drawing.Point(494, 470)
        Me.Frame32.Name = "Frame32"
        Me.Frame32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame32.Size = New System.Drawing.Size(155, 45)
        Me.Frame32.TabIndex = 15
        Me.Frame32.TabStop = False
        '
        'SaveButton2
        '
        Me.SaveButton2.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.SaveButton2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SaveButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SaveButton2.Location = New System.Drawing.Point(10, 10)
        Me.SaveButton2.Name = "SaveButton2"
        Me.SaveButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SaveButton2.Size = New System.Drawing.Size(64, 25)
        Me.SaveButton2.TabIndex = 9
        Me.SaveButton2.Text = "確定(W)"
        Me.SaveButton2.UseVisualStyleBackColor = False
        '
        'CancellButton2
        '
        Me.CancellButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CancellButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancellButton2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CancellButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancellButton2.Location = New System.Drawing.Point(82, 10)
        Me.CancellButton2.Name = "CancellButton2"
        Me.CancellButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancellButton2.Size = New System.Drawing.Size(64, 25)
        Me.CancellButton2.TabIndex = 10
        Me.CancellButton2.Text = "ｷｬﾝｾﾙ(Q)"
        Me.CancellButton2.UseVisualStyleBackColor = False
        '
        'AddButton2
        '
        Me.AddButton2.BackColor = System.Drawing.SystemColors.Control
        Me.AddButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddButton2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddButton2.Location = New System.Drawing.Point(10, 10)
        Me.AddButton2.Name = "AddButton2"
        Me.AddButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddButton2.Size = New System.Drawing.Size(64, 25)
        Me.AddButton2.TabIndex = 8
        Me.AddButton2.Text = "追加(A)"
        Me.AddButton2.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.White
        Me.Frame2.Controls.Add(Me.Panel3)
        Me.Frame2.Controls.Add(Me.MSHFlexGrid3)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Controls.Add(Me.Label02)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ ゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Frame2.Location = New System.Drawing.Point(6, 6)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(643, 458)
        Me.Frame2.TabIndex = 12
        Me.Frame2.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblGrid3)
        Me.Panel3.Location = New System.Drawing.Point(16, 428)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(601, 20)
        Me.Panel3.TabIndex = 47
        '
        'lblGrid3
        '
        Me.lblGrid3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrid3.AutoSize = True
        Me.lblGrid3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGrid3.ForeColor = System.Drawing.Color.Teal
        Me.lblGrid3.Location = New System.Drawing.Point(270, 4)
        Me.lblGrid3.Name = "lblGrid3"
        Me.lblGrid3.Size = New System.Drawing.Size(60, 12)
        Me.lblGrid3.TabIndex = 1
        Me.lblGrid3.Text = "( 0 件 )"
        '
        'MSHFlexGrid3
        '
        Me.MSHFlexGrid3.Location = New System.Drawing.Point(16, 40)
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexGrid3.OcxState = CType(resources.GetObject("MSHFlexGrid3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MSHFlexGrid3.Size = New System.Drawing.Size(618, 407)
        Me.MSHFlexGrid3.TabIndex = 46
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(146, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(17, 13)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "　"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label02
        '
        Me.Label02.BackColor = System.Drawing.Color.Blue
        Me.Label02.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label02.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label02.ForeColor = System.Drawing.Color.White
        Me.Label02.Location = New System.Drawing.Point(16, 10)
        Me.Label02.Name = "Label02"
        Me.Label02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label02.Size = New System.Drawing.Size(120, 22)
        Me.Label02.TabIndex = 14
        Me.Label02.Text = "機器名称"
        Me.Label02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage2)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(18, 45)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(665, 550)
        Me.SSTab1.TabIndex = 4
        '
        'SSTab1_TabPage0
        '
        Me.SSTab1_TabPage0.BackColor = System.Drawing.Color.White
        Me.SSTab1_TabPage0.Controls.Add(Me.GroupBox1)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame0)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame30)
        Me.SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage0.Name = "SSTab1_TabPage0"
        Me.SSTab1_TabPage0.Size = New System.Drawing.Size(657, 524)
        Me.SSTab1_TabPage0.TabIndex = 0
        Me.SSTab1_TabPage0.Text = "施設マスタ(C)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.AddButton0)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(403, 470)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(85, 45)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        '
        'SSTab1_TabPage1
        '
        Me.SSTab1_TabPage1.BackColor = System.Drawing.Color.White
        Me.SSTab1_TabPage1.Controls.Add(Me.GroupBox2)
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame1)
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame31)
        Me.SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage1.Name = "SSTab1_TabPage1"
        Me.SSTab1_TabPage1.Size = New System.Drawing.Size(657, 524)
        Me.SSTab1_TabPage1.TabIndex = 1
        Me.SSTab1_TabPage1.Text = "設備マスタ(S)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.AddButton1)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(403, 470)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(85, 45)
        Me.GroupBox2.TabIndex = 44
        Me.GroupBox2.TabStop = False
        '
        'SSTab1_TabPage2
        '
        Me.SSTab1_TabPage2.BackColor = System.Drawing.Color.White
        Me.SSTab1_TabPage2.Controls.Add(Me.GroupBox3)
        Me.SSTab1_TabPage2.Controls.Add(Me.Frame2)
        Me.SSTab1_TabPage2.Controls.Add(Me.Frame32)
        Me.SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.SSTab1_TabPage2.Name = "SSTab1_TabPage2"
        Me.SSTab1_TabPage2.Size = New System.Drawing.Size(657, 524)
        Me.SSTab1_TabPage2.TabIndex = 2
        Me.SSTab1_TabPage2.Text = "機器マスタ(K)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.AddButton2)
        Me.GroupBox3.Font = New System.Drawing.Font("MS UI Gothic", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(403, 470)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(85, 45)
        Me.GroupBox3.TabIndex = 44
        Me.GroupBox3.TabStop = False
        '
        'Label0
        '
        Me.Label0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label0.Location = New System.Drawing.Point(183, 10)
        Me.Label0.Name = "Label0"
        Me.Label0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label0.Size = New System.Drawing.Size(336, 25)
        Me.Label0.TabIndex = 26
        Me.Label0.Text = "大分類登録"
        Me.Label0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Shape0
        '
        Me.Shape0.BackColor = System.Drawing.Color.Black
        Me.Shape0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape0.Location = New System.Drawing.Point(184, 11)
        Me.Shape0.Name = "Shape0"
        Me.Shape0.Size = New System.Drawing.Size(336, 25)
        Me.Shape0.TabIndex = 29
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
        Me.MenuStrip.Size = New System.Drawing.Size(696, 24)
        Me.MenuStrip.TabIndex = 30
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
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'Picture2
        '
        Me.Picture2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Picture2.BackColor = System.Drawing.Color.White
        Me.Picture2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture2.Image = My.Resources.Resources.pinx
        Me.Picture2.Location = New System.Drawing.Point(681, 735)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(15, 15)
        Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Picture2.TabIndex = 60
        Me.Picture2.TabStop = False
        '
        'Picture1
        '
        Me.Picture1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Picture1.Image = My.Resources.Resources.pin1
        Me.Picture1.Location = New System.Drawing.Point(681, 700)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(15, 15)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.Picture1.TabIndex = 59
        Me.Picture1.TabStop = False
        '
        'TabBack
        '
        Me.TabBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabBack.Location = New System.Drawing.Point(254, 45)
        Me.TabBack.Name = "TabBack"
        Me.TabBack.Size = New System.Drawing.Size(430, 19)
        Me.TabBack.TabIndex = 61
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
        Me.PanelWaku.Size = New System.Drawing.Size(860, 762)
        Me.PanelWaku.TabIndex = 62
        '
        'Frm_Masta0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(860, 762)
        Me.Controls.Add(Me.PanelWaku)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.UpdFrame)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.MenuStrip)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 41)
        Me.MinimizeBox = False
        Me.Name = "Frm_Masta0"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "大分類登録"
        Me.UpdFrame.ResumeLayout(False)
        Me.UpdFrame.PerformLayout()
        Me.Frame0.ResumeLayout(False)
        Me.Frame0.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame30.ResumeLayout(False)
        Me.Frame31.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame32.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1_TabPage0.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.SSTab1_TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.SSTab1_TabPage2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelWaku.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
