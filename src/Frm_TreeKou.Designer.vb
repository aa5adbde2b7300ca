<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_TreeKou
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        Me.MdiParent = MDIFEL
        MDIFEL.Show()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents CancelB As System.Windows.Forms.Button
    Public WithEvents UpdateB As System.Windows.Forms.Button
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents UpdFrame As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Image3 As System.Windows.Forms.PictureBox
    Public WithEvents Image2 As System.Windows.Forms.PictureBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Label0 As System.Windows.Forms.Label
    Public WithEvents Shape3 As System.Windows.Forms.Label
    Public WithEvents Shape0 As System.Windows.Forms.Label
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    '変更するには Windows フォーム デザイナを使用してください。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_TreeKou))
        Me.UpdFrame = New System.Windows.Forms.GroupBox
        Me.CancelB = New System.Windows.Forms.Button
        Me.UpdateB = New System.Windows.Forms.Button
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label0 = New System.Windows.Forms.Label
        Me.Shape3 = New System.Windows.Forms.Label
        Me.Shape0 = New System.Windows.Forms.Label
        Me.menuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DelItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PanelWaku = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.Image3 = New System.Windows.Forms.PictureBox
        Me.UpdFrame.SuspendLayout()
        Me.menuStrip.SuspendLayout()
        Me.PanelWaku.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UpdFrame
        '
        Me.UpdFrame.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.UpdFrame.Controls.Add(Me.PictureBox1)
        Me.UpdFrame.Controls.Add(Me.CancelB)
        Me.UpdFrame.Controls.Add(Me.UpdateB)
        Me.UpdFrame.Controls.Add(Me.Combo1)
        Me.UpdFrame.Controls.Add(Me.Label5)
        Me.UpdFrame.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 1.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdFrame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UpdFrame.Location = New System.Drawing.Point(30, 655)
        Me.UpdFrame.Name = "UpdFrame"
        Me.UpdFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpdFrame.Size = New System.Drawing.Size(200, 94)
        Me.UpdFrame.TabIndex = 0
        Me.UpdFrame.TabStop = False
        Me.UpdFrame.Visible = False
        '
        'CancelB
        '
        Me.CancelB.BackColor = System.Drawing.SystemColors.Control
        Me.CancelB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CancelB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelB.Location = New System.Drawing.Point(112, 63)
        Me.CancelB.Name = "CancelB"
        Me.CancelB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelB.Size = New System.Drawing.Size(57, 19)
        Me.CancelB.TabIndex = 3
        Me.CancelB.Text = "ｷｬﾝｾﾙ"
        Me.CancelB.UseVisualStyleBackColor = False
        '
        'UpdateB
        '
        Me.UpdateB.BackColor = System.Drawing.SystemColors.Control
        Me.UpdateB.Cursor = System.Windows.Forms.Cursors.Default
        Me.UpdateB.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.UpdateB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UpdateB.Location = New System.Drawing.Point(54, 63)
        Me.UpdateB.Name = "UpdateB"
        Me.UpdateB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpdateB.Size = New System.Drawing.Size(57, 19)
        Me.UpdateB.TabIndex = 2
        Me.UpdateB.Text = "確定"
        Me.UpdateB.UseVisualStyleBackColor = False
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(48, 37)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(131, 20)
        Me.Combo1.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label5.Location = New System.Drawing.Point(3, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(195, 27)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "新規追加"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TreeView1
        '
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Location = New System.Drawing.Point(16, 93)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 8
        Me.TreeView1.Size = New System.Drawing.Size(426, 545)
        Me.TreeView1.TabIndex = 17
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
        Me.ImageList1.Images.SetKeyName(9, "POST3.gif")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(309, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "機器"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(197, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "設備"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(83, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "施設"
        '
        'Label0
        '
        Me.Label0.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label0.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label0.Location = New System.Drawing.Point(96, 14)
        Me.Label0.Name = "Label0"
        Me.Label0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label0.Size = New System.Drawing.Size(267, 25)
        Me.Label0.TabIndex = 5
        Me.Label0.Text = "施設・設備・機器の関連付"
        Me.Label0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Shape3
        '
        Me.Shape3.BackColor = System.Drawing.Color.White
        Me.Shape3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape3.Location = New System.Drawing.Point(47, 56)
        Me.Shape3.Name = "Shape3"
        Me.Shape3.Size = New System.Drawing.Size(364, 24)
        Me.Shape3.TabIndex = 15
        '
        'Shape0
        '
        Me.Shape0.BackColor = System.Drawing.Color.Black
        Me.Shape0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Shape0.Location = New System.Drawing.Point(97, 15)
        Me.Shape0.Name = "Shape0"
        Me.Shape0.Size = New System.Drawing.Size(267, 25)
        Me.Shape0.TabIndex = 16
        '
        'menuStrip
        '
        Me.menuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItem, Me.UpdItem, Me.DelItem, Me.OpenItem})
        Me.menuStrip.Name = "menuStrip"
        Me.menuStrip.Size = New System.Drawing.Size(95, 92)
        '
        'AddItem
        '
        Me.AddItem.Name = "AddItem"
        Me.AddItem.Size = New System.Drawing.Size(94, 22)
        Me.AddItem.Text = "追加"
        '
        'UpdItem
        '
        Me.UpdItem.Name = "UpdItem"
        Me.UpdItem.Size = New System.Drawing.Size(94, 22)
        Me.UpdItem.Text = "変更"
        '
        'DelItem
        '
        Me.DelItem.Name = "DelItem"
        Me.DelItem.Size = New System.Drawing.Size(94, 22)
        Me.DelItem.Text = "削除"
        '
        'OpenItem
        '
        Me.OpenItem.Name = "OpenItem"
        Me.OpenItem.Size = New System.Drawing.Size(94, 22)
        Me.OpenItem.Text = "開く"
        '
        'PanelWaku
        '
        Me.PanelWaku.Controls.Add(Me.Label0)
        Me.PanelWaku.Controls.Add(Me.Shape0)
        Me.PanelWaku.Controls.Add(Me.Label3)
        Me.PanelWaku.Controls.Add(Me.TreeView1)
        Me.PanelWaku.Controls.Add(Me.Label2)
        Me.PanelWaku.Controls.Add(Me.Image1)
        Me.PanelWaku.Controls.Add(Me.Label1)
        Me.PanelWaku.Controls.Add(Me.Image2)
        Me.PanelWaku.Controls.Add(Me.Image3)
        Me.PanelWaku.Controls.Add(Me.Shape3)
        Me.PanelWaku.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelWaku.Location = New System.Drawing.Point(0, 0)
        Me.PanelWaku.Name = "PanelWaku"
        Me.PanelWaku.Size = New System.Drawing.Size(457, 758)
        Me.PanelWaku.TabIndex = 18
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(11, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(31, 46)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(63, 61)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(16, 15)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 13
        Me.Image1.TabStop = False
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(177, 61)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(16, 15)
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image2.TabIndex = 12
        Me.Image2.TabStop = False
        '
        'Image3
        '
        Me.Image3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image3.Image = CType(resources.GetObject("Image3.Image"), System.Drawing.Image)
        Me.Image3.Location = New System.Drawing.Point(289, 61)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(16, 15)
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image3.TabIndex = 11
        Me.Image3.TabStop = False
        '
        'Frm_TreeKou
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(457, 758)
        Me.Controls.Add(Me.UpdFrame)
        Me.Controls.Add(Me.PanelWaku)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 41)
        Me.MinimizeBox = False
        Me.Name = "Frm_TreeKou"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "関連付け"
        Me.UpdFrame.ResumeLayout(False)
        Me.menuStrip.ResumeLayout(False)
        Me.PanelWaku.ResumeLayout(False)
        Me.PanelWaku.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents menuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DelItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PanelWaku As System.Windows.Forms.Panel
#End Region
End Class
