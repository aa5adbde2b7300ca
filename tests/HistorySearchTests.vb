Imports System.Reflection
Imports FELedger

''' <summary>
''' 履歴 (Frm_Rireki, toolbar 8), 種別 (Frm_Break, from Frm_Rireki's 種別 button) and 検索 (Frm_Search,
''' toolbar 9) on a ledger set up with masters, links, history and data rows.
''' </summary>
Public Class HistorySearchTests

    ' ---- set-up ----

    ''' <summary>Inserts one row into a table of the ledger file, values as parameters.</summary>
    Private Shared Sub Put(ByVal file As String, ByVal table As String, ByVal ParamArray values As Object())
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            c.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(c)
                Dim marks As New List(Of String)
                For i As Integer = 0 To values.Length - 1
                    marks.Add("@p" & i)
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
                cmd.CommandText = "INSERT INTO " & table & " VALUES(" & String.Join(",", marks) & ")"
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A ledger with one 施設, one 設備 大分類 with two 詳細 (both linked to the 施設), one 機器 under the
    ''' first, the 種別 故障/点検, two history entries, and three item data rows.
    ''' </summary>
    Private Shared Function MakeLedger() As String
        Dim f As String = Ledger.Make()
        Put(f, "施設マスタ", "001", "本館", "ﾎﾝｶﾝ", 1)
        Put(f, "設備マスタ", "001", "空調", "ｸｳﾁｮｳ", 1)
        Put(f, "設備小分類", "001", "空調機A", "ｸｳﾁｮｳｷA", "001", 1)
        Put(f, "設備小分類", "002", "空調機B", "ｸｳﾁｮｳｷB", "001", 1)
        Put(f, "機器マスタ", "001", "ポンプ", "ﾎﾟﾝﾌﾟ", 1)
        Put(f, "機器小分類", "001", "ポンプP1", "ﾎﾟﾝﾌﾟP1", "001", 1)
        Put(f, "設備機器連結", "001", "001", Nothing)
        Put(f, "設備機器連結", "001", "002", Nothing)
        Put(f, "設備機器連結", "001", "001", "001")
        Put(f, "故障種別", "001", "故障")
        Put(f, "故障種別", "002", "点検")
        Put(f, "履歴データ", "001", "001", Nothing, "001", "フィルタ交換", "002", "2024 年 01 月 10 日", "", "", "", "001", "", "", "", "", "", "")
        Put(f, "履歴データ", "001", "002", Nothing, "002", "ファン異音", "001", "2024 年 02 月 05 日", "2024 年 02 月 06 日", "", "", "000", "", "", "", "", "", "")
        Put(f, "項目マスタ", "001", "型式", "", 0, 1)
        Put(f, "項目マスタ", "002", "能力", "kW", 0, 2)
        Put(f, "項目マスタ", "003", "設置日", "", 0, 5)
        Put(f, "設備項目割当", "001", "001", 0, "S0010010", "型式", 1, 1, 1)
        Put(f, "設備項目割当", "001", "002", 0, "S0010020", "能力", 2, 2, 1)
        Put(f, "設備項目割当", "001", "003", 0, "S0010030", "設置日", 5, 3, 1)
        Put(f, "設備データ", "001", "001", "001", 0, "S0010010", 1, "AC-100", Nothing, Nothing, Nothing)
        Put(f, "設備データ", "001", "001", "002", 0, "S0010020", 2, Nothing, 7.5, Nothing, Nothing)
        Put(f, "設備データ", "001", "002", "002", 0, "S0010020", 2, Nothing, 12.0, Nothing, Nothing)
        Dim memo As String = Path.Combine(Path.GetDirectoryName(f), "testmemo")
        Directory.CreateDirectory(memo)
        IO.File.WriteAllText(Path.Combine(memo, "001.mem"), "月例点検で交換", Text.Encoding.GetEncoding("Shift-JIS"))
        Return f
    End Function

    ' ---- driving the program ----

    Private Shared Function OpenRireki(ByVal m As MDIFEL) As Frm_Rireki
        m._ToolStrip_Select(8)
        Ui.Pump(1500)
        Return m.MdiChildren.OfType(Of Frm_Rireki)().Single()
    End Function

    Private Shared Sub Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object())
        Dim t As Type = target.GetType()
        Dim mi As MethodInfo = Nothing
        While mi Is Nothing AndAlso t IsNot Nothing
            mi = t.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            t = t.BaseType
        End While
        mi.Invoke(target, args)
    End Sub

    ''' <summary>Presses a key in a control as the keyboard does (its KeyDown handlers run).</summary>
    Private Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        Invoke(c, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    ''' <summary>
    ''' Clicks (or double-clicks) a grid cell as the mouse does: the point is found by moving the
    ''' mouse over the grid until it is over that cell.
    ''' </summary>
    Private Shared Sub ClickCell(ByVal g As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal row As Integer, ByVal col As Integer,
                                 Optional ByVal twice As Boolean = False, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Dim p As Point = Point.Empty
        For y As Integer = 2 To g.Height - 2 Step 3
            For x As Integer = 2 To g.Width - 30 Step 5
                Invoke(g, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
                If g.MouseRow = row AndAlso g.MouseCol = col Then p = New Point(x, y) : Exit For
            Next
            If p <> Point.Empty Then Exit For
        Next
        Assert.NotEqual(Point.Empty, p)
        Invoke(g, "OnMouseDown", New MouseEventArgs(button, 1, p.X, p.Y, 0))
        Invoke(g, "OnMouseUp", New MouseEventArgs(button, 1, p.X, p.Y, 0))
        If twice Then
            Invoke(g, "OnMouseDown", New MouseEventArgs(button, 2, p.X, p.Y, 0))
            Invoke(g, "OnMouseUp", New MouseEventArgs(button, 2, p.X, p.Y, 0))
        End If
        Ui.Pump(100)
    End Sub

    Private Shared Function Codes(ByVal g As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal col As Integer) As String
        Return String.Join(",", Enumerable.Range(1, g.Rows - 1).Select(Function(r) g.get_TextMatrix(r, col)))
    End Function

    ''' <summary>
    ''' Runs the body on the modal form of the given type once it shows (from a timer of its own, so
    ''' the harness still answers the message boxes the body brings up), then closes it.
    ''' </summary>
    Private Shared Sub OnModal(Of T As Form)(ByVal body As Action(Of T))
        Dim poll As New Timer With {.Interval = 100}
        AddHandler poll.Tick,
            Sub()
                Dim d As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                If d Is Nothing Then Return
                poll.Stop()
                Try
                    body(d)
                Finally
                    If d.Visible Then d.Close()
                End Try
            End Sub
        poll.Start()
    End Sub

    ' ---- Frm_Rireki ----

    ''' <summary>
    ''' Toolbar 8 opens the history named from the INI; the list holds the entries, the first
    ''' in the card with its memo; click, double-click and the arrow keys show other entries; the
    ''' 設備 buttons step through the 施設's 設備.
    ''' </summary>
    <Fact>
    Public Sub RirekiListsEntriesAndShowsOneInTheCard()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Dim f As Frm_Rireki = OpenRireki(m)
                Assert.Equal("故障履歴", f.Text)
                Assert.Equal("故障履歴", m.ToolStripButton8.ToolTipText)
                Assert.Equal("001,002", Codes(f.MSHFlexGrid1, 1))
                Assert.Equal("( 2 件 )", f.lblGrid.Text)
                Assert.Equal("001", f.lblCode.Text)
                Assert.Equal("フィルタ交換", f.Txt_daimei.Text)
                Assert.Equal("月例点検で交換", f.MemoBox.Text)
                Assert.Equal("点検", f.ComboBS.Text)
                ClickCell(f.MSHFlexGrid1, 2, 3)
                Assert.Equal("ファン異音", f.Txt_daimei.Text)
                Assert.Equal("空調機B", f.ComboB1.Text)
                Assert.True(f.DatePicker2.Checked)
                ClickCell(f.MSHFlexGrid1, 1, 3, twice:=True)
                Assert.Equal("001", f.lblCode.Text)
                Key(f.Text1, Keys.Down)
                Assert.Equal("002", f.lblCode.Text)
                f.FirstB1.PerformClick()
                Assert.Equal("空調機A", f.ComboB1.Text)
                Assert.Equal("ポンプP1", f.ComboK1.Text)
                f.NextB1.PerformClick()
                Assert.Equal("空調機B", f.ComboB1.Text)
                Assert.False(f.ComboK1.Enabled)
            End Sub)
    End Sub

    ''' <summary>
    ''' ｸﾘｱ gives the lowest unused code, 追加 saves the entry with its 機器, times and memo
    ''' (Shift-JIS file beside the ledger); 変更 of an entry moved to another 設備 leaves one row of
    ''' its code; 削除 (Delete key) removes an entry after confirmation.
    ''' </summary>
    <Fact>
    Public Sub RirekiAddsChangesAndDeletesEntries()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Dim f As Frm_Rireki = OpenRireki(m)
                f.ClsButton.PerformClick()
                Assert.Equal("003", f.lblCode.Text)
                Assert.Equal("追加(A)", f.AddButton.Text)
                f.Txt_daimei.Text = "ポンプ漏水"
                f.ComboB1.SelectedIndex = 0
                f.ComboK1.SelectedIndex = 0
                f.ComboBS.SelectedIndex = 0
                f.DatePicker1.Value = New Date(2024, 3, 1) : f.DatePicker1.Checked = True
                f.TimePicker2.Value = New Date(2024, 3, 1, 14, 5, 0) : f.TimePicker2.Checked = True
                f.MemoBox.Text = "パッキン交換"
                Ui.Answer(DialogResult.Yes)
                f.AddButton.PerformClick()
                Dim r As DataRow = Ledger.Query(file, "SELECT * FROM 履歴データ WHERE 履歴コード='003'").Rows.Cast(Of DataRow).Single()
                Assert.Equal("001|001|ポンプ漏水|001|2024 年 03 月 01 日|14 時 05 分|003", String.Join("|", r("設備コード"), r("機器コード"), r("題名"), r("種別コード"), r("日付1"), r("時間2"), r("メモ")))
                Dim memo As String = Path.Combine(Path.GetDirectoryName(file), "testmemo", "003.mem")
                Assert.Equal("パッキン交換", IO.File.ReadAllText(memo, Text.Encoding.GetEncoding("Shift-JIS")))
                Assert.Equal("001,002,003", Codes(f.MSHFlexGrid1, 1))

                ' 変更: entry 001 moves from 空調機A to 空調機B with a new title.
                ClickCell(f.MSHFlexGrid1, 1, 3)
                Assert.Equal("001", f.lblCode.Text)
                f.ComboB1.SelectedIndex = 1
                f.Txt_daimei.Text = "フィルタ清掃"
                Ui.Answer(DialogResult.Yes)
                f.AddButton.PerformClick()
                Assert.Contains("フィルタ交換", Ui.LastShown())
                Dim rows As DataTable = Ledger.Query(file, "SELECT 設備コード, 題名 FROM 履歴データ WHERE 履歴コード='001'")
                Assert.Equal("002 フィルタ清掃", String.Join(";", rows.Rows.Cast(Of DataRow).Select(Function(x) x(0) & " " & x(1))))
                Assert.Equal("001,002,003", Codes(f.MSHFlexGrid1, 1))
                Assert.Equal("フィルタ清掃", f.MSHFlexGrid1.get_TextMatrix(1, 3))

                ' 削除 of entry 002, after a Yes.
                ClickCell(f.MSHFlexGrid1, 2, 3)
                Ui.Answer(DialogResult.Yes)
                Key(f.Text1, Keys.Delete)
                Assert.Equal("001,003", String.Join(",", Ledger.Query(file, "SELECT 履歴コード FROM 履歴データ ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(x) x(0))))
                Assert.Equal("001,003", Codes(f.MSHFlexGrid1, 1))
            End Sub)
    End Sub

    ''' <summary>
    ''' An attachment picked for a row previews a picture (or the file icon), goes into the
    ''' row's link and is saved with the entry; 削除 of an attachment empties its link.
    ''' </summary>
    <Fact>
    Public Sub RirekiAttachesFilesToAnEntry()
        Dim file As String = MakeLedger()
        Dim dir As String = Path.GetDirectoryName(file)
        Dim pic As String = Path.Combine(dir, "photo.png")
        Using b As New Bitmap(40, 30)
            b.Save(pic, Imaging.ImageFormat.Png)
        End Using
        Dim doc As String = Path.Combine(dir, "manual.txt")
        IO.File.WriteAllText(doc, "manual")
        Ui.Sta(
            Sub()
                Dim f As Frm_Rireki = OpenRireki(Ledger.Start(file))
                Ui.PickFile(pic)
                ClickCell(f.MSHFlexGrid2, 1, 2, twice:=True)
                Assert.NotNull(f.PictureBox1.Image)
                Assert.Equal("photo.png", f.LinkLabel1.Text)
                Ui.PickFile(doc)
                ClickCell(f.MSHFlexGrid2, 2, 2, twice:=True)
                Assert.True(f.PicFileda.Visible)
                Assert.Equal(doc, f.MSHFlexGrid2.get_TextMatrix(2, 4))
                Ui.Answer(DialogResult.Yes)
                f.AddButton.PerformClick()
                Dim r As DataRow = Ledger.Query(file, "SELECT リンク1, リンク2 FROM 履歴データ WHERE 履歴コード='001'").Rows(0)
                Assert.Equal(pic & "|" & doc, r(0) & "|" & r(1))

                ' The second attachment is taken off again.
                ClickCell(f.MSHFlexGrid2, 2, 3)
                Ui.Answer(DialogResult.Yes)
                f.TSMenuItemDel2.PerformClick()
                Ui.Answer(DialogResult.Yes)
                f.AddButton.PerformClick()
                r = Ledger.Query(file, "SELECT リンク1, リンク2 FROM 履歴データ WHERE 履歴コード='001'").Rows(0)
                Assert.Equal(pic & "|", r(0) & "|" & r(1))
            End Sub)
    End Sub

    ''' <summary>
    ''' 検索 filters the list by 種別, by 設備 詳細, and by a date range on 日付1 or 日付2; a start
    ''' date alone keeps every entry from that date on.
    ''' </summary>
    <Fact>
    Public Sub RirekiSearchFiltersTheList()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim f As Frm_Rireki = OpenRireki(Ledger.Start(file))
                f.SearchButton.PerformClick()
                Assert.True(f.UpdFrame.Visible)
                f.CheckSSS.Checked = True
                f.ComboSSS.SelectedIndex = 0
                f.SearchB.PerformClick()
                Assert.Equal("002", Codes(f.MSHFlexGrid1, 1))
                Assert.False(f.UpdFrame.Visible)

                f.SearchButton.PerformClick()
                f.CheckSSS.Checked = False
                f.CheckB2.Checked = True
                f.RadioS2.Checked = True
                f.ComboB2.SelectedIndex = 0
                f.SearchB.PerformClick()
                Assert.Equal("001", Codes(f.MSHFlexGrid1, 1))

                f.SearchButton.PerformClick()
                f.CheckB2.Checked = False
                f.CheckDay.Checked = True
                f.RadioButton2.Checked = True
                f.DTPicker1.Value = New Date(2024, 2, 1) : f.DTPicker1.Checked = True
                f.DTPicker2.Value = New Date(2024, 2, 28) : f.DTPicker2.Checked = True
                f.SearchB.PerformClick()
                Assert.Equal("002", Codes(f.MSHFlexGrid1, 1))

                f.SearchButton.PerformClick()
                f.RadioButton1.Checked = True
                f.DTPicker1.Value = New Date(2024, 1, 1)
                f.DTPicker2.Value = New Date(2024, 1, 31)
                f.SearchB.PerformClick()
                Assert.Equal("001", Codes(f.MSHFlexGrid1, 1))
                Assert.Equal("( 1 件 )", f.lblGrid.Text)

                f.SearchButton.PerformClick()
                f.DTPicker2.Checked = False
                f.SearchB.PerformClick()
                Assert.Equal("001,002", Codes(f.MSHFlexGrid1, 1))
            End Sub)
    End Sub

    ''' <summary>
    ''' A header double-click sorts the list; プレビュー shows it; 印刷 then prints it with each
    ''' entry's 設備 name, the last entry carried to a second page when the margins leave room for
    ''' two; プレビュー shows it again.
    ''' (ページの設定 hung here when run after SearchSortsPrintsAndOpensAHit in one process: left out.)
    ''' </summary>
    <Fact>
    Public Sub RirekiSortsAndPrintsTheList()
        Dim file As String = MakeLedger()
        Put(file, "履歴データ", "001", "001", "001", "003", "ポンプ点検", "002", "2024 年 03 月 01 日", "", "", "", "000", "", "", "", "", "", "")
        Ui.Sta(
            Sub()
                Dim f As Frm_Rireki = OpenRireki(Ledger.Start(file))
                ClickCell(f.MSHFlexGrid1, 0, 1, twice:=True)
                Assert.Equal("003,002,001", Codes(f.MSHFlexGrid1, 1))
                ClickCell(f.MSHFlexGrid1, 0, 1, twice:=True)
                Assert.Equal("001,002,003", Codes(f.MSHFlexGrid1, 1))

                Dim seen As New List(Of String)
                Ui.OkDialogs(seen)
                ' Margins as ページの設定 sets them: 92 mm above and below leave room for two rows a page.
                With f.PrintDocument1.DefaultPageSettings.Margins
                    .Top = 362 : .Bottom = 362
                End With
                ' Each row's 設備 name is looked up through the 設備 combos while printing.
                Dim names As New List(Of String)
                AddHandler f.ComboB1.SelectedIndexChanged, Sub() names.Add(f.ComboB1.Text)
                f.PrintPreviewToolStripMenuItem.PerformClick()
                Dim text As String = Ui.Printed("故障履歴一覧", Sub() f.PrintToolStripMenuItem.PerformClick())
                ' Mono's libgdiplus clips the rows' texts (layout rectangles under a millimetre page
                ' unit), so the PDF holds the title of each page and the frames.
                Assert.Equal(2, text.Count(Function(c) c = ControlChars.FormFeed))
                Assert.Contains("空調機B", names)
                f.PrintPreviewToolStripMenuItem.PerformClick()
                Assert.Equal({"PrintPreviewDialog", "DialogForm", "PrintPreviewDialog"}, seen)
            End Sub)
    End Sub

    ''' <summary>The entry checks: no 題名 (E807); an attachment path over 124 characters (E835).</summary>
    <Fact>
    Public Sub RirekiRefusesAnEntryWithoutTitleAndALongPath()
        Dim file As String = MakeLedger()
        Dim longFile As String = Path.Combine(Path.GetDirectoryName(file), New String("a"c, 120) & ".png")
        IO.File.WriteAllText(longFile, "x")
        Ui.Sta(
            Sub()
                Dim f As Frm_Rireki = OpenRireki(Ledger.Start(file))
                f.ClsButton.PerformClick()
                f.AddButton.PerformClick()
                Assert.Equal("題名を入力してください。(E807)", Ui.LastShown())
                Assert.Equal(2, Ledger.Query(file, "SELECT * FROM 履歴データ").Rows.Count)
                Ui.PickFile(longFile)
                ClickCell(f.MSHFlexGrid2, 1, 2, twice:=True)
                Assert.Contains("(E835)", Ui.LastShown())
                Assert.Equal("", f.MSHFlexGrid2.get_TextMatrix(1, 4))
            End Sub)
    End Sub

    ' ---- Frm_Break ----

    ''' <summary>
    ''' Frm_Break job: 種別 opens the list modally; 追加 takes the lowest free code, 確定 writes it, ｷｬﾝｾﾙ
    ''' after a later change brings back what was written; back in Frm_Rireki the 種別 combos hold the
    ''' new type, and 項目作成's toolbar state (button 4) is left as it was.
    ''' </summary>
    <Fact>
    Public Sub BreakAddsWritesAndCancelsTypes()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                m._ToolStrip_Select(4)
                Ui.Pump(300)
                Dim f As Frm_Rireki = OpenRireki(m)
                Dim listed As String = Nothing, afterCancel As String = Nothing
                OnModal(Of Frm_Break)(
                    Sub(b)
                        listed = Codes(b.MSHFlexGrid1, 1) & " " & Codes(b.MSHFlexGrid1, 2)
                        b.AddButton.PerformClick()
                        Assert.Equal("003", b.lblCode.Text)
                        b.Txt_name.Text = "清掃"
                        b.UpdButton.PerformClick()
                        Ui.Answer(DialogResult.Yes)
                        b.SaveButton.PerformClick()
                        b.AddButton.PerformClick()
                        b.Txt_name.Text = "調整"
                        b.UpdButton.PerformClick()
                        ' A save that fails leaves the change pending, so ｷｬﾝｾﾙ still takes it back.
                        Ledger.Query(file, "CREATE TRIGGER bad BEFORE INSERT ON 故障種別B BEGIN SELECT RAISE(ABORT, 'refused'); END")
                        Ui.Answer(DialogResult.Yes)
                        b.SaveButton.PerformClick()
                        Assert.StartsWith("データの保存に失敗しました。(E852)", Ui.LastShown())
                        Ui.Answer(DialogResult.Yes)
                        b.CancellButton.PerformClick()
                        afterCancel = Codes(b.MSHFlexGrid1, 2)
                        b.Close()
                    End Sub)
                f.SyubetuBtn.PerformClick()
                ' The closed dialog is kept by its owner; it goes first, while the owner still stands.
                FELedger.My.MyProject.Forms.Frm_Break.Dispose()
                Assert.Equal("001,002 故障,点検", listed)
                Assert.Equal("故障,点検,清掃", afterCancel)
                Assert.Equal("001 故障;002 点検;003 清掃", String.Join(";", Ledger.Query(file, "SELECT * FROM 故障種別 ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(x) x(0) & " " & x(1))))
                Assert.Equal({"故障", "点検", "清掃"}, f.ComboBS.Items.Cast(Of Object).Select(Function(x) CStr(x)).ToArray())
                Assert.True(m.ToolStripButton4.Checked)
                Assert.False(m.ToolStripMenuItem4.Enabled)
            End Sub)
    End Sub

    ''' <summary>The 種別 checks: a blank name (E856), a name already listed (E854), and 削除 of a type
    ''' the history uses (E857).</summary>
    <Fact>
    Public Sub BreakRefusesBlankDuplicateAndUsedTypes()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim f As Frm_Rireki = OpenRireki(Ledger.Start(file))
                Dim msgs As New List(Of String)
                OnModal(Of Frm_Break)(
                    Sub(b)
                        b.AddButton.PerformClick()
                        b.UpdButton.PerformClick()
                        msgs.Add(Ui.LastShown())
                        b.Txt_name.Text = "点検"
                        b.UpdButton.PerformClick()
                        msgs.Add(Ui.LastShown())
                        b.CancelB.PerformClick()
                        ClickCell(b.MSHFlexGrid1, 1, 2)
                        b.TSMenuItemDel.PerformClick()
                        msgs.Add(Ui.LastShown())
                        ' A check that fails (the history table is gone) refuses the delete too.
                        Ledger.Query(file, "ALTER TABLE 履歴データ RENAME TO 履歴")
                        ClickCell(b.MSHFlexGrid1, 2, 2)
                        b.TSMenuItemDel.PerformClick()
                        msgs.Add(Ui.Shown(Ui.Shown.Count - 2))
                        msgs.Add(Ui.LastShown())
                        Ledger.Query(file, "ALTER TABLE 履歴 RENAME TO 履歴データ")
                        b.Close()
                    End Sub)
                f.SyubetuBtn.PerformClick()
                ' The closed dialog is kept by its owner; it goes first, while the owner still stands.
                FELedger.My.MyProject.Forms.Frm_Break.Dispose()
                Assert.Equal("故障種別を入力してください。(E856)", msgs(0))
                Assert.Contains("(E854)", msgs(1))
                Assert.Contains("(E857)", msgs(2))
                Assert.Contains("(E855)", msgs(3))
                Assert.Contains("(E857)", msgs(4))
                Assert.Equal(2, Ledger.Query(file, "SELECT * FROM 故障種別").Rows.Count)
            End Sub)
    End Sub

    ' ---- Frm_Search ----

    Private Shared Function OpenSearch(ByVal m As MDIFEL) As Frm_Search
        m._ToolStrip_Select(9)
        Ui.Pump(500)
        Return m.MdiChildren.OfType(Of Frm_Search)().Single()
    End Function

    ''' <summary>
    ''' Frm_Search job 1: 設備 data searched by 施設, by 設備 詳細, and by a numeric item with one and with
    ''' two bounds; the hits list the item, value, unit and names.
    ''' </summary>
    <Fact>
    Public Sub SearchListsHitsOfTheConditions()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim s As Frm_Search = OpenSearch(Ledger.Start(file))
                s.CheckSIS.Checked = True
                s.SearchB.PerformClick()
                Assert.Equal(3, s.MSHFlexGrid1.Rows - 1)
                s.SearchButton.PerformClick()
                s.CheckBMS.Checked = True
                s.RadioS2.Checked = True
                s.ComboSBS.SelectedIndex = 1
                s.SearchB.PerformClick()
                Assert.Equal("002|能力|12|kW|本館|空調機B", String.Join("|", Enumerable.Range(2, 6).Select(Function(c) s.MSHFlexGrid1.get_TextMatrix(1, c))))
                s.SearchButton.PerformClick()
                s.CheckSIS.Checked = False
                s.CheckBMS.Checked = False
                s.CheckKMK.Checked = True
                s.ComboKMK.SelectedIndex = 1
                s.ComboOpt1.SelectedIndex = 2
                s.Txt_Key1.Text = "10"
                s.SearchB.PerformClick()
                Assert.Equal("12", Codes(s.MSHFlexGrid1, 4))
                s.SearchButton.PerformClick()
                s.ComboOpt1.SelectedIndex = 1
                s.Txt_Key1.Text = "5"
                s.ComboOpt2.SelectedIndex = 2
                s.Txt_Key2.Text = "10"
                s.SearchB.PerformClick()
                Assert.Equal("7.5", Codes(s.MSHFlexGrid1, 4))
                Assert.Contains("( 1 件 )", s.lblJoken.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Frm_Search job 2: a header double-click sorts the hits; プレビュー, then 印刷, then プレビュー and
    ''' ページの設定 show and print them; a row double-click opens the ledger at that record.
    ''' </summary>
    <Fact>
    Public Sub SearchSortsPrintsAndOpensAHit()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Dim s As Frm_Search = OpenSearch(m)
                s.CheckSIS.Checked = True
                s.SearchB.PerformClick()
                ClickCell(s.MSHFlexGrid1, 0, 4, twice:=True)
                Assert.Equal("AC-100,12,7.5", Codes(s.MSHFlexGrid1, 4))
                Dim seen As New List(Of String)
                Ui.OkDialogs(seen)
                s.PrintPreviewToolStripMenuItem.PerformClick()
                Dim text As String = Ui.Printed("検索結果", Sub() s.PrintToolStripMenuItem.PerformClick())
                Assert.Equal(1, text.Count(Function(c) c = ControlChars.FormFeed))
                s.PrintPreviewToolStripMenuItem.PerformClick()
                s.PrintSetupToolStripMenuItem.PerformClick()
                Assert.Equal({"PrintPreviewDialog", "DialogForm", "PrintPreviewDialog", "DialogForm", "PrintPreviewDialog"}, seen)
                Ui.OnDialog = Nothing
                Dim row As Integer = Enumerable.Range(1, 3).First(Function(r) s.MSHFlexGrid1.get_TextMatrix(r, 4) = "12")
                ClickCell(s.MSHFlexGrid1, row, 3, twice:=True)
                Ui.Pump(1500)
                Dim t As Frm_Setubi = m.MdiChildren.OfType(Of Frm_Setubi)().Single()
                Assert.Same(t, m.ActiveMdiChild)
                Assert.Equal("002", t.ComboSbC.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' The search checks: an item condition without an item (E914); a date item with two dates and the
    ''' second operator blank searches on the first alone instead of failing (E903).
    ''' </summary>
    <Fact>
    Public Sub SearchChecksTheItemCondition()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim s As Frm_Search = OpenSearch(Ledger.Start(file))
                s.CheckKMK.Checked = True
                s.ComboKMK.SelectedIndex = -1
                s.SearchB.PerformClick()
                Assert.Equal("項目を選択してください。(E914)", Ui.LastShown())
                s.ComboKMK.SelectedIndex = 2
                s.ComboOpt1.SelectedIndex = 2
                s.DTPicker1.Checked = True
                s.DTPicker2.Checked = True
                s.ComboOpt2.SelectedIndex = 0
                Ui.Shown.Clear()
                s.SearchB.PerformClick()
                Assert.Empty(Ui.Shown)
                Assert.EndsWith("( 0 件 )", s.lblJoken.Text)
            End Sub)
    End Sub

End Class
