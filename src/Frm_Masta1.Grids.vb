' Code-behind for a master-data form with two tabs, each holding an MSHFlexGrid of sub-category
' records from 設備小分類 or 機器小分類. The Load handler lays out the form and both grids, fills the grids
' and combo boxes, and sets up printing and owner-drawn tabs. Every grid keeps a hidden column 7
' holding "1" or "0"; the picture in column 6 and a floating checkbox reflect it. The shared
' FlxSet flag is True while grids are being filled, so checkbox clicks in that window do nothing.
' Per-grid state lives in arrays indexed 0 and 1 (GridRow, GridSort, fChange, MCheckBoxs).
Option Strict Off
Option Explicit On
Partial Friend Class Frm_Masta1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: the grids are shaped before Set_Grid fills them, and Set_Grid creates
    ''' MCheckBoxs before Set_Grid1 and Set_Grid2 use them.
    ''' </summary>
    Private Sub Frm_Masta1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both grids share one context menu.
        MSHFlexGrid1.ContextMenuStrip = ContextMenuStrip1
        MSHFlexGrid2.ContextMenuStrip = ContextMenuStrip1

        '　再描画の最適化
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        ' Double buffering with all painting in WM_PAINT reduces flicker when grids redraw.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' The Furigana helper is bound to Txt_name; no other use is visible here.
        clsTxt_nameFuri = New IMEComp.Furigana(Txt_name)

        ' The form size is fixed here, and the centering below depends on it.
        Me.Size = New Size(860, 640)

        ' Horizontally centered, but the top is half the form height minus the full frame height,
        ' so the frame sits above center; with a 640 form and a 200 frame the top is 320 - 200 =
        ' 120.
        UpdFrame.Left = (Me.Width / 2) - (UpdFrame.Width / 2)
        UpdFrame.Top = (Me.Height / 2) - (UpdFrame.Height)

        ' Grid 2 takes grid 1's position, so the two grids overlap, one per tab page.
        MSHFlexGrid2.Location = MSHFlexGrid1.Location

        ' Both flags start at 0; they are not read anywhere in this code.
        mst1_flg1 = 0
        mst1_flg2 = 0

        ' Combo20 takes Combo10's position and starts hidden, so at first only Combo10 shows.
        Combo20.Left = Combo10.Left
        Combo20.Top = Combo10.Top
        Combo20.Visible = False

        ' Slot 0 is the first grid and slot 1 the second. GridRow 0 means no remembered row, and
        ' Set_Grid1/Set_Grid2 turn it into 1.
        Dim i As Short
        For i = 0 To 1
            GridRow(i) = 0
            GridSort(i) = 2
        Next i

        '　(S)SHIYOSOUGU , (K)KIKI
        Label0.Text = myStep2 & "･" & myStep3 & " 小分類登録"
        ' The tab captions and labels are built from myStep2 and myStep3. The (S) and (K) suffixes
        ' mark the first and second grid.
        SSTab1_TabPage0.Text = myStep2 & "小分類(S）"
        SSTab1_TabPage1.Text = myStep3 & "小分類(K）"
        Label10.Text = myStep2 & "小分類名称"
        ' Width is 20 px per character. If myStep2 has 2 characters, the text is 7 characters long
        ' and the label 140 px wide. Label20 then starts 10 px past its right edge.
        Label10.Width = Len(Label10.Text) * 20
        Label11.Text = myStep3 & "小分類名称"
        Label11.Width = Len(Label11.Text) * 20
        Label20.Left = Label10.Left + Label10.Width + 10
        Label21.Left = Label11.Left + Label11.Width + 10

        ' FlxSet is True while the grids are being built, so MCheckBoxs_Click ignores any events
        ' raised meanwhile.
        FlxSet = True

        '　初期設定（施用用具）
        With MSHFlexGrid1
            ' The grid stays hidden while its header is built and is shown again at the end of the
            ' block.
            .Visible = False
            .FixedRows = 1
            .Cols = 8
            .Rows = 1
            .Row = 0
            ' The fixed header row uses 11 pt and the data cells 10 pt.
            .FontFixed = New System.Drawing.Font("ＭＳ Ｐゴシック", 11)
            .Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = System.Drawing.Color.Black
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
            ' Each .Col assignment below moves the current cell along header row 0. The .Text and
            ' Cell* properties that follow apply only to that header cell, while ColAlignment sets
            ' the whole column.
            .FixedAlignment(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .RowHeight(0) = 400
            ' Widths are in the grid's twips. Column 0 is a 20-twip stub, and the hidden column 7
            ' (width 0) holds the select flag that the checkbox writes and column 6 shows as a
            ' picture.
            .ColWidth(0) = 20
            .ColWidth(1) = 900
            .ColWidth(2) = 3800
            .ColWidth(3) = 2800
            .ColWidth(4) = 1100
            .ColWidth(5) = 2000
            .ColWidth(6) = 600
            .ColWidth(7) = 0                                        'ｿｰﾄ用
            .RowHeightMin = 290
            .Col = 1
            .Text = "小分類"
            .ColAlignment(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            ' The header cell is bold only when MajoVer equals 5.
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 2
            .Text = "　小 分 類 名 称"
            .ColAlignment(2) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 3
            .Text = "　フ　リ　ガ　ナ"
            .ColAlignment(3) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 4
            .Text = "  大分類"
            .ColAlignment(4) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 5
            .Text = "   大 分 類 名 称"
            .ColAlignment(5) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 6
            .Text = "選択"
            .ColAlignment(6) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 7
            .Text = ""
            .ColAlignment(7) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            .Visible = True
        End With

        ' Nothing has been edited yet, so Save and Cancel start disabled and the change flag for
        ' grid 0 is cleared.
        SaveButton0.Enabled = False
        CancellButton0.Enabled = False
        fChange(0) = False

        '　初期設定（機器）
        With MSHFlexGrid2
            ' The second grid gets the same layout and header as the first.
            .Visible = False
            .FixedRows = 1
            .Cols = 8
            .Rows = 1
            .Row = 0
            .FontFixed = New System.Drawing.Font("ＭＳ Ｐゴシック", 11)
            .Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = System.Drawing.Color.Black
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
            .FixedAlignment(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .RowHeight(0) = 400
            .ColWidth(0) = 20
            .ColWidth(1) = 900
            .ColWidth(2) = 3800
            .ColWidth(3) = 2800
            .ColWidth(4) = 1100
            .ColWidth(5) = 2000
            .ColWidth(6) = 600
            .ColWidth(7) = 0                                        'ｿｰﾄ用
            .RowHeightMin = 290
            .Col = 1
            .Text = "小分類"
            .ColAlignment(1) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 2
            .Text = "　小 分 類 名 称"
            .ColAlignment(2) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 3
            .Text = "　フ　リ　ガ　ナ"
            .ColAlignment(3) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 4
            .Text = "  大分類"
            .ColAlignment(4) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 5
            .Text = "   大 分 類 名 称"
            .ColAlignment(5) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 6
            .Text = "選択"
            .ColAlignmentFixed(6) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 7
            .Text = ""
            .ColAlignment(7) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            .Visible = True
        End With

        ' The second grid starts with no pending change, matching fChange(1) and its buttons.
        SaveButton1.Enabled = False
        CancellButton1.Enabled = False
        fChange(1) = False

        ' Resumes layout without forcing an immediate layout pass.
        Me.ResumeLayout(False)

        ' Cleared before Set_Grid, which sets and clears it again around each fill.
        FlxSet = False

        ' Fills both grids from the database.
        Set_Grid()

        ' Fills both combo boxes after the grids.
        Combo10_Set()
        Combo20_Set()

        'ページ設定
        Dim mPrinterMargin As Integer

        ' PageSettings margins are in hundredths of an inch, so 55 is 0.55 in on each side.
        mPrinterMargin = 55

        ' The document is set to portrait first, and DefaultLandscape below captures that False
        ' value before the switch to landscape.
        PrintDocument1.DefaultPageSettings.Landscape = False

        PrintDocument1.DefaultPageSettings.Margins.Left = mPrinterMargin
        PrintDocument1.DefaultPageSettings.Margins.Right = mPrinterMargin
        PrintDocument1.DefaultPageSettings.Margins.Top = mPrinterMargin
        PrintDocument1.DefaultPageSettings.Margins.Bottom = mPrinterMargin

        ' H28/10/19 DefaultLandscape追加
        DefaultLandscape = PrintDocument1.DefaultPageSettings.Landscape
        ' From here printing is landscape. The PriMarg fields are derived after this switch.
        PrintDocument1.DefaultPageSettings.Landscape = True
        PriMarg.Landscape = True
        ' Multiplying hundredths of an inch by 0.254 gives millimetres; a 55 margin becomes 13.97
        ' mm.
        PriMarg.HardX = PrintDocument1.DefaultPageSettings.HardMarginX * 0.254!
        PriMarg.HardY = PrintDocument1.DefaultPageSettings.HardMarginY * 0.254!
        PriMarg.Left = PrintDocument1.DefaultPageSettings.Margins.Left * 0.254!
        PriMarg.Top = PrintDocument1.DefaultPageSettings.Margins.Top * 0.254!
        PriMarg.Bottom = PrintDocument1.DefaultPageSettings.Margins.Bottom * 0.254!
        PriMarg.Right = PrintDocument1.DefaultPageSettings.Margins.Right * 0.254!
        PriMarg.PaperHeight = PrintDocument1.DefaultPageSettings.PaperSize.Height * 0.254!
        PriMarg.PaperWidth = PrintDocument1.DefaultPageSettings.PaperSize.Width * 0.254!

        ' Owner-draw mode makes the tab headers paint through TabControl1_DrawItem, which is
        ' hooked up just below.
        SSTab1.DrawMode = TabDrawMode.OwnerDrawFixed

        ' イベントハンドラの追加
        AddHandler Me.SSTab1.DrawItem, AddressOf TabControl1_DrawItem

        ' When 1, the next DrawItem for tab index 1 positions TabBack once.
        backset = 1

    End Sub

    ''' <summary>
    ''' Fills Combo10 with the 名称 column of 設備マスタ in コード order. Only names are added, so an item's
    ''' position is its only link to its code.
    ''' </summary>
    Private Sub Combo10_Set()

        Dim dt As New DataTable
        Dim da As New OleDb.OleDbDataAdapter

        ' The command is created from the shared oConn; this method does not open or close the
        ' connection.
        Dim cm2 As OleDb.OleDbCommand = oConn.CreateCommand

        Dim sSQL As String
        Dim i As Integer

        Try
            ' The SQL is a fixed string with no parameters.
            cm2.CommandText = "SELECT 設備マスタ.コード, 設備マスタ.名称 " & _
                        "FROM " & _
                        "設備マスタ " & _
                    "ORDER BY 設備マスタ.コード"

            da.SelectCommand = cm2

            da.Fill(dt)

            ' An empty result adds no items, and the selection step below is then skipped.
            If dt.Rows.Count > 0 Then
                For i = 0 To dt.Rows.Count - 1
                    Combo10.Items.Add(dt.Rows(i).Item(1))
                Next
            End If

        Catch ex As Exception
            ' Any query or fill failure is reported with code E301 and not rethrown, so loading
            ' continues with whatever items were added.
            sSQL = "内部処理ｴﾗｰが発生しました。(E301)" & vbNewLine & ex.Message
            MessageBox.Show(sSQL, _
                            "読込みｴﾗｰ", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try

        ' Disposal sits after the Try, so it runs on success and after a caught error.
        dt.Dispose()
        da.Dispose()
        cm2.Dispose()

        ' The dropdown shows at most 10 items; 4 items gives a height of 4 and 25 items gives 10.
        ' The first item is selected whenever the list is not empty.
        If Combo10.Items.Count > 0 Then
            If Combo10.Items.Count > 10 Then
                Combo10.MaxDropDownItems = 10
            Else
                Combo10.MaxDropDownItems = Combo10.Items.Count
            End If
            Combo10.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' Same pattern as Combo10_Set, but for 機器マスタ into Combo20, with error code E302.
    ''' </summary>
    Private Sub Combo20_Set()

        Dim dt As New DataTable
        Dim da As New OleDb.OleDbDataAdapter

        Dim cm2 As OleDb.OleDbCommand = oConn.CreateCommand

        Dim sSQL As String
        Dim i As Integer

        Try
            ' Names are listed in ascending コード order.
            cm2.CommandText = "SELECT 機器マスタ.コード, 機器マスタ.名称 " & _
                        "FROM " & _
                        "機器マスタ " & _
                    "ORDER BY 機器マスタ.コード"

            da.SelectCommand = cm2

            da.Fill(dt)

            If dt.Rows.Count > 0 Then
                For i = 0 To dt.Rows.Count - 1
                    Combo20.Items.Add(dt.Rows(i).Item(1))
                Next
            End If

        Catch ex As Exception
            sSQL = "内部処理ｴﾗｰが発生しました。(E302)" & vbNewLine & ex.Message
            MessageBox.Show(sSQL, _
                            "読込みｴﾗｰ", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try

        dt.Dispose()
        da.Dispose()
        cm2.Dispose()

        ' Same cap of 10 dropdown items and the same default selection of the first item.
        If Combo20.Items.Count > 0 Then
            If Combo20.Items.Count > 10 Then
                Combo20.MaxDropDownItems = 10
            Else
                Combo20.MaxDropDownItems = Combo20.Items.Count
            End If
            Combo20.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Paints each tab header. The selected tab gets black text on light gray and the others gray
    ''' text on white, centered both ways.
    ''' </summary>
    Private Sub TabControl1_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Dim tc As TabControl = CType(sender, TabControl)
        Dim tp As TabPage = tc.TabPages(e.Index)
        Dim text As String = tp.Text
        Dim txt_frc, txt_bc As Brush
        ' 選択中のタブページのヘッダーを描画する場合の色を指定します。
        If (e.State = DrawItemState.Selected) Then
            ' The check uses equality, so a state carrying other flags besides Selected draws as
            ' unselected.
            txt_frc = Brushes.Black
            txt_bc = Brushes.LightGray
        Else
            ' 選択していないタブページのヘッダーを描画する場合の色を指定します。
            txt_frc = Brushes.Gray
            txt_bc = Brushes.White
        End If

        ' The StringFormat centers the title horizontally and vertically inside the tab bounds.
        Dim sf As StringFormat = New StringFormat()
        ' タブページのタイトルを中央、中央で描画するフォーマットを作成します。
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        '　SSTAB1と重複してる塊を消す。
        If backset = 1 Then
            ' Runs only once, on the first paint of tab index 1, because backset is cleared right
            ' after.
            If e.Index = 1 Then
                ' TabBack starts 4 px past the right edge of the second tab header and covers the
                ' rest of the strip. If that edge is at 200 and SSTab1 is 800 wide, its width is
                ' 600.
                TabBack.Left = SSTab1.Left + e.Bounds.Right + 4
                TabBack.Width = SSTab1.Width - e.Bounds.Right
                backset = 0
            End If
        End If

        '　初期の背景線の塗潰消し
        ' 選択されているタブの背景を LightGray に、選択されていないタブの背景を白で塗りつぶします。
        e.Graphics.FillRectangle(txt_bc, e.Bounds)
        ' e.Bounds はタブの位置、大きさを表す Rectangle を返し、
        'タブの背景の上にタイトルを描画するための RectangleF オブジェクトを作成します。
        Dim r As RectangleF = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        ' The background is filled before the text is drawn, which covers the default header
        ' painting.
        e.Graphics.DrawString(text, e.Font, txt_frc, r, sf)

    End Sub

    ''' <summary>
    ''' The checkboxes must exist before either grid fill, because both fills set their Checked and
    ''' Visible state.
    ''' </summary>
    Private Sub Set_Grid()
        '　ボックスはこのオブジェクトを利用する。
        Meke_CheckBoxs()
        Set_Grid1()
        Set_Grid2()
    End Sub

    ''' <summary>
    ''' Creates one 14x14 checkbox per grid and adds it to that grid's controls, so it moves with
    ''' the grid.
    ''' </summary>
    Private Sub Meke_CheckBoxs()

        MCheckBoxs(0) = New CheckBox
        MCheckBoxs(1) = New CheckBox

        Dim mLoc As Point
        ' Both boxes get the same position, computed from grid 1's width and top, since grid 2
        ' sits at the same location.
        mLoc.X = MSHFlexGrid1.Width - 46
        mLoc.Y = MSHFlexGrid1.Bounds.Top - 10

        ' The same size applies to both boxes.
        MCheckBoxs(0).Size = New Size(14, 14)
        MCheckBoxs(0).Location = New Point(mLoc.X, mLoc.Y)
        MCheckBoxs(1).Size = New Size(14, 14)
        MCheckBoxs(1).Location = New Point(mLoc.X, mLoc.Y)

        ' Both boxes share one handler, which picks the grid from the selected tab rather than
        ' from the sender.
        AddHandler MCheckBoxs(0).Click, AddressOf MCheckBoxs_Click
        AddHandler MCheckBoxs(1).Click, AddressOf MCheckBoxs_Click

        ' Each box becomes a child of its own grid.
        MSHFlexGrid1.Controls.Add(MCheckBoxs(0))
        MSHFlexGrid2.Controls.Add(MCheckBoxs(1))

        ' The boxes stay hidden until a fill finds at least one data row.
        MCheckBoxs(0).Visible = False
        MCheckBoxs(1).Visible = False

    End Sub

    ''' <summary>
    ''' Rebuilds grid 1 from 設備小分類: one row per distinct コード, then a sort, then the highlighted row
    ''' and checkbox restored, then the count label updated.
    ''' </summary>
    Private Sub Set_Grid1()

        ' Holds the previous row's code. Since the query orders by コード, consecutive rows with the
        ' same code collapse into the first one.
        Dim strOLD As String = Nothing
        Dim i As Short
        Dim k As Short

        Dim dt As New DataTable
        Dim da As New OleDb.OleDbDataAdapter

        Dim cm2 As OleDb.OleDbCommand = oConn.CreateCommand

        Dim tmpstr1 As String
        Dim tmpstr2 As String

        Dim sSQL As String

        Try
            ' Columns are read by position: 0 code, 1 name, 2 furigana, 3 major-category code, 4
            ' select flag.
            cm2.CommandText = "SELECT * FROM 設備小分類 ORDER BY 設備小分類.コード"

            da.SelectCommand = cm2

            da.Fill(dt)

            ' Cuts the grid back to its header row before refilling, so a re-fill does not append.
            MSHFlexGrid1.Rows = 1
            ' Raised here and cleared after the Try, so the checkbox handler ignores events during
            ' the fill.
            FlxSet = True

            If dt.Rows.Count > 0 Then

                With MSHFlexGrid1

                    .Visible = False

                    For i = 0 To dt.Rows.Count - 1

                        ' A row whose code equals the previous one is skipped.
                        If strOLD <> CStr(dt.Rows(i).Item(0)) Then

                            ' Updated only when a new grid row is added.
                            strOLD = dt.Rows(i).Item(0)

                            ' Each new record becomes the last row, and the following .Col/.Text
                            ' pairs write its cells.
                            .Rows += 1
                            .Row = .Rows - 1
                            .Col = 1
                            .Text = dt.Rows(i).Item(0)  '小分類
                            .Col = 2
                            .Text = dt.Rows(i).Item(1)  '名称
                            .Col = 3
                            .Text = dt.Rows(i).Item(2)  'フリガナ
                            .Col = 4
                            ' The major-category code is kept for the name lookup below.
                            tmpstr1 = dt.Rows(i).Item(3)
                            .Text = tmpstr1             '大分類コード
                            .Col = 5
                            k = 0
                            ' Lookup table selector 0 is used for this grid, while Set_Grid2
                            ' passes 1.
                            tmpstr2 = MstName_Kensaku(k, tmpstr1)
                            ' If the lookup returns Nothing, the grid is cut back to the header
                            ' and filling stops, so the grid shows no data rows and the label
                            ' below reports 0.
                            If tmpstr2 = Nothing Then
                                .Rows = 1
                                .Row = 0
                                Exit For
                            Else
                                .Text = tmpstr2
                            End If

                            ' Column 6 shows the flag as an image; CellPictureAlignment 4 is the
                            ' center-center setting.
                            .Col = 6
                            .ColAlignment(6) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                            .CellPictureAlignment = 4
                            ' Only the text "1" gets Picture1; any other value gets Picture2.
                            If CStr(dt.Rows(i).Item(4)) = "1" Then
                                .CellPicture = Picture1.Image
                            Else
                                .CellPicture = Picture2.Image
                            End If
                            ' The raw flag is copied into hidden column 7, which the checkbox and
                            ' the save state read.
                            .Col = 7
                            .Text = dt.Rows(i).Item(4)

                        End If

                    Next i

                    ' Sort runs only when rows follow the header. With .Col at 1, sort setting 1
                    ' orders the data rows ascending by code.
                    .FixedRows = 1
                    .Col = 1
                    ' TopRow moves to 1 only if a data row is current.
                    If .Row > 0 Then
                        .TopRow = 1
                    End If
                    ' Sorting is skipped when no data rows exist.
                    If .TopRow > 0 Then .Sort = 1

                    .Visible = True

                End With

            End If

        Catch ex As Exception
            sSQL = "内部処理ｴﾗｰが発生しました。(E303)" & vbNewLine & ex.Message
            MessageBox.Show(sSQL, _
                            "終了ｴﾗｰ", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try

        dt.Dispose()
        da.Dispose()
        cm2.Dispose()

        ' Cleared after disposal, whether or not the fill raised an error.
        FlxSet = False


        With MSHFlexGrid1
            If .Rows > 1 Then

                ' A remembered row of 0 becomes 1, the first data row.
                If GridRow(0) = 0 Then GridRow(0) = 1

                .SuspendLayout()

                ' MSHFlexGrid_Hanten receives the remembered row; the checkbox state below is read
                ' from the grid's current .Row after that call.
                Call MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow(0), 0)

                ' The checkbox mirrors the hidden flag of the current row.
                If MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 7) = "1" Then
                    MCheckBoxs(0).Checked = True
                Else
                    MCheckBoxs(0).Checked = False
                End If
                MCheckBoxs(0).Visible = True

                ' The Rows count includes the header, so 19 data rows or fewer (Rows below 20)
                ' show no scrollbar.
                If .Rows < 20 Then
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                Else
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                End If

                .ResumeLayout(False)

            End If
            ' Rows minus the header is the record count. After an empty result or a failed lookup
            ' this reads 0.
            lblGrid1.Text = "( " & .Rows - 1 & " 件 )"
        End With


    End Sub

    ''' <summary>
    ''' Same as Set_Grid1 but for 機器小分類, lookup selector 1, checkbox 1, and error code E304.
    ''' </summary>
    Private Sub Set_Grid2()

        ' Deduplicates consecutive equal コード values, as in Set_Grid1.
        Dim strOLD As String = Nothing
        Dim i As Short
        Dim k As Short

        Dim dt As New DataTable
        Dim da As New OleDb.OleDbDataAdapter

        Dim cm2 As OleDb.OleDbCommand = oConn.CreateCommand

        Dim tmpstr1 As String
        Dim tmpstr2 As String

        Dim sSQL As String

        Try
            cm2.CommandText = "SELECT * FROM 機器小分類 ORDER BY 機器小分類.コード"

            da.SelectCommand = cm2

            da.Fill(dt)

            ' Starts again from the header row only.
            MSHFlexGrid2.Rows = 1
            FlxSet = True

            If dt.Rows.Count > 0 Then

                With MSHFlexGrid2
                    .Rows = 1
                    .Visible = False

                    For i = 0 To dt.Rows.Count - 1

                        ' Rows with the same code as the previous row are skipped.
                        If strOLD <> CStr(dt.Rows(i).Item(0)) Then

                            strOLD = dt.Rows(i).Item(0)

                            .Rows += 1
                            .Row = .Rows - 1
                            .Col = 1
                            .Text = dt.Rows(i).Item(0)  '小分類
                            .Col = 2
                            .Text = dt.Rows(i).Item(1)  '名称
                            .Col = 3
                            .Text = dt.Rows(i).Item(2)  'フリガナ
                            .Col = 4
                            tmpstr1 = dt.Rows(i).Item(3)
                            .Text = tmpstr1        '大分類コード
                            .Col = 5
                            ' Selector 1 picks the lookup for this grid's major categories.
                            k = 1
                            tmpstr2 = MstName_Kensaku(k, tmpstr1)
                            ' A Nothing result leaves only the header and stops the loop.
                            If tmpstr2 = Nothing Then
                                .Rows = 1
                                .Row = 0
                                Exit For
                            Else
                                .Text = tmpstr2
                            End If

                            .Col = 6
                            .ColAlignment(6) = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                            .CellPictureAlignment = 4
                            If CStr(dt.Rows(i).Item(4)) = "1" Then
                                .CellPicture = Picture1.Image
                            Else
                                .CellPicture = Picture2.Image
                            End If
                            .Col = 7
                            .Text = dt.Rows(i).Item(4)

                        End If

                    Next i

                    ' Here FixedRows and TopRow are set only when a data row is current, and then
                    ' sort setting 1 orders by column 1.
                    .Col = 1
                    If .Row > 0 Then
                        .FixedRows = 1
                        .TopRow = 1
                    End If
                    ' Sorting needs TopRow above 0.
                    If .TopRow > 0 Then .Sort = 1

                    .Visible = True

                End With

            End If

        Catch ex As Exception
            sSQL = "内部処理ｴﾗｰが発生しました。(E304)" & vbNewLine & ex.Message
            MessageBox.Show(sSQL, _
                            "終了ｴﾗｰ", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try

        dt.Dispose()
        da.Dispose()
        cm2.Dispose()

        ' Re-enables checkbox handling after the fill.
        FlxSet = False


        With MSHFlexGrid2
            If .Rows > 1 Then

                ' Row 1 is the default when no row is remembered.
                If GridRow(1) = 0 Then GridRow(1) = 1

                .SuspendLayout()

                Call MSHFlexGrid_Hanten(MSHFlexGrid2, GridRow(1), 0)

                ' The checkbox follows column 7 of the current row.
                If MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 7) = "1" Then
                    MCheckBoxs(1).Checked = True
                Else
                    MCheckBoxs(1).Checked = False
                End If
                MCheckBoxs(1).Visible = True

                ' Below 20 rows, including the header, the grid shows no scrollbar.
                If .Rows < 20 Then
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                Else
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                End If

                .ResumeLayout(False)

            End If
            ' Shows the data-row count without the header.
            lblGrid2.Text = "( " & .Rows - 1 & " 件 )"
        End With


    End Sub


    ''' <summary>
    ''' Shared click handler for both checkboxes. It writes the new state into the current row of
    ''' the grid on the selected tab and marks that tab as changed.
    ''' </summary>
    Private Sub MCheckBoxs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Ignored while a grid is being filled.
        If FlxSet = True Then Exit Sub

        ' Tab 0 maps to grid 1 and checkbox 0, and any other tab to grid 2 and checkbox 1.
        If SSTab1.SelectedIndex = 0 Then
            ' Column 6 must be current so that CellPicture changes the picture cell of the current
            ' row.
            MSHFlexGrid1.Col = 6
            If MCheckBoxs(0).Checked Then
                MSHFlexGrid1.CellPicture = Picture1.Image
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 7) = "1"
            Else
                MSHFlexGrid1.CellPicture = Picture2.Image
                MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 7) = "0"
            End If
            ' Marks grid 0 as edited and enables its Save and Cancel buttons.
            fChange(0) = True
            SaveButton0.Enabled = True
            CancellButton0.Enabled = True
        Else
            ' The same steps are applied to the second grid.
            MSHFlexGrid2.Col = 6
            If MCheckBoxs(1).Checked Then
                MSHFlexGrid2.CellPicture = Picture1.Image
                MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 7) = "1"
            Else
                MSHFlexGrid2.CellPicture = Picture2.Image
                MSHFlexGrid2.TextMatrix(MSHFlexGrid2.Row, 7) = "0"
            End If
            fChange(1) = True
            SaveButton1.Enabled = True
            CancellButton1.Enabled = True
        End If

        ' Focus moves to Text1 after the click.
        Text1.Focus()

    End Sub

    ''' <summary>
    ''' When the form loses activation, Frm_DataChanged runs only if MDIFEL.ToolStripButton3 is
    ''' checked.
    ''' </summary>
    Private Sub Frm_Masta1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

        If MDIFEL.ToolStripButton3.Checked = True Then
            Call Frm_DataChanged()
        End If

    End Sub


End Class
