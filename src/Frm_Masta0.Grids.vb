' Implements the load-time setup and data filling for a form with three tabbed flex grids that
' share one layout. Frm_Masta0_Load first builds the captions and header rows and resets the
' per-grid state arrays. It then calls Set_Grid, which creates one hidden checkbox per grid before
' the fill routines run, because those routines set and show the boxes. Set_Grid1 and Set_Grid2
' each read one master table over SetubiModule.oConn and copy one row per distinct code into their
' grid. They raise FlxSet for the duration of the fill, restore the saved selection from GridRow
' and sync the checkbox from the hidden column 5. The load handler also sets up print margins and
' owner-drawn tabs, positioning TabBack once on the first draw of the third tab.
Imports System.Data.OleDb

Partial Friend Class Frm_Masta0
    Inherits System.Windows.Forms.Form

    Public WithEvents TabBack As System.Windows.Forms.Label

    'FLEXグリッドに表示するためのソート設定：1=ｺｰﾄﾞ,2=名称
    'FLEXグリッド選択行を保存：
    'フレックス表示処理用

    'V4.1.5(2009/01/17)↓
    ' 印刷用のチェックボックスを作る：
    ' 帳票設定のクラス：
    Private WithEvents clsTxt_nameFuri As FELedger.IMEComp.Furigana       'V4.1.5(2009/01/17)コメント解除
    'v4.5.5(2009/09/14)
    'フォームを設定する時にタブコントロールは一旦フォーマットを戻します。
    ' v4.5.5(2009/09/15)による機能拡張 ここから	(outMasta.penのB群分類追加に伴う変更)
    ' v4.5.5(2009/09/15)による機能拡張 ここまで	(outMasta.penのB群分類追加に伴う変更)

    Private Sub Frm_Masta0_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim iLeft As Integer
        Dim I As Short
        Dim wRC As Integer

        ' OLE D&D対応：
        MSHFlexGrid1.ContextMenuStrip = ContextMenuStrip1           'V1.2.0(2005/07/25)
        ' All three grids share the same context menu instance, so its handlers get the grid that
        ' opened it from the menu's source control.
        MSHFlexGrid2.ContextMenuStrip = ContextMenuStrip1           'V1.2.0(2005/07/25)
        MSHFlexGrid3.ContextMenuStrip = ContextMenuStrip1           'V1.2.0(2005/07/25)

        'V2.2.3(2006/07/24)
        'ちらつき解消
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        'V4.1.5(2009/01/17)↓
        clsTxt_nameFuri = New FELedger.IMEComp.Furigana(Txt_name)

        ' The fixed size must be set before the centring below, which reads Me.Width and
        ' Me.Height.
        Me.Size = New System.Drawing.Size(712, 640)

        'フォームレイアウト
        UpdFrame.Left = Me.Width / 2 - UpdFrame.Width / 2
        ' The top is half the form height minus the whole frame height, so the frame's bottom edge
        ' sits on the vertical centre; for example, with height 640 and a frame 200 high, Top =
        ' 320 - 200 = 120.
        UpdFrame.Top = Me.Height / 2 - UpdFrame.Height

        For I = 0 To 2
            GridRow(I) = 0  'V3.5.5(2008/10/30)Mod(0 → I) 名称順追加
            GridSort(I) = 2 'V3.5.5(2008/10/30)Mod(0 → I) 名称順追加
        Next


        'ＳＳＴａｂのキャプション設定
        Label0.Text = basWinAPI.myStep1 & "･" & basWinAPI.myStep2 & "･" & basWinAPI.myStep3 & " 大分類登録"
        ' The label width is estimated from the character count, 15 per character plus 20; a
        ' 30-character caption gives 15 * 30 + 20 = 470.
        wRC = Len(Label0.Text)
        Label0.Width = 15 * wRC + 20
        ' Centres the caption over SSTab1. Shape0 takes the same width and sits one unit to the
        ' right, so the two stay aligned whenever the caption length changes.
        Label0.Left = SSTab1.Width / 2 - Label0.Width / 2
        Shape0.Width = Label0.Width
        Shape0.Left = Label0.Left + 1

        'V1.3.1(2005/12/14)コメント解除
        SSTab1_TabPage0.Text = basWinAPI.myStep1 & "(C)"
        SSTab1_TabPage1.Text = basWinAPI.myStep2 & "(S)"
        SSTab1_TabPage2.Text = basWinAPI.myStep3 & "(K)"

        ''V1.3.1(2005/12/14)
        Label00.Text = basWinAPI.myStep1 & "名称"
        ' Each name label gets 20 per character, e.g. a 4-character text becomes 80 wide. The
        ' matching Label1x is then placed 10 to the right of its end, so the info label follows
        ' the variable-length name.
        Label00.Width = Len(Label00.Text) * 20
        Label01.Text = basWinAPI.myStep2 & "名称"
        Label01.Width = Len(Label01.Text) * 20
        Label02.Text = basWinAPI.myStep3 & "名称"
        Label02.Width = Len(Label02.Text) * 20
        Label10.Left = Label00.Left + Label00.Width + 10
        Label11.Left = Label01.Left + Label01.Width + 10
        Label12.Left = Label02.Left + Label02.Width + 10
        ' V5.1.0(2010/03/02)
        If Trim(basWinAPI.myInfo1) <> vbNullString Then
            Label10.Text = "〔" & basWinAPI.myInfo1 & "〕"
        End If
        ' V5.1.0(2010/03/02)
        If Trim(basWinAPI.myInfo2) <> vbNullString Then
            Label11.Text = "〔" & basWinAPI.myInfo2 & "〕"
        End If
        ' V5.1.0(2010/03/02)
        If Trim(basWinAPI.myInfo3) <> vbNullString Then
            Label12.Text = "〔" & basWinAPI.myInfo3 & "〕"
        End If

        '***********************************
        ' A:施設グリッドの設定
        '***********************************
        'まずリストを初期化
        FlxSet = True

        'UPGRADE_WARNING: オブジェクト MSHFlexGrid1.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
        MSHFlexGrid1.Visible = False

        ' The three grid set-up blocks are identical apart from the grid and index. Column 0 is
        ' kept narrow, columns 1 to 3 take the code, name and furigana, column 4 shows a picture,
        ' and column 5 has width 0 so it holds a flag value without showing it.
        With MSHFlexGrid1
            'フレックス項目設定
            .FixedRows = 1              :   .Cols = 6                   :   .Rows = 1                   : .Row = 0
            .FontFixed = New Font("ＭＳ Ｐゴシック", 11)
            .Font = New Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = System.Drawing.Color.Black
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
            .set_FixedAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_RowHeight(0, 400)
            .set_ColWidth(0, 20)            '隠し項目（入力順）
            .set_ColWidth(1, 900)
            .set_ColWidth(2, 3800)
            .set_ColWidth(3, 3700)
            .set_ColWidth(4, 600)
            ' The zero-width column 5 is where the fill routines store the raw value of the
            ' record's fourth field, and they read it back to decide the checkbox state.
            .set_ColWidth(5, 0)              'V4.5.5(2009/03/13)

            'V2.0.3(2005/09/10)追加↓
            .RowHeightMin = 290

            ' Every header cell gets white text on green. It is bold only when
            ' SetubiModule.MajoVer is 5.
            .Col = 1
            .Text = "コード"
            .set_ColAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑

            .Col = 2
            .Text = "　　名　　　　　称"
            .set_ColAlignment(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑


            .Col = 3
            .Text = "　　フ　リ　ガ　ナ"
            .set_ColAlignment(3, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑

            .Col = 4
            .Text = "選択"
            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑

            .Col = 5
            ' Column 5's header is left empty because the column is never visible.
            .Text = ""
            .set_ColAlignment(5, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green

            'V2.0.3(2005/08/06)追加↓
            'UPGRADE_WARNING: オブジェクト MSHFlexGrid1.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
            MSHFlexGrid1.Visible = True
        End With

        ' Each tab starts with its save and cancel buttons disabled and its fChange entry False,
        ' indexed the same way as GridRow.
        SaveButton0.Enabled = False
        CancellButton0.Enabled = False
        fChange(0) = False

        '***********************************
        ' B:設備グリッドの設定
        '***********************************
        'UPGRADE_WARNING: オブジェクト MSHFlexGrid2.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
        MSHFlexGrid2.Visible = False

        ' Same layout and header styling as the first grid, with index 1 used for buttons and
        ' fChange.
        With MSHFlexGrid2
            'フレックス項目設定
            .FixedRows = 1              :   .Cols = 6                   :   .Rows = 1                   : .Row = 0
            .FontFixed = New Font("ＭＳ Ｐゴシック", 11)
            .Font = New Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = System.Drawing.Color.Black
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
            .set_FixedAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_RowHeight(0, 400)
            .set_ColWidth(0, 20)            '隠し項目（入力順）
            .set_ColWidth(1, 900)
            .set_ColWidth(2, 3800)
            .set_ColWidth(3, 3700)
            .set_ColWidth(4, 600)
            .set_ColWidth(5, 0)              'V4.5.5(2009/03/13)

            'V2.0.3(2005/09/10)追加↓
            .RowHeightMin = 290

            .Col = 1
            .Text = "コード"
            .set_ColAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑


            .Col = 2
            .Text = "　　名　　　　　称"
            .set_ColAlignment(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑


            .Col = 3
            .Text = "　　フ　リ　ガ　ナ"
            .set_ColAlignment(3, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑


            .Col = 4
            .Text = "選択"
            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑

            .Col = 5
            .Text = ""
            .set_ColAlignment(5, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green

            'V2.0.3(2005/08/06)追加↓
            'UPGRADE_WARNING: オブジェクト MSHFlexGrid2.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
            MSHFlexGrid2.Visible = True
        End With

        ' Index 1 belongs to the second tab.
        SaveButton1.Enabled = False
        CancellButton1.Enabled = False
        fChange(1) = False

        '***********************************
        ' C:部屋グリッドの設定
        '***********************************
        'UPGRADE_WARNING: オブジェクト MSHFlexGrid3.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
        MSHFlexGrid3.Visible = False

        ' Same layout and header styling as the first grid, with index 2 used for buttons and
        ' fChange.
        With MSHFlexGrid3
            'フレックス項目設定
            .FixedRows = 1              :   .Cols = 6                   :   .Rows = 1                   : .Row = 0
            .FontFixed = New Font("ＭＳ Ｐゴシック", 11)
            .Font = New Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = System.Drawing.Color.Black
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
            .set_FixedAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_RowHeight(0, 400)
            .set_ColWidth(0, 20)            '隠し項目（入力順）
            .set_ColWidth(1, 900)
            .set_ColWidth(2, 3800)
            .set_ColWidth(3, 3700)
            .set_ColWidth(4, 600)
            .set_ColWidth(5, 0)              'V4.5.5(2009/03/13)

            'V2.0.3(2005/09/10)追加↓
            .RowHeightMin = 290

            .Col = 1
            .Text = "コード"
            .set_ColAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑

            .Col = 2
            .Text = "　　名　　　　　称"
            .set_ColAlignment(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑

            .Col = 3
            .Text = "　　フ　リ　ガ　ナ"
            .set_ColAlignment(3, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑

            .Col = 4
            .Text = "選択"
            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            'V3.4.7(2008/10/06)↓
            'フレックスのフォントを太字にする
            If SetubiModule.MajoVer = 5 Then
                .CellFontBold = True
            End If
            'V3.4.7(2008/10/06)↑

            .Col = 5
            .Text = ""
            .set_ColAlignment(5, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green

            'V2.0.3(2005/08/06)追加↓
            'UPGRADE_WARNING: オブジェクト MSHFlexGrid3.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
            MSHFlexGrid3.Visible = True
        End With

        ' Index 2 belongs to the third tab.
        SaveButton2.Enabled = False
        CancellButton2.Enabled = False
        fChange(2) = False

        ' False resumes layout logic without forcing an immediate layout pass.
        Me.ResumeLayout(False) 'V3.4.7(2008/12/04)
        ' FlxSet stays True for all header set-up. It is cleared here and then raised and lowered
        ' again inside each fill routine.
        FlxSet = False

        ' Creates the checkboxes first and then fills each grid in turn; the fill routines index
        ' MCheckBoxs, so the boxes must exist before any grid is filled.
        Set_Grid()

        'V4.1.5(2009/01/18)↓
        iLeft = 55

        ' PageSettings margins are in hundredths of an inch, so 55 is 0.55 inch on every side.
        Me.PrintDocument1.DefaultPageSettings.Landscape = False
        Me.PrintDocument1.DefaultPageSettings.Margins.Left = iLeft
        Me.PrintDocument1.DefaultPageSettings.Margins.Right = iLeft
        Me.PrintDocument1.DefaultPageSettings.Margins.Top = iLeft
        Me.PrintDocument1.DefaultPageSettings.Margins.Bottom = iLeft

        ' Captures the orientation just set, which is portrait, before it is switched to landscape
        ' below.
        DefaultLandscape = Me.PrintDocument1.DefaultPageSettings.Landscape

        ' Landscape is switched on after DefaultLandscape is saved, so DefaultLandscape holds
        ' False while the page settings and PriMarg use landscape.
        Me.PrintDocument1.DefaultPageSettings.Landscape = True

        PriMarg.Landscape = True
        ' Multiplying by 0.254 converts hundredths of an inch to millimetres; the 55 margin
        ' becomes 55 * 0.254 = 13.97 mm.
        PriMarg.HardX = 0.254 * Me.PrintDocument1.DefaultPageSettings.HardMarginX
        PriMarg.HardY = 0.254 * Me.PrintDocument1.DefaultPageSettings.HardMarginY
        PriMarg.Left = 0.254 * Me.PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254 * Me.PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254 * Me.PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254 * Me.PrintDocument1.DefaultPageSettings.Margins.Right
        PriMarg.PaperHeight = 0.254 * Me.PrintDocument1.DefaultPageSettings.PaperSize.Height
        PriMarg.PaperWidth = 0.254 * Me.PrintDocument1.DefaultPageSettings.PaperSize.Width
        ' v4.5.5(2009/09/15)による機能拡張 ここから	(outMasta.penのB群分類追加に伴う変更)
        SSTab1.DrawMode = TabDrawMode.OwnerDrawFixed
        ' Owner drawing must be enabled before the DrawItem handler has any effect. Without it,
        ' the tabs keep their default look and TabBack is never positioned.
        AddHandler SSTab1.DrawItem, AddressOf TabControl1_DrawItem
        ' A backset of 1 asks the first paint of the third tab to size TabBack.
        backset = 1
        ' v4.5.5(2009/09/15)による機能拡張 ここまで	(outMasta.penのB群分類追加に伴う変更)
    End Sub

    ' v4.5.5(2009/09/15)による機能拡張 ここから	(outMasta.penのB群分類追加に伴う変更)
    Private Sub TabControl1_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs)
        ' Paints one tab header: LightGray with black text when its state equals Selected, and
        ' white with gray text otherwise. The text comes from the tab page and is centred both
        ' ways.
        Dim tabCon As TabControl = CType(sender, TabControl)
        Dim strText As String = tabCon.TabPages(e.Index).Text

        Dim foreBrush As Brush
        Dim backBrush As Brush
        If e.State = DrawItemState.Selected Then
            foreBrush = Brushes.Black
            backBrush = Brushes.LightGray
        Else
            foreBrush = Brushes.Gray
            backBrush = Brushes.White
        End If

        ' Centre alignment on both axes, together with the RectangleF built from e.Bounds, places
        ' the caption in the middle of the tab.
        Dim sf As StringFormat = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' Runs once, on the first draw of the tab with index 2, and then clears backset. TabBack
        ' then starts just right of that tab and fills the rest of the strip; for example, with
        ' SSTab1.Left 10, tab right edge 300 and width 680, it gets Left 314 and Width 380.
        If backset = 1 Then
            If e.Index = 2 Then
                TabBack.Left = SSTab1.Left + e.Bounds.Right + 4
                TabBack.Width = SSTab1.Width - e.Bounds.Right
                backset = 0
            End If
        End If
        ' The whole tab rectangle is filled before the text is drawn, so the default tab
        ' background does not show through.
        e.Graphics.FillRectangle(backBrush, e.Bounds)
        Dim r As RectangleF = New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        e.Graphics.DrawString(strText, e.Font, foreBrush, r, sf)
    End Sub
    ' v4.5.5(2009/09/15)による機能拡張 ここまで	(outMasta.penのB群分類追加に伴う変更)

    Private Sub Set_Grid()

        'グリッドのチェックボックス作成
        Meke_CheckBoxs()

        '施設グリッド設定
        Set_Grid1()

        '設備グリッド設定
        Set_Grid2()

        '部屋グリッド設定
        Set_Grid3()

    End Sub

    'グリッド達のチェックボックスを作成：V4.1.5(2009/01/17)
    Private Sub Meke_CheckBoxs()

        ' Builds one 14x14 checkbox per grid and adds it to that grid's own Controls, so its
        ' Location is relative to the grid. All three use MSHFlexGrid1's measurements, which match
        ' because the grids share the same layout.
        Dim Location As New System.Drawing.Point

        ' Indices 0 to 2 correspond to MSHFlexGrid1 to MSHFlexGrid3, the same indexing as GridRow
        ' and fChange.
        MCheckBoxs(0) = New System.Windows.Forms.CheckBox
        MCheckBoxs(1) = New System.Windows.Forms.CheckBox
        MCheckBoxs(2) = New System.Windows.Forms.CheckBox

        'チェックボックスを、入力選択可能なセルの位置に作成
        Location.X = MSHFlexGrid1.Width - 44
        Location.Y = MSHFlexGrid1.Bounds.Top - 10
        'チェックボックスの大きさを設定
        MCheckBoxs(0).Size = New System.Drawing.Size(14, 14)
        MCheckBoxs(1).Size = New System.Drawing.Size(14, 14)
        MCheckBoxs(2).Size = New System.Drawing.Size(14, 14)
        'チェックボックスの位置を設定
        MCheckBoxs(0).Location = New System.Drawing.Point(Location.X, Location.Y)
        MCheckBoxs(1).Location = New System.Drawing.Point(Location.X, Location.Y)
        MCheckBoxs(2).Location = New System.Drawing.Point(Location.X, Location.Y)


        'チェックボックスのClickイベントプロシージャを追加
        AddHandler MCheckBoxs(0).Click, AddressOf MCheckBoxs_Click
        ' All three boxes share MCheckBoxs_Click, which receives the clicked box as sender.
        AddHandler MCheckBoxs(1).Click, AddressOf MCheckBoxs_Click
        AddHandler MCheckBoxs(2).Click, AddressOf MCheckBoxs_Click

        'チェックボックスをコントロールコレクションに追加する
        MSHFlexGrid1.Controls.Add(MCheckBoxs(0))
        ' Each box is hosted by its own grid, so it moves with that grid and is shown only on its
        ' tab.
        MSHFlexGrid2.Controls.Add(MCheckBoxs(1))
        MSHFlexGrid3.Controls.Add(MCheckBoxs(2))
        'チェックボックスのLostFocusイベントを発生させないよう非表示にする(V4.1.5(2009/02/27))
        MCheckBoxs(0).Visible = False
        ' The boxes stay hidden until a fill routine finds at least one record for their grid.
        MCheckBoxs(1).Visible = False
        MCheckBoxs(2).Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds MSHFlexGrid1 from 施設マスタ: reads all records ordered by コード, clears the grid to its
    ''' header row and appends one row per code. It then sorts the grid, reselects the saved row,
    ''' syncs MCheckBoxs(0) and updates the record count in lblGrid1.
    ''' </summary>
    Private Sub Set_Grid1()
        Dim mB1 As System.Data.OleDb.OleDbDataAdapter
        Dim mDataset As DataTable
        Dim mcommand As OleDbCommand
        Dim sMsg As String
        Dim I As Short
        Dim oldname As String

        ' oldname holds the code of the last row added. Because the query orders by コード, equal
        ' codes are adjacent and only the first of each run is shown.
        oldname = Nothing

        mB1 = New System.Data.OleDb.OleDbDataAdapter
        mDataset = New DataTable
        mcommand = SetubiModule.oConn.CreateCommand()

        Try
            '施設グリッド

            'SQL文を設定する：②
            mcommand.CommandText = "SELECT * FROM 施設マスタ ORDER BY 施設マスタ.コード"
            ' The adapter reuses a command created on the shared SetubiModule.oConn connection.
            mB1.SelectCommand = mcommand

            'レコードセットの取得 
            mB1.Fill(mDataset)

            ' Rows = 1 drops every data row but keeps the header, so a reload never duplicates
            ' rows.
            MSHFlexGrid1.Rows = 1
            FlxSet = True

            ' With no records, the grid stays header-only, the checkbox stays hidden and the count
            ' shows 0.
            If mDataset.Rows.Count > 0 Then
                'レコードを移しかえる
                'UPGRADE_WARNING: オブジェクト MSHFlexGrid1.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
                MSHFlexGrid1.Visible = False
                With MSHFlexGrid1
                    For I = 0 To mDataset.Rows.Count - 1
                        ' Duplicates are skipped: codes 01, 01, 02 in that order produce only two
                        ' grid rows.
                        If oldname <> mDataset.Rows(I).Item(0) Then       '消化器科などのグループ分類を通さない
                            oldname = mDataset.Rows(I).Item(0)
                            ' Each new row is appended and made current so the following .Col and
                            ' .Text assignments fill it.
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                            .Col = 1
                            .Text = mDataset.Rows(I).Item(0)       'Frx1Amount処理
                            .Col = 2
                            .Text = mDataset.Rows(I).Item(1)              'Frx1Title処理
                            .Col = 3
                            .Text = mDataset.Rows(I).Item(2)
                            .Col = 4
                            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                            .CellPictureAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                            ' Column 4 shows Picture1.Image only when the fourth field equals "1",
                            ' and Picture2.Image for any other value.
                            If mDataset.Rows(I).Item(3) = "1" Then
                                .CellPicture = Picture1.Image
                            Else
                                .CellPicture = Picture2.Image
                            End If
                            'V4.5.5(2009/03/13)----↓
                            .Col = 5
                            ' The raw fourth field is also stored in hidden column 5, where the
                            ' checkbox sync below reads it.
                            .Text = mDataset.Rows(I).Item(3)
                            'V4.5.5(2009/03/13)----↑
                        End If
                    Next I
                    ' .Col = 1 makes the code column current before the sort.
                    .FixedRows = 1
                    .Col = 1
                    ' Row > 0 means at least one data row was added, so the view scrolls to the
                    ' first data row.
                    If .Row > 0 Then
                        .FixedRows = 1
                        .TopRow = 1
                    End If
                    ' The generic ascending sort runs only when the grid has data rows to show.
                    If .TopRow > 0 Then
                        .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                    End If
                    'UPGRADE_WARNING: オブジェクト MSHFlexGrid1.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
                    .Visible = True
                End With
            End If
        Catch e As Exception
            ' E201 marks a failure while reading this grid. After the message, execution continues
            ' to the disposal and the selection code with whatever rows were added.
            sMsg = "内部処理ｴﾗｰが発生しました。(E201)" & vbNewLine & e.Message
            MessageBox.Show(sMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' The objects are disposed after the Try block, which is reached both after success and
        ' after a caught error.
        mDataset.Dispose()
        mB1.Dispose()
        mcommand.Dispose()

        ' FlxSet is cleared only after the fill, so handlers that check it can tell programmatic
        ' row changes from the user's.
        FlxSet = False

        With MSHFlexGrid1
            If .Rows > 1 Then

                ' With no saved selection, the first data row (row 1) is chosen.
                If GridRow(0) = 0 Then
                    GridRow(0) = 1      'V3.5.5(2008/10/30)Mod(0 → I) 名称順追加：先頭行(1行目)を選択状態にする
                End If
                .SuspendLayout()                'V4.1.5(2009/02/27)
                ' MSHFlexGrid_Hanten is called on the grid with the saved row and 1, between
                ' SuspendLayout and ResumeLayout(False).
                Call MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow(0), 1)

                ' 選択状態により、チェックボックスの値を設定：V4.1.5(2009/01/17)
                If MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5) = "1" Then
                    ' The box mirrors column 5 of whatever row is current after the call above:
                    ' checked only for "1".
                    MCheckBoxs(0).Checked = True
                Else
                    MCheckBoxs(0).Checked = False
                End If
                ' チェックボックスを使用可に：V4.1.5(2009/01/17)
                MCheckBoxs(0).Visible = True

                ' Rows includes the header: 18 records give 19 rows and no scroll bar, while 19
                ' records give 20 rows and a vertical scroll bar.
                If .Rows < 20 Then
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                Else
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                End If
                .ResumeLayout(False)        'V4.1.5(2009/02/27)
            End If

            ' The count excludes the header row, so an empty table shows ( 0 件 ).
            lblGrid1.Text = "( " & .Rows - 1 & " 件 )"      'V1.5.3(2006/02/16)

        End With
    End Sub
    ''' <summary>
    ''' Same procedure as Set_Grid1 for MSHFlexGrid2 and 設備マスタ, using index 1 for GridRow and
    ''' MCheckBoxs, error code E202 and lblGrid2.
    ''' </summary>
    Private Sub Set_Grid2()
        Dim mB1 As System.Data.OleDb.OleDbDataAdapter
        Dim mDataset As DataTable
        Dim mcommand As OleDbCommand
        Dim sMsg As String
        Dim I As Short
        Dim oldname As String

        oldname = Nothing
        mB1 = New System.Data.OleDb.OleDbDataAdapter
        mDataset = New DataTable
        mcommand = SetubiModule.oConn.CreateCommand()

        Try
            '設備グリッド

            'SQL文を設定する：②
            mcommand.CommandText = "SELECT * FROM 設備マスタ ORDER BY 設備マスタ.コード"
            mB1.SelectCommand = mcommand

            'レコードセットの取得 
            mB1.Fill(mDataset)

            ' Clears the grid to its header before the fill, as in the first grid.
            MSHFlexGrid2.Rows = 1
            FlxSet = True

            If mDataset.Rows.Count > 0 Then
                'レコードを移しかえる
                'UPGRADE_WARNING: オブジェクト MSHFlexGrid2.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
                MSHFlexGrid2.Visible = False
                With MSHFlexGrid2
                    For I = 0 To mDataset.Rows.Count - 1
                        ' Skips records whose code equals the previous added row's code, relying
                        ' on the ORDER BY to keep duplicates adjacent.
                        If oldname <> mDataset.Rows(I).Item(0) Then       '消化器科などのグループ分類を通さない
                            oldname = mDataset.Rows(I).Item(0)
                            .Rows = .Rows + 1
                            .Row = .Rows - 1
                            .Col = 1
                            .Text = mDataset.Rows(I).Item(0)       'Frx1Amount処理
                            .Col = 2
                            .Text = mDataset.Rows(I).Item(1)              'Frx1Title処理
                            .Col = 3
                            .Text = mDataset.Rows(I).Item(2)
                            .Col = 4
                            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                            .CellPictureAlignment = MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                            ' The picture and the hidden column 5 value come from the same fourth
                            ' field, so the check mark and the checkbox agree.
                            If mDataset.Rows(I).Item(3) = "1" Then
                                .CellPicture = Picture1.Image
                            Else
                                .CellPicture = Picture2.Image
                            End If
                            'V4.5.5(2009/03/13)----↓
                            .Col = 5
                            .Text = mDataset.Rows(I).Item(3)
                            'V4.5.5(2009/03/13)----↑
                        End If
                    Next I
                    .FixedRows = 1
                    .Col = 1
                    If .Row > 0 Then
                        .FixedRows = 1
                        .TopRow = 1
                    End If
                    If .TopRow > 0 Then
                        .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortGenericAscending
                    End If
                    'UPGRADE_WARNING: オブジェクト MSHFlexGrid2.Visible の既定プロパティを解決できませんでした。'6BA9B8D2-2A32-4B6E-8D36-44949974A5B4'をクリックしてください。
                    .Visible = True
                End With
            End If
        Catch e As Exception
            ' The error is reported, and the grid keeps any rows added before the failure.
            sMsg = "内部処理ｴﾗｰが発生しました。(E202)" & vbNewLine & e.Message
            MessageBox.Show(sMsg, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        mDataset.Dispose()
        mB1.Dispose()
        mcommand.Dispose()

        FlxSet = False

        With MSHFlexGrid2
            If .Rows > 1 Then
                ' Row 1 is the default selection when no row has been remembered for this grid.
                If GridRow(1) = 0 Then
                    GridRow(1) = 1          'V3.5.5(2008/10/30)Mod(0 → I) 名称順追加
                End If
                .SuspendLayout()                'V4.1.5(2009/02/27)
                Call MSHFlexGrid_Hanten(MSHFlexGrid2, GridRow(1), 1)

                ' 選択状態により、チェックボックスの値を設定：V4.1.5(2009/01/17)
                If MSHFlexGrid2.get_TextMatrix(MSHFlexGrid2.Row, 5) = "1" Then
                    ' Checked only when hidden column 5 of the current row is "1".
                    MCheckBoxs(1).Checked = True
                Else
                    MCheckBoxs(1).Checked = False
                End If
                ' チェックボックスを使用可に：V4.1.5(2009/01/17)
                MCheckBoxs(1).Visible = True

                ' Same scroll bar threshold as the first grid: 20 or more rows including the
                ' header turn on the vertical bar.
                If .Rows < 20 Then
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                Else
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                End If
                .ResumeLayout(False)        'V4.1.5(2009/02/27)
            End If

            ' Shows the data row count, excluding the header.
            lblGrid2.Text = "( " & .Rows - 1 & " 件 )"      'V1.5.3(2006/02/16)

        End With
    End Sub

End Class
