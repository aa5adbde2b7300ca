' Edits and saves three code, name and kana lists, each shown in one of three grids on the tabs of
' SSTab1, where SSTab1.SelectedIndex picks the grid, labels, buttons and check box every method
' works on. TSMenuItemUpd_Click loads the selected row into the edit frame and sets UpButton's
' caption to "変更", which UpButton_Click reads as change mode; any other caption means add.
' UpButton_Click validates the frame, calls Touroku to write the grid, then finds the row again by
' its code, because Touroku sorts the grid. Hozon later copies a whole grid into its table, after
' backing the table up into a B copy. FlxSet is raised around grid row and column moves in Touroku
' and Hozon so the grid's own event handlers skip them.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Friend Class Frm_Masta0
    Inherits System.Windows.Forms.Form

    '表示メッセージ用

    '行退避用配列

    'データセット更新中フラグ
    '   データセットしている時は、その後のイベントを実行しない
    '   （その後のイベントで画面表示するデータを再取得するため）
    ''' <summary>
    ''' Applies the edit frame's values to the grid on the selected tab: UpdType 1 changes the
    ''' current row, 2 appends a row, 3 deletes the current row. Tab index 0 is facilities, 1 is
    ''' equipment and 2 is devices, matching the tables in Hozon. The three tab blocks are copies of
    ''' each other and must be kept in step.
    ''' </summary>
    Private Sub Touroku(ByRef UpdType As Short, ByVal e As System.EventArgs)
        'UpdType 1 変更、2 追加、3 削除
        FlxSet = True

        Select Case UpdType
            '変更
            Case 1
                Select Case SSTab1.SelectedIndex
                    Case 0
                        With MSHFlexGrid1
                            ' Columns are written from 3 down to 1 so Col is left on the code
                            ' column, which the Sort below uses as its key; the edited row then
                            ' moves to its code's sorted place.
                            .Col = 3
                            .Text = Txt_kana.Text
                            .Col = 2
                            .Text = Txt_name.Text
                            .Col = 1
                            .Text = lblCode.Text
                            .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                        End With
                    Case 1
                        With MSHFlexGrid2
                            .Col = 3
                            .Text = Txt_kana.Text
                            .Col = 2
                            .Text = Txt_name.Text
                            .Col = 1
                            .Text = lblCode.Text
                            .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                        End With
                    Case 2
                        With MSHFlexGrid3
                            .Col = 3
                            .Text = Txt_kana.Text
                            .Col = 2
                            .Text = Txt_name.Text
                            .Col = 1
                            .Text = lblCode.Text
                            .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                        End With
                End Select

                '追加
            Case 2
                Select Case SSTab1.SelectedIndex
                    Case 0
                        With MSHFlexGrid1
                            '行を追加して選択
                            .Rows = .Rows + 1
                            ' The new last row becomes the current row, so every Text write below
                            ' lands in it.
                            .Row = .Rows - 1
                            ' Row 0 stays the single fixed header row, which is why every count
                            ' below subtracts one from Rows.
                            .FixedRows = 1

                            ' About 19 data rows show at once; for example, with Rows = 25, TopRow
                            ' becomes 6, so rows 6 to 24 are visible and the new row 24 sits at
                            ' the bottom.
                            If .Rows < 20 Then
                                .TopRow = 1
                            Else
                                .TopRow = .Rows - 19
                            End If

                            ' Column layout is 1 code, 2 name, 3 kana, 4 picture, 5 select flag;
                            ' Hozon saves columns 1, 2, 3 and 5.
                            .Col = 1
                            .Text = lblCode.Text
                            .Col = 2
                            .Text = Txt_name.Text
                            .Col = 3
                            .Text = Txt_kana.Text
                            .Col = 4
                            ' Column 4 holds only the image from Picture1 and is never written to
                            ' the table.
                            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignSettings.flexAlignCenterCenter)
                            .CellPictureAlignment = MSHierarchicalFlexGridLib.AlignSettings.flexAlignCenterCenter
                            .CellPicture = Picture1.Image
                            .Col = 5
                            ' A new row always starts with its select flag at "1", which matches
                            ' the check box being set checked below.
                            .Text = "1"

                            ' Col goes back to the code column so the Sort orders rows by code and
                            ' the new row moves to its sorted place.
                            .Col = 1
                            If .TopRow > 0 Then
                                .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                            End If

                            ' The cancel handler runs with the same event args after the new row
                            ' is written; the change path does not call it.
                            Call CancelB_Click(CancelB, e)

                            ' At 20 rows, a header plus 19 data rows, the vertical scroll bar
                            ' appears; at 19 rows or fewer no bar is shown.
                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            ' The count excludes the header row; for example, Rows = 12 shows "(
                            ' 11 件 )".
                            lblGrid1.Text = "( " & CStr(.Rows - 1) & " 件 )"

                        End With
                        'チェックボックスの同期
                        MCheckBoxs(0).Checked = True
                        ' The tab's check box is shown and checked on every add and hidden on
                        ' every delete.
                        MCheckBoxs(0).Visible = True

                        AddButton0.Focus()

                    Case 1
                        ' Same steps as the facilities block, on the equipment grid, lblGrid2,
                        ' check box 1 and AddButton1.
                        With MSHFlexGrid2
                            '行を追加して選択
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                            .FixedRows = 1

                            If .Rows < 20 Then
                                .TopRow = 1
                            Else
                                .TopRow = .Rows - 19
                            End If

                            .Col = 1
                            .Text = lblCode.Text
                            .Col = 2
                            .Text = Txt_name.Text
                            .Col = 3
                            .Text = Txt_kana.Text
                            .Col = 4
                            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignSettings.flexAlignCenterCenter)
                            .CellPictureAlignment = MSHierarchicalFlexGridLib.AlignSettings.flexAlignCenterCenter
                            .CellPicture = Picture1.Image
                            .Col = 5
                            .Text = "1"

                            .Col = 1

                            If .TopRow > 0 Then
                                .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                            End If

                            Call CancelB_Click(CancelB, e)

                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            lblGrid2.Text = "( " & CStr(.Rows - 1) & " 件 )"

                        End With
                        'チェックボックスの同期
                        MCheckBoxs(1).Checked = True
                        MCheckBoxs(1).Visible = True

                        AddButton1.Focus()
                    Case 2
                        ' Same steps as the facilities block, on the devices grid, lblGrid3, check
                        ' box 2 and AddButton2.
                        With MSHFlexGrid3
                            ' 行を追加して選択
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                            .FixedRows = 1

                            If .Rows < 20 Then
                                .TopRow = 1
                            Else
                                .TopRow = .Rows - 19
                            End If

                            .Col = 1
                            .Text = lblCode.Text
                            .Col = 2
                            .Text = Txt_name.Text
                            .Col = 3
                            .Text = Txt_kana.Text
                            .Col = 4
                            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignSettings.flexAlignCenterCenter)
                            .CellPictureAlignment = MSHierarchicalFlexGridLib.AlignSettings.flexAlignCenterCenter
                            .CellPicture = Picture1.Image
                            .Col = 5
                            .Text = "1"

                            .Col = 1
                            If .TopRow > 0 Then
                                .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                            End If

                            Call CancelB_Click(CancelB, e)

                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            lblGrid3.Text = "( " & CStr(.Rows - 1) & " 件 )"

                        End With

                        MCheckBoxs(2).Checked = True
                        MCheckBoxs(2).Visible = True

                        AddButton2.Focus()
                End Select
                '削除
            Case 3
                Select Case SSTab1.SelectedIndex
                    Case 0
                        With MSHFlexGrid1
                            ' With Rows = 5 and Row = 3, RemoveItem drops row 3 and Rows becomes
                            ' 4; with Rows = 2 and Row = 1 the only data row is cleared by cutting
                            ' Rows to 1, since the grid does not allow RemoveItem on its last
                            ' non-fixed row.
                            If .Rows > 1 Then
                                If .Rows > 2 Or .Row > 1 Then
                                    .RemoveItem(.Row)
                                Else
                                    .Rows = 1
                                End If
                            End If
                            MCheckBoxs(0).Visible = False

                            ' The scroll bar rule is the same as on add, so it switches off again
                            ' once the grid drops below 20 rows.
                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            ' The row handed to MSHFlexGrid_Hanten is the current row only when it
                            ' lies below the top visible row; otherwise 0 is passed, e.g. with
                            ' TopRow = 1 and Row = 4 row 4 is passed, with Row = 1 the value 0 is
                            ' passed.
                            If .Row > .Rows Then
                                Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
                            Else
                                If .Row > .TopRow Then
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow(0))
                                Else
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
                                End If
                            End If
                            lblGrid1.Text = "( " & CStr(.Rows - 1) & " 件 )"
                        End With
                    Case 1
                        With MSHFlexGrid2
                            ' Same delete steps as the facilities block, on the equipment grid and
                            ' check box 1.
                            If .Rows > 1 Then
                                If .Rows > 2 Or .Row > 1 Then
                                    .RemoveItem(.Row)
                                Else
                                    .Rows = 1
                                End If
                            End If
                            MCheckBoxs(1).Visible = False

                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            If .Row > .Rows Then
                                Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
                            Else
                                If .Row > .TopRow Then
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, .Row, GridRow(1))
                                Else
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
                                End If
                            End If
                            lblGrid2.Text = "( " & CStr(.Rows - 1) & " 件 )"

                        End With
                    Case 2
                        With MSHFlexGrid3
                            ' Same delete steps as the facilities block, on the devices grid and
                            ' check box 2.
                            If .Rows > 1 Then
                                If .Rows > 2 Or .Row > 1 Then
                                    .RemoveItem(.Row)
                                Else
                                    .Rows = 1
                                End If
                            End If
                            MCheckBoxs(2).Visible = False

                            If .Rows < 20 Then
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                            End If

                            If .Row > .Rows Then
                                Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow(2))
                            Else
                                If .Row > .TopRow Then
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, .Row, GridRow(2))
                                Else
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow(2))
                                End If
                            End If

                            lblGrid3.Text = "( " & CStr(.Rows - 1) & " 件 )"
                        End With
                End Select
        End Select
        ' For every UpdType the tab's Save and Cancel buttons are enabled and fChange marks the
        ' tab as changed, so grid edits are held until Hozon writes them.
        Select Case SSTab1.SelectedIndex
            Case 0
                SaveButton0.Enabled = True
                CancellButton0.Enabled = True
                fChange(0) = True
            Case 1
                SaveButton1.Enabled = True
                CancellButton1.Enabled = True
                fChange(1) = True
            Case 2
                SaveButton2.Enabled = True
                CancellButton2.Enabled = True
                fChange(2) = True
        End Select
        FlxSet = False
    End Sub
    ''' <summary>
    ''' Validates the edit frame, applies it to the current grid through Touroku, then scrolls to
    ''' and highlights the row with the edited code and gives the grid and add button back to the
    ''' user.
    ''' </summary>
    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpButton.Click
        Dim flag As Boolean

        flag = True

        ' Checks run in order name, duplicate, kana; the first failure stops the rest and leaves
        ' focus on the box that failed.
        If Not CName_Check() Then
            flag = False
            Call Txt_name.Focus()
        End If

        If flag Then
            ' The duplicate check runs only in add mode, since in change mode the code comes from
            ' lblCode and cannot be edited.
            If Not (UpButton.Text = "変更") Then
                If Not Double_Check() Then
                    flag = False
                    Call Txt_name.Focus()
                Else
                    ' Once the duplicate check passes, MSHFlexGrid_Hanten is called with row 0 on
                    ' the current tab before any row is added.
                    Select Case SSTab1.SelectedIndex
                        Case 0
                            Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
                        Case 1
                            Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
                        Case 2
                            Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow(2))
                    End Select
                End If
            End If
        End If

        If flag Then
            If Not CKana_Check() Then
                flag = False
                Call Txt_kana.Focus()
            End If
        End If

        'エラーありなら処理終了
        If Not flag Then
            ' The text shown is whatever cMsg holds at this point, followed by the code E207; the
            ' frame stays open for correction.
            Call MessageBox.Show(cMsg & "(E207)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' DoEvents lets the hidden frame leave the screen before the grid is rewritten and sorted.
        Call UpdFrame.Hide()
        Call System.Windows.Forms.Application.DoEvents()

        ' The button caption is the only mode switch: "変更" changes the current row, anything else
        ' adds one.
        If UpButton.Text = "変更" Then
            Call Touroku(1, eventArgs)
        Else
            Call Touroku(2, eventArgs)
        End If

        Select Case SSTab1.SelectedIndex
            Case 0
                With MSHFlexGrid1
                    Dim X As Integer
                    ' Touroku sorted the grid, so the row is found again by matching lblCode
                    ' against column 1.
                    For X = 1 To .Rows - 1
                        If lblCode.Text = .get_TextMatrix(X, 1) Then
                            Exit For
                        End If
                    Next X

                    ' Rows TopRow to TopRow + 18 are visible; for example, X = 30 with TopRow = 5
                    ' is off screen, so TopRow becomes 12 and row 30 is the last visible row.
                    If X < .TopRow Or X > .TopRow + 18 Then
                        If (X > 18) Then
                            .TopRow = (X - 18)
                        Else
                            .TopRow = X
                        End If
                    End If

                    ' The found row is highlighted and MCheckMove is called on the same grid after
                    ' the scroll, so both act on the final view.
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, X, GridRow(0))

                    Call MCheckMove(MSHFlexGrid1)

                    ' The grid and add button are enabled again here; TSMenuItemUpd_Click disables
                    ' them when it opens the frame.
                    .Enabled = True
                    AddButton0.Enabled = True
                End With
            Case 1
                With MSHFlexGrid2
                    ' Same locate, scroll and highlight steps on the equipment grid.
                    Dim X As Integer
                    For X = 1 To .Rows - 1
                        If lblCode.Text = .get_TextMatrix(X, 1) Then
                            Exit For
                        End If
                    Next X

                    If X < .TopRow Or X > .TopRow + 18 Then
                        If (X > 18) Then
                            .TopRow = (X - 18)
                        Else
                            .TopRow = X
                        End If
                    End If
                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, X, GridRow(1))

                    Call MCheckMove(MSHFlexGrid2)

                    .Enabled = True
                    AddButton1.Enabled = True
                End With
            Case 2
                With MSHFlexGrid3
                    ' Same locate, scroll and highlight steps on the devices grid.
                    Dim X As Integer
                    For X = 1 To .Rows - 1
                        If lblCode.Text = .get_TextMatrix(X, 1) Then
                            Exit For
                        End If
                    Next X

                    If X < .TopRow Or X > .TopRow + 18 Then
                        If (X > 18) Then
                            .TopRow = (X - 18)
                        Else
                            .TopRow = X
                        End If
                    End If
                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, X, GridRow(2))

                    Call MCheckMove(MSHFlexGrid3)

                    .Enabled = True
                    AddButton2.Enabled = True
                End With
        End Select

        Text1.Focus()

    End Sub
    ''' <summary>
    ''' Replaces the table for tab Index with the rows of its grid and returns True on success; on
    ''' any exception it restores the table from its B copy when that copy was made, shows E208 and
    ''' returns False.
    ''' </summary>
    Private Function Hozon(ByRef Index As Short) As Boolean
        Dim ret As Boolean = True
        Dim cmd As OleDbCommand
        Dim msgstr As String
        Dim backedup As Boolean = False
        Try
            ' One command object is reused for every statement on the success path.
            cmd = oConn.CreateCommand

            Select Case Index
                Case 0
                    ' The B table is emptied and refilled from the live table before the live
                    ' table is emptied, so a full copy exists before anything is lost.
                    cmd.CommandText = "DELETE 施設マスタB.* FROM 施設マスタB"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "INSERT INTO 施設マスタB SELECT * FROM 施設マスタ"
                    cmd.ExecuteNonQuery()
                    ' backedup turns True only after the copy succeeds; a failure before that
                    ' leaves the live table as it was, and the catch block skips the restore.
                    backedup = True
                    ' From here until the insert loop ends, the live table holds only part of the
                    ' grid's rows.
                    cmd.CommandText = "DELETE 施設マスタ.* FROM 施設マスタ"
                    cmd.ExecuteNonQuery()
                Case 1
                    cmd.CommandText = "DELETE 設備マスタB.* FROM 設備マスタB"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "INSERT INTO 設備マスタB SELECT * FROM 設備マスタ"
                    cmd.ExecuteNonQuery()
                    backedup = True
                    cmd.CommandText = "DELETE 設備マスタ.* FROM 設備マスタ"
                    cmd.ExecuteNonQuery()
                Case 2
                    cmd.CommandText = "DELETE 機器マスタB.* FROM 機器マスタB"
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "INSERT INTO 機器マスタB SELECT * FROM 機器マスタ"
                    cmd.ExecuteNonQuery()
                    backedup = True
                    cmd.CommandText = "DELETE 機器マスタ.* FROM 機器マスタ"
                    cmd.ExecuteNonQuery()
            End Select
            Select Case Index
                Case 0
                    With MSHFlexGrid1
                        ' A grid with only its header row inserts nothing, leaving the table
                        ' empty.
                        If .Rows > 1 Then
                            cmd.CommandText = "INSERT INTO 施設マスタ(コード, 名称, フリガナ,選択) VALUES(@code, @name, @kana, @check)"
                            ' Moving .Row and .Col below fires grid events. FlxSet tells those
                            ' events to skip, as the field comment describes. The selected row is
                            ' put back afterwards, so the check box, Enter and Delete still act on
                            ' the highlighted row.
                            FlxSet = True
                            Dim Xm As Integer, wRow As Integer = .Row
                            For Xm = 1 To .Rows - 1
                                ' OleDb matches parameters by position, not by name, so they are
                                ' cleared and added again for each row in the same order as the
                                ' VALUES list.
                                cmd.Parameters.Clear()
                                ' 行選択
                                .Row = Xm

                                .Col = 1
                                ' The declared parameter sizes are 3 characters for code, 20 for
                                ' name and 50 for kana.
                                cmd.Parameters.Add(New OleDbParameter("@code", OleDbType.Char, 3))
                                cmd.Parameters("@code").Value = .Text

                                .Col = 2
                                cmd.Parameters.Add(New OleDbParameter("@name", OleDbType.Char, 20))
                                cmd.Parameters("@name").Value = .Text

                                .Col = 3
                                cmd.Parameters.Add(New OleDbParameter("@kana", OleDbType.Char, 50))
                                cmd.Parameters("@kana").Value = .Text
                                .Col = 5
                                cmd.Parameters.Add(New OleDbParameter("@check", OleDbType.Integer))
                                ' Column 5 text, "1" for rows added in Touroku, is passed as the
                                ' integer select value.
                                cmd.Parameters("@check").Value = .Text

                                cmd.ExecuteNonQuery()
                            Next Xm
                            ' The selected row saved in wRow before the loop is restored once
                            ' every row is inserted.
                            .Row = wRow
                            FlxSet = False
                        End If
                    End With
                Case 1
                    With MSHFlexGrid2
                        If .Rows > 1 Then
                            cmd.CommandText = "INSERT INTO 設備マスタ(コード, 名称, フリガナ,選択) VALUES(@code, @name, @kana, @check)"
                            FlxSet = True
                            ' Same insert loop as the facilities block, into the equipment table
                            ' from MSHFlexGrid2.
                            Dim Xm As Integer, wRow As Integer = .Row
                            For Xm = 1 To .Rows - 1
                                cmd.Parameters.Clear()
                                ' 行選択
                                .Row = Xm

                                .Col = 1
                                cmd.Parameters.Add(New OleDbParameter("@code", OleDbType.Char, 3))
                                cmd.Parameters("@code").Value = .Text

                                .Col = 2
                                cmd.Parameters.Add(New OleDbParameter("@name", OleDbType.Char, 20))
                                cmd.Parameters("@name").Value = .Text

                                .Col = 3
                                cmd.Parameters.Add(New OleDbParameter("@kana", OleDbType.Char, 50))
                                cmd.Parameters("@kana").Value = .Text

                                .Col = 5
                                cmd.Parameters.Add(New OleDbParameter("@check", OleDbType.Integer))
                                cmd.Parameters("@check").Value = .Text

                                cmd.ExecuteNonQuery()
                            Next Xm
                            .Row = wRow
                            FlxSet = False
                        End If
                        ' These two flags are set only when the equipment tab is saved, even if
                        ' the grid was empty.
                        mst1_flg1 = 1
                        kalloc_flg1 = 1
                    End With
                Case 2
                    With MSHFlexGrid3
                        If .Rows > 1 Then
                            cmd.CommandText = "INSERT INTO 機器マスタ(コード, 名称, フリガナ,選択) VALUES(@code, @name, @kana, @check)"
                            FlxSet = True
                            ' Same insert loop as the facilities block, into the devices table
                            ' from MSHFlexGrid3.
                            Dim Xm As Integer, wRow As Integer = .Row
                            For Xm = 1 To .Rows - 1
                                cmd.Parameters.Clear()
                                ' 行選択
                                .Row = Xm

                                .Col = 1
                                cmd.Parameters.Add(New OleDbParameter("@code", OleDbType.Char, 3))
                                cmd.Parameters("@code").Value = .Text

                                .Col = 2
                                cmd.Parameters.Add(New OleDbParameter("@name", OleDbType.Char, 20))
                                cmd.Parameters("@name").Value = .Text

                                .Col = 3
                                cmd.Parameters.Add(New OleDbParameter("@kana", OleDbType.Char, 50))
                                cmd.Parameters("@kana").Value = .Text


                                .Col = 5
                                cmd.Parameters.Add(New OleDbParameter("@check", OleDbType.Integer))
                                cmd.Parameters("@check").Value = .Text

                                cmd.ExecuteNonQuery()
                            Next Xm
                            .Row = wRow
                            FlxSet = False
                        End If
                        ' These flags are set only when the devices tab is saved; the facilities
                        ' tab sets neither pair.
                        mst1_flg2 = 1
                        kalloc_flg2 = 1
                    End With
            End Select
            ' These three flags are set after a successful save of any tab.
            treek_flg1 = 1      'ツリーは修正しないと反映されない
            treev_flg1 = 1      'ツリーは修正しないと反映されない
            search_flg1 = 1 'コピーにも反映
            'DB書込済に変更
            Mid(intSaveInfo, 1, 1) = "1"

        Catch ex As Exception
            ' Rebuilds the live table from its B copy, then reports failure with E208 and returns
            ' False. FlxSet, raised for the row loop, is lowered again.
            FlxSet = False
            ' Restore happens only when the B copy is complete, and it replaces the live table's
            ' contents, including any rows inserted before the failure, with that copy.
            If backedup Then
                Select Case Index
                    Case 0
                        ' A new command is created for the restore statements.
                        cmd = oConn.CreateCommand
                        cmd.CommandText = "DELETE 施設マスタ.* FROM 施設マスタ"
                        cmd.ExecuteNonQuery()
                        cmd.CommandText = "INSERT INTO 施設マスタ SELECT * FROM 施設マスタB"
                        cmd.ExecuteNonQuery()
                    Case 1
                        cmd = oConn.CreateCommand
                        cmd.CommandText = "DELETE 設備マスタ.* FROM 設備マスタ"
                        cmd.ExecuteNonQuery()
                        cmd.CommandText = "INSERT INTO 設備マスタ SELECT * FROM 設備マスタB"
                        cmd.ExecuteNonQuery()
                    Case 2
                        cmd = oConn.CreateCommand
                        cmd.CommandText = "DELETE 機器マスタ.* FROM 機器マスタ"
                        cmd.ExecuteNonQuery()
                        cmd.CommandText = "INSERT INTO 機器マスタ SELECT * FROM 機器マスタB"
                        cmd.ExecuteNonQuery()
                End Select
            End If
            ' The message shows code E208 followed by the exception text.
            ret = False
            msgstr = "データの保存に失敗しました。(E208)" & vbCrLf & ex.Message
            Call MessageBox.Show(msgstr, "書込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Opens the edit frame in change mode for the selected row of the current tab's grid.
    ''' </summary>
    Private Sub TSMenuItemUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemUpd.Click
        Select Case SSTab1.SelectedIndex
            Case 0
                With MSHFlexGrid1
                    ' MouseRow 0 means the pointer is over the header row, so the menu does
                    ' nothing there.
                    If .MouseRow = 0 Then Exit Sub
                    ' Rows > 1 makes sure at least one data row exists to edit.
                    If .Rows > 1 Then
                        ' The grid and add button stay disabled while the frame is open, until
                        ' UpButton_Click enables them again.
                        .Enabled = False
                        AddButton0.Enabled = False
                        UpdFrame.BringToFront()
                        UpdFrame.Visible = True
                        ' This caption is what UpButton_Click and Touroku read as change mode.
                        UpButton.Text = "変更"
                        ' Values come from the selected row, .Row, not from the row under the
                        ' pointer; the code goes into a label, so it cannot be changed.
                        lblCode.Text = .get_TextMatrix(.Row, 1)
                        Txt_name.Text = .get_TextMatrix(.Row, 2)
                        Txt_kana.Text = .get_TextMatrix(.Row, 3)

                        ' The whole name is selected, so typing replaces it.
                        Txt_name.SelectAll()

                        Call Txt_name.Focus()
                    End If
                End With
            Case 1
                ' Same steps as the facilities block, on the equipment grid and AddButton1.
                With MSHFlexGrid2
                    If .MouseRow = 0 Then Exit Sub
                    If .Rows > 1 Then
                        .Enabled = False
                        AddButton1.Enabled = False
                        UpdFrame.BringToFront()
                        UpdFrame.Visible = True
                        UpButton.Text = "変更"
                        lblCode.Text = .get_TextMatrix(.Row, 1)
                        Txt_name.Text = .get_TextMatrix(.Row, 2)
                        Txt_kana.Text = .get_TextMatrix(.Row, 3)

                        Txt_name.SelectAll()

                        Call Txt_name.Focus()
                    End If
                End With
            Case 2
                ' Same steps as the facilities block, on the devices grid and AddButton2.
                With MSHFlexGrid3
                    If .MouseRow = 0 Then Exit Sub
                    If .Rows > 1 Then
                        .Enabled = False
                        AddButton2.Enabled = False
                        UpdFrame.BringToFront()
                        UpdFrame.Visible = True
                        UpButton.Text = "変更"
                        lblCode.Text = .get_TextMatrix(.Row, 1)
                        Txt_name.Text = .get_TextMatrix(.Row, 2)
                        Txt_kana.Text = .get_TextMatrix(.Row, 3)

                        Txt_name.SelectAll()

                        Call Txt_name.Focus()
                    End If
                End With
        End Select
    End Sub
End Class
