' Applies edits from an input frame to two master grids, one per tab of SSTab1, and writes a grid
' back to its database table. UpButton_Click1 runs the frame's checks, then calls Touroku, which
' writes, appends or removes a row in MSHFlexGrid1 or MSHFlexGrid2, re-sorts by code and marks
' that tab as changed; the handler then finds the row again by code and scrolls to it.
' MstCode_Kensaku and MstName_Kensaku convert between a parent master's name and code, and grid
' column 4 stores that code while column 5 shows the name. Hozon copies a table into its "B"
' table, empties it and inserts every grid row, copying the B table back if anything throws.
' TSMenuItemUpd_Click opens the frame in change mode, loaded from the current row. FlxSet is held
' True while this code moves the grid's current cell.
Partial Class Frm_Masta1
    Inherits System.Windows.Forms.Form

#Region "更新処理"

    ''' <summary>
    ''' UpdType 1 overwrites the current row of the selected tab's grid with the frame values, 2
    ''' appends a new row, and 3 removes the current row. Any other value changes no grid but still
    ''' reaches the closing block that enables Save and Cancel and sets fChange. Columns 1 to 5
    ''' receive the code, name, kana, the parent code looked up from the combo text, and the combo
    ''' text itself.
    ''' </summary>
    Private Sub Touroku(ByRef UpdType As Short, ByVal e As EventArgs)

        ' FlxSet stays True until the last line of the method, across every Row, Col, Sort and
        ' RemoveItem change below.
        FlxSet = True

        '*****************************************************************************
        'を追加/更新/削除（登録/変更/削除）する
        '*****************************************************************************
        Select Case UpdType
            '*************************************************************************
            '更新処理（変更）
            '*************************************************************************
            Case 1
                ' Tab 0 works on MSHFlexGrid1 and looks up Combo10 in master index 0 (設備マスタ). Tab
                ' 1 works on MSHFlexGrid2 and looks up Combo20 in index 1 (機器マスタ).
                Select Case SSTab1.SelectedIndex
                    Case 0
                        With MSHFlexGrid1
                            .set_TextMatrix(.Row, 1, lblCode.Text)
                            .set_TextMatrix(.Row, 2, Txt_name.Text)
                            .set_TextMatrix(.Row, 3, Txt_kana.Text)
                            ' Column 4 gets the code whose 名称 matches the combo text. It gets
                            ' Nothing when no master row matches or the lookup fails.
                            .set_TextMatrix(.Row, 4, MstCode_Kensaku(0, Combo10.Text))
                            .set_TextMatrix(.Row, 5, Combo10.Text)
                            ' Col is set to 1 before Sort, so the generic ascending sort is keyed
                            ' on the code column. The edited row can therefore move, and
                            ' UpButton_Click1 finds it again by code afterwards.
                            .Col = 1
                            .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                        End With
                    Case 1
                        With MSHFlexGrid2
                            .set_TextMatrix(.Row, 1, lblCode.Text)
                            .set_TextMatrix(.Row, 2, Txt_name.Text)
                            .set_TextMatrix(.Row, 3, Txt_kana.Text)

                            .set_TextMatrix(.Row, 4, MstCode_Kensaku(1, Combo20.Text))
                            .set_TextMatrix(.Row, 5, Combo20.Text)

                            .Col = 1
                            .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                        End With
                End Select
                '*************************************************************************
                '追加処理（登録）
                '*************************************************************************
            Case 2
                Select Case SSTab1.SelectedIndex
                    Case 0
                        With MSHFlexGrid1
                            ' The new row is appended at the bottom and made current. TopRow then
                            ' keeps the last 19 data rows in view. For example, when Rows becomes
                            ' 25, TopRow is 6 and rows 6 to 24 are shown; below 20 rows, TopRow is
                            ' 1.
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                            ' Row 0 stays the single fixed header row, so data rows are indexed
                            ' from 1.
                            .FixedRows = 1
                            If .Rows < 20 Then
                                .TopRow = 1
                            Else
                                .TopRow = .Rows - 19
                            End If
                            .set_TextMatrix(.Row, 1, lblCode.Text)
                            .set_TextMatrix(.Row, 2, Txt_name.Text)
                            .set_TextMatrix(.Row, 3, Txt_kana.Text)
                            .set_TextMatrix(.Row, 4, MstCode_Kensaku(0, Combo10.Text))
                            .set_TextMatrix(.Row, 5, Combo10.Text)
                            ' Column 6 gets Picture1's image, centred. Column 7 gets "1", which
                            ' Hozon later saves into the 選択 column as @check.
                            .Col = 6
                            .set_ColAlignment(6, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                            .CellPictureAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                            .CellPicture = Picture1.Image
                            .set_TextMatrix(.Row, 7, "1")
                            .Col = 1
                            ' TopRow was just set to 1 or more, so the sort on code runs on each
                            ' append.
                            If .TopRow > 0 Then
                                .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                            End If

                            ' CancelB_Click runs only after the frame's values have been copied
                            ' into the new row.
                            CancelB_Click(CancelB, e)

                            ' A vertical scroll bar appears only from 20 rows upward, header
                            ' included. This matches the 19-row window used for TopRow.
                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            ' The count excludes the header row. With Rows = 25, the label reads
                            ' "( 24 件 )".
                            lblGrid1.Text = "( " & CStr(.Rows - 1) & " 件 )"

                            ' After an append, the tab's entry in MCheckBoxs is checked and shown;
                            ' after a delete, it is hidden.
                            MCheckBoxs(0).Checked = True
                            MCheckBoxs(0).Visible = True

                            AddButton0.Focus()
                        End With
                    ' Same steps as tab 0, using MSHFlexGrid2, Combo20 with master index 1,
                    ' lblGrid2, MCheckBoxs(1) and AddButton1.
                    Case 1
                        With MSHFlexGrid2
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                            .FixedRows = 1
                            If .Rows < 20 Then
                                .TopRow = 1
                            Else
                                .TopRow = .Rows - 19
                            End If
                            .set_TextMatrix(.Row, 1, lblCode.Text)
                            .set_TextMatrix(.Row, 2, Txt_name.Text)
                            .set_TextMatrix(.Row, 3, Txt_kana.Text)
                            .set_TextMatrix(.Row, 4, MstCode_Kensaku(1, Combo20.Text))
                            .set_TextMatrix(.Row, 5, Combo20.Text)
                            .Col = 6
                            .set_ColAlignment(6, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                            .CellPictureAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                            .CellPicture = Picture1.Image
                            .set_TextMatrix(MSHFlexGrid2.Row, 7, "1")
                            .Col = 1
                            If .TopRow > 0 Then
                                .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                            End If

                            CancelB_Click(CancelB, e)

                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            lblGrid2.Text = "( " & CStr(.Rows - 1) & " 件 )"

                            MCheckBoxs(1).Checked = True
                            MCheckBoxs(1).Visible = True

                            AddButton1.Focus()
                        End With
                End Select
                '*************************************************************************
                '削除処理
                '*************************************************************************
            Case 3
                Select Case SSTab1.SelectedIndex
                    Case 0
                        With MSHFlexGrid1
                            ' Nothing is removed when only the header is left. With two or more
                            ' data rows, or a current row past 1, RemoveItem drops the current
                            ' row. When a single data row remains (Rows = 2, Row = 1), Rows is cut
                            ' to 1 instead, which removes that row and keeps the header.
                            If .Rows > 1 Then
                                If .Rows > 2 Or .Row > 1 Then
                                    .RemoveItem(.Row)
                                Else
                                    .Rows = 1
                                End If
                            End If

                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            ' Picks the row passed to MSHFlexGrid_Hanten after the removal. Row 0
                            ' is passed when the current row is past Rows or not below TopRow;
                            ' otherwise the current row is passed. For example, with TopRow 1, Row
                            ' 3 passes 3 and Row 1 passes 0.
                            If .Row > .Rows Then
                                MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
                            Else
                                If .Row > .TopRow Then
                                    MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow(0))
                                Else
                                    MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
                                End If

                            End If

                            MCheckBoxs(0).Visible = False

                            lblGrid1.Text = "( " & CStr(.Rows - 1) & " 件 )"

                        End With
                    ' Same deletion steps as tab 0, applied to MSHFlexGrid2, GridRow(1),
                    ' MCheckBoxs(1) and lblGrid2.
                    Case 1
                        With MSHFlexGrid2

                            If .Rows > 1 Then
                                If .Rows > 2 Or .Row > 1 Then
                                    .RemoveItem(.Row)
                                Else
                                    .Rows = 1
                                End If
                            End If

                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            If .Row > .Rows Then
                                MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
                            Else
                                If .Row > .TopRow Then
                                    MSHFlexGrid_Hanten(MSHFlexGrid2, .Row, GridRow(1))
                                Else
                                    MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
                                End If
                            End If

                            MCheckBoxs(1).Visible = False

                            lblGrid2.Text = "( " & CStr(.Rows - 1) & " 件 )"

                        End With
                End Select
        End Select

        ' Whichever action ran, the selected tab gets its Save and Cancel buttons enabled and its
        ' fChange flag set. Any index other than 0 is treated as tab 1.
        If SSTab1.SelectedIndex = 0 Then
            SaveButton0.Enabled = True
            CancellButton0.Enabled = True
            fChange(0) = True
        Else
            SaveButton1.Enabled = True
            CancellButton1.Enabled = True
            fChange(1) = True
        End If


        FlxSet = False

    End Sub

#End Region

#Region "更新ﾎﾞﾀﾝ"

    ''' <summary>
    ''' Validates the edit frame and then applies it to the grid. Checks run in order, and each runs
    ''' only while cMsg is Nothing. A failing check must leave its message in cMsg; otherwise the
    ''' later checks and the grid update still run. A Del_Check2 that fails has shown its own
    ''' error and ends the handler.
    ''' </summary>
    Private Sub UpButton_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click
        ' ct ends as the index of the row whose code matches lblCode. It is used to scroll to and
        ' select that row after Touroku.
        Dim ct As Integer
        ' res stays 0 unless Del_Check2 is called. A change that keeps the same parent name
        ' therefore goes through Case 0 below with no message.
        Dim res As Integer

        ' cMsg is cleared so a message left from an earlier click cannot block this one.
        cMsg = Nothing

        'コードの存在をﾁｪｯｸする
        If CName_Check() = False Then
            Txt_name.Focus()
        End If

        '入力項目をﾁｪｯｸする
        If cMsg = Nothing Then
            ' The duplicate check runs only when registering, that is, when the button text is not
            ' 変更. In change mode the code is fixed and comes from the existing row.
            If UpButton.Text <> "変更" Then
                If Double_Check() = False Then
                    Txt_name.Focus()
                Else
                    'ソートされている場合は一旦解除してグリッドに戻す。
                    Select Case SSTab1.SelectedIndex
                        Case 0
                            MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
                        Case 1
                            MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
                    End Select
                End If
            End If
        End If
        If cMsg = Nothing Then
            If CKana_Check() = False Then
                Txt_kana.Focus()
            End If
        End If

        If cMsg = Nothing Then
            If UpButton.Text = "変更" Then
                '更新の詳細名が他のバリューと連結しているかをチェック
                Select Case SSTab1.SelectedIndex
                    Case 0
                        ' The combo text is compared with the name found for the code stored in
                        ' column 4 of the current row. Del_Check2 is consulted only when the
                        ' parent classification is being changed.
                        If Combo10.Text <> MstName_Kensaku(0, MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 4)) Then
                            res = Del_Check2()
                        End If
                    Case 1
                        If Combo20.Text <> MstName_Kensaku(1, MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 4)) Then
                            res = Del_Check2()
                        End If
                End Select


                ' Results 1 and 3 quote the code from MSHFlexGrid1, and 2 and 4 from MSHFlexGrid2.
                ' Results 1 and 2 report use in the ledger (台帳), and 3 and 4 use in the history
                ' (履歴). Any other value leaves the handler at once.
                Select Case res
                    Case 0
                        cMsg = Nothing
                    Case 1
                        cMsg = "コード[ " & MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 1) & " ]は台帳で使用しているため、変更できません。(E309)"
                    Case 2
                        cMsg = "コード[ " & MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 1) & " ]は台帳で使用しているため、変更できません。(E310)"
                    Case 3
                        cMsg = "コード[ " & MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 1) & " ]は履歴で使用しているため、変更できません。(E311)"
                    Case 4
                        cMsg = "コード[ " & MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 1) & " ]は履歴で使用しているため、変更できません。(E312)"
                    Case Else
                        Exit Sub

                End Select

            End If
        End If

        ' On a message, the frame stays open with its values so the user can correct them. Only a
        ' clean pass hides the frame and touches the grid.
        If cMsg <> Nothing Then
            MessageBox.Show(cMsg, "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'エラーがなければ画面を解除する
            UpdFrame.Visible = False
            ' Pending window messages are processed so that hiding the frame takes effect before
            ' the grid is changed and re-sorted.
            Application.DoEvents() 'これを実行して位置を忘れていた。
            '変更ﾎﾞﾀﾝ(GridRowに元々の位置が記録されている)
            If UpButton.Text = "変更" Then
                ' Change mode overwrites the current row with Touroku(1); register mode appends a
                ' row with Touroku(2).
                Touroku(1, e)
            Else
                '登録ﾎﾞﾀﾝ
                Touroku(2, e)
            End If
            '更新時はGridRowを更新して一覧表示する。位置はGrid1.Rowではない可能性がある為に

            Select Case SSTab1.SelectedIndex
                Case 0
                    With MSHFlexGrid1
                        ' Touroku sorted the grid, so the edited row may no longer be at .Row. The
                        ' loop scans rows 1 to Rows-1 and stops at the first row whose column 1
                        ' equals lblCode.
                        For ct = 1 To .Rows - 1
                            If lblCode.Text = .get_TextMatrix(ct, 1) Then
                                Exit For
                            End If
                        Next

                        ' The grid scrolls only when ct falls outside the 19-row window from
                        ' TopRow to TopRow+18. Past row 18, the row is placed at the bottom: ct 30
                        ' gives TopRow 12, so rows 12 to 30 are shown. Otherwise it becomes the
                        ' top row.
                        If ct < .TopRow Or ct > .TopRow + 18 Then
                            If ct > 18 Then
                                .TopRow = ct - 18
                            Else
                                .TopRow = ct
                            End If
                        End If

                        ' The found row is passed to MSHFlexGrid_Hanten and MCheckMove. Then the
                        ' grid and Add button, which TSMenuItemUpd_Click disabled, are enabled
                        ' again.
                        MSHFlexGrid_Hanten(MSHFlexGrid1, ct, GridRow(0))
                        MCheckMove(MSHFlexGrid1)
                        .Enabled = True
                        AddButton0.Enabled = True
                    End With
                ' Same search and scroll for MSHFlexGrid2, ending with AddButton1 enabled.
                Case 1
                    With MSHFlexGrid2
                        For ct = 1 To .Rows - 1
                            If lblCode.Text = .get_TextMatrix(ct, 1) Then
                                Exit For
                            End If
                        Next

                        If ct < .TopRow Or ct > .TopRow + 18 Then
                            If ct > 18 Then
                                .TopRow = ct - 18
                            Else
                                .TopRow = ct
                            End If
                        End If

                        MSHFlexGrid_Hanten(MSHFlexGrid2, ct, GridRow(1))
                        MCheckMove(MSHFlexGrid2)
                        .Enabled = True
                        AddButton1.Enabled = True
                    End With
            End Select


        End If

        ' Focus moves to Text1 on both the error path and the success path. The early Exit Sub on
        ' a Del_Check2 result bypasses this.
        Text1.Focus()
    End Sub

#End Region

#Region "マスタコード検索"

    ''' <summary>
    ''' Returns the code of the first row whose 名称 equals SearchStr. Index 0 searches 設備マスタ and any
    ''' other value searches 機器マスタ. It returns Nothing when no row matches or when the query throws;
    ''' in that case an E313 message is shown and nothing is rethrown. The ByRef arguments are never
    ''' assigned.
    ''' </summary>
    Private Function MstCode_Kensaku(ByRef Index As Short, ByRef SearchStr As String) As String

        Dim cmd As OleDb.OleDbCommand
        Dim adp As New OleDb.OleDbDataAdapter
        Dim dtb As New DataTable

        'ﾃﾞｰﾀｾｯﾄを定義
        MstCode_Kensaku = Nothing

        cmd = oConn.CreateCommand
        Try
            If Index = 0 Then
                cmd.CommandText = "SELECT 設備マスタ.コード FROM 設備マスタ WHERE 名称 = ?"
            Else
                cmd.CommandText = "SELECT 機器マスタ.コード FROM 機器マスタ WHERE 名称 = ?"
            End If
            ' OleDb binds parameters to the ? placeholders by position, so the name "@name" has no
            ' effect. A Nothing search string is sent as an empty string.
            cmd.Parameters.AddWithValue("@name", If(SearchStr, ""))
            adp.SelectCommand = cmd
            adp.Fill(dtb)
            ' Only the first match is used. A null code makes CStr throw, which ends in the Catch
            ' block.
            If dtb.Rows.Count > 0 Then MstCode_Kensaku = CStr(dtb.Rows(0)(0))

        Catch exp As Exception
            Dim ErrMsg As String = "内部処理ｴﾗｰが発生しました。(E313)" & vbCrLf & exp.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The Catch block does not rethrow, so these Dispose calls run whether or not the query
        ' failed.
        dtb.Dispose()
        adp.Dispose()

        cmd.Dispose()

    End Function
#End Region

#Region "マスタ名検索"

    ''' <summary>
    ''' The reverse of MstCode_Kensaku: it returns the 名称 for a given コード from the same master
    ''' chosen by Index. It returns Nothing on no match or on error, when it shows an E314 message.
    ''' </summary>
    Private Function MstName_Kensaku(ByRef Index As Short, ByRef SearchCode As String) As String

        Dim cmd As OleDb.OleDbCommand
        Dim adp As New OleDb.OleDbDataAdapter
        Dim dtb As New DataTable

        'ﾃﾞｰﾀｾｯﾄを定義
        MstName_Kensaku = Nothing

        cmd = oConn.CreateCommand
        Try
            If Index = 0 Then
                cmd.CommandText = "SELECT 設備マスタ.名称 FROM 設備マスタ WHERE コード = ?"
            Else
                cmd.CommandText = "SELECT 機器マスタ.名称 FROM 機器マスタ WHERE コード = ?"
            End If
            cmd.Parameters.AddWithValue("@code", If(SearchCode, ""))
            adp.SelectCommand = cmd
            adp.Fill(dtb)
            If dtb.Rows.Count > 0 Then MstName_Kensaku = CStr(dtb.Rows(0)(0))

        Catch exp As Exception
            Dim ErrMsg As String = "内部処理ｴﾗｰが発生しました。(E314)" & vbCrLf & exp.Message
            MessageBox.Show(ErrMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        dtb.Dispose()
        adp.Dispose()

        cmd.Dispose()

    End Function
#End Region

#Region "データ保存関数"
    ''' <summary>
    ''' Replaces the whole 設備小分類 table (Index 0) or 機器小分類 table (Index 1) with the rows of the
    ''' matching grid. It returns True unless an exception is raised, in which case it returns False
    ''' after attempting a restore.
    ''' </summary>
    Private Function Hozon(ByRef Index As Short) As Boolean

        Dim ct As Integer
        Dim cmd As OleDb.OleDbCommand
        Dim backedup As Boolean = False

        Hozon = True

        cmd = oConn.CreateCommand
        Try

            'まず一時ファイルにコピー
            Select Case Index
                ' The B table is emptied and refilled from the live table before the live table is
                ' emptied. backedup turns True only after that copy succeeds. If a failure happens
                ' earlier, the live table has not been touched and no restore is attempted.
                Case 0
                    cmd.CommandText = "DELETE 設備小分類B.* FROM 設備小分類B"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "INSERT INTO 設備小分類B SELECT * FROM 設備小分類"
                    cmd.ExecuteNonQuery()
                    backedup = True
                    cmd.CommandText = "DELETE 設備小分類.* FROM 設備小分類"
                    cmd.ExecuteNonQuery()
                Case 1
                    cmd.CommandText = "DELETE 機器小分類B.* FROM 機器小分類B"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "INSERT INTO 機器小分類B SELECT * FROM 機器小分類"
                    cmd.ExecuteNonQuery()
                    backedup = True
                    cmd.CommandText = "DELETE 機器小分類.* FROM 機器小分類"
                    cmd.ExecuteNonQuery()
            End Select

            'ﾃﾞｰﾀの保存の時に、変更があっても入力項目を変更していれば保存(入力項目は変化しないように制御している)
            Select Case Index
                Case 0
                    With MSHFlexGrid1
                        ' With only the header row in the grid, no INSERT runs, and the live table
                        ' stays empty after the delete above.
                        If .Rows > 1 Then
                            ' The placeholders have names, but OleDb binds by position. The
                            ' Parameters.Add calls below must keep the column order code, name,
                            ' kana, parent code, check.
                            cmd.CommandText = "INSERT INTO 設備小分類(コード, 詳細名, 詳細フリガナ, 大分類コード, 選択) VALUES(@code, @name, @kana, @daicode, @check)"
                            FlxSet = True
                            Dim wRow As Integer = .Row
                            For ct = 1 To .Rows - 1
                                ' Reading cells through .Row, .Col and .Text moves the grid's
                                ' current cell; the selected row is put back after the loop. FlxSet
                                ' is held True while this runs.
                                cmd.Parameters.Clear()
                                .Row = ct
                                .Col = 1
                                ' Sizes are Char 3 for the code, 20 for the name, 50 for the kana
                                ' and 3 for the parent code, and Integer for the column 7 flag.
                                ' Column 5, the parent name, and column 6, the picture, are not
                                ' saved.
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@code", OleDb.OleDbType.Char, 3))
                                cmd.Parameters("@code").Value = .Text
                                .Col = 2
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@name", OleDb.OleDbType.Char, 20))
                                cmd.Parameters("@name").Value = .Text
                                .Col = 3
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@kana", OleDb.OleDbType.Char, 50))
                                cmd.Parameters("@kana").Value = .Text
                                .Col = 4
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@daicode", OleDb.OleDbType.Char, 3))
                                cmd.Parameters("@daicode").Value = .Text
                                .Col = 7
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@check", OleDb.OleDbType.Integer))
                                cmd.Parameters("@check").Value = .Text
                                ' One INSERT runs for each data row, from row 1 to Rows-1, in the
                                ' grid's current sorted order.
                                cmd.ExecuteNonQuery()
                            Next ct
                            .Row = wRow
                            FlxSet = False
                        End If
                    End With
                ' Same copy for MSHFlexGrid2 into 機器小分類, with the same column order and sizes.
                Case 1
                    With MSHFlexGrid2
                        If .Rows > 1 Then
                            cmd.CommandText = "INSERT INTO 機器小分類(コード, 詳細名, 詳細フリガナ, 大分類コード, 選択) VALUES(@code, @name, @kana, @daicode, @check)"
                            FlxSet = True
                            Dim wRow As Integer = .Row
                            For ct = 1 To .Rows - 1
                                cmd.Parameters.Clear()
                                .Row = ct
                                .Col = 1
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@code", OleDb.OleDbType.Char, 3))
                                cmd.Parameters("@code").Value = .Text
                                .Col = 2
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@name", OleDb.OleDbType.Char, 20))
                                cmd.Parameters("@name").Value = .Text
                                .Col = 3
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@kana", OleDb.OleDbType.Char, 50))
                                cmd.Parameters("@kana").Value = .Text
                                .Col = 4
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@daicode", OleDb.OleDbType.Char, 3))
                                cmd.Parameters("@daicode").Value = .Text
                                .Col = 7
                                cmd.Parameters.Add(New OleDb.OleDbParameter("@check", OleDb.OleDbType.Integer))
                                cmd.Parameters("@check").Value = .Text
                                cmd.ExecuteNonQuery()
                            Next ct
                            .Row = wRow
                            FlxSet = False
                        End If
                    End With
            End Select

            ' These flags are set only after every INSERT has succeeded. Mid then overwrites the
            ' second character of intSaveInfo with "1" in place.
            treek_flg2 = 1 'ﾂﾘｰ・MSHFlexGRIDも更新。
            treev_flg2 = 1 'ﾂﾘｰ・コード一覧表も更新
            search_flg2 = 1 'ﾂﾘｰ・検索フォームも更新
            Mid(intSaveInfo, 2, 1) = "1"

        Catch exp As Exception
            ' FlxSet, raised for the row loop, is lowered again.
            FlxSet = False
            'ファイル更新をロールバック
            If backedup Then
                ' The live table is emptied and refilled from its B copy, using a new command.
                Select Case Index
                    Case 0
                        cmd = oConn.CreateCommand
                        cmd.CommandText = "DELETE 設備小分類.* FROM 設備小分類"
                        cmd.ExecuteNonQuery()
                        cmd.CommandText = "INSERT INTO 設備小分類 SELECT * FROM 設備小分類B"
                        cmd.ExecuteNonQuery()
                    Case 1
                        cmd = oConn.CreateCommand()
                        cmd.CommandText = "DELETE 機器小分類.* FROM 機器小分類"
                        cmd.ExecuteNonQuery()
                        cmd.CommandText = "INSERT INTO 機器小分類 SELECT * FROM 機器小分類B"
                        cmd.ExecuteNonQuery()
                End Select
            End If
            ' The return value becomes False so the caller can tell the save failed, and the E315
            ' message includes the exception text.
            Hozon = False
            Dim ErrMsg As String = "データの保存に失敗しました。(E315)" & vbCrLf & exp.Message
            MessageBox.Show(ErrMsg, "書込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        cmd.Dispose()

    End Function
#End Region

#Region "メニューの処理"
    '修正
    Private Sub TSMenuItemUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemUpd.Click

        '*****************************************************************************
        'フレームを更新モードにする
        '*****************************************************************************
        Select Case SSTab1.SelectedIndex
            ' The frame does not open when the mouse is over header row 0 or when the grid has no
            ' data rows. Otherwise the grid and Add button are disabled until UpButton_Click1
            ' succeeds, and the frame is loaded from the current row. The combo is filled by
            ' looking up the name for the code in column 4.
            Case 0
                If MSHFlexGrid1.MouseRow = 0 Then Exit Sub
                If MSHFlexGrid1.Rows > 1 Then
                    MSHFlexGrid1.Enabled = False
                    AddButton0.Enabled = False
                    UpdFrame.BringToFront()
                    UpdFrame.Visible = True
                    UpButton.Text = "変更"
                    lblCode.Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 1)
                    Txt_name.Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 2)
                    Txt_kana.Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 3)
                    Combo10.Text = MstName_Kensaku(0, MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 4))
                    Txt_name.SelectAll()
                    Txt_name.Focus()
                End If
            ' Same steps for MSHFlexGrid2, AddButton1 and Combo20, looking up the name in master
            ' index 1.
            Case 1
                If MSHFlexGrid2.MouseRow = 0 Then Exit Sub
                If MSHFlexGrid2.Rows > 1 Then
                    MSHFlexGrid2.Enabled = False
                    AddButton1.Enabled = False
                    UpdFrame.BringToFront()
                    UpdFrame.Visible = True
                    UpButton.Text = "変更"
                    lblCode.Text = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 1)
                    Txt_name.Text = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 2)
                    Txt_kana.Text = MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 3)
                    Combo20.Text = MstName_Kensaku(1, MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 4))
                    Txt_name.SelectAll()
                    Txt_name.Focus()
                End If
        End Select
    End Sub
#End Region

End Class
