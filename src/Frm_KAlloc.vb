' Drives a form with three hierarchical flex grids, each paired with a text box, plus a context
' menu that Load attaches to grids 2 and 3. On Load it resets the shared module-level flags and
' row trackers, builds the grid titles, fills the combos through Set_Form1 and prepares landscape
' print margins. Activated reads the flags, set outside this form, to decide which lists to
' refresh when the user returns. The drag handlers treat the sender as a ListBox: mouse-down
' starts a string drag, drag-enter accepts strings as a move, and drop appends the string to the
' target list.
Partial Friend Class Frm_KAlloc
    Inherits System.Windows.Forms.Form

    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMenuUpd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMenuDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMenuUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMenuDwn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Public WithEvents Shape2 As System.Windows.Forms.Label
    Friend WithEvents lblGrid2 As System.Windows.Forms.Label
    Friend WithEvents lblGrid1 As System.Windows.Forms.Label
    Friend WithEvents lblGrid3 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PanelWaku As System.Windows.Forms.Panel

    ''' <summary>
    ''' Refreshes the combo data only when the flags ask for it, so activation with no pending
    ''' change does no work.
    ''' </summary>
    Private Sub Frm_KAlloc_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Acts as a readiness guard: nothing is refreshed unless grid 1 has exactly seven columns.
        If MSHFlexGrid1.Cols <> 7 Then
            Exit Sub
        End If

        If kalloc_flg3 = 1 Then
            Set_Form1()
            kalloc_flg3 = 0
        End If

        ' Each refresh branch clears both flg1 and flg2, so a change is applied once, and only for
        ' the list type whose option is selected. If flg1 is handled here, flg2 is already 0 when
        ' the next test runs.
        If kalloc_flg1 = 1 And Option1.Checked = True Then
            ComboS_Set()
            kalloc_flg1 = 0
            kalloc_flg2 = 0
        End If

        If kalloc_flg2 = 1 And Option2.Checked = True Then
            ComboK_Set()
            kalloc_flg1 = 0
            kalloc_flg2 = 0
        End If

    End Sub

    ''' <summary>
    ''' The order matters: flags and row trackers are zeroed before Set_Form1 fills the combos. This
    ''' keeps the first Activated from re-running a refresh that Load has just done.
    ''' </summary>
    Private Sub Frm_KAlloc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MSHFlexGrid2.ContextMenuStrip = ContextMenuStrip1
        MSHFlexGrid3.ContextMenuStrip = ContextMenuStrip1

        Me.Size = New System.Drawing.Size(792, 703)
        ' Centres AddFrame horizontally but puts its bottom edge at the form's vertical midpoint.
        ' For a 792-pixel-wide form the frame is centred on x = 396.
        AddFrame.Left = CInt((Me.Width / 2) - (AddFrame.Width / 2))
        AddFrame.Top = CInt((Me.Height / 2) - AddFrame.Height)

        kalloc_flg1 = 0
        kalloc_flg2 = 0
        kalloc_flg3 = 0

        GridRow1 = 0
        GridRow2(0) = 0 : GridRow2(1) = 0
        GridRow3(0) = 0 : GridRow3(1) = 0

        GridSort = 2

        ' Builds the two option captions from the step names held in myStep2 and myStep3.
        Option1.Text = myStep2 & "項目割当"
        Option2.Text = myStep3 & "項目割当"


        '-----< Gridタイトル  >-----------------------------------------------
        Call MsGrid_Title1()
        Call MsGrid_Title2()    '------<  中分類費目   >-------
        Call MsGrid_Title3()    '------<  小 分類費目   >-------
        '----------------------------------------------------------------------

        '保存ボタン、取消ボタングレーアウト
        SaveButton.Enabled = False
        CancellButton.Enabled = False

        '-----< コンボBOX更新  >-----------------------------------------------
        Call Set_Form1()
        '----------------------------------------------------------------------

        Option1.Checked = True
        ClickFlg = True

        ' Moves focus to the text box of the first grid with more than one row, checked in the
        ' order grid 2, grid 3, grid 1. If none qualifies, focus is left unchanged.
        If MSHFlexGrid2.Rows > 1 Then
            TextBox2.Focus()
        ElseIf MSHFlexGrid3.Rows > 1 Then
            TextBox3.Focus()
        ElseIf MSHFlexGrid1.Rows > 1 Then
            TextBox1.Focus()
        End If

        Dim lLTRB As Integer
        ' Sets every page margin to 79 hundredths of an inch, the unit PageSettings uses.
        lLTRB = 79
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDocument1.DefaultPageSettings.Margins.Left = lLTRB
        PrintDocument1.DefaultPageSettings.Margins.Right = lLTRB
        PrintDocument1.DefaultPageSettings.Margins.Top = lLTRB
        PrintDocument1.DefaultPageSettings.Margins.Bottom = lLTRB

        ' Stores the orientation just set to True, so DefaultLandscape is True here.
        DefaultLandscape = PrintDocument1.DefaultPageSettings.Landscape

        PrintDocument1.DefaultPageSettings.Landscape = True
        PriMarg.Landscape = True
        ' Multiplying hundredths of an inch by 0.254 gives millimetres. For example, a 79 margin
        ' becomes 20.066, which CInt rounds to 20.
        PriMarg.HardX = CInt(0.254F * PrintDocument1.DefaultPageSettings.HardMarginX)
        PriMarg.HardY = CInt(0.254F * PrintDocument1.DefaultPageSettings.HardMarginY)
        PriMarg.Left = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Left)
        PriMarg.Top = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Top)
        PriMarg.Bottom = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom)
        PriMarg.Right = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Right)
        PriMarg.PaperHeight = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height)
        PriMarg.PaperWidth = CInt(0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width)

    End Sub

    ''' <summary>
    ''' Starts a drag of the clicked item's text from a ListBox sender. If the drop reports Move,
    ''' the item is removed from the source.
    ''' </summary>
    Private Sub MSHFlexGrid1_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' マウス左クリックの場合のみ
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim lb As ListBox = CType(sender, ListBox)
            ' 各項目のクリックされた位置に文字列があるか判定
            Dim i As Integer = lb.IndexFromPoint(e.X, e.Y)
            ' IndexFromPoint returns a negative index when no item lies under the pointer, so
            ' clicks on empty space start no drag.
            If i < 0 Then
                Exit Sub
            End If
            'ドラッグ対象とするデータを取り出す
            Dim txt As String = CStr(lb.Items(i))

            'ドラッグ アンド ドロップでの移動は、 DragDropEffects のメンバーで指定する
            Dim de As DragDropEffects = lb.DoDragDrop(txt, DragDropEffects.All)

            '値を移動させた場合、ドラッグされたデータをドロップ元のコントロールから削除する
            If de = DragDropEffects.Move Then
                ' Uses the index captured before the drag. This stays correct even if the drop was
                ' onto the same list, because the drop appends at the end and earlier indices do
                ' not shift.
                lb.Items.RemoveAt(i)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers Move only for string data. That is why the mouse-down handler sees
    ''' DragDropEffects.Move and deletes the source item.
    ''' </summary>
    Private Sub MSHFlexGrid2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(GetType(String)) Then
            e.Effect = System.Windows.Forms.DragDropEffects.Move
        Else
            e.Effect = System.Windows.Forms.DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Appends the dropped string to the end of the target ListBox. Data of any other type is
    ''' ignored.
    ''' </summary>
    Private Sub MSHFlexGrid2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If e.Data.GetDataPresent(GetType(String)) = True Then
            Dim lb As ListBox
            Dim str As String

            lb = CType(sender, ListBox)

            'ドロップされたデータ（文字列）を取得
            str = CStr(e.Data.GetData(GetType(String)))

            'ドロップされたデータを lbに追加
            lb.Items.Add(str)
        End If
    End Sub

End Class
