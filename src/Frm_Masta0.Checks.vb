' Handles keyboard, mouse-wheel and input checks for a form with three tabs, where tab index 0, 1
' and 2 each pair with MSHFlexGrid1, 2 or 3, their own add, save and cancel buttons, a GridRow
' slot and an MCheckBoxs entry. Text1 discards every typed character but keeps focus, so its keys
' and wheel turns become row moves through EditKeyCode. EditKeyCode wraps at both ends of the
' grid, keeps a 19-row window in view and calls MCheckMove to place the current tab's checkbox
' level with the selected row. Ctrl combinations switch tabs or fire add, save and cancel for the
' current tab. CName_Check, CKana_Check and Double_Check validate Txt_name and Txt_kana and leave
' their message in cMsg. Del_Check counts rows in a dependent table that still use the selected
' code.
Partial Friend Class Frm_Masta0
    Inherits System.Windows.Forms.Form

    Private Sub SSTab1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        ' Row 0 is the header, so a grid needs more than one row before anything is selected; a
        ' GridRow slot still at 0 is moved to the first data row, row 1.
        Select Case SSTab1.SelectedIndex
            Case 0
                If MSHFlexGrid1.Rows > 1 Then
                    If GridRow(0) = 0 Then
                        GridRow(0) = 1
                    End If
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow(0), 0)
                End If
            Case 1
                If MSHFlexGrid2.Rows > 1 Then
                    If GridRow(1) = 0 Then
                        GridRow(1) = 1
                    End If
                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, GridRow(1), 0)
                End If
            Case 2
                If MSHFlexGrid3.Rows > 1 Then
                    If GridRow(2) = 0 Then
                        GridRow(2) = 1
                    End If
                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, GridRow(2), 0)
                End If
        End Select
        ' Focus goes back to Text1 because every keyboard and wheel handler for the grids hangs
        ' off that box.
        Text1.Focus()
    End Sub
    ''' <summary>
    ''' Reached only from Text1_KeyDown, for keys it does not handle itself while Ctrl is held.
    ''' </summary>
    Private Sub CtrlButton_Down(ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.A  'Ctrl_A 新規追加
                Select Case SSTab1.SelectedIndex
                    Case 0
                        AddButton0_Click(AddButton0, e)
                    Case 1
                        AddButton1_Click(AddButton1, e)
                    Case 2
                        AddButton2_Click(AddButton2, e)
                End Select
            Case System.Windows.Forms.Keys.C  'Ctrl_C  施設分類
                ' Setting SelectedIndex raises SSTab1_SelectedIndexChanged only when the tab
                ' really changes, so the guard avoids setting it to its current value.
                If SSTab1.SelectedIndex <> 0 Then SSTab1.SelectedIndex = 0
            Case System.Windows.Forms.Keys.S  'Ctrl_S  設備大分類
                If SSTab1.SelectedIndex <> 1 Then SSTab1.SelectedIndex = 1
            Case System.Windows.Forms.Keys.K  'Ctrl_K  機器大分類
                If SSTab1.SelectedIndex <> 2 Then SSTab1.SelectedIndex = 2
            Case System.Windows.Forms.Keys.W  'Ctrl_W  保存
                Select Case SSTab1.SelectedIndex
                    Case 0
                        ' Save and cancel run only while their button is enabled, so the shortcut
                        ' cannot do more than a mouse click on the same button could.
                        If SaveButton0.Enabled = True Then
                            SaveButton0_Click(SaveButton0, e)
                        End If
                    Case 1
                        If SaveButton1.Enabled = True Then
                            SaveButton1_Click(SaveButton1, e)
                        End If
                    Case 2
                        If SaveButton2.Enabled = True Then
                            SaveButton2_Click(SaveButton2, e)
                        End If
                End Select
            Case System.Windows.Forms.Keys.Q  'Ctrl_Q  取消し
                Select Case SSTab1.SelectedIndex
                    Case 0
                        If CancellButton0.Enabled = True Then
                            CancellButton0_Click(CancellButton0, e)
                        End If
                    Case 1
                        If CancellButton1.Enabled = True Then
                            CancellButton1_Click(CancellButton0, e)
                        End If
                    Case 2
                        If CancellButton2.Enabled = True Then
                            CancellButton2_Click(CancellButton0, e)
                        End If
                End Select
        End Select
    End Sub
    Private Sub Text1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown

        Select Case e.KeyCode
            ' PageUp and PageDown move one row, the same as the arrow keys; 0 asks EditKeyCode for
            ' the row above and 1 for the row below.
            Case System.Windows.Forms.Keys.PageUp, System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Up         'PageUp・左矢印・上矢印
                Select Case SSTab1.SelectedIndex
                    Case 0
                        Call EditKeyCode(MSHFlexGrid1, 0)
                    Case 1
                        Call EditKeyCode(MSHFlexGrid2, 0)
                    Case 2
                        Call EditKeyCode(MSHFlexGrid3, 0)
                End Select

            Case System.Windows.Forms.Keys.PageDown, System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.Down        'PageDown・右矢印・下矢印
                Select Case SSTab1.SelectedIndex
                    Case 0
                        Call EditKeyCode(MSHFlexGrid1, 1)
                    Case 1
                        Call EditKeyCode(MSHFlexGrid2, 1)
                    Case 2
                        Call EditKeyCode(MSHFlexGrid3, 1)
                End Select

            Case System.Windows.Forms.Keys.Return         '修正
                ' Enter and Delete reuse the update and delete menu handlers for the row the grid
                ' currently has selected.
                Call TSMenuItemUpd_Click(TSMenuItemUpd, e)

            Case System.Windows.Forms.Keys.Delete     '削除
                Call TSMenuItemDel_Click(TSMenuItemDel, e)

            Case Else
                If e.Control = True Then Call CtrlButton_Down(e)

        End Select

    End Sub

    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
             Handles Text1.KeyPress

        Dim KeyAscii As Integer

        KeyAscii = Asc(e.KeyChar)

        ' The code is forced to 0 for every key, so Handled is always set and no character ever
        ' reaches Text1.
        KeyAscii = 0

        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub Text1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseWheel
        ' Each wheel event moves exactly one row whatever the size of Delta; a positive Delta
        ' (wheel turned away from the user) moves up.
        If e.Delta > 0 Then
            Select Case SSTab1.SelectedIndex
                Case 0
                    Call EditKeyCode(MSHFlexGrid1, 0)
                Case 1
                    Call EditKeyCode(MSHFlexGrid2, 0)
                Case 2
                    Call EditKeyCode(MSHFlexGrid3, 0)
            End Select
        Else
            Select Case SSTab1.SelectedIndex
                Case 0
                    Call EditKeyCode(MSHFlexGrid1, 1)
                Case 1
                    Call EditKeyCode(MSHFlexGrid2, 1)
                Case 2
                    Call EditKeyCode(MSHFlexGrid3, 1)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' KeyUpDn 0 moves up and any other value moves down. Nothing happens unless the grid has at
    ''' least two data rows (Rows &gt; 2), so a one-row grid never wraps onto itself.
    ''' </summary>
    Private Sub EditKeyCode(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef KeyUpDn As Short)
        Dim DispPos As System.Drawing.Point = New System.Drawing.Point(0, 0)

        Me.SuspendLayout()

        With MsFlexGrid

            If KeyUpDn = 0 Then          '矢印キー（↑）が押された時
                If .Rows > 2 Then
                    ' At the first data row an up move wraps to the last row and scrolls so the
                    ' last 19 rows show; with Rows = 30, TopRow becomes 11 and rows 11 to 29 are
                    ' visible.
                    If .Row > .FixedRows Then
                        .Row = .Row - 1
                        ' A move above the visible window scrolls it by one row so the selection
                        ' stays on screen.
                        If .Row < .TopRow Then
                            .TopRow = .TopRow - 1
                        End If
                    Else
                        .Row = .Rows - 1
                        If .Rows > 19 Then
                            .TopRow = .Rows - 19
                        End If
                    End If
                    ' The new row and the current tab's GridRow entry go to MSHFlexGrid_Hanten,
                    ' then the checkbox follows the new row.
                    Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow(SSTab1.SelectedIndex))
                    MCheckMove(MsFlexGrid)
                End If
            Else                          '矢印キー(↓）が押された時
                If .Rows > 2 Then
                    ' The checkbox is placed once for the row being left and again after the move.
                    MCheckMove(MsFlexGrid)
                    If .Row < .Rows - 1 Then
                        .Row = .Row + 1
                        ' Rows TopRow to TopRow + 18 are treated as the visible window; going one
                        ' past it scrolls down by one.
                        If .Row > .TopRow + 18 Then
                            .TopRow = .TopRow + 1
                        End If
                    Else
                        ' Past the last row the selection wraps to the first data row and the
                        ' window scrolls back to the top.
                        .Row = 1
                        .TopRow = 1
                    End If
                    Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow(SSTab1.SelectedIndex))
                    MCheckMove(MsFlexGrid)
                End If
            End If
        End With
        Me.ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Lays the current tab's checkbox level with the grid's selected row and mirrors column 5 of
    ''' that row into it.
    ''' </summary>
    Private Sub MCheckMove(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)

        Dim DispLoc As System.Drawing.Point
        Dim DispGrd As System.Drawing.Point
        Dim GridRect As System.Drawing.Rectangle
        Dim DispPos As System.Drawing.Point = New System.Drawing.Point(0, 0)

        Me.SuspendLayout()

        With MsFlexGrid
            ' A selected row above TopRow is scrolled out of view, so the checkbox is hidden
            ' instead of moved.
            If .Row - .TopRow >= 0 Then
                DispGrd = MsFlexGrid.PointToScreen(DispPos)

                GridRect = MsFlexGrid.Bounds
                ' Rows are taken as 19 pixels tall from 10 pixels above the grid's top; with Top =
                ' 40, Row = 5 and TopRow = 3 the box goes to 40 - 10 + 38 = 68.
                DispLoc.Y = GridRect.Top - 10 + 19 * (.Row - .TopRow)
                MCheckBoxs(SSTab1.SelectedIndex).Location = New System.Drawing.Point(MCheckBoxs(SSTab1.SelectedIndex).Location.X, DispLoc.Y)
                ' Only the exact text "1" in column 5 ticks the box; any other text, empty
                ' included, clears it.
                If (.get_TextMatrix(.Row, 5) = "1") Then
                    MCheckBoxs(SSTab1.SelectedIndex).Checked = True
                Else
                    MCheckBoxs(SSTab1.SelectedIndex).Checked = False
                End If
                MCheckBoxs(SSTab1.SelectedIndex).Visible = True
            Else
                MCheckBoxs(SSTab1.SelectedIndex).Visible = False
            End If
        End With

        Me.ResumeLayout(False)

    End Sub

#Region "文字制限処理"
    ''' <summary>
    ''' Serves both Txt_kana and Txt_name. Enter moves Txt_name to Txt_kana and Txt_kana to
    ''' UpButton, and Esc runs the cancel button.
    ''' </summary>
    Private Sub Txt_kana_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_kana.KeyPress, Txt_name.KeyPress
        Dim KeyAscii As Integer

        KeyAscii = AscW(e.KeyChar)

        If KeyAscii = 13 Then
            If sender.Equals(Txt_kana) = True Then
                UpButton.Focus()
            ElseIf sender.Equals(Txt_name) = True Then
                Txt_kana.Focus()
            End If
        End If

        If KeyAscii = 27 Then                                  'Escが押された時、条件指定を取り消す
            CancelB_Click(CancelB, e)
        End If

        ' The code is written back unchanged, so every character, Enter and Esc included, still
        ' reaches the box; Handled would be set only for a NUL character.
        e.KeyChar = ChrW(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Hides the edit frame and re-enables the grid and add button of the current tab only, then
    ''' gives focus back to Text1 for keyboard navigation.
    ''' </summary>
    Private Sub CancelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        UpdFrame.Visible = False
        Select Case SSTab1.SelectedIndex
            Case 0
                MSHFlexGrid1.Enabled = True
                AddButton0.Enabled = True
            Case 1
                MSHFlexGrid2.Enabled = True
                AddButton1.Enabled = True
            Case 2
                MSHFlexGrid3.Enabled = True
                AddButton2.Enabled = True
        End Select
        Text1.Focus()
    End Sub

    ''' <summary>
    ''' Returns False and puts the clashing code in cMsg when Txt_name exactly matches column 2 of
    ''' any data row of the current tab's grid; only the first match is reported.
    ''' </summary>
    Private Function Double_Check() As Boolean
        Dim DCheck As Boolean = True
        Dim G_Row As Integer
        Dim MRow As Integer
        Dim MRows As Integer

        Select Case SSTab1.SelectedIndex
            Case 0
                MSHFlexGrid1.Enabled = False
                For G_Row = 1 To MSHFlexGrid1.Rows - 1
                    If Txt_name.Text = MSHFlexGrid1.get_TextMatrix(G_Row, 2) Then
                        cMsg = "名称がコード[ " & MSHFlexGrid1.get_TextMatrix(G_Row, 1) & " ]と重複しています。"
                        DCheck = False
                        ' A match outside the 19-row window is scrolled into view with one row of
                        ' context above it; a match at row 30 sets TopRow to 29, while row 1 sets
                        ' TopRow to 1.
                        If G_Row < MSHFlexGrid1.TopRow Or G_Row > MSHFlexGrid1.TopRow + 18 Then
                            If G_Row > 1 Then
                                MSHFlexGrid1.TopRow = G_Row - 1
                            Else
                                MSHFlexGrid1.TopRow = G_Row
                            End If
                        End If
                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, G_Row, GridRow(0))
                        MCheckMove(MSHFlexGrid1)
                        MSHFlexGrid1.Enabled = True
                        Exit For
                    End If
                Next
                MSHFlexGrid1.Enabled = True
            Case 1
                MSHFlexGrid2.Enabled = False
                For G_Row = 1 To MSHFlexGrid2.Rows - 1
                    If Txt_name.Text = MSHFlexGrid2.get_TextMatrix(G_Row, 2) Then
                        cMsg = "名称がコード[ " & MSHFlexGrid2.get_TextMatrix(G_Row, 1) & " ]と重複しています。"
                        DCheck = False
                        If G_Row < MSHFlexGrid2.TopRow Or G_Row > MSHFlexGrid2.TopRow + 18 Then
                            If G_Row > 1 Then
                                MSHFlexGrid2.TopRow = G_Row - 1
                            Else
                                MSHFlexGrid2.TopRow = G_Row
                            End If
                        End If
                        Call MSHFlexGrid_Hanten(MSHFlexGrid2, G_Row, GridRow(1))
                        MCheckMove(MSHFlexGrid2)
                        MSHFlexGrid2.Enabled = True
                        Exit For
                    End If
                Next
                MSHFlexGrid2.Enabled = True
            Case 2
                MSHFlexGrid3.Enabled = False
                For G_Row = 1 To MSHFlexGrid3.Rows - 1
                    If Txt_name.Text = MSHFlexGrid3.get_TextMatrix(G_Row, 2) Then
                        cMsg = "名称がコード[ " & MSHFlexGrid3.get_TextMatrix(G_Row, 1) & " ]と重複しています。"
                        DCheck = False
                        If G_Row < MSHFlexGrid3.TopRow Or G_Row > MSHFlexGrid3.TopRow + 18 Then
                            If G_Row > 1 Then
                                MSHFlexGrid3.TopRow = G_Row - 1
                            Else
                                MSHFlexGrid3.TopRow = G_Row
                            End If
                        End If
                        Call MSHFlexGrid_Hanten(MSHFlexGrid3, G_Row, GridRow(2))
                        MCheckMove(MSHFlexGrid3)
                        MSHFlexGrid3.Enabled = True
                        Exit For
                    End If
                Next
                MSHFlexGrid3.Enabled = True
        End Select
        ' Focus returns to Text1 whether or not a duplicate was found.
        Text1.Focus()
        Return DCheck
    End Function

    ''' <summary>
    ''' Returns 0 when no record refers to the selected code. Otherwise it returns 1, 2 or 3 for
    ''' tabs 0, 1 and 2. If the query throws, the error is shown and the result is -1.
    ''' </summary>
    Private Function Del_Check() As Integer
        Del_Check = 0
        Dim t_Count As Integer
        Dim cmd_Count As OleDb.OleDbCommand
        cmd_Count = oConn.CreateCommand

        Select Case SSTab1.SelectedIndex
            Case 0                                                                      '施設分類
                '****** 設備機器連結から検索 ******
                Try
                    cmd_Count.CommandText = "SELECT COUNT(*) FROM 設備機器連結 WHERE 施設コード = @keycode"
                    ' The code is sent as a fixed 3-character parameter taken from column 1 of the
                    ' selected grid row, so it never becomes part of the SQL text.
                    cmd_Count.Parameters.Add(New OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd_Count.Parameters("@keycode").Value = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 1)
                    ' COUNT(*) comes back as an object and is converted to Integer by the
                    ' assignment; only a count above zero changes the result.
                    t_Count = cmd_Count.ExecuteScalar
                    If t_Count > 0 Then
                        Del_Check = 1
                    End If
                Catch ex As Exception
                    ' The error code differs per tab, E204, E205 or E206, so the message shows
                    ' which table's query failed.
                    Dim str_Message As String = "内部処理ｴﾗｰが発生しました。(E204)" & vbCrLf & ex.Message
                    MessageBox.Show(str_Message, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Del_Check = -1
                End Try
            Case 1                                                                      '設備大分類
                '****** 設備小分類から検索 ******
                Try
                    cmd_Count.CommandText = "SELECT COUNT(*) FROM 設備小分類 WHERE 大分類コード = @keycode"
                    cmd_Count.Parameters.Add(New OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd_Count.Parameters("@keycode").Value = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 1)
                    t_Count = cmd_Count.ExecuteScalar
                    If t_Count > 0 Then
                        Del_Check = 2
                    End If
                Catch ex As Exception
                    Dim str_Message As String = "内部処理ｴﾗｰが発生しました。(E205)" & vbCrLf & ex.Message
                    MessageBox.Show(str_Message, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Del_Check = -1
                End Try
            Case 2                                                                      '機器大分類
                '****** 機器小分類から検索 ******
                Try
                    cmd_Count.CommandText = "SELECT COUNT(*) FROM 機器小分類 WHERE 大分類コード = @keycode"
                    cmd_Count.Parameters.Add(New OleDb.OleDbParameter("@keycode", OleDb.OleDbType.Char, 3))
                    cmd_Count.Parameters("@keycode").Value = MSHFlexGrid3.get_TextMatrix(MSHFlexGrid3.Row, 1)
                    t_Count = cmd_Count.ExecuteScalar
                    If t_Count > 0 Then
                        Del_Check = 3
                    End If
                Catch ex As System.Exception
                    Dim str_Message As String = "内部処理ｴﾗｰが発生しました。(E206)" & vbCrLf & ex.Message
                    MessageBox.Show(str_Message, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Del_Check = -1
                End Try
        End Select
        ' The command is disposed once after the Select, for every tab and whether or not its
        ' query failed, since each failure is caught above.
        cmd_Count.Dispose()
    End Function

    ''' <summary>
    ''' Checks run in order and only the first failure writes cMsg: blank or spaces only, then more
    ''' than 20 characters, then numbers only.
    ''' </summary>
    Private Function CName_Check() As Boolean
        Dim Wk_Name As String

        CName_Check = True
        If Len(Trim(Txt_name.Text)) = 0 Then
            cMsg = "名称を入力してください。"      '名称がセットされていない時のエラーメッセージ
            CName_Check = False
        Else
            If Len(Txt_name.Text) > 20 Then
                cMsg = "名称の文字数が多すぎます。"
                CName_Check = False
            Else
                ' Wide characters are narrowed before IsNumeric, so a full-width "１２３" is rejected
                ' as numeric just like "123".
                Wk_Name = StrConv(Txt_name.Text, VbStrConv.Narrow)
                If IsNumeric(Wk_Name) = True Then
                    cMsg = "数値のみの入力は不可です。"
                    CName_Check = False
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Unlike CName_Check every check runs and each failure overwrites cMsg, so the last failure's
    ''' message wins; 51 spaces first set the blank message, then the length message replaces it.
    ''' </summary>
    Public Function CKana_Check() As Boolean
        Dim Wk_Kana As String                                                            'フリガナに入力された値を渡す
        Dim Wk_Len As Integer                                                            '入力されたフリガナの文字数を渡す
        Dim Wk_Asc As String                                                             'フリガナをASCコードに変換してセット
        Dim CharNo As Integer
        CKana_Check = True
        If Len(Trim(Txt_kana.Text)) = 0 Then
            cMsg = "ﾌﾘｶﾞﾅを入力してください。"                                     'フリナガがセットされていない時のエラーメッセージ
            CKana_Check = False
        End If

        If Len(Txt_kana.Text) > 50 Then                                                  'フリガナが50文字を超えた時のエラーメッセージ
            cMsg = "ﾌﾘｶﾞﾅの文字数が多すぎます。"
            CKana_Check = False
        End If

        Wk_Kana = Txt_kana.Text
        ' Each character's code from Asc must lie between 32 and 223; the first one outside that
        ' range stops the scan and is shown inside the message.
        For CharNo = 1 To Len(Wk_Kana)                                                   'フリガナの1文字目から順にASCコードに変換し、全角が入っていないか確認
            Wk_Asc = Asc(Mid$(Wk_Kana, CharNo))
            If Wk_Asc < 32 Or Wk_Asc > 223 Then
                cMsg = "ﾌﾘｶﾞﾅ入力ｴﾗｰ" & "(半角で入力)" & _
                        "   ' " & Chr(Wk_Asc) & " '"                                     'フリガナ入力時全角にIMEをセットしていた時のエラーメッセージ
                CKana_Check = False
                Exit For
            End If
        Next

    End Function

End Class
