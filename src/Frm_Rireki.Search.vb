' Loads lookup lists from database tables into paired combo boxes, one holding names and one
' holding codes, and keeps each pair pointing at the same row. It then turns the checked search
' filters into a WHERE clause and queries the history records. Each *_Read method fills a name
' list and its code list from the same rows, ordered by code. The SelectedIndexChanged handlers
' copy the index across, so that code i always matches name i. SearchB_Click asks SearchKey_Check
' to check the filters and join them into one condition string, runs the joined query through the
' shared oConn, and passes the resulting table to SearchSet_Form, or calls Set_Form when no
' condition was built.
Imports System.Data.OleDb
Partial Friend Class Frm_Rireki
    Inherits System.Windows.Forms.Form

#Region "ComboBox Procedure"
#Region "大中小名称読込プロシージャ"
    'コンボボックス名称読込(設備・大)
    Private Sub ComboB02_Read()
        ' Fills ComboB02 with names and ComboBC02 with codes from the same rows, so index i in
        ' both lists describes one 設備マスタ record; the mirroring handlers below only work while both
        ' lists have the same count and order.
        Dim ComboDT As New DataTable
        Dim ComboDA As New OleDbDataAdapter

        ' Both lists are cleared before the query, so repeated calls never append duplicates; if
        ' the query fails they stay empty.
        ComboB02.Items.Clear()
        ComboBC02.Items.Clear()

        Dim cmd As OleDbCommand = oConn.CreateCommand

        Try    '処理の実行
            cmd.CommandText = "SELECT 設備マスタ.コード, 設備マスタ.名称 FROM 設備マスタ ORDER BY 設備マスタ.コード"
            ComboDA.SelectCommand = cmd
            ComboDA.Fill(ComboDT)
            ' CheckB2 and GroupB2 are also set by ComboB2_Read, so whichever read runs last
            ' decides their state; e.g. 5 large rows, then ComboB2_Read finding 0 small rows,
            ' leaves CheckB2 disabled while RadioS1 stays enabled.
            If ComboDT.Rows.Count > 0 Then
                Dim RCnt As Integer
                For RCnt = 0 To ComboDT.Rows.Count - 1
                    ComboB02.Items.Add(ComboDT.Rows(RCnt).Item(1))
                    ComboBC02.Items.Add(ComboDT.Rows(RCnt).Item(0))
                Next
                If ComboB02.Items.Count > 0 Then
                    ' Setting index 0 raises ComboB02_SelectedIndexChanged, which moves ComboBC02
                    ' to the first code as well.
                    ComboB02.SelectedIndex = 0
                    RadioS1.Enabled = True
                    CheckB2.Enabled = True
                    GroupB2.Enabled = True
                End If
            Else
                RadioS1.Enabled = False
                CheckB2.Enabled = False
                GroupB2.Enabled = False
            End If
        Catch Exept As Exception    'エラーが発生するとする
            ' The error is only reported; radio, check and group controls keep whatever enabled
            ' state they had before this call.
            MessageBox.Show(Exept.Message)
        End Try
        ' Runs after success and after failure alike, because the Catch swallows the exception.
        ComboDT.Dispose()
        ComboDA.Dispose()
        cmd.Dispose()
    End Sub

    'コンボボックス名称読込(設備・小)
    Private Sub ComboB2_Read()
        ' Same pattern as ComboB02_Read for 設備小分類, pairing 詳細名 with コード and driving RadioS2
        ' instead of RadioS1.
        Dim ComboDT As New DataTable
        Dim ComboDA As New OleDbDataAdapter

        ComboB2.Items.Clear()
        ComboBC2.Items.Clear()

        Dim cmd As OleDbCommand = oConn.CreateCommand

        Try    '処理の実行
            cmd.CommandText = "SELECT 設備小分類.コード, 設備小分類.詳細名 FROM 設備小分類 ORDER BY 設備小分類.コード"
            ComboDA.SelectCommand = cmd
            ComboDA.Fill(ComboDT)
            If ComboDT.Rows.Count > 0 Then
                Dim RCnt As Integer
                For RCnt = 0 To ComboDT.Rows.Count - 1
                    ComboB2.Items.Add(ComboDT.Rows(RCnt).Item(1))
                    ComboBC2.Items.Add(ComboDT.Rows(RCnt).Item(0))
                Next
                If ComboB2.Items.Count > 0 Then
                    ComboB2.SelectedIndex = 0
                    RadioS2.Enabled = True
                    CheckB2.Enabled = True
                    GroupB2.Enabled = True
                End If
            Else
                RadioS2.Enabled = False
                CheckB2.Enabled = False
                GroupB2.Enabled = False
            End If
        Catch Exept As Exception    'エラーが発生するとする
            MessageBox.Show(Exept.Message)
        End Try
        ComboDT.Dispose()
        ComboDA.Dispose()
        cmd.Dispose()
    End Sub

    'コンボボックス名称読込(機器・大)
    Private Sub ComboK02_Read()
        ' Same pattern for 機器マスタ, driving RadioK1 together with CheckK2 and GroupK2.
        Dim ComboDT As New DataTable
        Dim ComboDA As New OleDbDataAdapter

        ComboK02.Items.Clear()
        ComboKC02.Items.Clear()

        Dim cmd As OleDbCommand = oConn.CreateCommand

        Try    '処理の実行
            cmd.CommandText = "SELECT 機器マスタ.コード, 機器マスタ.名称 FROM 機器マスタ ORDER BY 機器マスタ.コード"
            ComboDA.SelectCommand = cmd
            ComboDA.Fill(ComboDT)
            If ComboDT.Rows.Count > 0 Then
                Dim RCnt As Integer
                For RCnt = 0 To ComboDT.Rows.Count - 1
                    ComboK02.Items.Add(ComboDT.Rows(RCnt).Item(1))
                    ComboKC02.Items.Add(ComboDT.Rows(RCnt).Item(0))
                Next
                If ComboK02.Items.Count > 0 Then
                    ComboK02.SelectedIndex = 0
                    RadioK1.Enabled = True
                    CheckK2.Enabled = True
                    GroupK2.Enabled = True
                End If
            Else
                RadioK1.Enabled = False
                CheckK2.Enabled = False
                GroupK2.Enabled = False
            End If
        Catch Exept As Exception    'エラーが発生するとする
            MessageBox.Show(Exept.Message)
        End Try
        ComboDT.Dispose()
        ComboDA.Dispose()
        cmd.Dispose()
    End Sub

    'コンボボックス名称読込(機器・小)
    Private Sub ComboK2_Read()
        ' Same pattern for 機器小分類; CheckK2 and GroupK2 are shared with ComboK02_Read, so the later
        ' of the two calls decides their state.
        Dim ComboDT As New DataTable
        Dim ComboDA As New OleDbDataAdapter

        ComboK2.Items.Clear()
        ComboKC2.Items.Clear()

        Dim cmd As OleDbCommand = oConn.CreateCommand

        Try    '処理の実行
            cmd.CommandText = "SELECT 機器小分類.コード, 機器小分類.詳細名 FROM 機器小分類 ORDER BY 機器小分類.コード"
            ComboDA.SelectCommand = cmd
            ComboDA.Fill(ComboDT)
            If ComboDT.Rows.Count > 0 Then
                Dim RCnt As Integer
                For RCnt = 0 To ComboDT.Rows.Count - 1
                    ComboK2.Items.Add(ComboDT.Rows(RCnt).Item(1))
                    ComboKC2.Items.Add(ComboDT.Rows(RCnt).Item(0))
                Next

                If ComboK2.Items.Count > 0 Then
                    ComboK2.SelectedIndex = 0
                    RadioK2.Enabled = True
                    CheckK2.Enabled = True
                    GroupK2.Enabled = True
                End If
            Else
                RadioK2.Enabled = False
                CheckK2.Enabled = False
                GroupK2.Enabled = False
            End If
        Catch Exept As Exception    'エラーが発生するとする
            MessageBox.Show(Exept.Message)
        End Try
        ComboDT.Dispose()
        ComboDA.Dispose()
        cmd.Dispose()
    End Sub
#End Region
#Region "種別ｺｰﾄﾞ名称読込プロシージャ"

    Private Sub ComboSSS_Read()
        ' Fills the type lists from 故障種別 keyed by 種別コード; besides the type filter, this table also
        ' governs both date pickers, so an empty type table disables date entry and hides
        ' MSHFlexGrid1.
        Dim ComboDT As New DataTable
        Dim ComboDA As New OleDbDataAdapter

        ComboSSS.Items.Clear()
        ComboSSC.Items.Clear()

        Dim cmd As OleDbCommand = oConn.CreateCommand

        Try    '処理の実行
            cmd.CommandText = "SELECT 故障種別.種別コード, 故障種別.故障種別 FROM 故障種別 ORDER BY 故障種別.種別コード"
            ComboDA.SelectCommand = cmd
            ComboDA.Fill(ComboDT)
            If ComboDT.Rows.Count > 0 Then
                Dim RCnt As Integer
                For RCnt = 0 To ComboDT.Rows.Count - 1
                    ComboSSS.Items.Add(ComboDT.Rows(RCnt).Item(1))
                    ComboSSC.Items.Add(ComboDT.Rows(RCnt).Item(0))
                Next
                If ComboSSS.Items.Count > 0 Then
                    ComboSSS.SelectedIndex = 0
                    CheckSSS.Enabled = True
                    ComboSSS.Enabled = True
                    ComboSSC.Enabled = True
                    DTPicker1.Enabled = True
                    DTPicker2.Enabled = True
                Else
                    CheckSSS.Enabled = False
                    ComboSSS.Enabled = False
                    ComboSSC.Enabled = False
                    DTPicker1.Enabled = False
                    DTPicker2.Enabled = False
                    '検索個所の中身消去
                    MSHFlexGrid1.Visible = False
                End If
            Else
                CheckSSS.Enabled = False
                ComboSSS.Enabled = False
                ComboSSC.Enabled = False
                DTPicker1.Enabled = False
                DTPicker2.Enabled = False
                '検索個所の中身消去
                MSHFlexGrid1.Visible = False
            End If
        Catch Exept As Exception    'エラーが発生するとする
            MessageBox.Show(Exept.Message)
        End Try
        ComboDT.Dispose()
        ComboDA.Dispose()
        cmd.Dispose()
    End Sub
#End Region
#Region "ComboBox ComboS2"
    Private Sub ComboS2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboS2.SelectedIndexChanged
        ' Assigning the partner's index raises the partner's handler, which assigns the same value
        ' back; ComboBox raises SelectedIndexChanged only when the index actually changes, so the
        ' exchange stops after one round, and a cleared index of -1 is mirrored too.
        ComboSC2.SelectedIndex = ComboS2.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboSC2"
    Private Sub ComboSC2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboSC2.SelectedIndexChanged
        ComboS2.SelectedIndex = ComboSC2.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboB02"
    Private Sub ComboB02_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboB02.SelectedIndexChanged
        ComboBC02.SelectedIndex = ComboB02.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboBC02"
    Private Sub ComboBC02_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBC02.SelectedIndexChanged
        ComboB02.SelectedIndex = ComboBC02.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboB2"
    Private Sub ComboB2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboB2.SelectedIndexChanged
        ComboBC2.SelectedIndex = ComboB2.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboBC2"
    Private Sub ComboBC2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBC2.SelectedIndexChanged
        ComboB2.SelectedIndex = ComboBC2.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboK02"
    Private Sub ComboK02_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboK02.SelectedIndexChanged
        ComboKC02.SelectedIndex = ComboK02.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboKC02"
    Private Sub ComboKC02_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboKC02.SelectedIndexChanged
        ComboK02.SelectedIndex = ComboKC02.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboK2"
    Private Sub ComboK2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboK2.SelectedIndexChanged
        ComboKC2.SelectedIndex = ComboK2.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboKC2"
    Private Sub ComboKC2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboKC2.SelectedIndexChanged
        ComboK2.SelectedIndex = ComboKC2.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboSSS"
    ''' <summary>
    ''' The type pair is mirrored the same way, which is what lets SearchKey_Check read
    ''' ComboSSC.Text as the code of the type chosen by name.
    ''' </summary>
    Private Sub ComboSSS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboSSS.SelectedIndexChanged
        ComboSSC.SelectedIndex = ComboSSS.SelectedIndex
    End Sub
#End Region
#Region "ComboBox ComboSSC"
    Private Sub ComboSSC_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboSSC.SelectedIndexChanged
        ComboSSS.SelectedIndex = ComboSSC.SelectedIndex
    End Sub
#End Region
#End Region

#Region "Command Procedure"
#Region "CancelB Click Button"
    Private Sub CancelB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelB.Click

        ' Leaves edit mode: hides UpdFrame, gives input back to the grid and the search button,
        ' and returns focus to Text1.
        UpdFrame.Visible = False
        MSHFlexGrid1.Enabled = True
        SearchButton.Enabled = True
        Text1.Focus()

    End Sub
#End Region
#Region "SearchB Click Button"
    Private Sub SearchB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SearchB.Click
        ' Clears the grid, gets the condition text from SearchKey_Check, and either runs the
        ' filtered query or falls back to Set_Form when no filter produced text.
        Dim SerachDA As New OleDbDataAdapter
        Dim SerachDT As New DataTable
        Dim FindString, SearchStr As String
        FindString = Nothing
        'Grid行初期化
        MSHFlexGrid1.Rows = 1
        ' GridRow1 is reset together with the grid row count, so the following fill starts from a
        ' fresh grid.
        GridRow1 = 0
        SearchButton.Enabled = True
        Dim SerachCMD As OleDbCommand = oConn.CreateCommand

        ' FindString is filled by reference; on False a message has already been shown and the
        ' offending combo opened, so nothing is queried and the grid stays cleared.
        If SearchKey_Check(FindString) = True Then
            Try
                ' In Visual Basic, comparing a String to Nothing with = is also true for "", so an
                ' empty condition counts as no filter and Set_Form is used instead.
                If Not FindString = Nothing Then
                    'SQL 文の設定
                    SearchStr = "SELECT 履歴データ.*, 設備小分類.大分類コード, 機器小分類.大分類コード " &
                    "FROM (履歴データ LEFT JOIN 設備小分類 ON 履歴データ.設備コード = 設備小分類.コード) " &
                    "LEFT JOIN 機器小分類 ON 履歴データ.機器コード = 機器小分類.コード " &
                    "WHERE " & FindString & " " &
                    "ORDER BY 履歴データ.履歴コード"
                    ' The LEFT JOINs keep history rows whose 設備コード or 機器コード have no subcategory
                    ' row; for those rows the joined 大分類コード columns are Null, so a large-category
                    ' filter excludes them while the other filters do not.
                    SerachCMD.CommandText = SearchStr
                    SerachDA.SelectCommand = SerachCMD
                    SerachDA.Fill(SerachDT)
                    ' The extra parentheses pass SerachDT as an expression, so even a ByRef
                    ' parameter could not replace the local reference.
                    SearchSet_Form((SerachDT))
                Else
                    'Grid表示/更新
                    Set_Form()
                End If
            Catch Exept As Exception    'エラーが発生するとする
                ' Any query failure, including a condition the provider rejects, is shown with the
                ' provider's message; UpdFrame is hidden afterwards either way.
                MessageBox.Show("抽出失敗" & vbCrLf & "[" & Exept.Message & "]", "データ検索", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            UpdFrame.Visible = False
            SearchButton.Enabled = True
        End If

        ' Disposal runs on every path, including when validation fails and no query was run.
        SerachDT.Dispose()
        SerachDA.Dispose()
        SerachCMD.Dispose()
    End Sub
    ''' <summary>
    ''' Builds the WHERE text in a fixed order: facility, equipment large or small category, device
    ''' large or small category, type, then dates. Each checked filter needs both its name and its
    ''' code selected. The first gap returns False and may leave KeyData partly built. Conditions
    ''' are joined with " and ", and with nothing checked KeyData stays Nothing and the result is
    ''' True.
    ''' </summary>
    Private Function SearchKey_Check(ByRef KeyData As String) As Boolean
        Dim ComboDate, ComboDate2, ValueStr As String
        Dim ComboB02Select As Integer
        ' KeyData starts as Nothing; the IsNothing tests below use that to decide whether a new
        ' condition needs an " and " prefix.
        KeyData = Nothing
        SearchKey_Check = True
        If CheckS2.Checked = True Then
            If ComboS2.SelectedIndex < 0 Then
                MessageBox.Show(myStep1 & "を選択してください。(E822)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboS2.DroppedDown = True
                Return False
            ElseIf ComboSC2.SelectedIndex < 0 Then
                MessageBox.Show(myStep1 & "コードを選択してください。(E823)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboSC2.DroppedDown = True
                Return False
            Else
                ' Single quotes in the code are doubled so the value stays one SQL string literal;
                ' e.g. A'1 becomes '施設コード='A''1''.
                KeyData = "施設コード='" & Replace(ComboSC2.Text, "'", "''") & "'"
            End If
        End If

        ' With RadioS1, equipment is filtered by the large category taken from the joined 設備小分類
        ' row; the next block, for RadioS2, filters by the record's own 設備コード instead.
        If CheckB2.Checked = True And RadioS1.Checked = True Then
            If ComboB02.SelectedIndex < 0 Then
                MessageBox.Show(myStep2 & "(大分類)を選択してください。(E824)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboB02.DroppedDown = True
                Return False
            ElseIf ComboBC02.SelectedIndex < 0 Then
                MessageBox.Show(myStep2 & "(大分類)コードを選択してください。(E825)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboBC02.DroppedDown = True
                Return False
            Else
                If IsNothing(KeyData) Then
                    KeyData = "設備小分類.大分類コード='" & Replace(ComboBC02.Text, "'", "''") & "'"
                Else
                    KeyData = KeyData & " and 設備小分類.大分類コード='" & Replace(ComboBC02.Text, "'", "''") & "'"
                End If
            End If
        End If

        If CheckB2.Checked = True And RadioS2.Checked = True Then
            If ComboB2.SelectedIndex < 0 Then
                MessageBox.Show(myStep2 & "(小分類)を選択してください。(E826)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboB2.DroppedDown = True
                Return False
            ElseIf ComboBC2.SelectedIndex < 0 Then
                MessageBox.Show(myStep2 & "(小分類)コードを選択してください。(E827)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboBC2.DroppedDown = True
                Return False
            Else
                If IsNothing(KeyData) Then
                    KeyData = "設備コード='" & Replace(ComboBC2.Text, "'", "''") & "'"
                Else
                    KeyData = KeyData & " and 設備コード='" & Replace(ComboBC2.Text, "'", "''") & "'"
                End If
            End If
        End If
        ' Devices follow the same split: RadioK1 filters on the joined 機器小分類 large category, and
        ' RadioK2 on the record's 機器コード.
        If CheckK2.Checked = True And RadioK1.Checked = True Then
            If ComboK02.SelectedIndex < 0 Then
                MessageBox.Show(myStep3 & "(大分類)を選択してください。(E828)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboK02.DroppedDown = True
                Return False
            ElseIf ComboKC02.SelectedIndex < 0 Then
                MessageBox.Show(myStep3 & "(大分類)コードを選択してください。(E829)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboKC02.DroppedDown = True
                Return False
            Else
                If IsNothing(KeyData) Then
                    KeyData = "機器小分類.大分類コード='" & Replace(ComboKC02.Text, "'", "''") & "'"
                Else
                    KeyData = KeyData & " and 機器小分類.大分類コード='" & Replace(ComboKC02.Text, "'", "''") & "'"
                End If
            End If
        End If

        If CheckK2.Checked = True And RadioK2.Checked = True Then
            If ComboK2.SelectedIndex < 0 Then
                MessageBox.Show(myStep3 & "(小分類)を選択してください。(E830)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboK2.DroppedDown = True
                Return False
            ElseIf ComboKC2.SelectedIndex < 0 Then
                MessageBox.Show(myStep3 & "(小分類)コードを選択してください。(E831)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboKC2.DroppedDown = True
                Return False
            Else
                If IsNothing(KeyData) Then
                    KeyData = "機器コード='" & Replace(ComboKC2.Text, "'", "''") & "'"
                Else
                    KeyData = KeyData & " and 機器コード='" & Replace(ComboKC2.Text, "'", "''") & "'"
                End If
            End If
        End If

        ' The type code comes from ComboSSC, which the mirroring handlers keep on the same row as
        ' the type name in ComboSSS.
        If CheckSSS.Checked = True Then
            If ComboSSS.SelectedIndex < 0 Then
                MessageBox.Show(myRireki & "種別を選択してください。(E832)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboSSS.DroppedDown = True
                Return False
            ElseIf ComboSSC.SelectedIndex < 0 Then
                MessageBox.Show(myRireki & "種別コードを選択してください。(E833)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ComboSSC.DroppedDown = True
                Return False
            Else
                If IsNothing(KeyData) Then
                    KeyData = "種別コード='" & Replace(ComboSSC.Text, "'", "''") & "'"
                Else
                    KeyData = KeyData & " and 種別コード='" & Replace(ComboSSC.Text, "'", "''") & "'"
                End If
            End If
        End If

        ' The date filter needs at least one picker checked; a checked picker gives a lower bound,
        ' an upper bound, or both.
        If CheckDay.Checked = True Then
            'チェックボックス処理
            If DTPicker1.Checked = False And DTPicker2.Checked = False Then
                MessageBox.Show("日付を選択してください。(E834)", "検索ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DTPicker1.Focus()
                Return False
            End If

            ' ComboB02Select is reused here as bit flags: 1 for the start picker and 2 for the end
            ' picker; e.g. both checked gives 1 + 2 = 3, which selects the range case.
            ComboDate = Nothing : ComboDate2 = Nothing : ValueStr = Nothing
            ComboB02Select = 0
            If DTPicker1.Checked = True And IsDate(DTPicker1.Value) = True Then
                ' The picker's displayed Text is quoted as a string literal, so the comparison
                ' works on that text as the database interprets it rather than on a typed date
                ' parameter.
                ComboDate = DTPicker1.Text
                ComboB02Select = 1
            End If

            If DTPicker2.Checked = True And IsDate(DTPicker2.Value) = True Then
                ComboDate2 = DTPicker2.Text
                ComboB02Select = ComboB02Select + 2
            End If

            ' RadioButton1 chooses column 日付1, otherwise 日付2; e.g. only DTPicker2 checked with
            ' RadioButton1 unchecked gives case 2 and the condition 日付2 <= 'text of DTPicker2'.
            Select Case ComboB02Select
                Case 1   'DTPicker1 のみ検索
                    If RadioButton1.Checked = True Then
                        ValueStr = "日付1 >= '" & ComboDate & "'"
                    Else
                        ValueStr = "日付2 >= '" & ComboDate & "'"
                    End If
                Case 2 ' DTPicker2 のみ検索
                    If RadioButton1.Checked = True Then
                        ValueStr = "日付1 <= '" & ComboDate2 & "'"
                    Else
                        ValueStr = "日付2 <= '" & ComboDate2 & "'"
                    End If
                Case 3   ' 両方検索
                    If RadioButton1.Checked = True Then
                        ValueStr = "日付1 >= '" & ComboDate & "' and 日付1 <= '" & ComboDate2 & "'"
                    Else
                        ValueStr = "日付2 >= '" & ComboDate & "' and 日付2 <= '" & ComboDate2 & "'"
                    End If
            End Select
            ' The date condition is always appended last, after any code filters already in
            ' KeyData.
            If IsNothing(KeyData) Then
                KeyData = ValueStr
            Else
                KeyData = KeyData & " and " & ValueStr
            End If
        End If

    End Function

#End Region
#End Region

End Class
