Option Explicit On

Imports System.Data.OleDb

Partial Friend Class Frm_Search
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    '   内容  :　グリッド上キーによる行移動の設定
    '   引数  :   KeyUpDn（移動の方向　0:上移動 1下移動）
    '   備考  :   グリッドの上端,下端にきているとき、最上行（最終行に）に移動する
    '-------------------------------------------------------------------------------
    Private Sub EditKeyCode(ByRef KeyUpDn As Short)
        ' Moves the current row one step in the direction given, wrapping at both ends, and
        ' scrolls TopRow just enough to keep the new row in a window of about 29 rows.
        With MSHFlexGrid1
            If KeyUpDn = 0 Then
                ' Nothing happens unless the grid holds at least three rows, so a grid with one
                ' data row under the header never moves.
                If .Rows > 2 Then
                    ' Rows at or below FixedRows are header rows, so stepping up from the first
                    ' data row wraps to the last row instead.
                    If .Row > .FixedRows Then
                        .Row = .Row - 1
                        ' The view scrolls by one only when the new row has gone above the first
                        ' visible row.
                        If .Row < .TopRow Then
                            .TopRow = .TopRow - 1
                        End If
                    Else
                        ' After wrapping to the bottom, TopRow is set so the last 29 rows are
                        ' shown. For example, Rows = 40 makes the last row 39 and TopRow 11,
                        ' showing rows 11 to 39. Shorter grids keep their TopRow.
                        .Row = .Rows - 1
                        If .Rows > 29 Then
                            .TopRow = .Rows - 29
                        End If
                    End If
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow1)
                End If
            Else
                If .Rows > 2 Then
                    If .Row < .Rows - 1 Then
                        .Row = .Row + 1
                        ' The view scrolls down by one once the new row passes TopRow + 29. With
                        ' TopRow 1, moving to row 31 sets TopRow to 2.
                        If .Row > .TopRow + 29 Then
                            .TopRow = .TopRow + 1
                        End If
                    Else
                        ' Past the last row, the selection wraps to row 1 and the view scrolls
                        ' back to the top.
                        .Row = 1
                        .TopRow = 1
                    End If
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow1)
                End If
            End If
        End With
    End Sub

    Private Sub SearchB_Click(sender As Object, e As EventArgs) Handles SearchB.Click
        Dim SFROM As String
        Dim SearchCmd As String
        Dim SWhere As String
        Dim Sorder As String

        SearchCmd = Nothing
        SWhere = Nothing
        Sorder = Nothing

        ' Rows = 1 leaves only the header row, so a result from an earlier search never stays
        ' under a failed or empty one.
        MSHFlexGrid1.Rows = 1

        GridRow1 = 0
        lblJoken.Text = Nothing

        SearchButton.Enabled = True

        '入力値チェック
        If SearchKey_Check() = False Then
            Exit Sub
        End If

        ' SearchKey_Get must run after SearchKey_Check and before the SQL is built, because it
        ' fills KeyData1, KeyData2, datatype1 and datatype2, which Sdata_Search reads. False means
        ' a value was rejected and its message was already shown.
        If SearchKey_Get() = False Then  '結果の取得

            Exit Sub
        End If

        '設備データ抽出
        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        adp = New OleDbDataAdapter
        ' A new DataTable is made for each search, so rows from a previous search are not merged
        ' into this one.
        searchRs = New DataTable

        ' RadioButton1 selects equipment data, otherwise device data is searched. Each builder
        ' sets SearchCmd and appends its conditions to SWhere, which starts as Nothing. Each ORDER
        ' BY names the table its builder queries.
        If RadioButton1.Checked Then
            Sdata_Search(SWhere, SearchCmd)
            Sorder = " ORDER BY 設備データ.設備コード, 設備データ.項目コード, 設備データ.枝番"
        Else
            Kdata_Search(SWhere, SearchCmd)
            Sorder = " ORDER BY 機器データ.設備コード, 機器データ.機器コード, 機器データ.項目コード, 機器データ.枝番"
        End If


        cmd = oConn.CreateCommand
        Try
            'SQL文の作成
            If IsNothing(SearchCmd) = False Then
                ' The SQL is the SELECT with its joins, then the WHERE text, which concatenates as
                ' empty when no condition was set, then ORDER BY.
                SFROM = SearchCmd & SWhere & Sorder

                cmd.CommandText = SFROM
                adp.SelectCommand = cmd
                adp.Fill(searchRs)

                'データの取得
                If searchRs.Rows.Count > 0 Then
                    Set_Form()  '検索結果の表示
                Else
                    ' The zero count is appended after the readable conditions the builder wrote
                    ' to lblJoken.
                    lblJoken.Text = lblJoken.Text & "　( 0 件 )"
                End If
            Else
                ' Sdata_Search always sets SearchCmd, so this message appears only when the device
                ' builder leaves it empty.
                MessageBox.Show("条件を設定してください。(E902)", "データ検索", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboSIS.Focus()
                ' The jump to DISP_END skips hiding UpdFrame but still disposes the table, adapter
                ' and command.
                GoTo DISP_END
            End If
        Catch ex As Exception
            MessageBox.Show("抽出失敗(E903)" & vbCrLf & "[" & ex.Message & "]", "データ検索", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' UpdFrame is hidden after any search that ran, whether it found rows, found none or
        ' raised an error.
        UpdFrame.Visible = False

DISP_END:
        ' Set_Form has already run by this point, so anything it needs from searchRs must be read
        ' during that call.
        searchRs.Dispose()
        adp.Dispose()
        cmd.Dispose()

    End Sub

    Private Function SearchKey_Check() As Boolean
        ' The result is False at the first checked condition whose name or code combo has no
        ' selection. That condition's message is shown and its drop-down opened, and no later
        ' check is made. Unchecked conditions are never tested.
        SearchKey_Check = True

        If CheckSIS.Checked Then
            If ComboSIS.SelectedIndex < 0 Then
                MessageBox.Show(myStep1 & "を選択してください。(E904)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboSIS.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If

            If ComboSISC.SelectedIndex < 0 Then
                MessageBox.Show(myStep1 & "コードを選択してください。(E905)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboSISC.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If
        End If

        ' The second group has two modes, RadioS1 for the major-class combos and RadioS2 for the
        ' detail combos, so only the pair in use must be chosen.
        If CheckBMS.Checked And RadioS1.Checked Then
            If ComboBMS.SelectedIndex < 0 Then
                MessageBox.Show(myStep2 & "(大分類)を選択してください。(E906)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboBMS.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If

            If ComboBMSC.SelectedIndex < 0 Then
                MessageBox.Show(myStep2 & "(大分類)コードを選択してください。(E907)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboBMSC.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If
        End If

        If CheckBMS.Checked And RadioS2.Checked Then
            If ComboSBS.SelectedIndex < 0 Then
                MessageBox.Show(myStep2 & "(詳細)を選択してください。(E908)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboSBS.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If

            If ComboSBSC.SelectedIndex < 0 Then
                MessageBox.Show(myStep2 & "(詳細)コードを選択してください。(E909)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboSBSC.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If
        End If

        ' The third group follows the same two-mode rule with RadioK1 and RadioK2.
        If CheckKMS.Checked And RadioK1.Checked Then
            If ComboKMS.SelectedIndex < 0 Then
                MessageBox.Show(myStep3 & "(大分類)を選択してください。(E910)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboKMS.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If

            If ComboKMSC.SelectedIndex < 0 Then
                MessageBox.Show(myStep3 & "(大分類)コードを選択してください。(E911)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboKMSC.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If
        End If

        If CheckKMS.Checked And RadioK2.Checked Then
            If ComboKKS.SelectedIndex < 0 Then
                MessageBox.Show(myStep3 & "(詳細)を選択してください。(E912)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboKKS.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If

            If ComboKKSC.SelectedIndex < 0 Then
                MessageBox.Show(myStep3 & "(詳細)コードを選択してください。(E913)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboKKSC.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If
        End If

        ' The item condition needs its code combo too, because Sdata_Search puts ComboKMKC.Text
        ' into the WHERE clause.
        If CheckKMK.Checked Then
            If ComboKMK.SelectedIndex < 0 Then
                MessageBox.Show("項目を選択してください。(E914)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboKMK.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If
            If ComboKMKC.SelectedIndex < 0 Then
                MessageBox.Show("項目コードを選択してください。(E915)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboKMKC.DroppedDown = True
                SearchKey_Check = False
                GoTo DISP_END
            End If
        End If

DISP_END:

    End Function

    ''' <summary>
    ''' Turns the value typed for the chosen item into SQL fragments. KeyData1 and KeyData2 hold an
    ''' operator and a value, and datatype1 and datatype2 hold the same with a value column in
    ''' front. A blank value returns True with KeyData1 left Nothing, which means no value
    ''' condition.
    ''' </summary>
    Private Function SearchKey_Get() As Boolean
        Dim Lret_Max As String
        Dim Lret_Min As String

        Lret_Max = Nothing
        Lret_Min = Nothing
        SearchKey_Get = True

        ' These are cleared first so a value from an earlier search never carries over when this
        ' call ends early.
        KeyData1 = Nothing
        KeyData2 = Nothing

        ' On this path datatype1 and datatype2 keep their old values. KeyData1 stays Nothing,
        ' though, so Sdata_Search does not use them.
        If ComboKMKD.Items.Count = 0 Then
            GoTo DISP_END
        End If

        ' The number in ComboKMKD minus one picks the value type: 0, 2 and 3 for text, 1 for
        ' numbers, and 4 to 9 for dates.
        Select Case CInt(ComboKMKD.Text) - 1
            Case 0, 2, 3    '①文字項目・②文字項目2・③文字項目3
                Lret_Max = Trim(Txt_Key1.Text)
                ' Trimming an empty box gives an empty string, which equals Nothing in a Visual
                ' Basic string comparison, so a blank box means no value condition.
                If IsNothing(Lret_Max) Or Lret_Max = Nothing Then
                    GoTo DISP_END
                End If
                If Len(Lret_Max) > 50 Then
                    MessageBox.Show("50文字以内入力してください(E710)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Txt_Key1.Focus()
                    SearchKey_Get = False
                    GoTo DISP_END
                End If
                ' Doubling single quotes lets the value sit inside the quoted SQL literal built
                ' below. For example, it's becomes it''s.
                Lret_Max = Replace(Lret_Max, "'", "''")

                ' ComboOpt1's index picks the operator. Index 0 is equal, 1 to 4 take the operator
                ' from the combo's own text, 5 is not equal, and 6 and 7 build LIKE patterns.
                Select Case ComboOpt1.SelectedIndex
                    Case 0
                        KeyData1 = "='" & Lret_Max & "'"    '一致
                    Case 1 To 4
                        KeyData1 = ComboOpt1.Text & " '" & Lret_Max & "'"

                        ' A second bound is added only when ComboOpt2 is past its first entry and
                        ' Txt_Key2 is not blank. It goes through the same length check and quote
                        ' doubling.
                        If ComboOpt2.SelectedIndex > 0 Then
                            Lret_Min = Trim(Txt_Key2.Text)
                            If Not IsNothing(Lret_Min) And Lret_Min <> Nothing Then
                                If Len(Lret_Min) > 50 Then
                                    MessageBox.Show("50文字以内入力してください(E710)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Txt_Key2.Focus()
                                    SearchKey_Get = False
                                    GoTo DISP_END
                                End If
                                Lret_Min = Replace(Lret_Min, "'", "''")
                                KeyData2 = ComboOpt2.Text & " '" & Lret_Min & "'"
                            End If
                        End If
                    Case 5
                        KeyData1 = "<>'" & Lret_Max & "'"   '不一致
                    ' With ComboOpt2 past its first entry, the pattern gets % on both sides,
                    ' otherwise only in front. For example, abc gives Like '%abc'.
                    Case 6
                        If ComboOpt2.SelectedIndex > 0 Then
                            KeyData1 = " Like '%" & Lret_Max & "%'"    '含む ～から
                        Else
                            KeyData1 = " Like '%" & Lret_Max & "'"    ' ～から
                        End If
                    ' For example, abc gives Like 'abc%'.
                    Case 7
                        KeyData1 = " Like '" & Lret_Max & "%'"    '～まで
                End Select
            ' Numbers must be at most 12 characters and pass IsNumeric, and they are used without
            ' quotes. There is no LIKE form, so options 6 and 7 leave KeyData1 Nothing.
            Case 1
                Lret_Max = Trim(Txt_Key1.Text)
                If IsNothing(Lret_Max) Or Lret_Max = Nothing Then
                    GoTo DISP_END
                End If
                If Len(Lret_Max) > 12 Then
                    MessageBox.Show("数値は12文字以内入力してください(E710)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Txt_Key1.Focus()
                    SearchKey_Get = False
                    GoTo DISP_END
                End If
                If Not IsNumeric(Lret_Max) Then
                    MessageBox.Show("数値を入力してください(E710)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Txt_Key1.Focus()
                    SearchKey_Get = False
                    GoTo DISP_END
                End If
                Select Case ComboOpt1.SelectedIndex
                    Case 0
                        KeyData1 = "=" & Lret_Max   '一致
                    Case 1 To 4
                        KeyData1 = ComboOpt1.Text & Lret_Max

                        If ComboOpt2.SelectedIndex > 0 Then
                            Lret_Min = Trim(Txt_Key2.Text)
                            If Not IsNothing(Lret_Min) And Lret_Min <> Nothing Then
                                If Len(Lret_Min) > 12 Then
                                    MessageBox.Show("数値は12文字以内入力してください(E710)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Txt_Key2.Focus()
                                    SearchKey_Get = False
                                    GoTo DISP_END
                                End If
                                If Not IsNumeric(Lret_Min) Then
                                    MessageBox.Show("数値を入力してください(E710)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Txt_Key2.Focus()
                                    SearchKey_Get = False
                                    GoTo DISP_END
                                End If
                                KeyData2 = ComboOpt2.Text & Lret_Min
                            End If
                        End If
                    Case 5
                        KeyData1 = "<>" & Lret_Max   '不一致
                End Select
            ' Dates are read from the pickers' Text and quoted. A date condition exists only when
            ' DTPicker1 is checked. The second bound also needs DTPicker2 checked and a ComboOpt2
            ' index of 1 to 4.
            Case 4, 5, 6, 7, 8, 9      '日付項目
                If DTPicker1.Checked Then
                    KeyData1 = DTPicker1.Text

                    Select Case ComboOpt1.SelectedIndex
                        Case 0
                            KeyData1 = "='" & KeyData1 & "'"    '一致
                        Case 1 To 4
                            KeyData1 = ComboOpt1.Text & "'" & KeyData1 & "'"
                            If DTPicker2.Checked Then
                                If ComboOpt2.SelectedIndex >= 1 And ComboOpt2.SelectedIndex <= 4 Then
                                    KeyData2 = ComboOpt2.Text & "'" & DTPicker2.Text & "'"
                                End If
                            End If
                        Case 5
                            KeyData1 = "<>'" & KeyData1 & "'"    '不一致
                    End Select
                End If
        End Select

        ' Each fragment gets its value column in front. For example, ComboKMKD text 1 with
        ' KeyData1 ='abc' gives datatype1 データ1='abc'. The mapping matches Set_Data: 1 to データ1, 2
        ' to データ2, 3 and 4 to データ3, and the rest to データ4.
        datatype1 = Nothing
        datatype2 = Nothing

        '送信データの作成
        Select Case CInt(ComboKMKD.Text) - 1
            Case 0
                datatype1 = "データ1" & KeyData1
                ' datatype2 is built even when KeyData2 is Nothing, and then holds only the column
                ' name. Sdata_Search appends it only when KeyData2 is set.
                datatype2 = "データ1" & KeyData2
            Case 1
                datatype1 = "データ2" & KeyData1
                datatype2 = "データ2" & KeyData2
            Case 2, 3
                datatype1 = "データ3" & KeyData1
                datatype2 = "データ3" & KeyData2
            Case 4, 5, 6, 7, 8, 9
                ' For dates each side is set only when its picker is checked. Otherwise it keeps
                ' the Nothing set above.
                If DTPicker1.Checked Then datatype1 = "データ4" & KeyData1
                If DTPicker2.Checked Then datatype2 = "データ4" & KeyData2
        End Select
DISP_END:

    End Function

    ''' <summary>
    ''' Builds the equipment-data SELECT in SearchCmd and its WHERE clause in strKey, and writes a
    ''' readable form of the same conditions to lblJoken. The first condition opens WHERE and adds
    ''' the 選択 = 1 filters, and each later one is joined with And.
    ''' </summary>
    Private Sub Sdata_Search(ByRef strKey As String, ByRef SearchCmd As String)
        ' The master tables are LEFT JOINed. The 選択 = 1 tests added with the first condition still
        ' drop rows whose joined row is missing, because NULL never equals 1.
        SearchCmd = "SELECT 設備データ.*, 施設マスタ.名称, 設備小分類.詳細名, 設備小分類.大分類コード, 設備項目割当.項目名, 項目マスタ.項目名, 項目マスタ.単位, 項目マスタ.位置 FROM ((((設備データ LEFT JOIN 施設マスタ ON 設備データ.施設コード = 施設マスタ.コード) LEFT JOIN 設備小分類 ON 設備データ.設備コード = 設備小分類.コード) LEFT JOIN 項目マスタ ON 設備データ.項目コード = 項目マスタ.項目コード) LEFT JOIN 設備項目割当 ON 設備データ.枝コード = 設備項目割当.枝コード) LEFT JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード"
        ' With no condition set, strKey stays Nothing, and the caller runs this SELECT with only
        ' ORDER BY, without the 選択 filters.
        If CheckSIS.Checked And ComboSISC.Text <> Nothing Then
            lblJoken.Text = " " & myStep1 & " = " & ComboSIS.Text & " "
            strKey = " WHERE (設備データ.施設コード) ='" & ComboSISC.Text & "' And (施設マスタ.選択) = 1 And (設備小分類.選択) = 1 And (設備マスタ.選択) = 1"
        End If
        ' RadioS1 and RadioS2 are exclusive, so at most one of these two blocks adds a term.
        If CheckBMS.Checked And RadioS1.Checked And ComboBMSC.Text <> Nothing Then
            If strKey = Nothing Then
                lblJoken.Text = " " & myStep2 & "(大分類) = " & ComboBMS.Text & " "
                strKey = " WHERE (設備小分類.大分類コード) ='" & ComboBMSC.Text & "' And (施設マスタ.選択) = 1 And (設備小分類.選択) = 1 And (設備マスタ.選択) = 1"
            Else
                lblJoken.Text = lblJoken.Text & "and " & myStep2 & "(大分類) = " & ComboBMS.Text & " "
                strKey = strKey & " And (設備小分類.大分類コード)='" & ComboBMSC.Text & "'"
            End If
        End If
        If CheckBMS.Checked And RadioS2.Checked And ComboSBSC.Text <> Nothing Then
            If strKey = Nothing Then
                lblJoken.Text = " " & myStep2 & "(詳細) = " & ComboSBS.Text & " "
                strKey = " WHERE (設備データ.設備コード) ='" & ComboSBSC.Text & "' And (施設マスタ.選択) = 1 And (設備小分類.選択) = 1 And (設備マスタ.選択) = 1"
            Else
                lblJoken.Text = lblJoken.Text & "and " & myStep2 & "(詳細) = " & ComboSBS.Text & " "
                strKey = strKey & " And (設備データ.設備コード)='" & ComboSBSC.Text & "'"
            End If
        End If
        ' The value condition from SearchKey_Get is added only inside this block, so a typed value
        ' is ignored unless CheckKMK is checked.
        If CheckKMK.Checked And ComboKMKC.Text <> Nothing Then
            If strKey = Nothing Then
                strKey = " WHERE (設備データ.項目コード)='" & ComboKMKC.Text & "' And (施設マスタ.選択) = 1 And (設備小分類.選択) = 1 And (設備マスタ.選択) = 1"
            Else
                strKey = strKey & " And (設備データ.項目コード)='" & ComboKMKC.Text & "'"
            End If
            If Not IsNothing(KeyData1) Then
                If IsNothing(strKey) Then
                    strKey = datatype1
                Else
                    strKey = strKey & " and " & datatype1
                End If
                ' The second bound is joined with and, so both bounds must hold.
                If Not IsNothing(KeyData2) Then
                    strKey = strKey & " and " & datatype2
                End If
            End If
            ' Without a value, only the item name is shown. With one, the label shows the item
            ' name followed by the operator and value, so item X with ='abc' shows X='abc'.
            If IsNothing(KeyData1) Then
                If lblJoken.Text = Nothing Then
                    lblJoken.Text = " 項目 = " & ComboKMK.Text & " "
                Else
                    lblJoken.Text = lblJoken.Text & "and 項目 = " & ComboKMK.Text & " "
                End If
            Else
                If lblJoken.Text = Nothing Then
                    If IsNothing(KeyData2) Then
                        lblJoken.Text = " " & ComboKMK.Text & KeyData1 & " "
                    Else
                        lblJoken.Text = " " & ComboKMK.Text & KeyData1 & " and " & ComboKMK.Text & KeyData2 & " "
                    End If
                Else
                    If IsNothing(KeyData2) Then
                        lblJoken.Text = lblJoken.Text & "and " & ComboKMK.Text & KeyData1 & " "
                    Else
                        lblJoken.Text = lblJoken.Text & "and " & ComboKMK.Text & KeyData1 & " and " & ComboKMK.Text & KeyData2 & " "
                    End If
                End If
            End If
        End If

    End Sub

End Class
