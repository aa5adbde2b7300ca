' Loads history records into MSHFlexGrid1, keeping only those whose facility, equipment and device
' master rows are selected, then restores the previous selection and scroll position. Set_Form
' runs the query on the shared connection oConn and writes one grid row per record. It records in
' GridRow1 the row whose code matches Sinfo_R, then either shows that record through RCard_Set or
' resets the input area through Txt_Clear, Txt_Clear01 and DmySet_Data2. Txt_Clear also proposes
' the next free history code in lblCode. Ctrl+A and Ctrl+C pressed on AddButton are routed to the
' add and clear handlers.
Option Strict Off

Imports System.Data.SqlClient
Imports System.Data.DataException
Imports System.Data.OleDb

Partial Friend Class Frm_Rireki
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set_Form gives this text box the focus after the grid has been reloaded.
    ''' </summary>
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents AddButton As System.Windows.Forms.Button

    '変数宣言====================================================================

#Region "データ検索・表示(ﾌｫｰﾑ起動時)モジュール"
    ''' <summary>
    ''' Rebuilds the whole grid from the database on each call, so rows left over from an earlier
    ''' load never survive.
    ''' </summary>
    Private Sub Set_Form()

        Dim da As OleDbDataAdapter
        Dim dt As DataTable
        Dim cmd As OleDbCommand

        da = New OleDbDataAdapter
        dt = New DataTable
        Dim TmpMSH1TopRow As Integer
        Dim PickUpSelect As String = Nothing
        Dim PickUp As Boolean = False
        Dim Ccnt As Integer
        Dim Ncnt As Integer
        Dim Ecnt As Integer

        Me.SuspendLayout()

        ' The current top row is saved before the refill so the grid can scroll back near where
        ' the user was; a top row of 0 is treated as 1.
        If MSHFlexGrid1.TopRow = 0 Then
            TmpMSH1TopRow = 1
        Else
            TmpMSH1TopRow = MSHFlexGrid1.TopRow
        End If

        cmd = oConn.CreateCommand

        Try
            With cmd
                ' The three OR groups accept a record in these cases: its facility is selected and
                ' it has no equipment or device match; facility and equipment are selected and it
                ' has no device match; or every level is selected. "Is Null" is true both when the
                ' LEFT JOIN found no row and when the 選択 column itself is null. Any match whose 選択
                ' is neither 1 nor null excludes the record.
                .CommandText = "SELECT 履歴データ.* FROM ((((履歴データ " &
                            "LEFT JOIN 施設マスタ ON 履歴データ.施設コード = 施設マスタ.コード) " &
                            "LEFT JOIN 設備小分類 ON 履歴データ.設備コード = 設備小分類.コード) " &
                            "LEFT JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード) " &
                            "LEFT JOIN 機器小分類 ON 履歴データ.機器コード = 機器小分類.コード) " &
                            "LEFT JOIN 機器マスタ ON 機器小分類.大分類コード = 機器マスタ.コード " &
                            "WHERE ((施設マスタ.選択=1) AND (設備小分類.選択 Is Null) " &
                            "AND (設備マスタ.選択 Is Null) AND (機器小分類.選択 Is Null) " &
                            "AND (機器マスタ.選択 Is Null)) " &
                            "OR ((施設マスタ.選択=1) AND (設備小分類.選択=1) " &
                            "AND (設備マスタ.選択=1) AND (機器小分類.選択 Is Null) " &
                            "AND (機器マスタ.選択 Is Null)) " &
                            "OR ((施設マスタ.選択=1) AND (設備小分類.選択=1) " &
                            "AND (設備マスタ.選択=1) AND (機器小分類.選択=1) " &
                            "AND (機器マスタ.選択=1)) " &
                            "ORDER BY 履歴データ.履歴コード"
                da.SelectCommand = cmd

                da.Fill(dt)
                ' Only the header row is kept, so each loop pass appends exactly one row, and Ccnt
                ' always equals Ecnt + 1.
                MSHFlexGrid1.Rows = 1

                If dt.Rows.Count <> 0 Then

                    With MSHFlexGrid1

                        Ccnt = 0

                        For Ecnt = 0 To dt.Rows.Count - 1

                            Ccnt = Ccnt + 1

                            With MSHFlexGrid1
                                ' The grid is hidden while a row's cells are written and shown
                                ' again at the end of that same row.
                                .Visible = False
                                .Rows = .Rows + 1
                                .Row = Ccnt

                                .ForeColor = System.Drawing.Color.Black

                                .Col = 1    '履歴コード
                                ' Fields are read by ordinal position from "履歴データ.*", so the
                                ' mapping depends on the table's column order. A match with
                                ' Sinfo_R remembers this row so the earlier selection can be
                                ' restored.
                                .Text = dt.Rows(Ecnt)(3)
                                If .Text = Sinfo_R Then
                                    GridRow1 = .Row
                                    PickUp = True
                                End If

                                .Col = 2    'タイトル
                                .Text = dt.Rows(Ecnt)(6)

                                .Col = 3    '作成者
                                .set_ColAlignment(3, 1)
                                .Text = dt.Rows(Ecnt)(4)

                                .Col = 4    '施設コード
                                .Text = dt.Rows(Ecnt)(0)

                                .Col = 5    '設備コード
                                .Text = dt.Rows(Ecnt)(1)

                                .Col = 6    '機器コード
                                If IsDBNull(dt.Rows(Ecnt)(2)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(2)
                                End If

                                .Col = 7    '記入日
                                If IsDBNull(dt.Rows(Ecnt)(5)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(5)
                                End If

                                .Col = 8    '発生日
                                If IsDBNull(dt.Rows(Ecnt)(7)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(7)
                                    ' A value whose text reads "0:00:00" is shown as an empty
                                    ' cell.
                                    If .Text = "0:00:00" Then
                                        .Text = Nothing
                                    End If
                                End If

                                .Col = 9    '発生時間
                                If IsDBNull(dt.Rows(Ecnt)(8)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(8)
                                End If

                                .Col = 10    '対応日
                                If IsDBNull(dt.Rows(Ecnt)(9)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(9)
                                End If

                                .Col = 11    '対応時間
                                If IsDBNull(dt.Rows(Ecnt)(10)) Then
                                    ' A missing 対応時間 is shown as "0", while every other nullable
                                    ' column is left blank.
                                    .Text = "0"
                                Else
                                    .Text = dt.Rows(Ecnt)(10)
                                End If

                                .Col = 12    '頻度
                                If IsDBNull(dt.Rows(Ecnt)(11)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(11)
                                End If

                                .Col = 13    '緊急度
                                If IsDBNull(dt.Rows(Ecnt)(12)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(12)
                                End If

                                .Col = 14    '故障
                                If IsDBNull(dt.Rows(Ecnt)(13)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(13)
                                End If

                                .Col = 15    '緊急停止
                                If IsDBNull(dt.Rows(Ecnt)(14)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(14)
                                End If

                                .Col = 16    'コメントの有無
                                If IsDBNull(dt.Rows(Ecnt)(15)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(15)
                                End If

                                .Col = 17    '添付ファイルの有無
                                If IsDBNull(dt.Rows(Ecnt)(16)) Then
                                    .Text = Nothing
                                Else
                                    .Text = dt.Rows(Ecnt)(16)
                                End If

                                .Visible = True

                            End With

                        Next Ecnt

                    End With

                    With MSHFlexGrid1
                        ' This block runs only when at least one data row exists below the header.
                        If .Rows > 1 Then

                            'グリッドビュー
                            If Not PickUp = True Then
                                ' If no row matched Sinfo_R, the first data row is selected
                                ' instead. The zero check that follows also covers a GridRow1 left
                                ' at 0.
                                GridRow1 = 1
                            End If

                            If GridRow1 = 0 Then
                                GridRow1 = 1
                            End If

                            .FixedRows = 1

                            ' Up to 19 rows (the header plus 18 records) fit without scrolling.
                            If .Rows <= 19 Then
                                .ScrollBars =
                                    MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                            Else
                                .ScrollBars =
                                    MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                                .Row = GridRow1

                                ' The saved top row is kept unless the selected row lies more than
                                ' 19 rows below it. Example with GridRow1 = 50 and a saved top of
                                ' 10: with 100 rows, 50 + 19 < 100, so TopRow becomes 50. With 60
                                ' rows, TopRow becomes 60 - 20 = 40, so the last page stays full.
                                If (GridRow1 - TmpMSH1TopRow) > 19 Then
                                    If (GridRow1 + 19) < .Rows Then
                                        .TopRow = GridRow1

                                    Else
                                        .TopRow = .Rows - 20
                                    End If
                                Else
                                    .TopRow = TmpMSH1TopRow
                                End If
                            End If

                            .SuspendLayout()
                            MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow1, 0)
                            .ResumeLayout(False)
                            Text1.Focus()

                            SearchButton.Enabled = True

                        End If
                        ' Rows - 1 leaves out the header row.
                        lblGrid.Text = "( " & CStr(.Rows - 1) & " 件 )"
                    End With

                Else
                    lblGrid.Text = "( 0 件 )"
                    MSHFlexGrid1.Visible = True
                    MSHFlexGrid2.Visible = True
                End If
                ' The combos are enabled in a chain. ComboB1 needs items in both ComboS1 and
                ' ComboB01, and ComboK1 additionally needs items in ComboK01. When a level is
                ' empty, every level below it is disabled.
                If ComboS1.Items.Count > 0 Then
                    ComboS1.Enabled = True
                    If ComboB01.Items.Count > 0 Then
                        ComboB1.Enabled = True
                        If ComboK01.Items.Count > 0 Then
                            ComboK1.Enabled = True
                        Else
                            ComboK1.Enabled = False
                        End If
                    Else
                        ComboB1.Enabled = False
                        ComboK1.Enabled = False
                    End If
                Else
                    ComboS1.Enabled = False
                    ComboB1.Enabled = False
                    ComboK1.Enabled = False
                End If
            End With

            With Me.MSHFlexGrid1
                ' GridRow1 is set as the current row before RCard_Set is called. An empty grid
                ' instead clears the input fields and resets the combos.
                If .Rows > 1 Then
                    .Row = GridRow1
                    RCard_Set()
                Else
                    Txt_Clear()
                    Txt_Clear01()
                    DmySet_Data2()
                End If
            End With
            ' ClickFlg is set only when the whole load finishes without an exception.
            ClickFlg = True

        Catch ex As Exception
            Dim msg As String
            msg = "データの読込みに失敗しました。(E801)" & vbCrLf & ex.Message
            MessageBox.Show(msg, "読込みｴﾗｰ",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' These objects are disposed after the Try block, so they are released on both the success
        ' path and the error path.
        dt.Dispose()
        da.Dispose()
        cmd.Dispose()

        ' This pairs with SuspendLayout at the start of the method and always runs, even after an
        ' error.
        Me.ResumeLayout(False)

    End Sub
#End Region

    ''' <summary>
    ''' Proposes the smallest unused code by walking the codes in ascending order until one skips a
    ''' number. For example, codes 1, 2, 4 move cntA through 1, 2, 3 and stop at 4, giving "003".
    ''' Codes 1, 2, 3 give "004". The method then blanks the title, memo and date/time entries.
    ''' </summary>
    Private Sub Txt_Clear()

        Dim da As OleDbDataAdapter
        Dim dt As DataTable
        Dim cmd As OleDbCommand
        Dim cntA As Integer
        Dim Ccnt As Integer
        Dim Ecnt As Integer


        da = New OleDbDataAdapter
        dt = New DataTable

        cntA = 1    '初期値

        'mshFlexGridのソート解除
        With MSHFlexGrid1
            .Visible = False

            ' When TopRow is above 0, the grid is re-sorted on column 1 with the grid's generic
            ' ascending sort, and GridSort is set to 2.
            .Col = 1
            If .TopRow > 0 Then
                .Sort = 1
                GridSort = 2
            End If
            .Visible = True
        End With

        '接続
        cmd = oConn.CreateCommand

        Try
            With cmd

                .CommandText = "SELECT 履歴データ.履歴コード FROM 履歴データ ORDER BY 履歴データ.履歴コード"
                da.SelectCommand = cmd

                da.Fill(dt)

                If dt.Rows.Count > 0 Then

                    cntA = 1
                    For Ecnt = 0 To dt.Rows.Count - 1
                        ' Val converts the stored code to a number. Because the walk stops at the
                        ' first gap, any later codes are never looked at.
                        If cntA = Val(dt.Rows(Ecnt)(0)) Then
                            cntA = cntA + 1
                        Else
                            Exit For
                        End If
                    Next

                    ' The format "00#" pads to at least three digits, so 3 becomes "003" and 1000
                    ' stays "1000".
                    lblCode.Text = cntA.ToString("00#")
                Else
                    ' An empty table gives "001", the same result the loop gives when code 1 is
                    ' unused.
                    lblCode.Text = "001"
                End If

            End With
        Catch ex As Exception
            MessageBox.Show("内部処理ｴﾗｰが発生しました。(E802)" & vbCrLf & ex.Message, "内部処理ｴﾗｰ",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        dt.Dispose()
        da.Dispose()
        cmd.Dispose()

        '*****タイトル
        Txt_daimei.Text = Nothing

        '*****備考
        MemoBox.Text = Nothing

        '*****行数
        LabelRow.Text = MSHFlexGrid1.Rows

        DatePicker1.Value = String.Format(Today, "yyyy 年 MM 月 dd 日")
        ' The date pickers are left unchecked, so a blank form has no entered dates. DateLabel
        ' copies the first picker's display text.
        DatePicker1.Checked = False
        DateLabel.Text = DatePicker1.Text

        DatePicker2.Value = String.Format(Today, "yyyy 年 MM 月 dd 日")
        DatePicker2.Checked = False

        TimePicker1.Value = String.Format(Now, "HH 時 mm 分")
        ' Both time pickers are also left unchecked.
        TimePicker1.Checked = False
        TimePicker2.Value = String.Format(Now, "HH 時 mm 分")
        TimePicker2.Checked = False

    End Sub
    ''' <summary>
    ''' Clears the title and memo, refreshes the row-count label, and moves each non-empty combo
    ''' back to its first item. It does not touch the database or the pickers.
    ''' </summary>
    Private Sub Txt_Clear01()

        '*****タイトル
        Txt_daimei.Text = Nothing

        '*****備考
        MemoBox.Text = Nothing

        '*****行数
        LabelRow.Text = MSHFlexGrid1.Rows

        '選択初期化
        If ComboS1.Items.Count > 0 Then
            ComboS1.SelectedIndex = 0
        End If
        '選択初期化
        If ComboB1.Items.Count > 0 Then
            ComboB1.SelectedIndex = 0
        End If
        '選択初期化
        If ComboK1.Items.Count > 0 Then
            ComboK1.SelectedIndex = 0
        End If
        'フリーワード選択初期化
        If ComboBS.Items.Count > 0 Then
            ComboBS.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Clears only the title, memo and row-count label, leaving the combos and pickers as they are.
    ''' </summary>
    Private Sub Txt_Clear02()

        '*****タイトル
        Txt_daimei.Text = Nothing

        '*****備考
        MemoBox.Text = Nothing

        '*****行数
        LabelRow.Text = MSHFlexGrid1.Rows

    End Sub
#Region "ｷｰボード処理(ボタン)"
    ''' <summary>
    ''' Only the A and C keys trigger an action; the KeyEventArgs is passed through as the click
    ''' handlers' event argument.
    ''' </summary>
    Private Sub CtrlButton_Down(e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.A
                AddButton_Click(AddButton, e)
            Case Keys.C
                ClsButton_Click(ClsButton, e)
        End Select
    End Sub

    ''' <summary>
    ''' Reacts only while Ctrl is held, so Ctrl+A adds and Ctrl+C clears while AddButton has the
    ''' focus.
    ''' </summary>
    Private Sub AddButton_KeyDown(sender As Object, e As KeyEventArgs) Handles AddButton.KeyDown

        If e.Control Then
            CtrlButton_Down(e)
        End If

    End Sub

#End Region

End Class
