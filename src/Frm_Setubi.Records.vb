' Handles the equipment record form's two grids, its record navigation buttons, its master-table
' lookups, input checks and page setup. Grid 1 holds the item values and is shown through twenty
' labels in labelBoxs; EditKeyCode1, Reset_labelBoxs, ScrollCheck and the Scroll handler keep the
' grid's Row and TopRow and those labels in step. Grid 2 holds linked file paths in column 5, set
' through FilePicup or cleared from its context menu. Every edit writes "1" into column 8 of the
' changed row and enables UpdateB and CancelB, while CancelB_Click reloads through Set_Data. The
' lookup functions each open their own command on the shared oConn and return a default when the
' query fails.
Imports System.Data.OleDb

Partial Friend Class Frm_Setubi
    Inherits System.Windows.Forms.Form

    '日付データグリッドでのキー操作
    Private Sub EditKeyCode1(ByVal KeyUpDn As Short)
        'グリッドでのカーソル移動処理
        ' keyCode : 上=38 / 下=40 / Enter=13 / 右=39 / 左=37
        Dim FG1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid        'データグリッド1-1用

        'データグリッドに表示させている内容金額を変更していた場合の処理
        If Text1.Visible = True Then
            ' FlexBack holds the value the row had when the cursor arrived, so an unchanged Text1
            ' leaves the row unflagged and the buttons as they were.
            If Not FlexBack = Text1.Text Then
                Changeflg = True
                UpdateB.Enabled = True
                CancelB.Enabled = True
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 5) = Text1.Text       '項目内容
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 8) = "1"
                'Grid1-1のする
                labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = Text1.Text
                labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Visible = True
            End If
        Else
            DTP_Checked()
        End If

        FG1 = Me.MSHFlexGrid1
        If KeyUpDn = 0 Then
            ' With only the header and one data row there is nowhere to move, so both directions
            ' do nothing.
            If FG1.Rows > 2 Then
                If FG1.Row > FG1.FixedRows Then
                    FG1.Row = FG1.Row - 1
                    If FG1.Row < FG1.TopRow Then
                        FG1.TopRow = FG1.TopRow - 1
                        Reset_labelBoxs()
                    End If
                Else
                    ' Moving up from the first data row wraps to the last row. If more than 20
                    ' rows exist, the window is scrolled so the last row is at the bottom: with 30
                    ' rows, TopRow becomes 10 and rows 10 to 29 are shown.
                    FG1.Row = FG1.Rows - 1
                    If FG1.Rows > 20 Then
                        FG1.TopRow = FG1.Rows - 20
                        Reset_labelBoxs()
                    End If
                End If
                FlexBack = FG1.TextMatrix(FG1.Row, 5)
                FlexRow = FG1.Row
                GridEdit_Set()
            End If
        Else
            If FG1.Rows > 2 Then
                If FG1.Row < FG1.Rows - 1 Then
                    FG1.Row = FG1.Row + 1
                    ' TopRow + 19 is the last of the 20 visible rows, so stepping past it scrolls
                    ' by exactly one row and the labels are redrawn.
                    If FG1.Row > FG1.TopRow + 19 Then
                        FG1.TopRow = FG1.TopRow + 1
                        Reset_labelBoxs()
                    End If
                Else
                    ' Moving down from the last row wraps to row 1 and scrolls back to the top.
                    FG1.Row = 1
                    FG1.TopRow = 1
                    Reset_labelBoxs()
                End If
                FlexBack = FG1.TextMatrix(FG1.Row, 5)
                FlexRow = FG1.Row
                GridEdit_Set()
            End If
        End If
        FG1 = Nothing
    End Sub

    '頁変更時データグリッドに見立てたlabel再描画
    Private Sub Reset_labelBoxs()
        Dim rowIndex As Integer         'グリッドの行数
        Dim rowDisp As Integer          '表示データグリッド行数
        Dim kbn As Integer

        With MSHFlexGrid1
            ' Layout is suspended so the twenty label updates do not each trigger a relayout of
            ' the grid.
            .SuspendLayout()
            rowDisp = .TopRow
            For i As Integer = 1 To 20
                kbn = CInt(.TextMatrix(rowDisp, 10))
                Select Case kbn
                    Case 0  'String
                        labelBoxs(i).TextAlign = ContentAlignment.MiddleLeft
                        labelBoxs(i).Text = .TextMatrix(rowDisp, 5)
                        labelBoxs(i).Visible = True
                    Case 1  '数値
                        labelBoxs(i).TextAlign = ContentAlignment.MiddleRight
                        labelBoxs(i).Text = .TextMatrix(rowDisp, 5)
                        labelBoxs(i).Visible = True
                    Case 2  '日付
                        labelBoxs(i).TextAlign = ContentAlignment.MiddleCenter
                        labelBoxs(i).Text = .TextMatrix(rowDisp, 5)
                        labelBoxs(i).Visible = True
                    Case Else
                        labelBoxs(i).Text = Nothing
                        labelBoxs(i).Visible = False
                End Select
                rowDisp = rowDisp + 1
                If rowDisp >= .Rows Then
                    Exit For
                End If
            Next
            .ResumeLayout(False)
        End With
    End Sub

    '表示データグリッドに見立てたlabelの初期化
    Private Sub Clear_labelBoxs()
        For i As Integer = 1 To 20
            labelBoxs(i).Text = Nothing
            labelBoxs(i).Visible = False
        Next
    End Sub

    '日付項目リンクファイルのとき右クリックを選択可能に
    Private Sub MSHFlexGrid2_MouseDownEvent(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid2.MouseDownEvent
        Dim MouseRow As Integer

        MouseRow = MSHFlexGrid2.MouseRow              'ｸﾘｯｸした行
        MSHFlexGrid2.Col = 3               'データ列
        If MouseRow = 0 Then Exit Sub
        If MouseRow = Flex2Row Then Exit Sub
        FlGrid2_On(MouseRow)
        MousePointx = e.x             'ｸﾘｯｸした座標を保持
        MousePointy = e.y             'ｸﾘｯｸした座標を保持
    End Sub

    Private Sub MSHFlexGrid2_MouseUpEvent(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid2.MouseUpEvent
        ' The rightmost 18 units of the grid are treated as the scrollbar, so nothing is focused
        ' and no menu opens there.
        If e.x > MSHFlexGrid2.Width - 18 Then Exit Sub      'スクロールバー上でｸﾘｯｸしたなら中止
        If MSHFlexGrid2.MouseRow = 0 Then               'ｸﾘｯｸした座標が行頭ならデータ入力ボックスセット
            Text3.Focus()
        Else                                      'そうでないならば途中終了したイベントをキャッチさせるため
            Text2.Focus()
            With MSHFlexGrid2
                If .Rows > 1 Then
                    ' Only clicks whose y is within 27 units per row count as being on a row. With
                    ' 3 rows, a click below 81 opens the menu, and a click further down gets only
                    ' the focus changes.
                    If e.y <= 27 * .Rows Then
                        Text1.Focus()    'ｸﾘｯｸした以外の列に入っていた文字グリッド変更中だったとき
                        ' Button value 2 is the right button. The menu is placed by adding the
                        ' click offset to the grid's screen origin from PointToScreen, so it opens
                        ' exactly under the pointer.
                        If e.button = 2 Then     '右クリックの時の処理
                            Dim sc As Point = New Point(0, 0)
                            Dim scsc As Point = .PointToScreen(sc)
                            Dim ptbtn As Point
                            ptbtn.X = scsc.X + e.x
                            ptbtn.Y = scsc.Y + e.y
                            .ContextMenuStrip.Show(ptbtn.X, ptbtn.Y)
                        End If
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub MSHFlexGrid2_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.DblClick
        If IsInitializing = True Then Exit Sub
        If MSHFlexGrid2.MouseRow = 0 Then Exit Sub      'ﾀｲﾄﾙ行またはマイナス行ならリターン
        ' Only a double-click on the link column, 3, opens the file picker. IsInitializing blocks
        ' this while the form is still loading.
        If MSHFlexGrid2.MouseCol = 3 Then FilePicup()
    End Sub

    ''' <summary>
    ''' The menu's Update item reuses FilePicup for the current grid 2 row. It is skipped when
    ''' MouseRow reads as the header row.
    ''' </summary>
    Private Sub TSMenuItemUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemUpd.Click
        If MSHFlexGrid2.MouseRow = 0 Then Exit Sub
        If MSHFlexGrid2.Rows > 1 Then FilePicup()
    End Sub

    ''' <summary>
    ''' After the user confirms, this clears the link on the current grid 2 row: both link labels,
    ''' the stored path in column 5 and the preview through Pic_Clear. The cell picture is swapped
    ''' to Picture4, and the row is flagged in column 8 so that it is saved. Answering No changes
    ''' nothing.
    ''' </summary>
    Private Sub TSMenuItemDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemDel.Click
        Dim msg As String

        msg = "ファイル[ " & LinkLabel1.Text & " ]を削除します。よろしいですか？"
        Select Case MessageBox.Show(msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case Windows.Forms.DialogResult.Yes
                LinkLabel1.Text = Nothing
                lblLinkFile.Text = Nothing
                MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 5) = Nothing
                MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 8) = "1"                             '変更フラグを立てる
                Pic_Clear()
                ' The cell picture is set to Nothing before the new image is assigned, so the old
                ' icon is always dropped first.
                MSHFlexGrid2.CellPicture = Nothing              'リンクボタン削除
                MSHFlexGrid2.CellPicture = Picture4.Image       'リンクボタンなしにする
                UpdateB.Enabled = True
                CancelB.Enabled = True
            Case Windows.Forms.DialogResult.No
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Moves ComboN1 one item forward, or reports that the last item is already selected. With an
    ''' empty list, SelectedIndex -1 equals Count - 1, so the same message appears.
    ''' </summary>
    Private Sub NextB1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextB1.Click
        If IsInitializing = True Then Exit Sub
        If ComboN1.SelectedIndex = ComboN1.Items.Count - 1 Then
            MessageBox.Show("最終データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Any handler that fires because the index changed sees ClickFlg False. The direct
            ' call afterwards runs ComboN1_SelectedIndexChanged with ClickFlg True, after the
            ' index has moved.
            ClickFlg = False
            If ComboN1.SelectedIndex < ComboN1.Items.Count - 1 Then
                ComboN1.SelectedIndex = ComboN1.SelectedIndex + 1
            End If
            ClickFlg = True
            ComboN1_SelectedIndexChanged(ComboN1, e)
        End If
    End Sub

    ''' <summary>
    ''' Same forward step for ComboN2. Unlike the ComboN1 buttons, it does not check IsInitializing.
    ''' </summary>
    Private Sub NextB2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextB2.Click
        If ComboN2.SelectedIndex = ComboN2.Items.Count - 1 Then
            MessageBox.Show("最終データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ClickFlg = False
            If ComboN2.SelectedIndex < ComboN2.Items.Count - 1 Then
                ComboN2.SelectedIndex = ComboN2.SelectedIndex + 1
            End If
            ClickFlg = True
            ComboN2_SelectedIndexChanged(ComboN2, e)
        End If
    End Sub

    ''' <summary>
    ''' Moves ComboN1 back one item, with the same ClickFlg sequence as NextB1_Click. At index 0
    ''' only the message is shown.
    ''' </summary>
    Private Sub PrevB1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevB1.Click
        If IsInitializing = True Then Exit Sub
        If ComboN1.SelectedIndex = 0 Then
            MessageBox.Show("先頭データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ClickFlg = False
            If ComboN1.SelectedIndex > 0 Then
                ComboN1.SelectedIndex = ComboN1.SelectedIndex - 1
            End If
            ClickFlg = True
            ComboN1_SelectedIndexChanged(ComboN1, e)
        End If
    End Sub

    ''' <summary>
    ''' Backward step for ComboN2. When nothing is selected (index -1), the inner check skips the
    ''' move, but the handler is still called.
    ''' </summary>
    Private Sub PrevB2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrevB2.Click
        If ComboN2.SelectedIndex = 0 Then
            MessageBox.Show("先頭データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ClickFlg = False
            If ComboN2.SelectedIndex > 0 Then
                ComboN2.SelectedIndex = ComboN2.SelectedIndex - 1
            End If
            ClickFlg = True
            ComboN2_SelectedIndexChanged(ComboN2, e)
        End If
    End Sub

    ''' <summary>
    ''' Jumps ComboN1 straight to item 0, unless it is already there.
    ''' </summary>
    Private Sub FirstB1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstB1.Click
        If IsInitializing = True Then Exit Sub
        If ComboN1.SelectedIndex = 0 Then
            MessageBox.Show("先頭データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ClickFlg = False
            ComboN1.SelectedIndex = 0
            ClickFlg = True
            ComboN1_SelectedIndexChanged(ComboN1, e)
        End If
    End Sub

    ''' <summary>
    ''' Jumps ComboN2 to item 0 with the same ClickFlg sequence.
    ''' </summary>
    Private Sub FirstB2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstB2.Click
        If ComboN2.SelectedIndex = 0 Then
            MessageBox.Show("先頭データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ClickFlg = False
            ComboN2.SelectedIndex = 0
            ClickFlg = True
            ComboN2_SelectedIndexChanged(ComboN2, e)
        End If
    End Sub

    ''' <summary>
    ''' Jumps ComboN1 to its last item, unless it is already there.
    ''' </summary>
    Private Sub LastB1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastB1.Click
        If IsInitializing = True Then Exit Sub
        If ComboN1.SelectedIndex = ComboN1.Items.Count - 1 Then
            MessageBox.Show("最終データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ClickFlg = False
            ComboN1.SelectedIndex = ComboN1.Items.Count - 1
            ClickFlg = True
            ComboN1_SelectedIndexChanged(ComboN1, e)
        End If
    End Sub

    ''' <summary>
    ''' Jumps ComboN2 to its last item with the same ClickFlg sequence.
    ''' </summary>
    Private Sub LastB2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastB2.Click
        If ComboN2.SelectedIndex = ComboN2.Items.Count - 1 Then
            MessageBox.Show("最終データです。", "データ選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ClickFlg = False
            ComboN2.SelectedIndex = ComboN2.Items.Count - 1
            ClickFlg = True
            ComboN2_SelectedIndexChanged(ComboN2, e)
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, this drops all pending edits: it clears Changeflg, disables both buttons
    ''' and reloads the record through Set_Data.
    ''' </summary>
    Private Sub CancelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        Dim msg As String
        If IsInitializing = True Then Exit Sub
        msg = "変更した内容をｷｬﾝｾﾙしますか？"
        Select Case MessageBox.Show(msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case Windows.Forms.DialogResult.Yes
                Changeflg = False
                UpdateB.Enabled = False
                CancelB.Enabled = False
                'リンクファイル行クリック中ならカーソルの色戻す
                Call Set_Data()
                ' Resetting Flex2Row to 0 means the next mouse-down on any data row of grid 2, row
                ' 1 included, reaches FlGrid2_On again.
                Flex2Row = 0
                With MSHFlexGrid2
                    If .Rows > 1 Then
                        .Col = 3
                        .Row = 1
                        ' Gives cell (1, 3) of grid 2 the fixed OLE colour value through
                        ' ColorTranslator.FromOle, so the cursor colour is back on the first link
                        ' row.
                        .CellBackColor = System.Drawing.ColorTranslator.FromOle(&H8000000D)
                    End If
                End With
            Case Windows.Forms.DialogResult.No
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Looks up one field of the 項目マスタ row whose code matches kmkCode. SelectNo picks the column by
    ''' position: 0 reads column 4, 1 reads column 3 and 2 reads column 2. The result therefore
    ''' depends on the column order that SELECT * returns. With no row, a DBNull field, an unknown
    ''' SelectNo or a failed query, the result is the default: Nothing for 2 and "0" otherwise.
    ''' </summary>
    Private Function Koumoku_Search(ByVal kmkCode As String, ByVal SelectNo As Integer) As String
        Dim cmDb As OleDbCommand                '項目マスタ用SQLコマンド
        Dim daDb As OleDbDataAdapter            '項目マスタ用データアダプタ
        Dim dsDb As DataTable                   '項目マスタ用データセット
        Dim rtnS As String                      '項目内容
        Dim Err As System.Exception

        daDb = New OleDbDataAdapter
        dsDb = New DataTable

        If SelectNo = 2 Then
            rtnS = Nothing      ‘備考の時
        Else
            rtnS = "0"          ‘数値の時
        End If

        cmDb = oConn.CreateCommand                                  '項目マスタコマンドとコネクション接続
        Try
            cmDb.CommandText = "SELECT 項目マスタ.* FROM 項目マスタ" & _
                                     " WHERE 項目マスタ.項目コード=@kcode"
            ' OleDb binds parameters by the order in which they are added rather than by name. A
            ' Nothing code is sent as an empty string so that the parameter always has a value.
            cmDb.Parameters.Add(New OleDbParameter("@kcode", OleDbType.VarWChar))
            cmDb.Parameters("@kcode").Value = If(kmkCode, "")        '項目コード
            daDb.SelectCommand = cmDb
            daDb.Fill(dsDb)
            '項目マスタまだ存在していないときもあるので
            If dsDb.Rows.Count > 0 Then
                Select Case SelectNo
                    Case 0
                        If Not IsDBNull(dsDb.Rows(0).Item(4)) Then
                            rtnS = CStr(dsDb.Rows(0).Item(4))       '単位
                        End If
                    Case 1
                        If Not IsDBNull(dsDb.Rows(0).Item(3)) Then
                            rtnS = CStr(dsDb.Rows(0).Item(3))       '区分
                        End If
                    Case 2
                        If Not IsDBNull(dsDb.Rows(0).Item(2)) Then
                            rtnS = CStr(dsDb.Rows(0).Item(2))       '備考
                        End If
                End Select
            End If
        Catch oExcept As System.Exception
            ' The error is shown to the user and then swallowed, so callers cannot tell a failure
            ' from a missing row; both return the default.
            Err = oExcept
            MessageBox.Show("データの検索に失敗しました。(E707)" & vbCrLf & Err.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Disposal runs after the Try block, so it happens on success and on a caught failure
        ' alike.
        dsDb.Dispose()
        daDb.Dispose()
        cmDb.Dispose()

        Return rtnS
    End Function

    ''' <summary>
    ''' Returns the 項目名 of the 設備項目割当 row matching the equipment code, item code and branch number,
    ''' or Nothing when no row matches.
    ''' </summary>
    Private Function Setubi_Komoku(ByVal stbCode As String, ByVal kmkCode As String, ByVal edaban As String) As String
        '設備項目割当の内容を取得
        '戻り値 : 設備項目割当 項目名
        Dim cmDb As OleDbCommand                '設備項目割当用SQLコマンド
        Dim daDb As OleDbDataAdapter            '設備項目割当用データアダプタ
        Dim dsDb As DataTable                   '設備項目割当用データセット
        Dim Err As System.Exception
        Dim rtnS As String                      '字最期戻り値

        daDb = New OleDbDataAdapter
        dsDb = New DataTable
        rtnS = Nothing

        cmDb = oConn.CreateCommand                                  '設備項目割当コマンドとコネクション接続
        Try
            cmDb.CommandText = "SELECT 設備項目割当.項目名 FROM 設備項目割当 WHERE 分類コード=@scode AND 項目コード=@kcode And 枝番=@eno ORDER BY 分類コード, 項目コード, 枝番"
            ' The two Char(3) parameters and the integer are added in the same order as the
            ' placeholders, which is the order OleDb binds them in.
            cmDb.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
            cmDb.Parameters("@scode").Value = stbCode           '設備コード
            cmDb.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
            cmDb.Parameters("@kcode").Value = kmkCode           '項目コード
            cmDb.Parameters.Add(New OleDbParameter("@eno", OleDbType.Integer))
            ' CInt runs inside the Try, so a branch number such as "a1" raises E708 and the
            ' function returns Nothing instead of throwing.
            cmDb.Parameters("@eno").Value = CInt(edaban)        '枝番
            daDb.SelectCommand = cmDb
            daDb.Fill(dsDb)
            ' A DBNull 項目名 makes CStr throw, which also lands in the Catch and yields Nothing.
            If dsDb.Rows.Count > 0 Then rtnS = CStr(dsDb.Rows(0).Item(0))   '項目名
        Catch oExcept As System.Exception
            Err = oExcept
            MessageBox.Show("データの検索に失敗しました。(E708)" & vbCrLf & Err.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dsDb.Dispose()
        daDb.Dispose()
        cmDb.Dispose()

        Return rtnS
    End Function

    ''' <summary>
    ''' Same lookup as Setubi_Komoku, run against 機器項目割当 with the device code, and reported as E709
    ''' on failure.
    ''' </summary>
    Private Function Kiki_Komoku(ByVal kikCode As String, ByVal kmkCode As String, ByVal edaban As String) As String
        '機器項目割当の内容を取得
        '戻り値 : 機器項目割当 項目名
        Dim cmDb As OleDbCommand                '機器項目割当用SQLコマンド
        Dim daDb As OleDbDataAdapter            '機器項目割当用データアダプタ
        Dim dsDb As DataTable                   '機器項目割当用データセット
        Dim Err As System.Exception
        Dim rtnS As String                      '字最期戻り値

        daDb = New OleDbDataAdapter
        dsDb = New DataTable
        rtnS = Nothing

        cmDb = oConn.CreateCommand                                  '機器項目割当コマンドとコネクション接続
        Try
            cmDb.CommandText = "SELECT 機器項目割当.項目名 FROM 機器項目割当 WHERE 分類コード=@scode AND 項目コード=@kcode And 枝番=@eno ORDER BY 分類コード, 項目コード, 枝番"
            cmDb.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
            cmDb.Parameters("@scode").Value = kikCode           '機器コード
            cmDb.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
            cmDb.Parameters("@kcode").Value = kmkCode           '項目コード
            cmDb.Parameters.Add(New OleDbParameter("@eno", OleDbType.Integer))
            cmDb.Parameters("@eno").Value = CInt(edaban)        '枝番
            daDb.SelectCommand = cmDb
            daDb.Fill(dsDb)
            If dsDb.Rows.Count > 0 Then rtnS = CStr(dsDb.Rows(0).Item(0))   '項目名
        Catch oExcept As System.Exception
            Err = oExcept
            MessageBox.Show("データの検索に失敗しました。(E709)" & vbCrLf & Err.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dsDb.Dispose()
        daDb.Dispose()
        cmDb.Dispose()

        Return rtnS
    End Function

    ''' <summary>
    ''' Checks every data row of grid 1 against its type code in column 7. Type "1" text may have at
    ''' most 50 characters. Type "2" input must have at most 12 characters and pass IsNumeric. Empty
    ''' cells and other type codes always pass. The first failing row stops the scan, shows the
    ''' message and is recorded in KarentRow, and the function returns False.
    ''' </summary>
    Private Function Data_Check() As Boolean
        '書式と内容（文字数）チェックを行う
        Dim rtnB As Boolean                 'Booleanの戻り値
        Dim kbn As String
        Dim filData As String
        Dim rtnS As String                  'ｴﾗｰ内容
        Dim i As Integer

        rtnB = True             '正常終了を仮定
        ' Every data row is checked, whichever row is current.
        For i = 1 To MSHFlexGrid1.Rows - 1
            filData = MSHFlexGrid1.TextMatrix(i, 5)
            kbn = MSHFlexGrid1.TextMatrix(i, 7)
            Select Case kbn
                Case "1"                '文字列の時
                    If Not filData = "" Then
                        If Len(filData) > 50 Then       'Char(50)
                            rtnS = "文字は50文字以内入力してください"
                            GoTo Data_CheckError
                        End If
                    End If
                Case "2"
                    If Not filData = "" Then            '数値の時
                        ' The length test runs before IsNumeric, so "1234567890123" (13
                        ' characters) gets the length message, while "abc" gets the numeric one.
                        If Len(filData) > 12 Then       '整数部本来8桁
                            rtnS = "数値は12文字以内入力してください"
                            GoTo Data_CheckError
                        End If
                        If Not IsNumeric(filData) Then
                            rtnS = "数値を入力してください。"
                            GoTo Data_CheckError
                        End If
                    End If
                Case Else
                    '該当しないときは何もしない
            End Select
        Next
        Return rtnB

Data_CheckError:
        MessageBox.Show(rtnS & "(E710)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' When control arrives by GoTo, i still holds the failing row's index, so KarentRow points
        ' at the first bad row.
        KarentRow = i     'Grid1-1行
        rtnB = False
        Return rtnB
    End Function

    ''' <summary>
    ''' フォーム Panel3 のマウスボタンが上がるときに発生するイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Panel3_MouseUp1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel3.MouseUp
        '編集中のデータグリッド1の文字情報を保存する
        Text1.Visible = False
    End Sub

    ''' <summary>
    ''' Shared by the video picture, the file picture and the link label. Process.Start opens the
    ''' stored path with whatever program the system associates with it. A blank or whitespace-only
    ''' path is skipped, since VB compares Nothing as an empty string, and a path that cannot be
    ''' opened shows E711.
    ''' </summary>
    Private Sub LinkLabel1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicVideo.DoubleClick, PicFileda.DoubleClick, LinkLabel1.DoubleClick
        Dim Err As System.Exception
        Try
            If Not Trim(lblLinkFile.Text) = Nothing Then
                System.Diagnostics.Process.Start(lblLinkFile.Text)
            End If
        Catch oExcept As System.Exception
            Err = oExcept
            MessageBox.Show("ファイルを開けません。(E711)" & vbCrLf & Err.Message, "データ表示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub DTPicker1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DTPicker1.MouseDown
        '日付入力ならチェックボックス枠内
        If e.X < 18 Then
            SendKeys.Send("{Right}")
            DTPAloowOk = False
        End If
    End Sub

    ' ValueChanged too: a picker that raises no TextChanged when its value changes still marks the edit.
    Private Sub DTPicker1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPicker1.TextChanged, DTPicker1.ValueChanged
        ' DTPVali is only ever set to True here; an unchecked picker leaves it as it was.
        If DTPicker1.Checked = True Then
            DTPVali = True
        End If
    End Sub

    ''' <summary>
    ''' The order matters: the selected row is pulled back into the visible window first, then the
    ''' labels are redrawn from the new TopRow, and only then does GridEdit_Set see the adjusted
    ''' row.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Scroll
        ScrollCheck(MSHFlexGrid1)
        Reset_labelBoxs()
        GridEdit_Set()
    End Sub
    ''' <summary>
    ''' Keeps Row within the 20 rows starting at TopRow. With TopRow 10, Row 5 becomes 10 and Row 35
    ''' becomes 29, while rows 10 to 29 are left alone.
    ''' </summary>
    Private Sub ScrollCheck(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        'データグリッドの縦スクロールを20行で固定するための処理
        With MsFlexGrid
            If (.Row - .TopRow) < 0 Then
                .Row = .TopRow
            ElseIf (.Row - .TopRow) > 19 Then
                .Row = .TopRow + 19
            End If
        End With
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closes MDIFEL rather than only this form.
        MDIFEL.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick a file for the current grid 2 row. It starts in the folder of the
    ''' existing link, or in FolderName when there is none. Paths longer than 124 characters are
    ''' refused. PicView decides the outcome: when it accepts the file, a path that differs from
    ''' column 5 is stored; when it rejects the file, any existing link on the row is removed. Only
    ''' an actual change flags column 8 and enables the buttons, so picking the same file again
    ''' changes nothing.
    ''' </summary>
    Private Sub FilePicup()
        Dim fname As Integer                'ファイル名ﾊﾟｽの文字長さ
        Dim OpenFileDialog1 As New OpenFileDialog()
        ' The first filter entry accepts every extension, so a file of any type can be chosen even
        ' though the other entries list image formats.
        OpenFileDialog1.Filter = _
           "すべての画像ファイル(*.*)|*.*|" & _
           "ビットマップ(*.bmp)|*.bmp|" & _
           "JPEG(*.jpg)|*.jpg|" & _
           "TIF(*.tif)|*.tif|" & _
           "メタファイル(*.wmf)|*.wmf|" & _
           "アイコン(*.ico)|*.ico|" & _
           "GIF(*.gif)|*.gif|" & _
           "PNG(*.png)|*.png"
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True
        If lblLinkFile.Text = Nothing Then
            OpenFileDialog1.InitialDirectory = FolderName
        Else
            OpenFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(lblLinkFile.Text)
        End If
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            fname = Len(OpenFileDialog1.FileName)
            If fname > 124 Then
                MessageBox.Show("ファイルのパスが長すぎます。" & vbCrLf & "読み込めませんでした。(E724)", "ファイル読込み", MessageBoxButtons.OK, MessageBoxIcon.Error)
                OpenFileDialog1.Dispose()
                Exit Sub
            End If
            ' The preview is cleared before PicView runs, so a rejected file never leaves the
            ' previous picture on screen.
            Pic_Clear()
            If PicView(OpenFileDialog1.FileName, 0) Then
                If Not MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 5) = OpenFileDialog1.FileName Then
                    MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 5) = OpenFileDialog1.FileName
                    MSHFlexGrid2.CellPicture = Nothing              'リンクボタン削除
                    ' Picture5 marks a row that has a link, and Picture4 marks a row without one.
                    MSHFlexGrid2.CellPicture = Picture5.Image       'リンクボタンありにする
                    MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 8) = "1"      '変更フラグを立てる
                    UpdateB.Enabled = True
                    CancelB.Enabled = True
                End If
            Else
                If Not MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 5) = Nothing Then
                    LinkLabel1.Text = Nothing
                    lblLinkFile.Text = Nothing
                    MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 5) = Nothing
                    MSHFlexGrid2.CellPicture = Nothing              'リンクボタン削除
                    MSHFlexGrid2.CellPicture = Picture4.Image       'リンクボタンなしにする
                    MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 8) = "1"      '変更フラグを立てる
                    UpdateB.Enabled = True
                    CancelB.Enabled = True
                End If
            End If
        End If
        OpenFileDialog1.Dispose()                       'ダイアログ破棄
    End Sub

    'ページ設定
    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        '印刷用定数の設定
        PriMarg.Landscape = PrintDocument1.DefaultPageSettings.Landscape    '印刷向き(TRUE : Landscape)
        ' PageSettings margins are in hundredths of an inch, and multiplying by 0.254 gives
        ' millimetres. For example, 100 becomes 25, after CInt rounds 25.4.
        PriMarg.Left = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Left)     '余白
        PriMarg.Top = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Top)    '余白
        PriMarg.Bottom = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom)  '余白
        PriMarg.Right = CInt(0.254F * PrintDocument1.DefaultPageSettings.Margins.Right)   '余白

        Dim PrintSetupDialog1 As New PageSetupDialog
        '      印刷するドキュメントを指定する
        PrintSetupDialog1.Document = PrintDocument1
        PrintSetupDialog1.PageSettings.Landscape = PriMarg.Landscape
        ' The millimetre values are multiplied by 10 when they are passed back to the dialog, so
        ' 25 becomes 250.
        PrintSetupDialog1.PageSettings.Margins.Left = PriMarg.Left * 10
        PrintSetupDialog1.PageSettings.Margins.Top = PriMarg.Top * 10
        PrintSetupDialog1.PageSettings.Margins.Right = PriMarg.Right * 10
        PrintSetupDialog1.PageSettings.Margins.Bottom = PriMarg.Bottom * 10
        '      ユーザーが印刷内容をプレビューできるようにする
        If PrintSetupDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Console.WriteLine(PrintSetupDialog1.PageSettings.Margins)
            'キャンセル以外でのリターン
            PrintPreviewToolStripMenuItem_Click(sender, e)
        Else
            With PrintDocument1
                .DefaultPageSettings.Landscape = PriMarg.Landscape
                ' When the dialog is cancelled, the margins are converted back from millimetres
                ' with the same factor. CInt rounding applies in both directions, so a margin of
                ' 100 becomes 25 and is restored as 98.
                .DefaultPageSettings.Margins.Left = CInt(PriMarg.Left / 0.254F)
                .DefaultPageSettings.Margins.Top = CInt(PriMarg.Top / 0.254F)
                .DefaultPageSettings.Margins.Bottom = CInt(PriMarg.Bottom / 0.254F)
                .DefaultPageSettings.Margins.Right = CInt(PriMarg.Right / 0.254F)
            End With
        End If
    End Sub

End Class
