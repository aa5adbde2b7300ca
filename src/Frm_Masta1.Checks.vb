' Drives the two-tab master form: it asks to save on close, switches tabs and moves through the
' two grids from the keyboard and mouse wheel, and checks entries before they are saved or
' deleted. Text1 has the focus for browsing. Its key and wheel events go to EditKeyCode, which
' moves the grid row and then calls MCheckMove to place that tab's floating checkbox over the new
' row. SSTab1.SelectedIndex picks the grid, the GridRow slot, the fChange flag and the MCheckBoxs
' entry that every routine works on. The check functions return a result and leave the message for
' the user in the shared cMsg.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Friend Class Frm_Masta1
    Inherits System.Windows.Forms.Form

    '更新時変数

    Private Sub Frm_Masta1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The button is cleared first, so a No answer does not reload the grids of the closed
        ' window (as when the toolbar button closes it).
        MDIFEL.ToolStripButton3.Checked = False
        '変更されていれば保存確認
        Call Frm_DataChanged()

        'フォームを閉じる
        MDIFEL.ToolStripMenuItem3.Enabled = True

        'プリンターの設定を元に戻す
        PrintDocument1.DefaultPageSettings.Landscape = DefaultLandscape
    End Sub
    ''' <summary>
    ''' Builds one status line per set from fChange(0) and fChange(1) and asks only when at least
    ''' one is set. On Yes it saves each changed set in order. On No, and only while
    ''' ToolStripButton3 is still checked, it reloads the changed grids.
    ''' </summary>
    Private Sub Frm_DataChanged()
        ' Only Cond(0) and Cond(1) are filled and joined into the message; the third slot is never
        ' used.
        Dim Cond(2) As String, cHead As Boolean
        Dim i As Short, Msg As String

        cHead = False

        ' A changed set gets a filled square and an unchanged one an empty square. For example,
        ' fChange(0)=True and fChange(1)=False give a "■ … 変更あり" line followed by a "□ … 変更なし"
        ' line, and cHead becomes True.
        For i = 0 To 1 '0:小分, 1: 更新時に押されたボタンのtag値
            If fChange(i) Then
                Select Case i
                    Case 0
                        Cond(0) = "■ " & myStep2 & "小分類変更あり。" & vbCrLf
                    Case 1
                        Cond(1) = "■ " & myStep3 & "小分類変更あり。" & vbCrLf
                End Select
                cHead = True
            Else
                Select Case i
                    Case 0
                        Cond(0) = "□ " & myStep2 & "小分類変更なし。" & vbCrLf
                    Case 1
                        Cond(1) = "□ " & myStep3 & "小分類変更なし。" & vbCrLf
                End Select
            End If
        Next i

        ' Both tabs' save and cancel buttons are disabled before the question and are not enabled
        ' again here, so the Ctrl+W and Ctrl+Q shortcuts, which test Enabled, do nothing
        ' afterwards.
        If cHead Then
            SaveButton0.Enabled = False
            CancellButton0.Enabled = False
            SaveButton1.Enabled = False
            CancellButton1.Enabled = False
            Msg = "【 " & Me.Text & " 】" & vbCrLf & vbCrLf & Cond(0) & Cond(1) & "保存しますか？"
            If MessageBox.Show(Msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                For i = 0 To 1
                    If fChange(i) Then
                        ' A failed Hozon ends the routine at once and leaves that flag True. If
                        ' set 0 fails, set 1 is never tried.
                        If Not Hozon(i) Then Exit Sub
                        fChange(i) = False
                    End If
                Next i
            ElseIf MDIFEL.ToolStripButton3.Checked Then
                '更新しない時は、再表示
                For i = 0 To 1
                    ' Hanten is called with row 0 first and the remembered row second, the reverse
                    ' of the tab-change call. Set_Grid then refills the grid and MCheckMove puts
                    ' the checkbox back before the flag is cleared.
                    If fChange(i) Then
                        Select Case i
                            Case 0
                                Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
                                Call Set_Grid1()
                                Call MCheckMove(MSHFlexGrid1)
                                fChange(i) = False
                            Case 1
                                Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
                                Call Set_Grid2()
                                Call MCheckMove(MSHFlexGrid2)
                                fChange(i) = False
                        End Select
                    End If
                Next i
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancelling Deselecting keeps the current tab while the update frame is open, so the edit
    ''' fields stay tied to the grid they were loaded from.
    ''' </summary>
    Private Sub SSTab1_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles SSTab1.Deselecting
        'タブ変換前
        If UpdFrame.Visible Then e.Cancel = True   '更新時はタブ画面変更   禁止
    End Sub
    ''' <summary>
    ''' Ctrl shortcuts also work while the tab strip itself has the focus.
    ''' </summary>
    Private Sub SSTab1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SSTab1.KeyDown
        If e.Control Then Call CtrlButton_Down(e)
    End Sub
    ''' <summary>
    ''' Shows the category combo and label of the chosen tab and highlights its remembered row.
    ''' Focus then goes back to Text1 so arrow keys and the wheel keep driving the grid.
    ''' </summary>
    Private Sub SSTab1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        'タブ選択        
        Select Case SSTab1.SelectedIndex
            Case 0 '履歴設備 
                Combo10.Visible = True
                Combo20.Visible = False
                Label5.Text = myStep2 & "（大分類）"
                ' Rows > 1 means the header plus at least one data row. An empty grid gets no
                ' highlight.
                If MSHFlexGrid1.Rows > 1 Then
                    ' GridRow 0 means no data row has been chosen yet, so the first data row is
                    ' used. For example, a fresh tab with 5 rows highlights row 1.
                    If GridRow(0) = 0 Then GridRow(0) = 1
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow(0), 0)
                End If
            Case 1     '機器  
                Combo10.Visible = False
                Combo20.Visible = True
                Label5.Text = myStep3 & "（大分類）"
                If MSHFlexGrid2.Rows > 1 Then
                    If GridRow(1) = 0 Then GridRow(1) = 1
                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, GridRow(1), 0)
                End If
        End Select
        Text1.Focus()
    End Sub
    ''' <summary>
    ''' Maps Ctrl key codes: S goes to tab 0, K goes to tab 1, A adds, W saves and Q cancels on the
    ''' current tab. The KeyEventArgs is passed on as the handlers' EventArgs. Save and cancel fire
    ''' only when their buttons are enabled, so a shortcut cannot bypass a disabled button.
    ''' </summary>
    Private Sub CtrlButton_Down(ByVal e As System.Windows.Forms.KeyEventArgs)
        'Ctrl＋Key
        Select Case CInt(e.KeyCode)
            Case 83 'S
                If SSTab1.SelectedIndex = 1 Then
                    SSTab1.SelectedIndex = 0
                End If
            Case 75 'K
                If SSTab1.SelectedIndex = 0 Then
                    SSTab1.SelectedIndex = 1
                End If
            Case 65 'A
                If SSTab1.SelectedIndex = 0 Then
                    Call AddButton0_Click(AddButton0, e)
                Else
                    Call AddButton1_Click(AddButton1, e)
                End If
            Case 87 'W
                If SSTab1.SelectedIndex = 0 Then
                    If SaveButton0.Enabled Then Call SaveButton0_Click(SaveButton0, e)
                Else
                    If SaveButton1.Enabled Then Call SaveButton1_Click(SaveButton1, e)
                End If
            Case 81 'Q
                If SSTab1.SelectedIndex = 0 Then
                    If CancellButton0.Enabled Then Call CancellButton0_Click(CancellButton0, e)
                Else
                    If CancellButton1.Enabled Then Call CancellButton1_Click(CancellButton1, e)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Text1 only receives keys. PageUp, Left and Up move up one row; PageDown, Right and Down move
    ''' down one row; Enter opens the update and Delete runs the delete menu. Because the arrow
    ''' cases come first, Ctrl+arrow moves the row rather than reaching CtrlButton_Down.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Select Case e.KeyCode
            Case 33, 37, 38 'pageUp,←,↑   
                Select Case SSTab1.SelectedIndex
                    Case 0
                        Call EditKeyCode(MSHFlexGrid1, 0)
                    Case 1
                        Call EditKeyCode(MSHFlexGrid2, 0)
                End Select
            Case 34, 39, 40 'pageDown,→,↓

                Select Case SSTab1.SelectedIndex
                    Case 0
                        Call EditKeyCode(MSHFlexGrid1, 1)
                    Case 1
                        Call EditKeyCode(MSHFlexGrid2, 1)
                End Select
            Case 13
                Call TSMenuItemUpd_Click(TSMenuItemUpd, e) '更新
            Case 46
                Call TSMenuItemDel_Click(TSMenuItemDel, e) '削除
            Case Else
                If e.Control Then Call CtrlButton_Down(e)
        End Select
    End Sub
    ''' <summary>
    ''' KeyAscii is overwritten with 0 before use, so every typed character becomes Chr(0) and is
    ''' marked handled. Text1 never shows typed text.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        KeyAscii = 0
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' A positive wheel delta (rolling away from the user) moves up one row, like the Up key. Zero
    ''' or negative deltas move down.
    ''' </summary>
    Private Sub Text1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseWheel
        'マウスホイール
        If e.Delta > 0 Then
            Select Case SSTab1.SelectedIndex
                Case 0
                    Call EditKeyCode(MSHFlexGrid1, 0) '上へ
                Case 1
                    Call EditKeyCode(MSHFlexGrid2, 0) '上へ
            End Select
        Else
            Select Case SSTab1.SelectedIndex
                Case 0
                    Call EditKeyCode(MSHFlexGrid1, 1) '下へ
                Case 1
                    Call EditKeyCode(MSHFlexGrid2, 1) '下へ
            End Select
        End If
    End Sub
    ''' <summary>
    ''' KeyUpDn 0 moves up and any other value moves down. Both directions wrap, and both call
    ''' Hanten with the new row and the remembered row, then MCheckMove. The scrolling arithmetic
    ''' assumes 19 data rows fit in the visible area.
    ''' </summary>
    Private Sub EditKeyCode(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef KeyUpDn As Short)
        'KeyDown-KeyPress
        Dim Ret_Pointed As System.Drawing.Point = New System.Drawing.Point(0, 0)
        With MsFlexGrid
            If KeyUpDn = 0 Then 'PageUP
                ' Rows > 2 needs at least two data rows. With a single row there is nowhere to
                ' move, so nothing happens.
                If .Rows > 2 Then
                    If .Row > .FixedRows Then
                        .Row = .Row - 1
                        If .Row < .TopRow Then .TopRow = .TopRow - 1
                    Else
                        ' Moving up from the first data row wraps to the last row and scrolls so
                        ' the last 19 rows show. For example, Rows = 30 gives Row 29 and TopRow
                        ' 11, so rows 11 to 29 are visible.
                        .Row = .Rows - 1
                        If .Rows > 19 Then .TopRow = .Rows - 19
                    End If
                    Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow(SSTab1.SelectedIndex))
                    Call MCheckMove(MsFlexGrid)
                End If
            Else 'PageDown
                If .Rows > 2 Then
                    If .Row < .Rows - 1 Then
                        .Row = .Row + 1
                        ' The window is scrolled by one only when the new row passes the 19th
                        ' visible line. For example, TopRow 1 and Row 20 gives TopRow 2.
                        If .Row > .TopRow + 18 Then .TopRow = .TopRow + 1
                    Else
                        ' Moving down past the last row wraps to the first data row and scrolls
                        ' back to the top.
                        .Row = 1
                        .TopRow = 1
                    End If
                    Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow(SSTab1.SelectedIndex))
                    Call MCheckMove(MsFlexGrid)
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Moves the current tab's single checkbox so it sits on the grid's current row, and sets its
    ''' tick from column 7 of that row ("1" means ticked). The X position is kept and only Y follows
    ''' the row.
    ''' </summary>
    Private Sub MCheckMove(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        'チェックボックス移動
        Dim P_Pointed As System.Drawing.Point = New System.Drawing.Point(0, 0)
        '最小化している最中だとWidthが0になっているのでこれをしないとParamErrorが起こる
        SuspendLayout()
        Dim I_Pointed As New Point
        Dim Rect1 As Rectangle
        Dim P_Point1 As Point, P_Point2 As Point

        With MsFlexGrid
            ' A negative difference means the current row is scrolled above the visible area, so
            ' the checkbox is hidden instead of being drawn outside the grid.
            If .Row - .TopRow >= 0 Then
                P_Point1 = .PointToScreen(P_Pointed)
                Rect1 = .Bounds
                ' Rows are taken as 19 pixels high with a 10-pixel upward offset. For example,
                ' grid top 100, Row 5 and TopRow 3 give Y = 100 - 10 + 19 * 2 = 128.
                I_Pointed.Y = Rect1.Top - 10 + 19 * (.Row - .TopRow)
                P_Point2 = MCheckBoxs(SSTab1.SelectedIndex).Location
                MCheckBoxs(SSTab1.SelectedIndex).Location = New Point(P_Point2.X, I_Pointed.Y)
                If .get_TextMatrix(.Row, 7) = "1" Then
                    MCheckBoxs(SSTab1.SelectedIndex).Checked = True
                Else
                    MCheckBoxs(SSTab1.SelectedIndex).Checked = False
                End If
                MCheckBoxs(SSTab1.SelectedIndex).Visible = True
            Else
                MCheckBoxs(SSTab1.SelectedIndex).Visible = False
            End If
        End With
        ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Enter steps focus from Txt_name to Txt_kana, then to the current tab's category combo.
    ''' Escape cancels the whole update. The character is written back unchanged, so only a NUL
    ''' character is swallowed.
    ''' </summary>
    Private Sub Txt_kana_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_kana.KeyPress, Txt_name.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = AscW(e.KeyChar)
        If KeyAscii = 13 Then 'ｶｰｿﾙ移動
            If sender.Equals(Txt_kana) Then
                If SSTab1.SelectedIndex = 0 Then
                    Combo10.Focus()
                Else
                    Combo20.Focus()
                End If
            ElseIf sender.Equals(Txt_name) Then
                Txt_kana.Focus()
            End If
        End If
        If KeyAscii = 27 Then Call CancelB_Click(CancelB, e)
        e.KeyChar = ChrW(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves from either category combo to UpButton, which ends the Enter chain started in
    ''' the text boxes. Escape cancels the update as in the text boxes.
    ''' </summary>
    Private Sub Combo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Combo20.KeyPress, Combo10.KeyPress
        Dim KeyAscii As Short
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then  'ｶｰｿﾙ移動
            UpButton.Focus()
        End If
        If KeyAscii = 27 Then Call CancelB_Click(CancelB, e)
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Undoes the update state: it hides the frame, unlocks the tab strip, and enables the grid and
    ''' add button of the current tab only. The other tab's controls are left as they are.
    ''' </summary>
    Private Sub CancelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        '更新取消
        UpdFrame.Visible = False
        SSTab1.Enabled = True
        If SSTab1.SelectedIndex = 0 Then
            MSHFlexGrid1.Enabled = True
            AddButton0.Enabled = True
        Else
            MSHFlexGrid2.Enabled = True
            AddButton1.Enabled = True
        End If
        Text1.Focus()
    End Sub
    ''' <summary>
    ''' Scans every data row of the current tab's grid for another code with the same name. Names
    ''' are compared exactly, including case and spaces. A row with the same code as lblCode is the
    ''' record being edited and is skipped. The first clash sets cMsg, brings that row into view and
    ''' highlights it, and makes the function return False.
    ''' </summary>
    Public Function Double_Check() As Boolean
        Dim retc As Boolean = True  '関数の戻り値
        Dim i As Integer
        Select Case SSTab1.SelectedIndex

            Case 0 '履歴小分類 
                ' The grid is disabled during the scan and enabled again on every path, including
                ' the early exit.
                MSHFlexGrid1.Enabled = False
                For i = 1 To MSHFlexGrid1.Rows - 1
                    If Txt_name.Text = MSHFlexGrid1.get_TextMatrix(i, 2) Then
                        If lblCode.Text <> MSHFlexGrid1.get_TextMatrix(i, 1) Then
                            cMsg = "小分類名称がコード[ " & MSHFlexGrid1.get_TextMatrix(i, 1) & " ]と重複しています。"
                            retc = False
                            ' Scrolls only when the clashing row is outside the visible range, and
                            ' puts it one line below the top. For example, i = 30 with TopRow 1
                            ' gives TopRow 29; i = 1 gives TopRow 1.
                            If i < MSHFlexGrid1.TopRow Or i > MSHFlexGrid1.TopRow + 20 Then
                                If i > 1 Then
                                    MSHFlexGrid1.TopRow = i - 1
                                Else
                                    MSHFlexGrid1.TopRow = i
                                End If
                            End If
                            Call MSHFlexGrid_Hanten(MSHFlexGrid1, i, GridRow(SSTab1.SelectedIndex))
                            Call MCheckMove(MSHFlexGrid1)
                            MSHFlexGrid1.Enabled = True
                            Exit For
                        End If
                    End If
                Next i
                MSHFlexGrid1.Enabled = True
            Case 1 '機器
                MSHFlexGrid2.Enabled = False
                For i = 1 To MSHFlexGrid2.Rows - 1
                    If Txt_name.Text = MSHFlexGrid2.get_TextMatrix(i, 2) Then
                        If lblCode.Text <> MSHFlexGrid2.get_TextMatrix(i, 1) Then
                            cMsg = "小分類名称がコード[ " & MSHFlexGrid2.get_TextMatrix(i, 1) & " ]と重複しています。"
                            retc = False
                            If i < MSHFlexGrid2.TopRow Or i > MSHFlexGrid2.TopRow + 20 Then
                                If i > 1 Then
                                    MSHFlexGrid2.TopRow = i - 1
                                Else
                                    MSHFlexGrid2.TopRow = i
                                End If
                            End If
                            Call MSHFlexGrid_Hanten(MSHFlexGrid2, i, GridRow(SSTab1.SelectedIndex))
                            Call MCheckMove(MSHFlexGrid2)
                            MSHFlexGrid2.Enabled = True
                            Exit For
                        End If
                    End If
                Next i
                MSHFlexGrid2.Enabled = True
        End Select
        Text1.Focus()
        Double_Check = retc
    End Function
    ''' <summary>
    ''' Returns 0 when the code in column 1 of the current row is unused. Otherwise it returns 1
    ''' (set 0 code in the link table), 3 (set 0 code in history), 2 (set 1 code in the link table)
    ''' or 4 (set 1 code in history). The link table is checked before history. A failed check
    ''' shows E305 and returns -1.
    ''' </summary>
    Public Function Del_Check() As Integer
        '削除時チェック
        Dim retCount As Integer = 0  '戻り值
        ' Counts uses of the current row's code in two tables, stopping at the first non-zero
        ' count. The first table's counts are cast to Integer from the ExecuteScalar result.
        Dim cmd As OleDbCommand = oConn.CreateCommand
        Dim wkRecordCount As Integer
        Try

            'チェック用コネクション
            cmd = oConn.CreateCommand
            Select Case SSTab1.SelectedIndex
                Case 0  '履歴設備（外の設備or履歴データに設備コードがあれば削除できない）
                    cmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結 WHERE 設備コード = @keycode"
                    ' The key is sent as a three-character Char parameter taken from column 1 of
                    ' the selected grid row.
                    cmd.Parameters.Add(New Data.OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd.Parameters("@keycode").Value = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 1)
                    wkRecordCount = cmd.ExecuteScalar
                    If wkRecordCount > 0 Then
                        retCount = 1
                        GoTo Exit_Function
                    End If
                    cmd.CommandText = "SELECT COUNT(*) FROM 履歴データ WHERE 設備コード = @keycode"
                    ' The same command object is reused, so the parameter list is cleared before
                    ' @keycode is added again. This leaves only one parameter on the command.
                    cmd.Parameters.Clear()
                    cmd.Parameters.Add(New Data.OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd.Parameters("@keycode").Value = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 1)
                    wkRecordCount = cmd.ExecuteScalar
                    If wkRecordCount > 0 Then
                        retCount = 3
                        GoTo Exit_Function
                    End If

                Case 1  '機器（外の機器or履歴データに設備コードがあれば削除できない）
                    cmd.CommandText = "SELECT COUNT(*) FROM 設備機器連結 WHERE 機器コード = @keycode"
                    cmd.Parameters.Add(New Data.OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd.Parameters("@keycode").Value = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 1)
                    wkRecordCount = cmd.ExecuteScalar
                    If wkRecordCount > 0 Then
                        retCount = 2
                        GoTo Exit_Function
                    Else
                        cmd.CommandText = "SELECT COUNT(*) FROM 履歴データ WHERE 機器コード = @keycode"
                        cmd.Parameters.Clear()
                        cmd.Parameters.Add(New Data.OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                        cmd.Parameters("@keycode").Value = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 1)
                        wkRecordCount = cmd.ExecuteScalar
                        If wkRecordCount > 0 Then
                            retCount = 4
                            GoTo Exit_Function
                        End If
                    End If
            End Select
' This label is reached both by the early GoTo jumps and by falling through with 0. An exception
' from any query skips it and turns the result into -1.
Exit_Function:
        Catch ex As Exception
            Dim msg As String = "内部処理ｴﾗｰが発生しました。(E305)" & vbCrLf & ex.Message
            MessageBox.Show(msg, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            retCount = -1
        End Try
        Return retCount

    End Function
    ''' <summary>
    ''' Same return codes as Del_Check, but checks the ledger data (設備データ for set 0, 機器データ
    ''' for set 1) instead of the link table. A failed check shows E307 and returns -1.
    ''' </summary>
    Public Function Del_Check2() As Integer
        '削除時チェック
        Dim retCount As Integer = 0  '戻り值
        'チェック用コネクション
        Dim cmd As OleDbCommand = oConn.CreateCommand
        Dim wkRecordCount As Integer
        Try

            ' Follows the same order and jumps as Del_Check, except that the first query for each
            ' set counts rows in that set's own data table.
            Select Case SSTab1.SelectedIndex
                Case 0  '履歴設備（外の設備or履歴データに設備コードがあれば削除できない）
                    cmd.CommandText = "SELECT COUNT(*) FROM 設備データ WHERE 設備コード = @keycode"
                    cmd.Parameters.Add(New Data.OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd.Parameters("@keycode").Value = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 1)

                    wkRecordCount = cmd.ExecuteScalar

                    If wkRecordCount > 0 Then
                        retCount = 1
                        GoTo Exit_Function
                    End If
                    cmd.CommandText = "SELECT COUNT(*) FROM 履歴データ WHERE 設備コード = @keycode"
                    cmd.Parameters.Clear()
                    cmd.Parameters.Add(New Data.OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd.Parameters("@keycode").Value = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 1)
                    wkRecordCount = cmd.ExecuteScalar
                    If wkRecordCount > 0 Then
                        retCount = 3
                        GoTo Exit_Function
                    End If

                Case 1  '機器（外の機器or履歴データに設備コードがあれば削除できない）
                    ' For set 1, a count found in 機器データ returns 2 before 履歴データ is queried.
                    cmd.CommandText = "SELECT COUNT(*) FROM 機器データ WHERE 機器コード = @keycode"
                    cmd.Parameters.Add(New Data.OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd.Parameters("@keycode").Value = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 1)
                    wkRecordCount = cmd.ExecuteScalar
                    If wkRecordCount > 0 Then
                        retCount = 2
                        GoTo Exit_Function
                    Else
                        cmd.CommandText = "SELECT COUNT(*) FROM 履歴データ WHERE 機器コード = @keycode"
                        cmd.Parameters.Clear()
                        cmd.Parameters.Add(New Data.OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                        cmd.Parameters("@keycode").Value = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 1)
                        wkRecordCount = cmd.ExecuteScalar
                        If wkRecordCount > 0 Then
                            retCount = 4
                            GoTo Exit_Function
                        End If
                    End If
            End Select
Exit_Function:
        Catch ex As Exception
            Dim msg As String = "内部処理ｴﾗｰが発生しました。(E307)" & vbCrLf & ex.Message
            MessageBox.Show(msg, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            retCount = -1
        End Try
        Return retCount
    End Function
    ''' <summary>
    ''' Returns False and sets cMsg when the name is blank after trimming or longer than 20
    ''' characters. The length test counts untrimmed text, so surrounding spaces count toward the
    ''' limit. For example, 19 letters plus two spaces, 21 characters in all, fails.
    ''' </summary>
    Public Function CName_Check() As Boolean
        Dim retc As Boolean = True '戻り値
        If Len(Trim(Txt_name.Text)) = 0 Then
            cMsg = "名称を入力してください。"
            retc = False
        Else
            If Len(Txt_name.Text) > 20 Then
                cMsg = "名称の文字数が多すぎます。"
                retc = False
            End If
        End If
        Return retc
    End Function
    ''' <summary>
    ''' Requires a non-blank reading of at most 50 characters in which every character's Asc code
    ''' lies between 32 and 223. In the Japanese code page this admits printable ASCII and
    ''' half-width katakana (161 to 223). Full-width characters fall outside the range.
    ''' </summary>
    Public Function CKana_Check() As Boolean
        Dim retc As Boolean '戻り値
        Dim cAsc As String
        Dim i As Integer
        Dim cKatakana As String
        Dim nLength As Integer
        retc = True
        If Len(Trim(Txt_kana.Text)) = 0 Then
            cMsg = "ﾌﾘｶﾞﾅを入力してください。"
            retc = False
        Else
            If Len(Txt_kana.Text) > 50 Then
                cMsg = "ﾌﾘｶﾞﾅの文字数が多すぎます。"
                retc = False
            Else
                cKatakana = Txt_kana.Text
                nLength = Len(cKatakana)
                '２．カナ入力チェック
                For i = 1 To nLength
                    ' Mid without a length returns the rest of the string from position i, and Asc
                    ' reads only its first character, so each pass tests one character.
                    cAsc = Asc(Mid(cKatakana, i))
                    If Not (cAsc >= 32 And cAsc <= 223) Then
                        ' The first offending character is quoted in cMsg and the scan stops
                        ' there, so only one bad character is reported.
                        cMsg = "ﾌﾘｶﾞﾅ入力ｴﾗｰ(半角で入力)   ' " & Chr(cAsc) & " '"
                        retc = False
                        Exit For
                    End If
                Next
            End If
        End If
        Return retc
    End Function
End Class
