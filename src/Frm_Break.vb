' Maintains the fault-type code list for the 故障種別 table in a flex grid, with an add/edit panel
' (UpdFrame) and a save/cancel pair that writes or discards the whole list. Load reads the table
' into BrkRs and Set_Form builds the grid from it. Add, edit and delete change only the grid and
' turn on SaveButton and CancellButton. Hozon then replaces the table with the grid rows, using
' 故障種別B as a backup copy. CancellButton being enabled serves as the unsaved-changes flag that the
' close prompt checks. Text1 takes no typed text and holds focus so that arrow keys, the mouse
' wheel, Enter and Delete drive the grid.
Imports AxMSHierarchicalFlexGridLib
Imports System.Runtime.InteropServices

Friend Class Frm_Break
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rows as last read from 故障種別, sorted by code. Cancel rebuilds the grid from this table, so it
    ''' must track the saved state; Hozon refills it after each successful write.
    ''' </summary>
    Private BrkRs As DataTable
    Private KarentRow As Integer
    Private KarentRowBak As Integer
    ''' <summary>
    ''' Passed as the second argument to MSHFlexGrid_Hanten on each selection change. It starts at 0
    ''' on load, and Set_Form raises it to 1 once data rows exist.
    ''' </summary>
    Private GridRow1 As Integer
    ''' <summary>
    ''' Sort setting used by the next header double-click; it alternates between 1 and 2, the grid's
    ''' generic ascending and descending settings.
    ''' </summary>
    Private GridSort As Int16
    ''' <summary>
    ''' Coordinates of the last MouseDown on the grid; the DblClick handler reads these because it
    ''' gets no position of its own.
    ''' </summary>
    Private MousePointx As Single
    Private MousePointy As Single
    ''' <summary>
    ''' Click state shared by the mouse and scroll handlers. 0 is an ordinary press and 1 a press on
    ''' the header row. 2 follows a header double-click sort, and 3 marks a scroll that happened
    ''' during a header press. MouseUp picks its action from this value.
    ''' </summary>
    Private TopClick As Single

    ''' <summary>
    ''' Ctrl shortcuts: A opens the add panel, W saves and Q cancels. Save and cancel fire only
    ''' while their buttons are enabled, which is only while unsaved changes exist.
    ''' </summary>
    Private Sub CtrlButton_Down(ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.A
                AddButton_Click(AddButton, e)
            Case System.Windows.Forms.Keys.W
                If SaveButton.Enabled = True Then
                    SaveButton_Click(SaveButton, e)
                End If
            Case System.Windows.Forms.Keys.Q
                If CancellButton.Enabled = True Then
                    CancellButton_Click(CancellButton, e)
                End If
        End Select
    End Sub

    Private Sub AddButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AddButton.KeyDown
        If e.Control Then
            CtrlButton_Down(e)
        End If
    End Sub

    Private Sub CancellButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellButton.Click
        Dim Msg As String

        ' Everything is disabled while the prompt is open; only the No path turns Save and Cancel
        ' back on, so after Yes the form counts as unchanged.
        MSHFlexGrid1.Enabled = False
        SaveButton.Enabled = False
        CancellButton.Enabled = False

        Msg = "変更した内容をｷｬﾝｾﾙしますか？"
        Select Case MessageBox.Show(Msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case System.Windows.Forms.DialogResult.Yes
                ' The highlight is moved to row 0 before Set_Form rebuilds the grid from BrkRs,
                ' discarding every unsaved add, edit and delete.
                MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
                Set_Form()

                '最後の入力コントロールにフォーカスを当てる
                Text1.Focus()

            Case Else
                SaveButton.Enabled = True
                CancellButton.Enabled = True
        End Select

        MSHFlexGrid1.Enabled = True
    End Sub

    Private Sub CancellButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CancellButton.KeyDown
        If e.Control Then
            CtrlButton_Down(e)
        End If
    End Sub

    Private Sub Frm_Break_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Adapter As New System.Data.OleDb.OleDbDataAdapter
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim MsgStr As String

        '再描画時のちらつきを抑える
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' Min, max and current size are all equal, so the window cannot be resized.
        MinimumSize = New System.Drawing.Size(222, 350)
        MaximumSize = New System.Drawing.Size(222, 350)
        Size = New System.Drawing.Size(222, 350)

        MsgStr = myRireki & "種別"

        Me.Text = MsgStr

        MSHFlexGrid1.ContextMenuStrip = ContextMenuStrip1

        ' Centres the edit panel horizontally and puts its bottom edge at the form's vertical
        ' middle. With a form height of 350 and a panel height of 100, Top becomes 75.
        UpdFrame.Left = (Me.Width / 2) - (UpdFrame.Width / 2)
        UpdFrame.Top = (Me.Height / 2) - UpdFrame.Height
        GridSort = 2
        GridRow1 = 0
        ' The header must exist before Set_Form runs, because Set_Form resets the grid to one row
        ' and appends data below that fixed row.
        MsGrid_Title()

        SaveButton.Enabled = False
        CancellButton.Enabled = False

        cmd = oConn.CreateCommand

        Try
            ' The table is created before the query runs, so if Fill throws, BrkRs still refers to
            ' a table for Set_Form, Grid_Txt and FormClosed.
            BrkRs = New DataTable
            cmd.CommandText = _
                "SELECT * FROM 故障種別 ORDER BY 故障種別.種別コード"
            Adapter.SelectCommand = cmd
            Adapter.Fill(BrkRs)

            Call Set_Form()

        Catch ex As Exception
            MessageBox.Show("データの取込みに失敗しました。(E851)" & vbCrLf & ex.Message, _
            "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Adapter.Dispose()
        cmd.Dispose()
    End Sub
    Private Sub MsGrid_Title()
        ' The grid is hidden while the header is built so the many cell property changes do not
        ' redraw one at a time.
        Me.SuspendLayout()

        With MSHFlexGrid1
            .Visible = False
            .FixedRows = 1
            ' Column 0 is a 20-twip spacer, column 1 holds the code and column 2 the type name.
            ' Each cell setting below applies to the cell chosen by .Row and .Col.
            .Cols = 3
            .Rows = 1
            .Row = 0

            .FontFixed = New System.Drawing.Font("ＭＳ Ｐゴシック", 11)
            .Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 10)

            .GridColorFixed = System.Drawing.Color.Black
            .GridLinesFixed = MSHierarchicalFlexGridLib.GridLineSettings.flexGridFlat
            .FixedAlignment(1) = 4
            .RowHeight(0) = 400
            .ColWidth(0) = 20
            .ColWidth(1) = 1000
            .ColWidth(2) = 1500
            .RowHeightMin = 290

            .Col = 1
            .Text = " コード"
            .ColAlignment(1) = 4
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then
                .CellFontBold = True
            End If

            .Col = 2
            .Text = " 　　種 別"
            .ColAlignment(2) = 1
            .CellForeColor = System.Drawing.Color.White
            .CellBackColor = System.Drawing.Color.Green
            If MajoVer = 5 Then
                .CellFontBold = True
            End If

            .Visible = True


        End With

        Me.ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from BrkRs, which Load fills and each save refills. Rows with a repeated code are
    ''' skipped, and since the query orders by code, repeats are adjacent.
    ''' </summary>
    Private Sub Set_Form()
        Dim Str_code As String = Nothing
        Dim ii As Integer

        ' Dropping to the header row first makes each rebuild start from an empty grid, whether it
        ' is called from Load or Cancel.
        MSHFlexGrid1.Rows = 1

        If BrkRs.Rows.Count > 0 Then

            With MSHFlexGrid1
                .Visible = False
                For ii = 0 To BrkRs.Rows.Count - 1
                    ' Str_code starts as Nothing, so the first row is always added. With codes
                    ' 001, 001, 002 the second 001 is skipped and two grid rows result.
                    If Str_code = CStr(BrkRs.Rows(ii)("種別コード")) Then
                    Else
                        Str_code = BrkRs.Rows(ii)("種別コード")
                        .Rows = .Rows + 1
                        .Row = .Rows - 1

                        .Col = 1
                        .Text = BrkRs.Rows(ii)("種別コード")
                        .Col = 2
                        .Text = BrkRs.Rows(ii)("故障種別")

                    End If

                Next ii

                .FixedRows = 1
                .Col = 1
                If .Row > 0 Then
                    .TopRow = 1
                End If
                ' Sorts on column 1 (.Col was just set) in ascending order, so the grid order
                ' matches the code order even if the text compare differs from the database order.
                If .TopRow > 0 Then
                    .Sort = 1
                End If

                .Visible = True
            End With
            ' Grid_Txt copies the current grid row's code and name into lblCode and Txt_name.
            KarentRow = 1
            Grid_Txt()
            With MSHFlexGrid1
                If .Rows > 1 Then
                    If GridRow1 = 0 Then
                        GridRow1 = 1
                    End If

                    ' Ten data rows fit in the visible area, so the scrollbar appears only from 10
                    ' data rows upward (11 grid rows counting the header).
                    If .Rows < 11 Then
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                    Else
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                    End If

                    .SuspendLayout()
                    MSHFlexGrid_Hanten(MSHFlexGrid1, GridRow1, 0)
                    .ResumeLayout(False)
                End If
                ' The count excludes the header row: a grid with 6 rows shows 5 records.
                lblGrid.Text = "( " & CStr(.Rows - 1) & " 件 )"

            End With
        Else
            ' With an empty table, the panel fields are primed as if adding the first code.
            Txt_Clear()
        End If

    End Sub
    ''' <summary>
    ''' Proposes the next code for an add: the first position whose row code does not equal its row
    ''' number. It relies on the grid being sorted by code.
    ''' </summary>
    Private Sub Txt_Clear()
        Dim ii As Integer = 1
        Dim jj As Integer
        Dim Flg As Boolean

        ' Default when every position matches. With 4 grid rows (3 data rows), it gives "004".
        lblCode.Text = MSHFlexGrid1.Rows.ToString("00#")

        For ii = 1 To MSHFlexGrid1.Rows
            Flg = False
            ' The loop leaves after its first comparison, so each ii is tested only against row
            ' ii. With codes 001, 002, 004, ii = 3 meets 004, Flg stays False, and "003" is
            ' proposed.
            For jj = ii To MSHFlexGrid1.Rows - 1
                If ii = Val(MSHFlexGrid1.TextMatrix(jj, 1)) Then
                    Flg = True
                    Exit For
                End If
                Exit For
            Next

            ' When ii reaches Rows the inner loop has no range to run, so Flg stays False and the
            ' code becomes Rows.
            If Flg = False Then
                lblCode.Text = ii.ToString("00#")
                Exit For
            End If

        Next

        Txt_name.Text = Nothing

    End Sub
    ''' <summary>
    ''' Replaces the whole 故障種別 table with the grid rows and returns True on success. The old
    ''' contents are first copied to 故障種別B so a failure after the delete can put them back.
    ''' </summary>
    Private Function Hozon() As Boolean
        Dim cmd As System.Data.OleDb.OleDbCommand
        Dim ii As Integer
        Dim MsgStr As String
        Dim backedup As Boolean = False

        Hozon = True

        cmd = oConn.CreateCommand
        Try
            cmd.CommandText = "DELETE 故障種別B.* FROM 故障種別B"
            cmd.ExecuteNonQuery()

            cmd.CommandText = "INSERT INTO 故障種別B SELECT * FROM 故障種別"
            cmd.ExecuteNonQuery()
            ' From here on the main table may be emptied, so the catch block restores it from the
            ' copy only when this flag is set.
            backedup = True

            cmd.CommandText = "DELETE 故障種別.* FROM 故障種別"
            cmd.ExecuteNonQuery()

            If MSHFlexGrid1.Rows > 1 Then
                ' OleDb binds parameters by position, not by name, so they must be added in the
                ' same order as the placeholders: code, then name.
                cmd.CommandText = _
                    "INSERT INTO 故障種別(種別コード, 故障種別) " & _
                    "VALUES(@code, @name)"

                For ii = 1 To (MSHFlexGrid1.Rows - 1)
                    cmd.Parameters.Clear()
                    With MSHFlexGrid1
                        .Row = ii

                        .Col = 1
                        ' Code values are sent as 3-character Char and names as 20-character Char,
                        ' matching what the grid holds in columns 1 and 2.
                        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@code", System.Data.OleDb.OleDbType.Char, 3))
                        cmd.Parameters("@code").Value = .Text

                        .Col = 2
                        cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@name", System.Data.OleDb.OleDbType.Char, 20))
                        cmd.Parameters("@name").Value = .Text

                        cmd.ExecuteNonQuery()
                    End With

                Next ii

            End If

            ' BrkRs follows what was written, so a later ｷｬﾝｾﾙ brings back the saved list.
            BrkRs.Clear()
            cmd.Parameters.Clear()
            cmd.CommandText = "SELECT * FROM 故障種別 ORDER BY 故障種別.種別コード"
            Dim Adapter As New System.Data.OleDb.OleDbDataAdapter
            Adapter.SelectCommand = cmd
            Adapter.Fill(BrkRs)
        Catch ex As Exception
            ' If the failure came before the backup finished, the main table was never deleted and
            ' is left as it was.
            If backedup Then
                cmd.CommandText = "DELETE 故障種別.* FROM 故障種別"
                cmd.ExecuteNonQuery()

                cmd.CommandText = "INSERT INTO 故障種別 SELECT * FROM 故障種別B"
                cmd.ExecuteNonQuery()
            End If

            ' A False return keeps Save and Cancel enabled in the callers, so the changes stay
            ' pending.
            Hozon = False

            MsgStr = "データの保存に失敗しました。(E852)" & vbCrLf & ex.Message
            MessageBox.Show(MsgStr, "書込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        cmd.Dispose()
    End Function

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim MsgStr As String

        With MSHFlexGrid1
            ' Before the add panel opens, the grid is re-sorted ascending by code, which Txt_Clear
            ' needs for its gap search. GridSort is reset so the next header double-click sorts
            ' descending.
            .Visible = False
            .Col = 1
            If .TopRow > 0 Then
                .Sort = 1
                GridSort = 2
            End If
            .Visible = True
        End With

        ' Caps the list at 999 data rows; the header makes the count 1000.
        If MSHFlexGrid1.Rows < 1000 Then
            MSHFlexGrid1.Enabled = False
            AddButton.Enabled = False

            UpdFrame.Visible = True

            Txt_Clear()

            ' UpdButton_Click1 reads this caption to choose between add and edit; any caption
            ' other than "変更" means add.
            UpdButton.Text = "登録"
            Txt_name.Focus()

        Else
            MsgStr = "項目の件数が最大値を超えるため追加できません。(E853)"
            MessageBox.Show(MsgStr, "追加ｴﾗｰ", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub
    ''' <summary>
    ''' Removes the selected grid row and refreshes the scrollbar and the count label; the database
    ''' is not touched until Hozon.
    ''' </summary>
    Private Sub Grid_Del()
        With MSHFlexGrid1
            If .Rows > 1 Then
                ' With only one data row left (Rows = 2), the row is dropped by shrinking Rows to
                ' 1 rather than by RemoveItem.
                If .Rows > 2 Or .Row > 1 Then
                    .RemoveItem(MSHFlexGrid1.Row)
                Else
                    .Rows = 1
                End If
            End If

            If .Rows < 11 Then
                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
            Else
                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            End If
            lblGrid.Text = "( " & CStr(.Rows - 1) & " 件 )"

        End With
    End Sub
    ''' <summary>
    ''' Closes the edit panel without applying anything. Grid_Add also calls this to hide the panel
    ''' after it inserts a row.
    ''' </summary>
    Private Sub CancelB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelB.Click
        UpdFrame.Visible = False

        MSHFlexGrid1.Enabled = True
        AddButton.Enabled = True

        Text1.Focus()
    End Sub
    Private Sub Frm_Break_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim MsgStr As String

        ' An enabled Cancel button means there are unsaved grid changes.
        If CancellButton.Enabled = True Then
            MsgStr = "故障種別は変更されています。保存して終了しますか？"
            If MessageBox.Show(MsgStr, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' This runs after the form has closed, so a failed save cannot keep it open; the
                ' only effect of Exit Sub is that BrkRs is not disposed.
                If Hozon() = False Then
                    Exit Sub
                End If
            End If
        End If

        BrkRs.Dispose()

    End Sub
    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Dim Msg As String

        MSHFlexGrid1.Enabled = False
        ' Buttons are disabled while the prompt is open. After a Yes that saves they stay off, which
        ' clears the unsaved-changes flag; a failed save turns them on again.
        SaveButton.Enabled = False
        CancellButton.Enabled = False

        Msg = "データを保存します。よろしいですか？"
        Select Case MessageBox.Show(Msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            Case System.Windows.Forms.DialogResult.Yes

                ' On success the buttons stay disabled, and the refreshed BrkRs becomes what
                ' Cancel will restore.
                If Hozon() = False Then
                    SaveButton.Enabled = True
                    CancellButton.Enabled = True
                End If

                '最後の入力コントロールにフォーカスを当てる
                Text1.Focus()

            Case Else
                SaveButton.Enabled = True
                CancellButton.Enabled = True
        End Select

        MSHFlexGrid1.Enabled = True
        Text1.Focus()
    End Sub

    Private Sub SaveButton_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SaveButton.KeyDown
        If e.Control Then
            CtrlButton_Down(e)
        End If
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Select Case e.KeyCode
            ' Up, Left and PageUp each move the selection by a single row, as do the opposite
            ' three; none of them moves by a page.
            Case System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.PageUp
                EditKeyCode(0)
            Case System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.PageDown
                EditKeyCode(1)
            Case System.Windows.Forms.Keys.Enter
                ' Enter opens the edit panel for the selected row and Delete starts a delete. Both
                ' go through the context-menu handlers, so they apply the same checks as the menu.
                TSMenuItemUpd_Click(TSMenuItemUpd, e)
            Case System.Windows.Forms.Keys.Delete
                TSMenuItemDel_Click(TSMenuItemDel, e)
            Case Else
                If e.Control Then
                    CtrlButton_Down(e)
                End If
        End Select

    End Sub

    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Every character is replaced with 0 and marked handled, so Text1 never takes typed text;
        ' it only holds focus for the grid's keyboard control.
        KeyAscii = 0
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A positive Delta (wheel moved away from the user) moves the selection up.
    ''' </summary>
    Private Sub Text1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseWheel
        If e.Delta > 0 Then
            EditKeyCode(0)
        Else
            EditKeyCode(1)
        End If

    End Sub

    ''' <summary>
    ''' Moves the selection one row (0 means up, otherwise down), wrapping at both ends. It keeps
    ''' the 10-row window from TopRow to TopRow + 9 around the selection. Fewer than two data rows
    ''' means nothing happens.
    ''' </summary>
    Private Sub EditKeyCode(ByRef KeyUpDn As Int16)
        With MSHFlexGrid1
            If KeyUpDn = 0 Then
                If .Rows > 2 Then
                    If .Row > .FixedRows Then
                        .Row = .Row - 1
                        If .Row < .TopRow Then
                            .TopRow = .TopRow - 1
                        End If
                    Else
                        ' Wrapping up from the first row selects the last one and scrolls so it is
                        ' at the bottom. With 15 grid rows, Row becomes 14 and TopRow 5, showing
                        ' rows 5 to 14.
                        .Row = .Rows - 1
                        If .Rows > 10 Then
                            .TopRow = .Rows - 10
                        End If
                    End If
                    MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow1)

                End If
            Else
                If .Rows > 2 Then
                    If .Row < .Rows - 1 Then
                        .Row = .Row + 1
                        If .Row > .TopRow + 9 Then
                            .TopRow = .TopRow + 1
                        End If
                    Else
                        .Row = 1
                        .TopRow = 1
                    End If
                    MSHFlexGrid_Hanten(MSHFlexGrid1, .Row, GridRow1)
                End If

            End If

        End With
    End Sub


    Private Sub UpdButton_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdButton.Click
        Dim KK As Integer

        ' An empty name stops both add and edit. The duplicate-name check below runs only when
        ' adding.
        If MSpace_Check() = False Then Exit Sub

        If UpdButton.Text <> "変更" Then
            If Double_Check() = False Then
                Exit Sub
            End If

            MSHFlexGrid_Hanten(MSHFlexGrid1, 0, GridRow1)
        End If

        UpdFrame.Visible = False

        ' Lets the panel disappear on screen before the grid is changed.
        System.Windows.Forms.Application.DoEvents()

        MSHFlexGrid1.Enabled = False
        AddButton.Enabled = True

        If UpdButton.Text = "変更" Then
            Grid_Update()
        Else
            ' Add always marks the list as changed, while Grid_Update does so only when the name
            ' really differs.
            Grid_Add(e)
            SaveButton.Enabled = True
            CancellButton.Enabled = True
        End If

        ' Grid_Add sorts the grid, so the affected row is found again by its code. If no row
        ' matches, the loop leaves KK at Rows.
        For KK = 1 To MSHFlexGrid1.Rows - 1
            If lblCode.Text = MSHFlexGrid1.TextMatrix(KK, 1) Then Exit For
        Next

        ' Scrolls only when the row is outside the visible window. A row past the ninth is put at
        ' the bottom, so KK = 14 gives TopRow 5.
        If KK < MSHFlexGrid1.TopRow Or KK > (MSHFlexGrid1.TopRow + 9) Then
            If KK > 9 Then
                MSHFlexGrid1.TopRow = KK - 9
            Else
                MSHFlexGrid1.TopRow = KK
            End If
        End If

        MSHFlexGrid_Hanten(MSHFlexGrid1, KK, GridRow1)
        MSHFlexGrid1.Enabled = True
        Text1.Focus()
    End Sub

    Private Sub Grid_Txt()
        ' The check is on BrkRs, not the grid, so after every row has been deleted the fields
        ' still take the current grid cells while BrkRs has rows.
        If BrkRs.Rows.Count = 0 Then Exit Sub

        With MSHFlexGrid1
            .Col = 1
            lblCode.Text = .Text
            .Col = 2
            Txt_name.Text = .Text
        End With
    End Sub
    ''' <summary>
    ''' Appends the panel's code and name, re-sorts the grid by code and closes the panel. The new
    ''' row therefore usually ends up somewhere other than last.
    ''' </summary>
    Private Sub Grid_Add(ByVal e As System.EventArgs)
        With MSHFlexGrid1
            .Rows = .Rows + 1
            .Row = .Rows - 1
            .FixedRows = 1
            .Col = 1
            .Text = lblCode.Text
            .Col = 2
            .Text = Txt_name.Text
            .Col = 1
            If .TopRow > 0 Then
                .Sort = 1
            End If
            CancelB_Click(CancelB, e)

            If .Rows < 11 Then
                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
            Else
                .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            End If
            lblGrid.Text = "( " & CStr(.Rows - 1) & " 件 )"
        End With
    End Sub
    Private Sub Grid_Update()
        Dim F_Loop As Boolean = False

        With MSHFlexGrid1
            ' Only the name column is ever edited; the code is fixed once a row exists.
            If .TextMatrix(.Row, 2) <> Txt_name.Text Then
                .Col = 2
                .Text = Txt_name.Text
                F_Loop = True
            End If
        End With

        If F_Loop Then
            SaveButton.Enabled = True
            CancellButton.Enabled = True
        End If
    End Sub

    Private Sub MSFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DblClick
        ' Double-clicks within 18 units of the right edge are ignored, the same strip that the
        ' MouseDown and MouseUp handlers exclude.
        If MousePointx > MSHFlexGrid1.Width - 18 Then
            Exit Sub
        End If

        With MSHFlexGrid1
            If .MouseRow >= 1 Then
                ' Double-clicks below 20 units per grid row are ignored. With 3 grid rows the
                ' limit is y = 55.
                If MousePointy <= ((20 * .Rows) - 5) Then
                    TSMenuItemUpd_Click(TSMenuItemUpd, e)
                End If
            Else
                .Visible = False
                ' A header double-click sorts by the clicked column in the GridSort direction,
                ' then flips the direction for next time. TopClick = 2 makes the following MouseUp
                ' select the first visible row.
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
        ' The state is reset on every press. It becomes 1 only for a press on the header row
        ' inside the grid's left-to-right span that excludes the 18-unit right strip.
        TopClick = 0
        If MSHFlexGrid1.MouseRow = 0 And TopClick <> 1 Then
            If e.x > 0 And e.x <= MSHFlexGrid1.Width - 18 Then
                TopClick = 1
            End If
        End If

        MousePointx = e.x
        MousePointy = e.y

    End Sub

    Private Sub MSFlexGrid1_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_MouseUpEvent) Handles MSHFlexGrid1.MouseUpEvent
        Dim pos As Point
        Dim pp As Point
        Dim p2 As Point

        If e.x > MSHFlexGrid1.Width - 18 Then
            Exit Sub
        End If

        Select Case TopClick
            Case 0
                With MSHFlexGrid1
                    If .Rows > 1 Then
                        ' Clicks below the last row are ignored, using the same 20-per-row
                        ' estimate as the double-click handler.
                        If e.y <= ((20 * .Rows) - 5) Then
                            MSHFlexGrid_Hanten(MSHFlexGrid1, .MouseRow, GridRow1)
                            Text1.Focus()
                            '右クリックの処理追記 2013/04/11
                            If e.button = 2 Then
                                pos = New Point(0, 0)
                                pp = .PointToScreen(pos)
                                p2.X = pp.X + e.x
                                p2.Y = pp.Y + e.y
                                .ContextMenuStrip.Show(p2.X, p2.Y)
                            End If
                        End If
                    End If
                End With

            ' State 2 is not cleared here; it stays until the next MouseDown resets it.
            Case 2
                MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.TopRow, GridRow1)
                Text1.Focus()
            Case 3
                ' After a scroll that happened during a header press, the last row of the 10-row
                ' window is selected.
                MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.TopRow + 9, GridRow1)
                Text1.Focus()
                TopClick = 0
            Case 1
                Text1.Focus()
                TopClick = 0
        End Select

    End Sub


    ''' <summary>
    ''' Returns False when Txt_name equals an existing name, and also highlights that row and
    ''' scrolls it into view. The name compare is exact text equality.
    ''' </summary>
    Public Function Double_Check() As Boolean
        Dim ii As Integer = 1

        Double_Check = True
        MSHFlexGrid1.Enabled = False

        For ii = 1 To MSHFlexGrid1.Rows - 1
            If Txt_name.Text = MSHFlexGrid1.TextMatrix(ii, 2) Then
                Double_Check = False

                MessageBox.Show("故障種別称がコード[ " & MSHFlexGrid1.TextMatrix(ii, 1) & _
                    " ]と重複しています。(E854)", "入力ｴﾗｰ", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' This window test spans TopRow to TopRow + 20, wider than the 10-row window used
                ' elsewhere. When it applies, the duplicate is placed second from the top (or
                ' first, for row 1).
                If ii < MSHFlexGrid1.TopRow Or ii > (MSHFlexGrid1.TopRow + 20) Then
                    If ii > 1 Then
                        MSHFlexGrid1.TopRow = ii - 1
                    Else
                        MSHFlexGrid1.TopRow = ii
                    End If
                End If
                MSHFlexGrid_Hanten(MSHFlexGrid1, ii, GridRow1)
                MSHFlexGrid1.Enabled = True
                Text1.Focus()

                Exit For
            End If
        Next ii

        MSHFlexGrid1.Enabled = True

    End Function
    ''' <summary>
    ''' This checks only saved history in 履歴データ for the selected code. If the query fails, the error
    ''' is shown and the result is False.
    ''' </summary>
    Public Function Del_Check() As Boolean
        Dim Count As Integer
        Dim cmd As System.Data.OleDb.OleDbCommand

        Del_Check = True
        Try
            cmd = oConn.CreateCommand
            cmd.CommandText = "SELECT COUNT(*) FROM 履歴データ WHERE 種別コード = @keycode"
            cmd.Parameters.Add(New System.Data.OleDb.OleDbParameter("@keycode", System.Data.OleDb.OleDbType.Char, 3))
            cmd.Parameters("@keycode").Value = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1)

            ' The scalar count is converted to Integer implicitly. Any non-zero count blocks the
            ' delete.
            Count = cmd.ExecuteScalar
            If Count > 0 Then
                Del_Check = False
                Exit Function
            End If
        Catch ex As Exception
            Dim MsgStr As String

            MsgStr = "データの削除に失敗しました。(E855)" & vbCrLf & ex.Message
            MessageBox.Show(MsgStr, "削除ｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Del_Check = False
        End Try

    End Function
    Private Function MSpace_Check() As Boolean
        Dim MsgStr As String

        MSpace_Check = True

        ' In VB, comparing a String with Nothing treats Nothing as empty, so an empty box fails
        ' here. A box holding only spaces passes.
        If Txt_name.Text = Nothing Then
            MsgStr = "故障種別を入力してください。(E856)"
            MessageBox.Show(MsgStr, "入力ｴﾗｰ", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Txt_name.Focus()

            MSpace_Check = False
            Exit Function
        End If

    End Function

    Private Sub Txt_name_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_name.KeyPress
        Dim KeyAscii As Integer = AscW(e.KeyChar)

        Select Case KeyAscii
            ' Key character codes are compared against Keys values; Enter (13) and Escape (27)
            ' have the same numbers as their character codes. Enter only moves focus to the
            ' confirm button and does not apply the change.
            Case System.Windows.Forms.Keys.Enter
                UpdButton.Focus()
            Case System.Windows.Forms.Keys.Escape
                CancelB_Click(CancelB, e)
        End Select

        ' The character is put back unchanged, so this handler never suppresses typing in
        ' Txt_name.
        e.KeyChar = ChrW(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TSMenuItemUpd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemUpd.Click
        ' MouseRow is the row under the mouse pointer, so this guard applies even when the item is
        ' reached through Enter in Text1.
        If MSHFlexGrid1.MouseRow = 0 Then Exit Sub

        If MSHFlexGrid1.Rows <= 1 Then Exit Sub

        MSHFlexGrid1.Enabled = False
        UpdFrame.Visible = True
        UpdButton.Text = "変更"

        lblCode.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1)
        Txt_name.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2)
        Txt_name.SelectAll()

        Txt_name.Focus()
    End Sub

    Private Sub TSMenuItemDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMenuItemDel.Click
        Dim MsgStr As String

        ' Deleting is allowed only when no 履歴データ record uses the selected code.
        If Del_Check() = True Then
            MsgStr = "故障種別[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2) & _
                " ]を削除します。よろしいですか？"
            If MessageBox.Show(MsgStr, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Grid_Del()

                SaveButton.Enabled = True
                CancellButton.Enabled = True

                ' When no data rows remain, the grid is disabled so there is no row left to act
                ' on.
                If MSHFlexGrid1.Rows < 2 Then
                    MSHFlexGrid1.Enabled = False
                End If
                MSHFlexGrid_Hanten(MSHFlexGrid1, MSHFlexGrid1.Row, GridRow1)

                Grid_Txt()
                Text1.Focus()
            End If

        Else
            MsgStr = "故障種別[ " & MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2) & _
                " ]は既に使われているため、削除できません。(E857)"
            MessageBox.Show(MsgStr, "削除ｴﾗｰ", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


    End Sub

    Private Sub UpdFrame_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UpdFrame.MouseMove, Label8.MouseMove, Label7.MouseMove, Label9.MouseMove, UpdShape.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ReleaseCapture()
            ' Releasing mouse capture and sending a non-client left-button-down on the caption hit
            ' test is the Win32 way to let the user drag the panel as if by a title bar. It fires
            ' from the panel and from its labels and shape.
            SendMessage(UpdFrame.Handle, WM_NCLBUTTONDOWN, HTCAPTION, 0)
        End If
    End Sub

    Private Sub MSHFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.Scroll
        ' A scroll that starts with a press on the header only records state 3, so MouseUp can
        ' select the bottom visible row; other scrolls move the selection right away.
        If TopClick = 1 Then
            TopClick = 3
        Else
            ScrollCheck(MSHFlexGrid1)
        End If
    End Sub
    Private Sub ScrollCheck(ByRef MsFlexGrid As AxMSHFlexGrid)
        With MsFlexGrid
            ' Pulls the selection back inside the 10-row window. After a scroll with TopRow 6, a
            ' selection on row 3 moves to 6 and one on row 17 moves to 15.
            If (.Row - .TopRow) < 0 Then
                .Row = .TopRow
            ElseIf (.Row - .TopRow) > 9 Then
                .Row = .TopRow + 9
            End If
            MSHFlexGrid_Hanten(MsFlexGrid, .Row, GridRow1)
            Text1.Focus()

        End With
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        MDIFEL.Close()

    End Sub


End Class
