' Saves a 履歴 entry from the form's fields into the 履歴データ table and mirrors it in the MSHFlexGrid1
' list. AddButton_Click asks for confirmation and calls Hozon with 1 for a change or 3 for an
' addition. It then refreshes or appends the grid row through Grid_Update or Grid_Add and
' reselects that row by its 履歴コード. Hozon copies 履歴データ into 履歴データB before changing anything and
' copies it back if a later step fails. The memo text is kept in a .mem file named after the
' 履歴コード, and Text1 takes keys and wheel turns that move the grid selection through EditKeyCode.
Imports System.Data.OleDb
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports JRO

Partial Class Frm_Rireki
    Inherits System.Windows.Forms.Form

    Private Const t_code As Integer = 1     'MSHFlexGrid1 の履歴コード列
    Private Const t_link As Integer = 4     'MSHFlexGrid2 のリンク列
    Private Const MAXROW As Integer = 1000  '履歴の最大行数（見出し行を含む）

    ''' <summary>
    ''' Returns True when the entry was written. Values 1 and 3 delete the old row and insert the
    ''' form's values. Any other updkubun value only deletes. No transaction is used: the full copy
    ''' in 履歴データB is the only way back. OleDb binds these parameters by position, not by name, so
    ''' the order of each Parameters.Add must match the order of the placeholders in its SQL text.
    ''' </summary>
    Private Function Hozon(ByVal updkubun As Integer) As Boolean
        '更新処理

        Dim sqlcmd As OleDbCommand                          '削除用
        Dim sqlcmd2 As OleDbCommand                         '件数確認用
        Dim sqlcmd3 As OleDbCommand                         '更新用（記録部分）
        Dim sqlcmd4 As OleDbCommand                         '追加用（記録部分）

        Dim sqlcount As Integer                             '存在確認
        Dim vi As Date

        Dim r As String
        ' Stays False until the copy into 履歴データB has finished. The Catch block restores only when
        ' this is True, so a partly built backup never replaces the live table.
        Dim backedup As Boolean = False
        ' The function keeps this True unless the Catch block runs.
        Hozon = True

        ' All four commands share SetubiModule.oConn, which must already be open when they
        ' execute.
        sqlcmd = SetubiModule.oConn.CreateCommand
        sqlcmd2 = SetubiModule.oConn.CreateCommand
        sqlcmd3 = SetubiModule.oConn.CreateCommand
        sqlcmd4 = SetubiModule.oConn.CreateCommand

        Try

            ' Empties the backup table and then copies every row of 履歴データ into it. SELECT *
            ' requires both tables to have the same columns in the same order.
            sqlcmd.CommandText = "DELETE 履歴データB.* FROM 履歴データB"
            sqlcmd.ExecuteNonQuery()

            sqlcmd.CommandText = "INSERT INTO 履歴データB SELECT * FROM 履歴データ"
            sqlcmd.ExecuteNonQuery()
            backedup = True

            ' The entry is known by its 履歴コード alone, so the row it had before its 施設/設備/機器
            ' changed goes as well.
            sqlcmd3.CommandText = "DELETE * FROM 履歴データ WHERE 履歴コード=@rcode"
            ' The code is declared as Char of length 3, and the same width is used for every code
            ' parameter below.
            sqlcmd3.Parameters.Add(New OleDbParameter("@rcode", OleDbType.Char, 3))
            sqlcmd3.Parameters("@rcode").Value = lblCode.Text
            sqlcmd3.ExecuteNonQuery()

            ' The key shape follows ComboK01, the 機器 the entry is saved with. An empty code
            ' matches rows without 機器コード; otherwise 機器コード becomes part of the key.
            If ComboK01.Text = Nothing Then
                '機器コード空欄の場合

                'セット
                sqlcmd2.CommandText = _
                "SELECT COUNT(*) FROM 履歴データ WHERE 施設コード=@scode AND " _
                                                & "設備コード=@bcode AND " _
                                                & "履歴コード=@rcode"
                sqlcmd2.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                sqlcmd2.Parameters("@scode").Value = ComboSC1.Text
                sqlcmd2.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                sqlcmd2.Parameters("@bcode").Value = ComboB01.Text
                sqlcmd2.Parameters.Add(New OleDbParameter("@rcode", OleDbType.Char, 3))
                sqlcmd2.Parameters("@rcode").Value = lblCode.Text
                ' The count decides whether the keyed DELETE runs; nothing else reads it.
                sqlcount = CInt(sqlcmd2.ExecuteScalar())               '存在件数確認

                '件数が０より多い時
                If sqlcount > 0 Then
                    '削除
                    sqlcmd.CommandText = _
                    "DELETE * FROM 履歴データ WHERE 施設コード=@scode AND " _
                                            & "設備コード=@bcode AND " _
                                            & "履歴コード=@rcode"
                    sqlcmd.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                    sqlcmd.Parameters("@scode").Value = ComboSC1.Text
                    sqlcmd.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                    sqlcmd.Parameters("@bcode").Value = ComboB01.Text
                    sqlcmd.Parameters.Add(New OleDbParameter("@rcode", OleDbType.Char, 3))
                    sqlcmd.Parameters("@rcode").Value = lblCode.Text
                    sqlcmd.ExecuteNonQuery()

                End If

                '更新処理
                If updkubun = 1 Or updkubun = 3 Then
                    '更新及び追加の時書込む
                    sqlcmd4.CommandText = _
                            "INSERT INTO 履歴データ(施設コード, 設備コード, 履歴コード, 題名, 種別コード, 日付1, 日付2, 時間1, 時間2, メモ, ファイル1, ファイル2, ファイル3, リンク1, リンク2, リンク3)" & _
                                "VALUES(@scode, @bcode, @rcode, @daimei, @sbetu, @date1, @date2, @time1, @time2, @memo, @file1, @file2, @file3, @link1, @link2, @link3)"

                    '施設コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                    ' Each INSERT parameter takes the current text of its control, so the controls
                    ' must hold the final values before Hozon is called.
                    sqlcmd4.Parameters("@scode").Value = ComboSC1.Text
                    '設備コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                    sqlcmd4.Parameters("@bcode").Value = ComboB01.Text
                    '履歴コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@rcode", OleDbType.Char, 3))
                    sqlcmd4.Parameters("@rcode").Value = lblCode.Text
                    '題名
                    sqlcmd4.Parameters.Add(New OleDbParameter("@daimei", OleDbType.Char, 60))
                    sqlcmd4.Parameters("@daimei").Value = Txt_daimei.Text
                    '種別コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@sbetu", OleDbType.Char, 3))
                    sqlcmd4.Parameters("@sbetu").Value = ComboBC.Text
                    '日付1
                    sqlcmd4.Parameters.Add(New OleDbParameter("@date1", OleDbType.Char, 20))
                    ' DatePicker1 is always stored. DatePicker2 and both time pickers store their
                    ' display text only when checked and an empty string otherwise. The stored
                    ' text therefore follows each picker's display format.
                    sqlcmd4.Parameters("@date1").Value = DatePicker1.Text
                    '日付2
                    If DatePicker2.Checked = True Then
                        sqlcmd4.Parameters.Add(New OleDbParameter("@date2", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@date2").Value = DatePicker2.Text
                    Else
                        sqlcmd4.Parameters.Add(New OleDbParameter("@date2", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@date2").Value = ""
                    End If
                    '時間1
                    If TimePicker1.Checked = True Then
                        sqlcmd4.Parameters.Add(New OleDbParameter("@time1", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@time1").Value = TimePicker1.Text
                    Else
                        sqlcmd4.Parameters.Add(New OleDbParameter("@time1", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@time1").Value = ""
                    End If
                    '時間2
                    If TimePicker2.Checked = True Then
                        sqlcmd4.Parameters.Add(New OleDbParameter("@time2", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@time2").Value = TimePicker2.Text
                    Else
                        sqlcmd4.Parameters.Add(New OleDbParameter("@time2", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@time2").Value = ""
                    End If
                    'メモ
                    If Trim(MemoBox.Text) = Nothing Then
                        ' VB treats Nothing as an empty string here, so a memo of only spaces also
                        ' counts as empty. For example, "   " trims to "", which stores "000".
                        ' Otherwise メモ holds the 履歴コード, which is the name of the .mem file that
                        ' TextData_Write creates.
                        sqlcmd4.Parameters.Add(New OleDbParameter("@memo", OleDbType.Char, 3))
                        sqlcmd4.Parameters("@memo").Value = "000"
                    Else
                        sqlcmd4.Parameters.Add(New OleDbParameter("@memo", OleDbType.Char, 3))
                        sqlcmd4.Parameters("@memo").Value = lblCode.Text
                    End If
                    'ファイル1
                    sqlcmd4.Parameters.Add(New OleDbParameter("@file1", OleDbType.Char, 60))
                    sqlcmd4.Parameters("@file1").Value = Txt_File1.Text
                    'ファイル2
                    sqlcmd4.Parameters.Add(New OleDbParameter("@file2", OleDbType.Char, 60))
                    sqlcmd4.Parameters("@file2").Value = Txt_File2.Text
                    'ファイル3
                    sqlcmd4.Parameters.Add(New OleDbParameter("@file3", OleDbType.Char, 60))
                    sqlcmd4.Parameters("@file3").Value = Txt_File3.Text
                    'リンク1
                    sqlcmd4.Parameters.Add(New OleDbParameter("@link1", OleDbType.Char, 128))
                    ' Rows 1 to 3 of MSHFlexGrid2 hold the three link slots in column t_link. An
                    ' empty cell is stored as empty text.
                    sqlcmd4.Parameters("@link1").Value = MSHFlexGrid2.TextMatrix(1, t_link)
                    'リンク2
                    sqlcmd4.Parameters.Add(New OleDbParameter("@link2", OleDbType.Char, 128))
                    sqlcmd4.Parameters("@link2").Value = MSHFlexGrid2.TextMatrix(2, t_link)
                    'リンク3
                    sqlcmd4.Parameters.Add(New OleDbParameter("@link3", OleDbType.Char, 128))
                    sqlcmd4.Parameters("@link3").Value = MSHFlexGrid2.TextMatrix(3, t_link)
                    ' This INSERT leaves out 機器コード, which matches the empty-ComboK01 case.
                    sqlcmd4.ExecuteNonQuery()

                End If

            Else
                '機器コード記述がある場合

                'セット
                sqlcmd2.CommandText = _
                "SELECT COUNT(*) FROM 履歴データ WHERE 施設コード=@scode AND " _
                                                & "設備コード=@bcode AND " _
                                                & "機器コード=@kcode AND " _
                                                & "履歴コード=@rcode"
                sqlcmd2.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                sqlcmd2.Parameters("@scode").Value = ComboSC1.Text
                sqlcmd2.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                sqlcmd2.Parameters("@bcode").Value = ComboB01.Text
                sqlcmd2.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                sqlcmd2.Parameters("@kcode").Value = ComboK01.Text
                sqlcmd2.Parameters.Add(New OleDbParameter("@rcode", OleDbType.Char, 3))
                sqlcmd2.Parameters("@rcode").Value = lblCode.Text
                sqlcount = CInt(sqlcmd2.ExecuteScalar())               '存在件数確認

                '件数が０より多い時
                If sqlcount > 0 Then
                    '削除
                    sqlcmd.CommandText = _
                    "DELETE * FROM 履歴データ WHERE 施設コード=@scode AND " _
                                            & "設備コード=@bcode AND " _
                                            & "機器コード=@kcode AND " _
                                            & "履歴コード=@rcode"
                    sqlcmd.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                    sqlcmd.Parameters("@scode").Value = ComboSC1.Text
                    sqlcmd.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                    sqlcmd.Parameters("@bcode").Value = ComboB01.Text
                    sqlcmd.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                    sqlcmd.Parameters("@kcode").Value = ComboK01.Text
                    sqlcmd.Parameters.Add(New OleDbParameter("@rcode", OleDbType.Char, 3))
                    sqlcmd.Parameters("@rcode").Value = lblCode.Text
                    sqlcmd.ExecuteNonQuery()

                End If

                '更新処理
                If updkubun = 1 Or updkubun = 3 Then
                    '更新及び追加の時書込む
                    sqlcmd4.CommandText = _
                            "INSERT INTO 履歴データ(施設コード, 設備コード, 機器コード, 履歴コード, 題名, 種別コード, 日付1, 日付2, 時間1, 時間2, メモ, ファイル1, ファイル2, ファイル3, リンク1, リンク2, リンク3)" & _
                                "VALUES(@scode, @bcode, @kcode, @rcode, @daimei, @sbetu, @date1, @date2, @time1, @time2, @memo, @file1, @file2, @file3, @link1, @link2, @link3)"

                    '施設コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                    sqlcmd4.Parameters("@scode").Value = ComboSC1.Text
                    '設備コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                    sqlcmd4.Parameters("@bcode").Value = ComboB01.Text
                    '機器コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                    sqlcmd4.Parameters("@kcode").Value = ComboK01.Text
                    '履歴コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@rcode", OleDbType.Char, 3))
                    sqlcmd4.Parameters("@rcode").Value = lblCode.Text
                    '題名
                    sqlcmd4.Parameters.Add(New OleDbParameter("@daimei", OleDbType.Char, 60))
                    sqlcmd4.Parameters("@daimei").Value = Txt_daimei.Text
                    '種別コード
                    sqlcmd4.Parameters.Add(New OleDbParameter("@sbetu", OleDbType.Char, 3))
                    sqlcmd4.Parameters("@sbetu").Value = ComboBC.Text
                    '日付1
                    sqlcmd4.Parameters.Add(New OleDbParameter("@date1", OleDbType.Char, 20))
                    sqlcmd4.Parameters("@date1").Value = DatePicker1.Text
                    '日付2
                    If DatePicker2.Checked = True Then
                        sqlcmd4.Parameters.Add(New OleDbParameter("@date2", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@date2").Value = DatePicker2.Text
                    Else
                        sqlcmd4.Parameters.Add(New OleDbParameter("@date2", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@date2").Value = ""
                    End If
                    '時間1
                    If TimePicker1.Checked = True Then
                        sqlcmd4.Parameters.Add(New OleDbParameter("@time1", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@time1").Value = TimePicker1.Text
                    Else
                        sqlcmd4.Parameters.Add(New OleDbParameter("@time1", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@time1").Value = ""
                    End If
                    '時間2
                    If TimePicker2.Checked = True Then
                        vi = TimePicker2.Value
                        sqlcmd4.Parameters.Add(New OleDbParameter("@time2", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@time2").Value = TimePicker2.Text
                    Else
                        sqlcmd4.Parameters.Add(New OleDbParameter("@time2", OleDbType.Char, 20))
                        sqlcmd4.Parameters("@time2").Value = ""
                    End If
                    'メモ
                    If Trim(MemoBox.Text) = Nothing Then
                        sqlcmd4.Parameters.Add(New OleDbParameter("@memo", OleDbType.Char, 3))
                        sqlcmd4.Parameters("@memo").Value = "000"
                    Else
                        sqlcmd4.Parameters.Add(New OleDbParameter("@memo", OleDbType.Char, 3))
                        sqlcmd4.Parameters("@memo").Value = lblCode.Text
                    End If
                    'ファイル1
                    sqlcmd4.Parameters.Add(New OleDbParameter("@file1", OleDbType.Char, 60))
                    sqlcmd4.Parameters("@file1").Value = Txt_File1.Text
                    'ファイル2
                    sqlcmd4.Parameters.Add(New OleDbParameter("@file2", OleDbType.Char, 60))
                    sqlcmd4.Parameters("@file2").Value = Txt_File2.Text
                    'ファイル3
                    sqlcmd4.Parameters.Add(New OleDbParameter("@file3", OleDbType.Char, 60))
                    sqlcmd4.Parameters("@file3").Value = Txt_File3.Text
                    'リンク1
                    sqlcmd4.Parameters.Add(New OleDbParameter("@link1", OleDbType.Char, 128))
                    sqlcmd4.Parameters("@link1").Value = MSHFlexGrid2.TextMatrix(1, t_link)
                    'リンク2
                    sqlcmd4.Parameters.Add(New OleDbParameter("@link2", OleDbType.Char, 128))
                    sqlcmd4.Parameters("@link2").Value = MSHFlexGrid2.TextMatrix(2, t_link)
                    'リンク3
                    sqlcmd4.Parameters.Add(New OleDbParameter("@link3", OleDbType.Char, 128))
                    sqlcmd4.Parameters("@link3").Value = MSHFlexGrid2.TextMatrix(3, t_link)
                    ' This INSERT includes 機器コード, so the row can be found again under the
                    ' four-part key used above.
                    sqlcmd4.ExecuteNonQuery()

                End If

            End If
            ' The Mid statement changes one character of intSaveInfo in place. If that string is
            ' shorter than 7 characters it throws, and the Catch block then restores the table.
            Mid(intSaveInfo, 7, 1) = "1"                              'データ変更あり

        Catch ex As Exception
            ' Restores the table from the backup taken at the start, when that backup completed.
            ' The form's fields are left as they were, so the user can retry.
            sqlcmd = SetubiModule.oConn.CreateCommand
            ' 履歴データ is untouched until backedup is set, so when the backup did not finish there is
            ' nothing to undo. An exception thrown during the restore leaves this method.
            If backedup Then
                sqlcmd.CommandText = "DELETE 履歴データ.* FROM 履歴データ"
                sqlcmd.ExecuteNonQuery()

                sqlcmd.CommandText = "INSERT INTO 履歴データ SELECT * FROM 履歴データB"
                sqlcmd.ExecuteNonQuery()
            End If

            Hozon = False
            ' The dialog shows the exception text together with the code E804.
            MessageBox.Show("データの保存に失敗しました。(E804)" + vbCrLf & ex.Message, "書込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The commands are disposed after both the success path and the failure path.
        sqlcmd.Dispose()
        sqlcmd2.Dispose()
        sqlcmd3.Dispose()
        sqlcmd4.Dispose()

        Return Hozon

    End Function

    ''' <summary>
    ''' Resets the input fields through Txt_Clear, Txt_Clear02 and DmySet_Data2. It then labels
    ''' AddButton "追加(A)" so the next save is treated as an addition.
    ''' </summary>
    Private Sub ClsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClsButton.Click

        Txt_Clear()
        Txt_Clear02()
        DmySet_Data2()

        AddButton.Text = "追加(A)"
        Txt_daimei.Focus()

    End Sub

    ''' <summary>
    ''' The button's caption chooses the action: "変更(A)" updates the selected entry, and any other
    ''' caption adds a new one.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim foundit As Integer              '検索
        Dim r As String
        Dim i As Integer

        With MSHFlexGrid1
            .Visible = False
            .Col = t_code
            ' Re-sorts the list by code in ascending order, the order it is loaded in, before
            ' saving. GridSort 2 makes the next header sort descending.
            If .TopRow > 0 Then
                ' The sort key is the code column, because .Col was set to t_code just before this
                ' line.
                .Sort = flexSortStringNoCaseAscending
                GridSort = 2
            End If
            .Visible = True
        End With

        ' MAXROW counts the header row. For example, with Rows = 999 the save goes ahead and
        ' Grid_Add can bring the grid to 1000 rows. With Rows = 1000 even a change is refused with
        ' E805.
        If MSHFlexGrid1.Rows < MAXROW Then
            '件数が最大値未満の場合

            If MSpace_Check() = False Then
                ' The save stops when MSpace_Check returns False, and the grid is not disabled at
                ' that point.
                Exit Sub
            End If

            If Not AddButton.Text = "変更(A)" Then
                '追加の時       行の入れ替えをする
                MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
            End If

            ' The grid stays disabled while the dialog and the save run, so the selection cannot
            ' move. Every exit below re-enables it.
            MSHFlexGrid1.Enabled = False
            AddButton.Enabled = True

            If AddButton.Text = "変更(A)" Then
                '更新時
                r = "題名[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 3) & " ]の内容を" + vbCrLf + _
                "変更します。よろしいですか？"

                If MessageBox.Show(r, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    '「はい」が選択された時
                    If Hozon(1) = True Then
                        Grid_Update()
                    Else
                        MSHFlexGrid1.Enabled = True
                        Exit Sub
                    End If
                Else
                    '「いいえ」が選択された時
                    MSHFlexGrid1.Enabled = True
                    Exit Sub
                End If
            Else
                '追加の時
                r = "題名[ " & Txt_daimei.Text & " ]を" + vbCrLf + _
                "追加します。よろしいですか？"

                If MessageBox.Show(r, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    '「はい」が選択された時
                    If Hozon(3) = True Then
                        ' Grid_Add appends the row and re-sorts the grid, so the new entry's
                        ' position is found again by the code search below.
                        Grid_Add()
                    Else
                        MSHFlexGrid1.Enabled = True
                        Exit Sub
                    End If
                Else
                    '「いいえ」が選択された時
                    MSHFlexGrid1.Enabled = True
                    Exit Sub
                End If
            End If

            ' LabelRow.Text must hold an integer, or CInt throws here.
            If MSHFlexGrid1.Row = CInt(LabelRow.Text) Then
                AddButton.Text = "変更(A)"
            End If

            'コード検索
            For foundit = 1 To MSHFlexGrid1.Rows - 1
                If lblCode.Text = MSHFlexGrid1.TextMatrix(foundit, t_code) Then
                    Exit For
                End If
            Next

            ' The view shows 20 data rows, from TopRow to TopRow + 19. For example, a match at row
            ' 45 with TopRow = 1 sets TopRow to 26, which places the row on the last visible line.
            If foundit < MSHFlexGrid1.TopRow Or foundit > MSHFlexGrid1.TopRow + 19 Then
                If foundit > 19 Then
                    MSHFlexGrid1.TopRow = foundit - 19                'ヘッダー分-1
                Else
                    MSHFlexGrid1.TopRow = foundit
                End If
            End If

            ' This skips the row swap when the code was not found, because foundit then equals
            ' Rows.
            If foundit < MSHFlexGrid1.Rows Then
                '行の入れ替え
                MSHFlexGrid_Hanten(MSHFlexGrid1, foundit, GridRow1)
            End If

            MSHFlexGrid1.Enabled = True

            '一覧移動
            Text1.Focus()

        Else
            '列の件数が設定バックナンバーを超える場合
            r = "項目の件数が最大値を超えるため" + vbCrLf + "追加できません。(E805)"
            MessageBox.Show(r, "追加ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected entry from MSHFlexGrid1 and refreshes the scrollbar and the count
    ''' label.
    ''' </summary>
    Private Sub Grid_Del()
        With MSHFlexGrid1
            If .Rows > 1 Then
                ' When only one data row is left, the grid is cut back to its header by setting
                ' Rows to 1 instead of calling RemoveItem.
                If .Rows > 2 Or .Row > 1 Then
                    .RemoveItem(MSHFlexGrid1.Row)
                Else
                    .Rows = 1
                End If
            End If

            ' 22 rows means the header plus 21 entries. For example, Rows = 22 shows the vertical
            ' scrollbar and the label reads "( 21 件 )".
            If .Rows < 22 Then
                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
            Else
                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            End If

            lblGrid.Text = "( " + CStr(.Rows - 1) + " 件 )"
        End With
    End Sub

    ''' <summary>
    ''' Remembers the current 履歴コード in Sinfo_R whenever the form loses focus, except while
    ''' IsInitializing is set.
    ''' </summary>
    Private Sub Frm_Rireki_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        If IsInitializing Then
            Return
        End If

        '分類
        Sinfo_R = lblCode.Text

    End Sub

    Private Sub Frm_Rireki_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        ' Setting IsInitializing makes later Deactivate events return early, so Sinfo_R keeps its
        ' last value after the form closes.
        IsInitializing = True
        PrintDocument1.DefaultPageSettings.Landscape = DefaultLandscape

        ' Clears the toolbar check on MDIFEL and re-enables its menu item, so the form can be
        ' opened again.
        MDIFEL.ToolStripButton8.Checked = False
        MDIFEL.ToolStripMenuItem8.Enabled = True

    End Sub

    ''' <summary>
    ''' Text1 is a key target for the list. Up, Left and PageUp move the selection up, and Down,
    ''' Right and PageDown move it down, each by one row. Delete runs the same handler as the delete
    ''' menu item.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown

        Select Case e.KeyCode

            Case Keys.Up, Keys.Left, Keys.PageUp
                EditKeyCode(0)

            Case Keys.Down, Keys.Right, Keys.PageDown
                EditKeyCode(1)

            Case Keys.Delete
                TSMenuItemDel_Click(TSMenuItemDel, e)

            Case Else
                ' Only key combinations with Ctrl held are passed on to CtrlButton_Down. Every
                ' other key is ignored here.
                If e.Control = True Then
                    CtrlButton_Down(e)

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Replaces every typed character with Chr(0) and marks it handled, so Text1 never receives
    ''' text.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim c As Integer = Asc(e.KeyChar)

        c = 0       'キーを無効にする

        e.KeyChar = Chr(c)
        If c = 0 Then e.Handled = True
    End Sub

    Private Sub Text1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseWheel

        ' A positive Delta (wheel turned away from the user) moves the selection up one row. Zero
        ' or negative moves it down.
        If e.Delta > 0 Then
            EditKeyCode(0)
        Else
            EditKeyCode(1)
        End If

    End Sub

    ''' <summary>
    ''' Moves the selected row of MSHFlexGrid1 by one, with 0 meaning up and any other value meaning
    ''' down. The selection wraps at both ends. Each move swaps in the new row through
    ''' MSHFlexGrid_Hanten and loads it through RCard_Set.
    ''' </summary>
    Private Sub EditKeyCode(ByRef KeyUpDn As Short)

        With MSHFlexGrid1
            If KeyUpDn = 0 Then
                '上方向
                If .Rows > 2 Then
                    If .Row > .FixedRows Then
                        .Row = .Row - 1
                        If .Row < .TopRow Then
                            .TopRow = .TopRow - 1
                        End If
                    Else
                        ' Going up from the first entry wraps to the last entry and scrolls so
                        ' that the last 20 rows are visible. For example, with Rows = 50 TopRow
                        ' becomes 30, which shows rows 30 to 49.
                        .Row = .Rows - 1
                        If .Rows > 20 Then
                            .TopRow = .Rows - 20
                        End If
                    End If
                    '行の入れ替え
                    MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow1)

                    RCard_Set()

                End If

            Else
                '下方向
                If .Rows > 2 Then
                    If .Row < .Rows - 1 Then
                        .Row = .Row + 1
                        ' TopRow + 19 is the last visible row, so the view scrolls by one only
                        ' when the selection passes it.
                        If .Row > .TopRow + 19 Then
                            .TopRow = .TopRow + 1
                        End If
                    Else
                        ' Going down from the last entry wraps to the first entry and scrolls back
                        ' to the top.
                        .Row = 1
                        .TopRow = 1
                    End If
                    '行の入れ替え
                    MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow1)

                    RCard_Set()

                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Appends one row built from the form's controls, writes the memo file when there is memo
    ''' text, and then re-sorts the grid by code. The column order must match the one used elsewhere
    ''' for this grid, with column 1 as t_code.
    ''' </summary>
    Private Sub Grid_Add()
        '追加
        With MSHFlexGrid1
            .Rows = .Rows + 1                  '列を追加
            .FixedRows = 1                     '見出し行

            '選択行
            .Row = .Rows - 1

            .Col = 1
            .Text = lblCode.Text             'コード
            .Col = 2                          '発生日付
            ' The grid holds the pickers' display text, as the database and Set_Form do.
            .Text = DatePicker1.Text
            .Col = 3                          '題名
            .Text = Txt_daimei.Text           '仕様書等入力
            .Col = 4                          '施設
            .Text = ComboSC1.Text
            .Col = 5                          ' 設備
            .Text = ComboB01.Text
            .Col = 6                          ' 機器
            .Text = ComboK01.Text
            .Col = 7                          '種別
            .Text = ComboBC.Text
            .Col = 8                          '日付2
            If DatePicker2.Checked = True Then
                .Text = DatePicker2.Text
            Else
                .Text = ""
            End If

            .Col = 9                          '時間1
            If TimePicker1.Checked = True Then
                .Text = TimePicker1.Text
            Else
                .Text = ""
            End If
            .Col = 10                         '時間2
            If TimePicker2.Checked = True Then
                .Text = TimePicker2.Text
            Else
                .Text = ""
            End If
            .Col = 11                       '記述
            ' Column 11 is "1" when a .mem file exists for the entry and "0" otherwise. A memo of
            ' only spaces writes no file.
            If Trim(MemoBox.Text) <> Nothing Then
                .Text = "1"
                TextData_Write(lblCode.Text)
            Else
                .Text = "0"
            End If
            .Col = 12                        '添付ファイル1
            ' Columns 12 to 14 come from column 3 of MSHFlexGrid2, while Hozon stores the file
            ' names from Txt_File1 to Txt_File3.
            .Text = MSHFlexGrid2.TextMatrix(1, 3)
            .Col = 13                        '添付ファイル2
            .Text = MSHFlexGrid2.TextMatrix(2, 3)
            .Col = 14                        '添付ファイル3
            .Text = MSHFlexGrid2.TextMatrix(3, 3)
            .Col = 15                        'リンク1
            .Text = MSHFlexGrid2.TextMatrix(1, t_link)
            .Col = 16                        'リンク2
            .Text = MSHFlexGrid2.TextMatrix(2, t_link)
            .Col = 17                        'リンク3
            .Text = MSHFlexGrid2.TextMatrix(3, t_link)

            .Col = 1
            ' The sort compares codes as case-insensitive strings, so numeric order holds only
            ' when the codes have equal width. For example, "100" sorts before "20", but "020"
            ' sorts before "100".
            .Sort = flexSortStringNoCaseAscending

            If .Rows < 22 Then
                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
            Else
                ' Grid_Add turns on both scrollbars once there are 21 entries or more, while
                ' Grid_Del shows only the vertical one.
                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarBoth
            End If

            lblGrid.Text = "( " + CStr(.Rows - 1) + " 件 )"

        End With
    End Sub

    ''' <summary>
    ''' Writes MemoBox.Text to &lt;FolderName&gt;\&lt;LogDBname&gt;memo\&lt;filename&gt;.mem in
    ''' Shift-JIS and overwrites any earlier file. It creates the folder if it is missing. It
    ''' returns False and shows E806 when any step throws.
    ''' </summary>
    Private Function TextData_Write(ByVal filename As String) As Boolean
        Dim outline As String
        Dim pfolder As String                           'link用フォルダ名編集
        Dim fpath As String                             'フルパス
        Dim outstreem As StreamWriter

        TextData_Write = True

        Try
            pfolder = FolderName & "\" & LogDBname & "memo"
            If IO.Directory.Exists(pfolder) = False Then
                IO.Directory.CreateDirectory(pfolder)
            End If

            fpath = pfolder & "\" & filename + ".mem"

            outstreem = New StreamWriter(fpath, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            outline = MemoBox.Text
            outstreem.Write(outline)
            outstreem.Close()

        Catch excpt As Exception
            TextData_Write = False
            MessageBox.Show("データ書き込みに失敗しました。(E806)" & vbCrLf & excpt.Message, "ﾃﾞｰﾀ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same path as TextData_Write, so the two must change together. A missing file is
    ''' skipped, and exceptions from the delete are not caught here.
    ''' </summary>
    Private Function TextData_Delete(ByVal filename As String) As Boolean
        Dim fpath As String

        fpath = FolderName & "\" & LogDBname & "memo\" + filename + ".mem"
        If IO.File.Exists(fpath) = True Then
            IO.File.Delete(fpath)
        End If

    End Function

End Class
