Imports System.Reflection
Imports Grid = AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

''' <summary>項目作成 (Frm_KFormat, toolbar 4) and 項目割当 (Frm_KAlloc, toolbar 5) as a user runs them.</summary>
Public Class ItemTests

    ' ---- helpers ----

    ''' <summary>Presses and releases the mouse on a grid as a user does (twice for a double-click).</summary>
    Private Shared Sub Mouse(ByVal g As Grid, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left, Optional ByVal dbl As Boolean = False)
        ' OnMouseDown and OnMouseUp are protected on Control, so reflection is the only way to
        ' raise them from outside the grid. Invoking them runs the grid's MouseDown and MouseUp
        ' handlers directly, with coordinates in the grid's own client pixels.
        Dim down As MethodInfo = GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim up As MethodInfo = GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' A double-click is two down/up pairs, the second with a click count of 2. A single click
        ' is one pair with a count of 1.
        For n As Integer = 1 To If(dbl, 2, 1)
            down.Invoke(g, New Object() {New MouseEventArgs(button, n, x, y, 0)})
            up.Invoke(g, New Object() {New MouseEventArgs(button, n, x, y, 0)})
        Next
        ' The next click is not taken for the second half of a double-click.
        Ui.Pump(SystemInformation.DoubleClickTime + 50)
    End Sub

    ''' <summary>The y of data row r (header 400 twips, rows 290 twips, border 2 pixels).</summary>
    Private Shared Function RowY(ByVal r As Integer) As Integer
        ' Row r is 19 pixels below row r-1, so RowY(1) is 33 and RowY(2) is 52, both inside their
        ' rows. A y of 10, as the sort test uses, falls in the header instead.
        Return 14 + 19 * r
    End Function

    Private Shared Sub Key(ByVal box As Control, ByVal k As Keys)
        ' Raises the protected OnKeyDown on the given box. The pump then gives the form's handlers
        ' time to move the selection, open a frame or show a message before the test checks.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {New KeyEventArgs(k)})
        Ui.Pump(50)
    End Sub

    Private Shared Sub Wheel(ByVal box As Control, ByVal delta As Integer)
        ' The wheel is raised on Text1 or TextBox1 rather than on a grid, at client point (1,1). A
        ' delta of 120 or -120 is one notch.
        GetType(Control).GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {New MouseEventArgs(MouseButtons.None, 0, 1, 1, delta)})
        Ui.Pump(50)
    End Sub

    Private Shared Function Rows(ByVal file As String, ByVal sql As String) As String()
        ' Each result row becomes its values joined by "|", with DBNull written as the text NULL.
        ' This keeps an empty string apart from a missing value: a NULL unit reads "NULL", while
        ' the grid shows it as "".
        Return Ledger.Query(file, sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) If(IsDBNull(v), "NULL", CStr(v))))).ToArray()
    End Function

    Private Shared Function Cells(ByVal g As Grid, ByVal col As Integer) As String()
        ' Starts at row 1 so the header row 0 is skipped. A grid holding only its header has Rows
        ' = 1, and the range is then empty, giving an empty array.
        Return Enumerable.Range(1, g.Rows - 1).Select(Function(r) g.get_TextMatrix(r, col)).ToArray()
    End Function

    ''' <summary>The highlighted row (white text in column 1), or 0.</summary>
    Private Shared Function Marked(ByVal g As Grid) As Integer
        ' Reading CellForeColor needs Row and Col set, which moves the grid's current cell. The
        ' original cell is saved here and restored afterwards, so the check does not change what
        ' the form sees as selected.
        Dim keep As Integer = g.Row, keepCol As Integer = g.Col
        Dim found As Integer = 0
        g.Col = 1
        For r As Integer = 1 To g.Rows - 1
            g.Row = r
            ' Returns the first row whose column 1 text is white. Only column 1 is examined.
            If g.CellForeColor.ToArgb() = Color.White.ToArgb() Then found = r : Exit For
        Next
        g.Row = keep : g.Col = keepCol
        Return found
    End Function

    ''' <summary>The main window on the ledger, once its ledger window has opened and settled.</summary>
    Private Shared Function Start(ByVal file As String) As FELedger.MDIFEL
        Dim m As FELedger.MDIFEL = Ledger.Start(file)
        ' Gives the main window time to open its ledger window before any toolbar button is
        ' pressed.
        Ui.Pump(1500)
        Return m
    End Function

    Private Shared Function OpenKFormat(ByVal m As FELedger.MDIFEL) As FELedger.Frm_KFormat
        m.ToolStripButton4.PerformClick()
        Ui.Pump(300)
        ' Single throws if the button opened no 項目作成 window or more than one. Each call therefore
        ' also checks that exactly one such child exists.
        Return m.MdiChildren.OfType(Of FELedger.Frm_KFormat)().Single()
    End Function

    Private Shared Function OpenKAlloc(ByVal m As FELedger.MDIFEL) As FELedger.Frm_KAlloc
        m.ToolStripButton5.PerformClick()
        Ui.Pump(300)
        ' As with OpenKFormat, Single fails unless exactly one 項目割当 child is open.
        Return m.MdiChildren.OfType(Of FELedger.Frm_KAlloc)().Single()
    End Function

    ''' <summary>Fills the edit frame opened by 追加 and presses 登録.</summary>
    Private Shared Sub AddItem(ByVal f As FELedger.Frm_KFormat, ByVal name As String, ByVal ichi As String, ByVal typ As String)
        f.AddButton.PerformClick()
        f.Txt_name.Text = name
        ' The data type combo is filled before the position combo, the same order the refusal test
        ' uses.
        f.AddCombo1.Text = typ
        f.AddCombo0.Text = ichi
        f.UpdButton.PerformClick()
        Ui.Pump(50)
    End Sub

    ''' <summary>The number of pages in a PDF's text.</summary>
    Private Shared Function Pages(ByVal text As String) As Integer
        ' Counts form-feed characters, one per page break in the printed text. Text with none
        ' gives 0.
        Return text.Count(Function(c) c = ControlChars.FormFeed)
    End Function

    ''' <summary>Drags a control's frame with the real (Xvfb) mouse and returns how far the frame moved.</summary>
    Private Shared Function Dragged(ByVal handle As Control, ByVal frame As Control) As Point
        Dim start As Point = frame.Location
        ' Screen point (4,4) inside the handle, which the drag is started from.
        Dim p As Point = handle.PointToScreen(New Point(4, 4))
        ' Presses, moves 3 pixels, then moves to 40,25 from the start and releases, pausing 0.4 s
        ' between steps. The process is not waited for, so the pump after it must outlast the 1.2
        ' s of sleeps for the frame to follow the pointer.
        Process.Start("xdotool", String.Format("mousemove {0} {1} mousedown 1 sleep 0.4 mousemove {2} {3} sleep 0.4 mousemove {4} {5} sleep 0.4 mouseup 1",
                                               p.X, p.Y, p.X + 3, p.Y + 3, p.X + 40, p.Y + 25))
        Ui.Pump(2500)
        ' The frame's displacement. The tests accept 37,22 or more, which is within 3 pixels of
        ' the pointer's 40,25 travel.
        Return New Point(frame.Left - start.X, frame.Top - start.Y)
    End Function

    Private Shared Function ItemLedger() As String
        Dim file As String = Ledger.Make()
        ' Inserted columns are code, name, unit, position and data type. As the first test shows,
        ' position 1 reads 右揃え and a NULL position reads " ". Data type 2 reads 数値型 and 4 reads
        ' 画像型.
        Ledger.Query(file, "INSERT INTO 項目マスタ VALUES('001','温度','℃',1,2),('002','写真',NULL,NULL,4)")
        Return file
    End Function

    ' ---- Frm_KFormat ----

    <Fact>
    Public Sub KFormatOpensListingTheItems()
        Dim file As String = ItemLedger()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                ' Grid columns 1-5 are code, name, unit, position and type. 写真's NULL unit shows
                ' as "" and its NULL position as " ".
                Assert.Equal({"001|温度|℃|右揃え|数値型", "002|写真|| |画像型"},
                             Enumerable.Range(1, 2).Select(Function(r) String.Join("|", Enumerable.Range(1, 5).Select(Function(c) f.MSHFlexGrid1.get_TextMatrix(r, c)))).ToArray())
                Assert.Equal("( 2 件 )", f.lblGrid.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub KFormatAddsAnItemWithTheLowestFreeCode()
        Dim file As String = Ledger.Make()
        ' Only code 002 exists, so the lowest free code is 001, below the existing one rather than
        ' after it.
        Ledger.Query(file, "INSERT INTO 項目マスタ VALUES('002','温度','℃',1,2)")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                f.AddButton.PerformClick()
                Assert.True(f.UpdFrame.Visible)
                ' The frame opened by 追加 already shows the code the new item will get.
                Assert.Equal("001", f.lblCode.Text)
                f.Txt_name.Text = "圧力"
                f.AddCombo1.Text = "数値型"
                f.AddCombo0.Text = "中央揃え"
                f.Txt_tani.Text = "kPa"
                f.UpdButton.PerformClick()
                ' After 登録 the grid lists the new 001 above 002, in code order, before anything is
                ' saved.
                Assert.Equal({"001", "002"}, Cells(f.MSHFlexGrid1, 1))
                ' Ui.Answer is queued before the click so that the save's confirmation is answered
                ' Yes.
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
            End Sub)
        ' 中央揃え is stored as position 2 and 数値型 as data type 2, next to 温度's unchanged 1 and 2.
        Assert.Equal({"001|圧力|kPa|2|2", "002|温度|℃|1|2"}, Rows(file, "SELECT * FROM 項目マスタ ORDER BY 項目コード"))
    End Sub

    <Fact>
    Public Sub KFormatEditsFromDoubleClickEnterAndTheMenu()
        Dim file As String = ItemLedger()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                ' A double-click on row 1 opens the frame in change mode with that row's values.
                Mouse(f.MSHFlexGrid1, 30, RowY(1), dbl:=True)
                Assert.True(f.UpdFrame.Visible)
                Assert.Equal("変更", f.UpdButton.Text)
                f.Txt_name.Text = "室温"
                f.UpdButton.PerformClick()
                ' Enter in Text1 reopens the change frame on the still-selected row 1, which now
                ' shows the name just changed.
                Key(f.Text1, Keys.Enter)
                Assert.Equal("室温", f.Txt_name.Text)
                f.Txt_tani.Text = "K"
                f.UpdButton.PerformClick()
                Mouse(f.MSHFlexGrid1, 30, RowY(2), MouseButtons.Right)
                ' The menu item is clicked directly, so the strip opened by the right-click is
                ' closed by hand afterwards.
                f.TSMenuItemUpd.PerformClick()
                f.ContextMenuStrip1.Close()
                Assert.Equal("写真", f.Txt_name.Text)
                f.Txt_name.Text = "外観"
                f.UpdButton.PerformClick()
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
            End Sub)
        ' Only names and 室温's unit change. 002 keeps its NULL unit and position, which are saved
        ' back as NULL rather than as "" or " ".
        Assert.Equal({"001|室温|K|1|2", "002|外観|NULL|NULL|4"}, Rows(file, "SELECT * FROM 項目マスタ ORDER BY 項目コード"))
    End Sub

    <Fact>
    Public Sub KFormatDeletesAnItem()
        Dim file As String = ItemLedger()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                ' A single click selects row 2 (写真) for the Delete key.
                Mouse(f.MSHFlexGrid1, 30, RowY(2))
                ' Answers the delete confirmation that the Delete key shows next.
                Ui.Answer(DialogResult.Yes)
                Key(f.Text1, Keys.Delete)
                Assert.Equal("項目名[ 写真 ]を削除します。よろしいですか？", Ui.LastShown())
                ' The deleted row leaves the grid at once, though the ledger is written only on
                ' 確定.
                Assert.Equal({"001"}, Cells(f.MSHFlexGrid1, 1))
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
            End Sub)
        Assert.Equal({"001|温度|℃|1|2"}, Rows(file, "SELECT * FROM 項目マスタ"))
    End Sub

    <Fact>
    Public Sub KFormatSavesCancelsAndAsksOnLeaving()
        Dim file As String = ItemLedger()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = Start(file)
                ' 項目割当 is opened first, so both windows are open and its list can be checked after
                ' the save.
                Dim a As FELedger.Frm_KAlloc = OpenKAlloc(m)
                Dim f As FELedger.Frm_KFormat = OpenKFormat(m)
                ' 確定 writes through 項目マスタB and has 項目割当 reload its list.
                AddItem(f, "名称", "左揃え", "テキスト型")
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
                ' After the save, 項目マスタ holds all 3 items while 項目マスタB still has 2 rows.
                Assert.Equal(3, Ledger.Query(file, "SELECT * FROM 項目マスタ").Rows.Count)
                Assert.Equal(2, Ledger.Query(file, "SELECT * FROM 項目マスタB").Rows.Count)
                ' Toolbar 5 brings the already-open 項目割当 back to the front. Its grid 1 then lists
                ' the new 003.
                m.ToolStripButton5.PerformClick()
                Ui.Pump(200)
                Assert.Equal({"001", "002", "003"}, Cells(a.MSHFlexGrid1, 1))
                ' ｷｬﾝｾﾙ reloads the saved list.
                m.ToolStripButton4.PerformClick()
                Mouse(f.MSHFlexGrid1, 30, RowY(3))
                Ui.Answer(DialogResult.Yes)
                f.TSMenuItemDel.PerformClick()
                ' Rows 3 is the header plus two items, after 003 was deleted but not saved.
                Assert.Equal(3, f.MSHFlexGrid1.Rows)
                Ui.Answer(DialogResult.Yes)
                f.CancellButton.PerformClick()
                Assert.Equal({"001", "002", "003"}, Cells(f.MSHFlexGrid1, 1))
                ' Leaving for another window with an edit asks to save it.
                Mouse(f.MSHFlexGrid1, 30, RowY(3))
                ' Two answers are queued: one for the delete confirmation and one for the save
                ' prompt shown when the window is left.
                Ui.Answer(DialogResult.Yes, DialogResult.Yes)
                f.TSMenuItemDel.PerformClick()
                m.ToolStripButton5.PerformClick()
                Ui.Pump(200)
                Assert.Contains("項目マスタは変更されています。保存しますか？", Ui.LastShown())
                ' The deletion of 003 was saved on leaving, so 2 items remain.
                Assert.Equal(2, Ledger.Query(file, "SELECT * FROM 項目マスタ").Rows.Count)
                ' Closing with an edit asks too.
                m.ToolStripButton4.PerformClick()
                Mouse(f.MSHFlexGrid1, 30, RowY(2))
                Ui.Answer(DialogResult.Yes, DialogResult.Yes)
                f.TSMenuItemDel.PerformClick()
                m.ToolStripButton4.PerformClick()
                Ui.Pump(200)
                Assert.DoesNotContain(f, m.MdiChildren)
                Assert.Contains("項目マスタは変更されています。保存しますか？", Ui.LastShown())
            End Sub)
        ' Both pending deletes were saved on Yes: 003 on leaving and 002 on closing, leaving only
        ' 001.
        Assert.Equal({"001|温度|℃|1|2"}, Rows(file, "SELECT * FROM 項目マスタ"))
    End Sub

    <Fact>
    Public Sub KFormatSortsMovesTheSelectionAndDragsTheFrame()
        Dim file As String = ItemLedger()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                ' y = 10 lies in the header. Double-clicking the code column's header sorts
                ' descending, and a second double-click sorts ascending again.
                Mouse(f.MSHFlexGrid1, 30, 10, dbl:=True)
                Assert.Equal({"002", "001"}, Cells(f.MSHFlexGrid1, 1))
                Mouse(f.MSHFlexGrid1, 30, 10, dbl:=True)
                Assert.Equal({"001", "002"}, Cells(f.MSHFlexGrid1, 1))
                Mouse(f.MSHFlexGrid1, 30, RowY(1))
                ' With two rows, Down moves from row 1 to row 2, then wraps back to row 1.
                Key(f.Text1, Keys.Down)
                Assert.Equal(2, Marked(f.MSHFlexGrid1))
                Key(f.Text1, Keys.Down)
                Assert.Equal(1, Marked(f.MSHFlexGrid1))
                ' With only two rows, any one-row move lands on the other row, so the asserts
                ' alternate between 1 and 2.
                Wheel(f.Text1, 120)
                Assert.Equal(2, Marked(f.MSHFlexGrid1))
                Wheel(f.Text1, -120)
                Assert.Equal(1, Marked(f.MSHFlexGrid1))
                ' The frame is opened so that it is visible and can be dragged by Label1.
                f.AddButton.PerformClick()
                Dim moved As Point = Dragged(f.Label1, f.UpdFrame)
                ' The X and Y limits are checked together; moved.ToString() is the failure
                ' message.
                Assert.True(moved.X >= 37 And moved.Y >= 22, moved.ToString())
            End Sub)
    End Sub

    <Fact>
    Public Sub KFormatPrintsPreviewsAndSetsUpThePage()
        Dim file As String = ItemLedger()
        Dim seen As New List(Of String)
        Dim text As String = Nothing
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                ' Dialogs shown from here on are recorded by name into seen.
                Ui.OkDialogs(seen)
                f.PrintPreviewToolStripMenuItem.PerformClick()
                f.PrintSetupToolStripMenuItem.PerformClick()
                text = Ui.Printed("項目一覧", Sub() f.PrintToolStripMenuItem.PerformClick())
            End Sub)
        ' The rows' texts are drawn in layout rectangles, which Mono's libgdiplus clips in device
        ' pixels under a millimetre page unit, so only the title and the frame reach the PDF.
        Assert.Equal(1, Pages(text))
        ' Preview, setup and print together showed 4 dialogs, 2 of them PrintPreviewDialog.
        Assert.Equal(4, seen.Count)
        Assert.Equal(2, seen.Where(Function(n) n = "PrintPreviewDialog").Count())
    End Sub

    ''' <summary>E407, E405, E408, E409, the row limit E403, E404 and E410.</summary>
    <Fact>
    Public Sub KFormatRefusesBadItemsAndChangesOfUsedOnes()
        Dim file As String = ItemLedger()
        ' A 機器項目割当 row that uses item 001 makes 温度 count as in use.
        Ledger.Query(file, "INSERT INTO 機器項目割当 VALUES('K01','001',0,'K0100100','温度',2,1,1)")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                ' Each case holds name, position, data type and the expected message. A blank name
                ' fails first; 温度 duplicates 001's name; a " " combo stands for nothing chosen.
                For Each c In {New String() {"", "左揃え", "数値型", "項目名を入力してください。(E407)"},
                               New String() {"温度", "左揃え", "数値型", "項目名称がコード[ 001 ]と重複しています。(E405)"},
                               New String() {"圧力", " ", "数値型", "位置を選択してください。(E408)"},
                               New String() {"圧力", "左揃え", " ", "データ型を選択してください。(E409)"}}
                    f.AddButton.PerformClick()
                    f.Txt_name.Text = c(0)
                    f.AddCombo1.Text = c(2)
                    f.AddCombo0.Text = c(1)
                    f.UpdButton.PerformClick()
                    Assert.Equal(c(3), Ui.LastShown())
                    ' CancelB closes the refused frame so the next case starts from a fresh 追加.
                    f.CancelB.PerformClick()
                Next
                ' None of the four refused items was added, so the grid is still the header plus
                ' 2.
                Assert.Equal(3, f.MSHFlexGrid1.Rows)
                AddItem(f, "圧力", "左揃え", "数値型")
                ' With three items listed, 追加 is refused with E403 and the frame stays closed.
                f.AddButton.PerformClick()
                Assert.Equal("項目の件数が最大値を超えるため追加できません。(E403)", Ui.LastShown())
                Assert.False(f.UpdFrame.Visible)
                Mouse(f.MSHFlexGrid1, 30, RowY(1), dbl:=True)
                f.AddCombo1.Text = "テキスト型"
                f.UpdButton.PerformClick()
                Assert.Equal("項目名[ 温度 ]は既に使われているため、" & vbCrLf & "データ型の変更はできません。(E404)", Ui.LastShown())
                ' The refused type change leaves the grid showing 数値型 for 温度.
                Assert.Equal("数値型", f.MSHFlexGrid1.get_TextMatrix(1, 5))
                Key(f.Text1, Keys.Delete)
                Assert.Equal("項目名[ 温度 ]は既に使われているため、削除できません。(E410)", Ui.LastShown())
                ' A check that fails (the allocation table is gone) refuses the delete too.
                Ledger.Query(file, "ALTER TABLE 設備項目割当 RENAME TO 割当")
                Key(f.Text1, Keys.Delete)
                ' With the check failing, E406 is shown second to last and E410 after it. The grid
                ' still has its 4 rows.
                Assert.StartsWith("データの削除に失敗しました。(E406)", Ui.Shown(Ui.Shown.Count - 2))
                Assert.Contains("(E410)", Ui.LastShown())
                Assert.Equal(4, f.MSHFlexGrid1.Rows)
            End Sub)
    End Sub

    ''' <summary>A row whose data type shows blank (NULL in the ledger) is saved as NULL, not with the row above's type.</summary>
    <Fact>
    Public Sub KFormatSaveKeepsABlankDataType()
        Dim file As String = Ledger.Make()
        ' 備考 has a NULL data type, which the grid shows blank.
        Ledger.Query(file, "INSERT INTO 項目マスタ VALUES('001','温度','℃',1,2),('002','備考',NULL,0,NULL)")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                AddItem(f, "名称", "左揃え", "テキスト型")
                ' A save that fails leaves the edit pending, to be saved again.
                Ledger.Query(file, "CREATE TRIGGER bad BEFORE INSERT ON 項目マスタB BEGIN SELECT RAISE(ABORT, 'refused'); END")
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
                Assert.StartsWith("データの保存に失敗しました。(E402)", Ui.LastShown())
                Ledger.Query(file, "DROP TRIGGER bad")
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
            End Sub)
        ' 002 stays NULL and the added テキスト型 item is stored as data type 1. The second save, made
        ' after the failure, wrote all three rows.
        Assert.Equal({"001|2", "002|NULL", "003|1"}, Rows(file, "SELECT 項目コード, データ型 FROM 項目マスタ ORDER BY 項目コード"))
    End Sub

    ''' <summary>With two rows to a page, the third item starts page 2.</summary>
    <Fact>
    Public Sub KFormatPrintKeepsTheRowThatStartsAPage()
        Dim file As String = Ledger.Make()
        Ledger.Query(file, "INSERT INTO 項目マスタ VALUES('001','温度','℃',1,2),('002','写真',NULL,NULL,4),('003','名称',NULL,0,1)")
        Dim text As String = Nothing
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KFormat = OpenKFormat(Start(file))
                ' PrintDocument margins are in hundredths of an inch. 330 at top and bottom leaves
                ' room for only two rows on a page.
                f.PrintDocument1.DefaultPageSettings.Margins.Top = 330
                f.PrintDocument1.DefaultPageSettings.Margins.Bottom = 330
                Ui.OkDialogs(New List(Of String))
                text = Ui.Printed("項目一覧", Sub() f.PrintToolStripMenuItem.PerformClick())
            End Sub)
        ' Three items at two per page give 2 pages.
        Assert.Equal(2, Pages(text))
    End Sub

    ' ---- Frm_KAlloc ----

    ''' <summary>
    ''' Items 温度 (数値型), 写真 (画像型) and 名称 (テキスト型); 設備 S01 空調 and S02 電気, 機器 K01 ポンプ;
    ''' 空調 has 温度 as 室温 and 写真 as 外観.
    ''' </summary>
    Private Shared Function AllocLedger() As String
        Dim file As String = Ledger.Make()
        ' The item with NULL position and data type 4 is 画像型; the one with 0 and 1 is テキスト型.
        Ledger.Query(file, "INSERT INTO 項目マスタ VALUES('001','温度','℃',1,2),('002','写真',NULL,NULL,4),('003','名称',NULL,0,1)")
        Ledger.Query(file, "INSERT INTO 設備マスタ VALUES('S01','空調','ｸｳﾁｮｳ',0),('S02','電気','ﾃﾞﾝｷ',0)")
        Ledger.Query(file, "INSERT INTO 機器マスタ VALUES('K01','ポンプ','ﾎﾟﾝﾌﾟ',0)")
        ' 枝コード is 分類コード, 項目コード and a two-digit branch: S01, 001 and branch 0 give S0100100.
        Ledger.Query(file, "INSERT INTO 設備項目割当 VALUES('S01','001',0,'S0100100','室温',2,1,1),('S01','002',0,'S0100200','外観',4,2,1)")
        Return file
    End Function

    ''' <summary>
    ''' Ties in 順番 are broken by data type, so a テキスト型 row (1) comes before a 画像型 row (4) at the
    ''' same 順番.
    ''' </summary>
    Private Const Alloc As String = "SELECT 分類コード, 項目コード, 枝番, 枝コード, 項目名, データ型, 順番 FROM 設備項目割当 ORDER BY 分類コード, 順番, データ型"

    <Fact>
    Public Sub KAllocOpensListingItemsAndAllocations()
        Dim file As String = AllocLedger()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KAlloc = OpenKAlloc(Start(file))
                ' Grid 1 column 2 lists the item names in code order.
                Assert.Equal({"温度", "写真", "名称"}, Cells(f.MSHFlexGrid1, 2))
                Assert.True(f.Option1.Checked)
                Assert.Equal({"S01", "S02"}, f.Combo1.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray())
                Assert.Equal("空調", f.Combo2.Text)
                ' The 室温 row shows allocation name 室温 beside item name 温度, with the item's unit,
                ' position and type.
                Assert.Equal("1|001|0|室温|温度|℃|右揃え|数値型|2", String.Join("|", Enumerable.Range(1, 9).Select(Function(c) f.MSHFlexGrid2.get_TextMatrix(1, c))))
                ' 外観, an image allocation, is listed in grid 3, not in grid 2.
                Assert.Equal({"外観"}, Cells(f.MSHFlexGrid3, 4))
                f.Option2.Checked = True
                Assert.Equal("ポンプ", f.Combo2.Text)
                ' ポンプ has no allocations, so grids 2 and 3 hold only their headers.
                Assert.Equal(1, f.MSHFlexGrid2.Rows)
                Assert.Equal(1, f.MSHFlexGrid3.Rows)
                Assert.Equal("( 0 件 )|( 0 件 )", f.lblGrid2.Text & "|" & f.lblGrid3.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub KAllocAddsFromTheButtonDoubleClickAndEnter()
        Dim file As String = AllocLedger()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KAlloc = OpenKAlloc(Start(file))
                Mouse(f.MSHFlexGrid1, 30, RowY(3))
                f.AddListB.PerformClick()
                Assert.True(f.AddFrame.Visible)
                Assert.Equal("名称", f.Txt_cname.Text)
                ' Lbl_No is the branch number. 名称 is not yet allocated, so its first branch is 0.
                Assert.Equal(0, CInt(f.Lbl_No.Text))
                f.Txt_cname.Text = "機種名"
                f.AddB.PerformClick()
                Mouse(f.MSHFlexGrid1, 30, RowY(1), dbl:=True)
                ' 温度 already has branch 0 (室温), so the next allocation of it gets branch 1.
                Assert.Equal(1, CInt(f.Lbl_No.Text))
                f.AddB.PerformClick()
                Mouse(f.MSHFlexGrid1, 30, RowY(2))
                Key(f.TextBox1, Keys.Enter)
                Assert.Equal(1, CInt(f.Lbl_No.Text))
                f.AddB.PerformClick()
                Assert.Equal({"室温", "機種名", "温度"}, Cells(f.MSHFlexGrid2, 4))
                Assert.Equal({"外観", "写真"}, Cells(f.MSHFlexGrid3, 4))
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
            End Sub)
        ' 順番 is counted within each grid: 室温, 機種名 and 温度 are 1-3, while 外観 and 写真 are 1-2. 写真
        ' branch 1 gets 枝コード S0100201.
        Assert.Equal({"S01|001|0|S0100100|室温|2|1", "S01|002|0|S0100200|外観|4|1", "S01|003|0|S0100300|機種名|1|2",
                      "S01|002|1|S0100201|写真|4|2", "S01|001|1|S0100101|温度|2|3"}, Rows(file, Alloc))
    End Sub

    <Fact>
    Public Sub KAllocRenamesDeletesAndMovesAllocations()
        Dim file As String = AllocLedger()
        ' Adds 機種名 as a second grid-2 allocation, so there is a row to move 室温 past.
        Ledger.Query(file, "INSERT INTO 設備項目割当 VALUES('S01','003',0,'S0100300','機種名',1,3,1)")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KAlloc = OpenKAlloc(Start(file))
                Mouse(f.MSHFlexGrid2, 30, RowY(1), MouseButtons.Right)
                f.TSMenuUpd.PerformClick()
                f.ContextMenuStrip1.Close()
                Assert.Equal("室温", f.Txt_cname.Text)
                f.Txt_cname.Text = "給気温度"
                f.AddB.PerformClick()
                ' Down swaps the renamed row with the one below, so 機種名 becomes 1 and 給気温度 2.
                f.TSMenuDwn.PerformClick()
                Assert.Equal({"1|機種名", "2|給気温度"}, Enumerable.Range(1, 2).Select(Function(r) f.MSHFlexGrid2.get_TextMatrix(r, 1) & "|" & f.MSHFlexGrid2.get_TextMatrix(r, 4)).ToArray())
                f.TSMenuUp.PerformClick()
                ' Up then Down returns to the same order before saving.
                f.TSMenuDwn.PerformClick()
                Mouse(f.MSHFlexGrid3, 30, RowY(1))
                f.TSMenuDel.PerformClick()
                Assert.Equal(1, f.MSHFlexGrid3.Rows)
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
            End Sub)
        ' The move and rename are saved, and the deleted 外観 is gone from the ledger.
        Assert.Equal({"S01|003|0|S0100300|機種名|1|1", "S01|001|0|S0100100|給気温度|2|2"}, Rows(file, Alloc))
    End Sub

    <Fact>
    Public Sub KAllocCancelsAndAsksToSaveOnSwitching()
        Dim file As String = AllocLedger()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = Start(file)
                Dim f As FELedger.Frm_KAlloc = OpenKAlloc(m)
                Mouse(f.MSHFlexGrid3, 30, RowY(1))
                f.TSMenuDel.PerformClick()
                ' A save that fails leaves the edit pending, so ｷｬﾝｾﾙ still takes it back.
                Ledger.Query(file, "CREATE TRIGGER bad BEFORE INSERT ON 設備項目割当B BEGIN SELECT RAISE(ABORT, 'refused'); END")
                Ui.Answer(DialogResult.Yes)
                f.SaveButton.PerformClick()
                Assert.StartsWith("データの保存に失敗しました。(E505)", Ui.LastShown())
                Ledger.Query(file, "DROP TRIGGER bad")
                Ui.Answer(DialogResult.Yes)
                ' Cancel still restores 外観, since the failed save left the delete pending.
                f.CancellButton.PerformClick()
                Assert.Equal({"外観"}, Cells(f.MSHFlexGrid3, 4))
                ' Combo2 (the name), then Option2, then leaving the window: each asks and saves on Yes.
                Mouse(f.MSHFlexGrid3, 30, RowY(1))
                f.TSMenuDel.PerformClick()
                Ui.Answer(DialogResult.Yes)
                ' Switching to 電気 with the delete pending asks about 空調. Yes was queued beforehand
                ' and saves 空調's change.
                f.Combo2.SelectedIndex = 1
                Assert.Equal("【 空調 】の項目リストは変更されています。" & vbCrLf & "保存しますか？", Ui.LastShown())
                Assert.Equal("S02", f.Combo1.Text)
                ' Combo1 follows to S02, which has no allocations.
                Assert.Equal(1, f.MSHFlexGrid2.Rows)
                Mouse(f.MSHFlexGrid1, 30, RowY(3))
                f.AddListB.PerformClick()
                ' Adds 名称 to 電気 as a pending edit, to be saved when Option2 switches away.
                f.AddB.PerformClick()
                Ui.Answer(DialogResult.Yes)
                f.Option2.Checked = True
                Assert.Equal("【 電気 】の項目リストは変更されています。" & vbCrLf & "保存しますか？", Ui.LastShown())
                Mouse(f.MSHFlexGrid1, 30, RowY(3))
                f.AddListB.PerformClick()
                f.AddB.PerformClick()
                Ui.Answer(DialogResult.Yes)
                ' Opening 項目作成 leaves this window, which asks about ポンプ's pending 名称.
                OpenKFormat(m)
                Assert.Contains("【 ポンプ 】の項目リストは変更されています。", Ui.LastShown())
            End Sub)
        ' S01 kept only 室温, and S02 got 名称 with 枝コード S0200300 and 順番 1.
        Assert.Equal({"S01|001|0|S0100100|室温|2|1", "S02|003|0|S0200300|名称|1|1"}, Rows(file, Alloc))
        Assert.Equal({"K01|003|0|K0100300|名称|1|1"}, Rows(file, "SELECT 分類コード, 項目コード, 枝番, 枝コード, 項目名, データ型, 順番 FROM 機器項目割当"))
    End Sub

    <Fact>
    Public Sub KAllocPrintsPreviewsSetsUpAndDragsTheFrame()
        Dim file As String = AllocLedger()
        Dim seen As New List(Of String)
        Dim text As String = Nothing
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KAlloc = OpenKAlloc(Start(file))
                Ui.OkDialogs(seen)
                f.PrintPreviewToolStripMenuItem.PerformClick()
                f.PrintSetupToolStripMenuItem.PerformClick()
                ' The title names the chosen 設備, 空調.
                text = Ui.Printed("【 空調 】の項目リスト", Sub() f.PrintToolStripMenuItem.PerformClick())
                Ui.OnDialog = Nothing
                Mouse(f.MSHFlexGrid1, 30, RowY(1))
                f.AddListB.PerformClick()
                Dim moved As Point = Dragged(f.Label10, f.AddFrame)
                Assert.True(moved.X >= 37 And moved.Y >= 22, moved.ToString())
            End Sub)
        Assert.Equal(1, Pages(text))
        ' Preview, setup and print showed 4 dialogs.
        Assert.Equal(4, seen.Count)
    End Sub

    ''' <summary>No item chosen, an empty or too long name, and deleting an allocation the ledger uses.</summary>
    <Fact>
    Public Sub KAllocRefusesBadInputAndDeletingUsedItems()
        Dim file As String = AllocLedger()
        Ledger.Query(file, "INSERT INTO 施設マスタ VALUES('F01','本館','ﾎﾝｶﾝ',0)")
        Ledger.Query(file, "INSERT INTO 設備小分類 VALUES('101','1号機','ｲﾁｺﾞｳｷ','S01',0)")
        ' Ledger data rows for 枝コード S0100100 and S0100200 put both of 空調's allocations in use by
        ' 1号機 at 本館.
        Ledger.Query(file, "INSERT INTO 設備データ VALUES('F01','101','001',0,'S0100100',2,NULL,21.5,NULL,NULL),('F01','101','002',0,'S0100200',4,NULL,NULL,NULL,NULL)")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KAlloc = OpenKAlloc(Start(file))
                ' Nothing is selected in grid 1 yet, so 追加 is refused and no frame opens.
                f.AddListB.PerformClick()
                Assert.Equal("項目リストから" & vbCrLf & "項目を選択して下さい。", Ui.LastShown())
                Assert.False(f.AddFrame.Visible)
                Mouse(f.MSHFlexGrid1, 30, RowY(3))
                f.AddListB.PerformClick()
                ' A name of spaces counts as empty, and 21 characters is too long. Both give E509
                ' and keep the frame open.
                For Each c In {New String() {"  ", "名称を入力してください。(E509)"}, New String() {New String("あ"c, 21), "名称の文字数が多すぎます。(E509)"}}
                    f.Txt_cname.Text = c(0)
                    f.AddB.PerformClick()
                    Assert.Equal(c(1), Ui.LastShown())
                    Assert.True(f.AddFrame.Visible)
                Next
                f.CancelB.PerformClick()
                For Each g As Grid In {f.MSHFlexGrid2, f.MSHFlexGrid3}
                    Mouse(g, 30, RowY(1))
                    f.TSMenuDel.PerformClick()
                    ' The message quotes the allocation name and item code with branch 0, so grid
                    ' 2's first row gives 室温(001-0) ].
                    Dim name As String = g.get_TextMatrix(1, 4) & "(" & g.get_TextMatrix(1, 2) & "-0) ]"
                    Assert.Equal("項目 [ " & name & " は" & vbCrLf & "『台帳』 の" & vbCrLf & "施設 [ 本館 ]　" & vbCrLf & "設備 [ 1号機 ]　" & vbCrLf & "で使用されている為削除できません", Ui.LastShown())
                    Assert.Equal(2, g.Rows)
                Next
                ' Both deletes were refused, so nothing is pending and 確定 stays disabled.
                Assert.False(f.SaveButton.Enabled)
            End Sub)
    End Sub

    ''' <summary>Picking another code in Combo1 with edits pending saves them under the category they were made in.</summary>
    <Fact>
    Public Sub KAllocCodeComboSavesEditsUnderTheirOwnCategory()
        Dim file As String = AllocLedger()
        Ledger.Query(file, "INSERT INTO 設備項目割当 VALUES('S02','003',0,'S0200300','盤名',1,1,1)")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KAlloc = OpenKAlloc(Start(file))
                Mouse(f.MSHFlexGrid3, 30, RowY(1))
                f.TSMenuDel.PerformClick()
                Ui.Answer(DialogResult.Yes)
                ' Choosing S02 by code with 外観 deleted asks about 空調. Yes saves the delete under
                ' S01, not under the newly chosen S02.
                f.Combo1.SelectedIndex = 1
                Assert.Equal("【 空調 】の項目リストは変更されています。" & vbCrLf & "保存しますか？", Ui.LastShown())
                Assert.Equal("電気", f.Combo2.Text)
                Assert.Equal({"盤名"}, Cells(f.MSHFlexGrid2, 4))
            End Sub)
        ' S01 lost 外観 and S02's 盤名 is unchanged.
        Assert.Equal({"S01|001|0|S0100100|室温|2|1", "S02|003|0|S0200300|盤名|1|1"}, Rows(file, Alloc))
    End Sub

    ''' <summary>With one row to a page, grid 2's second row starts page 2.</summary>
    <Fact>
    Public Sub KAllocPrintKeepsTheRowThatStartsAPage()
        Dim file As String = AllocLedger()
        ' Only two grid-2 rows remain for 空調, 室温 and 機種名, and no image rows.
        Ledger.Query(file, "DELETE FROM 設備項目割当")
        Ledger.Query(file, "INSERT INTO 設備項目割当 VALUES('S01','001',0,'S0100100','室温',2,1,1),('S01','003',0,'S0100300','機種名',1,2,1)")
        Dim text As String = Nothing
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_KAlloc = OpenKAlloc(Start(file))
                ' Margins of 375 hundredths of an inch leave room for one row a page.
                f.PrintDocument1.DefaultPageSettings.Margins.Top = 375
                f.PrintDocument1.DefaultPageSettings.Margins.Bottom = 375
                Ui.OkDialogs(New List(Of String))
                text = Ui.Printed("【 空調 】の項目リスト", Sub() f.PrintToolStripMenuItem.PerformClick())
            End Sub)
        Assert.Equal(2, Pages(text))
    End Sub
End Class
