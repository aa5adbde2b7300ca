' Saves, looks up and edits item allocations for the class code in Combo1, using OleDb commands on
' SetubiModule.oConn and three flex grids. MSHFlexGrid1 is the source list. Double-clicking one of
' its rows opens AddFrame through AddFrameView, and FlexGrid2Add then copies that row into
' MSHFlexGrid2, or into MSHFlexGrid3 when its type column holds 3 or 4. HozonS and HozonK write
' both grids into one of two allocation tables, first copying the whole table into a B table so a
' failed write can be rolled back. Frm_DataChanged runs on Deactivate, offers to save when
' CancellButton marks unsaved edits, and picks the table from Option1.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Friend Class Frm_KAlloc
    Inherits System.Windows.Forms.Form

    Public WithEvents CancelB As System.Windows.Forms.Button
    Public WithEvents Txt_cname As System.Windows.Forms.TextBox
    Public WithEvents AddB As System.Windows.Forms.Button
    Public WithEvents Lbl_Code As System.Windows.Forms.Label
    Public WithEvents Lbl_No As System.Windows.Forms.Label
    Public WithEvents AddFrame As System.Windows.Forms.GroupBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' Selects what FlexGrid2Add does. AddFrameView sets it to 0, which appends a new row; any
    ''' other value renames the current row of the grid named by Gindex.
    ''' </summary>
    Dim AddFrameMode As Integer
    ''' <summary>
    ''' Sort setting passed to MSHFlexGrid1.Sort on a header double-click. It alternates between 1
    ''' and 2, so each header click uses the other value from the click before.
    ''' </summary>
    Dim GridSort As Short
    ''' <summary>
    ''' Last mouse position over MSHFlexGrid1. The double-click handler reads it to ignore clicks at
    ''' the right edge or below the last row.
    ''' </summary>
    Dim MousePointx As Single, MousePointy As Single
    Dim TopClick(2) As Single
    ''' <summary>
    ''' Landscape setting of PrintDocument1, written back by FormClosed when the form closes.
    ''' </summary>
    Dim DefaultLandscape As Boolean

    ''' <summary>
    ''' Replaces every 設備項目割当 row for the class code in Combo1 with the rows of MSHFlexGrid2 and
    ''' MSHFlexGrid3. Returns False if any step throws.
    ''' </summary>
    Private Function HozonS() As Boolean

        HozonS = True
        Dim Cmdo1 As OleDbCommand = SetubiModule.oConn.CreateCommand
        Dim Cmdo2 As OleDbCommand = SetubiModule.oConn.CreateCommand
        Dim backedup As Boolean = False
        ' Order matters here. The B table is emptied and refilled from the live table before
        ' anything is deleted, and backedup only turns True once that copy has succeeded, so the
        ' catch block restores only from a complete copy.
        Try

            Cmdo1.CommandText = "DELETE 設備項目割当B.* FROM 設備項目割当B"
            Cmdo1.ExecuteNonQuery()
            Cmdo1.CommandText = "INSERT INTO 設備項目割当B SELECT * FROM 設備項目割当"
            Cmdo1.ExecuteNonQuery()
            backedup = True
            Cmdo1.CommandText = "DELETE 設備項目割当.設備コード From 設備項目割当 WHERE 設備項目割当.分類コード=@code"
            Cmdo1.Parameters.Add(New OleDbParameter("@code", OleDbType.Char, 3))
            Cmdo1.Parameters("@code").Value = Combo1.Text
            ' Only rows for the current class code are removed; rows of other codes stay as they
            ' are and are not rewritten.
            Cmdo1.ExecuteNonQuery()
            Cmdo2.CommandText = "INSERT INTO 設備項目割当(分類コード, 項目コード, 枝番, 枝コード, 項目名, データ型, 順番, 表示) VALUES(@bcode, @kcode, @edano, @ecode, @name, @dtype, @junban, @view)"

            With MSHFlexGrid2
                If .Rows > 1 Then
                    Dim Grid2Row As Integer
                    ' Row 0 is the fixed header, so data rows run from 1 to Rows - 1. A grid
                    ' holding only the header inserts nothing.
                    For Grid2Row = 1 To .Rows - 1
                        .Row = Grid2Row
                        ' Parameters are rebuilt for each row in the order of the VALUES list,
                        ' since OleDb binds them by position rather than by name.
                        Cmdo2.Parameters.Clear()
                        Cmdo2.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                        Cmdo2.Parameters("@bcode").Value = Combo1.Text
                        .Col = 2
                        Cmdo2.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                        Cmdo2.Parameters("@kcode").Value = .Text
                        .Col = 3
                        Cmdo2.Parameters.Add(New OleDbParameter("@edano", OleDbType.Integer))
                        ' CInt throws on an empty or non-numeric branch cell. That sends the whole
                        ' save to the catch block and the rollback.
                        Cmdo2.Parameters("@edano").Value = CInt(.Text)
                        Cmdo2.Parameters.Add(New OleDbParameter("@ecode", OleDbType.Char, 8))
                        ' The branch code joins the class code, the item code and the branch
                        ' number padded to two digits. Class "101", item "205" and branch 3 give
                        ' "10120503", eight characters, matching the parameter size.
                        Cmdo2.Parameters("@ecode").Value = Combo1.Text & .TextMatrix(Grid2Row, 2) & CInt(.Text).ToString("0#")
                        .Col = 4
                        Cmdo2.Parameters.Add(New OleDbParameter("@name", OleDbType.Char, 50))
                        Cmdo2.Parameters("@name").Value = .Text
                        .Col = 9
                        Cmdo2.Parameters.Add(New OleDbParameter("@dtype", OleDbType.Integer))
                        Cmdo2.Parameters("@dtype").Value = CInt(.Text)
                        .Col = 1
                        Cmdo2.Parameters.Add(New OleDbParameter("@junban", OleDbType.Integer))
                        ' Column 1 holds the row number written by MSFlexGrid2No, so the stored
                        ' order follows each row's position in the grid.
                        Cmdo2.Parameters("@junban").Value = CInt(.Text)
                        Cmdo2.Parameters.Add(New OleDbParameter("@view", OleDbType.Integer))
                        ' Every saved row is stored with the display flag set to 1.
                        Cmdo2.Parameters("@view").Value = 1
                        Cmdo2.ExecuteNonQuery()
                    Next Grid2Row
                End If
            End With

            ' Same inserts as above, into the same table, for the second grid; MSHFlexGrid3 holds
            ' the rows whose type is 3 or 4.
            With MSHFlexGrid3
                If .Rows > 1 Then
                    Dim Grid2Row As Integer
                    For Grid2Row = 1 To .Rows - 1
                        .Row = Grid2Row
                        Cmdo2.Parameters.Clear()
                        Cmdo2.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                        Cmdo2.Parameters("@bcode").Value = Combo1.Text
                        .Col = 2
                        Cmdo2.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                        Cmdo2.Parameters("@kcode").Value = .Text
                        .Col = 3
                        Cmdo2.Parameters.Add(New OleDbParameter("@edano", OleDbType.Integer))
                        Cmdo2.Parameters("@edano").Value = CInt(.Text)
                        Cmdo2.Parameters.Add(New OleDbParameter("@ecode", OleDbType.Char, 8))
                        Cmdo2.Parameters("@ecode").Value = Combo1.Text & .TextMatrix(Grid2Row, 2) & CInt(.Text).ToString("0#")
                        .Col = 4
                        Cmdo2.Parameters.Add(New OleDbParameter("@name", OleDbType.Char, 50))
                        Cmdo2.Parameters("@name").Value = .Text
                        .Col = 9
                        Cmdo2.Parameters.Add(New OleDbParameter("@dtype", OleDbType.Integer))
                        Cmdo2.Parameters("@dtype").Value = CInt(.Text)
                        .Col = 1
                        Cmdo2.Parameters.Add(New OleDbParameter("@junban", OleDbType.Integer))
                        Cmdo2.Parameters("@junban").Value = CInt(.Text)
                        Cmdo2.Parameters.Add(New OleDbParameter("@view", OleDbType.Integer))
                        Cmdo2.Parameters("@view").Value = 1
                        Cmdo2.ExecuteNonQuery()
                    Next Grid2Row
                End If
            End With
            ' Reached only after every insert has succeeded. It sets search_flg3, disables Save
            ' and Cancel so Frm_DataChanged no longer prompts, and sets the fourth character of
            ' intSaveInfo to "1".
            search_flg3 = 1

            SaveButton.Enabled = False
            CancellButton.Enabled = False
            Mid(intSaveInfo, 4, 1) = "1"
        Catch ex As Exception
            ' Rollback empties the whole live table and refills it from the B copy, undoing both
            ' the delete and any rows already inserted. If the failure came during the backup
            ' itself, the live table was not touched and no restore runs.
            If backedup Then
                Cmdo1.CommandText = "DELETE 設備項目割当.* FROM 設備項目割当"
                Cmdo1.ExecuteNonQuery()
                Cmdo1.CommandText = "INSERT INTO 設備項目割当 SELECT * FROM 設備項目割当B"
                Cmdo1.ExecuteNonQuery()
            End If
            HozonS = False
            Dim message As String = "データの保存に失敗しました。(E505)" & vbCrLf & ex.Message
            MessageBox.Show(message, "書込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Both commands are disposed on success and on failure alike.
        Cmdo1.Dispose()
        Cmdo2.Dispose()

    End Function

    ''' <summary>
    ''' Same save as HozonS, but for 機器項目割当 with its copy 機器項目割当B. Frm_DataChanged uses it when
    ''' Option1 is not checked, and errors report E506.
    ''' </summary>
    Private Function HozonK() As Boolean

        HozonK = True
        Dim Cmdo1 As OleDbCommand = SetubiModule.oConn.CreateCommand
        Dim Cmdo2 As OleDbCommand = SetubiModule.oConn.CreateCommand
        Dim backedup As Boolean = False
        Try
            Cmdo1.CommandText = "DELETE 機器項目割当B.* FROM 機器項目割当B"
            Cmdo1.ExecuteNonQuery()
            Cmdo1.CommandText = "INSERT INTO 機器項目割当B SELECT * FROM 機器項目割当"
            Cmdo1.ExecuteNonQuery()
            backedup = True
            Cmdo1.CommandText = "DELETE * From 機器項目割当 WHERE 分類コード=@code"
            Cmdo1.Parameters.Add(New OleDbParameter("@code", OleDbType.Char, 3))
            Cmdo1.Parameters("@code").Value = Combo1.Text
            Cmdo1.ExecuteNonQuery()
            Cmdo2.CommandText = "INSERT INTO 機器項目割当(分類コード, 項目コード, 枝番, 枝コード, 項目名, データ型, 順番, 表示) VALUES(@bcode, @kcode, @edano, @ecode, @name, @dtype, @junban, @view)"

            With MSHFlexGrid2
                If .Rows > 1 Then
                    Dim Grid2Row As Integer
                    For Grid2Row = 1 To .Rows - 1
                        .Row = Grid2Row
                        Cmdo2.Parameters.Clear()
                        Cmdo2.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                        Cmdo2.Parameters("@bcode").Value = Combo1.Text
                        .Col = 2
                        Cmdo2.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                        Cmdo2.Parameters("@kcode").Value = .Text
                        .Col = 3
                        Cmdo2.Parameters.Add(New OleDbParameter("@edano", OleDbType.Integer))
                        Cmdo2.Parameters("@edano").Value = CInt(.Text)
                        Cmdo2.Parameters.Add(New OleDbParameter("@ecode", OleDbType.Char, 8))
                        Cmdo2.Parameters("@ecode").Value = Combo1.Text & .TextMatrix(Grid2Row, 2) & CInt(.Text).ToString("0#")
                        .Col = 4
                        Cmdo2.Parameters.Add(New OleDbParameter("@name", OleDbType.Char, 50))
                        Cmdo2.Parameters("@name").Value = .Text
                        .Col = 9
                        Cmdo2.Parameters.Add(New OleDbParameter("@dtype", OleDbType.Integer))
                        Cmdo2.Parameters("@dtype").Value = CInt(.Text)
                        .Col = 1
                        Cmdo2.Parameters.Add(New OleDbParameter("@junban", OleDbType.Integer))
                        Cmdo2.Parameters("@junban").Value = CInt(.Text)
                        Cmdo2.Parameters.Add(New OleDbParameter("@view", OleDbType.Integer))
                        Cmdo2.Parameters("@view").Value = 1
                        Cmdo2.ExecuteNonQuery()
                    Next Grid2Row
                End If
            End With

            With MSHFlexGrid3
                If .Rows > 1 Then
                    Dim Grid2Row As Integer
                    For Grid2Row = 1 To .Rows - 1
                        .Row = Grid2Row
                        Cmdo2.Parameters.Clear()
                        Cmdo2.Parameters.Add(New OleDbParameter("@bcode", OleDbType.Char, 3))
                        Cmdo2.Parameters("@bcode").Value = Combo1.Text
                        .Col = 2
                        Cmdo2.Parameters.Add(New OleDbParameter("@kcode", OleDbType.Char, 3))
                        Cmdo2.Parameters("@kcode").Value = .Text
                        .Col = 3
                        Cmdo2.Parameters.Add(New OleDbParameter("@edano", OleDbType.Integer))
                        Cmdo2.Parameters("@edano").Value = CInt(.Text)
                        Cmdo2.Parameters.Add(New OleDbParameter("@ecode", OleDbType.Char, 8))
                        Cmdo2.Parameters("@ecode").Value = Combo1.Text & .TextMatrix(Grid2Row, 2) & CInt(.Text).ToString("0#")
                        .Col = 4
                        Cmdo2.Parameters.Add(New OleDbParameter("@name", OleDbType.Char, 50))
                        Cmdo2.Parameters("@name").Value = .Text
                        .Col = 9
                        Cmdo2.Parameters.Add(New OleDbParameter("@dtype", OleDbType.Integer))
                        Cmdo2.Parameters("@dtype").Value = CInt(.Text)
                        .Col = 1
                        Cmdo2.Parameters.Add(New OleDbParameter("@junban", OleDbType.Integer))
                        Cmdo2.Parameters("@junban").Value = CInt(.Text)
                        Cmdo2.Parameters.Add(New OleDbParameter("@view", OleDbType.Integer))
                        Cmdo2.Parameters("@view").Value = 1
                        Cmdo2.ExecuteNonQuery()
                    Next Grid2Row
                End If
            End With
            search_flg3 = 1

            SaveButton.Enabled = False
            CancellButton.Enabled = False
            Mid(intSaveInfo, 4, 1) = "1"
        Catch ex As Exception
            ' A fresh command replaces Cmdo1, so the restore statements run without the @code
            ' parameter that was added for the delete.
            Cmdo1.Dispose()
            Cmdo1 = SetubiModule.oConn.CreateCommand
            If backedup Then
                Cmdo1.CommandText = "DELETE 機器項目割当.* FROM 機器項目割当"
                Cmdo1.ExecuteNonQuery()
                Cmdo1.CommandText = "INSERT INTO 機器項目割当 SELECT * FROM 機器項目割当B"
                Cmdo1.ExecuteNonQuery()
            End If
            HozonK = False
            Dim message As String = "データの保存に失敗しました。(E506)" & vbCrLf & ex.Message
            MessageBox.Show(message, "書込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cmdo1.Dispose()
        Cmdo2.Dispose()

    End Function

    ''' <summary>
    ''' Looks up one item in 項目マスタ by code and returns its name, unit, alignment and type through
    ''' the ByRef arguments. The result is True only when a row was found and read.
    ''' </summary>
    Private Function Komoku_Kensaku(ByVal Komoku_Code As String,
                             ByRef kName As String, ByRef kTani As String,
                             ByRef kAlign As Integer, ByRef kType As Integer) As Boolean
        Dim da1 As New OleDbDataAdapter
        Dim dt1 As New DataTable
        Dim Ok As Boolean = False
        Dim Cmdo As OleDbCommand = SetubiModule.oConn.CreateCommand
        Try
            Cmdo.CommandText = "SELECT 項目マスタ.* FROM 項目マスタ WHERE 項目コード=@code"
            ' A Nothing code is sent as an empty string.
            Cmdo.Parameters.AddWithValue("@code", If(Komoku_Code, ""))
            da1.SelectCommand = Cmdo
            da1.Fill(dt1)
            ' With no matching row, the ByRef arguments are left as the caller passed them and
            ' False is returned.
            If dt1.Rows.Count > 0 Then
                ' Columns are read by position: 1 is the name, 2 the unit, 3 the alignment and 4
                ' the type. A change in the table's column order changes these values.
                kName = dt1.Rows(0).Item(1)
                If IsDBNull(dt1.Rows(0).Item(2)) Then
                    ' A null unit comes back as Nothing rather than raising a cast error.
                    kTani = Nothing
                Else
                    kTani = dt1.Rows(0).Item(2)
                End If
                kType = dt1.Rows(0).Item(4)
                ' For types 3 and 4 the stored alignment is ignored and 9 is returned instead.
                Select Case kType
                    Case Is = 3, Is = 4 '3,4:日付は強制中央寄せ
                        kAlign = 9
                    Case Else
                        kAlign = dt1.Rows(0).Item(3)
                End Select
                Ok = True
            End If
        Catch ex As Exception
            Dim message As String = "データの読込みに失敗しました。(E507)" & vbCrLf & ex.Message
            MessageBox.Show(message, "読込みｴﾗｰ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' The objects are disposed whether or not the query succeeded, since the Try block catches
        ' every exception.
        dt1.Dispose()
        da1.Dispose()
        Cmdo.Dispose()
        Return Ok
    End Function

    ''' <summary>
    ''' Leaving the form runs the unsaved-change check, so switching away can bring up the save
    ''' prompt.
    ''' </summary>
    Private Sub Frm_KAlloc_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Deactivate

        Frm_DataChanged()

    End Sub

    ''' <summary>
    ''' Restores the print orientation and resets the MDIFEL toolbar button and menu item tied to
    ''' this form.
    ''' </summary>
    Private Sub Frm_KAlloc_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        PrintDocument1.DefaultPageSettings.Landscape = DefaultLandscape
        MDIFEL.ToolStripButton5.Checked = False
        MDIFEL.ToolStripMenuItem5.Enabled = True
    End Sub

    ''' <summary>
    ''' Prompts to save when CancellButton is enabled, which FlexGrid2Add sets as the
    ''' unsaved-changes flag.
    ''' </summary>
    Private Sub Frm_DataChanged()
        Dim ans As DialogResult, msg As String

        If CancellButton.Enabled = True Then 'データ変更されたか？

            ' The buttons are disabled before the prompt, so whichever answer is chosen the form
            ' is no longer marked changed and the next Deactivate will not ask again.
            SaveButton.Enabled = False
            CancellButton.Enabled = False
            msg = "【 " + Me.Text + " 】" + vbCrLf + vbCrLf
            msg = msg + Lbl_klist.Text + "は変更されています。" + vbCrLf
            msg = msg + "保存しますか？"

            ans = MessageBox.Show(msg, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = DialogResult.Yes Then

                '>>保存
                If Option1.Checked = True Then
                    ' Option1 selects HozonS; otherwise HozonK writes the other allocation table.
                    ' The returned Boolean is not used here.
                    HozonS()
                Else
                    HozonK()
                End If
                '<<保存

            Else
                ' Declining resets the view only while toolbar button 5 is checked: the GridRow2
                ' and GridRow3 positions are zeroed and Set_Form is called.
                If MDIFEL.ToolStripButton5.Checked = True Then
                    GridRow2(0) = 0
                    GridRow2(1) = 0
                    GridRow3(0) = 0
                    GridRow3(1) = 0
                    Set_Form()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a data row of MSHFlexGrid1 opens the add frame. Double-clicking the header
    ''' row sorts by the clicked column.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.DblClick

        ' Clicks within 18 pixels of the right edge are ignored.
        If MousePointx > MSHFlexGrid1.Width - 18 Then
            Exit Sub
        End If

        With MSHFlexGrid1

            If .MouseRow >= 1 Then
                ' Rows are treated as 21 pixels high, so with 5 rows only a click at y 105 or less
                ' counts. A click in the empty area below the rows opens nothing.
                If MousePointy <= 21 * .Rows Then '行がない場所以外の場合

                    AddFrameView()

                End If

            Else 'Clickした場所！

                ' The grid is hidden during the sort, scrolled to its first data row, and shown
                ' again afterwards.
                MSHFlexGrid1.Visible = False
                MSHFlexGrid1.TopRow = 1
                MSHFlexGrid1.Col = MSHFlexGrid1.MouseCol
                MSHFlexGrid1.Sort = GridSort
                If GridSort = 1 Then

                    GridSort = 2
                Else
                    GridSort = 1
                End If
                MSHFlexGrid1.Visible = True
                ' TopClick(0) is set to 2 after a header sort.
                TopClick(0) = 2
            End If
        End With

    End Sub

    ''' <summary>
    ''' Fills in and shows AddFrame for the selected MSHFlexGrid1 row. It proposes the lowest branch
    ''' number not yet used by that item code in the target grid.
    ''' </summary>
    Private Sub AddFrameView()

        Lbl_Code.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1)

        Dim i As Integer, prev As Boolean() = New Boolean(100) {}

        Dim idx As Short

        For i = 0 To 99
            prev(i) = False
        Next i
        ' Types other than 3 and 4 go to MSHFlexGrid2, and types 3 and 4 go to MSHFlexGrid3.
        ' FlexGrid2Add uses the same split.
        If MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 6) <> "3" And MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 6) <> "4" Then
            idx = 0
        Else
            idx = 1
        End If

        If idx = 0 Then
            ' Each row with the same item code marks its branch number as taken. For example, if
            ' branches 0 and 1 are taken, Lbl_No shows 2.
            For i = 1 To MSHFlexGrid2.Rows - 1
                If Lbl_Code.Text = MSHFlexGrid2.TextMatrix(i, 2) Then
                    prev(CInt(MSHFlexGrid2.TextMatrix(i, 3))) = True
                End If
            Next
        Else
            For i = 1 To MSHFlexGrid3.Rows - 1
                If Lbl_Code.Text = MSHFlexGrid3.TextMatrix(i, 2) Then
                    prev(CInt(MSHFlexGrid3.TextMatrix(i, 3))) = True
                End If
            Next
        End If
        ' Takes the first free number, starting from 0. If all of 0 to 99 are taken, Lbl_No keeps
        ' its previous text.
        For i = 0 To 99
            If prev(i) = False Then
                Lbl_No.Text = Str(i)
                Exit For
            End If
        Next i
        Txt_cname.Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2)
        AddB.Text = "追加"
        ' Mode 0 tells FlexGrid2Add to append a new row rather than rename one.
        AddFrameMode = 0
        AddFrame.Visible = True
        ' The other controls are disabled while the frame is open, so the selected rows cannot
        ' change before the entry is applied.
        MSHFlexGrid1.Enabled = False
        MSHFlexGrid2.Enabled = False
        MSHFlexGrid3.Enabled = False
        AddListB.Enabled = False
        Option1.Enabled = False
        Option2.Enabled = False
        Combo1.Enabled = False
        Combo2.Enabled = False
        Frame4.Enabled = False
        Txt_cname.SelectAll()
        Txt_cname.Focus()

    End Sub

    ''' <summary>
    ''' Applies the AddFrame entry. In add mode it appends a row built from MSHFlexGrid1's selected
    ''' row and reports the chosen grid in Gindex, 0 or 1; otherwise it updates the name of the
    ''' current row in the grid Gindex names. The result is set True at the start and is not
    ''' changed.
    ''' </summary>
    Private Function FlexGrid2Add(ByRef Gindex As Integer) As Boolean

        FlexGrid2Add = True

        If AddFrameMode = 0 Then

            If MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 6) <> "3" And MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 6) <> "4" Then
                Gindex = 0
                With MSHFlexGrid2
                    .Visible = False
                    ' The new row goes at the end, and FixedRows is set to 1 so that row 0 stays
                    ' the header.
                    .Rows = .Rows + 1
                    .FixedRows = 1
                    .Row = .Rows - 1
                    .Col = 2
                    ' Column layout: 2 is the item code, 3 the branch, 4 the entered name, 5 to 8
                    ' copy source columns 2 to 5, and 9 the source type. HozonS and HozonK read
                    ' columns 1 to 4 and 9.
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1)
                    .Col = 3
                    .Text = Lbl_No.Text
                    .Col = 4
                    .Text = Txt_cname.Text
                    .Col = 5
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2)
                    .Col = 6
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 3)
                    .Col = 7
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 4)
                    .Col = 8
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 5)
                    .Col = 9
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 6)

                    ' Renumbers column 1, so the new row gets the next order number.
                    MSFlexGrid2No(0)

                    ' Vertical scrolling is shown from 8 rows in MSHFlexGrid2 and from 4 rows in
                    ' MSHFlexGrid3, the header row included.
                    If .Rows < 8 Then
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                    Else
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                    End If
                    ' The count label leaves out the header row.
                    lblGrid2.Text = "( " + CStr(.Rows - 1) + " 件 )"

                    .Visible = True
                End With
            Else

                Gindex = 1
                With MSHFlexGrid3
                    .Visible = False
                    .Rows = .Rows + 1
                    .FixedRows = 1
                    .Row = .Rows - 1
                    .Col = 2
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 1)
                    .Col = 3
                    .Text = Lbl_No.Text
                    .Col = 4
                    .Text = Txt_cname.Text
                    .Col = 5
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 2)
                    .Col = 6
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 3)
                    .Col = 7
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 4)
                    .Col = 8
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 5)
                    .Col = 9
                    .Text = MSHFlexGrid1.TextMatrix(MSHFlexGrid1.Row, 6)

                    MSFlexGrid2No(1)

                    If .Rows < 4 Then
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                    Else
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                    End If
                    lblGrid3.Text = "( " + CStr(MSHFlexGrid3.Rows - 1) + " 件 )"

                    .Visible = True
                End With
            End If
        Else

            ' Edit mode marks the form changed only when the name actually differs, so confirming
            ' an unchanged name leaves Save and Cancel as they were.
            If Gindex = 0 Then
                With MSHFlexGrid2
                    .Visible = False
                    If .TextMatrix(.Row, 4) <> Txt_cname.Text Then
                        .TextMatrix(.Row, 4) = Txt_cname.Text
                        SaveButton.Enabled = True
                        CancellButton.Enabled = True
                    End If

                    If .Rows < 8 Then
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                    Else
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                    End If

                    lblGrid2.Text = "( " + CStr(.Rows - 1) + " 件 )"
                    .Visible = True
                End With
            Else
                With MSHFlexGrid3
                    .Visible = False
                    If .TextMatrix(.Row, 4) <> Txt_cname.Text Then
                        .TextMatrix(.Row, 4) = Txt_cname.Text
                        SaveButton.Enabled = True
                        CancellButton.Enabled = True
                    End If

                    If .Rows < 4 Then
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarNone
                    Else
                        .ScrollBars = MSHierarchicalFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                    End If

                    lblGrid3.Text = "( " + CStr(MSHFlexGrid3.Rows - 1) + " 件 )"
                    .Visible = True
                End With

            End If
        End If

    End Function

    ''' <summary>
    ''' Writes 1 to n into column 1 of MSHFlexGrid2 when Index is 0, and of MSHFlexGrid3 otherwise.
    ''' The save methods store this as the order.
    ''' </summary>
    Private Sub MSFlexGrid2No(ByRef Index As Integer)

        Dim i As Integer

        If Index = 0 Then
            With MSHFlexGrid2
                For i = 1 To MSHFlexGrid2.Rows - 1
                    .TextMatrix(i, 1) = i
                Next i
            End With
        Else
            With MSHFlexGrid3
                For i = 1 To MSHFlexGrid3.Rows - 1
                    .TextMatrix(i, 1) = i
                Next i
            End With
        End If


    End Sub

    ''' <summary>
    ''' Enter moves the focus to AddB, and Escape acts as a click on CancelB. Keys.Enter and
    ''' Keys.Escape equal the character codes 13 and 27.
    ''' </summary>
    Private Sub Txt_cname_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt_cname.KeyPress
        Select Case AscW(e.KeyChar)
            Case System.Windows.Forms.Keys.Enter
                AddB.Focus()
            Case System.Windows.Forms.Keys.Escape
                CancelB_Click(CancelB, e)
        End Select
        e.KeyChar = ChrW(AscW(e.KeyChar))
        ' A null character is marked handled so that it is not inserted.
        If AscW(e.KeyChar) = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
