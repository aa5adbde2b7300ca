' Drives a search screen whose grid lists equipment-side or device-side item records from
' searchRs. Load sets captions, operator choices, the grid header and print margins, and sets
' IsInitializing so the first Activated event that follows does nothing. Later activations reload
' the combo masters and, when any search_flg is 1, rebuild the header. Set_Form refills the grid
' from searchRs, writes the hit count into lblJoken and resizes the form for the chosen radio
' button. Key and wheel handlers on Text1 route navigation to EditKeyCode and Ctrl shortcuts to
' CtrlButton_Down.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Friend Class Frm_Search
    Inherits System.Windows.Forms.Form

    Public WithEvents ComboKKS As System.Windows.Forms.ComboBox
    Public WithEvents ComboKKSC As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Receives KeyDown arguments only when Ctrl is held (see Text1_KeyDown), so S and Q here mean
    ''' Ctrl+S and Ctrl+Q; every other key falls through to the empty Case Else.
    ''' </summary>
    Private Sub CtrlButton_Down(ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.S '(Ctrl_S)
                ' Ctrl+S follows the button's Enabled state, so the shortcut cannot run a search
                ' while CancelB is still needed to re-enable SearchButton; the key arguments are
                ' passed on as the click's EventArgs.
                If SearchButton.Enabled = True Then
                    Call SearchButton_Click(SearchButton, e)
                End If
            Case System.Windows.Forms.Keys.Q '(Ctrl_Q)
                Me.Close()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Activated fires on every return to this form, not just the first time, so the masters are
    ''' reloaded each time.
    ''' </summary>
    Private Sub Frm_Search_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim SizeFrom As System.Drawing.Size
        ' IsInitializing: 初期化中フラグ
        If IsInitializing = True Then
            ' Load sets this flag, so the first activation right after Load is skipped instead of
            ' reading the combos and building the header a second time.
            IsInitializing = False
        Else
            ' --- 画面初期化 ---------------------------
            ' 指定項目のマスター（設備分類）
            Call Combo_Read()
            ' Any one of the four flags set to 1 triggers a reset to an empty header with the
            ' narrower 844-pixel layout; all four are cleared afterwards so the reset happens once
            ' per flag setting.
            If search_flg1 = 1 Or search_flg2 = 1 Or search_flg3 = 1 Or search_flg4 = 1 Then
                ' 検索表
                lblJoken.Text = Nothing
                Call MsGrid_Title()
                GroupBox1.Width = 834
                GroupBox2.Left = 714
                MSHFlexGrid1.Width = 796
                lblGrid.Width = 802
                SizeFrom = New System.Drawing.Size(844, 700)
                Me.Size = SizeFrom
                search_flg1 = 0
                search_flg2 = 0
                search_flg3 = 0
                search_flg4 = 0
            End If
        End If
    End Sub

    Private Sub Frm_Search_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim SizeFrom As System.Drawing.Size
        '************************************************************************
        '*  ﾀｲﾄﾙ    ： フォームの初期設定
        '*  機能    ：
        '*  備考    ：
        '*
        '************************************************************************
        Dim x As Integer

        ' IsInitializing: 初期化中フラグ
        IsInitializing = True

        ' 下記は、好みで選択すると良いと思います。
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' --- 画面初期化 ---------------------------
        SizeFrom = New System.Drawing.Size(992, 700)
        ' Starts at the wider 992-pixel layout; Set_Form later switches to 844 or 992 depending on
        ' which radio button is checked.
        Me.Size = SizeFrom
        search_flg1 = 0
        search_flg2 = 0
        search_flg3 = 0
        search_flg4 = 0

        RadioButton1.Text = myStep2 & "データ"
        RadioButton2.Text = myStep3 & "データ"
        ' Spaces out short captions: with Option Strict Off, myStep1(0) takes single characters of
        ' the string. A two-character caption "AB" has Len-1 = 1 and becomes "A  B"; three or four
        ' characters get one space between each; lengths 1, 5 and 6 are used unchanged; any other
        ' length leaves the designer caption in place.
        Select Case Len(myStep1) - 1
            Case 1
                CheckSIS.Text = myStep1(0) & Space(2) & myStep1(1)
            Case 2
                CheckSIS.Text = myStep1(0) & Space(1) & myStep1(1) & Space(1) & myStep1(2)
            Case 3
                CheckSIS.Text = myStep1(0) & Space(1) & myStep1(1) & Space(1) & myStep1(2) & Space(1) & myStep1(3)
            Case 0, 4, 5
                CheckSIS.Text = myStep1
        End Select
        ' Same spacing rule as CheckSIS, applied to the myStep2 caption.
        Select Case Len(myStep2) - 1
            Case 1
                CheckBMS.Text = myStep2(0) & Space(2) & myStep2(1)
            Case 2
                CheckBMS.Text = myStep2(0) & Space(1) & myStep2(1) & Space(1) & myStep2(2)
            Case 3
                CheckBMS.Text = myStep2(0) & Space(1) & myStep2(1) & Space(1) & myStep2(2) & Space(1) & myStep2(3)
            Case 0, 4, 5
                CheckBMS.Text = myStep2
        End Select
        ' Same spacing rule again, for the myStep3 caption.
        Select Case Len(myStep3) - 1
            Case 1
                CheckKMS.Text = myStep3(0) & Space(2) & myStep3(1)
            Case 2
                CheckKMS.Text = myStep3(0) & Space(1) & myStep3(1) & Space(1) & myStep3(2)
            Case 3
                CheckKMS.Text = myStep3(0) & Space(1) & myStep3(1) & Space(1) & myStep3(2) & Space(1) & myStep3(3)
            Case 0, 4, 5
                CheckKMS.Text = myStep3
        End Select


        '   ｺﾝﾎﾞﾎﾞｯｸｽ（項目屋属性）
        ComboOpt1.Items.Add("=")
        ' Fills the comparison operator list; index 0 ("=") is chosen as the default further down,
        ' after the items exist.
        ComboOpt1.Items.Add(">")
        ComboOpt1.Items.Add(">=")
        ComboOpt1.Items.Add("<")
        ComboOpt1.Items.Add("<=")
        ComboOpt1.Items.Add("Not")
        ComboOpt1.Items.Add("%")
        ComboOpt1.Items.Add(" ")

        ' The second operator list only holds a blank entry, and it stays disabled along with the
        ' device-side controls below.
        ComboOpt2.Items.Add(" ")

        ' ショートメニュー設定
        MSHFlexGrid1.ContextMenuStrip = mnuStrip

        ' Custom format is set here but no CustomFormat string is assigned in this method.
        DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom

        '   ｺﾝﾎﾞﾎﾞｯｸｽ（項目屋属性）
        ComboOpt1.SelectedIndex = 0
        ' SelectedIndex must be set after the Items.Add calls; on an empty list index 0 would be
        ' out of range.
        ComboOpt2.SelectedIndex = 0

        ' Centres UpdFrame on the form using the size just set. Example: form width 992 and frame
        ' width 300 give Left = 496 - 150 = 346.
        UpdFrame.Left = Me.Width / 2 - UpdFrame.Width / 2
        UpdFrame.Top = Me.Height / 2 - UpdFrame.Height / 2

        GridSort = 2            ' グリッドのソート
        ' GridRow1 = 0 means no row has been picked yet; Set_Form turns it into 1 so the first
        ' data row is highlighted.
        GridRow1 = 0            '初期値

        ' 指定項目のマスター（設備分類）
        Call Combo_Read()
        ' 検索表
        Call MsGrid_Title()

        '-------------------------------------------------------------
        CheckKMS.Enabled = False
        ' The device-side search controls start disabled; nothing in this method enables them.
        GroupKMS.Enabled = False
        ComboOpt2.Enabled = False
        Txt_Key2.Enabled = False
        DTPicker2.Enabled = False

        ' 更新/終了 ボタンｽ 再表示
        UpdFrame.BringToFront()
        UpdFrame.Visible = True

        ComboSIS.Focus()
        ' Page margins are in hundredths of an inch, so 79 is about 0.79 inch on each side.
        x = 79
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDocument1.DefaultPageSettings.Margins.Left = x
        PrintDocument1.DefaultPageSettings.Margins.Right = x
        PrintDocument1.DefaultPageSettings.Margins.Top = x
        PrintDocument1.DefaultPageSettings.Margins.Bottom = x
        ' The Landscape value stored here is written back in Search_FrmClosed, so the shared
        ' PrintDocument1 is put back when this form closes.
        DefaultLandscape = PrintDocument1.DefaultPageSettings.Landscape
        PrintDocument1.DefaultPageSettings.Landscape = True
        PriMarg.Landscape = True
        ' Multiplying hundredths of an inch by 0.254 gives millimetres: a margin of 79 becomes 79
        ' × 0.254 ≈ 20.07 mm. Hard margins and paper size are converted the same way.
        PriMarg.HardX = 0.254F * PrintDocument1.DefaultPageSettings.HardMarginX
        PriMarg.HardY = 0.254F * PrintDocument1.DefaultPageSettings.HardMarginY
        PriMarg.Left = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Right
        PriMarg.PaperHeight = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height
        PriMarg.PaperWidth = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width
    End Sub

    Private Sub Combo_Read()
        ' Order matters: each sub-classification list is only read once its parent list has items,
        ' and a KMS list with no items also disables the device-side controls.
        Call ComboSiS_Read()        ' ｺﾝﾎﾞﾎﾞｯｸｽ（設備中分類）
        Call ComboBMS_Read()        ' ｺﾝﾎﾞﾎﾞｯｸｽ（設備大分類）
        If ComboBMS.Items.Count > 0 Then
            Call ComboSBS_Read()        ' ｺﾝﾎﾞﾎﾞｯｸｽ（設備小分類）
        End If
        Call ComboKMS_Read()        ' ｺﾝﾎﾞﾎﾞｯｸｽ（機器中分類）
        If ComboKMS.Items.Count > 0 Then
            Call ComboKKS_Read()        ' ｺﾝﾎﾞﾎﾞｯｸｽ（機器小分類）
        Else
            CheckKMS.Enabled = False
            GroupKMS.Enabled = False
        End If
        Call ComboKMK_Read()        ' ｺﾝﾎﾞﾎﾞｯｸｽ（機器項目）
    End Sub

    Private Sub MsGrid_Title()
        ' The colour stored in Red is not used anywhere else in this method.
        Dim Red As Color
        Red = Color.Snow
        Me.SuspendLayout()
        With MSHFlexGrid1
            ' The grid stays hidden while it is rebuilt, and layout is suspended, so the user
            ' never sees a half-formatted header.
            .Visible = False
            .FixedRows = 1
            .Cols = 12
            ' Setting Rows to 1 drops every data row and leaves only the fixed header row, which
            ' the .Col/.Text pairs below write into because Row is 0.
            .Rows = 1
            .Row = 0
            .FontFixed = New Font("ＭＳ Ｐゴシック", 11)    ' 固定セルフォント　大きさ
            .Font = New Font("ＭＳ Ｐゴシック", 10)        ' フォント　大きさ
            .GridColorFixed = Color.Black                   ' 固定セルの罫線色
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat ' 固定セルの罫線
            .set_FixedAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter) ' 固定セルの文字配置
            .set_RowHeight(0, 400)                          ' 行の高さ(1行目)
            ' Columns 9–11 have width 0. They stay hidden but carry the facility, equipment and
            ' device codes that Set_Form stores for each row.
            .set_ColWidth(0, 20)                          ' 列幅(1列目)
            .set_ColWidth(1, 700)                          ' 列幅(2列目)
            .set_ColWidth(2, 1200)                          ' 列幅(3列目)
            .set_ColWidth(3, 2200)                          ' 列幅(4列目)
            .set_ColWidth(4, 2400)                          ' 列幅(5列目)
            .set_ColWidth(5, 1000)                          ' 列幅(6列目)
            .set_ColWidth(6, 2200)                          ' 列幅(7列目)
            .set_ColWidth(7, 2200)                          ' 列幅(8列目)
            .set_ColWidth(8, 2200)                          ' 列幅(9列目)
            .set_ColWidth(9, 0)                          ' 列幅(10列目)
            .set_ColWidth(10, 0)                          ' 列幅(11列目)
            .set_ColWidth(11, 0)                          ' 列幅(12列目)
            .RowHeightMin = 290
            .Col = 1
            .Text = " NO"
            .set_ColAlignment(1, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            ' CellForeColor and CellBackColor apply only to the current cell, so each header cell
            ' is coloured right after its text is set.
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            .Col = 2
            .Text = "項目コード"
            .set_ColAlignment(2, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            ' Header text is only bolded when MajoVer is 5; the NO column is never bolded.
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 3
            .Text = "　　　項目名"
            .set_ColAlignment(3, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 4
            .Text = "　　　データ"
            .set_ColAlignment(4, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 5
            .Text = "単  位"
            .set_ColAlignment(5, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignRightCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 6
            ' The last three visible headers come from the step captions plus 名, so they follow
            ' whatever the myStep values are at call time.
            .Text = Space(6) & myStep1 & "名"
            .set_ColAlignment(6, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 7
            .Text = Space(6) & myStep2 & "名"
            .set_ColAlignment(7, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 8
            .Text = Space(6) & myStep3 & "名"
            .set_ColAlignment(8, MSHierarchicalFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 9
            .Text = ""
            .Col = 10
            .Text = ""
            .Col = 11
            .Text = ""
            .Visible = True
        End With
        Me.ResumeLayout(False)      ' 描画の再開
    End Sub

    Private Sub Set_Form()
        Dim Flg As Integer, StrSQL As String, FolderName As String, MyPath As String, StrBuf As String, SaveTime As Date
        Dim StrJKCD As String, StrNO As String, strKeepDir As String, StrDate As String
        Dim StrSuryo As String
        Dim MyNo As Integer, MyNo1 As Integer, MyNo2 As Integer, MyNo3 As Integer, MyNo4 As Integer
        Dim intLoop As Integer
        Dim strBuf1 As String, Joken As String         ' 検索項目条件
        Dim Tani As String, Bui As String
        Dim i As Integer
        Dim DataKey As String
        Dim DataItem As String, DataBuf As String, DataUnit As String, DataLoc As String

        Joken = Nothing
        DataKey = Nothing
        DataUnit = Nothing
        DataBuf = Nothing
        DataLoc = Nothing
        ' Clearing to the header row first means that rerunning a search replaces the previous
        ' result instead of adding to it.
        MSHFlexGrid1.Rows = 1       ' 行数
        '
        If searchRs.Rows.Count = 0 Then
            ' An empty result leaves only the header and jumps past the count label, the resizing
            ' and the focus change at the end.
            GoTo Exit_Set_Form
        End If
        '
        With Me.MSHFlexGrid1
            .Visible = False
            .Row = 0
            .Col = 5
            .Text = "  単  位"
            ' Each record adds one grid row, and column 1 gets the new row's index as its running
            ' number (1, 2, 3, …).
            For Flg = 0 To searchRs.Rows.Count - 1      ' レコード初期出力 
                .Rows = .Rows + 1                           ' 表の行数を変更(増やす)
                .Row = .Rows - 1                           ' 表行更新処理
                .Col = 1
                .Text = .Row
                .Col = 2
                .Text = searchRs.Rows(Flg).Item("項目コード")
                StrBuf = searchRs.Rows(Flg).Item("枝番")
                ' The item name comes from the equipment or the device assignment table depending
                ' on the radio button; DBNull becomes Nothing so the cell is left blank.
                If RadioButton1.Checked = True Then
                    If IsDBNull(searchRs.Rows(Flg).Item("設備項目割当.項目名")) = True Then
                        strBuf1 = Nothing
                    Else
                        strBuf1 = searchRs.Rows(Flg).Item("設備項目割当.項目名")
                    End If
                Else
                    If IsDBNull(searchRs.Rows(Flg).Item("機器項目割当.項目名")) = True Then
                        strBuf1 = Nothing
                    Else
                        strBuf1 = searchRs.Rows(Flg).Item("機器項目割当.項目名")
                    End If

                End If
                '
                '  単位・位置
                '
                If IsDBNull(searchRs.Rows(Flg).Item("単位")) = True Then
                    Tani = Nothing
                Else
                    Tani = searchRs.Rows(Flg).Item("単位")
                End If
                If IsDBNull(searchRs.Rows(Flg).Item("位置")) = True Then
                    DataLoc = Nothing
                Else
                    DataLoc = searchRs.Rows(Flg).Item("位置")
                End If
                '
                '   項目名
                '
                .Col = 3
                .Text = strBuf1
                '
                '   データ
                '
                .Col = 4
                MyNo = searchRs.Rows(Flg).Item("データ型")
                ' データ型 decides both the source column and the display: 1 is text in データ1, 2 a
                ' number in データ2, 3–4 a path in データ3 of which only the file name is shown, and
                ' 5–10 a date/time in データ4.
                Select Case MyNo
                    Case 1
                        DataKey = "データ1"             ' 文 字
                    Case 2
                        DataKey = "データ2"             ' 数 値
                    Case 3 To 4
                        DataKey = "データ3"             ' ファイル名
                    Case 5 To 10
                        DataKey = "データ4"             ' 日付
                End Select
                If MyNo < 5 Then
                    If IsDBNull(searchRs.Rows(Flg).Item(DataKey)) = True Then
                        .Text = Nothing
                    Else
                        If MyNo < 3 Then
                            .Text = searchRs.Rows(Flg).Item(DataKey)
                        Else
                            .Text = Path.GetFileName(searchRs.Rows(Flg).Item(DataKey))       'ファイル名だけは表示
                        End If
                    End If
                Else
                    ' Types 5–10 read データ4 as a Date and format only the parts the type calls for.
                    ' For example, type 8 with a time of 14:05:09 shows "14 時 05 分 09 秒".
                    SaveTime = searchRs.Rows(Flg).Item(DataKey)
                    Select Case MyNo
                        Case 5      ' 年月日
                            .Text = SaveTime.ToString("yyyy 年 MM 月 dd 日")
                        Case 6      ' 年月
                            .Text = SaveTime.ToString("yyyy 年 MM 月")
                        Case 7      ' 月日
                            .Text = SaveTime.ToString("MM 月 dd 日")
                        Case 8      ' 時分秒
                            .Text = SaveTime.ToString("HH 時 mm 分 ss 秒")
                        Case 9      ' 時分
                            .Text = SaveTime.ToString("HH 時 mm 分")
                        Case 10      ' 分秒
                            .Text = SaveTime.ToString("mm 分 ss 秒")
                    End Select
                End If
                '
                ' 単位
                '
                .Col = 5
                If IsDBNull(Tani) = True Then
                    .Text = Nothing
                Else
                    DataUnit = Tani
                    .Text = DataUnit
                End If
                '
                ' 施設
                '
                .Col = 6
                .Text = searchRs.Rows(Flg).Item("名称")        ' 施設
                '
                .Col = 9
                ' Columns 9–11 are the zero-width columns from MsGrid_Title; the codes stored
                ' there go along with their row when the grid is sorted.
                .Text = searchRs.Rows(Flg).Item("施設コード")      ' 施設コード
                '
                ' 設備
                If RadioButton1.Checked = True Then
                    '
                    .Col = 7
                    .Text = searchRs.Rows(Flg).Item("詳細名")        ' 小分類
                    .Col = 10
                    .Text = searchRs.Rows(Flg).Item("設備コード")        ' 中分類コード
                    '
                    '
                    .Col = 8
                    .Text = Nothing
                    .set_ColWidth(8, 0)                          ' 列幅(9列目)
                    .Col = 11
                    .Text = Nothing        ' 中分類コード
                Else
                    '
                    .Col = 7
                    ' The device view reads qualified column names from the joined result and
                    ' widens column 8 back to 2200, so that column only shows up in this mode.
                    .Text = searchRs.Rows(Flg).Item("設備小分類.詳細名")        ' 小分類
                    .Col = 10
                    .Text = searchRs.Rows(Flg).Item("設備コード")        ' 中分類コード
                    '
                    '   機器
                    '
                    .Col = 8
                    .Text = searchRs.Rows(Flg).Item("機器小分類.詳細名")        ' 小分類
                    .set_ColWidth(8, 2200)                          ' 列幅(9列目)
                    .Col = 11
                    .Text = searchRs.Rows(Flg).Item("機器コード")        ' 中分類コード
                End If
            Next Flg
            .FixedRows = 1
            .Col = 1
            ' After the loop Row is the last added row; TopRow is moved back to the first data row
            ' before sorting.
            If .Row > 0 Then
                .TopRow = 1
            End If
            If .TopRow > 0 Then
                ' Sorts numerically on column 1, which holds the running numbers written above.
                .Sort = MSHierarchicalFlexGridLib.SortSettings.flexSortNumericAscending
            End If
            .Visible = True
            '
            If lblJoken.Text = Nothing Then
                If RadioButton1.Checked = True Then
                    lblJoken.Text = "全" & myStep2 & "データ　( " & .Rows - 1 & " 件 )"    'ラベルに検索件数を表示
                Else
                    lblJoken.Text = "全" & myStep3 & "データ　( " & .Rows - 1 & " 件 )"    'ラベルに検索件数を表示
                End If
            Else
                lblJoken.Text = lblJoken.Text & "　　( " & .Rows - 1 & " 件 )"    'ラベルに検索件数を表示
            End If
        End With
        ' 下合計
        lblGok.Text = Nothing
        ''-----------------------------------------------------------------------------------------------

        If RadioButton1.Checked = True Then
            GroupBox1.Width = 834
            GroupBox2.Left = 714
            MSHFlexGrid1.Width = 814
            lblGrid.Width = 802
            Dim SizeFrom As New System.Drawing.Size(844, 700)
            Me.Size = SizeFrom
        Else
            GroupBox1.Width = 982
            GroupBox2.Left = 862
            MSHFlexGrid1.Width = 960
            lblGrid.Width = 950
            Dim SizeFrom As New System.Drawing.Size(992, 700)
            Me.Size = SizeFrom
        End If
        KarentRow = 1

        With MSHFlexGrid1
            If .Rows > 1 Then
                ' Keeps a row chosen earlier, but a value of 0 becomes 1 so the first data row is
                ' the one highlighted.
                If GridRow1 = 0 Then GridRow1 = 1
                '
                If .Rows < 31 Then
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                Else
                    .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                End If
                .SuspendLayout()
                Call MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow1, 0)
                .ResumeLayout(False)
            End If
        End With

        '------------------------------------------------------------------------------------------------
        Text1.Focus()
Exit_Set_Form:

    End Sub

    Private Sub CancelB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelB.Click
        ' Hides the update/close frame and re-enables the grid and SearchButton, so Ctrl+S works
        ' again once this has run.
        UpdFrame.Visible = False
        MSHFlexGrid1.Enabled = True
        SearchButton.Enabled = True
        Text1.Focus()
    End Sub

    Private Sub Search_FrmClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Puts back the Landscape value saved in Load, because PrintDocument1 is used for printing
        ' outside this form too.
        PrintDocument1.DefaultPageSettings.Landscape = DefaultLandscape
        ' Unchecks the toolbar button and re-enables the menu item on the MDIFEL parent form when
        ' this form closes.
        My.Forms.MDIFEL.ToolStripButton9.Checked = False
        My.Forms.MDIFEL.ToolStripMenuItem9.Enabled = True
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Select Case e.KeyCode
            ' Up, Left and PageUp all become EditKeyCode(0); Down, Right and PageDown become
            ' EditKeyCode(1). Any other key only matters when Ctrl is held.
            Case System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.PageUp
                EditKeyCode(0)
            Case System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.PageDown
                EditKeyCode(1)
            Case Else
                If e.Control = True Then
                    CtrlButton_Down(e)
                End If
        End Select
    End Sub

    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        'デフォルトビープ音を鳴らさせない設定
        Dim charCode As Int32 = Asc(e.KeyChar)
        ' charCode is set to 0 whatever key was pressed, so every character is replaced with a
        ' null char and marked handled. Text1 never receives typed text and no beep sounds.
        charCode = 0
        e.KeyChar = Chr(charCode)
        If charCode = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Text1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseWheel
        ' Wheel up (positive Delta) is handled like the Up key; wheel down, and a Delta of 0, are
        ' handled like the Down key.
        If e.Delta > 0 Then
            EditKeyCode(0)
        Else
            EditKeyCode(1)
        End If
    End Sub
End Class
