' Edits the 項目マスタ table through a grid: Set_Form loads it sorted by code, the UpdFrame panel adds
' or changes one row at a time, and deletions only drop grid rows, so nothing reaches the database
' until Hozon rewrites the whole table from the grid. Save and cancel buttons being enabled is the
' form's marker of unsaved grid edits, which the cancel, deactivate and close paths read to reload
' or offer to save. Keyboard navigation goes through Text1, while the mouse handlers share
' TopClick and the mouse-down coordinates to tell header clicks, row clicks and scrolling apart.
' The grid also prints as a paged table through PrintDocument1, with margins kept in millimetres
' in PriMarg and CurrentPage and PriCount carrying position across PrintPage calls.
Imports System.Data.OleDb
Imports MSHierarchicalFlexGridLib
Imports System.Drawing.Printing

Partial Friend Class Frm_KFormat
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row last passed as the previous row to MSHFlexGrid_Hanten; Set_Form raises 0 to 1 before
    ''' using it as the selected row.
    ''' </summary>
    Dim GridRow1 As Integer
    ''' <summary>
    ''' Sort order used by the next header double-click, toggled between 1 and 2 after each sort;
    ''' Load and AddButton_Click reset it to 2 after sorting ascending on the code column.
    ''' </summary>
    Dim GridSort As Short
    ''' <summary>
    ''' Pointer position recorded on mouse-down, read by the double-click handler to ignore the
    ''' right-edge strip and the area below the last row.
    ''' </summary>
    Dim MousePointx As Single
    Dim MousePointy As Single
    ''' <summary>
    ''' Mouse state: 0 for a plain press, 1 for a press on the header row, 2 after a header
    ''' double-click sorted the grid, 3 when the grid scrolled while state was 1; the mouse-up
    ''' handler acts on it.
    ''' </summary>
    Dim TopClick As Single

    ''' <summary>
    ''' Zero-based page being printed; PrintPage resets it to 0 after the last page and the preview
    ''' handler resets it before showing.
    ''' </summary>
    Dim CurrentPage As Integer
    ''' <summary>
    ''' Margins and paper size in millimetres, converted from the hundredths of an inch used by
    ''' PageSettings by multiplying by 0.254.
    ''' </summary>
    Dim PriMarg As PrintMargin
    ''' <summary>
    ''' First grid row to print on the current page; set to 1 when page 0 starts and to the first
    ''' unprinted row at each page break.
    ''' </summary>
    Dim PriCount As Integer
    Dim EndPage As Integer
    ''' <summary>
    ''' Landscape setting restored to PrintDocument1 when the form closes; Load captures it right
    ''' after forcing portrait, so it holds False.
    ''' </summary>
    Dim DefaultLandscape As Boolean

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The form makes itself a child of MDIFEL and shows that parent as soon as it is
        ' constructed.
        Me.MdiParent = MDIFEL
        MDIFEL.Show()
    End Sub

    ''' <summary>
    ''' Ctrl shortcuts shared by the buttons and Text1: Ctrl+A adds, Ctrl+W saves and Ctrl+Q
    ''' cancels, the last two only while those buttons are enabled.
    ''' </summary>
    Private Sub CtrlButton_Down(ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.A
                AddButton_Click(AddButton, e)
            Case Keys.W
                If SaveButton.Enabled = True Then SaveButton_Click(SaveButton, e)
            Case Keys.Q
                If CancellButton.Enabled = True Then CancellButton_Click(CancellButton, e)
            Case Else
        End Select
    End Sub
    Private Sub AddButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddButton.KeyDown
        If e.Control = True Then CtrlButton_Down(e)
    End Sub
    ''' <summary>
    ''' Discards unsaved grid edits by rereading the table. Grid and buttons are disabled while the
    ''' question is open; answering No re-enables both buttons because the edits are still pending.
    ''' </summary>
    Private Sub CancellButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellButton.Click
        MSHFlexGrid1.Enabled = False
        SaveButton.Enabled = False
        CancellButton.Enabled = False
        If MessageBox.Show("変更した内容をｷｬﾝｾﾙしますか？", "確認", MessageBoxButtons.YesNo, _
        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            ' The selection call runs with row 0 before Set_Form rebuilds every row.
            Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)

            Call Set_Form()
            Text1.Focus()
        Else
            SaveButton.Enabled = True
            CancellButton.Enabled = True
        End If
        MSHFlexGrid1.Enabled = True
    End Sub
    Private Sub CancellButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CancellButton.KeyDown
        If e.Control = True Then CtrlButton_Down(e)
    End Sub
    Private Sub Frm_KFormat_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim MarginMM As Integer

        ' Double buffering with all painting in WM_PAINT reduces flicker while the grid is
        ' rebuilt.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        Me.Size = New System.Drawing.Size(590, 684)

        Me.MSHFlexGrid1.ContextMenuStrip = ContextMenuStrip1

        ' Centres the edit panel horizontally and places its bottom edge at the form's vertical
        ' midpoint.
        UpdFrame.Left = CInt(Me.Width / 2 - UpdFrame.Width / 2)
        UpdFrame.Top = CInt(Me.Height / 2 - UpdFrame.Height)

        GridSort = 2
        GridRow1 = 0

        ' The grid is hidden while its header row is built so the many cell-by-cell property
        ' changes are not drawn one at a time.
        With Me.MSHFlexGrid1
            .Visible = False
            .FixedRows = 1

            .Cols = 6
            .Rows = 1
            .Row = 0

            .FontFixed = New Font("ＭＳ Ｐゴシック", 11.0!)
            .Font = New Font("ＭＳ Ｐゴシック", 10.0!)

            .GridColorFixed = System.Drawing.Color.Black

            .GridLinesFixed = GridLineSettings.flexGridFlat

            .FixedAlignment(1) = 4
            .RowHeight(0) = 400
            ' Column 0 is a narrow spacer; the five data columns are code, name, unit, position
            ' and data type, in the column order Hozon and the print layout read.
            .ColWidth(0) = 20
            .ColWidth(1) = 1000
            .ColWidth(2) = 2600
            .ColWidth(3) = 1000
            .ColWidth(4) = 1300
            .ColWidth(5) = 1500
            .RowHeightMin = 290

            ' Setting Col with Row at 0 targets each header cell, so Text and the cell colours
            ' below apply to the header only.
            .Col = 1
            .Text = "　コード"
            .ColAlignment(1) = 4
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True

            .Col = 2
            .Text = "　　　項目名"
            .ColAlignment(2) = 1
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True

            .Col = 3
            .Text = "　単　位"
            .ColAlignment(3) = 4
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True

            .Col = 4
            .Text = "　　位　置"
            .ColAlignment(4) = 4
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True

            .Col = 5
            .Text = "　　データ型"
            .ColAlignment(5) = 4
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then .CellFontBold = True

            .Visible = True
        End With

        ' No edits exist yet, so saving and cancelling start disabled; every grid change enables
        ' both together.
        SaveButton.Enabled = False
        CancellButton.Enabled = False

        Call Combo_Read()
        Call Set_Form()

        ' Margins are in hundredths of an inch, so 55 is about 14 mm per side once scaled by
        ' 0.254.
        MarginMM = 55

        PrintDocument1.DefaultPageSettings.Landscape = False

        PrintDocument1.DefaultPageSettings.Margins.Left = MarginMM
        PrintDocument1.DefaultPageSettings.Margins.Right = MarginMM
        PrintDocument1.DefaultPageSettings.Margins.Top = MarginMM
        PrintDocument1.DefaultPageSettings.Margins.Bottom = MarginMM

        ' Captured after portrait is forced, so DefaultLandscape is False; the document then
        ' switches to landscape for this form's printouts.
        DefaultLandscape = PrintDocument1.DefaultPageSettings.Landscape
        PrintDocument1.DefaultPageSettings.Landscape = True

        PriMarg.Landscape = True
        ' Hard margins and page margins are converted to millimetres once here; PrintPage and the
        ' page-setup handler recompute the page margins from the document each time.
        PriMarg.HardX = 0.254F * PrintDocument1.DefaultPageSettings.HardMarginX
        PriMarg.HardY = 0.254F * PrintDocument1.DefaultPageSettings.HardMarginY

        PriMarg.Left = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Right

        ' PaperSize reports portrait dimensions whatever the orientation; PrintPage swaps them for
        ' landscape.
        PriMarg.PaperHeight = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height
        PriMarg.PaperWidth = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width

    End Sub

    ''' <summary>
    ''' Fills the two edit combos. Index 0 of each is a single space, which MSpace_Check treats as
    ''' nothing chosen.
    ''' </summary>
    Private Sub Combo_Read()
        AddCombo0.Items.Clear()

        AddCombo0.Items.Add(" ")
        ' List order differs from the stored position codes: the third entry here is stored as 2
        ' and the second as 1, so combo indexes cannot be used as codes.
        AddCombo0.Items.Add("左揃え")
        AddCombo0.Items.Add("中央揃え")
        AddCombo0.Items.Add("右揃え")
        AddCombo0.Items.Add("大項目")
        AddCombo0.Items.Add("小項目")


        AddCombo1.Items.Clear()
        ' After the blank entry the data types appear in stored-code order, so index n is code n;
        ' AddCombo0_SelectedIndexChanged relies on index 1 for heading rows.
        AddCombo1.Items.Add(" ")
        AddCombo1.Items.Add("テキスト型")
        AddCombo1.Items.Add("数値型")
        AddCombo1.Items.Add("ファイル型")
        AddCombo1.Items.Add("画像型")
        AddCombo1.Items.Add("年月日")
        AddCombo1.Items.Add("年月")
        AddCombo1.Items.Add("月日")
        AddCombo1.Items.Add("時分秒")
        AddCombo1.Items.Add("時分")
        AddCombo1.Items.Add("分秒")

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from 項目マスタ: fields 0 to 4 of each row are code, name, unit, position code
    ''' and data-type code, with the codes turned into the combo texts. Ends by sorting, selecting a
    ''' row and filling the edit fields, or clearing them when the table is empty. A read error
    ''' shows E401 and leaves the grid as far as it got.
    ''' </summary>
    Private Sub Set_Form()
        Dim rs As New OleDb.OleDbDataAdapter
        Dim dt As New DataTable
        Dim pB As String
        Dim i As Short
        Dim cd1 As Integer
        Dim od As OleDb.OleDbCommand = oConn.CreateCommand()
        Dim str1 As String

        Try
            pB = Nothing

            od.CommandText = "SELECT * FROM 項目マスタ ORDER BY 項目マスタ.項目コード"
            rs.SelectCommand = od
            rs.Fill(dt)

            ' Dropping to the header row alone clears every previous data row before the reload.
            MSHFlexGrid1.Rows = 1
            If dt.Rows.Count > 0 Then
                With Me.MSHFlexGrid1
                    .Visible = False
                    For i = 0 To dt.Rows.Count - 1
                        ' Rows come ordered by code, so equal codes are adjacent; only the first
                        ' row of each code is shown, since pB holds the last code added.
                        If (pB <> CStr(dt.Rows(i).Item(0))) Then
                            pB = dt.Rows(i).Item(0)
                            .Rows = .Rows + 1
                            .Row = .Rows - 1

                            .Col = 1
                            .Text = dt.Rows(i).Item(0)
                            .Col = 2
                            .Text = dt.Rows(i).Item(1)
                            .Col = 3
                            If IsDBNull(dt.Rows(i).Item(2)) Then
                                .Text = Nothing
                            Else
                                str1 = dt.Rows(i).Item(2)
                                .Text = str1

                            End If

                            .Col = 4
                            If IsDBNull(dt.Rows(i).Item(3)) Then
                                ' NULL is mapped to 99, which no case matches, so a missing
                                ' position shows as a single space; the same applies to the data
                                ' type below.
                                cd1 = 99
                            Else
                                cd1 = dt.Rows(i).Item(3)
                            End If
                            Select Case cd1
                                ' Stored position codes: 0 and 1 are the first two alignment texts
                                ' in that order reversed from the combo list, 2 is the combo's
                                ' second alignment text, and 3 and 4 are the two heading entries;
                                ' Hozon maps them back the same way.
                                Case 0
                                    .Text = "左揃え"
                                Case 1
                                    .Text = "右揃え"
                                Case 2
                                    .Text = "中央揃え"
                                Case 3
                                    .Text = "大項目"
                                Case 4
                                    .Text = "小項目"
                                Case Else
                                    .Text = " "
                            End Select

                            .Col = 5
                            If IsDBNull(dt.Rows(i).Item(4)) Then
                                cd1 = 99
                            Else
                                cd1 = dt.Rows(i).Item(4)
                            End If
                            Select Case cd1
                                Case 1
                                    .Text = "テキスト型"
                                Case 2
                                    .Text = "数値型"
                                Case 3
                                    .Text = "ファイル型"
                                Case 4
                                    .Text = "画像型"
                                Case 5
                                    .Text = "年月日"
                                Case 6
                                    .Text = "年月"
                                Case 7
                                    .Text = "月日"
                                Case 8
                                    .Text = "時分秒"
                                Case 9
                                    .Text = "時分"
                                Case 10
                                    .Text = "分秒"
                                Case Else
                                    .Text = " "
                            End Select
                        End If
                    Next i
                    .FixedRows = 1
                    .Col = 1
                    ' Sorts ascending on the code column (Col 1) so the grid matches its database
                    ' order even after the duplicate filter.
                    If .Row > 0 Then .TopRow = 1
                    If .TopRow > 0 Then .Sort = 1
                    .Visible = True
                End With

                With Me.MSHFlexGrid1
                    If .Rows > 1 Then
                        ' Grid_Txt copies the current row into the edit fields; the current row is
                        ' the last one added before sorting.
                        Call Grid_Txt()
                        If GridRow1 = 0 Then GridRow1 = 1

                        ' 24 data rows fit without scrolling, so a scrollbar appears only from the
                        ' 25th data row on; the same threshold is used wherever rows are added or
                        ' removed.
                        If .Rows < 25 Then
                            .ScrollBars = ScrollBarsSettings.flexScrollBarNone
                        Else
                            .ScrollBars = ScrollBarsSettings.flexScrollBarVertical
                        End If

                        .SuspendLayout()

                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow1, 0)

                        .ResumeLayout(False)
                    End If

                    ' Rows includes the header, so 11 grid rows show as 10 items.
                    lblGrid.Text = "( " & CStr(.Rows - 1) & " 件 )"
                End With
            Else
                'データが無い時
                Call Txt_Clear()
            End If
        Catch exc As Exception
            MessageBox.Show("データの取込みに失敗しました。(E401)" & vbCrLf & exc.Message, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        dt.Dispose()
        rs.Dispose()
        od.Dispose()
    End Sub

    ''' <summary>
    ''' Puts the lowest unused code into lblCode as three digits and blanks the other fields.
    ''' Because codes are unique and sorted, code i can only sit at row i or later, so the inner
    ''' search starts at row i. Example: codes 001, 002, 004 in rows 1 to 3 give 1 and 2 found, 3
    ''' missing, so lblCode becomes 003.
    ''' </summary>
    Private Sub Txt_Clear()
        Dim i As Integer
        Dim yendFlg As Boolean
        Dim j As Integer
        i = 1

        ' Default when every code up to the row count is taken: 3 items numbered 1 to 3 leave Rows
        ' at 4, giving 004; the loop then confirms 4 is free, since its inner search is empty.
        lblCode.Text = MSHFlexGrid1.Rows.ToString("00#")

        For i = 1 To MSHFlexGrid1.Rows
            yendFlg = False

            For j = i To MSHFlexGrid1.Rows - 1
                If i = Val(MSHFlexGrid1.TextMatrix(j, 1)) Then yendFlg = True : Exit For
            Next j
            If yendFlg = False Then
                lblCode.Text = i.ToString("00#")
                Exit For
            End If
        Next i
        Txt_name.Text = Nothing
        If AddCombo0.Items.Count > 0 Then AddCombo0.SelectedIndex = 0
        If AddCombo1.Items.Count > 0 Then AddCombo1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Enter moves on to the data-type combo, or straight to the confirm button when that combo is
    ''' locked; Escape closes the panel without changes.
    ''' </summary>
    Private Sub AddCombo0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AddCombo0.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return
                If AddCombo1.Enabled = True Then
                    AddCombo1.Focus()
                Else
                    UpdButton.Focus()
                End If

            Case System.Windows.Forms.Keys.Escape
                Call CancelB_Click(CancelB, e)
        End Select
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub AddCombo0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddCombo0.SelectedIndexChanged
        ' Heading entries force the data type to the first real type and lock it and the unit
        ' field, because heading rows carry neither.
        If AddCombo0.Text = "大項目" Or AddCombo0.Text = "小項目" Then
            AddCombo1.SelectedIndex = 1
            Txt_tani.BackColor = System.Drawing.Color.LightGray
            Txt_tani.Enabled = False
            AddCombo1.Enabled = False
        Else
            Txt_tani.BackColor = System.Drawing.Color.White
            Txt_tani.Enabled = True
            AddCombo1.Enabled = True
        End If
    End Sub

    Private Sub AddCombo1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AddCombo1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Return
                UpdButton.Focus()
            Case System.Windows.Forms.Keys.Escape
                Call CancelB_Click(CancelB, e)
        End Select
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' File and image types have no position or unit, so the position combo is locked and the unit
    ''' cleared; any other type unlocks both.
    ''' </summary>
    Private Sub AddCombo1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddCombo1.SelectedIndexChanged
        If AddCombo1.Text = "ファイル型" Or AddCombo1.Text = "画像型" Then
            AddCombo0.Enabled = False
            Txt_tani.Text = ""
            Txt_tani.BackColor = System.Drawing.Color.LightGray
            Txt_tani.Enabled = False
        Else
            AddCombo0.Enabled = True
            Txt_tani.BackColor = System.Drawing.Color.White
            Txt_tani.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces 項目マスタ with the grid contents and returns False on failure. The table is first
    ''' copied to 項目マスタB, then emptied and refilled row by row; if anything fails after the copy,
    ''' 項目マスタ is refilled from 項目マスタB, so a failed save leaves the earlier rows in place. An error
    ''' shows E402.
    ''' </summary>
    Private Function Hozon() As Boolean
        Hozon = True
        Dim i As Integer
        Dim typ As Integer
        Dim cd1 As Integer
        Dim MojiBuf1 As String
        Dim MojiBuf2 As String
        Dim backedup As Boolean = False

        Dim od As OleDb.OleDbCommand = oConn.CreateCommand
        Try
            ' Backup, delete and insert steps must stay in this order: backedup is set only after
            ' the copy finishes, so a failure while copying never triggers the restore from a
            ' half-filled backup.
            od.CommandText = "DELETE 項目マスタB.* FROM 項目マスタB"
            od.ExecuteNonQuery()
            od.CommandText = "INSERT INTO 項目マスタB SELECT * FROM 項目マスタ"
            od.ExecuteNonQuery()
            backedup = True
            od.CommandText = "DELETE 項目マスタ.* FROM 項目マスタ"
            od.ExecuteNonQuery()

            With MSHFlexGrid1
                If .Rows > 1 Then
                    ' OleDb binds parameters by position, not by name, so the Parameters.Add calls
                    ' below must follow the column order of this VALUES list.
                    od.CommandText = "INSERT INTO 項目マスタ(項目コード, 項目名, 単位,位置, データ型) VALUES(@code, @name, @tani, @ichi, @datatype)"
                    For cd1 = 1 To .Rows - 1
                        ' The same command is reused for each row, so the previous row's
                        ' parameters are cleared first.
                        od.Parameters.Clear()
                        .Row = cd1
                        '項目ｺｰﾄﾞ
                        .Col = 1
                        od.Parameters.Add(New OleDbParameter("@code", OleDbType.Char, 3))
                        od.Parameters("@code").Value = .Text
                        '項目名
                        .Col = 2
                        od.Parameters.Add(New OleDbParameter("@name", OleDbType.Char, 20))
                        od.Parameters("@name").Value = .Text
                        '単位処理
                        .Col = 3
                        ' An empty unit cell is stored as NULL rather than an empty string,
                        ' matching the NULL test in Set_Form.
                        If .Text = vbNullString Then
                            od.Parameters.Add(New OleDbParameter("@tani", OleDbType.Char, 20))
                            od.Parameters("@tani").Value = DBNull.Value
                        Else
                            od.Parameters.Add(New OleDbParameter("@tani", OleDbType.Char, 20))
                            od.Parameters("@tani").Value = .Text
                        End If
                        '位置処理
                        .Col = 4

                        MojiBuf1 = .Text
                        ' Reverse of the mapping in Set_Form; 10 marks any other text, including
                        ' the blank entry, and is written as NULL.
                        Select Case MojiBuf1
                            Case "左揃え"
                                i = 0
                            Case "右揃え"
                                i = 1
                            Case "中央揃え"
                                i = 2
                            Case "大項目"
                                i = 3
                            Case "小項目"
                                i = 4
                            Case Else
                                i = 10
                        End Select

                        If i < 10 Then
                            od.Parameters.Add(New OleDbParameter("@ichi", OleDbType.Integer))
                            od.Parameters("@ichi").Value = i
                        Else
                            od.Parameters.Add(New OleDbParameter("@ichi", OleDbType.Integer))
                            od.Parameters("@ichi").Value = DBNull.Value
                        End If
                        'データ型処理

                        .Col = 5

                        MojiBuf2 = .Text
                        ' Data type codes run from 1 to 10, in the same order as the AddCombo1
                        ' list after its blank first entry. Blank or any other text is written as NULL.
                        Select Case MojiBuf2
                            Case "テキスト型"
                                typ = 1
                            Case "数値型"
                                typ = 2
                            Case "ファイル型"
                                typ = 3
                            Case "画像型"
                                typ = 4
                            Case "年月日"
                                typ = 5
                            Case "年月"
                                typ = 6
                            Case "月日"
                                typ = 7
                            Case "時分秒"
                                typ = 8
                            Case "時分"
                                typ = 9
                            Case "分秒"
                                typ = 10
                            Case Else
                                typ = 0
                        End Select

                        od.Parameters.Add(New OleDbParameter("@datatype", OleDbType.Integer))
                        od.Parameters("@datatype").Value = If(typ = 0, DBNull.Value, CObj(typ))

                        od.ExecuteNonQuery()
                    Next cd1
                End If
            End With
            ' Reached only after every row was inserted; both assignments mark the save for code
            ' outside this form.
            kalloc_flg3 = 1
            Mid(intSaveInfo, 3, 1) = "1"

        Catch exc As Exception

            ' A new command is created for the restore because the failed one may be mid-statement
            ' with row parameters attached.
            od = oConn.CreateCommand()
            If backedup Then
                od.CommandText = "DELETE 項目マスタ.* FROM 項目マスタ"
                od.ExecuteNonQuery()
                od.CommandText = "INSERT INTO 項目マスタ SELECT * FROM 項目マスタB"
                od.ExecuteNonQuery()
            End If

            Hozon = False

            Dim str As String = "データの保存に失敗しました。(E402)" & vbCrLf & exc.Message
            MessageBox.Show(str, "書込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        od.Dispose()
    End Function

    ''' <summary>
    ''' Opens the edit panel in add mode. The grid is re-sorted ascending by code first, the row
    ''' count is checked against MaxCount, and the panel is prepared with the next free code, blank
    ''' fields and button text 登録, which UpdButton_Click1 uses to tell add from change.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim str As String

        With MSHFlexGrid1
            .Visible = False
            .Col = 1
            If .TopRow > 0 Then
                .Sort = 1
                GridSort = 2
            End If
            .Visible = True
        End With

        If MSHFlexGrid1.Rows < MaxCount Then
            MSHFlexGrid1.Enabled = False
            AddButton.Enabled = False

            UpdFrame.Visible = True

            Call Txt_Clear()

            UpdButton.Text = "登録"

            ' Both change handlers are called directly because Txt_Clear sets index 0, which does
            ' not raise the event when the index was already 0, so the enabled states would
            ' otherwise stay from the previous edit.
            Call AddCombo0_SelectedIndexChanged(AddCombo0.Items, e)
            Call AddCombo1_SelectedIndexChanged(AddCombo1.Items, e)

            Txt_name.Focus()
        Else
            str = "項目の件数が最大値を超えるため追加できません。(E403)"
            MessageBox.Show(str, "追加ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Removes the current grid row from the grid only; the database changes on the next save.
    ''' </summary>
    Private Sub Grid_Del()
        With Me.MSHFlexGrid1
            If .Rows > 1 Then
                ' RemoveItem cannot take the grid's last non-fixed row, so when only one data row
                ' remains it is dropped by shrinking Rows to 1.
                If .Rows > 2 Or .Row > 1 Then
                    .RemoveItem(MSHFlexGrid1.Row)
                Else
                    .Rows = 1
                End If
            End If

            If .Rows < 25 Then
                .ScrollBars = ScrollBarsSettings.flexScrollBarNone
            Else
                .ScrollBars = ScrollBarsSettings.flexScrollBarVertical
            End If

            lblGrid.Text = "( " & CStr(.Rows - 1) & " 件 )"
        End With
    End Sub

    ''' <summary>
    ''' Closes the edit panel without touching the grid and returns focus to Text1; also called for
    ''' Escape in the panel's fields and after Grid_Add.
    ''' </summary>
    Private Sub CancelB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelB.Click
        UpdFrame.Visible = False

        MSHFlexGrid1.Enabled = True
        AddButton.Enabled = True

        Text1.Focus()
    End Sub

    ''' <summary>
    ''' Leaving the form prompts to save only while MDIFEL.ToolStripButton4 is checked.
    ''' </summary>
    Private Sub Frm_KFormat_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        If MDIFEL.ToolStripButton4.Checked = False Then Exit Sub

        Call Frm_DataChanged()
    End Sub

    ''' <summary>
    ''' Closing always offers to save pending edits, then resets MDIFEL's toolbar state and puts the
    ''' document back to the orientation captured in Load.
    ''' </summary>
    Private Sub Frm_KFormat_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Call Frm_DataChanged()
        MDIFEL.ToolStripButton4.Checked = False
        MDIFEL.ToolStripMenuItem4.Enabled = True

        PrintDocument1.DefaultPageSettings.Landscape = DefaultLandscape

    End Sub
    ''' <summary>
    ''' Asks whether to save when the cancel button is enabled, which every grid edit turns on. Yes
    ''' saves through Hozon; No reloads the table only while MDIFEL.ToolStripButton4 is checked,
    ''' otherwise the edits stay in the grid with the buttons disabled. A failed save exits with the
    ''' buttons still disabled.
    ''' </summary>
    Private Sub Frm_DataChanged()
        Dim strbuf As String
        If CancellButton.Enabled = True Then
            SaveButton.Enabled = False
            CancellButton.Enabled = False

            strbuf = "【 " & Text & " 】" & vbCrLf & vbCrLf & "項目マスタは変更されています。保存しますか？"

            If MessageBox.Show(strbuf, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                If Hozon() = False Then
                    Exit Sub
                End If
            ElseIf MDIFEL.ToolStripButton4.Checked = True Then

                Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)

                Call Set_Form()
                Text1.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Saves after confirmation; the buttons are re-enabled only when the user declines or Hozon
    ''' fails, so a successful save leaves nothing pending.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        MSHFlexGrid1.Enabled = False
        SaveButton.Enabled = False
        CancellButton.Enabled = False

        If MessageBox.Show("データを保存します。よろしいですか？", "確認", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If Hozon() = False Then SaveButton.Enabled = True : CancellButton.Enabled = True
            Text1.Focus()
        Else
            SaveButton.Enabled = True
            CancellButton.Enabled = True
        End If
        MSHFlexGrid1.Enabled = True

        Text1.Focus()
    End Sub
    Private Sub SaveButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveButton.KeyDown
        If e.Control = True Then CtrlButton_Down(e)
    End Sub

    ''' <summary>
    ''' Text1 serves as the grid's keyboard focus: Up, PageUp and Left move up one row, Down,
    ''' PageDown and Right move down, Enter opens the selected row for change and Delete deletes it.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                EditKeyCode(0)
            Case System.Windows.Forms.Keys.PageUp
                EditKeyCode(0)
            Case System.Windows.Forms.Keys.Left
                EditKeyCode(0)
            Case System.Windows.Forms.Keys.Down
                EditKeyCode(1)
            Case System.Windows.Forms.Keys.PageDown
                EditKeyCode(1)
            Case System.Windows.Forms.Keys.Right
                EditKeyCode(1)
            Case System.Windows.Forms.Keys.Enter
                Call TSMenuItemUpd_Click(TSMenuItemUpd, eventArgs)
            Case System.Windows.Forms.Keys.Delete
                Call TSMenuItemDel_Click(TSMenuItemDel, eventArgs)
            Case Else
                If eventArgs.Control = True Then CtrlButton_Down(eventArgs)
        End Select
    End Sub

    ''' <summary>
    ''' Every typed character is replaced by code 0 and marked handled, so Text1 never shows text
    ''' and only its KeyDown keys take effect.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        KeyAscii = 0
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Wheel up moves the selection up one row, any other delta moves it down.
    ''' </summary>
    Private Sub Text1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseWheel
        If e.Delta > 0 Then
            EditKeyCode(0)
        Else
            EditKeyCode(1)
        End If
    End Sub

    ''' <summary>
    ''' Moves the selection one row with wrap-around, scrolling so the row stays within the 24
    ''' visible rows. Does nothing with fewer than two items.
    ''' </summary>
    Private Sub EditKeyCode(ByRef KeyUpDn As Short) 'KeyUpDn=0:上,1:下

        With MSHFlexGrid1
            If KeyUpDn = 0 Then
                If .Rows > 2 Then
                    If .Row > .FixedRows Then
                        .Row = .Row - 1
                        If .Row < .TopRow Then .TopRow = .TopRow - 1
                    Else
                        ' Wrapping up from row 1 lands on the last row; with 29 items (Rows 30)
                        ' TopRow becomes 6, showing rows 6 to 29.
                        .Row = .Rows - 1
                        If .Rows > 24 Then .TopRow = .Rows - 24
                    End If

                    With MSHFlexGrid1
                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow1)
                    End With
                End If
            Else
                If .Rows > 2 Then
                    If .Row < .Rows - 1 Then
                        .Row = .Row + 1
                        ' Row TopRow+23 is the last visible one; going past it scrolls by one row.
                        If .Row > .TopRow + 23 Then .TopRow = .TopRow + 1
                    Else
                        .Row = 1
                        .TopRow = 1
                    End If

                    With MSHFlexGrid1
                        Call MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow1)
                    End With
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Confirms the edit panel. Checks required fields, then in add mode also checks for a
    ''' duplicate name, applies the change or adds the row, and reselects the row holding lblCode's
    ''' code after the grid was re-sorted.
    ''' </summary>
    Private Sub UpdButton_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdButton.Click
        Dim Cd1 As Integer
        Dim cd2 As Integer

        If MSpace_Check() = False Then Exit Sub

        ' The duplicate-name check runs only when adding; a change may keep the same name.
        If UpdButton.Text <> "変更" Then
            If Double_Check() = False Then Exit Sub

            Call MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
        End If

        UpdFrame.Visible = False

        ' Lets the panel disappear from the screen before the grid work below.
        Application.DoEvents()

        MSHFlexGrid1.Enabled = False
        AddButton.Enabled = True

        If UpdButton.Text = "変更" Then
            Call Grid_Update()
        Else
            Call Grid_Add(e)

            ' Grid_Update enables these buttons itself only when something changed; an added row
            ' always counts as a change.
            SaveButton.Enabled = True
            CancellButton.Enabled = True
        End If

        ' Finds the row whose code equals lblCode after sorting; if none matches, the loop leaves
        ' Cd1 at Rows.
        For Cd1 = 1 To MSHFlexGrid1.Rows - 1
            If CInt(lblCode.Text) = CInt(MSHFlexGrid1.TextMatrix(Cd1, 1)) Then Exit For
        Next Cd1

        With MSHFlexGrid1
            ' Scrolls so the row is visible: row 30 outside the window gives TopRow 7, making it
            ' the last of the 24 visible rows; a row at or below 23 becomes the top row.
            If Cd1 < .TopRow Or Cd1 > .TopRow + 23 Then
                If Cd1 > 23 Then
                    .TopRow = Cd1 - 23
                    cd2 = Cd1 - 23
                    If .TopRow <> cd2 Then .TopRow = cd2
                Else
                    .TopRow = Cd1
                End If
            ElseIf Cd1 = 1 Then
                MSHFlexGrid1.TopRow = 1
            End If
        End With

        Call MSHFlexGrid_Hanten(MSHFlexGrid1, Cd1, GridRow1)

        MSHFlexGrid1.Enabled = True

        Text1.Focus()
    End Sub

    ''' <summary>
    ''' Copies the current grid row's five columns into the edit panel fields.
    ''' </summary>
    Private Sub Grid_Txt()
        With Me.MSHFlexGrid1
            .Col = 1
            lblCode.Text = .Text
            .Col = 2
            Txt_name.Text = .Text
            .Col = 3
            Txt_tani.Text = .Text
            .Col = 4
            AddCombo0.Text = .Text
            .Col = 5
            AddCombo1.Text = .Text

        End With
    End Sub

    ''' <summary>
    ''' Appends the panel's values as a new grid row, then sorts by code so the new row moves into
    ''' place, closes the panel and updates the scrollbar and item count. File and image rows get an
    ''' empty position.
    ''' </summary>
    Private Sub Grid_Add(ByVal e As System.EventArgs)

        With Me.MSHFlexGrid1
            .Rows = .Rows + 1
            .Row = .Rows - 1
            .FixedRows = 1

            .Col = 1
            .Text = lblCode.Text
            .Col = 2
            .Text = Txt_name.Text
            .Col = 3
            .Text = Txt_tani.Text
            If AddCombo1.Text = "ファイル型" Or AddCombo1.Text = "画像型" Then
                .Col = 4
                .Text = vbNullString
            Else
                .Col = 4
                .Text = AddCombo0.Text
            End If
            .Col = 5
            .Text = AddCombo1.Text

            .Col = 1
            If .TopRow > 0 Then .Sort = 1
            Call CancelB_Click(CancelB, e)

            If .Rows < 25 Then
                .ScrollBars = ScrollBarsSettings.flexScrollBarNone
            Else
                .ScrollBars = ScrollBarsSettings.flexScrollBarVertical
            End If

            lblGrid.Text = "( " & CStr(.Rows - 1) & " 件 )"
        End With
    End Sub

    ''' <summary>
    ''' Applies the panel's values to the current row, comparing each field with the cell so that
    ''' only real changes enable save and cancel. A changed data type is allowed only when Del_Check
    ''' finds the code unused in either assignment table; otherwise E404 is shown and nothing on the
    ''' row is changed.
    ''' </summary>
    Private Sub Grid_Update()
        Dim str As String
        Dim chg As Boolean
        chg = False

        With MSHFlexGrid1
            If MSHFlexGrid1.TextMatrix(.Row, 5) <> AddCombo1.Text Then
                If Del_Check() = True Then
                    If AddCombo1.Text = "ファイル型" Or AddCombo1.Text = "画像型" Then
                        .Col = 4
                        .Text = vbNullString
                    Else
                        If MSHFlexGrid1.TextMatrix(.Row, 4) <> AddCombo0.Text _
                            Then .Col = 4 : .Text = AddCombo0.Text
                    End If
                    .Col = 5
                    .Text = AddCombo1.Text
                    chg = True

                Else
                    str = "項目名[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2) & " ]は既に使われているため、" & vbCrLf & _
                          "データ型の変更はできません。(E404)"
                    MessageBox.Show(str, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            Else

                If MSHFlexGrid1.TextMatrix(.Row, 4) <> AddCombo0.Text Then
                    .Col = 4
                    .Text = AddCombo0.Text
                    chg = True
                End If
            End If

            ' The name is compared and copied separately so a name-only change also counts.
            If MSHFlexGrid1.TextMatrix(.Row, 2) <> Txt_name.Text _
           Then .Col = 2 : .Text = Txt_name.Text : chg = True

            ' After the branch above, the cell differs from the combo when a file or image type
            ' blanked the position. Heading entries keep it empty; otherwise the unit is copied if
            ' it differs. Either way the row counts as changed.
            If MSHFlexGrid1.TextMatrix(.Row, 4) <> AddCombo0.Text Then
                If AddCombo0.Text = "大項目" Or AddCombo0.Text = "小項目" Then
                    .Col = 4
                    .Text = vbNullString
                Else
                    If MSHFlexGrid1.TextMatrix(.Row, 3) <> Txt_tani.Text Then
                        .Col = 3
                        .Text = Txt_tani.Text
                    End If
                End If
                chg = True
            Else
                If MSHFlexGrid1.TextMatrix(.Row, 3) <> Txt_tani.Text Then
                    .Col = 3
                    .Text = Txt_tani.Text
                    chg = True
                End If
            End If
        End With

        If chg = True Then
            SaveButton.Enabled = True
            CancellButton.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A double-click on a data row within the filled rows opens it for change; one on the header
    ''' row sorts by the column under the pointer, alternating ascending and descending, and sets
    ''' TopClick to 2 so mouse-up selects the new top row.
    ''' </summary>
    Private Sub MSFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DblClick
        If MousePointx > MSHFlexGrid1.Width - 18 Then Exit Sub

        With MSHFlexGrid1
            If .Row = 0 Then Exit Sub
            If .MouseRow >= 1 Then
                ' Rows are taken as about 20 pixels high, so with Rows at 5 only clicks at y 95 or
                ' above the grid top count; clicks below the last row are ignored.
                If MousePointy <= 20 * .Rows - 5 Then TSMenuItemUpd_Click(TSMenuItemUpd, e)
            Else
                .Visible = False
                .TopRow = 1
                .Col = .MouseCol
                If .TopRow > 0 Then
                    .Sort = GridSort
                    If GridSort = 1 Then
                        GridSort = 2
                    Else
                        GridSort = 1
                    End If
                End If
                .Visible = True

                TopClick = 2
            End If
        End With
    End Sub

    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        ' Each press starts from state 0; a press on the header row outside the right-edge strip
        ' becomes state 1 so a following scroll or mouse-up is told apart from a row click.
        TopClick = 0
        If MSHFlexGrid1.MouseRow = 0 And TopClick <> 1 Then
            If e.x > 0 And e.x <= MSHFlexGrid1.Width - 18 Then TopClick = 1
        End If
        MousePointx = e.x
        MousePointy = e.y
    End Sub

    ''' <summary>
    ''' Acts on the state left by mouse-down, double-click and scroll. Presses within 18 of the
    ''' right edge are ignored.
    ''' </summary>
    Private Sub MSFlexGrid1_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent
        If e.x > MSHFlexGrid1.Width - 18 Then Exit Sub

        Select Case TopClick
            Case 0
                With MSHFlexGrid1
                    If .Rows > 1 Then
                        If e.y <= .Rows * 20 - 5 Then
                            If .MouseRow = 0 Then Exit Sub
                            ' A plain click selects the row under the pointer and hands focus to
                            ' Text1; a right click (button 2) also opens the context menu at the
                            ' pointer, converted from grid to screen coordinates.
                            Call MSHFlexGrid_Hanten(MSHFlexGrid1, .MouseRow, GridRow1)
                            Text1.Focus()
                            If e.button = 2 Then
                                Dim p As Point = New Point(0, 0)
                                Dim p1 As Point = MSHFlexGrid1.PointToScreen(p)

                                p.X = p1.X + e.x
                                p.Y = p1.Y + e.y

                                MSHFlexGrid1.ContextMenuStrip.Show(p.X, p.Y)
                            End If
                        End If
                    End If
                End With

            Case 2
                With MSHFlexGrid1
                    ' After a header sort the top row, which is row 1, becomes the selection.
                    Call MSHFlexGrid_Hanten(MSHFlexGrid1, .TopRow, GridRow1)
                    Text1.Focus()
                End With

            Case 3
                ' A scroll that followed a header press selects the last of the 24 visible rows.
                Call MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.TopRow + 23, GridRow1)
                Text1.Focus()
                TopClick = 0
            Case 1
                Text1.Focus()
                TopClick = 0
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Returns False when the panel's name equals the name on any data row, shows E405 with that
    ''' row's code and selects that row, scrolling it into view with one row above it where
    ''' possible.
    ''' </summary>
    Public Function Double_Check() As Boolean
        Dim Cd1 As Integer
        Double_Check = True
        MSHFlexGrid1.Enabled = False

        For Cd1 = 1 To MSHFlexGrid1.Rows - 1
            If Txt_name.Text = MSHFlexGrid1.TextMatrix(Cd1, 2) Then
                Double_Check = False
                MessageBox.Show("項目名称がコード[ " & _
                          MSHFlexGrid1.TextMatrix(Cd1, 1) & " ]と重複しています。(E405)", _
                          "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' Uses a 21-row window here, so a match in the last three visible rows counts as
                ' visible too.
                If Cd1 < MSHFlexGrid1.TopRow Or Cd1 > MSHFlexGrid1.TopRow + 20 Then
                    If Cd1 > 1 Then
                        MSHFlexGrid1.TopRow = Cd1 - 1
                    Else
                        MSHFlexGrid1.TopRow = Cd1
                    End If
                End If

                Call MSHFlexGrid_Hanten(MSHFlexGrid1, Cd1, GridRow1)

                MSHFlexGrid1.Enabled = True
                Text1.Focus()

                Exit For
            End If
        Next Cd1

        MSHFlexGrid1.Enabled = True
    End Function

    Public Function Del_Check() As Boolean
        ' Holds the COUNT(*) result from ExecuteScalar, converted to Integer by assignment.
        Dim cd1 As New Integer
        Del_Check = True

        ' Returns False when the selected row's code appears in either assignment table; such an
        ' item can neither be deleted nor change its data type. A query error shows E406, and the
        ' result is False.
        Dim od As OleDb.OleDbCommand = oConn.CreateCommand()
        Try
            od.CommandText = "SELECT COUNT(*) FROM 設備項目割当 WHERE 項目コード = @keycode"
            od.Parameters.Add(New OleDbParameter("@keycode", OleDbType.Char, 3))
            od.Parameters("@keycode").Value = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1)
            cd1 = od.ExecuteScalar

            If cd1 > 0 Then
                Del_Check = False
                Exit Function
            End If

            od.Parameters.Clear()
            od.CommandText = "SELECT COUNT(*) FROM 機器項目割当 WHERE 項目コード = @keycode"
            od.Parameters.Add(New OleDbParameter("@keycode", OleDbType.Char, 3))
            od.Parameters("@keycode").Value = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1)
            cd1 = od.ExecuteScalar

            If cd1 > 0 Then
                Del_Check = False
                Exit Function
            End If

        Catch exc As Exception
            Dim str As String = "データの削除に失敗しました。(E406)" & vbCrLf & _
                                exc.Message
            MessageBox.Show(str, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Del_Check = False
        End Try

        od.Dispose()
    End Function

    ''' <summary>
    ''' Checks the panel before add or change: a name is required; a position is required unless the
    ''' type is file or image; a data type is always required. The first failure shows its message,
    ''' focuses that field and returns False.
    ''' </summary>
    Private Function MSpace_Check() As Boolean
        MSpace_Check = True
        Dim chk As Boolean
        If Txt_name.Text = vbNullString Then
            MessageBox.Show("項目名を入力してください。(E407)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Txt_name.Focus()
            MSpace_Check = False
        Else
            If AddCombo1.Text <> "ファイル型" And AddCombo1.Text <> "画像型" Then
                ' Both the blank list entry and an empty text count as no choice.
                chk = AddCombo0.Text = " " Or AddCombo0.Text = vbNullString
                If chk = True Then
                    MessageBox.Show("位置を選択してください。(E408)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    AddCombo0.Focus()
                    MSpace_Check = False
                    Exit Function
                End If
            End If

            chk = AddCombo1.Text = " " Or AddCombo1.Text = vbNullString
            If chk = True Then
                MessageBox.Show("データ型を選択してください。(E409)", "入力ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                AddCombo1.Focus()
                MSpace_Check = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Shared by the name and unit boxes. Enter from the unit box goes to the position combo; from
    ''' the name box it skips locked fields, going to the data type for file or image types, to the
    ''' position for heading entries, otherwise to the unit. Escape closes the panel.
    ''' </summary>
    Private Sub Txt_name_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_name.KeyPress, Txt_tani.KeyPress
        Dim KeyAscii As Integer = AscW(e.KeyChar)
        If KeyAscii = 13 Then
            If sender.Equals(Txt_tani) = True Then
                AddCombo0.Focus()
            ElseIf sender.Equals(Txt_name) = True Then
                If AddCombo1.Text = "ファイル型" Or AddCombo1.Text = "画像型" Then
                    AddCombo1.Focus()
                ElseIf AddCombo0.Text = "大項目" Or AddCombo0.Text = "小項目" Then
                    AddCombo0.Focus()
                Else
                    Txt_tani.Focus()
                End If
            End If
        End If

        If KeyAscii = System.Windows.Forms.Keys.Escape Then Call CancelB_Click(CancelB, e)
        e.KeyChar = ChrW(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the edit panel in change mode with the current row's values; the button text 変更 tells
    ''' UpdButton_Click1 to update instead of add. It also runs for Enter in Text1, where MouseRow
    ''' is the last row under the pointer, so a pointer left on the header blocks it.
    ''' </summary>
    Private Sub TSMenuItemUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemUpd.Click
        If MSHFlexGrid1.MouseRow = 0 Then Exit Sub

        With MSHFlexGrid1
            If .Rows > 1 Then
                .Enabled = False
                UpdFrame.Visible = True
                UpdButton.Text = "変更"
                lblCode.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1)
                Txt_name.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2)
                Txt_tani.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 3)
                AddCombo0.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 4)
                AddCombo1.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 5)
                Txt_name.SelectAll()

                Txt_name.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Deletes the current row from the grid after confirmation, but only when Del_Check finds its
    ''' code unused in both assignment tables; otherwise E410 is shown. Deleting enables save and
    ''' cancel, and the edit fields are refilled from the row now current.
    ''' </summary>
    Private Sub TSMenuItemDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemDel.Click
        Dim str As String
        If Del_Check() = True Then
            str = "項目名[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2) & " ]を削除します。よろしいですか？"
            If MessageBox.Show(str, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Call Grid_Del()
                SaveButton.Enabled = True
                CancellButton.Enabled = True

                ' With no data rows left the grid is disabled so clicks cannot select the header
                ' row.
                If MSHFlexGrid1.Rows < 2 Then MSHFlexGrid1.Enabled = False

                Call MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.Row, GridRow1)

                If MSHFlexGrid1.Rows > 1 Then Call Grid_Txt()

                Text1.Focus()
            End If
        Else
            str = "項目名[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2) & " ]は既に使われているため、削除できません。(E410)"
            MessageBox.Show(str, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Left-button movement over the panel, its shape or any of these labels releases mouse capture
    ''' and sends a message to the panel's window handle; the grid is never the target.
    ''' </summary>
    Private Sub UpdFrame_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UpdFrame.MouseMove, UpdShape.MouseMove, Label6.MouseMove, Label4.MouseMove, Label3.MouseMove, Label2.MouseMove, Label5.MouseMove, lblCode.MouseMove, Label1.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Call basWinAPI.ReleaseCapture()
            Call basWinAPI.SendMessage(UpdFrame.Handle, 161, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' A scroll during a header press only moves TopClick to 3 and leaves selection to mouse-up;
    ''' any other scroll keeps the selection on screen.
    ''' </summary>
    Private Sub MSHFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Scroll
        If TopClick = 1 Then
            TopClick = 3
        Else
            ScrollCheck(MSHFlexGrid1)
        End If
    End Sub

    ''' <summary>
    ''' Clamps the selected row into the 24 visible rows after a scroll: with TopRow 10, row 5
    ''' becomes 10 and row 40 becomes 33; the row is then reselected.
    ''' </summary>
    Private Sub ScrollCheck(ByRef MsFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)
        With MsFlexGrid
            If .Row - .TopRow < 0 Then
                .Row = .TopRow
            ElseIf .Row - .TopRow > 23 Then
                .Row = .TopRow + 23
            End If

            Call MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow1)
            Text1.Focus()
        End With
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        MDIFEL.Close()

    End Sub

    ''' <summary>
    ''' Shows page setup for PrintDocument1. The dialog's PageSettings are the document's own
    ''' default settings, so values written before ShowDialog already change the document; OK opens
    ''' the preview, while cancel writes back the landscape flag and margins saved in PriMarg,
    ''' converted from millimetres to hundredths of an inch.
    ''' </summary>
    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click

        Dim PSDialog As New PageSetupDialog
        PriMarg.Landscape = PrintDocument1.DefaultPageSettings.Landscape

        PriMarg.Left = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Right

        PSDialog.Document = PrintDocument1

        PSDialog.PageSettings.Landscape = PriMarg.Landscape
        PSDialog.PageSettings.Margins.Left = PriMarg.Left * 10
        PSDialog.PageSettings.Margins.Top = PriMarg.Top * 10
        PSDialog.PageSettings.Margins.Right = PriMarg.Right * 10
        PSDialog.PageSettings.Margins.Bottom = PriMarg.Bottom * 10

        If PSDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Console.WriteLine(PSDialog.PageSettings.Margins)

            Call PrintPreviewToolStripMenuItem_Click(sender, e)
        Else
            PrintDocument1.DefaultPageSettings.Landscape = PriMarg.Landscape

            PrintDocument1.DefaultPageSettings.Margins.Left = PriMarg.Left / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Top = PriMarg.Top / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Bottom = PriMarg.Bottom / 0.254F
            PrintDocument1.DefaultPageSettings.Margins.Right = PriMarg.Right / 0.254F
        End If
    End Sub

    ''' <summary>
    ''' Draws one page of the item list in millimetres: title and page number, a header row, then
    ''' one 6 mm line per grid row from PriCount until the next line would reach the bottom limit.
    ''' Column borders sit 12, 37, 117, 142 and 167 mm from the left margin.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim OutputArea As Single
        Dim UnitWidth1 As Integer

        Dim UnitHeight As Integer
        Dim RowLimit As Integer

        Dim LeftPt As Integer
        Dim TopPt As Integer

        Dim cd1 As Integer
        Dim cd2 As Integer

        PriMarg.Left = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Left
        PriMarg.Top = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Top
        PriMarg.Bottom = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Bottom
        PriMarg.Right = 0.254F * PrintDocument1.DefaultPageSettings.Margins.Right

        ' PaperSize does not follow orientation, so width and height are swapped for landscape.
        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            PriMarg.PaperHeight = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height
            PriMarg.PaperWidth = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width
        Else
            PriMarg.PaperWidth = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Height
            PriMarg.PaperHeight = 0.254F * PrintDocument1.DefaultPageSettings.PaperSize.Width
        End If

        ' The table starts 18 mm below the top margin, leaving room for the title and page number.
        TopPt = PriMarg.Top + 6 + 12

        ' Usable height, rounded down to whole 10 mm units, gives the bottom limit LeftPt.
        ' Example: TopPt 32 and LeftPt 192 let rows print while (cd1+1)*6+32 stays under 192, so
        ' cd1 reaches 26 and 25 items fit beside the header.
        UnitHeight = (PriMarg.PaperHeight - TopPt - PriMarg.Bottom) \ 10

        RowLimit = UnitHeight * 10
        UnitWidth1 = (PriMarg.PaperWidth - PriMarg.Left - PriMarg.Right) \ 50

        OutputArea = UnitWidth1 * 50

        LeftPt = TopPt + RowLimit

        Dim hdc As Graphics = e.Graphics

        '描画する色と幅を指定してペンを作成
        Dim myPen As New System.Drawing.Pen(System.Drawing.Color.Blue, 0.8F)

        Dim myPen1 As New System.Drawing.Pen(System.Drawing.Color.Red, 0.3F)
        Dim myPen2 As New System.Drawing.Pen(System.Drawing.Color.Green, 0.5F)
        Dim myPen3 As New System.Drawing.Pen(System.Drawing.Color.Blue, 2.0F)

        'グラデーションブラシを作成
        Dim myBrush As New System.Drawing.Drawing2D.LinearGradientBrush( _
            New PointF(0.0F, 100.0F), New PointF(210.0F, 100.0F), _
            System.Drawing.Color.Red, System.Drawing.Color.Wheat)
        '格子状のブラシを作成
        Dim myBrush2 As New System.Drawing.Drawing2D.HatchBrush( _
            System.Drawing.Drawing2D.HatchStyle.Cross, System.Drawing.Color.Green)

        Dim myfont1 As New System.Drawing.Font("ＭＳ 明朝", 14.0F, FontStyle.Bold)
        Dim myfont2 As New System.Drawing.Font("ＭＳ Ｐゴシック", 10.0F)

        Dim PrnLine As Integer
        Dim MSpag As String

        PrnLine = 1
        MSpag = Nothing

        Dim sf1 As New System.Drawing.StringFormat()
        sf1.FormatFlags = sf1.FormatFlags Or System.Drawing.StringFormatFlags.NoWrap

        ' The table is drawn 187 mm wide whatever the paper width; the value computed from
        ' UnitWidth1 is replaced here.
        OutputArea = 187

        hdc.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        ' Page 0 always starts from the first data row, so a new print or preview does not
        ' continue where the last one stopped.
        If CurrentPage = 0 Then PriCount = 1

        Dim rect1 As New RectangleF(PriMarg.Left, TopPt + PrnLine, 12, 0.254F * myfont2.Height)
        Dim rect2 As New RectangleF(PriMarg.Left + 12, TopPt + PrnLine, 25, 0.254F * myfont2.Height)

        Dim code1 As New RectangleF(PriMarg.Left + 40, TopPt + PrnLine, 52, 0.254F * myfont2.Height)
        Dim rect3 As New RectangleF(PriMarg.Left + 95, TopPt + PrnLine, 23, 0.254F * myfont2.Height)
        Dim rect4 As New RectangleF(PriMarg.Left + 120, TopPt + PrnLine, 23, 0.254F * myfont2.Height)
        Dim rect5 As New RectangleF(PriMarg.Left + 145, TopPt + PrnLine, 42, 0.254F * myfont2.Height)

        MSpag = "P." & CStr(CurrentPage + 1)

        ' The page number is drawn 6 mm above the header row, right-aligned in the last column's
        ' width.
        rect5.Y = TopPt + PrnLine - 6
        sf1.Alignment = System.Drawing.StringAlignment.Far
        e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect5, sf1)

        rect5.Y = TopPt + PrnLine
        sf1.Alignment = System.Drawing.StringAlignment.Center
        e.Graphics.DrawString("項目一覧", myfont1, Brushes.Blue, PriMarg.Left, PriMarg.Top)

        With MSHFlexGrid1
            ' cd1 counts lines drawn on this page, with 1 for the header, so line cd1 occupies
            ' TopPt+(cd1-1)*6 to TopPt+cd1*6.
            cd1 = 1

            e.Graphics.DrawString("NO", myfont2, Brushes.Black, rect1, sf1)
            MSpag = Trim$(.TextMatrix(0, 1))
            e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect2, sf1)
            MSpag = Trim(.TextMatrix(0, 2))
            e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, code1)
            MSpag = Trim(.TextMatrix(0, 3))
            e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect3)
            MSpag = Trim(.TextMatrix(0, 4))
            e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect4)
            MSpag = Trim(.TextMatrix(0, 5))
            e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect5)

            e.Graphics.DrawLine(myPen, PriMarg.Left, TopPt + 6, OutputArea + PriMarg.Left, TopPt + 6)

            e.Graphics.DrawLine(myPen2, 12 + PriMarg.Left, TopPt, 12 + PriMarg.Left, TopPt + 6)

            e.Graphics.DrawLine(myPen2, 12 + 25 + PriMarg.Left, TopPt, 12 + 25 + PriMarg.Left, TopPt + 6)
            e.Graphics.DrawLine(myPen2, 12 + 25 + 80 + PriMarg.Left, TopPt, 12 + 25 + 80 + PriMarg.Left, TopPt + 6)
            e.Graphics.DrawLine(myPen2, 12 + 25 + 105 + PriMarg.Left, TopPt, 12 + 25 + 105 + PriMarg.Left, TopPt + 6)
            e.Graphics.DrawLine(myPen2, 12 + 25 + 130 + PriMarg.Left, TopPt, 12 + 25 + 130 + PriMarg.Left, TopPt + 6)

            If .Rows > 1 Then
                For cd2 = PriCount To .Rows - 1
                    ' Checked before drawing, so the row that would overflow is kept in PriCount
                    ' for the next page and never drawn twice.
                    If ((cd1 + 1) * 6 + TopPt) >= LeftPt Then
                        PriCount = cd2
                        Exit For
                    End If

                    cd1 = cd1 + 1
                    ' The NO column prints the grid row index, so numbering continues across
                    ' pages.
                    MSpag = cd2

                    rect1.Y = (cd1 - 1) * 6 + TopPt + PrnLine
                    e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect1, sf1)

                    MSpag = .TextMatrix(cd2, 1)

                    rect2.Y = (cd1 - 1) * 6 + TopPt + PrnLine
                    e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect2, sf1)

                    MSpag = .TextMatrix(cd2, 2)

                    code1.Y = (cd1 - 1) * 6 + TopPt + PrnLine
                    e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, code1)

                    MSpag = .TextMatrix(cd2, 3)

                    rect3.Y = (cd1 - 1) * 6 + TopPt + PrnLine
                    e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect3)

                    MSpag = .TextMatrix(cd2, 4)
                    rect4.Y = (cd1 - 1) * 6 + TopPt + PrnLine
                    e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect4)

                    MSpag = .TextMatrix(cd2, 5)
                    rect5.Y = (cd1 - 1) * 6 + TopPt + PrnLine
                    e.Graphics.DrawString(MSpag, myfont2, Brushes.Black, rect5)

                    e.Graphics.DrawLine(myPen1, PriMarg.Left, cd1 * 6 + TopPt, OutputArea + PriMarg.Left, cd1 * 6 + TopPt)

                    e.Graphics.DrawLine(myPen2, 12 + PriMarg.Left, (cd1 - 1) * 6 + TopPt, 12 + PriMarg.Left, cd1 * 6 + TopPt)

                    e.Graphics.DrawLine(myPen2, 12 + 25 + PriMarg.Left, (cd1 - 1) * 6 + TopPt, 12 + 25 + PriMarg.Left, cd1 * 6 + TopPt)
                    e.Graphics.DrawLine(myPen2, 12 + 25 + 80 + PriMarg.Left, (cd1 - 1) * 6 + TopPt, 12 + 25 + 80 + PriMarg.Left, cd1 * 6 + TopPt)
                    e.Graphics.DrawLine(myPen2, 12 + 25 + 105 + PriMarg.Left, (cd1 - 1) * 6 + TopPt, 12 + 25 + 105 + PriMarg.Left, cd1 * 6 + TopPt)
                    e.Graphics.DrawLine(myPen2, 12 + 25 + 130 + PriMarg.Left, (cd1 - 1) * 6 + TopPt, 12 + 25 + 130 + PriMarg.Left, cd1 * 6 + TopPt)
                Next cd2
            End If
        End With

        ' CurrentPage returns to 0 after the last page, so the next print or preview starts again
        ' at item 1. A loop that ran to the end leaves cd2 at Rows; a page break leaves it at the
        ' row still to print.
        If cd2 > MSHFlexGrid1.Rows - 1 Or MSHFlexGrid1.Rows < 2 Then
            e.HasMorePages = False
            CurrentPage = 0
        Else
            e.HasMorePages = True
            CurrentPage = CurrentPage + 1
        End If
        ' The border height cd1*6 covers the header plus every line drawn on this page.
        e.Graphics.DrawRectangle(myPen, PriMarg.Left, TopPt, OutputArea, cd1 * 6)
    End Sub


    ''' <summary>
    ''' Resets paging to page 0 and shows the preview, sized from the paper dimensions treated as
    ''' pixels, capped at the MDI window size minus 20 and then scaled down; landscape swaps width
    ''' and height first.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        ActivateMdiChild(ActiveMdiChild)

        CurrentPage = 0
        PrintPreviewDialog1.Document = PrintDocument1

        PrintPreviewDialog1.StartPosition = FormStartPosition.CenterScreen
        PrintPreviewDialog1.PrintPreviewControl.StartPage = 0

        EndPage = PrintDialog1.PrinterSettings.MaximumPage

        PrintPreviewDialog1.PrintPreviewControl.Zoom = 0.75

        Dim pw As Integer
        Dim ph As Integer

        If PrintDocument1.DefaultPageSettings.Landscape = False Then
            pw = PrintDocument1.DefaultPageSettings.PaperSize.Width
            ph = PrintDocument1.DefaultPageSettings.PaperSize.Height

            If pw >= MDIFEL.Width - 20 Then pw = MDIFEL.Width - 20
            If ph >= MDIFEL.Height - 20 Then ph = MDIFEL.Height - 20

            PrintPreviewDialog1.Size = New System.Drawing.Size(pw * 0.78, ph * 0.8)
        Else
            ph = PrintDocument1.DefaultPageSettings.PaperSize.Width
            pw = PrintDocument1.DefaultPageSettings.PaperSize.Height
            If pw >= MDIFEL.Width - 20 Then pw = MDIFEL.Width - 20
            If ph >= MDIFEL.Height - 20 Then ph = MDIFEL.Height - 20
            PrintPreviewDialog1.Size = New System.Drawing.Size(pw * 0.75, ph * 0.82)
        End If

        PrintPreviewDialog1.PrintPreviewControl.AutoZoom = True
        PrintPreviewDialog1.PrintPreviewControl.AutoSize = True

        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A preview leaves its own controller on the document (Mono), which would print to
            ' the preview again instead of the printer.
            PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
            PrintDocument1.Print()
        End If
    End Sub
End Class
