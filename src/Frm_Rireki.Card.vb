' Keeps a record grid (MSHFlexGrid1) in step with the entry controls of a history form. Clicks,
' scrolling and menu items pick a row, and RCard_Set copies that row's cells into the editors and
' loads its memo file. Grid_Update writes the editors back into the current row and saves or
' deletes the memo file. Pairs of name and code combo boxes are filled from the shared OleDb
' connection in a cascade: Combo_Read fills facilities, then Combo_SetubiRead fills equipment,
' then Combo_KikiRead fills devices. Each later reader gives up when the code combo filled by the
' earlier one is empty. The mouse-down handler stores the press position in MousePointx and
' MousePointy for the double-click handler to read.
Option Strict Off
Option Explicit On
Imports AxMSHierarchicalFlexGridLib
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Partial Friend Class Frm_Rireki
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Writes every editor value into the grid's current row. Only Col is set inside the With
    ''' block, so the row written is whatever Row already points at, normally the row last loaded by
    ''' RCard_Set.
    ''' </summary>
    Private Sub Grid_Update()
        ' 修正ボタンクリック処理
        With Me.MSHFlexGrid1
            .Col = 1 '整理NO
            .Text = Me.lblCode.Text
            .Col = 2 '発生日

            ' The date is stored as the picker's display text, not its Value. RCard_Set later
            ' assigns this text straight back to the picker.
            .Text = Me.DatePicker1.Text
            .Col = 3 '題名
            .Text = Me.Txt_daimei.Text
            .Col = 4 '施設
            .Text = Me.ComboSC1.Text
            .Col = 5 '設備
            .Text = Me.ComboB01.Text
            .Col = 6 '機器
            .Text = Me.ComboK01.Text
            .Col = 7 '種別
            .Text = Me.ComboBC.Text
            .Col = 8 '完了日

            ' An unchecked picker means the date or time was left out, so the cell is emptied.
            ' RCard_Set reads an empty cell back as an unchecked picker.
            If Me.DatePicker2.Checked = True Then
                .Text = Me.DatePicker2.Text
            Else
                .Text = vbNullString
            End If
            .Col = 9 '発生時刻

            If Me.TimePicker1.Checked = True Then
                .Text = Me.TimePicker1.Text
            Else
                .Text = vbNullString
            End If
            .Col = 10 '完了時刻

            If Me.TimePicker2.Checked = True Then
                .Text = Me.TimePicker2.Text
            Else
                .Text = vbNullString
            End If
            .Col = 11 'メモ
            ' Column 11 only flags whether a memo exists ("1" or "0"). The memo text goes to a
            ' per-code file, which is written when the trimmed memo is non-blank and deleted
            ' otherwise, so a memo of spaces alone counts as none.
            If (Not Trim(Me.MemoBox.Text) = vbNullString) Then
                .Text = "1"
                Call Me.TextData_Write(Me.lblCode.Text)
            Else
                .Text = "0"
                Call Me.TextData_Delete(Me.lblCode.Text)
            End If
            .Col = 12 '写真1
            ' Rows 1 to 3 of the second grid hold the three attachments; column 3 of each row goes
            ' to photo columns 12 to 14 and column 4 to reference columns 15 to 17.
            .Text = MSHFlexGrid2.TextMatrix(1, 3)
            .Col = 13 '写真2
            .Text = MSHFlexGrid2.TextMatrix(2, 3)
            .Col = 14 '写真3
            .Text = MSHFlexGrid2.TextMatrix(3, 3)
            .Col = 15 '参照1
            .Text = MSHFlexGrid2.TextMatrix(1, 4)
            .Col = 16 '参照2
            .Text = MSHFlexGrid2.TextMatrix(2, 4)
            .Col = 17 '参照3
            .Text = MSHFlexGrid2.TextMatrix(3, 4)
        End With
    End Sub

    ''' <summary>
    ''' DblClick carries no position, so this handler uses the point saved by the mouse-down
    ''' handler.
    ''' </summary>
    Private Sub MSFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        ' A press within 18 units of the grid's right edge is ignored.
        If MousePointx > (Me.MSHFlexGrid1.Width - 18) Then
            Exit Sub
        End If
        With Me.MSHFlexGrid1
            ' A data row loads only when the press lies within the area allowed by the row count.
            ' With 5 rows, presses with y up to 115 (24*5-5) load, and lower presses do nothing.
            If .MouseRow >= 1 Then
                If (MousePointy <= ((24 * .Rows) - 5)) Then
                    Call RCard_Set()
                End If
            Else
                ' A double-click on the header row sorts by the clicked column. The grid is hidden
                ' while sorting so it is not redrawn midway.
                .Visible = False
                .Col = .MouseCol
                .TopRow = 1
                If .TopRow > 0 Then
                    ' GridSort is applied and then switched between 1 and 2, so the next header
                    ' double-click uses the other sort setting.
                    .Sort = GridSort
                    If GridSort = 1 Then
                        GridSort = 2
                    Else

                        GridSort = 1
                    End If
                End If

                .Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Saves the press position for the double-click handler, whose event arguments carry no
    ''' coordinates.
    ''' </summary>
    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        MousePointx = eventArgs.x
        MousePointy = eventArgs.y
    End Sub

    ''' <summary>
    ''' Uses the same right-edge cut-off and row-area test as the double-click handler, but reads
    ''' the position from this event's own arguments.
    ''' </summary>
    Private Sub MSFlexGrid1_MouseUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent
        If eventArgs.x > (Me.MSHFlexGrid1.Width - 18) Then
            Exit Sub
        End If
        ' A release over the header row marks and loads the top visible row, so the editors always
        ' show some row after a header click.
        If MSHFlexGrid1.MouseRow = 0 Then
            Call MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.TopRow, GridRow1)
            Call RCard_Set()
            Exit Sub
        End If
        With Me.MSHFlexGrid1
            If .Rows > 1 Then
                If (eventArgs.y <= ((24 * .Rows) - 5)) Then
                    'クリック行を反転
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, .MouseRow, GridRow1)
                    ' Focus moves to Text1 and away from the grid after the row is marked.
                    Text1.Focus()
                    ' Button value 2 is the right button. The grid's context menu opens at the
                    ' release point, then the row still loads below.
                    If eventArgs.button = 2 Then
                        '右クリック
                        Dim TmpPoint As New System.Drawing.Point(0, 0)
                        Dim PopupPoint As System.Drawing.Point


                        'グリッド左上を絶対座標で取得
                        PopupPoint = .PointToScreen(TmpPoint)

                        'ココでいう"PopupPoint.X &PopupPoint.Y"は絶対座標でいう(0, 0)に当たる
                        'X軸へクリックしたX座標分、Y軸へクリックしたY座標分足してやることで、
                        'クリックした座標を起点に設定してやることができる
                        PopupPoint.X = PopupPoint.X + eventArgs.x
                        ' The grid's screen origin plus the in-grid offset gives the release point
                        ' in screen coordinates, e.g. origin (300,200) plus (40,72) is (340,272).
                        PopupPoint.Y = PopupPoint.Y + eventArgs.y

                        ' 画面上に表示
                        .ContextMenuStrip.Show(PopupPoint.X, PopupPoint.Y)
                    End If
                    RCard_Set()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checks the editors in a fixed order and stops at the first failure. That check shows its
    ''' error code, focuses the offending control and returns False; when all checks pass the result
    ''' is True.
    ''' </summary>
    Private Function MSpace_Check() As Boolean
        MSpace_Check = True
        If Me.Txt_daimei.Text = vbNullString Then
            MessageBox.Show("題名を入力してください。(E807)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Txt_daimei.Focus()
            MSpace_Check = False
        ElseIf Me.ComboS1.SelectedIndex < 0 Then
            MessageBox.Show("施設を選択してください。(E808)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.ComboS1.Focus()
            MSpace_Check = False
        ElseIf Me.ComboBC.SelectedIndex < 0 Then
            MessageBox.Show("種別を選択してください。(E809)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.ComboBC.Focus()
            MSpace_Check = False
        ElseIf (Me.DatePicker1.Checked = False) Then
            MessageBox.Show("発生日を入力してください。(E810)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DatePicker1.Focus()
            MSpace_Check = False
        ElseIf (Me.DatePicker2.Checked = True) Then
            ' The completion date is checked against the occurrence date only when the completion
            ' picker is checked. An unchecked completion date passes.
            If (Me.DatePicker1.Value > Me.DatePicker2.Value) Then
                MessageBox.Show("完了日は発生日以降にしてください。(E811)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.DatePicker2.Focus()
                MSpace_Check = False
            ElseIf (Me.DatePicker1.Value = Me.DatePicker2.Value) Then
                If (Me.TimePicker1.Checked And Me.TimePicker2.Checked) Then
                    If (Me.TimePicker1.Value > Me.TimePicker2.Value) Then
                        MessageBox.Show("完了時刻は発生時刻以降にしてください。(E812)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.TimePicker2.Focus()
                        MSpace_Check = False
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Enter moves focus along a fixed chain: type combo to ComboBS, ComboBS to the date picker,
    ''' title box to the facility combo. Which step runs depends on which control raised the event.
    ''' </summary>
    Private Sub Txt_daimei_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txt_daimei.KeyUp
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            If eventSender.Equals(Me.ComboBC) Then
                ComboBS.Focus()

            ElseIf eventSender.Equals(Me.ComboBS) Then
                DatePicker1.Focus()

            ElseIf eventSender.Equals(Me.Txt_daimei) Then
                ComboS1.Focus()

            End If
        End If
    End Sub

    Private Sub TSMenuItemUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemUpd.Click
        Call RCard_Set()
    End Sub

    ''' <summary>
    ''' Nothing happens when the mouse is over the header row of the second grid, or when that grid
    ''' has no data rows.
    ''' </summary>
    Private Sub TSMenuItemUpd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemUpd2.Click
        If Me.MSHFlexGrid2.MouseRow = 0 Then
            Exit Sub
        End If
        With Me.MSHFlexGrid2
            If .Rows > 1 Then
                Call FilePicup()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads the grid's current row into the editors and relabels the add button, so a later save
    ''' goes down the change path.
    ''' </summary>
    Private Sub RCard_Set()
        Me.AddButton.Text = "変更(A)"
        Call Pic_Clear()
        If (Me.MSHFlexGrid1.Rows > 1) Then
            Try
                Me.LabelRow.Text = Me.MSHFlexGrid1.Row

                ' The code column feeds lblCode, which also names the memo file read at the end.
                Me.lblCode.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 1)
                Me.Txt_daimei.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 3)
                ' Setting the code combo's Text selects the matching code. Its SelectedIndex is
                ' then copied to the name combo, which works because both lists were filled in the
                ' same order. A code that is not in the list gives index -1.
                Me.ComboSC1.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 4)
                Me.ComboS1.SelectedIndex = Me.ComboSC1.SelectedIndex

                Me.ComboB01.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 5)
                Me.ComboB1.SelectedIndex = Me.ComboB01.SelectedIndex
                ' The equipment index is copied to both the name combo and the category-code
                ' combo, since Combo_SetubiRead adds all three lists row by row together.
                Me.ComboBC1.SelectedIndex = Me.ComboB01.SelectedIndex
                Me.ComboK01.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 6)
                Me.ComboK1.SelectedIndex = Me.ComboK01.SelectedIndex
                Me.ComboKC1.SelectedIndex = Me.ComboK01.SelectedIndex

                Me.ComboBC.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 7)
                Me.ComboBS.SelectedIndex = Me.ComboBC.SelectedIndex

                ' An empty date cell shows today's date but leaves the picker unchecked.
                ' MSpace_Check and Grid_Update then treat the date as missing.
                If Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 2) = vbNullString Then
                    Me.DatePicker1.Text = Format(Today, "yyyy 年 MM 月 dd 日")
                    Me.DatePicker1.Checked = False
                Else
                    Me.DatePicker1.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 2)
                    Me.DatePicker1.Checked = True
                End If
                Me.DateLabel.Text = Me.DatePicker1.Text
                If Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 8) = vbNullString Then
                    Me.DatePicker2.Text = Format(Today, "yyyy 年 MM 月 dd 日")
                    Me.DatePicker2.Checked = False
                Else
                    Me.DatePicker2.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 8)
                    Me.DatePicker2.Checked = True
                End If
                If Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 9) = vbNullString Then
                    ' An empty time cell shows the current time in the same unchecked state.
                    Me.TimePicker1.Text = Format(Now, "HH 時 mm 分")
                    Me.TimePicker1.Checked = False
                Else
                    Me.TimePicker1.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 9)
                    Me.TimePicker1.Checked = True
                End If
                If Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 10) = vbNullString Then
                    Me.TimePicker2.Text = Format(Now, "HH 時 mm 分")
                    Me.TimePicker2.Checked = False
                Else
                    Me.TimePicker2.Text = Me.MSHFlexGrid1.TextMatrix(Me.MSHFlexGrid1.Row, 10)

                    Me.TimePicker2.Checked = True
                End If
                ' The memo is read after lblCode is set, since the file name comes from it.
                Call Me.Textdata_Read()
                Call Set_Data2()
            Catch ex As Exception
                MessageBox.Show("データ書き込みに失敗しました。(E813)" + vbCrLf + ex.Message, "書込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
        Me.Timer1.Interval = 10
        Msgflg_R = 3
    End Sub

    ''' <summary>
    ''' Reads the memo for lblCode from FolderName\&lt;LogDBname&gt;memo\&lt;code&gt;.mem as
    ''' Shift-JIS. For example, code 0001 reads 0001.mem in that folder.
    ''' </summary>
    Private Sub Textdata_Read()

        Dim FolderPath As String = FolderName + "\" + LogDBname + "memo"

        Try
            ' A missing folder is created and the memo is cleared. With no folder there can be no
            ' memo file, so no read is tried.
            If System.IO.Directory.Exists(FolderPath) = False Then
                System.IO.Directory.CreateDirectory(FolderPath)
                MemoBox.Text = vbNullString
                Exit Sub
            End If

            ' An empty code leaves MemoBox as it is, with neither a read nor a clear.
            If lblCode.Text = vbNullString Then
            Else

                Dim FileName As String = FolderPath + "\" + lblCode.Text + ".mem"
                If System.IO.File.Exists(FileName) = True Then
                    Dim objReader As New System.IO.StreamReader(FileName, System.Text.Encoding.GetEncoding("Shift-JIS"))
                    Me.MemoBox.Text = objReader.ReadToEnd()
                    objReader.Close()
                Else
                    MemoBox.Text = vbNullString

                End If
            End If

        Catch ex As Exception
            ' On any read error the memo box is emptied so it does not keep another row's memo.
            MessageBox.Show("データ書き込みに失敗しました。(E814)" + vbCrLf + ex.Message, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MemoBox.Text = vbNullString
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected row after a Yes answer. Grid_Del runs only when Hozon(2) returns True,
    ''' and a False result stops the handler with the editors untouched.
    ''' </summary>
    Private Sub TSMenuItemDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemDel.Click
        Dim Rt As DialogResult

        Dim Str1 As String = "題名[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 3) & " ]を削除します。よろしいですか？"
        Rt = MessageBox.Show(Str1, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If Rt <> System.Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If

        If Hozon(2) Then
            Call Grid_Del()
        Else
            Exit Sub
        End If

        Call Txt_Clear()      'テキストボックスのクリア
        Call Txt_Clear01()    'テキストボックスのクリア2

        ' The editors and attachment data are cleared because the row they showed no longer
        ' exists.
        Call DmySet_Data2()   '写真データクリア

        ' With only the header row left, the grid is disabled so no empty row can be picked.
        If MSHFlexGrid1.Rows < 2 Then
            MSHFlexGrid1.Enabled = False
            Text1.Focus()
            Exit Sub
        End If

        ' Selection moves up one row unless it is already the first data row. Row 3 becomes 2, and
        ' Row 1 stays at 1.
        If MSHFlexGrid1.Row - 1 > 0 Then
            MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
            Call MSHFlexGrid_Hanten(Me.MSHFlexGrid1, MSHFlexGrid1.Row, Me.GridRow1)
        End If

        Me.Text1.Focus()
    End Sub
    ''' <summary>
    ''' Clears the link shown for the selected attachment row after a Yes answer.
    ''' </summary>
    Private Sub TSMenuItemDel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemDel2.Click

        Dim Rt As DialogResult

        Dim Str1 As String = "ファイル[ " & LinkLabel1.Text & " ]を削除します。よろしいですか？"
        Rt = MessageBox.Show(Str1, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Not (Rt = System.Windows.Forms.DialogResult.Yes) Then
            Exit Sub
        End If

        LinkLabel1.Text = vbNullString
        Me.lblLinkFile.Text = vbNullString

        ' This handler only changes grid cells and labels for the selected file row. Column 4,
        ' the link saved with the entry, is emptied.
        Me.MSHFlexGrid2.TextMatrix(Me.MSHFlexGrid2.Row, 4) = vbNullString
        Call Pic_Clear()
        ' The cell picture is cleared first and then replaced by Picture4's image.
        Me.MSHFlexGrid2.CellPicture = Nothing
        Me.MSHFlexGrid2.CellPicture = Me.Picture4.Image
        ' The cancel button is enabled, so the change can still be undone.
        Me.CancelB.Enabled = True

    End Sub
    Private Sub MSHFlexGrid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Scroll
        Call ScrollCheck(MSHFlexGrid1)
    End Sub
    ''' <summary>
    ''' Keeps the selected row inside the 24 visible rows starting at TopRow. With TopRow 10, a Row
    ''' of 5 becomes 10 and a Row of 40 becomes 33, and each move reloads the editors. A row already
    ''' in view is only marked again.
    ''' </summary>
    Private Sub ScrollCheck(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        With MsFlexGrid
            If (.Row - .TopRow) < 0 Then
                .Row = .TopRow
                Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, Me.GridRow1)
                Call RCard_Set()
            ElseIf ((.Row - .TopRow) > 23) Then
                .Row = .TopRow + 23
                Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, Me.GridRow1)
                Call RCard_Set()
            Else
                Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, Me.GridRow1)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Closes the form reached through My.Forms.MDIFEL instead of this form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        My.Forms.MDIFEL.Close()
    End Sub
    ''' <summary>
    ''' Fills the facility name combo and code combo from the same query rows in one loop, so index
    ''' i refers to the same facility in both. Only rows whose 選択 is 1 are loaded.
    ''' </summary>
    Private Sub Combo_Read()
        Dim i As Integer
        Dim oComm As OleDbCommand
        Dim oDA As New OleDbDataAdapter
        Dim oDT As New DataTable

        Me.ComboS1.Items.Clear()  '施設コンボクリア
        Me.ComboSC1.Items.Clear() '施設コード用コンボクリア

        oComm = oConn.CreateCommand
        Try

            oComm.CommandText = "SELECT 施設マスタ.コード, 施設マスタ.名称 FROM 施設マスタ WHERE 選択 = 1 ORDER BY 施設マスタ.コード"

            oDA.SelectCommand = oComm
            oDA.Fill(oDT)

            If oDT.Rows.Count > 0 Then
                For i = 0 To oDT.Rows.Count - 1
                    ComboS1.Items.Add(oDT.Rows(i).Item(1))
                    ComboSC1.Items.Add(oDT.Rows(i).Item(0))
                Next
            End If

            ' The drop-down shows at most 10 items, e.g. 14 facilities show 10 at a time and 4
            ' facilities show 4.
            If Me.ComboSC1.Items.Count > 0 Then
                If Me.ComboS1.Items.Count > 10 Then
                    Me.ComboS1.MaxDropDownItems = 10
                Else
                    Me.ComboS1.MaxDropDownItems = Me.ComboS1.Items.Count
                End If
                Me.ComboS1.Enabled = True
            Else
                Me.ComboS1.Enabled = False
                Me.ComboB1.Items.Clear()
                Me.ComboB1.Enabled = False
                Me.FirstB1.Enabled = False
                Me.PrevB1.Enabled = False
                Me.NextB1.Enabled = False
                Me.LastB1.Enabled = False
                Me.ComboK1.Items.Clear()
                Me.ComboK1.Enabled = False
                Me.FirstB2.Enabled = False
                Me.PrevB2.Enabled = False
                Me.NextB2.Enabled = False
                Me.LastB2.Enabled = False
                Me.PanelList.Enabled = False
                Me.PanelTitle.Enabled = False
                Me.PanelData.Enabled = False
                Me.ClsButton.Enabled = False
                Me.AddButton.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show("データの取込みに失敗しました。(E815)" + vbCrLf + ex.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The table, adapter and command are disposed on both the success and error paths.
        oDT.Dispose()
        oDA.Dispose()
        oComm.Dispose()
    End Sub
    ''' <summary>
    ''' Fills three equipment combos in step, index by index: names, category codes and equipment
    ''' codes. It runs only after Combo_Read has filled the facility code combo.
    ''' </summary>
    Private Sub Combo_SetubiRead(ByRef SisetuCode As String)

        Dim i As Integer
        Dim oComm As OleDbCommand
        Dim oDA As New OleDbDataAdapter
        Dim oDT As New DataTable

        oComm = oConn.CreateCommand

        If Me.ComboSC1.Items.Count = 0 Then
            GoTo ErrSet
        End If

        Me.ComboB1.Items.Clear()  '設備コンボクリア
        Me.ComboBC1.Items.Clear()  '設備分類コード用コンボクリア
        Me.ComboB01.Items.Clear() '設備コード用コンボクリア

        Try
            ' 選択した施設に対する設備コード、設備名称、大分類コードを取り出す。
            oComm.CommandText = "SELECT 設備機器連結.設備コード, 設備小分類.詳細名, 設備小分類.大分類コード FROM ((設備機器連結 INNER JOIN 施設マスタ ON 設備機器連結.施設コード = 施設マスタ.コード) LEFT JOIN 設備小分類 ON 設備機器連結.設備コード = 設備小分類.コード) "
            oComm.CommandText = oComm.CommandText & "LEFT JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード "
            oComm.CommandText = oComm.CommandText & "WHERE (設備機器連結.施設コード=@scode) AND (施設マスタ.選択=1) AND (設備小分類.選択=1) AND (設備マスタ.選択=1) "
            ' Only link rows whose device code is null or empty are taken, so each row names a
            ' piece of equipment and not a device under it.
            oComm.CommandText = oComm.CommandText & "AND (設備機器連結.機器コード Is Null Or 設備機器連結.機器コード='')"

            ' OleDb commands bind parameters by position, so this single parameter fills the one
            ' placeholder.
            oComm.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
            oComm.Parameters("@scode").Value = SisetuCode

            oDA.SelectCommand = oComm
            oDA.Fill(oDT)

            If oDT.Rows.Count = 0 Then
                GoTo ErrSet
            End If

            For i = 0 To oDT.Rows.Count - 1
                Me.ComboB1.Items.Add(oDT.Rows(i).Item(1))
                Me.ComboBC1.Items.Add(oDT.Rows(i).Item(2))
                Me.ComboB01.Items.Add(oDT.Rows(i).Item(0))
            Next

            ' A blank entry is appended to all three lists, at the same index in each, so the
            ' lists stay aligned.
            Me.ComboB1.Items.Add("")
            Me.ComboBC1.Items.Add("")
            Me.ComboB01.Items.Add("")

        Catch ex As Exception
            MessageBox.Show("データの取込みに失敗しました。(E816)" + vbCrLf + ex.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ErrSet
        End Try
        If Me.ComboB1.Items.Count = 0 Then
            GoTo ErrSet
        ElseIf Me.ComboB1.Items.Count > 10 Then
            Me.ComboB1.MaxDropDownItems = 10
        Else
            Me.ComboB1.MaxDropDownItems = Me.ComboB1.Items.Count
        End If

        ' The first entry is selected in all three combos together, keeping their indexes equal.
        Me.ComboB1.SelectedIndex = 0
        Me.ComboBC1.SelectedIndex = 0
        Me.ComboB01.SelectedIndex = 0

        Me.ComboB1.Enabled = True
        Me.FirstB1.Enabled = True
        Me.PrevB1.Enabled = True
        Me.NextB1.Enabled = True
        Me.LastB1.Enabled = True

        Me.AddButton.Enabled = True
        oDT.Dispose()
        oDA.Dispose()
        oComm.Dispose()
        Exit Sub
' Reached on an empty facility list, an empty result or a query error. It clears and disables both
' the equipment and device controls and the add button, because devices depend on the chosen
' equipment.
ErrSet:
        oDT.Dispose()
        oDA.Dispose()
        oComm.Dispose()
        Me.ComboB1.Items.Clear()
        Me.ComboB1.Enabled = False
        Me.FirstB1.Enabled = False
        Me.PrevB1.Enabled = False
        Me.NextB1.Enabled = False
        Me.LastB1.Enabled = False
        Me.ComboK1.Items.Clear()
        Me.ComboK1.Enabled = False
        Me.FirstB2.Enabled = False
        Me.PrevB2.Enabled = False
        Me.NextB2.Enabled = False
        Me.LastB2.Enabled = False
        Me.AddButton.Enabled = False
    End Sub
    ''' <summary>
    ''' Fills the device name, category-code and device-code combos for one facility and equipment
    ''' pair. It runs only after the equipment code combo has entries.
    ''' </summary>
    Private Sub Combo_KikiRead(ByRef SisetuCode As String, ByRef SetubiCode As String)

        Dim i As Integer
        Dim oComm As OleDbCommand
        Dim oDA As New OleDbDataAdapter
        Dim oDT As New DataTable

        oComm = oConn.CreateCommand
        If Me.ComboB01.Items.Count = 0 Then
            GoTo ErrSet
        End If

        Me.ComboK1.Items.Clear()  '機器コンボクリア
        Me.ComboKC1.Items.Clear()  '機器分類コード用コンボクリア
        Me.ComboK01.Items.Clear() '機器コード用コンボクリア

        Try
            ' 選択した施設・設備に対する機器コード、機器名を取り出す。
            oComm.CommandText = "SELECT 設備機器連結.機器コード, 機器小分類.詳細名, 機器小分類.大分類コード FROM ((((設備機器連結 INNER JOIN 施設マスタ ON 設備機器連結.施設コード = 施設マスタ.コード) "
            oComm.CommandText = oComm.CommandText & "LEFT JOIN 設備小分類 ON 設備機器連結.設備コード = 設備小分類.コード) "
            oComm.CommandText = oComm.CommandText & "LEFT JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード) "
            oComm.CommandText = oComm.CommandText & "LEFT JOIN 機器小分類 ON 設備機器連結.機器コード = 機器小分類.コード) "
            oComm.CommandText = oComm.CommandText & "LEFT JOIN 機器マスタ ON 機器小分類.大分類コード = 機器マスタ.コード "
            ' The two placeholders are filled in the order the parameters are added, facility code
            ' first and then equipment code.
            oComm.CommandText = oComm.CommandText & "WHERE (((設備機器連結.施設コード)=@scode) AND ((設備機器連結.設備コード)=@bcode) "
            oComm.CommandText = oComm.CommandText & "AND ((施設マスタ.選択)=1) AND ((設備小分類.選択)=1) AND ((設備マスタ.選択)=1) "
            oComm.CommandText = oComm.CommandText & "AND ((機器小分類.選択)=1) AND ((機器マスタ.選択)=1))"

            oComm.Parameters.Add(New System.Data.OleDb.OleDbParameter("@scode", System.Data.OleDb.OleDbType.Char, 3))
            oComm.Parameters("@scode").Value = SisetuCode

            oComm.Parameters.Add(New System.Data.OleDb.OleDbParameter("@bcode", System.Data.OleDb.OleDbType.Char, 3))
            oComm.Parameters("@bcode").Value = SetubiCode

            oDA.SelectCommand = oComm
            oDA.Fill(oDT)

            If oDT.Rows.Count = 0 Then
                GoTo ErrSet
            End If

            For i = 0 To oDT.Rows.Count - 1
                Me.ComboK1.Items.Add(oDT.Rows(i).Item(1))
                Me.ComboKC1.Items.Add(oDT.Rows(i).Item(2))
                Me.ComboK01.Items.Add(oDT.Rows(i).Item(0))
            Next

            ' As in the equipment lists, a blank entry at the same index ends each device list.
            Me.ComboK1.Items.Add("")
            Me.ComboKC1.Items.Add("")
            Me.ComboK01.Items.Add("")

        Catch ex As Exception
            MessageBox.Show("データの取込みに失敗しました。(E817)" + vbCrLf + ex.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ErrSet
        End Try
        If Me.ComboK1.Items.Count > 0 Then
            Me.ComboK1.Enabled = True
            Me.FirstB2.Enabled = True
            Me.PrevB2.Enabled = True
            Me.NextB2.Enabled = True
            Me.LastB2.Enabled = True
        Else
            GoTo ErrSet
        End If

        ' Each combo is set to its first entry on its own, after its own count check, and the
        ' drop-down is capped at 10 as in the other readers.
        If Me.ComboK1.Items.Count > 0 Then
            Me.ComboK1.SelectedIndex = 0
        End If
        If Me.ComboKC1.Items.Count > 0 Then
            Me.ComboKC1.SelectedIndex = 0
        End If
        If Me.ComboK01.Items.Count > 0 Then
            Me.ComboK01.SelectedIndex = 0
        End If
        If Me.ComboK1.Items.Count > 0 Then
            If Me.ComboK1.Items.Count > 10 Then
                Me.ComboK1.MaxDropDownItems = 10
            Else
                Me.ComboK1.MaxDropDownItems = Me.ComboK1.Items.Count
            End If
        End If

        oDT.Dispose()
        oDA.Dispose()
        oComm.Dispose()
        Exit Sub

' On failure only the device controls are reset. The equipment combo and the add button keep their
' state.
ErrSet:
        oDT.Dispose()
        oDA.Dispose()
        oComm.Dispose()
        Me.ComboK1.Items.Clear()
        Me.ComboK1.Enabled = False
        Me.FirstB2.Enabled = False
        Me.PrevB2.Enabled = False
        Me.NextB2.Enabled = False
        Me.LastB2.Enabled = False
    End Sub
End Class
