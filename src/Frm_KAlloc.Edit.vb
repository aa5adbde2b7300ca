' Handles the add/change frame and the two lower grids on this form, and blocks deleting grid rows
' still referenced in the ledger tables. Clicking a row in MSHFlexGrid2 or MSHFlexGrid3 sets
' GridIdx2 (0 or 1), and every later action uses it to pick its grid: update, delete, saving the
' frame, and cancel focus. The update menu copies the current row into AddFrame, sets AddFrameMode
' to 1 and disables the rest of the form; AddB or CancelB then closes the frame and re-enables the
' same controls. Mouse-down stores the pointer position and a header-click state in TopClick,
' which the double-click and mouse-up handlers read next.
Imports System.Data.OleDb

Partial Friend Class Frm_KAlloc
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Message set by CName_Check and shown by AddB_Click; the delete routine declares its own
    ''' local cMsg, so its messages never reach this field.
    ''' </summary>
    Dim cMsg As String
    ''' <summary>
    ''' Index of the grid last clicked: 0 for MSHFlexGrid2, 1 for MSHFlexGrid3; set only by the
    ''' row-click branches of the mouse-up handlers.
    ''' </summary>
    Dim GridIdx2 As Integer

#Region "Windows フォーム デザイナによって生成されたコード "
#End Region

    '追加用End ----------------------------------------------------------------------
    Private Sub AddB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddB.Click
        'グリッド入力チェック
        If CName_Check() = False Then
            ' Focus returns to the name box before the error is shown, so the user can correct it
            ' at once.
            Txt_cname.Focus()
            MessageBox.Show(cMsg & "(E509)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The row goes into the grid chosen by GridIdx2; on False the frame stays open and nothing
        ' is re-enabled.
        If FlexGrid2Add(GridIdx2) = False Then
            Txt_cname.Focus()
            Exit Sub
        End If
        ' Closing the frame re-enables exactly the controls TSMenuUpd_Click disables, so the two
        ' lists must stay in step.
        AddFrame.Visible = False
        MSHFlexGrid1.Enabled = True
        MSHFlexGrid2.Enabled = True
        MSHFlexGrid3.Enabled = True
        AddListB.Enabled = True
        Option1.Enabled = True
        Option2.Enabled = True
        Combo1.Enabled = True
        Combo2.Enabled = True
        Frame4.Enabled = True

        ' Mode 1 is set by TSMenuUpd_Click when an existing row is changed; that path skips the
        ' highlighting, the scroll adjustment and enabling Save/Cancel below.
        If AddFrameMode = 1 Then '変更なら

            Exit Sub

        End If

        '１レベル反転
        MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)

        ' A newly added row is taken as the last row (Rows - 1); the GridRow2/GridRow3 slot
        ' follows the option button, 0 for Option1 and 1 for Option2.
        If Option1.Checked = True Then
            '２レベル反転
            If GridIdx2 = 0 Then
                MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.Rows - 1, GridRow2(0))
            Else
                MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.Rows - 1, GridRow3(0))
            End If

        Else
            '２レベル反転
            If GridIdx2 = 0 Then
                MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.Rows - 1, GridRow2(1))
            Else
                MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.Rows - 1, GridRow3(1))
            End If

        End If
        ' Enabling Save and Cancel here means adding a row only changes the grid until the user
        ' saves.
        SaveButton.Enabled = True
        CancellButton.Enabled = True
        If GridIdx2 = 0 Then
            ' Grid2 shows 7 rows, so once the current row is 7 or more below the top the view
            ' jumps to the end: Rows = 12, TopRow = 1, Row = 9 gives 9 >= 8, so TopRow = 5. Grid3
            ' below uses a 3-row window the same way.
            If MSHFlexGrid2.Row >= MSHFlexGrid2.TopRow + 7 Then MSHFlexGrid2.TopRow = MSHFlexGrid2.Rows - 7
            TextBox2.Focus()
        Else
            If MSHFlexGrid3.Row >= MSHFlexGrid3.TopRow + 3 Then MSHFlexGrid3.TopRow = MSHFlexGrid3.Rows - 3
            TextBox3.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Leaves the grids unchanged and only restores the controls the frame disabled.
    ''' </summary>
    Private Sub CancelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        AddFrame.Visible = False
        MSHFlexGrid1.Enabled = True
        MSHFlexGrid2.Enabled = True
        MSHFlexGrid3.Enabled = True
        AddListB.Enabled = True
        Option1.Enabled = True
        Option2.Enabled = True
        Combo1.Enabled = True
        Combo2.Enabled = True
        Frame4.Enabled = True

        ' The caption is "追加" when adding and "変更" after TSMenuUpd_Click, so a cancelled change
        ' returns focus to the text box of the grid being edited.
        If AddB.Text = "追加" Then
            TextBox1.Focus()
        Else
            If GridIdx2 = 0 Then
                TextBox2.Focus()
            Else
                TextBox3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both checks run, so the last failure wins: 21 spaces trims to length 0 but still has Len 21,
    ''' leaving the too-long message in cMsg. The limit counts the untrimmed text, so trailing
    ''' spaces count toward 20.
    ''' </summary>
    Function CName_Check() As Boolean
        Dim Ret As Boolean
        Ret = True

        If Len(Trim(Txt_cname.Text)) = 0 Then
            cMsg = "名称を入力してください。"
            Ret = False
        End If

        If Len(Txt_cname.Text) > 20 Then
            cMsg = "名称の文字数が多すぎます。"
            Ret = False
        End If

        Return Ret
    End Function
    ''' <summary>
    ''' Dragging the frame or its labels with the left button releases the mouse capture and sends a
    ''' caption hit to AddFrame, so Windows moves it as it would a title-bar drag.
    ''' </summary>
    Private Sub AddFrame_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseMove, Label11.MouseMove, Label12.MouseMove, Label13.MouseMove, Label14.MouseMove, AddFrame.MouseMove, Lbl_No.MouseMove, Lbl_Code.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()

            SendMessage(AddFrame.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

#Region "グリッドのイベント処理"
    ''' <summary>
    ''' MousePointx/y come from the preceding MouseDownEvent; the rightmost 18 pixels are ignored.
    ''' </summary>
    Private Sub MSHFlexGrid2_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.DblClick
        If MousePointx > MSHFlexGrid2.Width - 18 Then
            Exit Sub
        End If
        With MSHFlexGrid2
            If .MouseRow >= 1 Then
                ' Rows are treated as 21 pixels tall, so with 5 rows a double-click is accepted
                ' down to y = 105 and opens the change frame for the current row.
                If MousePointy <= 21 * .Rows Then TSMenuUpd_Click(TSMenuUpd, e)
            Else
                ' A double-click on the header row records state 2, which the following mouse-up
                ' turns into selecting the top visible row.
                TopClick(1) = 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same as the grid2 handler, but it uses slot 2 of TopClick.
    ''' </summary>
    Private Sub MSHFlexGrid3_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid3.DblClick
        If MousePointx > MSHFlexGrid3.Width - 18 Then
            Exit Sub
        End If
        With MSHFlexGrid3
            If .MouseRow >= 1 Then
                If MousePointy <= 21 * .Rows Then TSMenuUpd_Click(TSMenuUpd, e)
            Else
                TopClick(2) = 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' The state is reset on every press, then set to 1 for a press on the header row within the
    ''' grid's width (excluding the right 18 pixels).
    ''' </summary>
    Private Sub MSHFlexGrid2_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid2.MouseDownEvent
        TopClick(1) = 0
        If MSHFlexGrid2.MouseRow = 0 And TopClick(1) <> 1 Then
            If e.x > 0 And e.x <= MSHFlexGrid2.Width - 18 Then TopClick(1) = 1
        End If

        ' Stored for the double-click handler, which gets no coordinates of its own.
        MousePointx = e.x
        MousePointy = e.y

    End Sub

    ''' <summary>
    ''' Dispatches on the state left by mouse-down or double-click: 0 selects the clicked row, 2 the
    ''' top visible row, 3 the seventh visible row (TopRow + 6), and 1 (a header click) only moves
    ''' focus.
    ''' </summary>
    Private Sub MSFlexGrid2_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid2.MouseUpEvent
        If e.x > MSHFlexGrid2.Width - 18 Then
            Exit Sub
        End If
        Select Case TopClick(1)
            Case 0 'Click
                With MSHFlexGrid2
                    ' With fewer than 2 rows there is only the header; a release below the last
                    ' row (21 pixels per row) selects nothing.
                    If .Rows < 2 Then Exit Sub
                    If e.y > 21 * .Rows Then Exit Sub
                    '--1レベル反転
                    MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
                    '--2レベル反転
                    If Option1.Checked = True Then
                        ' Highlighting follows a fixed order: grid1 and the other lower grid are
                        ' passed row 0, then the clicked row in this grid, with the GridRow slot
                        ' chosen by the option button.
                        MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(0))
                        MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.MouseRow, GridRow2(0))
                    Else
                        MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(1))
                        MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.MouseRow, GridRow2(1))
                    End If
                    TextBox2.Focus()
                    ' Makes update, delete and add act on grid2 from now on.
                    GridIdx2 = 0
                    ' Button value 2 is the right button; the menu appears where the click was,
                    ' e.g. a grid at screen (300,200) clicked at (40,50) shows it at (340,250).
                    If e.button = 2 Then
                        Dim tmpLoc As System.Drawing.Point '一時的なPoint
                        Dim rLoc As System.Drawing.Point 'ポップアップ メニューを表示するPoint
                        '-- コントロールの左上隅を原点とするクライアント座標の取得
                        tmpLoc = New System.Drawing.Point(0, 0)
                        '-- スクリーン座標に変換
                        rLoc = .PointToScreen(tmpLoc)
                        '-- コントロールの位置を加味する
                        rLoc.X = rLoc.X + e.x
                        rLoc.Y = rLoc.Y + e.y
                        .ContextMenuStrip.Show(rLoc.X, rLoc.Y)
                    End If
                End With
            ' State 2 is not reset here; the next mouse-down resets it.
            Case 2
                If Option1.Checked = True Then
                    MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(0))
                    MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.TopRow, GridRow2(0))
                Else
                    MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(1))
                    MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.TopRow, GridRow2(1))
                End If
                TextBox2.Focus()
            ' TopRow + 6 is the last of the 7 visible grid2 rows.
            Case 3
                If Option1.Checked = True Then
                    MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(0))
                    MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.TopRow + 6, GridRow2(0))
                Else
                    MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(1))
                    MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.TopRow + 6, GridRow2(1))
                End If
                TextBox2.Focus()
                TopClick(1) = 0
            Case 1
                TextBox2.Focus()
                TopClick(1) = 0
        End Select
    End Sub

    ''' <summary>
    ''' Same as the grid2 handler, but it uses slot 2 of TopClick.
    ''' </summary>
    Private Sub MSHFlexGrid3_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid3.MouseDownEvent
        TopClick(2) = 0
        If MSHFlexGrid3.MouseRow = 0 And TopClick(2) <> 1 Then
            If e.x > 0 And e.x <= MSHFlexGrid3.Width - 18 Then TopClick(2) = 1
        End If

        MousePointx = e.x
        MousePointy = e.y

    End Sub

    ''' <summary>
    ''' Mirrors the grid2 handler but sets GridIdx2 to 1, and state 3 maps to TopRow + 2 because
    ''' grid3 shows 3 rows.
    ''' </summary>
    Private Sub MSFlexGrid3_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid3.MouseUpEvent
        If e.x > MSHFlexGrid3.Width - 18 Then
            Exit Sub
        End If
        Select Case TopClick(2)
            Case 0 'Click
                With MSHFlexGrid3
                    If .Rows < 2 Then Exit Sub
                    If e.y > 21 * .Rows Then Exit Sub

                    '--1レベル反転
                    MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
                    '--2レベル反転
                    If Option1.Checked = True Then
                        MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(0))
                        MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.MouseRow, GridRow3(0))
                    Else
                        MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(1))
                        MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.MouseRow, GridRow3(1))
                    End If
                    TextBox3.Focus()
                    ' Makes update, delete and add act on grid3 from now on.
                    GridIdx2 = 1
                    If e.button = 2 Then
                        Dim tmpLoc As System.Drawing.Point '一時的なPoint
                        Dim rLoc As System.Drawing.Point 'ポップアップ メニューを表示するPoint
                        '-- コントロールの左上隅を原点とするクライアント座標の取得
                        tmpLoc = New System.Drawing.Point(0, 0)
                        '-- スクリーン座標に変換
                        rLoc = .PointToScreen(tmpLoc)
                        '-- コントロールの位置を加味する
                        rLoc.X = rLoc.X + e.x
                        rLoc.Y = rLoc.Y + e.y
                        .ContextMenuStrip.Show(rLoc.X, rLoc.Y)
                    End If
                End With
            ' State 2 is not reset here; the next mouse-down resets it.
            Case 2
                If Option1.Checked = True Then
                    MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(0))
                    MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.TopRow, GridRow3(0))
                Else
                    MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(1))
                    MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.TopRow, GridRow3(1))
                End If
                TextBox3.Focus()
            Case 3
                If Option1.Checked = True Then
                    MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(0))
                    MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.TopRow + 2, GridRow3(0))
                Else
                    MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(1))
                    MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.TopRow + 2, GridRow3(1))
                End If
                TextBox3.Focus()
                TopClick(2) = 0
            Case 1
                TextBox3.Focus()
                TopClick(2) = 0
        End Select
    End Sub

    ''' <summary>
    ''' Loads columns 2 (code), 3 (number) and 4 (name) of the current row of the active grid into
    ''' the frame, then locks the rest of the form until AddB or CancelB closes it.
    ''' </summary>
    Private Sub TSMenuUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuUpd.Click
        If GridIdx2 = 0 Then
            Lbl_Code.Text = MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 2)
            Lbl_No.Text = MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 3)
            Txt_cname.Text = MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 4)
        Else
            Lbl_Code.Text = MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 2)
            Lbl_No.Text = MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 3)
            Txt_cname.Text = MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 4)
        End If
        AddB.Text = "変更"
        AddFrameMode = 1
        AddFrame.Visible = True
        MSHFlexGrid1.Enabled = False
        MSHFlexGrid2.Enabled = False
        MSHFlexGrid3.Enabled = False
        AddListB.Enabled = False
        Option1.Enabled = False
        Option2.Enabled = False
        Combo1.Enabled = False
        Combo2.Enabled = False
        Frame4.Enabled = False
        Txt_cname.SelectAll()
        Txt_cname.Focus()
    End Sub

    ''' <summary>
    ''' Only a grid2 row is deleted here; a grid3 row goes to MSHFlexGrid3_Del.
    ''' </summary>
    Private Sub TSMenuDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuDel.Click
        If GridIdx2 = 0 Then
            MSHFlexGrid2_Del()
        Else
            MSHFlexGrid3_Del()
        End If

    End Sub

    ''' <summary>
    ''' Looks up every small-category row under the large-category code in Combo1. For each one it
    ''' checks the 設備 (Option1) or 機器 (Option2) data table for a record using that small code
    ''' together with this row's item code (column 2) and branch number (column 3). The first hit
    ''' shows where the item is used and cancels; otherwise only the grid row is removed.
    ''' </summary>
    Private Sub MSHFlexGrid2_Del()
        Dim SelectAD As New OleDbDataAdapter
        Dim rsTarget As New DataTable
        Dim rsSisannRet As New DataTable
        Dim cmdTarget As OleDbCommand = oConn.CreateCommand
        Dim cmd As OleDbCommand = oConn.CreateCommand
        Dim cMsg As String
        Dim i As Short
        ' With only the header row there is nothing to delete; the exit still runs the disposal at
        ' DelEnd.
        If MSHFlexGrid2.Rows < 2 Then GoTo DelEnd
        ' The grid stays hidden during the checks, and every exit path makes it visible again.
        MSHFlexGrid2.Visible = False
        Try
            '削除チェック
            If Option1.Checked = True Then
                cmdTarget.CommandText = "SELECT * FROM 設備小分類 WHERE 大分類コード= @dcode ORDER BY 設備小分類.コード"
                cmdTarget.Parameters.AddWithValue("@dcode", Combo1.Text)
                SelectAD.SelectCommand = cmdTarget
                SelectAD.Fill(rsTarget)
                If rsTarget.Rows.Count > 0 Then
                    cmd.CommandText = "SELECT 設備データ.* FROM 設備データ WHERE 設備データ.設備コード=@scode AND 設備データ.項目コード=@kcode AND 設備データ.枝番=@eno"
                    For i = 0 To rsTarget.Rows.Count - 1
                        ' The same command is reused for each small category; OleDb binds
                        ' parameters by position, so they are rebuilt in the same order as the
                        ' placeholders.
                        cmd.Parameters.Clear()
                        cmd.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                        cmd.Parameters("@scode").Value = rsTarget.Rows(i)(0)
                        cmd.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                        cmd.Parameters("@kcode").Value = MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 2)
                        cmd.Parameters.Add(New OleDbParameter("@eno", OleDbType.Integer))
                        ' Non-numeric text in column 3 makes CType throw, which ends in the E510
                        ' error message.
                        cmd.Parameters("@eno").Value = CType(MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 3), Integer)
                        SelectAD.SelectCommand = cmd
                        ' Fill appends to rsSisannRet without clearing it, but any hit leaves the
                        ' loop, so Rows(0) is always the current match.
                        SelectAD.Fill(rsSisannRet)
                        If rsSisannRet.Rows.Count > 0 Then
                            cMsg = "項目 [ " & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 4) & "(" _
                                                                            & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 2) & "-" _
                                                                            & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 3) _
                                                                            & ") ] は" & vbCrLf & "『台帳』 の" _
                                                                            & vbCrLf & myStep1 & " [ " _
                                                                            & SisName_Kensaku(rsSisannRet.Rows(0).Item(0)) & " ]　" _
                                                                            & vbCrLf & myStep2 & " [ " & rsTarget.Rows(i).Item(1) _
                                                                            & " ]　" & vbCrLf & "で使用されている為削除できません"
                            MSHFlexGrid2.Visible = True
                            MessageBox.Show(cMsg, "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' Skips the removal but still refreshes the scrollbar and count.
                            GoTo NotDel
                        End If
                    Next
                End If
            Else
                ' Same check as above against the 機器 tables.
                cmdTarget.CommandText = "SELECT * FROM 機器小分類 WHERE 大分類コード= @dcode ORDER BY 機器小分類.コード"
                cmdTarget.Parameters.AddWithValue("@dcode", Combo1.Text)
                SelectAD.SelectCommand = cmdTarget
                SelectAD.Fill(rsTarget)
                If rsTarget.Rows.Count > 0 Then
                    cmd.CommandText = "SELECT 機器データ.* FROM 機器データ WHERE 機器データ.機器コード=@scode AND 機器データ.項目コード=@kcode AND 機器データ.枝番=@eno"
                    For i = 0 To rsTarget.Rows.Count - 1
                        cmd.Parameters.Clear()
                        cmd.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                        cmd.Parameters("@scode").Value = rsTarget.Rows(i)(0)
                        cmd.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                        cmd.Parameters("@kcode").Value = MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 2)
                        cmd.Parameters.Add(New OleDbParameter("@eno", OleDbType.Integer))
                        cmd.Parameters("@eno").Value = CType(MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 3), Integer)
                        SelectAD.SelectCommand = cmd
                        SelectAD.Fill(rsSisannRet)
                        If rsSisannRet.Rows.Count > 0 Then
                            cMsg = "項目 [ " & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 4) & "(" _
                                                                            & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 2) & "-" _
                                                                            & MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 3) _
                                                                            & ") ] は" & vbCrLf & "『台帳』 の" _
                                                                            & vbCrLf & myStep1 & " [ " _
                                                                            & SisName_Kensaku(rsSisannRet.Rows(0).Item(0)) & " ]　" _
                                                                            & vbCrLf & myStep2 & " [ " & rsTarget.Rows(i).Item(1) _
                                                                            & " ]　" & vbCrLf & "で使用されている為削除できません"
                            MSHFlexGrid2.Visible = True
                            MessageBox.Show(cMsg, "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            GoTo NotDel
                        End If
                    Next
                End If
            End If

            With MSHFlexGrid2
                ' The flex grid cannot remove its last non-fixed row, so with one data row (Rows =
                ' 2, Row = 1) the grid is cut back to the header with Rows = 1.
                If .Rows > 2 Or .Row > 1 Then
                    .RemoveItem(.Row)
                Else
                    .Rows = 1
                End If
            End With
            MSFlexGrid2No(0)
            ' Removal only changes the grid, so Save/Cancel are enabled to commit or discard it.
            SaveButton.Enabled = True
            CancellButton.Enabled = True
        Catch exp As Exception
            MSHFlexGrid2.Visible = True
            cMsg = "データの削除に失敗しました。(E510)" & vbCrLf & exp.Message
            MessageBox.Show(cMsg, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failure goes straight to DelEnd and skips the scrollbar and count refresh.
            GoTo DelEnd
        End Try
NotDel:
        ' Up to 7 data rows plus the header fit without scrolling: Rows = 8 turns on the vertical
        ' bar.
        If MSHFlexGrid2.Rows < 8 Then
            MSHFlexGrid2.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
        Else
            MSHFlexGrid2.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
        End If
        ' The count leaves out the header row: Rows = 5 shows "( 4 件 )".
        lblGrid2.Text = "( " & MSHFlexGrid2.Rows - 1 & " 件 )"
DelEnd:
        ' Every path through this routine ends here, so these objects are disposed in each case.
        rsTarget.Dispose()
        rsSisannRet.Dispose()
        SelectAD.Dispose()
        cmdTarget.Dispose()
        cmd.Dispose()
        MSHFlexGrid2.Visible = True
    End Sub

#End Region

    '追加用End ----------------------------------------------------------------------

End Class
