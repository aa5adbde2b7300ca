' Loads the 設備 and 機器 lists for a chosen 施設 from the OleDb connection oConn into sets of parallel
' combo boxes, fills MSHFlexGrid1 with one row per record, and keeps the tree view and a set of
' overlay labels in step with the grid. Combo_SetubiRead fills the first-level combos,
' Combo_KikiRead fills the second level for the selected 設備, and Set_Data then reads the records
' for the level that DataMode points to, so the combos must be filled before Set_Data runs. Both
' combo loaders honour a code passed in through Sinfo_S and clear all of its fields whenever that
' code cannot be selected or no data is found. Meke_labelBoxs builds the labels that Set_Data and
' labelBoxs_Click index by grid row.
Imports System.Data.OleDb

Partial Friend Class Frm_Setubi
    Inherits System.Windows.Forms.Form

    'Koumoku_Search の SelectNo
    Private Enum EditMode
        設備_2 = 2
    End Enum


    '-------------------------------------------------------------
    'コンボに設備一覧記入
    '-------------------------------------------------------------
    Private Sub Combo_SetubiRead(ByVal SisetuCode As String)

        Dim ArraySetubi As String
        Dim i As Integer

        Dim oCom As OleDbCommand
        ' Every exit from this method passes through one of the two Dispose blocks, the one before
        ' Exit Sub or the one at NoData, so these objects are released on every path.
        Dim da As New OleDbDataAdapter
        Dim dt As New DataTable

        ArraySetubi = Nothing
        ' The command is created before the empty check so that the NoData block can dispose it on
        ' every path.
        oCom = oConn.CreateCommand


        'コンボのセット
        If ComboSC.Items.Count = 0 Then
            ' An empty ComboSC means there is no 施設 to query, so the method goes straight to the
            ' disabled no-data state.
            GoTo NoData
        Else

            ' The three combos are filled from the same rows and stay aligned by index: ComboN1
            ' holds the 詳細名, ComboSCBig the 大分類コード and ComboSbC the 設備コード of one record, so giving
            ' all three the same index selects one 設備.
            ComboN1.Items.Clear()
            ComboSCBig.Items.Clear()
            ComboSbC.Items.Clear()

            Call Clear_labelBoxs() '付箋の解除

            Try

                ' Returns the 設備 linked to the 施設 that have no 機器コード (Null or empty). The WHERE
                ' clause requires 選択=1 on 設備小分類 and 設備マスタ, so a row whose LEFT JOIN found no match
                ' has a Null 選択 and is dropped, which makes those joins act like inner joins here.
                oCom.CommandText = "SELECT 設備機器連結.設備コード, " _
                & "設備小分類.詳細名, " _
                & "設備小分類.大分類コード " _
                & "FROM ((設備機器連結 INNER JOIN 施設マスタ " _
                & "ON 設備機器連結.施設コード = 施設マスタ.コード) " _
                & "LEFT JOIN 設備小分類 ON 設備機器連結.設備コード = 設備小分類.コード) " _
                & "LEFT JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード " _
                & "WHERE (設備機器連結.施設コード=@scode) " _
                & "AND (施設マスタ.選択=1) " _
                & "AND (設備小分類.選択=1) " _
                & "AND (設備マスタ.選択=1) " _
                & "AND (設備機器連結.機器コード Is Null Or 設備機器連結.機器コード='')"

                ' OleDb binds parameters by the order they are added, not by name, so this one
                ' parameter fills the one placeholder; SisetuCode is sent as a 3-character Char
                ' value.
                oCom.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                oCom.Parameters("@scode").Value = SisetuCode

                da.SelectCommand = oCom
                da.Fill(dt)

                If dt.Rows.Count = 0 Then
                    ' A 施設 with no matching 設備 takes the same no-data exit as an empty 施設 list.
                    GoTo NoData
                Else
                    ' Columns are read by their position in the SELECT list: 0 is 設備コード, 1 is 詳細名
                    ' and 2 is 大分類コード.
                    For i = 0 To dt.Rows.Count - 1
                        ComboN1.Items.Add(dt.Rows(i).Item(1))
                        ComboSCBig.Items.Add(dt.Rows(i).Item(2))
                        ComboSbC.Items.Add(dt.Rows(i).Item(0))
                    Next
                End If

            Catch ex As Exception
                ' On any query error the user sees E702 and the form falls back to the no-data
                ' state.
                MessageBox.Show("データの取込みに失敗しました。(E702)" & vbCrLf & ex.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo NoData
            End Try

            If ComboN1.Items.Count = 0 Then
                GoTo NoData
            Else
                ComboN1.Enabled = True
                FirstB1.Enabled = True
                PrevB1.Enabled = True
                NextB1.Enabled = True
                LastB1.Enabled = True

                ' Caps the visible drop-down height at 10: 15 items scroll 10 at a time, while 4
                ' items show all 4.
                If ComboN1.Items.Count > 10 Then
                    ComboN1.MaxDropDownItems = 10
                Else
                    ComboN1.MaxDropDownItems = ComboN1.Items.Count
                End If

                '他のフォームからの引数がある場合
                If Sinfo_S.secode <> Nothing Then
                    ' Setting Text looks the passed 設備コード up among ComboSbC's items; if nothing
                    ' matches, SelectedIndex stays -1.
                    ComboSbC.Text = Sinfo_S.secode
                    If ComboSbC.SelectedIndex = -1 Then
                        ' An unmatched code is discarded: every Sinfo_S field is cleared so later
                        ' loads do not retry it, and the first 設備 is selected instead.
                        Sinfo_S.arg = False
                        Sinfo_S.sicode = Nothing
                        Sinfo_S.secode = Nothing
                        Sinfo_S.kicode = Nothing
                        ComboSbC.SelectedIndex = 0
                    End If
                    ' ComboSbC is resolved first so that its index can be copied to the other two
                    ' combos, keeping all three on the same record.
                    ComboSCBig.SelectedIndex = ComboSbC.SelectedIndex
                    ComboN1.SelectedIndex = ComboSbC.SelectedIndex
                Else
                    ComboN1.SelectedIndex = 0
                    ComboSCBig.SelectedIndex = 0
                    ComboSbC.SelectedIndex = 0
                End If
            End If

            ' Normal exit; Exit Sub keeps the successful path from falling into the NoData block
            ' below.
            dt.Dispose()
            da.Dispose()
            oCom.Dispose()
            Exit Sub
        End If

' Reached from an empty ComboSC, an empty result, a query error or an empty ComboN1. ComboSbC is
' emptied here, so a following Combo_KikiRead call also goes straight to its own NoData.
NoData:
        '表示できるデータが無い場合
        dt.Dispose()
        da.Dispose()
        oCom.Dispose()
        Sinfo_S.arg = False
        Sinfo_S.sicode = Nothing
        Sinfo_S.secode = Nothing
        Sinfo_S.kicode = Nothing
        ComboN2.Items.Clear()
        ComboSbC.Items.Clear()
        ComboN1.Enabled = False
        ComboN2.Enabled = False
        FirstB1.Enabled = False
        FirstB2.Enabled = False
        PrevB1.Enabled = False
        PrevB2.Enabled = False
        NextB1.Enabled = False
        NextB2.Enabled = False
        LastB1.Enabled = False
        LastB2.Enabled = False
        InfoButton.Enabled = False
        MSHFlexGrid1.Rows = 1
        MSHFlexGrid2.Rows = 1
        lblState.Text = "There is no data that can be displayed in this window."
        lblState.Left = 90
        lblState.Visible = True

    End Sub


    '-------------------------------------------------------------
    '２段目のコンボに記入
    '-------------------------------------------------------------
    Private Sub Combo_KikiRead(ByVal SisetuCode As String, ByVal SetubiCode As String)

        Dim i As Integer

        Dim oCom As OleDbCommand
        Dim da As New OleDbDataAdapter
        Dim dt As New DataTable

        ' Created before the empty check for the same reason as in Combo_SetubiRead: the NoData
        ' block disposes it on every path.
        oCom = oConn.CreateCommand

        'ループ回数の取得
        If ComboSbC.Items.Count = 0 Then
            ' An empty ComboSbC means no 設備 is loaded, so there is nothing to look 機器 up for.
            GoTo NoData
        Else

            ' Filled in parallel by index like the first-level combos: ComboKiC gets the 機器コード,
            ' ComboN2 the 詳細名 and ComboKCbig the 大分類コード.
            ComboN2.Items.Clear()
            ComboKCbig.Items.Clear()
            ComboKiC.Items.Clear()

            Try

                ' Lists the 機器 linked to the given 施設 and 設備. The 選択=1 tests on all five joined
                ' tables drop any row whose LEFT JOIN found no match, so a link with a Null 機器コード
                ' fails the 機器小分類.選択 test and is excluded without an explicit check.
                oCom.CommandText = "SELECT 設備機器連結.機器コード, " _
                & "機器小分類.詳細名, " _
                & "機器小分類.大分類コード " _
                & "FROM ((((設備機器連結 INNER JOIN 施設マスタ " _
                & "ON 設備機器連結.施設コード = 施設マスタ.コード) " _
                & "LEFT JOIN 設備小分類 ON 設備機器連結.設備コード = 設備小分類.コード) " _
                & "LEFT JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード) " _
                & "LEFT JOIN 機器小分類 ON 設備機器連結.機器コード = 機器小分類.コード) " _
                & "LEFT JOIN 機器マスタ ON 機器小分類.大分類コード = 機器マスタ.コード " _
                & "WHERE (((設備機器連結.施設コード)=@scode) " _
                & "AND ((設備機器連結.設備コード)=@bcode) " _
                & "AND ((施設マスタ.選択)=1) " _
                & "AND ((設備小分類.選択)=1) " _
                & "AND ((設備マスタ.選択)=1) " _
                & "AND ((機器小分類.選択)=1) " _
                & "AND ((機器マスタ.選択)=1))"

                ' Added in placeholder order, @scode and then @bcode, because OleDb matches
                ' parameters by position; swapping these two pairs would send the 施設 code as the
                ' 設備 code.
                oCom.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                oCom.Parameters("@scode").Value = SisetuCode
                oCom.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                oCom.Parameters("@bcode").Value = SetubiCode

                da.SelectCommand = oCom
                da.Fill(dt)

                If dt.Rows.Count = 0 Then
                    GoTo NoData
                Else
                    ' Column positions follow the SELECT list: 0 is 機器コード, 1 is 詳細名 and 2 is
                    ' 大分類コード.
                    For i = 0 To dt.Rows.Count - 1
                        ComboKiC.Items.Add(dt.Rows(i).Item(0))
                        ComboN2.Items.Add(dt.Rows(i).Item(1))
                        ComboKCbig.Items.Add(dt.Rows(i).Item(2))
                    Next
                End If


            Catch ex As Exception
                ' Any query error shows E703 and falls back to the second-level no-data state.
                MessageBox.Show("データの取込みに失敗しました。(E703)" & vbCrLf & ex.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo NoData
            End Try

            '画面が閉じた引数がある場合
            If Sinfo_S.kicode <> Nothing Then
                If ComboN2.Items.Count > 0 Then
                    ' Uses the same match-or-discard rule as secode in Combo_SetubiRead: an
                    ' unknown 機器コード clears every Sinfo_S field and the first 機器 is selected.
                    ComboKiC.Text = Sinfo_S.kicode
                    If ComboKiC.SelectedIndex = -1 Then
                        Sinfo_S.arg = False
                        Sinfo_S.sicode = Nothing
                        Sinfo_S.secode = Nothing
                        Sinfo_S.kicode = Nothing
                        ComboKiC.SelectedIndex = 0
                    End If
                    ' ComboKiC's resolved index is copied so that all three second-level combos
                    ' stay on the same record.
                    ComboKCbig.SelectedIndex = ComboKiC.SelectedIndex
                    ComboN2.SelectedIndex = ComboKiC.SelectedIndex

                    ComboN2.Enabled = True
                    FirstB2.Enabled = True
                    PrevB2.Enabled = True
                    NextB2.Enabled = True
                    LastB2.Enabled = True
                    InfoButton.Enabled = True
                Else
                    GoTo NoData
                End If
            Else
                ' Without a passed code, the second-level controls are enabled and each combo
                ' starts at its first item.
                If ComboN2.Items.Count > 0 Then
                    ComboN2.Enabled = True
                    FirstB2.Enabled = True
                    PrevB2.Enabled = True
                    NextB2.Enabled = True
                    LastB2.Enabled = True
                    InfoButton.Enabled = True
                Else
                    GoTo NoData
                End If

                If ComboN2.Items.Count > 0 Then
                    ComboN2.SelectedIndex = 0
                End If
                If ComboKCbig.Items.Count > 0 Then
                    ComboKCbig.SelectedIndex = 0
                End If
                If ComboKiC.Items.Count > 0 Then
                    ComboKiC.SelectedIndex = 0
                End If
            End If
            ' Uses the same drop-down cap as ComboN1: 12 items show 10 at a time, 3 items show 3.
            If ComboN2.Items.Count > 0 Then
                If ComboN2.Items.Count > 10 Then
                    ComboN2.MaxDropDownItems = 10
                Else
                    ComboN2.MaxDropDownItems = ComboN2.Items.Count
                End If
            End If

            dt.Dispose()
            da.Dispose()
            oCom.Dispose()
            Exit Sub
        End If

' This block leaves ComboN1, the first-level buttons and the grids as they are, and shows the
' message only when DataMode is 1, the value for which Set_Data reads the 機器 side.
NoData:
        '表示できるデータが無い場合
        dt.Dispose()
        da.Dispose()
        oCom.Dispose()
        Sinfo_S.arg = False
        Sinfo_S.sicode = Nothing
        Sinfo_S.secode = Nothing
        Sinfo_S.kicode = Nothing
        ComboN2.Enabled = False
        FirstB2.Enabled = False
        PrevB2.Enabled = False
        NextB2.Enabled = False
        LastB2.Enabled = False
        InfoButton.Enabled = False
        If DataMode = 1 Then
            lblState.Text = "There is no data that can be displayed in this window."
            lblState.Left = 90
            lblState.Visible = True
        End If

    End Sub


    '-------------------------------------------------------------
    'データをグリッドボックスにセットする
    '-------------------------------------------------------------
    Private Sub Set_Data()

        Dim i As Integer, ii As Integer

        Dim oCom As OleDbCommand
        Dim da As New OleDbDataAdapter
        Dim dt As New DataTable
        Dim dt2 As DataTable
        Dim setDmode As String
        Dim dmode As String
        Dim koumoku_name As String
        ' The row background colour, which is also used as the text colour of columns 2 and 7
        ' below.
        Dim BColor As System.Drawing.Color 'BackColor
        Dim RowC As Integer 'グリッドの行カウント
        koumoku_name = Nothing

        'クリア
        MSHFlexGrid1.Rows = 1
        ' Both grids go back to the header row so that new rows can be appended one at a time with
        ' .Rows + 1.
        MSHFlexGrid2.Rows = 1

        Call Clear_labelBoxs() '付箋の解除

        dt.Clear()
        oCom = oConn.CreateCommand

        Try
            'w1からレコード情報を取り込む
            If DataMode = 0 Then
                If ComboSCBig.Items.Count > 0 Then
                    ' Make_W1rsRec receives the 大分類コード of the current selection, DataMode and dt,
                    ' and dt's rows are read afterwards. The loop uses its columns by position: 0
                    ' to 2 for the name lookup, 1 as 項目コード, 2 as 枝番, 3 to choose the data column
                    ' and 5 as the display mode.
                    Call Make_W1rsRec(ComboSCBig.Text, DataMode, dt)
                End If

            Else
                If ComboKCbig.Items.Count > 0 Then
                    Call Make_W1rsRec(ComboKCbig.Text, DataMode, dt)
                End If
            End If

            ' With no records, both counts show zero and the message is displayed, and the tree is
            ' still synced. This exit comes before SuspendLayout, so there is no layout to resume.
            If dt.Rows.Count = 0 Then
                MSHFlexGrid1.Rows = 1
                MSHFlexGrid2.Rows = 1
                Pic_Clear()
                lblGrid1.Text = "( 0 件 )"          'データ件数を表示
                lblGrid2.Text = "( 0 件 )"          'データ件数を表示
                MSHFlexGrid1.Visible = True
                MSHFlexGrid2.Visible = True
                lblState.Text = "There is no data that can be displayed in this window."
                lblState.Left = 90
                lblState.Visible = True
                Call TreeView_Point()
                Exit Sub

            Else


                With MSHFlexGrid1

                    ' Resumed after the Try block, so layout is restored whether the loop finishes
                    ' or throws.
                    Me.SuspendLayout() '画面の描画を一時停止

                    ' CommandText is set once; only the parameters are replaced for each record.
                    If DataMode = 0 Then
                        oCom.CommandText = "SELECT * FROM 設備データ " _
                        & "WHERE 施設コード=@scode " _
                        & "AND 設備コード=@bcode " _
                        & "AND 項目コード=@mcode " _
                        & "AND 枝番=@eno"
                    Else
                        oCom.CommandText = "SELECT * FROM 機器データ " _
                        & "WHERE 施設コード=@scode " _
                        & "AND 設備コード=@bcode " _
                        & "AND 機器コード=@kcode " _
                        & "AND 項目コード=@mcode " _
                        & "AND 枝番=@eno"
                    End If

                    ' RowC counts only the rows actually added, so the serial numbers stay
                    ' consecutive when records are skipped.
                    RowC = 0

                    For i = 0 To dt.Rows.Count - 1

                        ' Records whose Item(3) is 3 or 4 get no grid row. For example, records
                        ' with Item(3) = 1, 3, 2, 4 give two rows, numbered 1 and 2.
                        If CInt(dt.Rows(i).Item(3)) <> 3 And CInt(dt.Rows(i).Item(3)) <> 4 Then
                            RowC = RowC + 1
                            'グリッドの表示
                            .Visible = False
                            ' .Row must point at the new row, because the .Col, .Text and
                            ' cell-colour calls below all act on the current cell.
                            .Rows = .Rows + 1
                            .Row = RowC
                            .ForeColor = System.Drawing.Color.Black
                            ' 連番を表示
                            .set_TextMatrix(RowC, 1, CStr(RowC))
                            .Col = 2
                            ' 数量からデータを表示
                            .set_TextMatrix(RowC, 2, CStr(dt.Rows(i).Item(2))) '枝番
                            ' Records with Item(5) of 3 or 4 have their name indented by one
                            ' full-width space, and all others by two.
                            If CInt(dt.Rows(i).Item(5)) = 3 Or CInt(dt.Rows(i).Item(5)) = 4 Then
                                setDmode = "　"
                            Else
                                setDmode = "　　"
                            End If

                            .Col = 4
                            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                            '名称表示
                            If DataMode = 0 Then '設備
                                ' The display name is looked up from the record's first three
                                ' columns, on the 設備 or 機器 side according to DataMode.
                                koumoku_name = Setubi_Komoku(CStr(dt.Rows(i).Item(0)), CStr(dt.Rows(i).Item(1)), CStr(dt.Rows(i).Item(2)))
                            Else '機器
                                koumoku_name = Kiki_Komoku(CStr(dt.Rows(i).Item(0)), CStr(dt.Rows(i).Item(1)), CStr(dt.Rows(i).Item(2)))
                            End If

                            .Text = setDmode & koumoku_name

                            .Col = 5

                            ' The value cell in column 5 keeps a white background; for normal rows
                            ' the colouring loop below skips this column.
                            .CellBackColor = System.Drawing.Color.White
                            .set_ColAlignment(5, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)

                            ' A fresh table for each record keeps Fill from adding this record to
                            ' the previous record's rows.
                            dt2 = New DataTable

                            '値をセットする
                            oCom.Parameters.Clear()
                            ' Parameters are re-added for each record in the exact order of the
                            ' placeholders, because OleDb binds by position. The 機器 side adds
                            ' @kcode between @bcode and @mcode. The 施設, 設備 and 機器 codes come from
                            ' the current combo texts, and 項目コード and 枝番 come from the record.
                            If DataMode = 0 Then '設備
                                oCom.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                                oCom.Parameters("@scode").Value = ComboSC.Text
                                oCom.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                                oCom.Parameters("@bcode").Value = ComboSbC.Text
                                oCom.Parameters.Add(New OleDbParameter("@mcode", OleDbType.Char, 3))
                                oCom.Parameters("@mcode").Value = dt.Rows(i).Item(1)
                                oCom.Parameters.Add(New OleDbParameter("@eno", OleDbType.Integer))
                                oCom.Parameters("@eno").Value = dt.Rows(i).Item(2)
                            Else '機器
                                oCom.Parameters.Add(New OleDbParameter("@scode", OleDbType.Char, 3))
                                oCom.Parameters("@scode").Value = ComboSC.Text
                                oCom.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                                oCom.Parameters("@bcode").Value = ComboSbC.Text
                                oCom.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                                oCom.Parameters("@kcode").Value = ComboKiC.Text
                                oCom.Parameters.Add(New OleDbParameter("@mcode", OleDbType.Char, 3))
                                oCom.Parameters("@mcode").Value = dt.Rows(i).Item(1)
                                oCom.Parameters.Add(New OleDbParameter("@eno", OleDbType.Integer))
                                oCom.Parameters("@eno").Value = dt.Rows(i).Item(2)
                            End If

                            da.SelectCommand = oCom
                            da.Fill(dt2)

                            ' Item(3) picks the column of the fetched record that holds the value:
                            ' 1 gives データ1, 2 gives データ2, 3 or 4 gives データ3, and any other value
                            ' gives データ4.
                            Select Case dt.Rows(i).Item(3)
                                Case 1
                                    dmode = "データ1"
                                Case 2
                                    dmode = "データ2"
                                Case 3, 4
                                    dmode = "データ3"
                                Case Else
                                    dmode = "データ4"
                            End Select
                            ' No matching record or a Null value leaves the cell empty; otherwise
                            ' the value is written as white text on the cell's white background.
                            If dt2.Rows.Count > 0 Then
                                If IsDBNull(dt2.Rows(0).Item(dmode)) Then
                                    .Text = Nothing
                                Else
                                    .Text = CStr(dt2.Rows(0).Item(dmode))
                                    .CellForeColor = System.Drawing.Color.White
                                End If
                            Else
                                .Text = Nothing
                            End If

                            '付箋のデータセット
                            If .Row < 21 Then
                                ' Only grid rows 1 to 20 have labels, labelBoxs(1) to
                                ' labelBoxs(20). Item(5) of 0, 1 or 2 aligns the label left, right
                                ' or centre and shows it with the cell's text; other modes leave
                                ' the label untouched here.
                                Select Case CInt(dt.Rows(i).Item(5))
                                    Case 0
                                        labelBoxs(.Row).TextAlign = ContentAlignment.MiddleLeft

                                        labelBoxs(.Row).Text = .Text
                                        labelBoxs(.Row).Visible = True
                                    Case 1
                                        labelBoxs(.Row).TextAlign = ContentAlignment.MiddleRight
                                        labelBoxs(.Row).Text = .Text
                                        labelBoxs(.Row).Visible = True
                                    Case 2
                                        labelBoxs(.Row).TextAlign = ContentAlignment.MiddleCenter
                                        labelBoxs(.Row).Text = .Text
                                        labelBoxs(.Row).Visible = True
                                End Select
                            End If

                            dt2.Dispose()

                            'mcode
                            .Col = 6
                            ' Koumoku_Search receives the 項目コード and EditMode.設備_2, whose value is
                            ' 2.
                            .Text = Koumoku_Search(dt.Rows(i).Item(1), EditMode.設備_2)

                            'ename
                            .Col = 7
                            .CellForeColor = System.Drawing.Color.White
                            ' Column 7 holds the record's Item(3); its text colour is set to
                            ' BColor further down.
                            .Text = dt.Rows(i).Item(3)

                            '設備データ以外は色を変える処理
                            If dt.Rows(i).Item(5) = 3 Or dt.Rows(i).Item(5) = 4 Then
                                If CInt(dt.Rows(i).Item(5)) = 3 Then
                                    BColor = System.Drawing.Color.Red
                                Else
                                    BColor = System.Drawing.Color.Violet
                                End If

                                For ii = 1 To .Cols - 1 Step 1
                                    .Col = ii
                                    .CellBackColor = BColor
                                    .CellForeColor = System.Drawing.Color.White
                                Next

                            Else

                                BColor = System.Drawing.Color.FromArgb(192, 255, 255)

                                .Col = 1
                                .CellBackColor = BColor
                                .CellForeColor = System.Drawing.Color.Black

                                For ii = 3 To .Cols - 1 Step 1
                                    If Not ii = 5 Then
                                        .Col = ii
                                        .CellBackColor = BColor
                                        .CellForeColor = System.Drawing.Color.Black
                                    End If
                                Next

                            End If

                            ' Columns 2 (枝番) and 7 take BColor as their text colour; column 7's
                            ' background is BColor as well, so its value does not show.
                            .Col = 2
                            .CellForeColor = BColor
                            .Col = 7
                            .CellForeColor = BColor


                            '付箋用(項目コード)
                            .Col = 8
                            .Text = CStr(0)
                            '付箋用(設備コード)
                            .Col = 9
                            .Text = CStr(dt.Rows(i).Item(1))
                            '付箋用(更新モード)
                            .Col = 10
                            .Text = CStr(dt.Rows(i).Item(5))


                            .Visible = True


                        End If

                    Next

                    ' Up to 20 data rows (Rows ≤ 21) fit without a scroll bar, matching the 20
                    ' labels; 21 or more data rows add a vertical bar.
                    If .Rows > 1 Then
                        .FixedRows = 1
                        If .Rows <= 21 Then
                            .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                        Else
                            .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                        End If
                    End If
                    ' Rows includes the header row, so a grid with 6 rows shows "( 5 件 )".
                    lblGrid1.Text = "( " & CStr(.Rows - 1) & " 件 )"          'データ件数を表示
                End With


                ' Set_Data2 receives the same record table after MSHFlexGrid1 has been filled.
                Call Set_Data2(dt)

            End If

        Catch ex As Exception
            ' On error the user sees E704, and any rows already added stay in the grid.
            MessageBox.Show("データの取込みに失敗しました。(E704)" & vbCrLf & ex.Message, "データ編集", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The tree is synced to the combos on both the success and the error path.
        Call TreeView_Point()

        dt.Dispose()
        da.Dispose()
        oCom.Dispose()
        Me.ResumeLayout(False) '一時停止解除
        Application.DoEvents() '再描画
    End Sub

    '-------------------------------------------------------------
    'ツリービューの選択状態にする
    '-------------------------------------------------------------
    Private Sub TreeView_Point()

        Dim Tnode As TreeNode

        ' An empty tree is left alone, since there is no node to select.
        If TreeView1.Nodes.Count > 0 Then

            ' Node keys are path strings joined with "\", and Nodes.Find searches the keys at
            ' every level, taking the first match. For example, ComboS "A" and ComboN1 "B" give
            ' the key "A\B". With DataMode 0 the path stops at ComboN1; otherwise it goes down to
            ' ComboN2, falling back to a shorter path when a combo is empty.
            If DataMode = 0 Then
                If ComboN1.Text <> Nothing Then
                    Tnode = TreeView1.Nodes.Find((ComboS.Text & "\" & ComboN1.Text), True)(0)
                Else
                    Tnode = TreeView1.Nodes.Find(ComboS.Text, True)(0)
                End If
            Else
                If ComboN2.Text <> Nothing Then
                    Tnode = TreeView1.Nodes.Find((ComboS.Text & "\" & ComboN1.Text & "\" & ComboN2.Text), True)(0)
                Else
                    If ComboN1.Text <> Nothing Then
                        Tnode = TreeView1.Nodes.Find((ComboS.Text & "\" & ComboN1.Text), True)(0)
                    Else
                        Tnode = TreeView1.Nodes.Find(ComboS.Text, True)(0)
                    End If
                End If
            End If

            ' The node is selected and the tree is focused so the selection is highlighted.
            TreeView1.SelectedNode = Tnode
            TreeView1.Focus()

        End If


    End Sub

    '------------------------------------------------------
    '付箋の作成
    '------------------------------------------------------
    Private Sub Meke_labelBoxs()

        ' Labels are created for indices 1 to 20, one per visible grid row, so a grid row number
        ' can index the array directly.
        ReDim labelBoxs(21)
        Dim i As Integer
        Dim point As New System.Drawing.Point

        With MSHFlexGrid1
            .SuspendLayout()

            For i = 1 To 20 Step 1
                labelBoxs(i) = New Label '付箋を作る

                ' Each label sits 278 pixels left of the grid's right edge and 23 pixels lower per
                ' row: label 1 at y 23, label 20 at y 460.
                point.X = .Width - 278
                point.Y = 23 * i
                ' The Tag keeps the label's index so that labelBoxs_Click can map a click back to
                ' a grid row.
                labelBoxs(i).Tag = i 'タグに行数を代入
                labelBoxs(i).Size = New System.Drawing.Size(198, 15)
                labelBoxs(i).Location = New System.Drawing.Point(point.X, point.Y)
                labelBoxs(i).BackColor = System.Drawing.Color.White
                labelBoxs(i).Visible = False
                'イベントハンドラにクリックイベントを登録
                AddHandler labelBoxs(i).Click, AddressOf labelBoxs_Click

            Next i

            ' The labels become child controls of the grid, so their positions are measured from
            ' the grid's own corner.
            MSHFlexGrid1.Controls.AddRange(labelBoxs)
            .ResumeLayout(False)
        End With

    End Sub


    '------------------------------------------------------
    '付箋がクリックされた時
    '------------------------------------------------------
    Private Sub labelBoxs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim lbr As Integer

        ' The Tag is the label's visible row, from 1 to 20; adding Tag - 1 to TopRow gives the
        ' grid row under the label even after scrolling. For example, Tag 3 with TopRow 5 gives
        ' row 7.
        lbr = CInt(CType(sender, System.Windows.Forms.Label).Tag) - 1
        MSHFlexGrid1.Row = MSHFlexGrid1.TopRow + lbr

        ' Row is set first because both values are read from it: FlexBack takes column 5, the
        ' value cell of that row, and GridEdit_Set runs only after both are set.
        FlexBack = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5)
        FlexRow = MSHFlexGrid1.Row
        Call GridEdit_Set()

    End Sub


End Class
