Imports System.Reflection
Imports FELedger

''' <summary>
''' The ledger (台帳, Frm_Setubi) and the links (関連付け, Frm_TreeKou), run from the main window on a
''' ledger whose masters, 小分類, items, allocations and links are set up with SQL before the start.
''' </summary>
Public Class LedgerTests
    Private Shared Sub Insert(ByVal file As String, ByVal table As String, ByVal ParamArray rows As Object()())
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            c.Open()
            For Each r As Object() In rows
                Using cmd As Mono.Data.Sqlite.SqliteCommand = c.CreateCommand()
                    cmd.CommandText = "INSERT INTO " & table & " VALUES (" & String.Join(",", Enumerable.Range(0, r.Length).Select(Function(i) "@p" & i)) & ")"
                    For i As Integer = 0 To r.Length - 1
                        cmd.Parameters.AddWithValue("@p" & i, r(i))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>
    ''' 本館 and 別館; 空調機A/B/C under 空調; ポンプA/B under ポンプ; items 型式 (text), 能力 (number) and a
    ''' third item of the given type, allocated to both; 本館 links 空調機A (with ポンプA) and 空調機B
    ''' unless other links are given; 空調機A's 型式 is "AC-1".
    ''' </summary>
    Private Shared Function MakeLedger(Optional ByVal third As Object() = Nothing, Optional ByVal links As Object()() = Nothing) As String
        Dim file As String = Ledger.Make()
        If third Is Nothing Then third = {"003", "写真", "", 0, 4}
        Insert(file, "施設マスタ", {"001", "本館", "ﾎﾝｶﾝ", 1}, {"002", "別館", "ﾍﾞｯｶﾝ", 1})
        Insert(file, "設備マスタ", {"001", "空調", "ｸｳﾁｮｳ", 1})
        Insert(file, "機器マスタ", {"001", "ポンプ", "ﾎﾟﾝﾌﾟ", 1})
        Insert(file, "設備小分類", {"001", "空調機A", "ｸｳﾁｮｳｷA", "001", 1}, {"002", "空調機B", "ｸｳﾁｮｳｷB", "001", 1}, {"003", "空調機C", "ｸｳﾁｮｳｷC", "001", 1})
        Insert(file, "機器小分類", {"001", "ポンプA", "ﾎﾟﾝﾌﾟA", "001", 1}, {"002", "ポンプB", "ﾎﾟﾝﾌﾟB", "001", 1})
        Insert(file, "項目マスタ", {"001", "型式", "", 0, 1}, {"002", "能力", "kW", 1, 2}, third)
        Insert(file, "設備項目割当", {"001", "001", 1, "00100101", "型式", 1, 1, 1}, {"001", "002", 1, "00100201", "能力", 2, 2, 1},
               {"001", third(0), 1, "001" & third(0) & "01", third(1), third(4), 3, 1})
        Insert(file, "機器項目割当", {"001", "001", 1, "00100101", "型式", 1, 1, 1}, {"001", third(0), 1, "001" & third(0) & "01", third(1), third(4), 2, 1})
        Insert(file, "設備機器連結", If(links, {New Object() {"001", "001", Nothing}, New Object() {"001", "002", Nothing}, New Object() {"001", "001", "001"}}))
        Insert(file, "設備データ", {"001", "001", "001", 1, "00100101", 1, "AC-1", Nothing, Nothing, Nothing})
        Return file
    End Function

    Private Shared Function Setubi(ByVal m As MDIFEL) As Frm_Setubi
        Return m.MdiChildren.OfType(Of Frm_Setubi)().Single()
    End Function

    Private Shared Function TreeKou(ByVal m As MDIFEL) As Frm_TreeKou
        m.ToolStripButton6.PerformClick()
        Ui.Pump(300)
        Return m.MdiChildren.OfType(Of Frm_TreeKou)().Single()
    End Function

    Private Shared Function Paths(ByVal nodes As TreeNodeCollection) As List(Of String)
        Dim all As New List(Of String)
        For Each n As TreeNode In nodes
            all.Add(n.FullPath)
            all.AddRange(Paths(n.Nodes))
        Next
        Return all
    End Function

    Private Shared Function Node(ByVal tree As TreeView, ByVal path As String) As TreeNode
        Return tree.Nodes.Find(path, True).Single()
    End Function

    Private Shared Sub Invoke(ByVal target As Object, ByVal method As String, ByVal ParamArray args As Object())
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing,
                                   args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(target, args)
    End Sub

    ''' <summary>Presses a key (with modifiers) on a control, as the keyboard does.</summary>
    Private Shared Sub Press(ByVal c As Control, ByVal key As Keys)
        Invoke(c, "OnKeyDown", New KeyEventArgs(key))
        Ui.Pump(50)
    End Sub

    ''' <summary>Clicks (or double-clicks) a grid cell with the mouse, through the grid's own mouse handling.</summary>
    Private Shared Sub ClickCell(ByVal g As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal row As Integer, ByVal col As Integer,
                                 Optional ByVal twice As Boolean = False)
        For y As Integer = 1 To g.ClientSize.Height - 1 Step 2
            For x As Integer = 1 To g.ClientSize.Width - 20 Step 4
                Invoke(g, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
                If g.MouseRow = row AndAlso g.MouseCol = col Then
                    Invoke(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                    Invoke(g, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
                    If twice Then
                        Invoke(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 2, x, y, 0))
                        Invoke(g, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 2, x, y, 0))
                    End If
                    Ui.Pump(100)
                    Return
                End If
            Next
        Next
        Throw New Exception("cell " & row & "," & col & " not on screen")
    End Sub

    ''' <summary>
    ''' Ui.PickFile, answered after the file dialog has been up for a moment: Mono's dialog makes
    ''' picture thumbnails on a thread of its own and hangs when closed while it still does.
    ''' </summary>
    Private Shared Sub PickFile(ByVal file As String)
        Ui.PickFile(file)
        Dim pick As Func(Of Form, Boolean) = Ui.OnDialog
        Dim waited As Integer = 0
        Ui.OnDialog = Function(f As Form) As Boolean
                          waited += 1
                          Return waited > 15 AndAlso pick(f)
                      End Function
    End Sub

    Private Shared Function Cell(ByVal file As String, ByVal sql As String) As Object
        Dim t As DataTable = Ledger.Query(file, sql)
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0)(0))
    End Function

    Private Shared Function Links(ByVal file As String) As String
        Return String.Join(" ", Ledger.Query(file, "SELECT 施設コード, 設備コード, IFNULL(機器コード, '-') FROM 設備機器連結 ORDER BY 1, 2, 3").Rows.Cast(Of DataRow)().
                           Select(Function(r) r(0) & "/" & r(1) & "/" & r(2)))
    End Function

    ' ---- opening ----

    ''' <summary>台帳 opens by itself, maximized, at the start; toolbar 7 closes it and the menu ツール > 台帳 opens it again.</summary>
    <Fact>
    Public Sub LedgerOpensAtStartAndAgainFromTheMenu()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                Assert.Equal(FormWindowState.Maximized, f.WindowState)
                Assert.Equal("AC-1", f.MSHFlexGrid1.get_TextMatrix(1, 5))
                m.ToolStripButton7.PerformClick()
                Ui.Pump(300)
                Assert.Empty(m.MdiChildren.OfType(Of Frm_Setubi)().Where(Function(x) x.Visible))
                Assert.True(m.ToolStripMenuItem7.Enabled)
                m.ToolStripMenuItem7.PerformClick()
                Ui.Pump(1500)
                Assert.Equal("空調機A", Setubi(m).ComboN1.Text)
            End Sub)
    End Sub

    ' ---- Frm_TreeKou ----

    ''' <summary>関連付け (toolbar 6) shows 施設 → 設備 → 機器 from the links; expanding and collapsing swap the icons.</summary>
    <Fact>
    Public Sub LinksTreeShowsTheLinksAndSwapsIcons()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Dim t As Frm_TreeKou = TreeKou(m)
                Assert.Equal({"本館", "本館\空調機A", "本館\空調機A\ポンプA", "本館\空調機B", "別館"}, Paths(t.TreeView1.Nodes))
                Dim n As TreeNode = Node(t.TreeView1, "本館\空調機A")
                n.Expand()
                Assert.Equal(3, n.ImageIndex)
                n.Collapse()
                Assert.Equal(2, n.ImageIndex)
            End Sub)
    End Sub

    ''' <summary>追加 lists the 設備 (or 機器) not yet linked under the node, and 確定 inserts the link.</summary>
    <Fact>
    Public Sub LinksAddInsertsALink()
        Dim file As String = MakeLedger(links:={New Object() {"001", "001", Nothing}})
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Dim t As Frm_TreeKou = TreeKou(m)
                t.TreeView1.SelectedNode = Node(t.TreeView1, "別館")
                t.AddItem.PerformClick()
                Assert.True(t.UpdFrame.Visible)
                Assert.Equal({"空調機A", "空調機B", "空調機C"}, t.Combo1.Items.Cast(Of Object)().Select(Function(x) CStr(x)))
                t.Combo1.Text = "空調機B"
                t.UpdateB.PerformClick()
                t.TreeView1.SelectedNode = Node(t.TreeView1, "本館\空調機A")
                t.AddItem.PerformClick()
                Assert.Equal({"ポンプA", "ポンプB"}, t.Combo1.Items.Cast(Of Object)().Select(Function(x) CStr(x)))
                t.Combo1.Text = "ポンプB"
                t.UpdateB.PerformClick()
                Assert.Contains("本館\空調機A\ポンプB", Paths(t.TreeView1.Nodes))
                Assert.Contains("別館\空調機B", Paths(t.TreeView1.Nodes))
            End Sub)
        Assert.Equal("001/001/- 001/001/002 002/002/-", Links(file))
    End Sub

    ''' <summary>変更 points a link at another 設備; 削除 removes a 機器 link, both checked against the data first.</summary>
    <Fact>
    Public Sub LinksChangeAndDelete()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Dim t As Frm_TreeKou = TreeKou(m)
                ' An add that finds no 機器 to offer greys out the list; a change opened next offers its own.
                Ledger.Query(file, "UPDATE 機器小分類 SET 選択=0")
                t.TreeView1.SelectedNode = Node(t.TreeView1, "本館\空調機B")
                t.AddItem.PerformClick()
                Ledger.Query(file, "UPDATE 機器小分類 SET 選択=1")
                t.UpdItem.PerformClick()
                Assert.True(t.UpdFrame.Visible)
                Assert.True(t.Combo1.Enabled AndAlso t.UpdateB.Enabled)
                Assert.Equal({"空調機B", "空調機C"}, t.Combo1.Items.Cast(Of Object)().Select(Function(x) CStr(x)))
                t.Combo1.Text = "空調機C"
                t.UpdateB.PerformClick()
                t.TreeView1.SelectedNode = Node(t.TreeView1, "本館\空調機A\ポンプA")
                t.DelItem.PerformClick()
                Assert.Equal({"本館", "本館\空調機A", "本館\空調機C", "別館"}, Paths(t.TreeView1.Nodes))
                Assert.Equal({"この階層に追加できる項目はありません。"}, Ui.Shown)
            End Sub)
        Assert.Equal("001/001/- 001/003/-", Links(file))
    End Sub

    ''' <summary>開く opens the ledger at the node: a 機器 node shows that 機器's ledger.</summary>
    <Fact>
    Public Sub LinksOpenShowsTheLedgerAtTheNode()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim t As Frm_TreeKou = TreeKou(m)
                t.TreeView1.SelectedNode = Node(t.TreeView1, "本館\空調機A\ポンプA")
                t.OpenItem.PerformClick()
                Ui.Pump(2500)
                Dim f As Frm_Setubi = Setubi(m)
                Assert.Same(f, m.ActiveMdiChild)
                Assert.Equal("ポンプA", f.ComboN2.Text)
                Assert.Equal("設備情報(J)", f.InfoButton.Text)
                Assert.Equal("型式", f.MSHFlexGrid1.get_TextMatrix(1, 4).Trim("　"c))
            End Sub)
    End Sub

    ''' <summary>The refusals of 関連付け: no level below 機器, and no change or delete of a link that has data, history or 機器 under it.</summary>
    <Fact>
    Public Sub LinksRefuseWhatCannotBeChanged()
        Dim file As String = MakeLedger()
        Insert(file, "履歴データ", {"001", "002", Nothing, "R01", "点検", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing})
        Insert(file, "機器データ", {"001", "001", "001", "001", 1, "00100101", 1, "P-1", Nothing, Nothing, Nothing})
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Dim t As Frm_TreeKou = TreeKou(m)
                t.TreeView1.SelectedNode = Node(t.TreeView1, "本館\空調機A\ポンプA")
                t.AddItem.PerformClick()
                Assert.Equal("この階層には追加できません。", Ui.LastShown())
                t.UpdItem.PerformClick()
                Assert.Contains("(E628)", Ui.LastShown())
                t.DelItem.PerformClick()
                Assert.Contains("(E629)", Ui.LastShown())
                t.TreeView1.SelectedNode = Node(t.TreeView1, "本館\空調機A")
                t.DelItem.PerformClick()
                Assert.Equal("機器が設定されている為、削除できません", Ui.LastShown())
                t.TreeView1.SelectedNode = Node(t.TreeView1, "本館\空調機B")
                t.UpdItem.PerformClick()
                Assert.Contains("(E620)", Ui.LastShown())
                t.DelItem.PerformClick()
                Assert.Contains("(E621)", Ui.LastShown())
                ' A check that fails (the history table is gone) refuses the delete too.
                Ledger.Query(file, "ALTER TABLE 履歴データ RENAME TO 履歴")
                t.DelItem.PerformClick()
                Assert.Contains("(E636)", Ui.Shown(Ui.Shown.Count - 2))
                Assert.Contains("(E621)", Ui.LastShown())
                Assert.False(t.UpdFrame.Visible)
            End Sub)
        Assert.Equal("001/001/- 001/001/001 001/002/-", Links(file))
    End Sub

    ''' <summary>With no 機器 at all, both trees still list every 施設 and 設備, and the ledger moves to the second 設備.</summary>
    <Fact>
    Public Sub TreesListEverythingWhenNoMachinesExist()
        Dim file As String = Ledger.Make()
        Insert(file, "施設マスタ", {"001", "本館", "ﾎﾝｶﾝ", 1}, {"002", "別館", "ﾍﾞｯｶﾝ", 1})
        Insert(file, "設備マスタ", {"001", "空調", "ｸｳﾁｮｳ", 1})
        Insert(file, "設備小分類", {"001", "空調機A", "ｸｳﾁｮｳｷA", "001", 1}, {"002", "空調機B", "ｸｳﾁｮｳｷB", "001", 1})
        Insert(file, "項目マスタ", {"001", "型式", "", 0, 1})
        Insert(file, "設備項目割当", {"001", "001", 1, "00100101", "型式", 1, 1, 1})
        Insert(file, "設備機器連結", {"001", "001", Nothing}, {"001", "002", Nothing}, {"002", "001", Nothing})
        Dim all As String() = {"本館", "本館\空調機A", "本館\空調機B", "別館", "別館\空調機A"}
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                Assert.Equal(all, Paths(f.TreeView1.Nodes))
                f.NextB1.PerformClick()
                Assert.Equal("本館\空調機B", f.TreeView1.SelectedNode.FullPath)
                Assert.Equal(all, Paths(TreeKou(m).TreeView1.Nodes))
            End Sub)
    End Sub

    ' ---- Frm_Setubi ----

    ''' <summary>The tree panel: 「選択」 moves the ledger to the node; toolbar 1 and the "×" label hide and show the panel.</summary>
    <Fact>
    Public Sub LedgerTreePanelSelectsAndHides()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                Assert.Equal({"本館", "本館\空調機A", "本館\空調機A\ポンプA", "本館\空調機B", "別館"}, Paths(f.TreeView1.Nodes))
                f.TreeView1.SelectedNode = Node(f.TreeView1, "本館\空調機B")
                f.SelectMenu.PerformClick()
                Ui.Pump(1500)
                Assert.Equal("空調機B", f.ComboN1.Text)
                f.TreeView1.SelectedNode = Node(f.TreeView1, "本館\空調機A\ポンプA")
                f.SelectMenu.PerformClick()
                Ui.Pump(1500)
                Assert.Equal("空調機A", f.ComboN1.Text)
                Assert.Equal("設備情報(J)", f.InfoButton.Text)
                m.ToolStripButton1.PerformClick()
                Assert.False(f.PanelLeft.Visible)
                m.ToolStripButton1.PerformClick()
                Assert.True(f.PanelLeft.Visible)
                Invoke(f.Label3, "OnClick", EventArgs.Empty)
                Assert.False(f.PanelLeft.Visible)
                Assert.False(m.ToolStripButton1.Checked)
            End Sub)
    End Sub

    ''' <summary>ComboS, ComboN1 and the move buttons go through the 設備 ledger; InfoButton and Ctrl+J switch to the 機器 ledger and back.</summary>
    <Fact>
    Public Sub LedgerMovesThroughTheRecords()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                f.NextB1.PerformClick()
                Assert.Equal("空調機B", f.ComboN1.Text)
                Assert.Equal("", f.MSHFlexGrid1.get_TextMatrix(1, 5))
                f.NextB1.PerformClick()
                Assert.Equal("最終データです。", Ui.LastShown())
                f.FirstB1.PerformClick()
                Assert.Equal("AC-1", f.MSHFlexGrid1.get_TextMatrix(1, 5))
                f.PrevB1.PerformClick()
                Assert.Equal("先頭データです。", Ui.LastShown())
                f.LastB1.PerformClick()
                Assert.Equal("空調機B", f.ComboN1.Text)
                f.ComboS.SelectedIndex = 1
                Assert.False(f.ComboN1.Enabled)
                f.ComboS.SelectedIndex = 0
                Assert.Equal("空調機A", f.ComboN1.Text)
                f.InfoButton.PerformClick()
                Assert.Equal("ポンプA", f.ComboN2.Text)
                Assert.Equal(2, f.MSHFlexGrid1.Rows)
                f.NextB2.PerformClick()
                Assert.Equal("最終データです。", Ui.LastShown())
                Press(f.ComboN1, Keys.Control Or Keys.J)
                Assert.Equal(3, f.MSHFlexGrid1.Rows)
                Assert.Equal("機器情報(J)", f.InfoButton.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Grid1 edits a value in Text1 (click, Enter moves on, Esc drops the edit) or, for a time item,
    ''' in DTPicker1 (double-click, Delete clears); a time is kept as "HH 時 mm 分 ss 秒".
    ''' </summary>
    <Fact>
    Public Sub LedgerEditsValuesInTheGrid()
        Dim file As String = MakeLedger({"003", "点検時刻", "", 2, 8})
        Insert(file, "設備データ", {"001", "001", "003", 1, "00100301", 8, Nothing, Nothing, Nothing, "08 時 00 分 00 秒"})
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                Dim g = f.MSHFlexGrid1
                ClickCell(g, 1, 5)
                Assert.True(f.Text1.Visible)
                Assert.Equal("AC-1", f.Text1.Text)
                f.Text1.Text = "AC-2"
                Press(f.Text1, Keys.Enter)
                Assert.Equal("AC-2", g.get_TextMatrix(1, 5))
                Assert.Equal(2, g.Row)
                f.Text1.Text = "7.5"
                Press(f.Text1, Keys.Escape)
                Assert.False(f.Text1.Visible)
                Assert.Equal("", g.get_TextMatrix(2, 5))
                ClickCell(g, 3, 5, twice:=True)
                Assert.True(f.DTPicker1.Visible)
                Assert.Equal("HH 時 mm 分 ss 秒", f.DTPicker1.CustomFormat)
                Press(f.DTPicker1, Keys.Delete)
                Assert.Equal("", g.get_TextMatrix(3, 5))
                f.DTPicker1.Checked = True
                f.DTPicker1.Value = Today.AddHours(12).AddMinutes(34).AddSeconds(56)
                Press(f.DTPicker1, Keys.Enter)
                Assert.Equal("12 時 34 分 56 秒", g.get_TextMatrix(3, 5))
                Ui.Answer(DialogResult.Yes)
                f.UpdateB.PerformClick()
            End Sub)
        Assert.Equal("AC-2", Cell(file, "SELECT データ1 FROM 設備データ WHERE 項目コード='001'"))
        Assert.Equal("12 時 34 分 56 秒", Cell(file, "SELECT データ4 FROM 設備データ WHERE 項目コード='003'"))
    End Sub

    ''' <summary>Grid2: a row click previews the picture; double-click picks a file, 削除 removes it, 変更 picks one again, and the save keeps it.</summary>
    <Fact>
    Public Sub LedgerAttachesPictures()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "felpic" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim pic1 As String = Path.Combine(dir, "a.png"), pic2 As String = Path.Combine(dir, "b.png")
        For Each p As String In {pic1, pic2}
            Using b As New Bitmap(40, 30)
                b.Save(p, Imaging.ImageFormat.Png)
            End Using
        Next
        Dim file As String = MakeLedger()
        Insert(file, "設備データ", {"001", "001", "003", 1, "00100301", 4, Nothing, Nothing, pic1, Nothing})
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                Dim g = f.MSHFlexGrid2
                ClickCell(g, 1, 4)
                Assert.NotNull(f.PictureBox1.Image)
                Assert.Equal("a.png", f.LinkLabel1.Text)
                PickFile(pic2)
                ClickCell(g, 1, 3, twice:=True)
                Assert.Equal(pic2, g.get_TextMatrix(1, 5))
                Ui.Answer(DialogResult.Yes)
                f.TSMenuItemDel.PerformClick()
                Assert.Equal("", g.get_TextMatrix(1, 5))
                Assert.Null(f.PictureBox1.Image)
                PickFile(pic2)
                f.TSMenuItemUpd.PerformClick()
                Assert.Equal(pic2, g.get_TextMatrix(1, 5))
                Assert.True(f.UpdateB.Enabled)
                Ui.Answer(DialogResult.Yes)
                f.UpdateB.PerformClick()
            End Sub)
        Assert.Equal(pic2, Cell(file, "SELECT データ3 FROM 設備データ WHERE 項目コード='003'"))
    End Sub

    ''' <summary>
    ''' 変更 (Ctrl+W) saves, ｷｬﾝｾﾙ reloads, and moving to another record or closing with edits asks to
    ''' save, into 設備データ or 機器データ as the ledger shown.
    ''' </summary>
    <Fact>
    Public Sub LedgerSavesCancelsAndAsks()
        Dim file As String = MakeLedger()
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                Dim g = f.MSHFlexGrid1
                ' Ctrl+W saves
                ClickCell(g, 1, 5)
                f.Text1.Text = "AC-2"
                Press(f.Text1, Keys.Enter)
                Ui.Answer(DialogResult.Yes)
                Press(f.Text1, Keys.Control Or Keys.W)
                Assert.Equal("AC-2", Cell(file, "SELECT データ1 FROM 設備データ WHERE 設備コード='001'"))
                ' ｷｬﾝｾﾙ reloads
                ClickCell(g, 1, 5)
                f.Text1.Text = "AC-3"
                Press(f.Text1, Keys.Enter)
                Ui.Answer(DialogResult.Yes)
                f.CancelB.PerformClick()
                Assert.Equal("AC-2", g.get_TextMatrix(1, 5))
                Assert.False(f.UpdateB.Enabled)
                ' moving away asks to save
                ClickCell(g, 2, 5)
                f.Text1.Text = "30"
                Press(f.Text1, Keys.Enter)
                Ui.Answer(DialogResult.Yes)
                f.NextB1.PerformClick()
                Assert.Equal(30.0, Cell(file, "SELECT データ2 FROM 設備データ WHERE 設備コード='001' AND 項目コード='002'"))
                ' the 機器 ledger saves into 機器データ, also when the tree's 選択 asks
                f.FirstB1.PerformClick()
                f.InfoButton.PerformClick()
                ClickCell(g, 1, 5)
                f.Text1.Text = "P-1"
                Press(f.Text1, Keys.Enter)
                f.TreeView1.SelectedNode = Node(f.TreeView1, "本館\空調機B")
                Ui.Answer(DialogResult.Yes)
                f.SelectMenu.PerformClick()
                Ui.Pump(1500)
                Assert.Equal("P-1", Cell(file, "SELECT データ1 FROM 機器データ"))
                Assert.Equal("AC-2", Cell(file, "SELECT データ1 FROM 設備データ WHERE 設備コード='001' AND 項目コード='001'"))
                ' closing asks to save
                ClickCell(g, 1, 5)
                f.Text1.Text = "AC-B"
                Press(f.Text1, Keys.Enter)
                Ui.Answer(DialogResult.Yes)
                m.ToolStripButton7.PerformClick()
                Ui.Pump(300)
            End Sub)
        Assert.Equal("AC-B", Cell(file, "SELECT データ1 FROM 設備データ WHERE 設備コード='002'"))
    End Sub

    ''' <summary>
    ''' When the save prompt of a move is refused by the check, the 機器 ledger stays a 機器 ledger:
    ''' the corrected value is saved into 機器データ.
    ''' </summary>
    <Fact>
    Public Sub LedgerKeepsTheMachineLedgerAfterARefusedPrompt()
        Dim file As String = MakeLedger()
        Insert(file, "機器項目割当", {"001", "002", 1, "00100201", "能力", 2, 3, 1})
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                f.InfoButton.PerformClick()
                ClickCell(f.MSHFlexGrid1, 2, 5)
                f.Text1.Text = "abc"
                Press(f.Text1, Keys.Enter)
                ' 「選択」 asks twice (the 施設 list is read again, then the form is set up); the check refuses both.
                f.TreeView1.SelectedNode = Node(f.TreeView1, "本館\空調機A\ポンプA")
                Ui.Answer(DialogResult.Yes, DialogResult.OK, DialogResult.Yes, DialogResult.OK)
                f.SelectMenu.PerformClick()
                Ui.Pump(1500)
                Assert.Equal(2, Ui.Shown.Where(Function(x) x = "数値を入力してください。(E710)").Count())
                ClickCell(f.MSHFlexGrid1, 2, 5)
                f.Text1.Text = "5"
                Press(f.Text1, Keys.Enter)
                Ui.Answer(DialogResult.Yes)
                f.UpdateB.PerformClick()
            End Sub)
        Assert.Equal(5.0, Cell(file, "SELECT データ2 FROM 機器データ WHERE 項目コード='002'"))
        Assert.Equal(0L, Cell(file, "SELECT COUNT(*) FROM 設備データ WHERE 項目コード='002'"))
    End Sub

    ''' <summary>
    ''' プレビュー and ページの設定 show the record's page; 印刷 then prints it as a PDF, a row that falls on
    ''' a new page printed there; プレビュー shows the page again.
    ''' </summary>
    <Fact>
    Public Sub LedgerPrints()
        Dim file As String = MakeLedger({"003", "設置場所", "", 0, 1})
        Dim seen As New List(Of String)
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                Ui.OkDialogs(seen)
                f.PrintPreviewToolStripMenuItem.PerformClick()
                f.PrintSetupToolStripMenuItem.PerformClick()
                ' Margins that leave room for two of the three rows a page.
                With f.PrintDocument1.DefaultPageSettings.Margins
                    .Top = 343 : .Bottom = 343
                End With
                Dim text As String = Ui.Printed(f.Label0.Text, Sub() f.PrintToolStripMenuItem.PerformClick())
                Assert.Equal(2, text.Count(Function(c) c = ControlChars.FormFeed))
                f.PrintPreviewToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Equal({"PrintPreviewDialog", "DialogForm", "PrintPreviewDialog", "DialogForm", "PrintPreviewDialog"}, seen)
    End Sub

    ''' <summary>
    ''' The ledger's refusals: text in a number item on any row (E710, the edits left pending), a file path over 124
    ''' characters (E724), a missing attached file ("ファイルが存在しません。").
    ''' </summary>
    <Fact>
    Public Sub LedgerRefusesBadInput()
        Dim file As String = MakeLedger()
        Insert(file, "設備データ", {"001", "001", "003", 1, "00100301", 4, Nothing, Nothing, "/nonexistent/gone.png", Nothing})
        Dim longPath As String = Path.Combine(Path.GetTempPath(), New String("p"c, 130) & ".png")
        Using b As New Bitmap(4, 4)
            b.Save(longPath, Imaging.ImageFormat.Png)
        End Using
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                Dim g = f.MSHFlexGrid1
                ClickCell(g, 2, 5)
                f.Text1.Text = "abc"
                Press(f.Text1, Keys.Up)
                Assert.Equal(1, g.Row)
                f.UpdateB.PerformClick()
                Assert.Equal("数値を入力してください。(E710)", Ui.LastShown())
                ' The refused save leaves the edits pending: leaving the record asks to save them.
                Ui.Answer(DialogResult.No)
                f.NextB1.PerformClick()
                Assert.Equal("台帳は変更されています。保存しますか？", Ui.LastShown())
                f.FirstB1.PerformClick()
                ClickCell(f.MSHFlexGrid2, 1, 4)
                Assert.True(f.lblState2.Visible)
                Assert.Equal("ファイルが存在しません。", f.lblState2.Text)
                PickFile(longPath)
                f.TSMenuItemUpd.PerformClick()
                Assert.Contains("(E724)", Ui.LastShown())
                Assert.Equal("/nonexistent/gone.png", f.MSHFlexGrid2.get_TextMatrix(1, 5))
            End Sub)
        Assert.Null(Cell(file, "SELECT データ2 FROM 設備データ WHERE 項目コード='002'"))
    End Sub

    ''' <summary>A save that fails part way (an item whose type has no value column) restores 設備データ (E706).</summary>
    <Fact>
    Public Sub LedgerRestoresAFailedSave()
        Dim file As String = MakeLedger({"003", "備考", "", 0, 3})
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            c.Open()
            Using cmd As Mono.Data.Sqlite.SqliteCommand = c.CreateCommand()
                ' Allocated as text while the item is now a file item.
                cmd.CommandText = "UPDATE 設備項目割当 SET データ型 = @t WHERE 項目コード = @k"
                cmd.Parameters.AddWithValue("@t", 1)
                cmd.Parameters.AddWithValue("@k", "003")
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Ui.Sta(
            Sub()
                Dim m As MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Dim f As Frm_Setubi = Setubi(m)
                ClickCell(f.MSHFlexGrid1, 1, 5)
                f.Text1.Text = "AC-2"
                Press(f.Text1, Keys.Down)
                Press(f.Text1, Keys.Down)
                f.Text1.Text = "x"
                Press(f.Text1, Keys.Enter)
                Ui.Answer(DialogResult.Yes)
                f.UpdateB.PerformClick()
                Assert.Contains("(E706)", Ui.LastShown())
            End Sub)
        Assert.Equal("AC-1", Cell(file, "SELECT データ1 FROM 設備データ WHERE 項目コード='001'"))
        Assert.Equal(1L, Cell(file, "SELECT COUNT(*) FROM 設備データ"))
    End Sub
End Class
