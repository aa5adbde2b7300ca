' Builds the search SQL for the equipment-data search form, fills the master-code combo boxes, and
' handles mouse work on the result grid. Kdata_Search returns a fixed SELECT…FROM in SearchCmd and
' a WHERE clause in strKey as separate strings, so the caller must join them. Each combo-box
' loader reads one master table into a pair of parallel combo boxes: names go in one box and codes
' in the other, at the same index. The SelectedIndexChanged handlers keep each pair aligned, and
' Kdata_Search reads the code box while showing the name box in lblJoken. The grid handlers share
' MousePointx, MousePointy and TopClick: MouseDown records the press, and DblClick and MouseUp act
' on it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class Frm_Search
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every filter that is checked and has a code selected adds one equality test. The first such
    ''' test opens " WHERE " and carries the 選択 = 1 tests on all five masters; each later test is
    ''' only appended with " And ". Because those masters are LEFT JOINed, a data row with no
    ''' matching master row has NULL in 選択, so NULL = 1 fails and the row is dropped. Example:
    ''' facility code A01 plus item code K5 gives " WHERE (機器データ.施設コード) ='A01' And …(機器マスタ.選択) = 1
    ''' And (機器データ.項目コード)='K5'".
    ''' </summary>
    Private Sub Kdata_Search(ByRef strKey As String, ByRef SearchCmd As String)

        '検索キーコマンド生成
        SearchCmd = _
        "SELECT 機器データ.*, 施設マスタ.名称, 設備小分類.詳細名, " & _
        "設備小分類.大分類コード, 機器小分類.詳細名, 機器小分類.大分類コード, " & _
        "機器項目割当.項目名, " & _
        "項目マスタ.項目名, 項目マスタ.単位, 項目マスタ.位置 " & _
        "FROM ((((((機器データ LEFT JOIN 施設マスタ " & _
        "ON 機器データ.施設コード = 施設マスタ.コード) " & _
        "LEFT JOIN 設備小分類 ON 機器データ.設備コード = 設備小分類.コード) " & _
        "LEFT JOIN 機器小分類 ON 機器データ.機器コード = 機器小分類.コード) " & _
        "LEFT JOIN 項目マスタ ON 機器データ.項目コード = 項目マスタ.項目コード) " & _
        "LEFT JOIN 機器項目割当 ON 機器データ.枝コード = 機器項目割当.枝コード) " & _
        "LEFT JOIN 設備マスタ ON 設備小分類.大分類コード = 設備マスタ.コード) " & _
        "LEFT JOIN 機器マスタ ON 機器小分類.大分類コード = 機器マスタ.コード"
        '施設の検索条件作成
        If CheckSIS.Checked = True And ComboSISC.Text <> vbNullString Then
            ' The label shows the display name from ComboSIS, while the SQL uses the code from
            ' ComboSISC at the same index. Replace doubles any single quote, so a code O'X becomes
            ' the literal 'O''X'.
            lblJoken.Text = " " & myStep1 & " = " & ComboSIS.Text & " "
            ' This branch assigns strKey without checking it, so any text the caller passed in is
            ' replaced. The later branches test strKey for emptiness before deciding whether to
            ' open the WHERE.
            strKey = " WHERE " & _
            "(機器データ.施設コード) ='" & Replace(ComboSISC.Text, "'", "''") & "' " & _
            "And (施設マスタ.選択) = 1 " & _
            "And (設備小分類.選択) = 1 " & _
            "And (設備マスタ.選択) = 1 " & _
            "And (機器小分類.選択) = 1 " & _
            "And (機器マスタ.選択) = 1"
        End If
        '設備の大項目（設備小分類）の検索条件作成
        If CheckBMS.Checked = True And RadioS1.Checked = True And ComboBMSC.Text <> vbNullString Then
            ' An empty strKey means no earlier filter applied. In that case this clause must open
            ' the WHERE and bring along the master 選択 tests.
            If strKey = vbNullString Then
                ' The label is rebuilt from scratch here because no earlier filter wrote to it.
                lblJoken.Text = " " & myStep2 & "(大分類) = " & ComboBMS.Text & " "
                strKey = " WHERE " & _
                "(設備小分類.大分類コード) ='" & Replace(ComboBMSC.Text, "'", "''") & "' " & _
                "And (施設マスタ.選択) = 1 " & _
                "And (設備小分類.選択) = 1 " & _
                "And (設備マスタ.選択) = 1 " & _
                "And (機器小分類.選択) = 1 " & _
                "And (機器マスタ.選択) = 1"
            Else
                ' The label grows with "and …" in the same order the SQL conditions are appended.
                lblJoken.Text = lblJoken.Text & "and " & myStep2 & "(大分類) = " & ComboBMS.Text & " "
                ' Appended clauses leave out the 選択 tests because the clause that opened the WHERE
                ' already holds them once.
                strKey = strKey & " And (設備小分類.大分類コード)='" & Replace(ComboBMSC.Text, "'", "''") & "'"
            End If
        End If
        '設備の小項目（設備）の検索条件作成
        If CheckBMS.Checked = True And RadioS2.Checked = True And ComboSBSC.Text <> vbNullString Then
            ' RadioS2 filters on the detailed equipment code in 機器データ, whereas RadioS1 filters on
            ' the 大分類 code reached through 設備小分類. Both options are gated by the same CheckBMS.
            If strKey = vbNullString Then
                lblJoken.Text = " " & myStep2 & "(詳細) = " & ComboSBS.Text & " "
                strKey = " WHERE " & _
                "(機器データ.設備コード)='" & Replace(ComboSBSC.Text, "'", "''") & "' " & _
                "And (施設マスタ.選択) = 1 " & _
                "And (設備小分類.選択) = 1 " & _
                "And (設備マスタ.選択) = 1 " & _
                "And (機器小分類.選択) = 1 " & _
                "And (機器マスタ.選択) = 1"
            Else
                lblJoken.Text = lblJoken.Text & "and " & myStep2 & "(詳細) = " & ComboSBS.Text & " "
                ' The quote doubling here matches the opening form, so a code gives the same
                ' literal either way.
                strKey = strKey & " And (機器データ.設備コード)='" & Replace(ComboSBSC.Text, "'", "''") & "'"
            End If
        End If
        '詳細の機器大分類の検索条件作成
        If CheckKMS.Checked = True And RadioK1.Checked = True And ComboKMSC.Text <> vbNullString Then
            ' This follows the same open-or-append rule as the equipment filters, this time
            ' applied to the 大分類 code of 機器小分類.
            If strKey = vbNullString Then
                lblJoken.Text = " " & myStep3 & "(大分類) = " & ComboKMS.Text & " "
                strKey = " WHERE " & _
                "(機器小分類.大分類コード) ='" & Replace(ComboKMSC.Text, "'", "''") & "' " & _
                "And (施設マスタ.選択) = 1 " & _
                "And (設備小分類.選択) = 1 " & _
                "And (設備マスタ.選択) = 1 " & _
                "And (機器小分類.選択) = 1 " & _
                "And (機器マスタ.選択) = 1"
            Else
                lblJoken.Text = lblJoken.Text & "and " & myStep3 & "(大分類) = " & ComboKMS.Text & " "
                strKey = strKey & " And (機器小分類.大分類コード)='" & Replace(ComboKMSC.Text, "'", "''") & "'"
            End If
        End If
        '詳細の機器詳細名の検索条件作成
        If CheckKMS.Checked = True And RadioK2.Checked = True And ComboKKSC.Text <> vbNullString Then
            ' RadioK2 filters on 機器データ.機器コード directly, under the same CheckKMS gate as RadioK1.
            If strKey = vbNullString Then
                lblJoken.Text = " " & myStep3 & "(詳細) = " & ComboKKS.Text & " "
                strKey = " WHERE " & _
                "(機器データ.機器コード)='" & Replace(ComboKKSC.Text, "'", "''") & "' " & _
                "And (施設マスタ.選択) = 1 " & _
                "And (設備小分類.選択) = 1 " & _
                "And (設備マスタ.選択) = 1 " & _
                "And (機器小分類.選択) = 1 " & _
                "And (機器マスタ.選択) = 1"
            Else
                lblJoken.Text = lblJoken.Text & "and " & myStep3 & "(詳細) = " & ComboKKS.Text & " "
                strKey = strKey & " And (機器データ.機器コード)='" & Replace(ComboKKSC.Text, "'", "''") & "'"
            End If
        End If
        '項目の検索条件作成
        If CheckKMK.Checked = True And ComboKMKC.Text <> vbNullString Then
            ' Unlike the other filters, the item filter does not touch lblJoken here. Its label is
            ' written further down, once the extra KeyData conditions are known.
            If strKey = vbNullString Then
                strKey = " WHERE " & _
                "(機器データ.項目コード) ='" & Replace(ComboKMKC.Text, "'", "''") & "' " & _
                "And (施設マスタ.選択) = 1 " & _
                "And (設備小分類.選択) = 1 " & _
                "And (設備マスタ.選択) = 1 " & _
                "And (機器小分類.選択) = 1 " & _
                "And (機器マスタ.選択) = 1"
            Else
                strKey = strKey & " And (機器データ.項目コード)='" & Replace(ComboKMKC.Text, "'", "''") & "'"
            End If
            '追加条件作成
            If IsNothing(KeyData1) = False Then
                If IsNothing(strKey) = True Then
                    strKey = datatype1
                Else
                    strKey = strKey & " and " & datatype1
                End If
                If IsNothing(KeyData2) = False Then
                    strKey = strKey & " and " & datatype2
                End If
            End If
            '結果の表示
            If IsNothing(KeyData1) = True Then
                If lblJoken.Text = vbNullString Then
                    lblJoken.Text = " 項目 = " & ComboKMK.Text & " "
                Else
                    lblJoken.Text = lblJoken.Text & "and 項目 = " & ComboKMK.Text & " "
                End If
            Else
                If lblJoken.Text = vbNullString Then
                    If IsNothing(KeyData2) = True Then
                        lblJoken.Text = " " & ComboKMK.Text & KeyData1 & " "
                    Else
                        lblJoken.Text = " " & ComboKMK.Text & KeyData1 & _
                        " and " & ComboKMK.Text & KeyData2 & " "
                    End If
                Else
                    If IsNothing(KeyData2) = True Then
                        lblJoken.Text = lblJoken.Text & "and " & ComboKMK.Text & KeyData1 & " "
                    Else
                        lblJoken.Text = lblJoken.Text & "and " & ComboKMK.Text & KeyData1 & _
                        " and " & ComboKMK.Text & KeyData2 & " "
                    End If
                End If
            End If
        End If
    End Sub


    '*******************************************************************************************
    'ダブルクリック
    '*******************************************************************************************
    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DblClick

        ' MousePointx is the x position saved by the MouseDown handler, because this event carries
        ' no coordinates. Presses in the rightmost 18 units of the grid are ignored, the same
        ' cutoff MouseUp and MouseDown use.
        If MousePointx > MSHFlexGrid1.Width - 18 Then
            Exit Sub
        End If
        With MSHFlexGrid1
            If .Row = 0 Then
                Exit Sub
            End If
            ' A MouseRow below 1 means the double-click landed on the header row, which sorts by
            ' the clicked column instead of opening a record.
            If .MouseRow < 1 Then
                ' ヘッダーをクリック時はソート処理
                .Visible = False
                ' Both cases do the same thing: they make the clicked column the sort key and
                ' scroll to the first data row.
                Select Case .TopRow
                    Case Is > 0
                        .Col = .MouseCol
                        .TopRow = 1 ' ソート時最上行への移動
                    Case Else
                        .Col = .MouseCol
                        .TopRow = 1
                End Select
                If .TopRow > 0 Then
                    ' 指定列のヘッダー部を変えたいならFixedColsでヘッダー部サイズを設定する
                    .Sort = GridSort
                    If GridSort = 1 Then
                        GridSort = 2 ' 逆転
                    Else
                        GridSort = 1 ' 逆転
                    End If
                End If
                .Visible = True
                ' ヘッダークリック時の処理はここまで
                TopClick = 2
            Else
                ' Rows are taken to be 20 units tall. A y position past 20 × Rows − 5 falls below
                ' the last row and is ignored; with Rows = 4 the limit is 75.
                If MousePointy <= ((20) * (.Rows) - 5) Then
                    ' 行をクリック時の処理
                    Sinfo_S.sicode = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 9)
                    Sinfo_S.secode = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 10)
                    Sinfo_S.kicode = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 11)
                    Sinfo_S.arg = True
                    SelectMenu_Click(sender, e)
                End If
            End If
        End With
    End Sub

    '*******************************************************************************************
    'マウスクリック（情報取得）
    '*******************************************************************************************
    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent

        ' TopClick is reset on every press, so a value left by an earlier sort or header click
        ' cannot steer this press's MouseUp.
        TopClick = 0
        ' A press on the header row inside the cell area sets 1, and the matching MouseUp then
        ' only moves focus.
        If MSHFlexGrid1.MouseRow = 0 And TopClick <> 1 Then
            If e.x > 0 And e.x <= MSHFlexGrid1.Width - 18 Then
                ' ヘッダークリック時
                TopClick = 1
            End If
        End If
        ' The press position is kept in form fields because the DblClick handler has no
        ' coordinates of its own.
        MousePointx = e.x
        MousePointy = e.y
    End Sub

    '*******************************************************************************************
    'マウスクリック（実行）
    '*******************************************************************************************
    Private Sub MSFlexGrid1_MouseUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent

        Dim tmpp As Point, tmpo As Point, temp As Point
        Dim mCol As Integer, mRow As Integer

        ' The right-edge strip is ignored here as well, which keeps MouseUp consistent with
        ' MouseDown and DblClick.
        If eventArgs.x > MSHFlexGrid1.Width - 18 Then
            Exit Sub
        End If
        ' TopClick is set by MouseDown (0 or 1) and by the DblClick header sort (2). Each value
        ' selects what this release does.
        Select Case TopClick
            Case 0
                With MSHFlexGrid1
                    ' The grid holds only its header row, so there is no data row to act on.
                    If .Rows <= 1 Then Exit Sub
                    If eventArgs.y > (20 * (.Rows) - 5) Then Exit Sub
                    ' MSHFlexGrid_Hanten is passed the grid, the row under the pointer and
                    ' GridRow1. Text1 then takes focus away from the grid.
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, .MouseRow, GridRow1)
                    Text1.Focus()
                    ' 行をクリック時の処理
                    If eventArgs.button = 2 Then
                        tmpo = New Point(0, 0)
                        ' PointToScreen of (0,0) gives the grid's screen origin, and the event
                        ' offsets are added to it. An origin of (300,200) with a click at (40,65)
                        ' shows the menu at (340,265).
                        temp = MSHFlexGrid1.PointToScreen(tmpo)
                        tmpp.X = temp.X + eventArgs.x
                        tmpp.Y = temp.Y + eventArgs.y
                        ' The row's codes are stored in Sinfo_S before the menu opens, so menu
                        ' commands can read the same codes a double-click would supply.
                        Sinfo_S.sicode = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 9)
                        Sinfo_S.secode = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 10)
                        Sinfo_S.kicode = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 11)
                        Sinfo_S.arg = True
                        MSHFlexGrid1.ContextMenuStrip.Show(tmpp.X, tmpp.Y)
                        temp = Nothing
                        tmpp = Nothing
                        tmpo = Nothing
                    End If
                End With
            Case 2
                ' After a header sort the grid is scrolled to row 1, so TopRow is passed as the
                ' row.
                Call MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.TopRow, GridRow1)
                Text1.Focus()
                ' TOPまでスクロール
            Case 3
                ' This case passes the row 29 below TopRow and then clears TopClick.
                Call MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.TopRow + 29, GridRow1)
                Text1.Focus()
                ' ENDまでスクロール
                TopClick = 0
            ' A header press only moves focus away from the grid and clears the flag.
            Case 1
                Text1.Focus()
                TopClick = 0
        End Select
    End Sub

    ''' <summary>
    ''' Dragging UpdFrame, or UpdShape on top of it, with the left button moves the frame.
    ''' </summary>
    Private Sub UpdFrame_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles UpdFrame.MouseMove, UpdShape.MouseMove

        '変更フレーム移動
        If e.Button = MouseButtons.Left Then
            ' Releasing the mouse capture and then sending &HA1 (WM_NCLBUTTONDOWN) with &H2
            ' (HTCAPTION) makes Windows run a title-bar drag on the frame's handle.
            ReleaseCapture()
            SendMessage(UpdFrame.Handle, &HA1S, &H2S, 0)
        End If
    End Sub

    ''' <summary>
    ''' Loads the facilities whose 選択 is 1, ordered by code. Names go into ComboSIS and codes into
    ''' ComboSISC at matching indexes, which is what the SelectedIndexChanged pair and Kdata_Search
    ''' depend on.
    ''' </summary>
    Private Sub ComboSiS_Read()

        'コンボボックス表示（施設）
        Dim index As Integer
        Dim oCmd As OleDb.OleDbCommand
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim dt As New System.Data.DataTable
        ' Both lists are cleared first, so a reload never keeps stale pairs. If the query fails,
        ' the boxes stay empty and the enabled states are left unchanged.
        ComboSIS.Items.Clear()
        ComboSISC.Items.Clear()
        oCmd = oConn.CreateCommand
        Try
            oCmd.CommandText = "SELECT 施設マスタ.コード, 施設マスタ.名称 FROM 施設マスタ " & _
            "WHERE 選択 = 1 ORDER BY 施設マスタ.コード"
            oDa.SelectCommand = oCmd
            ' Column 0 of the result is the code and column 1 the name, following the SELECT
            ' order.
            oDa.Fill(dt)
            If dt.Rows.Count > 0 Then
                For index = 0 To dt.Rows.Count - 1
                    ComboSIS.Items.Add(dt.Rows(index)(1))
                    ComboSISC.Items.Add(dt.Rows(index)(0))
                Next
                If ComboSIS.Items.Count > 0 Then
                    ' Selecting index 0 raises ComboSIS_SelectedIndexChanged, which moves
                    ' ComboSISC to the matching code.
                    ComboSIS.SelectedIndex = 0
                    CheckSIS.Enabled = True
                    ComboSIS.Enabled = True
                    ComboSISC.Enabled = True
                    SearchB.Enabled = True
                Else
                    CheckSIS.Enabled = False
                    ComboSIS.Enabled = False
                    ComboSISC.Enabled = False
                    MSHFlexGrid1.Visible = False
                    SearchB.Enabled = False
                End If
            Else
                ' With no selectable facility, the facility controls and the search button are
                ' disabled and the grid is hidden.
                CheckSIS.Enabled = False
                ComboSIS.Enabled = False
                ComboSISC.Enabled = False
                MSHFlexGrid1.Visible = False
                SearchB.Enabled = False
            End If
        Catch ex As Exception
            ' The error is shown with code E923. The objects are still disposed below because the
            ' Catch does not leave the method.
            MessageBox.Show("読込み失敗(E923)" & vbCrLf & "[" & ex.Message & "]", "データ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dt.Dispose()
        oDa.Dispose()
        oCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the equipment 大分類 master that has 選択 = 1 into the ComboBMS/ComboBMSC pair.
    ''' </summary>
    Private Sub ComboBMS_Read()

        'コンボボックス表示（設備の大項目）
        Dim index As Integer
        Dim oCmd As OleDb.OleDbCommand
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim dt As New System.Data.DataTable
        ComboBMS.Items.Clear()
        ComboBMSC.Items.Clear()
        oCmd = oConn.CreateCommand
        Try
            oCmd.CommandText = "SELECT 設備マスタ.コード, 設備マスタ.名称 FROM 設備マスタ " & _
            "WHERE 選択 = 1 ORDER BY 設備マスタ.コード"
            oDa.SelectCommand = oCmd
            oDa.Fill(dt)
            If dt.Rows.Count > 0 Then
                For index = 0 To dt.Rows.Count - 1
                    ComboBMS.Items.Add(dt.Rows(index)(1))
                    ComboBMSC.Items.Add(dt.Rows(index)(0))
                Next
                If ComboBMS.Items.Count > 0 Then
                    ComboBMS.SelectedIndex = 0
                    ' ComboSBS_Read writes CheckBMS and GroupBMS too. Whichever of the two runs
                    ' last decides their enabled state when one table is empty.
                    RadioS1.Enabled = True
                    CheckBMS.Enabled = True
                    GroupBMS.Enabled = True
                End If
            Else
                CheckBMS.Enabled = False
                GroupBMS.Enabled = False
                MSHFlexGrid1.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show("読込み失敗(E924)" & vbCrLf & "[" & ex.Message & "]", "データ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dt.Dispose()
        oDa.Dispose()
        oCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the selectable equipment 小分類 rows into the ComboSBS/ComboSBSC pair that RadioS2
    ''' filters on.
    ''' </summary>
    Private Sub ComboSBS_Read()

        'コンボボックス表示（設備の小項目）
        Dim index As Integer
        Dim oCmd As OleDb.OleDbCommand
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim dt As New System.Data.DataTable
        ComboSBS.Items.Clear()
        ComboSBSC.Items.Clear()
        oCmd = oConn.CreateCommand
        Try
            oCmd.CommandText = "SELECT 設備小分類.コード, 設備小分類.詳細名 FROM 設備小分類 " & _
            "WHERE 選択 = 1 ORDER BY 設備小分類.コード"
            oDa.SelectCommand = oCmd
            oDa.Fill(dt)
            If dt.Rows.Count > 0 Then
                For index = 0 To dt.Rows.Count - 1
                    ComboSBS.Items.Add(dt.Rows(index)(1))
                    ComboSBSC.Items.Add(dt.Rows(index)(0))
                Next
                If ComboSBS.Items.Count > 0 Then
                    ComboSBS.SelectedIndex = 0
                    ' Only RadioS2 is enabled here, which leaves RadioS1 to ComboBMS_Read.
                    RadioS2.Enabled = True
                    CheckBMS.Enabled = True
                    GroupBMS.Enabled = True
                End If
            Else
                CheckBMS.Enabled = False
                GroupBMS.Enabled = False
                MSHFlexGrid1.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show("読込み失敗(E925)" & vbCrLf & "[" & ex.Message & "]", "データ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dt.Dispose()
        oDa.Dispose()
        oCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the device 大分類 master into the ComboKMS/ComboKMSC pair. Besides hiding the grid when
    ''' the table is empty, it changes no enabled state.
    ''' </summary>
    Private Sub ComboKMS_Read()

        'コンボボックス表示（機器の大項目）
        Dim index As Integer
        Dim oCmd As OleDb.OleDbCommand
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim dt As New System.Data.DataTable
        ComboKMS.Items.Clear()
        ComboKMSC.Items.Clear()
        oCmd = oConn.CreateCommand
        Try
            oCmd.CommandText = "SELECT 機器マスタ.コード, 機器マスタ.名称 FROM 機器マスタ " & _
            "WHERE 選択 = 1 ORDER BY 機器マスタ.コード"
            oDa.SelectCommand = oCmd
            oDa.Fill(dt)
            If dt.Rows.Count > 0 Then
                For index = 0 To dt.Rows.Count - 1
                    ComboKMS.Items.Add(dt.Rows(index)(1))
                    ComboKMSC.Items.Add(dt.Rows(index)(0))
                Next
                If ComboKMS.Items.Count > 0 Then
                    ComboKMS.SelectedIndex = 0
                End If
            Else
                MSHFlexGrid1.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show("読込み失敗(E926)" & vbCrLf & "[" & ex.Message & "]", "データ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dt.Dispose()
        oDa.Dispose()
        oCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the selectable device 小分類 rows into the ComboKKS/ComboKKSC pair, with the same limited
    ''' side effects as ComboKMS_Read.
    ''' </summary>
    Private Sub ComboKKS_Read()

        'コンボボックス表示（機器の小項目）
        Dim index As Integer
        Dim oCmd As OleDb.OleDbCommand
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim dt As New System.Data.DataTable
        ComboKKS.Items.Clear()
        ComboKKSC.Items.Clear()
        oCmd = oConn.CreateCommand
        Try
            oCmd.CommandText = "SELECT 機器小分類.コード, 機器小分類.詳細名 FROM 機器小分類 " & _
            "WHERE 選択 = 1 ORDER BY 機器小分類.コード"
            oDa.SelectCommand = oCmd
            oDa.Fill(dt)
            If dt.Rows.Count > 0 Then
                For index = 0 To dt.Rows.Count - 1
                    ComboKKS.Items.Add(dt.Rows(index)(1))
                    ComboKKSC.Items.Add(dt.Rows(index)(0))
                Next
                If ComboKKS.Items.Count > 0 Then
                    ComboKKS.SelectedIndex = 0
                End If
            Else
                MSHFlexGrid1.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show("読込み失敗(E927)" & vbCrLf & "[" & ex.Message & "]", "データ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dt.Dispose()
        oDa.Dispose()
        oCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Loads every item without a 選択 filter into three parallel lists: name, code, and data type in
    ''' ComboKMKD.
    ''' </summary>
    Private Sub ComboKMK_Read()

        'コンボボックス表示（項目）
        Dim index As Integer
        Dim oCmd As OleDb.OleDbCommand
        Dim oDa As New OleDb.OleDbDataAdapter
        Dim dt As New System.Data.DataTable
        ComboKMK.Items.Clear()
        ComboKMKC.Items.Clear()
        ComboKMKD.Items.Clear()
        oCmd = oConn.CreateCommand
        Try
            oCmd.CommandText = "SELECT 項目マスタ.項目コード, 項目マスタ.項目名, 項目マスタ.データ型 " & _
            "FROM 項目マスタ ORDER BY 項目マスタ.項目コード"
            oDa.SelectCommand = oCmd
            oDa.Fill(dt)
            If dt.Rows.Count > 0 Then
                For index = 0 To dt.Rows.Count - 1
                    ComboKMK.Items.Add(dt.Rows(index)(1))
                    ComboKMKC.Items.Add(dt.Rows(index)(0))
                    ComboKMKD.Items.Add(dt.Rows(index)(2))
                Next
                If ComboKMK.Items.Count > 0 Then
                    ComboKMK.SelectedIndex = 0
                    CheckKMK.Enabled = True
                    ComboKMK.Enabled = True
                    ComboKMKC.Enabled = True
                    ComboKMKD.Enabled = True
                    ' DropDownList limits the option boxes to their listed entries, while DropDown
                    ' on the disabled path allows free text.
                    ComboOpt1.DropDownStyle = ComboBoxStyle.DropDownList
                    ComboOpt2.DropDownStyle = ComboBoxStyle.DropDownList
                    ComboOpt1.Enabled = True
                    ComboOpt2.Enabled = True
                    DTPicker1.Enabled = True
                    DTPicker2.Enabled = True
                Else
                    CheckKMK.Enabled = False
                    ComboKMK.Enabled = False
                    ComboKMKC.Enabled = False
                    ComboKMKD.Enabled = False
                    ComboOpt1.DropDownStyle = ComboBoxStyle.DropDown
                    ComboOpt2.DropDownStyle = ComboBoxStyle.DropDown
                    ComboOpt1.Enabled = False
                    ComboOpt2.Enabled = False
                    DTPicker1.Enabled = False
                    DTPicker2.Enabled = False
                    MSHFlexGrid1.Visible = False
                End If
            Else
                ' With no items, every item-related control is disabled and the grid is hidden.
                ComboOpt1.Enabled = False
                CheckKMK.Enabled = False
                ComboKMK.Enabled = False
                ComboKMKC.Enabled = False
                ComboKMKD.Enabled = False
                ComboOpt1.DropDownStyle = ComboBoxStyle.DropDown
                ComboOpt2.DropDownStyle = ComboBoxStyle.DropDown
                ComboOpt1.Enabled = False
                ComboOpt2.Enabled = False
                DTPicker1.Enabled = False
                DTPicker2.Enabled = False
                MSHFlexGrid1.Visible = False
            End If
        Catch ex As Exception
            ' The error code is E928. The disposal below runs on both success and failure.
            MessageBox.Show("読込み失敗(E928)" & vbCrLf & "[" & ex.Message & "]", "データ読込", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        dt.Dispose()
        oDa.Dispose()
        oCmd.Dispose()
    End Sub

    ''' <summary>
    ''' Mirroring the index keeps a facility name and its code at the same position. Because
    ''' SelectedIndexChanged fires only when the index actually changes, the two handlers do not
    ''' loop.
    ''' </summary>
    Private Sub ComboSIS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboSIS.SelectedIndexChanged

        ComboSISC.SelectedIndex = ComboSIS.SelectedIndex
    End Sub

    ''' <summary>
    ''' A change made in the code box is mirrored back to the name box.
    ''' </summary>
    Private Sub ComboSISC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboSISC.SelectedIndexChanged

        ComboSIS.SelectedIndex = ComboSISC.SelectedIndex
    End Sub

    ''' <summary>
    ''' The equipment 大分類 name and code are kept at the same index, as for facilities.
    ''' </summary>
    Private Sub ComboBMS_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBMS.SelectedIndexChanged

        ComboBMSC.SelectedIndex = ComboBMS.SelectedIndex
    End Sub

    ''' <summary>
    ''' This completes the pair for the equipment 大分類 boxes, so Kdata_Search always reads the code
    ''' that belongs to the name shown.
    ''' </summary>
    Private Sub ComboBMSC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBMSC.SelectedIndexChanged

        ComboBMS.SelectedIndex = ComboBMSC.SelectedIndex
    End Sub

End Class
