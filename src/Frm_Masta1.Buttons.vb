' Handles the buttons, menu items and mouse actions of a form with two tabs: tab 0 works on
' MSHFlexGrid1 (設備小分類) and tab 1 on MSHFlexGrid2 (機器小分類). Index 0 of GridRow, GridSort, TopClick
' and fChange belongs to grid 1 and index 1 to grid 2. Delete asks Del_Check before confirming and
' calling Touroku. Add picks the lowest free code and opens UpdFrame. Save and Cancel either call
' Hozon or reload the grid, then clear the change flag. The mouse handlers pass TopClick from
' mouse-down through scroll or double-click to mouse-up, and that order decides which row ends up
' selected.
Option Strict Off
Option Explicit On
Partial Friend Class Frm_Masta1
    Inherits System.Windows.Forms.Form

#Region "削除"

    '削除ボタン
    Private Sub TSMenuItemDel_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                             Handles TSMenuItemDel.Click
        ' Holds either the delete confirmation or one of the error texts; only an error text is
        ' still set when the Select below ends.
        Dim strMsgText As String = Nothing

        ' With only the header row left there is no code to delete; without this the header text
        ' would be offered as a code.
        Select Case SSTab1.SelectedIndex
            Case 0
                If MSHFlexGrid1.Rows < 2 Then Exit Sub
            Case 1
                If MSHFlexGrid2.Rows < 2 Then Exit Sub
        End Select

        ' Del_Check returns 0 when the current row may be deleted. 1 and 3 are a 設備小分類 code
        ' used in 設備機器連結 or in 履歴データ, 2 and 4 a 機器小分類 code used there (same order as
        ' E309 to E312 of UpButton_Click1).
        Dim scolse_err As Integer = Del_Check()
        Select Case scolse_err
            Case 0
                ' The code offered is column 1 of the current row of the grid on the active tab.
                Select Case SSTab1.SelectedIndex
                    Case 0
                        strMsgText = "コード[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1) & " ]のデータを削除します。よろしいですか？"
                    Case 1
                        strMsgText = "コード[ " & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 1) & " ]のデータを削除します。よろしいですか？"
                End Select
                If MessageBox.Show(strMsgText, "削除", MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    Touroku(3, e)           'DB削除
                    ' After the delete, the remembered row of this tab goes back to 0. A grid left
                    ' with only its header is disabled, so it cannot be clicked into while empty.
                    GridRow(SSTab1.SelectedIndex) = 0
                    Select Case SSTab1.SelectedIndex
                        Case 0
                            If MSHFlexGrid1.Rows < 2 Then
                                MSHFlexGrid1.Enabled = False
                            End If
                        Case 1
                            If MSHFlexGrid2.Rows < 2 Then
                                MSHFlexGrid2.Enabled = False
                            End If
                    End Select
                End If
                ' Cleared so that the error box after the Select stays hidden, whether the user
                ' answered Yes or No.
                strMsgText = Nothing
            Case 1
                ' Cases 1 and 3 always quote grid 1, and cases 2 and 4 grid 2, whichever tab is
                ' showing, following the pairing of Del_Check's codes.
                strMsgText = "コード[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1) & " ]は〔" & myStep1 & _
                             "〕に連結されているため" & vbCrLf & _
                             "削除できません。(E316)"
            Case 2
                strMsgText = "コード[ " & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 1) & " ]は〔" & myStep2 & _
                             "〕に連結されているため" & vbCrLf & _
                             "削除できません。(E317)"
            Case 3
                strMsgText = "コード[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1) & " ]は履歴で使用しているため" & vbCrLf & _
                             "削除できません。(E318)"
            Case 4
                strMsgText = "コード[ " & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 1) & " ]は履歴で使用しているため" & vbCrLf & _
                             "削除できません。(E319)"
            ' Any other result leaves at once, with no message and without moving the focus to
            ' Text1.
            Case Else
                Exit Sub
        End Select
        ' VB string comparison treats Nothing and "" as equal, so an empty text also skips the
        ' error box.
        If strMsgText <> Nothing Then
            MessageBox.Show(strMsgText, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Text1.Focus()
    End Sub

#End Region

#Region "更新フレーム"

    'タイトルバーmove処理
    Private Sub UpdFrame_MouseMove(ByVal sender As System.Object, _
                               ByVal e As System.Windows.Forms.MouseEventArgs) _
                               Handles UpdFrame.MouseMove, lblCode.MouseMove, Label1.MouseMove, Label2.MouseMove, Label3.MouseMove, Label4.MouseMove, Label5.MouseMove, UpdShape.MouseMove
        ' The Handles list covers the frame, its labels and its shape, so a left-button drag on
        ' any of them moves the whole frame.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Capture is released first; a non-client button-down on the caption (hit-test 2)
            ' then moves the frame with the mouse.
            ReleaseCapture()
            SendMessage(UpdFrame.Handle, WM_NCLBUTTONDOWN, 2, 0&)
        End If
    End Sub

    Private Sub Txt_name_TextChanged(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles Txt_name.TextChanged
        ' Emptying the name also drops the accumulated reading.
        If Len(Txt_name.Text) = 0 Then
            Txt_kana.Text = ""
        End If
    End Sub

    Private Sub clsFurigana_Converted(ByVal sender As Object, ByVal e As FELedger.IMEComp.ConvertedEventArgs) Handles clsTxt_nameFuri.Converted
        ' Only all-narrow readings are appended; they accumulate until the name is emptied.
        If IsNarrow(e.FuriganaString) = True Then
            Txt_kana.Text = Txt_kana.Text & e.FuriganaString
        End If
    End Sub

    '半角判断関数
    Private Function IsNarrow(ByVal s As String) As Boolean
        Dim i As Integer, sAsc As Integer
        ' Starts as True, so an empty string counts as narrow. Asc gives each character's
        ' code-page value, and the first value outside 0 to 255 marks the string as wide and ends
        ' the scan.
        IsNarrow = True
        For i = 1 To Len(s)
            sAsc = Asc(Mid(s, i, 1))
            '全角
            If sAsc < 0 Or sAsc > 255 Then
                IsNarrow = False
                Exit For
            End If
        Next
    End Function

#End Region

#Region "確定・ｷｬﾝｾﾙ・追加ﾎﾞﾀﾝ"

    '保存 設備小分類
    Private Sub SaveButton0_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles SaveButton0.Click
        ' The grid and both buttons are locked while the question is open and the save runs, so
        ' the rows cannot change under Hozon.
        MSHFlexGrid1.Enabled = False
        SaveButton0.Enabled = False
        CancellButton0.Enabled = False
        ' Button2 is the default, so Enter answers No and nothing is saved.
        If MessageBox.Show("データを保存します。よろしいですか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' A failed save (E315) keeps the change flag and the buttons, so it can be retried.
            If Hozon(0) Then
                fChange(0) = False
            Else
                SaveButton0.Enabled = True
                CancellButton0.Enabled = True
            End If
        Else
            SaveButton0.Enabled = True
            CancellButton0.Enabled = True
        End If
        ' The grid is always unlocked again; Save and Cancel stay disabled only after a successful
        ' save, when there is nothing left to save.
        MSHFlexGrid1.Enabled = True
        Text1.Focus()
    End Sub

    '保存 機器小分類
    Private Sub SaveButton1_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles SaveButton1.Click
        ' Same flow as SaveButton0_Click, for grid 2 with Hozon(1) and fChange(1).
        MSHFlexGrid2.Enabled = False
        SaveButton1.Enabled = False
        CancellButton1.Enabled = False
        If MessageBox.Show("データを保存します。よろしいですか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If Hozon(1) Then
                fChange(1) = False
            Else
                SaveButton1.Enabled = True
                CancellButton1.Enabled = True
            End If
        Else
            SaveButton1.Enabled = True
            CancellButton1.Enabled = True
        End If
        MSHFlexGrid2.Enabled = True
        Text1.Focus()
    End Sub

    Private Sub SaveButton0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveButton0.KeyDown
        ' Ctrl combinations pressed while a button has focus go to CtrlButton_Down, as on Text1.
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub

    Private Sub SaveButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveButton1.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub

    'ｷｬﾝｾﾙ 設備小分類
    Private Sub CancellButton0_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles CancellButton0.Click
        ' Same locking as Save. On Yes the edits are dropped and the change flag cleared, so Save
        ' and Cancel stay disabled; on No both come back.
        MSHFlexGrid1.Enabled = False
        SaveButton0.Enabled = False
        CancellButton0.Enabled = False
        If MessageBox.Show("変更した内容をｷｬﾝｾﾙしますか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' The grid is reloaded from the table, dropping unsaved edits.
            MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
            Set_Grid1()
            ' After the reload the 選択 check box is placed beside the selected row again.
            MCheckMove(MSHFlexGrid1)
            fChange(0) = False
        Else
            SaveButton0.Enabled = True
            CancellButton0.Enabled = True
        End If
        MSHFlexGrid1.Enabled = True
        Text1.Focus()
    End Sub

    'ｷｬﾝｾﾙ 機器小分類
    Private Sub CancellButton1_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles CancellButton1.Click
        ' Same flow as CancellButton0_Click, for grid 2 with GridRow(1), Set_Grid2 and fChange(1).
        MSHFlexGrid2.Enabled = False
        SaveButton1.Enabled = False
        CancellButton1.Enabled = False
        If MessageBox.Show("変更した内容をｷｬﾝｾﾙしますか？", "確認", MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
            Set_Grid2()
            MCheckMove(MSHFlexGrid2)
            fChange(1) = False
        Else
            SaveButton1.Enabled = True
            CancellButton1.Enabled = True
        End If
        MSHFlexGrid2.Enabled = True
        Text1.Focus()
    End Sub

    Private Sub CancellButton0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CancellButton0.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub

    Private Sub CancellButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CancellButton1.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub

    '追加 設備小分類
    Private Sub AddButton0_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles AddButton0.Click
        ' AddOk is True when code i is already in column 1; X walks the data rows.
        Dim i As Integer, AddOk As Boolean, X As Integer
        With MSHFlexGrid1
            .Visible = False
            .Col = 1
            ' The free-code search below needs the rows in ascending code order; GridSort records
            ' that the next header sort is descending.
            If .TopRow > 0 Then
                .Sort = 1
                GridSort(0) = 2
            End If
            .Visible = True
        End With
        ' Rows counts the header row as well, so this allows at most MaxCount - 2 data rows before
        ' the new entry.
        If MSHFlexGrid1.Rows < MaxCount Then
            ' The lowest code not yet used: 001, 002, 004 give 003; 001 to 003 give 004.
            lblCode.Text = MSHFlexGrid1.Rows.ToString("00#")
            For i = 1 To MSHFlexGrid1.Rows
                AddOk = False
                ' Every lower code has already been found, so in the ascending rows code i can
                ' only be at row i or later, and the scan starts there.
                For X = i To MSHFlexGrid1.Rows - 1
                    If i = Val(MSHFlexGrid1.TextMatrix(X, 1)) Then
                        AddOk = True
                        Exit For
                    End If
                Next
                If AddOk = False Then
                    lblCode.Text = i.ToString("00#")
                    Exit For
                End If
            Next
            ' The grid and the add button stay locked while UpdFrame is open for the new entry.
            MSHFlexGrid1.Enabled = False
            AddButton0.Enabled = False
            UpdFrame.BringToFront()
            UpdFrame.Visible = True
            Txt_name.Text = Nothing
            Txt_kana.Text = Nothing
            ' A new entry starts on the first 大分類, as after loading.
            If Combo10.Items.Count > 0 Then Combo10.SelectedIndex = 0
            UpButton.Text = "登録"
            Txt_name.Focus()
        Else
            Dim strMsgText As String = myStep2 & "小分類の件数が最大値を超えるため追加できません。(E320)"
            MessageBox.Show(strMsgText, "追加ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    '追加 機器小分類
    Private Sub AddButton1_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) _
                                 Handles AddButton1.Click
        Dim i As Integer, AddOk As Boolean, X As Integer
        ' Same steps as AddButton0_Click, for grid 2 with GridSort(1), Combo20, myStep3 and E321.
        With MSHFlexGrid2
            .Visible = False
            .Col = 1
            If .TopRow > 0 Then
                .Sort = 1
                GridSort(1) = 2
            End If
            .Visible = True
        End With
        If MSHFlexGrid2.Rows < MaxCount Then
            lblCode.Text = MSHFlexGrid2.Rows.ToString("00#")
            For i = 1 To MSHFlexGrid2.Rows
                AddOk = False
                For X = i To MSHFlexGrid2.Rows - 1
                    If i = Val(MSHFlexGrid2.TextMatrix(X, 1)) Then
                        AddOk = True
                        Exit For
                    End If
                Next
                If AddOk = False Then
                    lblCode.Text = i.ToString("00#")
                    Exit For
                End If
            Next
            MSHFlexGrid2.Enabled = False
            AddButton1.Enabled = False
            UpdFrame.BringToFront()
            UpdFrame.Visible = True
            Txt_name.Text = Nothing
            Txt_kana.Text = Nothing
            If Combo20.Items.Count > 0 Then Combo20.SelectedIndex = 0
            UpButton.Text = "登録"
            Txt_name.Focus()
        Else
            Dim strMsgText As String = myStep3 & "小分類の件数が最大値を超えるため追加できません。(E321)"
            MessageBox.Show(strMsgText, "追加ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub AddButton0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddButton0.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub

    Private Sub AddButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddButton1.KeyDown
        If e.Control = True Then
            CtrlButton_Down(e)
        End If
    End Sub

#End Region

#Region "グリッドのマウス・スクロール"

    ''' <summary>
    ''' Each press resets TopClick(0) to 0; a press on the header row, left of the scroll bar,
    ''' sets it to 1. The mouse-up and DblClick handlers branch on it.
    ''' </summary>
    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        ' The right-hand 18 pixels count as the scroll bar. With a width of 400, only a header
        ' press at x from 1 to 382 sets state 1.
        TopClick(0) = 0
        If MSHFlexGrid1.MouseRow = 0 Then
            If e.x > 0 And e.x <= MSHFlexGrid1.Width - 18 Then
                TopClick(0) = 1
            End If
        End If
        '---- MouseのX,Y位置を保存
        MousePointx = e.x
        MousePointy = e.y
    End Sub

    Private Sub MSHFlexGrid2_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid2.MouseDownEvent
        ' Same as MSHFlexGrid1_MouseDownEvent, for grid 2 and TopClick(1).
        TopClick(1) = 0
        If MSHFlexGrid2.MouseRow = 0 Then
            If e.x > 0 And e.x <= MSHFlexGrid2.Width - 18 Then
                TopClick(1) = 1
            End If
        End If
        '---- MouseのX,Y位置を保存
        MousePointx = e.x
        MousePointy = e.y
    End Sub

    ''' <summary>
    ''' A double-click on a data row opens it for a change. On the header row it sorts by the
    ''' clicked column, ascending and descending in turn (GridSort), and scrolls to the top. The
    ''' 選択 column shows only a picture, so it sorts by the hidden flag column 7 ('ｿｰﾄ用).
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DblClick
        '---- グリッドの最上段をダブルクリックしたとき
        If MousePointx > MSHFlexGrid1.Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅
        ' MousePointx is the position of the last mouse-down, so a double-click on the scroll bar
        ' does nothing.
        With MSHFlexGrid1
            ' While the current row is the header, as in a grid with no data rows, a double-click
            ' does nothing, even on the header row.
            If .Row = 0 Then Exit Sub
            If .MouseRow >= 1 Then           '第２行目以降
                ' A click below the last row (21 pixels a row) is ignored.
                If MousePointy > 21 * .Rows Then Exit Sub
                ' Opens the row through the change menu's handler, with that menu item as sender.
                Call TSMenuItemUpd_Click(TSMenuItemUpd, e)
            Else
                .Visible = False
                ' Scrolling to row 1 before the sort means the first row after sorting is the one
                ' in view.
                .TopRow = 1                                 '表示を最上位へ
                '<--- フレキシグリッド クリック時にソートする
                If .MouseCol = 6 Then
                    .Col = 7                                '選択はｿｰﾄ用の列で
                Else
                    .Col = .MouseCol
                End If
                ' GridSort holds the sort order to use now (1 ascending, 2 descending) and is
                ' flipped for the next time: with GridSort(0) = 2, this double-click sorts
                ' descending and the next one ascending.
                If .TopRow > 0 Then
                    .Sort = GridSort(0)
                    If GridSort(0) = 1 Then
                        GridSort(0) = 2
                    Else
                        GridSort(0) = 1
                    End If
                End If
                .Visible = True
                ' State 2 makes the following mouse-up select the top row.
                TopClick(0) = 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same as MSHFlexGrid1_DblClick, for grid 2 with GridSort(1) and TopClick(1).
    ''' </summary>
    Private Sub MSHFlexGrid2_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.DblClick
        '---- グリッドの最上段をダブルクリックしたとき
        If MousePointx > MSHFlexGrid2.Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅
        With MSHFlexGrid2
            If .Row = 0 Then Exit Sub
            If .MouseRow >= 1 Then           '第２行目以降
                If MousePointy > 21 * .Rows Then Exit Sub
                Call TSMenuItemUpd_Click(TSMenuItemUpd, e)
            Else
                .Visible = False
                .TopRow = 1                                 '表示を最上位へ
                '<--- フレキシグリッド クリック時にソートする
                If .MouseCol = 6 Then
                    .Col = 7                                '選択はｿｰﾄ用の列で
                Else
                    .Col = .MouseCol
                End If
                If .TopRow > 0 Then
                    .Sort = GridSort(1)
                    If GridSort(1) = 1 Then
                        GridSort(1) = 2
                    Else
                        GridSort(1) = 1
                    End If
                End If
                .Visible = True
                TopClick(1) = 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' On release: TopClick 0 selects the clicked data row, 2 the top row after a header sort,
    ''' 3 the bottom visible row after a drag from the header, and 1 (a header press) only moves
    ''' the focus. A right button shows ContextMenuStrip1 at the pointer. The 選択 check box is
    ''' then moved beside the selected row and set from its flag in column 7.
    ''' </summary>
    Private Sub MSFlexGrid1_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent
        Dim sPoint As Point = New Point(0, 0)        'MSFlexGrid場所
        Dim fPoint1 As Point = New Point(0, 0)       'メニュー表示基準（ｸﾘｯｸ位置）
        Dim fPoint2 As Point = New Point(0, 0)       'メニュー表示場所（画面左上からの位置）
        With MSHFlexGrid1
            '---- 右列のスクロール移動か？
            If e.x > .Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅

            Select Case TopClick(0)         '0:通常　1:ヘッダークリック　2:ソート後　3:ドラッグ
                Case 0
                    If .Rows > 1 Then
                        If e.y > 21 * .Rows Then Exit Sub   '行外クリックなら終了
                        If .MouseRow = 0 Then Exit Sub
                        ' Selects the row under the pointer and records it in GridRow(0).
                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, .MouseRow, GridRow(0))
                        Text1.Focus()                   'フォーカス移動（上段）
                        If e.button = 2 Then                        '右ボタン?
                            '---- 絶対座標取得
                            fPoint1 = .PointToScreen(sPoint)
                            fPoint2.X = fPoint1.X + e.x
                            fPoint2.Y = fPoint1.Y + e.y
                            .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                        End If
                        '---- 選択ﾁｪｯｸﾎﾞｯｸｽを選択行へ
                        Call MCheckMove(MSHFlexGrid1)
                    End If

                ' State 2 is not reset here; the next mouse-down sets TopClick back to 0.
                Case 2  '上段から表示させた場合
                    If .Rows > 1 Then
                        ' After a header sort TopRow is 1, so the first data row gets selected.
                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, .TopRow, GridRow(0))      '上段位置に移動
                        Text1.Focus()                   'フォーカス移動（上段）
                        If e.button = 2 Then                        '右ボタン?
                            fPoint1 = .PointToScreen(sPoint)
                            fPoint2.X = fPoint1.X + e.x
                            fPoint2.Y = fPoint1.Y + e.y
                            .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                        End If
                        Call MCheckMove(MSHFlexGrid1)
                    End If

                Case 3                      '２度目のﾀﾞﾌﾞﾙｸﾘｯｸの場合は移動
                    If .Rows > 1 Then
                        ' TopRow + 18 is the last of the 19 visible rows, limited to the last row:
                        ' with TopRow 10 and Rows 25, 28 is out of range and row 24 is chosen.
                        If .TopRow + 18 < .Rows Then
                            Call MSHFlexGrid_Hanten(MSHFlexGrid1, .TopRow + 18, GridRow(0))
                        Else
                            Call MSHFlexGrid_Hanten(MSHFlexGrid1, .Rows - 1, GridRow(0))
                        End If
                        Call MCheckMove(MSHFlexGrid1)
                    End If
                    Text1.Focus()       'フォーカス移動（上段）
                    TopClick(0) = 0

                Case 1          'ヘッダークリック時
                    Text1.Focus()       'フォーカス移動（上段）
                    TopClick(0) = 0

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Same as MSFlexGrid1_MouseUpEvent, for grid 2 with TopClick(1) and GridRow(1).
    ''' </summary>
    Private Sub MSFlexGrid2_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid2.MouseUpEvent
        Dim sPoint As Point = New Point(0, 0)        'MSFlexGrid場所
        Dim fPoint1 As Point = New Point(0, 0)       'メニュー表示基準（ｸﾘｯｸ位置）
        Dim fPoint2 As Point = New Point(0, 0)       'メニュー表示場所（画面左上からの位置）
        With MSHFlexGrid2
            '---- 右列のスクロール移動か？
            If e.x > .Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅

            Select Case TopClick(1)         '0:通常　1:ヘッダークリック　2:ソート後　3:ドラッグ
                Case 0
                    If .Rows > 1 Then
                        If e.y > 21 * .Rows Then Exit Sub   '行外クリックなら終了
                        If .MouseRow = 0 Then Exit Sub
                        Call MSHFlexGrid_Hanten(MSHFlexGrid2, .MouseRow, GridRow(1))
                        Text1.Focus()                   'フォーカス移動（上段）
                        If e.button = 2 Then                        '右ボタン?
                            '---- 絶対座標取得
                            fPoint1 = .PointToScreen(sPoint)
                            fPoint2.X = fPoint1.X + e.x
                            fPoint2.Y = fPoint1.Y + e.y
                            .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                        End If
                        '---- 選択ﾁｪｯｸﾎﾞｯｸｽを選択行へ
                        Call MCheckMove(MSHFlexGrid2)
                    End If

                Case 2  '上段から表示させた場合
                    If .Rows > 1 Then
                        Call MSHFlexGrid_Hanten(MSHFlexGrid2, .TopRow, GridRow(1))      '上段位置に移動
                        Text1.Focus()                   'フォーカス移動（上段）
                        If e.button = 2 Then                        '右ボタン?
                            fPoint1 = .PointToScreen(sPoint)
                            fPoint2.X = fPoint1.X + e.x
                            fPoint2.Y = fPoint1.Y + e.y
                            .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                        End If
                        Call MCheckMove(MSHFlexGrid2)
                    End If

                Case 3                      '２度目のﾀﾞﾌﾞﾙｸﾘｯｸの場合は移動
                    If .Rows > 1 Then
                        If .TopRow + 18 < .Rows Then
                            Call MSHFlexGrid_Hanten(MSHFlexGrid2, .TopRow + 18, GridRow(1))
                        Else
                            Call MSHFlexGrid_Hanten(MSHFlexGrid2, .Rows - 1, GridRow(1))
                        End If
                        Call MCheckMove(MSHFlexGrid2)
                    End If
                    Text1.Focus()       'フォーカス移動（上段）
                    TopClick(1) = 0

                Case 1          'ヘッダークリック時
                    Text1.Focus()       'フォーカス移動（上段）
                    TopClick(1) = 0

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Scroll events arrive between mouse-down and mouse-up, which is why the drag state is set
    ''' here and only acted on at release.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Scroll
        ' A scroll right after a header press (state 1) is a drag, state 3; the row is left alone.
        If TopClick(0) = 1 Then
            TopClick(0) = 3
            Exit Sub
        End If
        ' Otherwise the current row is pulled back into view and the 選択 check box follows it.
        ScrollCheck(MSHFlexGrid1)
        MCheckMove(MSHFlexGrid1)
    End Sub

    ''' <summary>
    ''' Same as MSHFlexGrid1_Scroll, for grid 2 and TopClick(1).
    ''' </summary>
    Private Sub MSHFlexGrid2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.Scroll
        If TopClick(1) = 1 Then
            TopClick(1) = 3
            Exit Sub
        End If
        ScrollCheck(MSHFlexGrid2)
        MCheckMove(MSHFlexGrid2)
    End Sub

    '選択行を表示範囲内に収める
    Private Sub ScrollCheck(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        With MsFlexGrid
            ' With only the header row there is no data row to keep in view.
            If .Rows < 2 Then Exit Sub
            ' Keeps the current row within the 19 rows from TopRow to TopRow+18.
            If (.Row - .TopRow) < 0 Then
                .Row = .TopRow
            ElseIf (.Row - .TopRow) > 18 Then
                .Row = .TopRow + 18
            End If
            ' The GridRow slot is chosen by the active tab index, so the grid passed in must be
            ' the one whose tab is showing.
            MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow(SSTab1.SelectedIndex))
        End With
    End Sub

#End Region

#Region "メニュー"

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        '終了 
        MDIFEL.Close()
    End Sub

    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        ' The current settings are kept in millimetres so a cancelled dialog can put them back.
        PriMarg.Landscape = PrintDocument1.DefaultPageSettings.Landscape
        ' Margins are in hundredths of an inch; multiplying by 0.254 gives millimetres, so 100
        ' becomes 25.4.
        PriMarg.Left = (0.254F * PrintDocument1.DefaultPageSettings.Margins.Left)
        PriMarg.Top = (0.254F * PrintDocument1.DefaultPageSettings.Margins.Top)
        PriMarg.Bottom = (0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom)
        PriMarg.Right = (0.254F * PrintDocument1.DefaultPageSettings.Margins.Right)

        Dim printSetDlg As New PageSetupDialog
        printSetDlg.Document = PrintDocument1
        printSetDlg.PageSettings.Landscape = PriMarg.Landscape
        ' The dialog's margins are set to ten times the millimetre figure, for example 254 for a
        ' 25.4 mm margin.
        printSetDlg.PageSettings.Margins.Left = PriMarg.Left * 10
        printSetDlg.PageSettings.Margins.Top = PriMarg.Top * 10
        printSetDlg.PageSettings.Margins.Right = PriMarg.Right * 10
        printSetDlg.PageSettings.Margins.Bottom = PriMarg.Bottom * 10

        ' On OK the print preview opens straight away with the chosen settings.
        If printSetDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintPreviewToolStripMenuItem_Click(sender, e)
        Else
            ' On Cancel, PrintDocument1's saved settings are written back, dividing by 0.254 to
            ' return to hundredths of an inch: 25.4 mm gives 100.
            PrintDocument1.DefaultPageSettings.Landscape = PriMarg.Landscape
            PrintDocument1.DefaultPageSettings.Margins.Left = PriMarg.Left / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Top = PriMarg.Top / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Bottom = PriMarg.Bottom / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Right = PriMarg.Right / 0.254F
        End If
    End Sub

#End Region

End Class
