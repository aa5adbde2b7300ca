Imports System.Reflection
Imports AxMSHierarchicalFlexGridLib

''' <summary>
''' 大分類登録 (Frm_Masta0) and 小分類登録 (Frm_Masta1), opened from the main window's toolbar as a
''' user opens them, on ledgers holding a few rows (the trial limit allows three rows a list).
''' </summary>
Public Class MastersTests

#Region "helpers"
    ''' <summary>A ledger with the given SQL run on it.</summary>
    Private Shared Function Made(ByVal ParamArray sql As String()) As String
        ' Each statement runs in the order given on a new ledger, so a later statement can copy
        ' rows that an earlier one inserted, as the fourth-row test does with INSERT ... SELECT *
        ' FROM 施設マスタ.
        Dim file As String = Ledger.Make()
        For Each s As String In sql
            Ledger.Query(file, s)
        Next
        Return file
    End Function

    ''' <summary>施設 001, 003; 設備 001, 002; 機器 002 (lowest free codes 002, 003, 001).</summary>
    Private Shared Function Masters(ByVal ParamArray more As String()) As String
        ' The last value of each master row is the 選択 flag (1 or 0): the grids show it in column
        ' 5, and the 選択 box tests read it back from the table. Extra statements are appended after
        ' these rows, so they can refer to these codes.
        Return Made({"INSERT INTO 施設マスタ VALUES('001','本館','ﾎﾝｶﾝ',1),('003','別館','ﾍﾞｯｶﾝ',0)",
                     "INSERT INTO 設備マスタ VALUES('001','空調','ｸｳﾁｮｳ',1),('002','電気','ﾃﾞﾝｷ',1)",
                     "INSERT INTO 機器マスタ VALUES('002','ポンプ','ﾎﾟﾝﾌﾟ',1)"}.Concat(more).ToArray())
    End Function

    ''' <summary>Masters plus 設備小分類 001, 003 and 機器小分類 002.</summary>
    Private Shared Function Details(ByVal ParamArray more As String()) As String
        ' The fourth value of a detail row is its master's code. 設備小分類 001 hangs under 設備 001 空調
        ' and 003 under 002 電気, and 機器小分類 002 under 機器 002 ポンプ. That leaves 002 and 001 as the
        ' lowest free detail codes, which the add test expects.
        Return Masters({"INSERT INTO 設備小分類 VALUES('001','送風機','ｿｳﾌｳｷ','001',1),('003','分電盤','ﾌﾞﾝﾃﾞﾝﾊﾞﾝ','002',0)",
                        "INSERT INTO 機器小分類 VALUES('002','給水ポンプ','ｷｭｳｽｲﾎﾟﾝﾌﾟ','002',1)"}.Concat(more).ToArray())
    End Function

    Private Shared Function Start(ByVal file As String) As FELedger.MDIFEL
        Dim m As FELedger.MDIFEL = Ledger.Start(file)
        Ui.Pump(1500)                                   ' the ledger window opens first
        Return m
    End Function

    ''' <summary>
    ''' Opens 大分類登録 through the main window's ToolStripButton2, as a user would. Single() fails the
    ''' test unless exactly one Frm_Masta0 child is open afterwards.
    ''' </summary>
    Private Shared Function Open0(ByVal file As String) As FELedger.Frm_Masta0
        Dim m As FELedger.MDIFEL = Start(file)
        m.ToolStripButton2.PerformClick()
        Ui.Pump(300)
        Return m.MdiChildren.OfType(Of FELedger.Frm_Masta0)().Single()
    End Function

    ''' <summary>
    ''' Opens 小分類登録 through ToolStripButton3 and returns the one Frm_Masta1 child.
    ''' </summary>
    Private Shared Function Open1(ByVal file As String) As FELedger.Frm_Masta1
        Dim m As FELedger.MDIFEL = Start(file)
        m.ToolStripButton3.PerformClick()
        Ui.Pump(300)
        Return m.MdiChildren.OfType(Of FELedger.Frm_Masta1)().Single()
    End Function

    ''' <summary>The grid's data rows, each as the given columns joined by spaces.</summary>
    Private Shared Function Rows(ByVal g As AxMSHFlexGrid, ByVal ParamArray cols As Integer()) As String()
        ' Row 0 is the header, so data rows run from 1 to Rows - 1. An empty grid has Rows = 1,
        ' which gives Range(1, 0) and an empty array; the delete tests rely on this when they
        ' assert Rows = 1 after removing the only row.
        Return Enumerable.Range(1, g.Rows - 1).Select(Function(r) String.Join(" ", cols.Select(Function(c) g.get_TextMatrix(r, c)))).ToArray()
    End Function

    Private Shared Function Table(ByVal file As String, ByVal sql As String) As String()
        ' Formats table rows in the same space-joined shape as Rows. For example, a 施設マスタ row
        ' becomes "001 本館 ﾎﾝｶﾝ 1", so a grid and its saved table can be compared string for
        ' string.
        Return Ledger.Query(file, sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) CStr(v)))).ToArray()
    End Function

    Private Shared Sub Raise(ByVal c As Object, ByVal name As String, ByVal arg As EventArgs)
        ' Calls the control's protected On... method by reflection, choosing the overload whose
        ' single parameter is the runtime type of arg (KeyEventArgs, MouseEventArgs or EventArgs).
        ' The control's own handlers then run as if the user had acted. If no such method exists,
        ' GetMethod returns Nothing and the Invoke call throws.
        c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {arg.GetType()}, Nothing).Invoke(c, {arg})
    End Sub

    ''' <summary>A key pressed in the control (the forms keep the focus on a small Text1 box).</summary>
    Private Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        ' Only key-down is raised, so a handler that waits for key-up or key-press would not see
        ' these keys.
        Raise(c, "OnKeyDown", New KeyEventArgs(k))
        Ui.Pump(50)
    End Sub

    ''' <summary>The middle of a grid cell, found with the grid's own hit test.</summary>
    Private Shared Function CellPoint(ByVal g As AxMSHFlexGrid, ByVal row As Integer, ByVal col As Integer) As Point
        ' HitTest is a non-public method of the ActiveX wrapper. The loops read MouseRow and
        ' MouseCol right after each call, so they rely on the hit test updating those two
        ' properties to the cell under the point.
        Dim hit As MethodInfo = GetType(AxMSHFlexGrid).GetMethod("HitTest", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim ys As New List(Of Integer), xs As New List(Of Integer)
        ' Walks down a fixed x of 70 pixels and collects the y values where the hit lands in the
        ' wanted row. It stops at the first miss after a run, so ys holds one unbroken span of
        ' that row.
        For y As Integer = 1 To g.Height - 2
            If CBool(hit.Invoke(g, {70, y})) AndAlso g.MouseRow = row Then ys.Add(y) Else If ys.Count > 0 Then Exit For
        Next
        For x As Integer = 1 To g.Width - 2
            ' Walks across at the middle y of that span in the same way, collecting the x values
            ' that fall in the wanted column.
            If CBool(hit.Invoke(g, {x, ys(ys.Count \ 2)})) AndAlso g.MouseCol = col Then xs.Add(x) Else If xs.Count > 0 Then Exit For
        Next
        ' Takes the middle of each span. For example, if ys runs from 20 to 37 (18 values), index
        ' 18 \ 2 = 9 gives y = 29. If the row or column was never hit, the list is empty and the
        ' indexing throws, which fails the test.
        Return New Point(xs(xs.Count \ 2), ys(ys.Count \ 2))
    End Function

    ''' <summary>Presses and releases the mouse on a cell, once or twice (a double-click).</summary>
    Private Shared Sub Click(ByVal g As AxMSHFlexGrid, ByVal row As Integer, ByVal col As Integer, Optional ByVal times As Integer = 1, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Dim p As Point = CellPoint(g, row, col)
        ' Each pass raises one press and one release and passes n as the click count. A
        ' double-click is therefore a pair with count 1 followed by a pair with count 2. Row 0
        ' targets the header, which the sort tests double-click.
        For n As Integer = 1 To times
            Raise(g, "OnMouseDown", New MouseEventArgs(button, n, p.X, p.Y, 0))
            Raise(g, "OnMouseUp", New MouseEventArgs(button, n, p.X, p.Y, 0))
        Next
        Ui.Pump(50)
    End Sub

    ''' <summary>The grid's floating 選択 check box, clicked.</summary>
    Private Shared Sub Tick(ByVal g As AxMSHFlexGrid)
        ' The grid is expected to host exactly one CheckBox child. It must be visible before it is
        ' clicked, since it floats over the current row.
        Dim box As CheckBox = g.Controls.OfType(Of CheckBox)().Single()
        Assert.True(box.Visible)
        Raise(box, "OnClick", EventArgs.Empty)
        Ui.Pump(50)
    End Sub

    ''' <summary>Types a name as committed input pieces (the reading helper sees each piece).</summary>
    Private Shared Sub Type(ByVal box As TextBox, ByVal ParamArray pieces As String())
        ' Appending each piece separately gives the text box one change per piece, with the text
        ' so far. In the kana test, "しん" then "カン" yields "ｼﾝｶﾝ"; setting Text in one go, as the
        ' change tests do, is a single change.
        For Each p As String In pieces
            box.Text &= p
        Next
    End Sub
#End Region

#Region "Frm_Masta0 jobs"
    <Fact>
    Public Sub Masta0_OpensListingEachMasterTable()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                ' Columns 1, 2, 3 and 5 are code, name, kana and the 選択 flag; column 4 is not read
                ' here.
                Assert.Equal({"001 本館 ﾎﾝｶﾝ 1", "003 別館 ﾍﾞｯｶﾝ 0"}, Rows(f.MSHFlexGrid1, 1, 2, 3, 5))
                Assert.Equal({"001 空調 ｸｳﾁｮｳ 1", "002 電気 ﾃﾞﾝｷ 1"}, Rows(f.MSHFlexGrid2, 1, 2, 3, 5))
                Assert.Equal({"002 ポンプ ﾎﾟﾝﾌﾟ 1"}, Rows(f.MSHFlexGrid3, 1, 2, 3, 5))
                ' Each tab's count label follows its grid: two 施設, two 設備 and one 機器 row.
                Assert.Equal({"( 2 件 )", "( 2 件 )", "( 1 件 )"}, {f.lblGrid1.Text, f.lblGrid2.Text, f.lblGrid3.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_AddTakesTheLowestFreeCodeOnEachTab()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                Dim grids As AxMSHFlexGrid() = {f.MSHFlexGrid1, f.MSHFlexGrid2, f.MSHFlexGrid3}
                ' Tab 0 adds through Ctrl+A on Text1 instead of a button, so its slot here stays
                ' Nothing and is never used.
                Dim adds As Button() = {Nothing, f.AddButton1, f.AddButton2}
                ' The lowest free code on each tab: 施設 holds 001 and 003, so 002; 設備 holds 001 and
                ' 002, so 003; 機器 holds 002, so 001.
                Dim codes As String() = {"002", "003", "001"}
                For t As Integer = 0 To 2
                    f.SSTab1.SelectedIndex = t
                    If t = 0 Then Key(f.Text1, Keys.Control Or Keys.A) Else adds(t).PerformClick()
                    Assert.True(f.UpdFrame.Visible)
                    Assert.Equal(codes(t), f.lblCode.Text)
                    Type(f.Txt_name, "ロビー" & t)
                    f.UpButton.PerformClick()
                    Assert.False(f.UpdFrame.Visible)
                    ' The added row gets its kana from the typed name (ロビー0 gives ﾛﾋﾞｰ0) and the
                    ' flag 1.
                    Assert.Contains(codes(t) & " ロビー" & t & " ﾛﾋﾞｰ" & t & " 1", Rows(grids(t), 1, 2, 3, 5))
                Next
                Assert.Empty(Ui.Shown)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_ChangeEditsTheCurrentRowByDoubleClickEnterAndMenu()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                ' Double-clicking a data cell opens the edit frame on that row in change mode, so
                ' UpButton reads 変更 and the fields hold 003's values.
                Click(f.MSHFlexGrid1, 2, 2, 2)                          ' double-click 003
                Assert.True(f.UpdFrame.Visible)
                Assert.Equal({"変更", "003", "別館", "ﾍﾞｯｶﾝ"}, {f.UpButton.Text, f.lblCode.Text, f.Txt_name.Text, f.Txt_kana.Text})
                f.Txt_name.Text = "別棟"
                f.UpButton.PerformClick()
                Assert.Equal({"001 本館", "003 別棟"}, Rows(f.MSHFlexGrid1, 1, 2))

                f.SSTab1.SelectedIndex = 1
                ' A single click only selects row 2 (002 電気). The Enter key on Text1 then opens
                ' the edit for the selected row.
                Click(f.MSHFlexGrid2, 2, 2)
                Key(f.Text1, Keys.Return)
                Assert.Equal("002", f.lblCode.Text)
                f.Txt_kana.Text = "ﾃﾞﾝｷｾﾂﾋﾞ"
                f.UpButton.PerformClick()
                Assert.Equal({"001 ｸｳﾁｮｳ", "002 ﾃﾞﾝｷｾﾂﾋﾞ"}, Rows(f.MSHFlexGrid2, 1, 3))

                f.SSTab1.SelectedIndex = 2
                ' A right-click on a row shows ContextMenuStrip1. Its 変更 item opens the same edit
                ' frame, and the test closes the menu itself before typing.
                Click(f.MSHFlexGrid3, 1, 2, button:=MouseButtons.Right)
                Assert.True(f.ContextMenuStrip1.Visible)
                f.TSMenuItemUpd.PerformClick()
                f.ContextMenuStrip1.Close()
                f.Txt_name.Text = "ポンプ類"
                f.UpButton.PerformClick()
                Assert.Equal({"002 ポンプ類"}, Rows(f.MSHFlexGrid3, 1, 2))
                Assert.Empty(Ui.Shown)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_DeleteRemovesTheRowAfterConfirmation()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                Click(f.MSHFlexGrid1, 1, 2)
                ' With No queued for the confirmation, the delete leaves both rows; Yes then
                ' removes 001 and only 003 remains.
                Ui.Answer(DialogResult.No)
                Key(f.Text1, Keys.Delete)
                Assert.Equal("コード[ 001 ]のデータを削除します。よろしいですか？", Ui.LastShown())
                Assert.Equal(2, f.MSHFlexGrid1.Rows - 1)
                Ui.Answer(DialogResult.Yes)
                Key(f.Text1, Keys.Delete)
                Assert.Equal({"003"}, Rows(f.MSHFlexGrid1, 1))

                f.SSTab1.SelectedIndex = 2
                Click(f.MSHFlexGrid3, 1, 2)
                Ui.Answer(DialogResult.Yes)
                ' The context menu's delete item asks the same confirmation as the Delete key.
                ' Removing the only 機器 row leaves just the header and "( 0 件 )".
                f.TSMenuItemDel.PerformClick()
                Assert.Equal(1, f.MSHFlexGrid3.Rows)
                Assert.Equal("( 0 件 )", f.lblGrid3.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_SelectBoxTogglesTheRowFlag()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                Click(f.MSHFlexGrid1, 2, 2)
                ' The box acts on the current row, so each Tick is preceded by a click that
                ' selects the row.
                Tick(f.MSHFlexGrid1)                                    ' 003: 0 -> 1
                f.SSTab1.SelectedIndex = 1
                Click(f.MSHFlexGrid2, 1, 2)
                Tick(f.MSHFlexGrid2)                                    ' 001: 1 -> 0
                Assert.Equal({"001 1", "003 1"}, Rows(f.MSHFlexGrid1, 1, 5))
                Assert.Equal({"001 0", "002 1"}, Rows(f.MSHFlexGrid2, 1, 5))
                ' Only the 設備 tab is saved here, so only 設備マスタ is read back; the 施設 change stays
                ' in the grid.
                Assert.True(f.SaveButton1.Enabled)
                Ui.Answer(DialogResult.Yes)
                f.SaveButton1.PerformClick()
                Assert.Equal({"001 0", "002 1"}, Table(file, "SELECT コード, 選択 FROM 設備マスタ ORDER BY コード"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_SaveCancelAndLeavingAskToKeepEdits()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                ' 確定 by Ctrl+W writes the tab, keeping the former rows in the B copy.
                Key(f.Text1, Keys.Control Or Keys.A)
                Type(f.Txt_name, "ロビー")
                f.UpButton.PerformClick()
                Ui.Answer(DialogResult.Yes)
                ' Ctrl+W saves the current tab like its save button does. The B table keeps the
                ' rows as they were before, 001 and 003 without the new 002.
                Key(f.Text1, Keys.Control Or Keys.W)
                Assert.Equal({"001 本館 ﾎﾝｶﾝ 1", "002 ロビー ﾛﾋﾞｰ 1", "003 別館 ﾍﾞｯｶﾝ 0"}, Table(file, "SELECT * FROM 施設マスタ ORDER BY コード"))
                Assert.Equal({"001", "003"}, Table(file, "SELECT コード FROM 施設マスタB ORDER BY コード"))
                Assert.False(f.SaveButton0.Enabled)
                ' After the save, the grid's current row is still the added 002, so the reload
                ' does not move the selection.
                Assert.Equal("002", f.MSHFlexGrid1.get_TextMatrix(f.MSHFlexGrid1.Row, 1))   ' still the added row

                ' ｷｬﾝｾﾙ reloads the tab from the ledger.
                f.SSTab1.SelectedIndex = 1
                f.AddButton1.PerformClick()
                Type(f.Txt_name, "ガス")
                f.UpButton.PerformClick()
                Assert.Equal(3, f.MSHFlexGrid2.Rows - 1)
                Ui.Answer(DialogResult.Yes)
                ' Cancelling with Yes reloads the 設備 tab from the ledger, dropping the unsaved 003
                ' ガス and leaving 001 and 002.
                f.CancellButton1.PerformClick()
                Assert.Equal({"001", "002"}, Rows(f.MSHFlexGrid2, 1))

                ' Leaving the window asks; No drops the edit.
                f.SSTab1.SelectedIndex = 2
                f.AddButton2.PerformClick()
                Type(f.Txt_name, "ファン")
                f.UpButton.PerformClick()
                Ui.Shown.Clear()
                Ui.Answer(DialogResult.No)
                ' Activating the other MDI child (the ledger window) makes the form ask about its
                ' unsaved edit. Answering No drops the edit, so the 機器 grid is back to 002 alone.
                Dim setubi As Form = f.MdiParent.MdiChildren.OfType(Of FELedger.Frm_Setubi)().Single()
                setubi.Activate()
                Ui.Pump(300)
                Assert.Contains("大分類変更あり", Ui.LastShown())
                Assert.Equal({"002"}, Rows(f.MSHFlexGrid3, 1))

                ' Closing with an unsaved edit asks; Yes writes it.
                f.Activate()
                Ui.Pump(200)
                ' The form is asked again on close, and Yes writes the edit. 機器マスタ holds only 002,
                ' so the new ファン takes 001.
                f.AddButton2.PerformClick()
                Type(f.Txt_name, "ファン")
                f.UpButton.PerformClick()
                Ui.Shown.Clear()
                Ui.Answer(DialogResult.Yes)
                f.Close()
                Ui.Pump(200)
                Assert.Contains("大分類変更あり", Ui.LastShown())
                Assert.Equal({"001 ファン", "002 ポンプ"}, Table(file, "SELECT コード, 名称 FROM 機器マスタ ORDER BY コード"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_HeaderDoubleClickSortsAndKeysMoveTheSelection()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                Dim g As AxMSHFlexGrid = f.MSHFlexGrid1
                ' A double-click on a header cell sorts by that column and flips direction each
                ' time. The first double-click on the code column gives 003 before 001, and the
                ' second gives 001 before 003.
                Click(g, 0, 1, 2)
                Assert.Equal({"003", "001"}, Rows(g, 1))
                Click(g, 0, 1, 2)
                Assert.Equal({"001", "003"}, Rows(g, 1))
                ' The kana column also starts descending. ﾎﾝｶﾝ (001) sorts after ﾍﾞｯｶﾝ (003), so
                ' descending order lists 001 first.
                Click(g, 0, 3, 2)                                       ' by kana, descending
                Assert.Equal({"001", "003"}, Rows(g, 1))
                Click(g, 0, 3, 2)
                Assert.Equal({"003", "001"}, Rows(g, 1))
                Assert.Equal(1, g.Row)
                Key(f.Text1, Keys.Down)
                Assert.Equal(2, g.Row)
                Key(f.Text1, Keys.PageDown)                             ' wraps to the top
                Assert.Equal(1, g.Row)
                ' Up from the first row goes to the last. With only two rows this lands on row 2.
                Key(f.Text1, Keys.Up)
                Assert.Equal(2, g.Row)
                ' A positive wheel delta of 120 (one notch up) on Text1 moves the selection up
                ' from row 2 to row 1.
                Raise(f.Text1, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                Assert.Equal(1, g.Row)
                Assert.Equal("003", g.get_TextMatrix(g.Row, 1))
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_KanaFillsFromTheTypedName()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                f.AddButton0.PerformClick()
                ' The reading is built from the committed pieces. Hiragana and katakana both
                ' become half-width katakana: しん + カン gives ｼﾝｶﾝ.
                Type(f.Txt_name, "しん", "カン")
                Assert.Equal("ｼﾝｶﾝ", f.Txt_kana.Text)
                Type(f.Txt_name, "棟")                                 ' no reading for kanji here
                Assert.Equal("ｼﾝｶﾝ", f.Txt_kana.Text)
                ' Clearing the name also clears the kana.
                f.Txt_name.Text = ""
                Assert.Equal("", f.Txt_kana.Text)
                Type(f.Txt_name, "ガレージ")
                f.UpButton.PerformClick()
                ' The voiced mark comes out as a separate half-width ﾞ (ガレージ gives ｶﾞﾚｰｼﾞ). The
                ' new 施設 row takes the free code 002.
                Assert.Contains("002 ガレージ ｶﾞﾚｰｼﾞ", Rows(f.MSHFlexGrid1, 1, 2, 3))
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_PrintsPreviewsAndSetsUpTheCurrentTab()
        Dim file As String = Masters()
        Dim seen As New List(Of String)
        Dim text As String = Nothing
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                ' Printing works on the current tab, here 設備, whose printed title is myStep2
                ' followed by 一覧.
                f.SSTab1.SelectedIndex = 1
                Ui.OkDialogs(seen)
                f.PrintPreviewToolStripMenuItem.PerformClick()
                f.PrintSetupToolStripMenuItem.PerformClick()            ' OK then shows the preview
                text = Ui.Printed(FELedger.basWinAPI.myStep2 & "一覧", Sub() f.PrintToolStripMenuItem.PerformClick())
            End Sub)
        ' These asserts run after the UI block returns, using seen and text captured by the
        ' lambda. The setup item, once accepted, leads to the same pair of dialogs as the preview
        ' item, so the pair appears twice.
        Assert.Equal({"PrintPreviewDialog", "DialogForm", "PrintPreviewDialog", "DialogForm"}, seen)
        Assert.NotNull(text)
    End Sub
#End Region

#Region "Frm_Masta0 checks"
    <Fact>
    Public Sub Masta0_RefusesBadNamesAndKanaWithE207()
        Dim file As String = Masters()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                ' The cases are an empty name, a name already used by 003, a name of full-width
                ' digits only, and a kana with a full-width カ. Each is refused with E207, and the
                ' message names the offending character.
                For Each c As String() In {({"", "ﾎﾞｲﾗ", "名称を入力してください。(E207)"}),
                                           ({"別館", "ﾍﾞｯｶﾝ", "名称がコード[ 003 ]と重複しています。(E207)"}),
                                           ({"１２３", "123", "数値のみの入力は不可です。(E207)"}),
                                           ({"新館", "ｼﾝカン", "ﾌﾘｶﾞﾅ入力ｴﾗｰ(半角で入力)   ' カ '(E207)"})}
                    f.AddButton0.PerformClick()
                    f.Txt_name.Text = c(0)
                    f.Txt_kana.Text = c(1)
                    f.UpButton.PerformClick()
                    Assert.Equal(c(2), Ui.LastShown())
                    ' A refused entry keeps the edit frame open; CancelB then closes it without
                    ' adding anything. That is why the grid and the disabled save button are
                    ' unchanged afterwards.
                    Assert.True(f.UpdFrame.Visible)
                    f.CancelB.PerformClick()
                Next
                Assert.Equal({"001", "003"}, Rows(f.MSHFlexGrid1, 1))
                Assert.False(f.SaveButton0.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_RefusesAFourthRowWithE213ToE215()
        ' All three masters get three rows, the trial limit. The second and third tables are
        ' filled by copying 施設マスタ, so that statement must come first.
        Dim file As String = Made("INSERT INTO 施設マスタ VALUES('001','A','A',1),('002','B','B',1),('003','C','C',1)",
                                  "INSERT INTO 設備マスタ SELECT * FROM 施設マスタ", "INSERT INTO 機器マスタ SELECT * FROM 施設マスタ")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                Dim adds As Button() = {f.AddButton0, f.AddButton1, f.AddButton2}
                For t As Integer = 0 To 2
                    f.SSTab1.SelectedIndex = t
                    adds(t).PerformClick()
                    ' The error code rises with the tab: E213 for 施設, E214 for 設備 and E215 for 機器.
                    ' No edit frame opens.
                    Assert.Matches("の件数が最大値を超えるため追加できません。\(E21" & (3 + t) & "\)$", Ui.LastShown())
                    Assert.False(f.UpdFrame.Visible)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_RefusesToDeleteAUsedCodeWithE210ToE212()
        ' 設備機器連結 ties 施設 001 to the other two, and detail rows use 設備 002 and 機器 002. These are
        ' the codes each tab then tries to delete.
        Dim file As String = Masters("INSERT INTO 設備機器連結 VALUES('001','001','001')",
                                     "INSERT INTO 設備小分類 VALUES('001','送風機','ｿｳﾌｳｷ','002',1)",
                                     "INSERT INTO 機器小分類 VALUES('001','給水ポンプ','ｷｭｳｽｲﾎﾟﾝﾌﾟ','002',1)")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                Dim grids As AxMSHFlexGrid() = {f.MSHFlexGrid1, f.MSHFlexGrid2, f.MSHFlexGrid3}
                ' The grid row to delete on each tab: 施設 row 1 is 001 (linked), 設備 row 2 is 002
                ' (has a 小分類), and 機器 row 1 is 002 (has a 小分類).
                Dim rowOf As Integer() = {1, 2, 1}
                Dim expect As String() = {"コード[ 001 ]には〔" & FELedger.basWinAPI.myStep2 & "〕が連結されているため" & vbCrLf & "削除できません。(E210)",
                                          "コード[ 002 ]には小分類が割当てられているため" & vbCrLf & "削除できません。(E211)",
                                          "コード[ 002 ]には小分類が割当てられているため" & vbCrLf & "削除できません。(E212)"}
                For t As Integer = 0 To 2
                    f.SSTab1.SelectedIndex = t
                    Click(grids(t), rowOf(t), 2)
                    Key(f.Text1, Keys.Delete)
                    Assert.Equal(expect(t), Ui.LastShown())
                Next
                ' A check that fails (the link table is gone) refuses the delete too.
                Ledger.Query(file, "ALTER TABLE 設備機器連結 RENAME TO 連結")
                f.SSTab1.SelectedIndex = 0
                Click(f.MSHFlexGrid1, 2, 2)
                Key(f.Text1, Keys.Delete)
                Assert.StartsWith("内部処理ｴﾗｰが発生しました。(E204)", Ui.LastShown())
                Assert.Equal({2, 2, 1}, grids.Select(Function(g) g.Rows - 1).ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta0_FailedSaveKeepsTheEditPending()
        ' The trigger aborts any insert whose name is ダメ, so the save fails inside the database.
        Dim file As String = Masters("CREATE TRIGGER bad BEFORE INSERT ON 施設マスタ WHEN NEW.名称 = 'ダメ' BEGIN SELECT RAISE(ABORT, 'refused'); END")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta0 = Open0(file)
                f.AddButton0.PerformClick()
                Type(f.Txt_name, "ダメ")
                f.UpButton.PerformClick()
                Ui.Answer(DialogResult.Yes)
                f.SaveButton0.PerformClick()
                ' The failed save reports E208 and leaves 施設マスタ as it was, with 001 and 003 only.
                Assert.StartsWith("データの保存に失敗しました。(E208)", Ui.LastShown())
                Assert.Equal({"001", "003"}, Table(file, "SELECT コード FROM 施設マスタ ORDER BY コード"))
                Click(f.MSHFlexGrid1, 1, 2)
                Tick(f.MSHFlexGrid1)                                    ' the 選択 box still works
                ' The edit stays pending after the failure. Ticking 001 still flips its flag from
                ' 1 to 0, and closing with No still reports the 大分類 change.
                Assert.Equal("0", f.MSHFlexGrid1.get_TextMatrix(1, 5))
                Ui.Answer(DialogResult.No)
                f.Close()
                Ui.Pump(200)
                Assert.Contains("■ " & FELedger.basWinAPI.myStep1 & "大分類変更あり。", Ui.LastShown())
            End Sub)
    End Sub
#End Region

#Region "Frm_Masta1 jobs"
    <Fact>
    Public Sub Masta1_OpensListingEachDetailTableWithItsMasterCombo()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                ' Columns 1, 2, 3, 4, 5 and 7 are code, name, kana, master code, master name and
                ' the 選択 flag.
                Assert.Equal({"001 送風機 ｿｳﾌｳｷ 001 空調 1", "003 分電盤 ﾌﾞﾝﾃﾞﾝﾊﾞﾝ 002 電気 0"}, Rows(f.MSHFlexGrid1, 1, 2, 3, 4, 5, 7))
                Assert.Equal({"002 給水ポンプ ｷｭｳｽｲﾎﾟﾝﾌﾟ 002 ポンプ 1"}, Rows(f.MSHFlexGrid2, 1, 2, 3, 4, 5, 7))
                ' Each combo lists its master table's names in code order: the 設備 masters for tab
                ' 0 and the 機器 master for tab 1.
                Assert.Equal({"空調", "電気"}, f.Combo10.Items.Cast(Of String)().ToArray())
                Assert.Equal({"ポンプ"}, f.Combo20.Items.Cast(Of String)().ToArray())
                Assert.Equal({"( 2 件 )", "( 1 件 )"}, {f.lblGrid1.Text, f.lblGrid2.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_AddTakesTheLowestFreeCodeAndTheChosenMaster()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                Key(f.Text1, Keys.Control Or Keys.A)
                Assert.True(f.UpdFrame.Visible)
                ' A new 設備小分類 gets the lowest free code 002, and the combo starts on the first
                ' master, 空調.
                Assert.Equal({"002", "空調"}, {f.lblCode.Text, f.Combo10.Text})
                Type(f.Txt_name, "ダクト")
                ' Index 1 is 電気, so the row is saved with master code 002.
                f.Combo10.SelectedIndex = 1
                f.UpButton.PerformClick()
                Assert.False(f.UpdFrame.Visible)
                Assert.Equal({"001", "002", "003"}, Rows(f.MSHFlexGrid1, 1))
                Assert.Contains("002 ダクト ﾀﾞｸﾄ 002 電気 1", Rows(f.MSHFlexGrid1, 1, 2, 3, 4, 5, 7))

                ' Ctrl+K switches to the 機器小分類 tab. Its lowest free code is 001, and its only
                ' master is ポンプ.
                Key(f.Text1, Keys.Control Or Keys.K)
                Assert.Equal(1, f.SSTab1.SelectedIndex)
                f.AddButton1.PerformClick()
                Assert.Equal("001", f.lblCode.Text)
                Type(f.Txt_name, "バルブ")
                f.UpButton.PerformClick()
                Assert.Equal({"001 バルブ ﾊﾞﾙﾌﾞ 002 ポンプ 1", "002 給水ポンプ ｷｭｳｽｲﾎﾟﾝﾌﾟ 002 ポンプ 1"}, Rows(f.MSHFlexGrid2, 1, 2, 3, 4, 5, 7))
                Assert.Empty(Ui.Shown)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_ChangeEditsTheCurrentRowByDoubleClickEnterAndMenu()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                ' Double-clicking row 2 opens 003 in change mode, with its master 電気 shown in the
                ' combo.
                Click(f.MSHFlexGrid1, 2, 2, 2)                          ' double-click 003
                Assert.Equal({"変更", "003", "分電盤", "電気"}, {f.UpButton.Text, f.lblCode.Text, f.Txt_name.Text, f.Combo10.Text})
                f.Txt_name.Text = "配電盤"
                f.UpButton.PerformClick()
                Assert.Equal({"001 送風機", "003 配電盤"}, Rows(f.MSHFlexGrid1, 1, 2))

                Click(f.MSHFlexGrid1, 1, 2, button:=MouseButtons.Right)
                Assert.True(f.ContextMenuStrip1.Visible)
                f.TSMenuItemUpd.PerformClick()
                f.ContextMenuStrip1.Close()
                f.Combo10.SelectedIndex = 1                             ' its 大分類 to 電気 (unused code)
                f.UpButton.PerformClick()
                Assert.Equal({"001 002 電気", "003 002 電気"}, Rows(f.MSHFlexGrid1, 1, 4, 5))

                f.SSTab1.SelectedIndex = 1
                Click(f.MSHFlexGrid2, 1, 2)
                ' Enter on Text1 opens the selected 機器小分類 row; only the kana is changed.
                Key(f.Text1, Keys.Return)
                Assert.Equal("002", f.lblCode.Text)
                f.Txt_kana.Text = "ｷｭｳｽｲ"
                f.UpButton.PerformClick()
                Assert.Equal({"002 ｷｭｳｽｲ"}, Rows(f.MSHFlexGrid2, 1, 3))
                Assert.Empty(Ui.Shown)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_DeleteRemovesTheRowAfterConfirmation()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                Click(f.MSHFlexGrid1, 2, 2)
                Ui.Answer(DialogResult.Yes)
                ' Yes confirms deleting 003, so only 001 is left in the 設備小分類 grid.
                Key(f.Text1, Keys.Delete)
                Assert.Equal("コード[ 003 ]のデータを削除します。よろしいですか？", Ui.LastShown())
                Assert.Equal({"001"}, Rows(f.MSHFlexGrid1, 1))

                f.SSTab1.SelectedIndex = 1
                Click(f.MSHFlexGrid2, 1, 2)
                Ui.Answer(DialogResult.Yes)
                f.TSMenuItemDel.PerformClick()
                Assert.Equal("( 0 件 )", f.lblGrid2.Text)
                Key(f.Text1, Keys.Delete)                               ' nothing left to delete
                Assert.Equal(2, Ui.Shown.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_SelectBoxTogglesTheRowFlag()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                Click(f.MSHFlexGrid1, 1, 2)
                ' The flag for 003 is already 0, so after the tick both rows show 0.
                Tick(f.MSHFlexGrid1)                                    ' 001: 1 -> 0
                Assert.Equal({"001 0", "003 0"}, Rows(f.MSHFlexGrid1, 1, 7))
                Ui.Answer(DialogResult.Yes)
                f.SaveButton0.PerformClick()
                Assert.Equal({"001 0", "003 0"}, Table(file, "SELECT コード, 選択 FROM 設備小分類 ORDER BY コード"))
                ' The save keeps the selection on 001, so the next tick sets its flag back to 1 in
                ' the grid only.
                Tick(f.MSHFlexGrid1)                                    ' still on 001 after the save
                Assert.Equal({"001 1", "003 0"}, Rows(f.MSHFlexGrid1, 1, 7))
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_SaveCancelAndLeavingAskToKeepEdits()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                f.AddButton0.PerformClick()
                Type(f.Txt_name, "ダクト")
                f.UpButton.PerformClick()
                Ui.Answer(DialogResult.Yes)
                ' Ctrl+W saves tab 0. The B table keeps the former 001 and 003 rows.
                Key(f.Text1, Keys.Control Or Keys.W)
                Assert.Equal({"001 送風機 ｿｳﾌｳｷ 001 1", "002 ダクト ﾀﾞｸﾄ 001 1", "003 分電盤 ﾌﾞﾝﾃﾞﾝﾊﾞﾝ 002 0"}, Table(file, "SELECT * FROM 設備小分類 ORDER BY コード"))
                Assert.Equal({"001", "003"}, Table(file, "SELECT コード FROM 設備小分類B ORDER BY コード"))

                f.SSTab1.SelectedIndex = 1
                f.AddButton1.PerformClick()
                Type(f.Txt_name, "バルブ")
                f.UpButton.PerformClick()
                Ui.Answer(DialogResult.Yes)
                ' Ctrl+Q with Yes drops the unsaved バルブ on tab 1, so its grid holds only 002
                ' again.
                Key(f.Text1, Keys.Control Or Keys.Q)
                Assert.Equal({"002"}, Rows(f.MSHFlexGrid2, 1))

                f.AddButton1.PerformClick()
                Type(f.Txt_name, "バルブ")
                f.UpButton.PerformClick()
                Ui.Shown.Clear()
                Ui.Answer(DialogResult.No)
                ' Leaving for the ledger window with No drops the edit. Closing with Yes later
                ' writes it, and バルブ takes the free code 001.
                f.MdiParent.MdiChildren.OfType(Of FELedger.Frm_Setubi)().Single().Activate()
                Ui.Pump(300)
                Assert.Contains("小分類変更あり", Ui.LastShown())
                Assert.Equal({"002"}, Rows(f.MSHFlexGrid2, 1))

                f.Activate()
                Ui.Pump(200)
                f.AddButton1.PerformClick()
                Type(f.Txt_name, "バルブ")
                f.UpButton.PerformClick()
                Ui.Shown.Clear()
                Ui.Answer(DialogResult.Yes)
                f.Close()
                Ui.Pump(200)
                Assert.Contains("小分類変更あり", Ui.LastShown())
                Assert.Equal({"001 バルブ", "002 給水ポンプ"}, Table(file, "SELECT コード, 詳細名 FROM 機器小分類 ORDER BY コード"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_HeaderDoubleClickSortsAndKeysMoveTheSelection()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                Dim g As AxMSHFlexGrid = f.MSHFlexGrid1
                Click(g, 0, 1, 2)
                Assert.Equal({"003", "001"}, Rows(g, 1))
                Click(g, 0, 1, 2)
                Assert.Equal({"001", "003"}, Rows(g, 1))
                ' The 001 flag is 1 and the 003 flag is 0, so the descending sort puts 001 first.
                Click(g, 0, 6, 2)                                       ' 選択, descending
                Assert.Equal({"001", "003"}, Rows(g, 1))
                Click(g, 0, 6, 2)
                Assert.Equal({"003", "001"}, Rows(g, 1))
                Assert.Equal(1, g.Row)
                Key(f.Text1, Keys.Down)
                Assert.Equal(2, g.Row)
                Key(f.Text1, Keys.PageDown)                             ' wraps to the top
                Assert.Equal(1, g.Row)
                ' Left moves the selection like Up: from row 1 it wraps to row 2.
                Key(f.Text1, Keys.Left)
                Assert.Equal(2, g.Row)
                Raise(f.Text1, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                Assert.Equal(1, g.Row)
                ' The floating box follows the current row's flag. After the wheel the selection
                ' is on 003, whose flag is 0.
                Assert.False(g.Controls.OfType(Of CheckBox)().Single().Checked)  ' 003's flag is 0
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_KanaFillsFromTheTypedName()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                f.AddButton0.PerformClick()
                ' The same reading rule applies in 小分類登録: だく + ト gives ﾀﾞｸﾄ, and the kanji 管 adds
                ' nothing.
                Type(f.Txt_name, "だく", "ト")
                Assert.Equal("ﾀﾞｸﾄ", f.Txt_kana.Text)
                Type(f.Txt_name, "管")
                Assert.Equal("ﾀﾞｸﾄ", f.Txt_kana.Text)
                f.Txt_name.Text = ""
                Assert.Equal("", f.Txt_kana.Text)
                Type(f.Txt_name, "ポンプ")
                f.UpButton.PerformClick()
                ' ポンプ gives ﾎﾟﾝﾌﾟ, and the new 設備小分類 takes the free code 002.
                Assert.Contains("002 ポンプ ﾎﾟﾝﾌﾟ", Rows(f.MSHFlexGrid1, 1, 2, 3))
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_PrintsPreviewsAndSetsUpTheCurrentTab()
        Dim file As String = Details()
        Dim seen As New List(Of String)
        Dim text As String = Nothing
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                f.SSTab1.SelectedIndex = 1
                Ui.OkDialogs(seen)
                f.PrintPreviewToolStripMenuItem.PerformClick()
                f.PrintSetupToolStripMenuItem.PerformClick()            ' OK then shows the preview
                ' On tab 1 the printed title is myStep3 followed by 小分類一覧.
                text = Ui.Printed(FELedger.basWinAPI.myStep3 & "小分類一覧", Sub() f.PrintToolStripMenuItem.PerformClick())
            End Sub)
        Assert.Equal({"PrintPreviewDialog", "DialogForm", "PrintPreviewDialog", "DialogForm"}, seen)
        Assert.NotNull(text)
    End Sub

    <Fact>
    Public Sub Masta1_ExitClosesTheMainWindow()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                Dim m As Form = f.MdiParent
                ' Three Yes answers are queued for the questions that closing may raise. The
                ' assert accepts the main window being either disposed or hidden.
                Ui.Answer(DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
                f.ExitToolStripMenuItem.PerformClick()
                Ui.Pump(500)
                Assert.True(m.IsDisposed OrElse Not m.Visible)
            End Sub)
    End Sub
#End Region

#Region "Frm_Masta1 checks"
    <Fact>
    Public Sub Masta1_RefusesBadNamesAndKana()
        Dim file As String = Details()
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                ' These messages carry no error code. Unlike 大分類登録, there is no digits-only case.
                For Each c As String() In {({"", "ﾀﾞｸﾄ", "名称を入力してください。"}),
                                           ({"分電盤", "ﾌﾞﾝﾃﾞﾝﾊﾞﾝ", "小分類名称がコード[ 003 ]と重複しています。"}),
                                           ({"ダクト", "ﾀﾞクﾄ", "ﾌﾘｶﾞﾅ入力ｴﾗｰ(半角で入力)   ' ク '"})}
                    f.AddButton0.PerformClick()
                    f.Txt_name.Text = c(0)
                    f.Txt_kana.Text = c(1)
                    f.UpButton.PerformClick()
                    Assert.Equal(c(2), Ui.LastShown())
                    Assert.True(f.UpdFrame.Visible)
                    f.CancelB.PerformClick()
                Next
                Assert.Equal({"001", "003"}, Rows(f.MSHFlexGrid1, 1))
                Assert.False(f.SaveButton0.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_RefusesAFourthRowWithE320AndE321()
        ' 機器小分類 is filled by copying the three 設備小分類 rows under master 002, so both tabs are at
        ' the limit.
        Dim file As String = Masters("INSERT INTO 設備小分類 VALUES('001','A','A','001',1),('002','B','B','001',1),('003','C','C','001',1)",
                                     "INSERT INTO 機器小分類 SELECT コード, 詳細名, 詳細フリガナ, '002', 選択 FROM 設備小分類")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                f.AddButton0.PerformClick()
                Assert.Equal(FELedger.basWinAPI.myStep2 & "小分類の件数が最大値を超えるため追加できません。(E320)", Ui.LastShown())
                f.SSTab1.SelectedIndex = 1
                f.AddButton1.PerformClick()
                Assert.Equal(FELedger.basWinAPI.myStep3 & "小分類の件数が最大値を超えるため追加できません。(E321)", Ui.LastShown())
                Assert.False(f.UpdFrame.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_RefusesToDeleteACodeInUseWithE316ToE319()
        ' 設備機器連結 uses 設備小分類 001 and 機器小分類 001. The 履歴データ row carries 003 and 002, so each tab has
        ' one linked code and one code used in history.
        Dim file As String = Masters("INSERT INTO 設備小分類 VALUES('001','送風機','ｿｳﾌｳｷ','001',1),('003','分電盤','ﾌﾞﾝﾃﾞﾝﾊﾞﾝ','002',0)",
                                     "INSERT INTO 機器小分類 VALUES('001','弁','ﾍﾞﾝ','002',1),('002','給水ポンプ','ｷｭｳｽｲﾎﾟﾝﾌﾟ','002',1)",
                                     "INSERT INTO 設備機器連結 VALUES('001','001','001')",
                                     "INSERT INTO 履歴データ(施設コード, 設備コード, 機器コード, 履歴コード) VALUES('001','003','002','001')")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                Dim cases = {Tuple.Create(0, 1, "コード[ 001 ]は〔" & FELedger.basWinAPI.myStep1 & "〕に連結されているため" & vbCrLf & "削除できません。(E316)"),
                             Tuple.Create(0, 2, "コード[ 003 ]は履歴で使用しているため" & vbCrLf & "削除できません。(E318)"),
                             Tuple.Create(1, 1, "コード[ 001 ]は〔" & FELedger.basWinAPI.myStep2 & "〕に連結されているため" & vbCrLf & "削除できません。(E317)"),
                             Tuple.Create(1, 2, "コード[ 002 ]は履歴で使用しているため" & vbCrLf & "削除できません。(E319)")}
                For Each c In cases
                    f.SSTab1.SelectedIndex = c.Item1
                    Click(If(c.Item1 = 0, f.MSHFlexGrid1, f.MSHFlexGrid2), c.Item2, 2)
                    Key(f.Text1, Keys.Delete)
                    Assert.Equal(c.Item3, Ui.LastShown())
                Next
                ' A check that fails (the link table is gone) refuses the delete too.
                Ledger.Query(file, "ALTER TABLE 設備機器連結 RENAME TO 連結")
                f.SSTab1.SelectedIndex = 0
                Click(f.MSHFlexGrid1, 2, 2)
                Key(f.Text1, Keys.Delete)
                ' With the link table renamed, deleting 003 fails its check with E305 rather than
                ' the history message E318. Both grids keep two rows.
                Assert.StartsWith("内部処理ｴﾗｰが発生しました。(E305)", Ui.LastShown())
                Assert.Equal({2, 2}, {f.MSHFlexGrid1.Rows - 1, f.MSHFlexGrid2.Rows - 1})
            End Sub)
    End Sub

    <Fact>
    Public Sub Masta1_RefusesToMoveAUsedCodeToAnotherMasterWithE309ToE312()
        ' A second 機器マスタ row (003 バルブ) gives Combo20 two entries, so 1 - was can move a 機器小分類 row
        ' to another master.
        Dim file As String = Masters("INSERT INTO 機器マスタ VALUES('003','バルブ','ﾊﾞﾙﾌﾞ',1)",
                                     "INSERT INTO 設備小分類 VALUES('001','送風機','ｿｳﾌｳｷ','001',1),('003','分電盤','ﾌﾞﾝﾃﾞﾝﾊﾞﾝ','001',0)",
                                     "INSERT INTO 機器小分類 VALUES('001','弁','ﾍﾞﾝ','002',1),('002','給水ポンプ','ｷｭｳｽｲﾎﾟﾝﾌﾟ','002',1)",
                                     "INSERT INTO 設備データ(施設コード, 設備コード, 項目コード) VALUES('001','001','001')",
                                     "INSERT INTO 機器データ(施設コード, 設備コード, 機器コード, 項目コード) VALUES('001','001','001','001')",
                                     "INSERT INTO 履歴データ(施設コード, 設備コード, 機器コード, 履歴コード) VALUES('001','003','002','001')")
        Ui.Sta(
            Sub()
                Dim f As FELedger.Frm_Masta1 = Open1(file)
                Dim cases = {Tuple.Create(0, 1, "コード[ 001 ]は台帳で使用しているため、変更できません。(E309)"),
                             Tuple.Create(0, 2, "コード[ 003 ]は履歴で使用しているため、変更できません。(E311)"),
                             Tuple.Create(1, 1, "コード[ 001 ]は台帳で使用しているため、変更できません。(E310)"),
                             Tuple.Create(1, 2, "コード[ 002 ]は履歴で使用しているため、変更できません。(E312)")}
                For Each c In cases
                    f.SSTab1.SelectedIndex = c.Item1
                    Dim g As AxMSHFlexGrid = If(c.Item1 = 0, f.MSHFlexGrid1, f.MSHFlexGrid2)
                    Dim combo As ComboBox = If(c.Item1 = 0, f.Combo10, f.Combo20)
                    Click(g, c.Item2, 2, 2)
                    Dim was As Integer = combo.SelectedIndex
                    ' Flipping between index 0 and 1 picks the other master. Setting the index
                    ' back to the original is let through and closes the frame.
                    combo.SelectedIndex = 1 - was                       ' another 大分類
                    f.UpButton.PerformClick()
                    Assert.Equal(c.Item3, Ui.LastShown())
                    Assert.True(f.UpdFrame.Visible)
                    combo.SelectedIndex = was                           ' the same 大分類 is let through
                    f.UpButton.PerformClick()
                    Assert.False(f.UpdFrame.Visible)
                Next
                ' A check that fails (the ledger table is gone) refuses the change too.
                Ledger.Query(file, "ALTER TABLE 設備データ RENAME TO 台帳")
                f.SSTab1.SelectedIndex = 0
                Click(f.MSHFlexGrid1, 2, 2, 2)
                f.Combo10.SelectedIndex = 1 - f.Combo10.SelectedIndex
                f.UpButton.PerformClick()
                Assert.StartsWith("内部処理ｴﾗｰが発生しました。(E307)", Ui.LastShown())
                Assert.True(f.UpdFrame.Visible)
                Assert.Equal({"001 001", "003 001"}, Rows(f.MSHFlexGrid1, 1, 4))
                Assert.Equal({"001 002", "002 002"}, Rows(f.MSHFlexGrid2, 1, 4))
            End Sub)
    End Sub
#End Region

End Class
