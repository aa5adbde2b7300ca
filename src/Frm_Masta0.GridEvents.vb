' Loads the 機器マスタ table into the third grid and handles the mouse, checkbox, tab and closing
' events for all three grids of the form. Each grid keeps a flag value as text in column 5 and
' shows it as a picture in column 4. The MCheckBoxs array mirrors the current row's flag, and a
' click on one writes the flag back into the grid and sets fChange for that tab. MouseDown records
' the pointer position and a TopClick state for each grid. DblClick sorts on the header row or
' calls TSMenuItemUpd_Click on a data row, and MouseUp acts on TopClick to pick a row, pop up the
' context menu and move the checkbox. Frm_DataChanged runs on deactivation and on close, and asks
' whether to save the changed tabs through Hozon or reload them.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports System.Data.OleDb
Imports AxMSHierarchicalFlexGridLib

Partial Friend Class Frm_Masta0
    Inherits System.Windows.Forms.Form


    '機器マスタのデータをグリッド3へセットする ---------------------------------------------------------------------
    Private Sub Set_Grid3()
        ' WkHead holds the code of the previous row, so consecutive rows with the same code add
        ' only one grid line. The ORDER BY keeps equal codes next to each other: codes A, A, B
        ' give two lines.
        Dim WkHead As String = Nothing
        Dim i As Short

        'SQL文、データーaddapterとdata setオブジェクトを生成
        Dim adp As OleDbDataAdapter = New OleDbDataAdapter()
        Dim ds As New DataTable
        Dim Cmd As OleDbCommand

        Cmd = oConn.CreateCommand()

        Try

            'SELECT文
            Cmd.CommandText = "SELECT * FROM 機器マスタ ORDER BY 機器マスタ.コード"
            'SQL文、コマンドを設定
            adp.SelectCommand = Cmd
            'SQLを実行し、結果をDataSelに格納
            adp.Fill(ds)

            ' Setting Rows to 1 drops every earlier data line and leaves only the header, so each
            ' call rebuilds the grid from scratch. FlxSet stays True until the load ends, and
            ' MCheckBoxs_Click returns early while it is set.
            MSHFlexGrid3.Rows = 1
            FlxSet = True           'セット中 2005/06/08

            If ds.Rows.Count > 0 Then
                With MSHFlexGrid3
                    ' The grid is hidden while rows are added. The Catch block makes it visible
                    ' again if the load fails part way.
                    .Visible = False
                    For i = 0 To ds.Rows.Count - 1
                        ' CStr on a database null raises an exception, so a row without a code
                        ' ends the load in the Catch block.
                        If WkHead <> CStr(ds.Rows(i).Item(0)) Then
                            WkHead = ds.Rows(i).Item(0)
                            ' Each new line is appended and made current, so the following
                            ' .Col/.Text pairs write into it.
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                            .Col = 1
                            .Text = ds.Rows(i).Item(0)                     'コード
                            .Col = 2
                            .Text = ds.Rows(i).Item(1)                     '機器
                            .Col = 3
                            .Text = ds.Rows(i).Item(2)                     '機器名称
                            .Col = 4
                            .set_ColAlignment(4, 4)
                            .CellPictureAlignment = 4
                            ' Column 4 shows Picture1 when the fourth field is "1" and Picture2
                            ' otherwise, and column 5 keeps the raw value. Later code reads column
                            ' 5 to set the checkbox, and MCheckBoxs_Click writes both columns with
                            ' the same encoding.
                            If CStr(ds.Rows(i).Item(3)) = "1" Then
                                .CellPicture = Picture1.Image
                            Else
                                .CellPicture = Picture2.Image
                            End If
                            .Col = 5
                            .Text = ds.Rows(i).Item(3)
                        End If
                    Next i
                    .FixedRows = 1
                    .Col = 1
                    ' .Row is the last line appended, so this test passes only when at least one
                    ' line was added; the view then scrolls to the first data line.
                    If .Row > 0 Then
                        .FixedRows = 1                      '固定
                        .TopRow = 1
                    End If
                    ' The sort runs with .Col at 1, the code column, and only when TopRow points
                    ' at a data line.
                    If .TopRow > 0 Then
                        .Sort = 1
                    End If
                    .Visible = True
                End With
            End If

        Catch ex As Exception

            ' The error is recorded in LogError and shown, and it is not rethrown, so the
            ' disposals and the FlxSet reset below still run after a failure.
            MSHFlexGrid3.Visible = True
            Dim message As String = "内部処理ｴﾗｰが発生しました。(E203)" & vbCrLf & ex.Message
            LogError = message
            MessageBox.Show(message, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ds.Dispose()
        adp.Dispose()
        Cmd.Dispose()

        FlxSet = False                                          'セット中終了 2005/06/08

        With MSHFlexGrid3
            If .Rows > 1 Then
                ' GridRow(2) keeps the stored row of this grid across reloads. A value of 0 is
                ' replaced by 1, the first data line.
                If GridRow(2) = 0 Then GridRow(2) = 1

                '←2014/04/04 一瞬空白を表示しないため
                .SuspendLayout()

                ' The stored row is passed first and 0 second. Frm_DataChanged passes 0 first and
                ' the stored row second before it calls Set_Grid3.
                Call MSHFlexGrid_Hanten(MSHFlexGrid3, GridRow(2), 0)

                ' The checkbox follows column 5 of whichever row is current after the call above.
                If MSHFlexGrid3.get_TextMatrix(MSHFlexGrid3.Row, 5) = "1" Then
                    MCheckBoxs(2).Checked = True
                Else
                    MCheckBoxs(2).Checked = False
                End If
                MCheckBoxs(2).Visible = True

                ' Fewer than 20 rows means at most 18 data lines plus the header. For example, 15
                ' data lines give Rows 16 and no scrollbar, while 19 data lines give Rows 20 and a
                ' vertical bar.
                If .Rows < 20 Then
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                Else
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                End If

                '←2014/04/04 一瞬空白を表示しないため
                .ResumeLayout(False)

            End If

            ' The header is left out of the count, so an empty table shows 0.
            lblGrid3.Text = "( " & CStr(.Rows - 1) & " 件 )"

        End With
    End Sub

    ''' <summary>
    ''' Writes the clicked checkbox state into the grid of the selected tab: "1" or "0" goes into
    ''' column 5 of the current row, and the matching picture goes into column 4. It then flags that
    ''' tab as changed and enables its save and cancel buttons. The checkbox index used equals the
    ''' tab index, 0 to 2. Any other tab index changes nothing, though focus still moves to Text1.
    ''' </summary>
    Private Sub MCheckBoxs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        ' Set_Grid3 sets FlxSet while it fills the grid, so no edit is recorded during that time.
        If FlxSet Then Exit Sub
        Select Case SSTab1.SelectedIndex
            Case 0
                With MSHFlexGrid1
                    .Col = 5
                    If MCheckBoxs(0).Checked = True Then
                        .Text = "1"
                        .Col = 4
                        .CellPicture = Picture1.Image
                    Else
                        .Text = "0"
                        .Col = 4
                        .CellPicture = Picture2.Image
                    End If
                End With
                ' Frm_DataChanged reads fChange(0) to decide whether this tab is reported as
                ' changed and saved.
                fChange(0) = True
                SaveButton0.Enabled = True                  'SAVE
                CancellButton0.Enabled = True
            Case 1
                With MSHFlexGrid2
                    .Col = 5
                    If MCheckBoxs(1).Checked = True Then
                        .Text = "1"
                        .Col = 4
                        .CellPicture = Picture1.Image
                    Else
                        .Text = "0"
                        .Col = 4
                        .CellPicture = Picture2.Image
                    End If
                End With

                fChange(1) = True
                SaveButton1.Enabled = True                  'SAVE
                CancellButton1.Enabled = True
            Case 2
                With MSHFlexGrid3
                    .Col = 5
                    If MCheckBoxs(2).Checked = True Then
                        .Text = "1"
                        .Col = 4
                        .CellPicture = Picture1.Image
                    Else
                        .Text = "0"
                        .Col = 4
                        .CellPicture = Picture2.Image
                    End If
                End With

                fChange(2) = True
                SaveButton2.Enabled = True                  'SAVE
                CancellButton2.Enabled = True
        End Select
        Text1.Focus()
    End Sub

    ''' <summary>
    ''' The save prompt on deactivation appears only while MDIFEL.ToolStripButton2 is checked. When
    ''' it is unchecked, pending changes stay flagged.
    ''' </summary>
    Private Sub Frm_Masta0_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        '非アクティブになった----------------------------------------------------------------------------------
        If MDIFEL.ToolStripButton2.Checked Then
            Frm_DataChanged()                                           '修正チェック
        End If
    End Sub

    Private Sub Frm_Masta0_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Frm_DataChanged reloads the grids on a No answer while ToolStripButton2 is checked, so
        ' the button is cleared first: the grids of a closed window are gone (as when the toolbar
        ' button closes it).
        MDIFEL.ToolStripButton2.Checked = False
        Frm_DataChanged()                                           '修正チェック
        ' These run after the prompt whatever the answer, even when a failed Hozon ended
        ' Frm_DataChanged early.
        MDIFEL.ToolStripMenuItem2.Enabled = True
        PrintDocument1.DefaultPageSettings.Landscape = DefaultLandscape           '2016/04/13
    End Sub

    ''' <summary>
    ''' Builds one line per tab, with ■ when fChange is set and □ when not, using basWinAPI.myStep1
    ''' to myStep3 as labels. The question is asked only if at least one tab changed. Yes saves each
    ''' changed tab with Hozon. No reloads the changed grids only while ToolStripButton2 is checked;
    ''' otherwise their flags stay set.
    ''' </summary>
    Private Sub Frm_DataChanged()
        Dim i As Short
        Dim sMsg() As String = New String(3) {}
        Dim fLed As Boolean = False

        ' The loop visits indexes 0, 1 and 2, one for each grid and button pair.
        i = 0
        Do
            If fChange(i) Then
                Select Case i
                    Case 0
                        sMsg(0) = ("■ " & basWinAPI.myStep1 & "大分類変更あり。" & vbCrLf)
                    Case 1
                        sMsg(1) = ("■ " & basWinAPI.myStep2 & "大分類変更あり。" & vbCrLf)
                    Case 2
                        sMsg(2) = ("■ " & basWinAPI.myStep3 & "大分類変更あり。" & vbCrLf)
                End Select
                fLed = True
            Else
                Select Case i
                    Case 0
                        sMsg(0) = ("□ " & basWinAPI.myStep1 & "大分類変更なし。" & vbCrLf)
                    Case 1
                        sMsg(1) = ("□ " & basWinAPI.myStep2 & "大分類変更なし。" & vbCrLf)
                    Case 2
                        sMsg(2) = ("□ " & basWinAPI.myStep3 & "大分類変更なし。" & vbCrLf)
                End Select
            End If
            i = i + 1
        Loop While (i <= 2)

        If fLed Then
            ' All six save and cancel buttons are disabled before the question, whatever the
            ' answer. A later MCheckBoxs_Click enables the pair for its tab again.
            SaveButton0.Enabled = False                  'SAVE
            CancellButton0.Enabled = False
            SaveButton1.Enabled = False                  'SAVE
            CancellButton1.Enabled = False
            SaveButton2.Enabled = False                  'SAVE
            CancellButton2.Enabled = False

            Dim msg As String = "【 " & Me.Text & " 】" & vbCrLf & vbCrLf & sMsg(0) & sMsg(1) & sMsg(2) & "保存しますか？"
            If MessageBox.Show(msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                i = 0
                Do
                    If fChange(i) Then
                        ' Tabs are saved in order 0 to 2, and a False from Hozon ends the method
                        ' at once. If tab 1 fails, tab 0 is already cleared while tabs 1 and 2
                        ' keep their flags.
                        If Not Hozon(i) Then Exit Sub
                        fChange(i) = False
                    End If
                    i = i + 1
                Loop While (i <= 2)
            Else
                ' When the button is unchecked, a No answer leaves fChange set and the grids as
                ' they are.
                If MDIFEL.ToolStripButton2.Checked Then
                    i = 0
                    Do
                        If fChange(i) Then
                            Select Case i
                                Case 0
                                    ' For each changed tab, the grid is passed to
                                    ' MSHFlexGrid_Hanten with 0 and its stored row, rebuilt by its
                                    ' Set_Grid routine and handed to MCheckMove. Only after that
                                    ' is its flag cleared.
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow(0))
                                    Call Set_Grid1()
                                    Call MCheckMove(MSHFlexGrid1)
                                    fChange(0) = False
                                Case 1
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid2, 0, GridRow(1))
                                    Call Set_Grid2()
                                    Call MCheckMove(MSHFlexGrid2)
                                    fChange(1) = False
                                Case 2
                                    Call MSHFlexGrid_Hanten(MSHFlexGrid3, 0, GridRow(2))
                                    Call Set_Grid3()
                                    Call MCheckMove(MSHFlexGrid3)
                                    fChange(2) = False
                            End Select
                        End If
                        i = i + 1
                    Loop While (i <= 2)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets TopClick(0) to 1 when the press is on the header row left of the scrollbar strip, and
    ''' to 0 otherwise. It also stores the press position for MSHFlexGrid1_DblClick. MousePointx and
    ''' MousePointy are written by each of the three MouseDown handlers, so they hold the latest
    ''' press on whichever grid.
    ''' </summary>
    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent

        TopClick(0) = 0

        If MSHFlexGrid1.MouseRow = 0 And TopClick(0) <> 1 Then
            ' e.x must be above 0 and at most Width - 18. With Width 300, a press at x 290 leaves
            ' TopClick(0) at 0.
            If e.x > 0 And e.x <= MSHFlexGrid1.Width - 18 Then
                TopClick(0) = 1
            End If
        End If
        '---- MouseのX,Y位置を保存
        MousePointx = e.x
        MousePointy = e.y

    End Sub

    ''' <summary>
    ''' Same logic as the first grid, using TopClick(1).
    ''' </summary>
    Private Sub MSHFlexGrid2_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid2.MouseDownEvent

        TopClick(1) = 0

        If MSHFlexGrid2.MouseRow = 0 And TopClick(1) <> 1 Then
            If e.x > 0 And e.x <= MSHFlexGrid2.Width - 18 Then
                TopClick(1) = 1
            End If
        End If
        '---- MouseのX,Y位置を保存
        MousePointx = e.x
        MousePointy = e.y

    End Sub

    ''' <summary>
    ''' Same logic as the first grid, using TopClick(2).
    ''' </summary>
    Private Sub MSHFlexGrid3_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid3.MouseDownEvent

        TopClick(2) = 0

        If MSHFlexGrid3.MouseRow = 0 And TopClick(2) <> 1 Then
            If e.x > 0 And e.x <= MSHFlexGrid3.Width - 18 Then
                TopClick(2) = 1
            End If
        End If
        '---- MouseのX,Y位置を保存
        MousePointx = e.x
        MousePointy = e.y

    End Sub

    ''' <summary>
    ''' On a data row, calls TSMenuItemUpd_Click as if the update menu item had been chosen. On the
    ''' header row, sorts by the clicked column and alternates the value stored in GridSort(0).
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DblClick
        '---- グリッドの最上段をダブルクリックしたとき
        If MousePointx > MSHFlexGrid1.Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅
        With MSHFlexGrid1
            ' Nothing happens when the header is the current row, which is the case in an empty
            ' grid.
            If .Row = 0 Then Exit Sub
            If .MouseRow >= 1 Then           '第２行目以降
                ' Rows times 21 bounds the area that holds lines. With 4 rows the limit is 84, so
                ' a double-click at y 90 is ignored.
                If MousePointy > 21 * .Rows Then Exit Sub
                Call TSMenuItemUpd_Click(TSMenuItemUpd, e)
            Else
                .Visible = False
                .TopRow = 1                                 '表示を最上位へ
                '---- Colセット
                '<--- フレキシグリッド クリック時にソートする
                .Col = .MouseCol
                If .TopRow > 0 Then
                    ' Sorts on .Col, taken from MouseCol above, using the current GridSort(0),
                    ' then flips that value between 1 and 2. Any other stored value becomes 1 for
                    ' the next sort.
                    .Sort = GridSort(0)
                    If GridSort(0) = 1 Then
                        GridSort(0) = 2
                    Else
                        GridSort(0) = 1
                    End If
                End If
                .Visible = True
                ' State 2 makes the next MSFlexGrid1_MouseUpEvent pass the top visible row to
                ' MSHFlexGrid_Hanten instead of the clicked row.
                TopClick(0) = 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same as the first grid's double-click, with GridSort(1) and TopClick(1).
    ''' </summary>
    Private Sub MSHFlexGrid2_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid2.DblClick
        '---- グリッドの最上段をダブルクリックしたとき
        If MousePointx > MSHFlexGrid2.Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅
        With MSHFlexGrid2
            If .Row = 0 Then Exit Sub
            If .MouseRow >= 1 Then           '第２行目以降
                If MousePointy > 21 * .Rows Then Exit Sub
                Call TSMenuItemUpd_Click(TSMenuItemUpd, e)
            Else
                .Visible = False
                .TopRow = 1                                 '表示を最上位へ
                '---- Colセット
                '<--- フレキシグリッド クリック時にソートする
                .Col = .MouseCol
                If .TopRow > 0 Then
                    .Sort = GridSort(1)
                    If GridSort(1) = 1 Then
                        GridSort(1) = 2
                    Else
                        GridSort(1) = 1
                    End If
                End If
                .Visible = True
                TopClick(1) = 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same as the first grid's double-click, with GridSort(2) and TopClick(2).
    ''' </summary>
    Private Sub MSHFlexGrid3_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid3.DblClick
        '---- グリッドの最上段をダブルクリックしたとき
        If MousePointx > MSHFlexGrid3.Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅
        With MSHFlexGrid3
            If .Row = 0 Then Exit Sub
            If .MouseRow >= 1 Then           '第２行目以降
                If MousePointy > 21 * .Rows Then Exit Sub
                Call TSMenuItemUpd_Click(TSMenuItemUpd, e)
            Else
                .Visible = False
                .TopRow = 1                                 '表示を最上位へ
                '---- Colセット
                '<--- フレキシグリッド クリック時にソートする
                .Col = .MouseCol
                If .TopRow > 0 Then
                    .Sort = GridSort(2)
                    If GridSort(2) = 1 Then
                        GridSort(2) = 2
                    Else
                        GridSort(2) = 1
                    End If
                End If
                .Visible = True
                TopClick(2) = 2
            End If
        End With
    End Sub

    ''' <summary>
    ''' Branches on TopClick(0). State 0 passes the clicked data row to MSHFlexGrid_Hanten, state 2
    ''' passes TopRow, state 3 passes TopRow + 18, and state 1 only resets the state. In states 0
    ''' and 2, a right button (e.button 2) opens the grid's context menu at the pointer. In those
    ''' states MCheckBoxs(0) is also moved beside the current row and set from column 5.
    ''' </summary>
    Private Sub MSFlexGrid1_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent
        Dim sPoint As Point = New Point(0, 0)       'MSFlexGrid場所
        Dim fPoint1 As Point = New Point(0, 0)       'メニュー表示基準（ｸﾘｯｸ位置）
        Dim fPoint2 As Point = New Point(0, 0)       'メニュー表示場所（画面左上からの位置）
        '---- ポップメニュー使用（ｺﾝﾃｷｽﾄ・メニュー）
        With MSHFlexGrid1
            '---- 右列のスクロール移動か？
            If e.x > MSHFlexGrid1.Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅

            Select Case TopClick(0)         '0:通常　1:２段目クリック
                Case 0
                    sPoint = New Point(0, 0)         'メニュー表示原点0
                    With MSHFlexGrid1
                        If .Rows > 1 Then
                            ' Releases below the last line (21 per row, as in the double-click
                            ' handler) and releases on the header row are ignored.
                            If e.y > 21 * .Rows Then Exit Sub   '行外クリックなら終了2005/06/22
                            If .MouseRow = 0 Then Exit Sub   '項目逆順移動
                            Call MSHFlexGrid_Hanten(MSHFlexGrid1, .MouseRow, GridRow(0))
                            Text1.Focus()                   'フォーカス移動（上段）
                            If e.button = 2 Then                        '右ボタン?
                                '---- 絶対座標取得
                                fPoint1 = .PointToScreen(sPoint)
                                ' The menu position is the grid origin in screen coordinates plus
                                ' the pointer offset. A grid at screen (100, 200) and a release at
                                ' (30, 40) put the menu at (130, 240).
                                fPoint2.X = fPoint1.X + e.x
                                fPoint2.Y = fPoint1.Y + e.y
                                .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                            End If

                            '---- Displayの絶対座標を取得する．
                            fPoint1 = .PointToScreen(sPoint)
                            '-- グリッドの位置から描画座標を算出し，各ｺﾝﾄﾛｰﾙの位置を変更する
                            fPoint2.Y = .Bounds.Top - 10 + (19 * (.Row - .TopRow))

                            ' The checkbox Y is Bounds.Top - 10 plus 19 for each line between the
                            ' top visible row and the current row. Bounds.Top 50, Row 5 and TopRow
                            ' 2 give 50 - 10 + 57 = 97. The checkbox keeps its X.
                            MCheckBoxs(0).Location = New Point(MCheckBoxs(0).Location.X, fPoint2.Y)
                            If .get_TextMatrix(.Row, 5) = "1" Then
                                MCheckBoxs(0).Checked = True
                            Else
                                MCheckBoxs(0).Checked = False
                            End If
                            MCheckBoxs(0).Visible = True

                        End If

                    End With

                Case 2  '上段から表示させた場合
                    sPoint = New Point(0, 0)            '場所Ｘ、Ｙ
                    With MSHFlexGrid1
                        ' After a header sort, the double-click handler set TopRow to 1, so the
                        ' first visible data line is passed here.
                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, .TopRow, GridRow(0))      '上段位置に移動
                        Text1.Focus()                   'フォーカス移動（上段）

                        If e.button = 2 Then                        '右ボタン?
                            '---- 絶対座標取得
                            fPoint1 = .PointToScreen(sPoint)
                            fPoint2.X = fPoint1.X + e.x
                            fPoint2.Y = fPoint1.Y + e.y
                            .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                        End If

                        '---- Displayの絶対座標を取得する．
                        fPoint1 = .PointToScreen(sPoint)
                        '-- グリッドの位置から描画座標を算出し，各ｺﾝﾄﾛｰﾙの位置を変更する
                        fPoint2.Y = .Bounds.Top - 10 + (19 * (.Row - .TopRow))

                        MCheckBoxs(0).Location = New Point(MCheckBoxs(0).Location.X, fPoint2.Y)
                        If .get_TextMatrix(.Row, 5) = "1" Then
                            MCheckBoxs(0).Checked = True
                        Else
                            MCheckBoxs(0).Checked = False
                        End If
                        MCheckBoxs(0).Visible = True
                    End With

                Case 3                      '２度目のﾀﾞﾌﾞﾙｸﾘｯｸの場合は移動
                    With MSHFlexGrid1
                        ' Passes TopRow + 18 and returns the state to 0. Neither the menu nor the
                        ' checkbox is touched in this case.
                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, .TopRow + 18, GridRow(0))
                        Text1.Focus()       'フォーカス移動（上段）
                        TopClick(0) = 0
                    End With

                Case 1          'ヘッダーダブルクリック時
                    ' A header press without a double-click only moves focus and returns the state
                    ' to 0.
                    Text1.Focus()       'フォーカス移動（上段）
                    TopClick(0) = 0

            End Select

        End With

    End Sub

    ''' <summary>
    ''' Mirrors MSFlexGrid1_MouseUpEvent for the second grid, using TopClick(1), GridRow(1) and
    ''' MCheckBoxs(1).
    ''' </summary>
    Private Sub MSFlexGrid2_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid2.MouseUpEvent
        Dim sPoint As Point = New Point(0, 0)       'MSFlexGrid場所
        Dim fPoint1 As Point = New Point(0, 0)       'メニュー表示基準（ｸﾘｯｸ位置）
        Dim fPoint2 As Point = New Point(0, 0)       'メニュー表示場所（画面左上からの位置）
        '---- ポップメニュー使用（ｺﾝﾃｷｽﾄ・メニュー）
        With MSHFlexGrid2
            '---- 右列のスクロール移動か？
            If e.x > MSHFlexGrid2.Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅

            Select Case TopClick(1)         '0:通常　1:２段目クリック
                Case 0
                    sPoint = New Point(0, 0)         'メニュー表示原点0
                    With MSHFlexGrid2
                        If .Rows > 1 Then
                            ' Lines are bounded at 21 per row here too, and header releases end
                            ' the handler.
                            If e.y > 21 * .Rows Then Exit Sub   '行外クリックなら終了2005/06/22
                            If .MouseRow = 0 Then Exit Sub   '項目逆順移動
                            Call MSHFlexGrid_Hanten(MSHFlexGrid2, .MouseRow, GridRow(1))
                            Text1.Focus()                   'フォーカス移動（上段）
                            If e.button = 2 Then                        '右ボタン?
                                '---- 絶対座標取得
                                fPoint1 = .PointToScreen(sPoint)
                                fPoint2.X = fPoint1.X + e.x
                                fPoint2.Y = fPoint1.Y + e.y
                                .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                            End If

                            '---- Displayの絶対座標を取得する．
                            fPoint1 = .PointToScreen(sPoint)
                            '-- グリッドの位置から描画座標を算出し，各ｺﾝﾄﾛｰﾙの位置を変更する
                            fPoint2.Y = .Bounds.Top - 10 + (19 * (.Row - .TopRow))

                            ' The checkbox moves to Bounds.Top - 10 + 19 × (Row - TopRow) and
                            ' takes its state from column 5.
                            MCheckBoxs(1).Location = New Point(MCheckBoxs(1).Location.X, fPoint2.Y)
                            If .get_TextMatrix(.Row, 5) = "1" Then
                                MCheckBoxs(1).Checked = True
                            Else
                                MCheckBoxs(1).Checked = False
                            End If
                            MCheckBoxs(1).Visible = True

                        End If

                    End With

                Case 2                      '// 上段から表示させた場合
                    sPoint = New Point(0, 0)        '場所Ｘ、Ｙ
                    With MSHFlexGrid2
                        Call MSHFlexGrid_Hanten(MSHFlexGrid2, .TopRow, GridRow(1))      '上段位置に移動
                        Text1.Focus()               'フォーカス移動（上段）

                        If e.button = 2 Then        '右ボタン?
                            '---- 絶対座標取得
                            fPoint1 = .PointToScreen(sPoint)
                            fPoint2.X = fPoint1.X + e.x
                            fPoint2.Y = fPoint1.Y + e.y
                            .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                        End If

                        '---- Displayの絶対座標を取得する．
                        fPoint1 = .PointToScreen(sPoint)
                        '-- グリッドの位置から描画座標を算出し，各ｺﾝﾄﾛｰﾙの位置を変更する
                        fPoint2.Y = .Bounds.Top - 10 + (19 * (.Row - .TopRow))

                        MCheckBoxs(1).Location = New Point(MCheckBoxs(1).Location.X, fPoint2.Y)
                        If .get_TextMatrix(.Row, 5) = "1" Then
                            MCheckBoxs(1).Checked = True
                        Else
                            MCheckBoxs(1).Checked = False
                        End If
                        MCheckBoxs(1).Visible = True
                    End With

                Case 3          '２度目のﾀﾞﾌﾞﾙｸﾘｯｸの場合は移動
                    With MSHFlexGrid2
                        ' The state returns to 0 without updating the menu or the checkbox.
                        Call MSHFlexGrid_Hanten(MSHFlexGrid2, .TopRow + 18, GridRow(1))
                        Text1.Focus()           'フォーカス移動（上段）
                        TopClick(1) = 0
                    End With

                Case 1              '// ヘッダーダブルクリック時
                    Text1.Focus()   'フォーカス移動（上段）
                    TopClick(1) = 0

            End Select

        End With

    End Sub

    ''' <summary>
    ''' Mirrors MSFlexGrid1_MouseUpEvent for the third grid, using TopClick(2), GridRow(2) and
    ''' MCheckBoxs(2).
    ''' </summary>
    Private Sub MSFlexGrid3_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid3.MouseUpEvent
        Dim sPoint As Point = New Point(0, 0)       'MSFlexGrid場所
        Dim fPoint1 As Point = New Point(0, 0)       'メニュー表示基準（ｸﾘｯｸ位置）
        Dim fPoint2 As Point = New Point(0, 0)       'メニュー表示場所（画面左上からの位置）
        '---- ポップメニュー使用（ｺﾝﾃｷｽﾄ・メニュー）
        With MSHFlexGrid3
            '---- 右列のスクロール移動か？
            If e.x > MSHFlexGrid3.Width - 18 Then Exit Sub      'ｽｸﾛｰﾙﾊﾞｰ幅

            Select Case TopClick(2)         '0:通常　1:２段目クリック
                Case 0
                    sPoint = New Point(0, 0)         'メニュー表示原点0
                    With MSHFlexGrid3
                        If .Rows > 1 Then
                            ' Releases past 21 × Rows or on the header row end the handler.
                            If e.y > 21 * .Rows Then Exit Sub   '行外クリックなら終了2005/06/22
                            If .MouseRow = 0 Then Exit Sub   '項目逆順移動
                            Call MSHFlexGrid_Hanten(MSHFlexGrid3, .MouseRow, GridRow(2))
                            Text1.Focus()                   'フォーカス移動（上段）
                            If e.button = 2 Then                        '右ボタン?
                                '---- 絶対座標取得
                                fPoint1 = .PointToScreen(sPoint)
                                fPoint2.X = fPoint1.X + e.x
                                fPoint2.Y = fPoint1.Y + e.y
                                .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                            End If

                            '---- Displayの絶対座標を取得する．
                            fPoint1 = .PointToScreen(sPoint)
                            '-- グリッドの位置から描画座標を算出し，各ｺﾝﾄﾛｰﾙの位置を変更する
                            fPoint2.Y = .Bounds.Top - 10 + (19 * (.Row - .TopRow))

                            ' The checkbox moves to Bounds.Top - 10 + 19 × (Row - TopRow) and
                            ' takes its state from column 5.
                            MCheckBoxs(2).Location = New Point(MCheckBoxs(2).Location.X, fPoint2.Y)
                            If .get_TextMatrix(.Row, 5) = "1" Then
                                MCheckBoxs(2).Checked = True
                            Else
                                MCheckBoxs(2).Checked = False
                            End If
                            MCheckBoxs(2).Visible = True

                        End If

                    End With

                Case 2                      '上段から表示させた場合
                    sPoint = New Point(0, 0)         '場所Ｘ、Ｙ
                    With MSHFlexGrid3
                        ' After a header sort, the TopRow set by the double-click handler is
                        ' passed here.
                        Call MSHFlexGrid_Hanten(MSHFlexGrid3, .TopRow, GridRow(2))      '上段位置に移動
                        Text1.Focus()                   'フォーカス移動（上段）

                        If e.button = 2 Then                        '右ボタン?
                            '---- 絶対座標取得
                            fPoint1 = .PointToScreen(sPoint)
                            fPoint2.X = fPoint1.X + e.x
                            fPoint2.Y = fPoint1.Y + e.y
                            .ContextMenuStrip.Show(fPoint2.X, fPoint2.Y)
                        End If

                        '---- Displayの絶対座標を取得する．
                        fPoint1 = .PointToScreen(sPoint)
                        '-- グリッドの位置から描画座標を算出し，各ｺﾝﾄﾛｰﾙの位置を変更する
                        fPoint2.Y = .Bounds.Top - 10 + (19 * (.Row - .TopRow))

                        MCheckBoxs(2).Location = New Point(MCheckBoxs(2).Location.X, fPoint2.Y)
                        If .get_TextMatrix(.Row, 5) = "1" Then
                            MCheckBoxs(2).Checked = True
                        Else
                            MCheckBoxs(2).Checked = False
                        End If
                        MCheckBoxs(2).Visible = True
                    End With

                Case 3                      '２度目のﾀﾞﾌﾞﾙｸﾘｯｸの場合は移動
                    With MSHFlexGrid3
                        ' Passes TopRow + 18 and resets the state, with no menu or checkbox
                        ' update.
                        Call MSHFlexGrid_Hanten(MSHFlexGrid3, .TopRow + 18, GridRow(2))
                        Text1.Focus()                   'フォーカス移動（上段）
                        TopClick(2) = 0
                    End With
                Case 1                      '---- ヘッダーダブルクリック時
                    Text1.Focus()       'フォーカス移動（上段）
                    TopClick(2) = 0
            End Select

        End With

    End Sub

    ''' <summary>
    ''' Switching away from the current tab is cancelled while UpdFrame is visible.
    ''' </summary>
    Private Sub SSTab1_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles SSTab1.Deselecting
        If UpdFrame.Visible Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Key presses with Ctrl held on the tab control are forwarded to CtrlButton_Down with the full
    ''' key event.
    ''' </summary>
    Private Sub SSTab1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SSTab1.KeyDown
        If e.Control Then CtrlButton_Down(e)
    End Sub

End Class
