' Defines the history-list form. Load runs once: it spaces out the caption labels, builds the
' headers of two flex grids and sets portrait-then-landscape print settings, with the margins also
' converted to millimetres. Activated runs each time the form gains focus: it reloads both combo
' sets, raises ClickFlg and calls Set_Form, but does nothing while IsInitializing is set. Load
' sets that flag and does not clear it, so anything that clears it determines when Activated
' starts doing work.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing

Partial Friend Class Frm_Rireki
    Inherits System.Windows.Forms.Form

    Friend WithEvents RadioS2 As System.Windows.Forms.RadioButton
    Public WithEvents ComboB02 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBC02 As System.Windows.Forms.ComboBox
    Public WithEvents ComboB2 As System.Windows.Forms.ComboBox
    Public WithEvents ComboBC2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckK2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupDay As GroupBox
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DTPicker1 As DateTimePicker
    Friend WithEvents DTPicker2 As DateTimePicker
    Public WithEvents SearchButton As Button
    Friend WithEvents ContextMenuStrip2 As ContextMenuStrip
    Friend WithEvents TSMenuItemUpd2 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents TSMenuItemDel2 As ToolStripMenuItem

    ''' <summary>
    ''' Set at the start of Load. While it is True, Activated exits at once, so the combos and the
    ''' form are not refreshed during setup.
    ''' </summary>
    Private IsInitializing As Boolean	'初期加工中フラグ
	''' <summary>
	''' False after Load and True after every pass through Activated once both combo reads have
	''' finished.
	''' </summary>
	Dim ClickFlg As Boolean 
	Dim GridRow1 As Integer
	Dim GridSort As Short
	Dim PicBoxWidth As Integer
	Dim PicBoxHeight As Integer
    ''' <summary>
    ''' Holds the page geometry in millimetres and landscape orientation, filled at the end of Load.
    ''' </summary>
    Dim PriMarg As PrintMargin
    ''' <summary>
    ''' Captures the orientation just set before Landscape is switched on. Load sets it to False on
    ''' the line before, so this always holds the portrait value.
    ''' </summary>
    Private DefaultLandscape As Boolean
    Private Sub Frm_Rireki_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '参照は各スロットのアクティベイトに。
        If IsInitializing Then Exit Sub
        ' Both combo sets are filled before ClickFlg is raised and Set_Form runs, so Set_Form sees
        ' loaded lists.
        Combo_Read()
        Combo_ReadS()
        ClickFlg = True
        Set_Form()
    End Sub

    Private Sub Frm_Rireki_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        Dim titstr As String
        Dim TextWidth As Integer

        ' Double buffering with all painting in WM_PAINT reduces flicker when the grids and
        ' picture box redraw.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        IsInitializing = True

        Size = New Size(925, 593)

        '一覧タイトル
        titstr = myRireki & "履歴"
        Me.Text = titstr
        titstr = myRireki & "種別"

        ' Spreads a short caption across the label, with the case chosen by length minus one. A
        ' 2-character text gets two spaces between its characters, so "AB" becomes "A  B". Texts
        ' of 3 or 4 characters get one space between each pair. Texts of 1, 5 or 6 characters are
        ' copied unchanged. An empty string gives -1, and a text over 6 characters gives 6 or
        ' more, so no case matches and the label keeps its designer text.
        Select Case Len(myStep1) - 1
            Case 1
                Label10.Text = myStep1.Chars(0) & Space(2) & myStep1.Chars(1)
            Case 2
                Label10.Text = myStep1.Chars(0) & Space(1) & myStep1.Chars(1) & Space(1) & myStep1.Chars(2)
            Case 3
                Label10.Text = myStep1.Chars(0) & Space(1) & myStep1.Chars(1) & Space(1) & myStep1.Chars(2) & Space(1) & myStep1.Chars(3)
            Case 0, 4, 5
                Label10.Text = myStep1
        End Select
        Select Case Len(myStep2) - 1
            Case 1
                Label11.Text = myStep2.Chars(0) & Space(2) & myStep2.Chars(1)
            Case 2
                Label11.Text = myStep2.Chars(0) & Space(1) & myStep2.Chars(1) & Space(1) & myStep2.Chars(2)
            Case 3
                Label11.Text = myStep2.Chars(0) & Space(1) & myStep2.Chars(1) & Space(1) & myStep2.Chars(2) & Space(1) & myStep2.Chars(3)
            Case 0, 4, 5
                Label11.Text = myStep2
        End Select
        Select Case Len(myStep3) - 1
            Case 1
                Label12.Text = myStep3.Chars(0) & Space(2) & myStep3.Chars(1)
            Case 2
                Label12.Text = myStep3.Chars(0) & Space(1) & myStep3.Chars(1) & Space(1) & myStep3.Chars(2)
            Case 3
                Label12.Text = myStep3.Chars(0) & Space(1) & myStep3.Chars(1) & Space(1) & myStep3.Chars(2) & Space(1) & myStep3.Chars(3)
            Case 0, 4, 5
                Label12.Text = myStep3
        End Select
        ' titstr was reassigned after setting the window caption, so Label2 shows the type
        ' heading, not the history title.
        Select Case Len(titstr) - 1
            Case 1
                Me.Label2.Text = titstr.Chars(0) & Space(2) & titstr.Chars(1)
            Case 2
                Me.Label2.Text = titstr.Chars(0) & Space(1) & titstr.Chars(1) & Space(1) & titstr.Chars(2)
            Case 3
                Me.Label2.Text = titstr.Chars(0) & Space(1) & titstr.Chars(1) & Space(1) & titstr.Chars(2) & Space(1) & titstr.Chars(3)
            Case 0, 4, 5
                Me.Label2.Text = titstr
        End Select

        ' The interval is one second; this line does not start the timer.
        Timer1.Interval = 1000

        MSHFlexGrid1.ContextMenuStrip = ContextMenuStrip1
        MSHFlexGrid2.ContextMenuStrip = ContextMenuStrip2

        ' With the Custom format, the pickers display their CustomFormat pattern instead of the
        ' standard long or short date.
        DatePicker1.Format = DateTimePickerFormat.Custom
        DatePicker2.Format = DateTimePickerFormat.Custom
        TimePicker1.Format = DateTimePickerFormat.Custom
        TimePicker2.Format = DateTimePickerFormat.Custom


        ClickFlg = False
        GridSort = 2
        GridRow1 = 0
        ' The picture box is fixed at 200 by 200. That size is then stored in PicBoxWidth and
        ' PicBoxHeight as its base dimensions.
        PictureBox1.Size = New System.Drawing.Size(200, 200)

        PicBoxWidth = PictureBox1.Width
        PicBoxHeight = PictureBox1.Height

        ' FlexGridの初期設定
        Call MsGrid_Title()
        Msgflg_R = 1


        TextWidth = 55

        '印刷の設定
        PrintDocument1.DefaultPageSettings.Landscape = False
        PrintDocument1.DefaultPageSettings.Margins.Left = TextWidth
        PrintDocument1.DefaultPageSettings.Margins.Right = TextWidth
        PrintDocument1.DefaultPageSettings.Margins.Top = TextWidth
        PrintDocument1.DefaultPageSettings.Margins.Bottom = TextWidth
        DefaultLandscape = PrintDocument1.DefaultPageSettings.Landscape
        ' After the portrait value has been captured, the document defaults to landscape for
        ' printing.
        PrintDocument1.DefaultPageSettings.Landscape = True
        '----------mm単位
        PriMarg.Landscape = True
        ' Page settings are in hundredths of an inch, so multiplying by 0.254 gives millimetres.
        ' For example, the 55 margin becomes 55 × 0.254 = 13.97 mm.
        PriMarg.HardX = 0.254F * PrintDocument1.DefaultPageSettings.HardMarginX
        PriMarg.HardY = 0.254F * PrintDocument1.DefaultPageSettings.HardMarginY
        PriMarg.Left = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Right
        PriMarg.PaperHeight = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height
        PriMarg.PaperWidth = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width

    End Sub
    Private Sub MsGrid_Title()

        ' Only columns 1 to 3 (number, date, title) have a width. Columns 0 and 4 to 17 are given
        ' width 0, so they exist but are not visible.
        With MSHFlexGrid1

            .FixedRows = 1
            .Cols = 18
            .Rows = 1
            ' Row 0 is the fixed header row. The Cell* properties below apply to the current cell,
            ' so each block selects .Col before setting the text and colours.
            .Row = 0
            .FontFixed = New Font("ＭＳ Ｐゴシック", 10)        'フォントサイズ
            .Font = New Font("ＭＳ Ｐゴシック", 10)        'フォントサイズ
            .GridColorFixed = Color.Black
            ' Alignment value 4 is the centred setting, as the comments on the per-column calls
            ' note.
            Call .set_FixedAlignment(1, 4)
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat

            .set_RowHeight(0, 400)

            .set_ColWidth(0, 0)
            .set_ColWidth(1, 500)
            .set_ColWidth(2, 1400)
            .set_ColWidth(3, 3000)

            .set_ColWidth(4, 0)
            .set_ColWidth(5, 0)
            .set_ColWidth(6, 0)
            .set_ColWidth(7, 0)
            .set_ColWidth(8, 0)
            .set_ColWidth(9, 0)
            .set_ColWidth(10, 0)
            .set_ColWidth(11, 0)
            .set_ColWidth(12, 0)
            .set_ColWidth(13, 0)
            .set_ColWidth(14, 0)
            .set_ColWidth(15, 0)
            .set_ColWidth(16, 0)
            .set_ColWidth(17, 0)
            '選択用
            .RowHeightMin = 340     ' 行間の設定
            .Col = 1
            .Text = "NO"
            .set_ColAlignmentFixed(1, 4)                                '固定列文字位置(中央)
            .set_ColAlignment(1, 4)                                '固定列文字位置(中央)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            ' Header cells are drawn in bold only when MajoVer equals 5; otherwise they keep the
            ' normal weight of the 10-point font.
            If MajoVer = 5 Then
                .CellFontBold = True
            End If
            .Col = 2
            .Text = "日付"
            .set_ColAlignmentFixed(2, 4)                                '固定列文字位置(中央)
            .set_ColAlignment(2, 4)                                '固定列文字位置(中央)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then
                .CellFontBold = True
            End If
            .Col = 3
            .Text = "　　　題  名"
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then
                .CellFontBold = True
            End If

            ' The hidden columns get empty headers but still receive centred fixed alignment, so
            ' they stay consistent if a width is ever set.
            .Col = 4
            .Text = ""
            .set_ColAlignmentFixed(4, 4)                                '固定列文字位置(中央)
            .Col = 5
            .Text = ""
            .set_ColAlignmentFixed(5, 4)                                '固定列文字位置(中央)
            .Col = 6
            .Text = ""
            .set_ColAlignmentFixed(6, 4)                                '固定列文字位置(中央)
            .Col = 7
            .Text = ""
            .set_ColAlignmentFixed(7, 4)                                '固定列文字位置(中央)
            .Col = 8
            .Text = ""
            .set_ColAlignmentFixed(8, 4)                                '固定列文字位置(中央)
            .Col = 9
            .Text = ""
            .set_ColAlignmentFixed(9, 4)                                '固定列文字位置(中央)
            .Col = 10
            .Text = ""
            .set_ColAlignmentFixed(10, 4)                                '固定列文字位置(中央)
            .Col = 11
            .Text = ""
            .set_ColAlignmentFixed(11, 4)                                '固定列文字位置(中央)
            .Col = 12
            .Text = ""
            .set_ColAlignmentFixed(12, 4)                                '固定列文字位置(中央)
            .Col = 13
            .Text = ""
            .set_ColAlignmentFixed(13, 4)                                '固定列文字位置(中央)
            .Col = 14
            .Text = ""
            .set_ColAlignmentFixed(14, 4)                                '固定列文字位置(中央)
            .Col = 15
            .Text = ""
            .set_ColAlignmentFixed(15, 4)                                '固定列文字位置(中央)
            .Col = 16
            .Text = ""
            .set_ColAlignmentFixed(16, 4)                                '固定列文字位置(中央)
            .Col = 17
            .Text = ""
            .set_ColAlignmentFixed(17, 4)                                '固定列文字位置(中央)
        End With

        ' The second grid has one header row and three body rows to start with. Only columns 1 to
        ' 3 (number, selection, title) are visible, and columns 0 and 4 have width 0.
        With MSHFlexGrid2

            .FixedRows = 1
            .Cols = 5
            .Rows = 4
            .Row = 0
            .FontFixed = New Font("ＭＳ Ｐゴシック", 10)        'フォントサイズ
            .Font = New Font("ＭＳ Ｐゴシック", 10)        'フォントサイズ
            .GridColorFixed = Color.Black
            Call .set_FixedAlignment(1, 4)
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat

            .set_RowHeight(0, 400)

            .set_ColWidth(0, 0)
            .set_ColWidth(1, 400)
            .set_ColWidth(2, 500)
            .set_ColWidth(3, 3000)

            .set_ColWidth(4, 0)

            '選択用
            .RowHeightMin = 300     ' 行間の設定
            .Col = 1
            .Text = "NO"
            .set_ColAlignmentFixed(1, 4)                                '固定列文字位置(中央)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then
                .CellFontBold = True
            End If
            .Col = 2
            .Text = "選択"
            .set_ColAlignmentFixed(2, 4)                                '固定列文字位置(中央)
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then
                .CellFontBold = True
            End If
            ' Unlike the first two columns, the title header gets no centred alignment call here.
            .Col = 3
            .Text = "題  名"
            .CellForeColor = Color.White
            .CellBackColor = Color.Green
            If MajoVer = 5 Then
                .CellFontBold = True
            End If
            .Col = 4
            .Text = ""
            .set_ColAlignmentFixed(4, 4)                                '固定列文字位置(中央)

        End With

        ' These three text boxes are hidden at the end of grid setup, so they are not shown when
        ' the form first appears.
        Txt_File1.Visible = False
        Txt_File2.Visible = False
        Txt_File3.Visible = False

    End Sub

End Class
