' Backs the item-allocation form's grids. MSHFlexGrid3_Del refuses to remove the selected grid 3
' row while any ledger record still uses its item code and branch number. The up and down menu
' items reorder rows in grid 2 or grid 3, chosen by GridIdx2. The mouse and scroll handlers use
' the shared TopClick flags to keep each grid's selected row within its visible window.
' Option1.Checked picks the 設備 tables and index 0 of GridRow2 and GridRow3; otherwise the 機器
' tables and index 1 are used.
Imports System.Data.OleDb

Partial Friend Class Frm_KAlloc
    Inherits System.Windows.Forms.Form

    ' 小項目１件削除
    Private Sub MSHFlexGrid3_Del()
        Dim oDs As New DataTable
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim oDs2 As New DataTable
        Dim i As Short
        Dim Msg As String
        Dim sCmd As OleDbCommand = oConn.CreateCommand
        Dim tCmd As OleDbCommand = oConn.CreateCommand

        ' Rows counts the header row, so Rows < 2 means there is no data row to delete; the method
        ' jumps straight to cleanup.
        If MSHFlexGrid3.Rows < 2 Then
            GoTo DelEnd
        End If
        ' The grid stays hidden while the checks and removal run. It is made visible again before
        ' any message box and at DelEnd.
        MSHFlexGrid3.Visible = False
        Try
            If Option1.Checked Then
                '運営：経費
                sCmd.CommandText = "SELECT * " & _
                    "FROM 設備小分類 " & _
                    "WHERE 大分類コード= @dcode" & _
                    " ORDER BY 設備小分類.コード"
                ' Combo1.Text is the major-class code, so only sub-classes under that class are
                ' checked against the ledger.
                sCmd.Parameters.AddWithValue("@dcode", Combo1.Text)
                oDa.SelectCommand = sCmd
                oDa.Fill(oDs)

                If oDs.Rows.Count > 0 Then
                    '運営の項目コードから台帳を検索
                    tCmd.CommandText = "SELECT 設備データ.* " & _
                                     "FROM 設備データ " & _
                                     "WHERE 設備データ.設備コード=@scode " & _
                                     "AND 設備データ.項目コード=@kcode " & _
                                     "AND 設備データ.枝番=@eno"

                    ' oDs2 is never cleared, so each Fill appends rows. The loop stops at the
                    ' first match, so the Count test only turns true once a match has been found.
                    For i = 0 To oDs.Rows.Count - 1
                        tCmd.Parameters.Clear()
                        tCmd.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))
                        ' The sub-item code comes from each 設備小分類 row; the item code and
                        ' branch number come from the row selected in MSHFlexGrid3 (columns 2 and 3).
                        tCmd.Parameters("@scode").Value = oDs.Rows(i).Item(0)
                        tCmd.Parameters.Add(New OleDb.OleDbParameter("@kcode", OleDb.OleDbType.Char, 3))
                        tCmd.Parameters("@kcode").Value = MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 2)
                        tCmd.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        ' CInt throws if column 3 is not numeric. That exception lands in the
                        ' Catch below and is reported as E511.
                        tCmd.Parameters("@eno").Value = CInt(MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 3))
                        oDa.SelectCommand = tCmd
                        oDa.Fill(oDs2)
                        If oDs2.Rows.Count > 0 Then
                            ' The message shows the item name (column 4), code-branch (columns 2
                            ' and 3), the facility name looked up from the first matching ledger
                            ' row, and the sub-class name (column 1 of the sub-class row).
                            Msg = "項目 [ " & MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 4) & "(" & MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 2) & "-" & MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 3) & ") ] は" & ControlChars.CrLf & _
                                  "『台帳』 の" & ControlChars.CrLf & _
                                  myStep1 & " [ " & SisName_Kensaku(oDs2.Rows(0).Item(0)) & " ]　" & ControlChars.CrLf & _
                                  myStep2 & " [ " & oDs.Rows(i).Item(1) & " ]　" & ControlChars.CrLf & _
                                  "で使用されている為削除できません"

                            MSHFlexGrid3.Visible = True

                            MessageBox.Show(Msg, "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ' Exit Try skips the removal and button enabling but still reaches the
                            ' scrollbar and count update after End Try.
                            Exit Try
                        End If
                    Next
                End If
            Else
                '機器：設備
                sCmd.CommandText = "SELECT * " & _
                    "FROM 機器小分類 " & _
                    "WHERE 大分類コード= @dcode" & _
                    " ORDER BY 機器小分類.コード"
                ' The 機器 branch repeats the 設備 check against the 機器 tables with the same
                ' parameters taken from the grid row.
                sCmd.Parameters.AddWithValue("@dcode", Combo1.Text)
                oDa.SelectCommand = sCmd
                oDa.Fill(oDs)

                If oDs.Rows.Count > 0 Then
                    '機器の項目コードから台帳を検索
                    tCmd.CommandText = "SELECT 機器データ.* " & _
                                     "FROM 機器データ " & _
                                     "WHERE 機器データ.機器コード=@scode " & _
                                     "AND 機器データ.項目コード=@kcode " & _
                                     "AND 機器データ.枝番=@eno"

                    For i = 0 To oDs.Rows.Count - 1
                        tCmd.Parameters.Clear()
                        tCmd.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))
                        tCmd.Parameters("@scode").Value = oDs.Rows(i).Item(0)
                        tCmd.Parameters.Add(New OleDb.OleDbParameter("@kcode", OleDb.OleDbType.Char, 3))
                        tCmd.Parameters("@kcode").Value = MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 2)
                        tCmd.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        tCmd.Parameters("@eno").Value = CInt(MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 3))
                        oDa.SelectCommand = tCmd
                        oDa.Fill(oDs2)
                        If oDs2.Rows.Count > 0 Then
                            Msg = "項目 [ " & MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 4) & "(" & MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 2) & "-" & MSHFlexGrid3.TextMatrix(MSHFlexGrid3.Row, 3) & ") ] は" & ControlChars.CrLf & _
                                  "『台帳』 の" & ControlChars.CrLf & _
                                   myStep1 & " [ " & SisName_Kensaku(oDs2.Rows(0).Item(0)) & " ]　" & ControlChars.CrLf & _
                                  myStep2 & " [ " & oDs.Rows(i).Item(1) & " ]　" & ControlChars.CrLf & _
                                  "で使用されている為削除できません"
                            MSHFlexGrid3.Visible = True
                            MessageBox.Show(Msg, "注意", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Try
                        End If
                    Next
                End If
            End If

            With MSHFlexGrid3
                ' With Rows = 2, the header plus one data row, and Row = 1, neither test holds.
                ' The grid is cut back to the header alone with Rows = 1 instead of calling
                ' RemoveItem. With Rows = 5 and Row = 3, RemoveItem(3) leaves Rows = 4.
                If .Rows > 2 Or .Row > 1 Then
                    '削除処理
                    .RemoveItem(.Row)
                Else
                    .Rows = 1
                End If
            End With
            ' Called with 1, the index that the up and down handlers also use for grid 3 after
            ' changing its rows.
            Call MSFlexGrid2No(1)

            ' A successful removal enables Save and Cancel, so the deletion can be kept or undone.
            SaveButton.Enabled = True
            CancellButton.Enabled = True

        Catch ex As Exception
            MSHFlexGrid3.Visible = True
            Msg = "データの削除に失敗しました。(E511)" & ControlChars.CrLf & _
                   ex.Message
            MessageBox.Show(Msg, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An error skips the scrollbar and count update and goes straight to cleanup.
            GoTo DelEnd
        End Try

        ' As where grid 3 is filled, Rows counts the header, and from Rows = 4 on the grid gets a
        ' vertical bar.
        If MSHFlexGrid3.Rows < 4 Then
            MSHFlexGrid3.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
        Else
            MSHFlexGrid3.ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
        End If

        ' The count leaves out the header. For example, Rows = 4 shows "( 3 件 )".
        lblGrid3.Text = "( " & MSHFlexGrid3.Rows - 1 & " 件 )"

DelEnd:
        ' Reached by every path: the early exit, the Catch, and normal completion.
        oDs.Dispose()
        oDs2.Dispose()
        oDa.Dispose()
        sCmd.Dispose()
        tCmd.Dispose()
        MSHFlexGrid3.Visible = True
    End Sub

    ' 施設コードから名称を検索
    Private Function SisName_Kensaku(ByRef sisCode As String) As String
        ' Returns the 名称 of the facility whose code matches, or Nothing when no row matches or the
        ' query fails. A failure is reported to the user as E512 first.
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim oDs As New DataTable
        Dim oCmd As OleDbCommand = oConn.CreateCommand
        Dim SisName As String = Nothing

        Try
            oCmd.CommandText = "SELECT 施設マスタ.名称 " & _
                               "FROM 施設マスタ " & _
                               "WHERE 施設マスタ.コード=@code"
            ' A Nothing code is sent as an empty string, so the parameter always has a value.
            oCmd.Parameters.AddWithValue("@code", If(sisCode, String.Empty))
            oDa.SelectCommand = oCmd
            oDa.Fill(oDs)

            If oDs.Rows.Count > 0 Then
                ' Only the first matching row is used if several share the code.
                SisName = oDs.Rows(0).Item(0)
            End If

        Catch ex As Exception
            MessageBox.Show(myStep1 & "名称取得ｴﾗｰ(E512)" & ControlChars.CrLf & _
                            ex.Message, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
        oDs.Dispose()
        oDa.Dispose()
        oCmd.Dispose()
        Return SisName

    End Function

    ' 設置小分類コードから名称を検索
    Private Function StbName_Kensaku(ByRef SetuCode As String) As String
        ' Follows the same pattern as SisName_Kensaku but reads 設備小分類.詳細名. It returns Nothing when
        ' nothing matches or on error, and reports an error as E513.
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim oDs As New DataTable
        Dim oCmd As OleDbCommand = oConn.CreateCommand
        Dim StbName As String = Nothing

        Try
            oCmd.CommandText = "SELECT 設備小分類.詳細名 " & _
                               "FROM 設備小分類 " & _
                               "WHERE 設備小分類.コード=@code"
            ' A Nothing code is sent as an empty string, as in SisName_Kensaku.
            oCmd.Parameters.AddWithValue("@code", If(SetuCode, String.Empty))

            oDa.SelectCommand = oCmd
            oDa.Fill(oDs)
            If oDs.Rows.Count > 0 Then
                StbName = oDs.Rows(0).Item(0)
            End If


        Catch ex As Exception
            MessageBox.Show(myStep2 & "名称取得ｴﾗｰ(E513)" & ControlChars.CrLf & _
                            ex.Message, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        oDs.Dispose()
        oDa.Dispose()
        oCmd.Dispose()
        Return StbName

    End Function

    Private Sub TSMenuUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuUp.Click
        Dim Gyou As Integer
        ' Grid 1 is first passed to MSHFlexGrid_Hanten with row 0 and GridRow1, as every handler
        ' here does for the grids other than the one it works on.
        Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
        ' GridIdx2 = 0 selects grid 2; any other value selects grid 3.
        If GridIdx2 = 0 Then
            '経費小項目マスタ
            MSHFlexGrid2.Visible = False
            ' Row 1 is the first data row, so it cannot move up further; only the Save and Cancel
            ' buttons change in that case.
            If MSHFlexGrid2.Row > 1 Then
                ' RowPosition moves the selected row one place up, then Row follows it, so the
                ' same record stays selected.
                MSHFlexGrid2.RowPosition(MSHFlexGrid2.Row) = MSHFlexGrid2.Row - 1
                MSHFlexGrid2.Row = MSHFlexGrid2.Row - 1
                Gyou = MSHFlexGrid2.Row
                ' If the moved row is now above the first visible row, the grid scrolls up to show
                ' it.
                If Gyou < MSHFlexGrid2.TopRow Then
                    MSHFlexGrid2.TopRow = Gyou
                End If
                If Option1.Checked Then
                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.Row, GridRow2(0))
                Else
                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.Row, GridRow2(1))
                End If
                Call MSFlexGrid2No(0)
                TextBox2.Focus()
                ' Row is set again after the other calls and the focus change, so the selection
                ' ends on the moved row.
                MSHFlexGrid2.Row = Gyou
            End If
            ' Save and Cancel are enabled even when no move happened.
            SaveButton.Enabled = True
            CancellButton.Enabled = True
            MSHFlexGrid2.Visible = True
        Else
            '設備小項目マスタ
            MSHFlexGrid3.Visible = False
            If MSHFlexGrid3.Row > 1 Then
                MSHFlexGrid3.RowPosition(MSHFlexGrid3.Row) = MSHFlexGrid3.Row - 1
                MSHFlexGrid3.Row = MSHFlexGrid3.Row - 1
                Gyou = MSHFlexGrid3.Row
                If Gyou < MSHFlexGrid3.TopRow Then
                    MSHFlexGrid3.TopRow = Gyou
                End If
                If Option1.Checked Then
                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.Row, GridRow3(0))
                Else
                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.Row, GridRow3(1))
                End If
                Call MSFlexGrid2No(1)
                TextBox2.Focus()
                MSHFlexGrid3.Row = Gyou
            End If
            SaveButton.Enabled = True
            CancellButton.Enabled = True
            MSHFlexGrid3.Visible = True
        End If
    End Sub

    Private Sub TSMenuDwn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuDwn.Click
        Dim Gyou As Integer
        Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
        If GridIdx2 = 0 Then
            '経費小項目マスタ
            MSHFlexGrid2.Visible = False
            ' The last data row is Rows - 1, so it cannot move down.
            If MSHFlexGrid2.Row < MSHFlexGrid2.Rows - 1 Then
                MSHFlexGrid2.RowPosition(MSHFlexGrid2.Row) = MSHFlexGrid2.Row + 1
                MSHFlexGrid2.Row = MSHFlexGrid2.Row + 1
                Gyou = MSHFlexGrid2.Row
                ' Grid 2 keeps seven rows in view, TopRow to TopRow + 6. For example, with TopRow
                ' = 1 and the row moved to 8, 8 > 7, so TopRow becomes 2 and rows 2 to 8 stay
                ' visible.
                If Gyou > MSHFlexGrid2.TopRow + 6 Then
                    MSHFlexGrid2.TopRow = Gyou - 6
                End If
                If Option1.Checked Then
                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.Row, GridRow2(0))
                Else
                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, MSHFlexGrid2.Row, GridRow2(1))
                End If
                Call MSFlexGrid2No(0)
                TextBox2.Focus()
                MSHFlexGrid2.Row = Gyou
            End If
            SaveButton.Enabled = True
            CancellButton.Enabled = True
            MSHFlexGrid2.Visible = True
        Else
            '設備小項目マスタ
            MSHFlexGrid3.Visible = False
            If MSHFlexGrid3.Row < MSHFlexGrid3.Rows - 1 Then
                MSHFlexGrid3.RowPosition(MSHFlexGrid3.Row) = MSHFlexGrid3.Row + 1
                MSHFlexGrid3.Row = MSHFlexGrid3.Row + 1
                Gyou = MSHFlexGrid3.Row
                ' Grid 3 keeps three rows in view, TopRow to TopRow + 2. This matches ScrollCheck3
                ' and the scrollbar rule in the delete method.
                If Gyou > MSHFlexGrid3.TopRow + 2 Then
                    MSHFlexGrid3.TopRow = Gyou - 2
                End If
                If Option1.Checked Then
                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.Row, GridRow3(0))
                Else
                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, MSHFlexGrid3.Row, GridRow3(1))
                End If
                Call MSFlexGrid2No(1)
                TextBox2.Focus()
                MSHFlexGrid3.Row = Gyou
            End If
            SaveButton.Enabled = True
            CancellButton.Enabled = True
            MSHFlexGrid3.Visible = True
        End If
    End Sub

    '台帳FlexGrid１　クリックした座標の取得
    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        ' TopClick(0) is reset on every press, so the Not TopClick(0) = 1 test below always
        ' passes. Only a header click sets the flag.
        TopClick(0) = 0

        '座標を取得
        If MSHFlexGrid1.MouseRow = 0 And Not TopClick(0) = 1 Then
            ' A header click counts only between x = 0, exclusive, and 18 units short of the
            ' grid's width.
            If e.x > 0 And e.x <= MSHFlexGrid1.Width - 18 Then
                TopClick(0) = 1
            End If
        End If
        ' The press position is stored in MousePointx and MousePointy.
        MousePointx = e.x
        MousePointy = e.y

    End Sub

    '台帳FlexGrid１　クリック離した時
    Private Sub MSFlexGrid1_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent

        ' On release, 0 means a data-row click, 1 a header click, and 3 a header press followed by
        ' a scroll, as set in MSHFlexGrid1_Scroll. Case 2 is not set anywhere in this code.
        Select Case TopClick(0)
            Case 0
                '台帳のタイトル行を押していない時
                With MSHFlexGrid1
                    ' The grid 2 and grid 3 calls with row 0 only run when grid 1 has a data row.
                    ' Grid 1 is then passed the row under the mouse.
                    If .Rows > 1 Then
                        '他の行をクリックされた時
                        If Option1.Checked Then
                            Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(0))
                            Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(0))
                        Else
                            Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(1))
                            Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(1))
                        End If
                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.MouseRow, GridRow1)
                        TextBox1.Focus()
                    End If
                End With
            Case 2
                '上下ボタンを押された時
                With MSHFlexGrid1
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, .TopRow, GridRow1)
                    TextBox1.Focus()
                End With
            Case 3
                '台帳FlexGridのスクロールバーを押された時
                With MSHFlexGrid1
                    ' After a scroll that began on the header, grid 1 is passed TopRow + 6, the
                    ' last row of its seven-row window, and the flag is cleared.
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, .TopRow + 6, GridRow1)
                    TextBox1.Focus()
                    TopClick(0) = 0
                End With
            Case 1
                TextBox1.Focus()
                TopClick(0) = 0
        End Select
    End Sub

    '台帳FlexGrid1をスクロールした時
    Private Sub MSHFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Scroll
        ' A scroll that starts from a header press is only recorded as state 3 for the mouse-up
        ' handler. The usual row clamping is skipped here.
        If TopClick(0) = 1 Then
            TopClick(0) = 3
            Exit Sub
        End If
        If Option1.Checked Then
            Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(0))
            Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(0))
        Else
            Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(1))
            Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(1))
        End If

        ' Otherwise the other two grids are passed row 0, and grid 1's selection is pulled back
        ' into view.
        Call ScrollCheck1(MSHFlexGrid1)

        TextBox1.Focus()
    End Sub

    'FlexGridの選択行がスクロールにより不正になっていないかチェックする
    Private Sub ScrollCheck1(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        ' Row is clamped to TopRow through TopRow + 6. For example, TopRow = 10 and Row = 3 gives
        ' Row = 10, while TopRow = 10 and Row = 20 gives Row = 16.
        With MsFlexGrid
            '選択行がスクロールで流された時
            If .Row - .TopRow < 0 Then
                .Row = .TopRow
            ElseIf .Row - .TopRow > 6 Then
                .Row = .TopRow + 6
            End If
            ' Grid 1 always passes GridRow1, so it does not depend on Option1.
            Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow1)
        End With

    End Sub

    'FlexGrid2(経費小項目マスタ用)をスクロールした時
    Private Sub MSHFlexGrid2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.Scroll
        ' This works like MSHFlexGrid1_Scroll but uses TopClick(1). No code here sets TopClick(1)
        ' to 1.
        If TopClick(1) = 1 Then
            TopClick(1) = 3
            Exit Sub
        End If

        Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
        If Option1.Checked Then
            ' A stored grid 3 row of 0 is raised to 1 before grid 3 is passed row 0.
            If GridRow3(0) = 0 Then
                GridRow3(0) = 1
            End If
            Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(0))
        Else
            If GridRow3(1) = 0 Then
                GridRow3(1) = 1
            End If
            Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow3(1))
        End If
        Call ScrollCheck2(MSHFlexGrid2)
        TextBox2.Focus()

    End Sub

    Private Sub ScrollCheck2(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        ' Uses the same seven-row clamp as ScrollCheck1, but passes the GridRow2 entry chosen by
        ' Option1.
        With MsFlexGrid
            '選択行がスクロールで流された時
            If .Row - .TopRow < 0 Then
                .Row = .TopRow
            ElseIf .Row - .TopRow > 6 Then
                .Row = .TopRow + 6
            End If

            If Option1.Checked Then
                Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow2(0))
            Else
                Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow2(1))
            End If
        End With

    End Sub

    'FlexGrid3(設備小項目マスタ用)をスクロールした時
    Private Sub MSHFlexGrid3_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid3.Scroll
        ' Uses TopClick(2) in the same way as the other grids. Here the stored grid 2 row is
        ' raised from 0 to 1 instead.
        If TopClick(2) = 1 Then
            TopClick(2) = 3
            Exit Sub
        End If
        Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
        If Option1.Checked Then
            If GridRow2(0) = 0 Then
                GridRow2(0) = 1
            End If
            Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(0))
        Else
            If GridRow2(1) = 0 Then
                GridRow2(1) = 1
            End If
            Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow2(1))
        End If
        Call ScrollCheck3(MSHFlexGrid3)
        ' Focus goes to TextBox3 here, while the grid 1 and grid 2 handlers focus TextBox1 and
        ' TextBox2.
        TextBox3.Focus()

    End Sub

    Private Sub ScrollCheck3(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        ' The window is three rows, TopRow to TopRow + 2. For example, TopRow = 4 and Row = 9
        ' gives Row = 6.
        With MsFlexGrid
            '選択行がスクロールで流された時
            If .Row - .TopRow < 0 Then
                .Row = .TopRow
            ElseIf .Row - .TopRow > 2 Then
                .Row = .TopRow + 2
            End If

            If Option1.Checked Then
                Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow3(0))
            Else
                Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow3(1))
            End If
        End With
    End Sub

    '終了
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' The exit item closes MDIFEL, not only this form.
        MDIFEL.Close()
    End Sub

End Class
