' Lays out two flex grids and runs in-place editing of the value column (5) of MSHFlexGrid1, where
' column 7 holds a format code, column 8 a changed flag and labelBoxs mirrors the visible rows. A
' click or double-click on column 5 goes through GridEdit_Set, which opens Text1 for codes below 5
' or DTPicker1 for codes 5 to 10 and places the editor over the clicked row. Key and wheel
' handlers on both editors move between rows through EditKeyCode1, passing 0 for up and 1 for
' down. DTP_Checked writes a picked value back into the grid and enables UpdateB and CancelB, and
' Frm_DataChanged treats an enabled CancelB as unsaved work when the form is deactivated. FlexBack
' keeps the cell's text from before editing so Escape in the picker can restore it.
Partial Friend Class Frm_Setubi
    Inherits System.Windows.Forms.Form

    '   *** MSGridの初期値セット（列見出しのフォント）
    Private Sub MsGrid_Title()
        ' Column 5 holds the value, column 7 the format code and column 8 the changed flag; zero
        ' widths keep columns 0, 2, 3 and 7 to 10 hidden.
        With MSHFlexGrid1
            ' The grid starts with only its header row, and Row 0 is selected so the cell settings
            ' below apply to header cells.
            .FixedRows = 1 : .Cols = 11 : .Rows = 1 : .Row = 0
            .FontFixed = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = Color.Black
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
            .set_FixedAlignment(1, 4)
            .set_RowHeight(0, 400)
            .set_ColWidth(0, 0)
            .set_ColWidth(1, 700)   'No
            .set_ColWidth(2, 0)
            .set_ColWidth(3, 0)  '項目
            .set_ColWidth(4, 2800)  '項目名
            .set_ColWidth(5, 3000)  'データ
            .set_ColWidth(6, 900) '単位
            .set_ColWidth(7, 0) 'フォーマットフラグ
            .set_ColWidth(8, 0) '更新フラグ
            .set_ColWidth(9, 0)
            .set_ColWidth(10, 0)
            .RowHeightMin = 340
            ' Text, CellForeColor and CellBackColor act on the current cell, so each header cell
            ' is selected with .Col before it is styled; bold is applied only when MajoVer is 5.
            .Col = 1 : .Text = "  NO  " : .set_ColAlignmentFixed(1, 4)
            .CellForeColor = Color.White : .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 2 : .Text = " " : .set_ColAlignmentFixed(2, 4)
            .Col = 3 : .Text = " " : .set_ColAlignment(3, 4)
            .Col = 4 : .Text = "項　目　名" : .set_ColAlignmentFixed(4, 4)
            .CellForeColor = Color.White : .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 5 : .Text = "　　データ" : .set_ColAlignmentFixed(5, 4)
            .CellForeColor = Color.White : .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 6 : .Text = "　単位" : .set_ColAlignmentFixed(6, 4)
            .CellForeColor = Color.White : .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 7 : .Text = "" : .set_ColAlignmentFixed(5, 4)
            .CellForeColor = Color.White : .CellBackColor = Color.Green
            .Col = 8 : .Text = "" : .set_ColAlignmentFixed(8, 4)
            .Col = 9 : .Text = "" : .set_ColAlignmentFixed(9, 4)
            .Col = 10 : .Text = "" : .set_ColAlignmentFixed(10, 4)
        End With

        '   *** グリッドタイトルセット（台帳項目一覧）
        With MSHFlexGrid2
            ' The second grid shows only NO, the selection mark in column 3 and the item name in
            ' column 4; every other column has zero width.
            .FixedRows = 1 : .Cols = 10 : .Rows = 1 : .Row = 0
            .FontFixed = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)
            .GridColorFixed = Color.Black
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
            .set_FixedAlignment(1, 4)
            .set_RowHeight(0, 400)
            .set_ColWidth(0, 0)
            .set_ColWidth(1, 700) 'NO
            .set_ColWidth(2, 0)
            .set_ColWidth(3, 500) '選択
            .set_ColWidth(4, 3300) '項目
            .set_ColWidth(5, 0) '項目CD
            .set_ColWidth(6, 0)
            .set_ColWidth(7, 0)
            .set_ColWidth(8, 0)
            .set_ColWidth(9, 0)
            .RowHeightMin = 300
            .Col = 1 : .Text = "  NO  " : .set_ColAlignmentFixed(1, 4)
            .CellForeColor = Color.White : .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 2 : .Text = " " : .set_ColAlignmentFixed(2, 4)
            .Col = 3 : .Text = "選択" : .set_ColAlignmentFixed(3, 4)
            .CellForeColor = Color.White : .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 4 : .Text = "項　目　名" : .set_ColAlignmentFixed(4, 4)
            .CellForeColor = Color.White : .CellBackColor = Color.Green
            If MajoVer = 5 Then .CellFontBold = True
            .Col = 5 : .Text = "" : .set_ColAlignmentFixed(5, 4)
            .Col = 6 : .Text = "" : .set_ColAlignmentFixed(6, 4)
            .Col = 7 : .Text = "" : .set_ColAlignmentFixed(7, 4)
            .Col = 8 : .Text = "" : .set_ColAlignmentFixed(3, 4)
            .Col = 9 : .Text = "" : .set_ColAlignmentFixed(3, 4)
        End With

    End Sub

    ''' <summary>
    ''' Losing activation runs the unsaved-change prompt and records the current selection in
    ''' Sinfo_S.
    ''' </summary>
    Private Sub Frm_Setubi_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Frm_DataChanged()
    End Sub

    ''' <summary>
    ''' Resets the MDI parent's toolbar state for this form and returns the print orientation to
    ''' DefaultLandscape.
    ''' </summary>
    Private Sub Frm_Setubi_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MDIFEL.ToolStripButton7.Checked = False
        MDIFEL.ToolStripMenuItem7.Enabled = True
        MDIFEL.ToolStripButton1.Enabled = False
        PrintDocument1.DefaultPageSettings.Landscape = DefaultLandscape
        MDIFEL.ToolStripButton1.Checked = False
    End Sub

    ''' <summary>
    ''' An enabled CancelB marks unsaved edits. If the user answers Yes but Data_Check or Hozon
    ''' fails, the sub exits before Sinfo_S is touched; answering No discards nothing and still
    ''' records the selection.
    ''' </summary>
    Private Sub Frm_DataChanged()
        Dim ans As String = Nothing
        If CancelB.Enabled Then
            ans = "台帳は変更されています。保存して終了しますか？"
            If MessageBox.Show(ans, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                If Not Data_Check() Then Exit Sub
                If Not Hozon() Then Exit Sub
            End If
        End If
        ' arg stays True only when both ComboSC and ComboSbC have items; kicode is kept only when
        ' DataMode is not 0 and ComboKiC has items.
        Sinfo_S.arg = True
        If ComboSC.Items.Count > 0 Then
            Sinfo_S.sicode = ComboSC.Text
            If ComboSbC.Items.Count > 0 Then
                Sinfo_S.secode = ComboSbC.Text
                If DataMode = 0 Then
                    Sinfo_S.kicode = Nothing
                Else
                    If ComboKiC.Items.Count > 0 Then
                        Sinfo_S.kicode = ComboKiC.Text
                    Else
                        Sinfo_S.kicode = Nothing
                    End If
                End If
            Else
                ' sicode was set a few lines above and is cleared again here when the sub-combo is
                ' empty; secode keeps whatever value it had.
                Sinfo_S.sicode = Nothing
                Sinfo_S.arg = False
            End If
        Else
            Sinfo_S.arg = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the current row's column 5 text into the edit box and places the box at a fixed
    ''' offset from the grid's right edge. Text1 is the control selected and focused.
    ''' </summary>
    Private Sub MSFGEdit1(ByVal MSHFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Edit As TextBox)
        Dim ret(1) As Integer

        Edit.Text = MSHFlexGrid.get_TextMatrix(MSHFlexGrid.Row, 5)
        With MSHFlexGrid
            ret(0) = .Width - 268
            ' The row offset assumes 23-pixel rows counted from TopRow; for example Row 3 with
            ' TopRow 1 gives Top + 7 + 23 × 3 = Top + 76.
            ret(1) = .Bounds.Top + 7 + 23 * (.Row + 1 - .TopRow)
            Edit.Location = New System.Drawing.Point(ret(0), ret(1))
            Edit.Visible = True
            Text1.SelectAll()
            Text1.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Seeds the picker from the cell text, or from the current date or time when the text cannot
    ''' be read as one, and sets its checkbox from column 8.
    ''' </summary>
    Private Sub MSFGEdit2(ByVal MSHFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Edit As DateTimePicker, ByVal DataFormat As Integer)
        Dim ret(1) As Integer
        Dim dateStr As String = Today & " " & Now
        Dim outputDt As DateTime
        Dim checkFlg As Boolean

        ' A changed flag of "0" leaves the picker unchecked; any other text, including empty,
        ' checks it.
        If MSHFlexGrid.get_TextMatrix(MSHFlexGrid.Row, 8) = "0" Then
            checkFlg = False
        Else
            checkFlg = True
        End If

        '*****   入力された日付にグリッドの日付を表示 ********************
        With MSHFlexGrid
            ' String.Format has no placeholders here, so what reaches Edit.Value is the text of
            ' its first argument, converted implicitly to a Date.
            Select Case DataFormat
                Case 5 '*****  2017年12月13日
                    If Not IsDate(.get_TextMatrix(.Row, 5)) Then
                        Edit.Value = String.Format(Today, "yyyy 年 MM 月 dd 日")
                    Else
                        Edit.Value = String.Format(.get_TextMatrix(.Row, 5), "yyyy 年 MM 月 dd 日")
                    End If
                Case 6 '***** 2017年12月          
                    If Not IsDate(.get_TextMatrix(.Row, 5)) Then
                        Edit.Value = String.Format(Today, "yyyy 年 MM 月")
                    Else
                        Edit.Value = String.Format(.get_TextMatrix(.Row, 5), "yyyy 年 MM 月")
                    End If
                Case 7
                    If Not IsDate(.get_TextMatrix(.Row, 5)) Then
                        Edit.Value = String.Format(Today, "MM 月 dd 日")
                    Else
                        Edit.Value = String.Format(.get_TextMatrix(.Row, 5), "MM 月 dd 日")
                    End If
                Case 8
                    If Not DateTime.TryParse(.get_TextMatrix(.Row, 5), outputDt) Then
                        Edit.Value = String.Format(Now, "HH 時 mm 分 ss 秒")
                    Else
                        ' Time-only text gets today's date in front so the conversion to the
                        ' picker's Date yields a full date-time.
                        dateStr = Today & " " & .get_TextMatrix(.Row, 5)
                        Edit.Value = String.Format(dateStr, "HH 時 mm 分 ss 秒")
                    End If
                Case 9
                    If Not DateTime.TryParse(.get_TextMatrix(.Row, 5), outputDt) Then
                        Edit.Value = String.Format(Now, "HH 時 mm 分")
                    Else
                        dateStr = Today & " " & .get_TextMatrix(.Row, 5)
                        Edit.Value = String.Format(dateStr, "HH 時 mm 分")
                    End If
                Case 10
                    If Not DateTime.TryParse(.get_TextMatrix(.Row, 5), outputDt) Then
                        Edit.Value = String.Format(Now, "mm 分 ss 秒")
                    Else
                        ' Minute-second text has no hour, so " 00時 " is placed between today's
                        ' date and the cell text.
                        dateStr = Today & " 00時 " & .get_TextMatrix(.Row, 5)
                        Edit.Value = String.Format(dateStr, "mm 分 ss 秒")
                    End If
            End Select
            ' DTPPrev keeps the starting value. DTPVali is reset so DTP_Checked writes nothing
            ' until it is set True, and DTPAloowOk lets arrow keys in the picker move rows.
            DTPPrev = Edit.Value
            DTPVali = False
            DTPicker1.Checked = checkFlg
            DTPAloowOk = True
            Text1.Visible = False
            ' The picker uses offsets of 269 and 4 where the text box uses 268 and 7.
            ret(0) = .Width - 269
            ret(1) = .Bounds.Top + 4 + 23 * (.Row + 1 - .TopRow)
            Edit.Location = New System.Drawing.Point(ret(0), ret(1))
            ' The picker is shown only when the grid has data rows below the header.
            If .Rows > 1 Then Edit.Visible = True
            Edit.Focus()
        End With
    End Sub

    ''' <summary>
    ''' Moving focus to Text3 also fires Leave on an open editor, which hides it.
    ''' </summary>
    Private Sub Panel7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel7.MouseUp
        Text3.Focus()
    End Sub

    Private Sub Panel8_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel8.MouseUp
        Text3.Focus()
    End Sub

    ''' <summary>
    ''' Stores the mouse-down position in MousePointx and MousePointy.
    ''' </summary>
    Private Sub MSHFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseDownEvent) Handles MSHFlexGrid1.MouseDownEvent
        MousePointx = e.x
        MousePointy = e.y
    End Sub

    Private Sub MSFlexGrid1_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent

        ' Releases within 18 units of the grid's right edge are ignored.
        If e.x > MSHFlexGrid1.Width - 18 Then
        Else
            With MSHFlexGrid1
                If .MouseRow = 0 Then Exit Sub
                ' Button value 2 is the right button; the current row is moved to the row under
                ' the mouse before editing starts.
                If e.button = 2 Then
                    MSHFlexGrid1.Row = MSHFlexGrid1.MouseRow
                End If
                If .MouseCol = 5 Then
                    ' Opens the editor only for clicks above the bottom of the last data row; with
                    ' Rows = 4 the limit is 31 + 22 × 3 = 97.
                    If e.y <= 31 + 22 * (.Rows - 1) Then
                        ' FlexBack holds the original text for Escape in the picker, and FlexRow
                        ' the row being edited.
                        FlexBack = .get_TextMatrix(.Row, 5)
                        FlexRow = .Row
                        GridEdit_Set()
                    End If
                End If
            End With
        End If
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DblClick
        ' Double-clicks are skipped while IsInitializing is set; the check uses the current column
        ' rather than the column under the mouse.
        If IsInitializing Then Exit Sub
        With MSHFlexGrid1
            If .MouseRow >= 1 Then
                If .Col = 5 Then
                    FlexBack = .get_TextMatrix(.Row, 5)
                    FlexRow = .Row
                    GridEdit_Set()
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Chooses the editor from the format code in column 7 and sets the IME mode or picker format
    ''' before showing it.
    ''' </summary>
    Private Sub GridEdit_Set()
        Dim dFormat As Integer

        ' Comparing a String with Nothing in VB is also True for empty text, so a blank format
        ' code opens no editor; non-numeric text would make CInt throw.
        If IsNothing(MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 7)) Or MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 7) = Nothing Then Exit Sub
        dFormat = CInt(MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 7))
        Select Case dFormat
            ' Codes 1, 3 and 4 turn on Hiragana input and 2 turns the IME off; a code of 0 or
            ' below leaves the IME mode unchanged but still opens the text box.
            Case Is < 5
                Select Case dFormat
                    Case 1, 3, 4 : Text1.ImeMode = Windows.Forms.ImeMode.Hiragana
                    Case 2 : Text1.ImeMode = Windows.Forms.ImeMode.Off
                End Select
                MSFGEdit1(MSHFlexGrid1, Text1) '***** Text.Textへの表示
            Case Else
                ' Code 5 uses the drop-down calendar and 6 to 10 use the up-down spinner; a code
                ' above 10 keeps the previous CustomFormat.
                Select Case dFormat
                    Case 5 : DTPicker1.CustomFormat = "yyyy 年 MM 月 dd 日" : DTPicker1.ShowUpDown = False
                    Case 6 : DTPicker1.CustomFormat = "yyyy 年 MM 月" : DTPicker1.ShowUpDown = True
                    Case 7 : DTPicker1.CustomFormat = "MM 月 dd 日" : DTPicker1.ShowUpDown = True
                    Case 8 : DTPicker1.CustomFormat = "HH 時 mm 分 ss 秒" : DTPicker1.ShowUpDown = True
                    Case 9 : DTPicker1.CustomFormat = "HH 時 mm 分" : DTPicker1.ShowUpDown = True
                    Case 10 : DTPicker1.CustomFormat = "mm 分 ss 秒" : DTPicker1.ShowUpDown = True
                End Select
                MSFGEdit2(MSHFlexGrid1, DTPicker1, dFormat)
        End Select
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim lastChar As String = Nothing
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.J
                    ' Ctrl+J opens the info handler. Ctrl+W and Ctrl+Q move focus to Text2 first,
                    ' which fires Text1_Leave and hides the editor before the update or cancel
                    ' handler runs.
                    InfoButton.Focus() : InfoButton_Click(sender, e)
                Case Keys.W : Text2.Focus()
                    If UpdateB.Enabled = True Then UpdateB_Click(sender, e)
                Case Keys.Q : Text2.Focus()
                    If CancelB.Enabled = True Then CancelB_Click(sender, e)
            End Select
        Else
            '*****   バックアップ
            MojiBack = Text1.Text
        End If
        ' Escape clears the box here, before EditKeyCodetxt hides it.
        If e.KeyCode = Keys.Escape Then Text1.Text = Nothing
        If e.Control = True Then Exit Sub
        If MojiBack <> Text1.Text Then
            MojiBack = Text1.Text
            lastChar = Microsoft.VisualBasic.Right(Text1.Text, 1)
        Else
            MojiBack = Nothing : lastChar = Nothing
        End If
        If lastChar <> Nothing Then
            ' In code page 932 a full-width character takes two bytes, so this test matches a last
            ' character that is full-width after upper-casing.
            If System.Text.Encoding.GetEncoding(932).GetByteCount(StrConv(lastChar, VbStrConv.Uppercase)) = 2 Then
                SendKeys.Send("{BS}")
            End If
        End If
        EditKeyCodetxt(MSHFlexGrid1, Text1, e.KeyCode)
        ' Text1_Leave later sets Msgflg back to 0 and the timer back to 1000 ms.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.PageDown Then
            '******  スクロール対応タイマースタート(0.01秒後)
            Timer1.Interval = 10 : Msgflg = 3
        End If
    End Sub

    Private Sub Text1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.Leave
        Text1.Visible = False
        Msgflg = 0 : Timer1.Interval = 1000
    End Sub

    Private Sub DTPicker1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DTPicker1.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Escape restores the text saved in FlexBack. labelBoxs is indexed by the visible
                ' position, so Row 5 with TopRow 3 uses labelBoxs(3).
                MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 5, FlexBack)
                labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = FlexBack
                DTPicker1.Visible = False
            Case Keys.Delete
                ' Delete empties the value and sets the changed flag in column 8, and enabling
                ' CancelB makes Frm_DataChanged prompt to save.
                UpdateB.Enabled = True
                CancelB.Enabled = True
                MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 8, "1")
                MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 5, Nothing)
                labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = Nothing
            Case Keys.Enter
        End Select
        ' Enter always moves to the next row; arrow and page keys move rows only while DTPAloowOk
        ' is True.
        If e.KeyCode = Keys.Enter Then
            EditKeyCodedtp(MSHFlexGrid1, DTPicker1, e.KeyCode)
        End If
        If (e.KeyCode = System.Windows.Forms.Keys.Up _
           Or e.KeyCode = System.Windows.Forms.Keys.PageUp _
           Or e.KeyCode = System.Windows.Forms.Keys.Down _
           Or e.KeyCode = System.Windows.Forms.Keys.PageDown) Then
            If DTPAloowOk Then
                EditKeyCodedtp(MSHFlexGrid1, DTPicker1, e.KeyCode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns a Return character into character 0 and marks it handled, so the Enter already acted
    ''' on in KeyDown is not passed on as a character.
    ''' </summary>
    Private Sub DTPicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DTPicker1.KeyPress
        Dim ia As Short
        ia = Asc(e.KeyChar)
        If ia = System.Windows.Forms.Keys.Return Then
            ia = 0
        End If
        e.KeyChar = Chr(ia)
        If ia = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by both editors: a positive wheel delta moves up with 0, anything else moves down
    ''' with 1.
    ''' </summary>
    Private Sub Text1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseWheel, DTPicker1.MouseWheel
        If e.Delta > 0 Then  ' 上にスクロールした場合
            EditKeyCode1(0)
        Else
            EditKeyCode1(1)
        End If
    End Sub

    Private Sub DTPicker1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTPicker1.Leave
        DTPicker1.Visible = False
    End Sub

    ''' <summary>
    ''' Does nothing unless DTPVali is True; otherwise writes the picker value, formatted by the
    ''' column 7 code, into column 5 and the matching label. Code 9, for example, writes a text such
    ''' as "09 時 05 分".
    ''' </summary>
    Private Sub DTP_Checked()
        Dim today As String = Nothing
        If DTPVali = True Then
            Select Case CInt(MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 7))
                Case 5 'DTPicker日付
                    MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 5, DTPicker1.Value.ToString("yyyy 年 MM 月 dd 日"))
                    labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5)
                Case 6 'DTPicker月日付
                    MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 5, DTPicker1.Value.ToString("yyyy 年 MM 月"))
                    labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5)
                Case 7
                    MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 5, DTPicker1.Value.ToString("MM 月 dd 日"))
                    labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5)
                Case 8 'DTPicker時分秒
                    MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 5, DTPicker1.Value.ToString("HH 時 mm 分 ss 秒"))
                    labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5)
                Case 9  'DTPicker時分
                    MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 5, DTPicker1.Value.ToString("HH 時 mm 分"))
                    labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5)
                Case 10 'DTPicker分秒
                    MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 5, DTPicker1.Value.ToString("mm 分 ss 秒"))
                    labelBoxs(MSHFlexGrid1.Row - MSHFlexGrid1.TopRow + 1).Text = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, 5)
            End Select
            ' The change flags are set even when the code matches none of the cases above.
            Changeflg = True
            UpdateB.Enabled = True
            CancelB.Enabled = True
            MSHFlexGrid1.set_TextMatrix(MSHFlexGrid1.Row, 8, "1")
        End If
    End Sub

    ''' <summary>
    ''' Up and PageUp pass 0, while Down, PageDown and Enter pass 1 to EditKeyCode1; Escape hides
    ''' the editor and gives focus to ComboS.
    ''' </summary>
    Private Sub EditKeyCodetxt(ByVal MSHFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Edit As TextBox, ByVal KeyCode As System.Windows.Forms.Keys)
        With MSHFlexGrid
            Select Case KeyCode
                Case Keys.Up, Keys.PageUp
                    EditKeyCode1(0)
                Case Keys.Down, Keys.PageDown
                    EditKeyCode1(1)
                Case Keys.Escape
                    Edit.Visible = False : ComboS.Focus()
                Case Keys.Enter
                    EditKeyCode1(1)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Same key mapping as EditKeyCodetxt, applied to the date picker.
    ''' </summary>
    Private Sub EditKeyCodedtp(ByVal MSHFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef Edit As DateTimePicker, ByVal KeyCode As System.Windows.Forms.Keys)
        With MSHFlexGrid
            Select Case KeyCode
                Case Keys.Up, Keys.PageUp
                    EditKeyCode1(0)
                Case Keys.Down, Keys.PageDown
                    EditKeyCode1(1)
                Case Keys.Escape
                    Edit.Visible = False : ComboS.Focus()
                Case Keys.Enter
                    EditKeyCode1(1)
            End Select
        End With
    End Sub

End Class
