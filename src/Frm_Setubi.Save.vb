' Writes the rows marked as edited in two grids of the form back to an OleDb database. Hozon1
' writes into 設備データ. Hozon2 writes into 機器データ, which also keys each row by the 機器コード text in
' ComboKiC. Each function first copies its whole table into a backup table whose name ends in B.
' Then, for each marked row, a shared SELECT COUNT command checks whether the row exists, and a
' fresh command runs DELETE, UPDATE or INSERT. If any step throws, the table is rebuilt from the
' backup and False is returned; on success the edit marks are cleared and the sixth character of
' intSaveInfo becomes "1".
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Frm_Setubi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when every marked row was written, and False after an exception, in which case
    ''' an error box has been shown. Each row's key is the current text of ComboSC and ComboSbC plus
    ''' the item code and branch number read from the grid row, so the combos' text at call time
    ''' decides which stored rows are touched.
    ''' </summary>
    Private Function Hozon1() As Boolean
        'DBの更新・新規追加

        Dim eTheValue, mTheValue As String
        ' Data type code from Koumoku_Search for the row's item code; for MSHFlexGrid1 rows it
        ' picks which value column is written, and on insert it is stored as データ型.
        Dim koumokuData As Integer
        ' eCommand is reused for every existence check, sqlCommand is rebuilt for each row, and
        ' bCommand does the backup and, after an error, the restore.
        Dim eCommand, bCommand, sqlCommand As OleDb.OleDbCommand                    'SQL文
        ' Number of rows already stored under the row's full key; above zero means the row is
        ' deleted or updated, zero means it is inserted.
        Dim cntS As Integer
        Dim errFlg As Boolean = True                                                'エラー時の処理中止用
        Dim gyo1, gyo2 As Integer
        ' Becomes True only once the backup copy is complete, so the Catch block restores only
        ' from a backup table filled by this call.
        Dim backedup As Boolean = False

        bCommand = oConn.CreateCommand
        ' Created once and reused for every marked row of both grids; only its parameters change
        ' between rows.
        eCommand = oConn.CreateCommand                                              '選択施設設備で同一の項目コードのデータを確認
        sqlCommand = oConn.CreateCommand                                            'UPDATE用コマンド

        Try
            ' The backup table is emptied before the copy so that it holds exactly the current
            ' contents of 設備データ, which is what the Catch block copies back.
            bCommand.CommandText = "DELETE 設備データB.* FROM 設備データB"
            bCommand.ExecuteNonQuery()
            bCommand.CommandText = "INSERT INTO 設備データB SELECT * FROM 設備データ"
            bCommand.ExecuteNonQuery()
            backedup = True

            eCommand.CommandText = "SELECT COUNT(*) FROM 設備データ WHERE 施設コード=@scode AND 設備コード=@bcode AND 項目コード=@mcode AND 枝番=@eno"

            ' Row 0 is the header row, so a grid with one row has nothing to save, and data rows
            ' start at 1.
            If MSHFlexGrid1.Rows > 1 Then
                For gyo1 = 1 To MSHFlexGrid1.Rows - 1                                       '処理行ループ

                    ' Column 8 holds the edit mark; only rows marked "1" are written, and all
                    ' other rows keep what the table already has.
                    If MSHFlexGrid1.get_TextMatrix(gyo1, 8) = "1" Then                           '更新行の場合
                        mTheValue = MSHFlexGrid1.get_TextMatrix(gyo1, 9)                         '項目コードを変数に保存
                        eTheValue = MSHFlexGrid1.get_TextMatrix(gyo1, 2)                         '枝番を変数に保存

                        ' OleDb binds parameters by position, not by name, so they are added in
                        ' the order their placeholders appear in the WHERE clause.
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))      'パラメータの設定
                        eCommand.Parameters("@scode").Value = ComboSC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@bcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@bcode").Value = ComboSbC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@mcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@mcode").Value = mTheValue
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        ' CInt throws when column 2 does not hold a whole number, which sends
                        ' control to the Catch block and restores the table.
                        eCommand.Parameters("@eno").Value = CInt(eTheValue)
                        ' ExecuteScalar returns the single COUNT value, and CInt turns it into the
                        ' count that chooses delete, update or insert.
                        cntS = CInt(eCommand.ExecuteScalar)                                         'レコード数取得・格納
                        ' Clearing here lets the next marked row add the same four parameters
                        ' again without duplicating them.
                        eCommand.Parameters.Clear()
                        ' The type code is looked up per row because each row can carry a
                        ' different item code.
                        koumokuData = CInt(Koumoku_Search(mTheValue, 0))                            'データ型の取得

                        If cntS > 0 Then                                                            '存在する場合
                            ' In Visual Basic a string compared with Nothing is equal when it is
                            ' empty, so a blank cell deletes the stored row instead of storing an
                            ' empty value.
                            If MSHFlexGrid1.get_TextMatrix(gyo1, 5) = Nothing Then                  'データが空欄の場合は削除
                                sqlCommand.CommandText = "DELETE * FROM 設備データ WHERE 施設コード=@scode AND 設備コード=@bcode AND 項目コード=@mcode AND 枝番=@eno"
                            Else                                                                    'データが入っている場合は更新
                                ' Type 1 stores text in データ1 (up to 60 characters), type 2 a
                                ' number in データ2, and types 5 to 10 text in データ4 (up to 20
                                ' characters).
                                Select Case koumokuData
                                    Case 1                                                              '文字の場合
                                        sqlCommand.CommandText = "UPDATE 設備データ SET データ1=@data1 WHERE 施設コード=@scode AND 設備コード=@bcode AND 項目コード=@mcode AND 枝番=@eno"
                                        ' The value parameter is added before the key parameters
                                        ' because it comes first in the UPDATE text and OleDb
                                        ' binds by position.
                                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data1", OleDb.OleDbType.Char, 60))
                                        sqlCommand.Parameters("@data1").Value = MSHFlexGrid1.get_TextMatrix(gyo1, 5)
                                    Case 2                                                              '数値の場合
                                        sqlCommand.CommandText = "UPDATE 設備データ SET データ2=@data2 WHERE 施設コード=@scode AND 設備コード=@bcode AND 項目コード=@mcode AND 枝番=@eno"
                                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data2", OleDb.OleDbType.Double))
                                        ' Val reads the leading number of the text and gives 0
                                        ' when there is none, e.g. "12.5" becomes 12.5 and "abc"
                                        ' becomes 0, so this cell does not raise a conversion
                                        ' error.
                                        sqlCommand.Parameters("@data2").Value = Val(MSHFlexGrid1.get_TextMatrix(gyo1, 5))
                                    Case 5, 6, 7, 8, 9, 10                                              'パターン２の場合
                                        sqlCommand.CommandText = "UPDATE 設備データ SET データ4=@data4 WHERE 施設コード=@scode AND 設備コード=@bcode AND 項目コード=@mcode AND 枝番=@eno"
                                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data4", OleDb.OleDbType.Char, 20))
                                        sqlCommand.Parameters("@data4").Value = MSHFlexGrid1.get_TextMatrix(gyo1, 5)
                                End Select
                            End If
                        Else                                                                        '存在しない場合は新規追加
                            ' A row not yet in the table is inserted even when its cell is blank;
                            ' the type code picks the value column the same way as for an update.
                            Select Case koumokuData
                                Case 1                                                              '文字の場合
                                    ' The INSERT lists the value, 枝コード and データ型 ahead of the four
                                    ' key columns, which matches the order of the parameters: the
                                    ' value here, then @ecode and @dtype, then the key block after
                                    ' End If.
                                    sqlCommand.CommandText = "INSERT INTO 設備データ(データ1, 枝コード, データ型, 施設コード, 設備コード, 項目コード, 枝番) VALUES(@data1, @ecode, @dtype, @scode, @bcode, @mcode, @eno)"
                                    sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data1", OleDb.OleDbType.Char, 60))
                                    sqlCommand.Parameters("@data1").Value = MSHFlexGrid1.get_TextMatrix(gyo1, 5)
                                Case 2                                                              '数値の場合
                                    sqlCommand.CommandText = "INSERT INTO 設備データ(データ2, 枝コード, データ型, 施設コード, 設備コード, 項目コード, 枝番) VALUES(@data2, @ecode, @dtype, @scode, @bcode, @mcode, @eno)"
                                    sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data2", OleDb.OleDbType.Double))
                                    sqlCommand.Parameters("@data2").Value = Val(MSHFlexGrid1.get_TextMatrix(gyo1, 5))
                                Case 5, 6, 7, 8, 9, 10                                              'パターン２の場合
                                    sqlCommand.CommandText = "INSERT INTO 設備データ(データ4, 枝コード, データ型, 施設コード, 設備コード, 項目コード, 枝番) VALUES(@data4, @ecode, @dtype, @scode, @bcode, @mcode, @eno)"
                                    sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data4", OleDb.OleDbType.Char, 20))
                                    sqlCommand.Parameters("@data4").Value = MSHFlexGrid1.get_TextMatrix(gyo1, 5)
                            End Select
                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@ecode", OleDb.OleDbType.Char, 8))
                            ' 枝コード joins the ComboSCBig text, the item code and the branch number
                            ' padded to at least two digits by "0#"; e.g. "123", "045" and branch
                            ' 7 give "12304507", which fits the 8-character parameter, while
                            ' branch 100 gives three digits.
                            sqlCommand.Parameters("@ecode").Value = ComboSCBig.Text & mTheValue & CInt(eTheValue).ToString("0#")
                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@dtype", OleDb.OleDbType.Integer))
                            sqlCommand.Parameters("@dtype").Value = koumokuData
                        End If
                        ' These key parameters are shared by DELETE, UPDATE and INSERT and come
                        ' last in each statement, so they are added after any value, @ecode and
                        ' @dtype parameters.
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))      'パラメータの設定
                        sqlCommand.Parameters("@scode").Value = ComboSC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@bcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@bcode").Value = ComboSbC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@mcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@mcode").Value = mTheValue
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        sqlCommand.Parameters("@eno").Value = CInt(eTheValue)

                        ' One statement runs for each marked row, using the text chosen above.
                        sqlCommand.ExecuteNonQuery()
                        ' A new command for each row starts with an empty parameter list, so no
                        ' parameter from the previous row's statement is bound to the next one.
                        sqlCommand.Dispose()
                        sqlCommand = oConn.CreateCommand
                    End If
                Next
            End If

            ' MSHFlexGrid2 uses the same mark, item code, branch and value columns as
            ' MSHFlexGrid1, but it stores its value as text in データ3 whatever the type code.
            If MSHFlexGrid2.Rows > 1 Then
                For gyo2 = 1 To MSHFlexGrid2.Rows - 1                                       '処理行ループ

                    If MSHFlexGrid2.get_TextMatrix(gyo2, 8) = "1" Then                           '更新行の場合
                        mTheValue = MSHFlexGrid2.get_TextMatrix(gyo2, 9)                         '項目コードを変数に保存
                        eTheValue = MSHFlexGrid2.get_TextMatrix(gyo2, 2)                         '枝番を変数に保存

                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))      'パラメータの設定
                        eCommand.Parameters("@scode").Value = ComboSC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@bcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@bcode").Value = ComboSbC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@mcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@mcode").Value = mTheValue
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        eCommand.Parameters("@eno").Value = CInt(eTheValue)
                        cntS = CInt(eCommand.ExecuteScalar)                                         'レコード数取得・格納
                        eCommand.Parameters.Clear()
                        ' For this grid, the type code is only stored as データ型 on insert; it does
                        ' not choose the column.
                        koumokuData = CInt(Koumoku_Search(mTheValue, 0))                            'データ型の取得

                        If cntS > 0 Then                                                            '存在する場合
                            If MSHFlexGrid2.get_TextMatrix(gyo2, 5) = Nothing Then                  'データが空欄の場合は削除
                                sqlCommand.CommandText = "DELETE * FROM 設備データ WHERE 施設コード=@scode AND 設備コード=@bcode AND 項目コード=@mcode AND 枝番=@eno"
                            Else                                                                    'データが入っている場合は更新
                                ' データ3 takes up to 128 characters, which is wider than the text
                                ' columns used for MSHFlexGrid1.
                                sqlCommand.CommandText = "UPDATE 設備データ SET データ3=@data3 WHERE 施設コード=@scode AND 設備コード=@bcode AND 項目コード=@mcode AND 枝番=@eno"
                                sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data3", OleDb.OleDbType.Char, 128))
                                sqlCommand.Parameters("@data3").Value = MSHFlexGrid2.get_TextMatrix(gyo2, 5)
                            End If
                        Else                                                                        '存在しない場合は新規追加
                            ' Same parameter order as the MSHFlexGrid1 inserts: the value, then
                            ' @ecode and @dtype, then the four keys.
                            sqlCommand.CommandText = "INSERT INTO 設備データ(データ3, 枝コード, データ型, 施設コード, 設備コード, 項目コード, 枝番) VALUES(@data3, @ecode, @dtype, @scode, @bcode, @mcode, @eno)"
                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data3", OleDb.OleDbType.Char, 128))
                            sqlCommand.Parameters("@data3").Value = MSHFlexGrid2.get_TextMatrix(gyo2, 5)

                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@ecode", OleDb.OleDbType.Char, 8))
                            ' Built the same way as for MSHFlexGrid1, from the ComboSCBig text,
                            ' the item code and the branch number padded to two digits.
                            sqlCommand.Parameters("@ecode").Value = ComboSCBig.Text & mTheValue & CInt(eTheValue).ToString("0#")
                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@dtype", OleDb.OleDbType.Integer))
                            sqlCommand.Parameters("@dtype").Value = koumokuData
                        End If
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))      'パラメータの設定
                        sqlCommand.Parameters("@scode").Value = ComboSC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@bcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@bcode").Value = ComboSbC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@mcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@mcode").Value = mTheValue
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        sqlCommand.Parameters("@eno").Value = CInt(eTheValue)

                        sqlCommand.ExecuteNonQuery()
                        sqlCommand.Dispose()
                        sqlCommand = oConn.CreateCommand
                    End If
                Next
            End If

            ' The edit marks go back to "0" only after every marked row of both grids has been
            ' saved, so a save that fails keeps all of them.
            EditMarks_Clear()

            ' The Mid statement replaces the sixth character of intSaveInfo in place; it is
            ' reached only when both loops and the mark clearing finished without an exception.
            Mid(intSaveInfo, 6, 1) = "1"                                                '保存完了フラグセット

        Catch ex As Exception                                                       'エラー処理
            ' When backedup is still False, the failure happened during the backup, before any row
            ' of 設備データ was written.
            errFlg = False
            bCommand = oConn.CreateCommand
            If backedup Then
                ' The restore empties 設備データ and copies the backup back in, which undoes every row
                ' the loops above already wrote.
                bCommand.CommandText = "DELETE 設備データ.* FROM 設備データ"
                bCommand.ExecuteNonQuery()
                bCommand.CommandText = "INSERT INTO 設備データ SELECT * FROM 設備データB"
                bCommand.ExecuteNonQuery()
            End If
            ' The message carries the code E706 followed by the exception's own text.
            MessageBox.Show("データの保存に失敗しました。" & _
                            "(E706)" & vbCrLf & ex.Message, _
                            "データ保存", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try

        ' At this point bCommand is either the backup command or, after an error, the restore
        ' command created in the Catch block.
        bCommand.Dispose()
        eCommand.Dispose()
        sqlCommand.Dispose()
        Return errFlg                                                               'エラーフラグを返す

    End Function

    ''' <summary>
    ''' Does the same job as Hozon1 for 機器データ, using 機器データB as the backup, 機器コード from ComboKiC as an
    ''' extra key, and ComboKCbig instead of ComboSCBig as the first part of 枝コード; it returns True
    ''' on success and False after an error.
    ''' </summary>
    Private Function Hozon2() As Boolean
        'DBの更新・新規追加

        Dim eTheValue, mTheValue As String
        Dim koumokuData As Integer
        Dim eCommand, bCommand, sqlCommand As OleDb.OleDbCommand                    'SQL文
        Dim cntS As Integer
        Dim errFlg As Boolean = True                                                'エラー時の処理中止用
        Dim gyo1, gyo2 As Integer
        Dim backedup As Boolean = False

        bCommand = oConn.CreateCommand
        eCommand = oConn.CreateCommand                                              '選択施設設備で同一の項目コードのデータを確認
        sqlCommand = oConn.CreateCommand                                            'UPDATE用コマンド

        Try
            ' Emptying 機器データB first makes the backup an exact copy of 機器データ before any row is
            ' changed.
            bCommand.CommandText = "DELETE 機器データB.* FROM 機器データB"
            bCommand.ExecuteNonQuery()
            bCommand.CommandText = "INSERT INTO 機器データB SELECT * FROM 機器データ"
            bCommand.ExecuteNonQuery()
            ' The restore in the Catch block depends on this flag, which is set only after both
            ' backup statements have succeeded.
            backedup = True

            ' The count adds 機器コード to the key, so the same item and branch under another device is
            ' a separate row.
            eCommand.CommandText = "SELECT COUNT(*) FROM 機器データ WHERE 施設コード=@scode AND 設備コード=@bcode AND 機器コード=@kcode AND 項目コード=@mcode AND 枝番=@eno"

            If MSHFlexGrid1.Rows > 1 Then
                For gyo1 = 1 To MSHFlexGrid1.Rows - 1                                       '処理行ループ

                    If MSHFlexGrid1.get_TextMatrix(gyo1, 8) = "1" Then                          '更新行の場合
                        mTheValue = MSHFlexGrid1.get_TextMatrix(gyo1, 9)                         '項目コードを変数に保存
                        eTheValue = MSHFlexGrid1.get_TextMatrix(gyo1, 2)                         '枝番を変数に保存

                        ' Five key parameters here, added in placeholder order: @scode, @bcode,
                        ' @kcode, @mcode, @eno.
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))      'パラメータの設定
                        eCommand.Parameters("@scode").Value = ComboSC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@bcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@bcode").Value = ComboSbC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@kcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@kcode").Value = ComboKiC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@mcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@mcode").Value = mTheValue
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        eCommand.Parameters("@eno").Value = CInt(eTheValue)
                        cntS = CInt(eCommand.ExecuteScalar)                                         'レコード数取得・格納
                        ' Cleared after each check so the next row can add the five parameters
                        ' again.
                        eCommand.Parameters.Clear()
                        koumokuData = CInt(Koumoku_Search(mTheValue, 0))                            'データ型の取得

                        If cntS > 0 Then                                                            '存在する場合
                            ' A blank cell, which equals Nothing when compared as a string,
                            ' deletes the existing row.
                            If MSHFlexGrid1.get_TextMatrix(gyo1, 5) = Nothing Then                  'データが空欄の場合は削除
                                sqlCommand.CommandText = "DELETE * FROM 機器データ WHERE 施設コード=@scode AND 設備コード=@bcode AND 機器コード=@kcode AND 項目コード=@mcode AND 枝番=@eno"
                            Else                                                                    'データが入っている場合は更新
                                ' Same type-to-column choice as in Hozon1: type 1 goes to データ1,
                                ' type 2 goes to データ2 through Val, and types 5 to 10 go to データ4.
                                Select Case koumokuData
                                    Case 1                                                              '文字の場合
                                        sqlCommand.CommandText = "UPDATE 機器データ SET データ1=@data1 WHERE 施設コード=@scode AND 設備コード=@bcode AND 機器コード=@kcode AND 項目コード=@mcode AND 枝番=@eno"
                                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data1", OleDb.OleDbType.Char, 60))
                                        sqlCommand.Parameters("@data1").Value = MSHFlexGrid1.get_TextMatrix(gyo1, 5)
                                    Case 2                                                              '数値の場合
                                        sqlCommand.CommandText = "UPDATE 機器データ SET データ2=@data2 WHERE 施設コード=@scode AND 設備コード=@bcode AND 機器コード=@kcode AND 項目コード=@mcode AND 枝番=@eno"
                                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data2", OleDb.OleDbType.Double))
                                        sqlCommand.Parameters("@data2").Value = Val(MSHFlexGrid1.get_TextMatrix(gyo1, 5))
                                    Case 5, 6, 7, 8, 9, 10                                              'パターン２の場合
                                        sqlCommand.CommandText = "UPDATE 機器データ SET データ4=@data4 WHERE 施設コード=@scode AND 設備コード=@bcode AND 機器コード=@kcode AND 項目コード=@mcode AND 枝番=@eno"
                                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data4", OleDb.OleDbType.Char, 20))
                                        sqlCommand.Parameters("@data4").Value = MSHFlexGrid1.get_TextMatrix(gyo1, 5)
                                End Select
                            End If
                        Else                                                                        '存在しない場合は新規追加
                            Select Case koumokuData
                                Case 1                                                              '文字の場合
                                    ' The parameters follow this column order: the value, @ecode,
                                    ' @dtype, then the five keys added after End If.
                                    sqlCommand.CommandText = "INSERT INTO 機器データ(データ1, 枝コード, データ型, 施設コード, 設備コード, 機器コード, 項目コード, 枝番) VALUES(@data1, @ecode, @dtype, @scode, @bcode, @kcode, @mcode, @eno)"
                                    sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data1", OleDb.OleDbType.Char, 60))
                                    sqlCommand.Parameters("@data1").Value = MSHFlexGrid1.get_TextMatrix(gyo1, 5)
                                Case 2                                                              '数値の場合
                                    sqlCommand.CommandText = "INSERT INTO 機器データ(データ2, 枝コード, データ型, 施設コード, 設備コード, 機器コード, 項目コード, 枝番) VALUES(@data2, @ecode, @dtype, @scode, @bcode, @kcode, @mcode, @eno)"
                                    sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data2", OleDb.OleDbType.Double))
                                    sqlCommand.Parameters("@data2").Value = Val(MSHFlexGrid1.get_TextMatrix(gyo1, 5))
                                Case 5, 6, 7, 8, 9, 10                                              'パターン２の場合
                                    sqlCommand.CommandText = "INSERT INTO 機器データ(データ4, 枝コード, データ型, 施設コード, 設備コード, 機器コード, 項目コード, 枝番) VALUES(@data4, @ecode, @dtype, @scode, @bcode, @kcode, @mcode, @eno)"
                                    sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data4", OleDb.OleDbType.Char, 20))
                                    sqlCommand.Parameters("@data4").Value = MSHFlexGrid1.get_TextMatrix(gyo1, 5)
                            End Select
                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@ecode", OleDb.OleDbType.Char, 8))
                            ' For example, ComboKCbig "123", item code "045" and branch 7 give
                            ' "12304507".
                            sqlCommand.Parameters("@ecode").Value = ComboKCbig.Text & mTheValue & CInt(eTheValue).ToString("0#")
                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@dtype", OleDb.OleDbType.Integer))
                            sqlCommand.Parameters("@dtype").Value = koumokuData
                        End If
                        ' @kcode sits between @bcode and @mcode here, which matches its place in
                        ' every statement on 機器データ.
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))      'パラメータの設定
                        sqlCommand.Parameters("@scode").Value = ComboSC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@bcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@bcode").Value = ComboSbC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@kcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@kcode").Value = ComboKiC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@mcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@mcode").Value = mTheValue
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        sqlCommand.Parameters("@eno").Value = CInt(eTheValue)

                        sqlCommand.ExecuteNonQuery()
                        sqlCommand.Dispose()
                        ' Recreated for each row so the next statement starts with no parameters.
                        sqlCommand = oConn.CreateCommand
                    End If

                Next
            End If

            ' Second grid of Hozon2: the value always goes to データ3 as text, under the five-part
            ' key.
            If MSHFlexGrid2.Rows > 1 Then
                For gyo2 = 1 To MSHFlexGrid2.Rows - 1                                       '処理行ループ

                    If MSHFlexGrid2.get_TextMatrix(gyo2, 8) = "1" Then                          '更新行の場合
                        mTheValue = MSHFlexGrid2.get_TextMatrix(gyo2, 9)                         '項目コードを変数に保存
                        eTheValue = MSHFlexGrid2.get_TextMatrix(gyo2, 2)                         '枝番を変数に保存

                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))      'パラメータの設定
                        eCommand.Parameters("@scode").Value = ComboSC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@bcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@bcode").Value = ComboSbC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@kcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@kcode").Value = ComboKiC.Text
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@mcode", OleDb.OleDbType.Char, 3))
                        eCommand.Parameters("@mcode").Value = mTheValue
                        eCommand.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        eCommand.Parameters("@eno").Value = CInt(eTheValue)
                        cntS = CInt(eCommand.ExecuteScalar)                                         'レコード数取得・格納
                        eCommand.Parameters.Clear()
                        koumokuData = CInt(Koumoku_Search(mTheValue, 0))                            'データ型の取得

                        If cntS > 0 Then                                                            '存在する場合
                            If MSHFlexGrid2.get_TextMatrix(gyo2, 5) = Nothing Then                  'データが空欄の場合は削除
                                sqlCommand.CommandText = "DELETE * FROM 機器データ WHERE 施設コード=@scode AND 設備コード=@bcode AND 機器コード=@kcode AND 項目コード=@mcode AND 枝番=@eno"
                            Else                                                                    'データが入っている場合は更新
                                sqlCommand.CommandText = "UPDATE 機器データ SET データ3=@data3 WHERE 施設コード=@scode AND 設備コード=@bcode AND 機器コード=@kcode AND 項目コード=@mcode AND 枝番=@eno"
                                sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data3", OleDb.OleDbType.Char, 128))
                                sqlCommand.Parameters("@data3").Value = MSHFlexGrid2.get_TextMatrix(gyo2, 5)
                            End If
                        Else                                                                        '存在しない場合は新規追加
                            ' The parameter order is @data3, @ecode and @dtype, then the five keys
                            ' added below.
                            sqlCommand.CommandText = "INSERT INTO 機器データ(データ3, 枝コード, データ型, 施設コード, 設備コード, 機器コード, 項目コード, 枝番) VALUES(@data3, @ecode, @dtype, @scode, @bcode, @kcode, @mcode, @eno)"
                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@data3", OleDb.OleDbType.Char, 128))
                            sqlCommand.Parameters("@data3").Value = MSHFlexGrid2.get_TextMatrix(gyo2, 5)

                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@ecode", OleDb.OleDbType.Char, 8))
                            ' Built from ComboKCbig, like the MSHFlexGrid1 rows of this function.
                            sqlCommand.Parameters("@ecode").Value = ComboKCbig.Text & mTheValue & CInt(eTheValue).ToString("0#")
                            sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@dtype", OleDb.OleDbType.Integer))
                            sqlCommand.Parameters("@dtype").Value = koumokuData
                        End If
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@scode", OleDb.OleDbType.Char, 3))      'パラメータの設定
                        sqlCommand.Parameters("@scode").Value = ComboSC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@bcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@bcode").Value = ComboSbC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@kcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@kcode").Value = ComboKiC.Text
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@mcode", OleDb.OleDbType.Char, 3))
                        sqlCommand.Parameters("@mcode").Value = mTheValue
                        sqlCommand.Parameters.Add(New OleDb.OleDbParameter("@eno", OleDb.OleDbType.Integer))
                        sqlCommand.Parameters("@eno").Value = CInt(eTheValue)

                        sqlCommand.ExecuteNonQuery()
                        sqlCommand.Dispose()
                        sqlCommand = oConn.CreateCommand
                    End If

                Next
            End If

            ' The marks are cleared only here, after both grids are written, so a failed save
            ' leaves every mark in place for the next attempt.
            EditMarks_Clear()

            ' Sets the same sixth-character flag in intSaveInfo that Hozon1 sets.
            Mid(intSaveInfo, 6, 1) = "1"                                                '保存完了フラグセット

        Catch ex As Exception                                                       'エラー処理
            errFlg = False
            bCommand = oConn.CreateCommand
            If backedup Then
                ' Rebuilds 機器データ from 機器データB, discarding any rows this call had already changed.
                bCommand.CommandText = "DELETE 機器データ.* FROM 機器データ"
                bCommand.ExecuteNonQuery()
                bCommand.CommandText = "INSERT INTO 機器データ SELECT * FROM 機器データB"
                bCommand.ExecuteNonQuery()
            End If
            MessageBox.Show("データの保存に失敗しました。" & _
                            "(E706)" & vbCrLf & ex.Message, _
                            "データ保存", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try

        bCommand.Dispose()
        eCommand.Dispose()
        sqlCommand.Dispose()
        Return errFlg                                                               'エラーフラグを返す

    End Function

    ''' <summary>
    ''' Puts the edit mark (column 8) of every marked row of both grids back to "0".
    ''' </summary>
    Private Sub EditMarks_Clear()
        Dim gyo As Integer
        ' Row 0 is skipped as in the save loops, and rows holding any mark other than "1" are left
        ' as they are.
        For gyo = 1 To MSHFlexGrid1.Rows - 1
            If MSHFlexGrid1.get_TextMatrix(gyo, 8) = "1" Then MSHFlexGrid1.set_TextMatrix(gyo, 8, "0")
        Next
        ' A grid with only the header row runs no pass of this loop, since the loop runs from 1 to
        ' 0.
        For gyo = 1 To MSHFlexGrid2.Rows - 1
            If MSHFlexGrid2.get_TextMatrix(gyo, 8) = "1" Then MSHFlexGrid2.set_TextMatrix(gyo, 8, "0")
        Next
    End Sub

End Class
