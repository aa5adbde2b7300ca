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

    ' ---- Frm_Rireki ----

    ''' <summary>
    ''' Job 1: toolbar 8 opens the history named from the INI; the list holds the entries, the first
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
    ''' Job 2: ｸﾘｱ gives the lowest unused code, 追加 saves the entry with its 機器, times and memo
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

                ' 変更: entry 002 moves from 空調機B to 空調機A with a new title.
                ClickCell(f.MSHFlexGrid1, 2, 3)
                Assert.Equal("002", f.lblCode.Text)
                f.ComboB1.SelectedIndex = 0
                f.Txt_daimei.Text = "ファン交換"
                Ui.Answer(DialogResult.Yes)
                f.AddButton.PerformClick()
                Assert.Contains("ファン異音", Ui.LastShown())
                Dim rows As DataTable = Ledger.Query(file, "SELECT 設備コード, 題名 FROM 履歴データ WHERE 履歴コード='002'")
                Assert.Equal("001 ファン交換", String.Join(";", rows.Rows.Cast(Of DataRow).Select(Function(x) x(0) & " " & x(1))))
                Assert.Equal("ファン交換", f.MSHFlexGrid1.get_TextMatrix(2, 3))

                ' 削除 of the first entry, after a Yes.
                ClickCell(f.MSHFlexGrid1, 1, 3)
                Ui.Answer(DialogResult.Yes)
                Key(f.Text1, Keys.Delete)
                Assert.Equal("002,003", String.Join(",", Ledger.Query(file, "SELECT 履歴コード FROM 履歴データ ORDER BY 1").Rows.Cast(Of DataRow).Select(Function(x) x(0))))
                Assert.Equal("002,003", Codes(f.MSHFlexGrid1, 1))
            End Sub)
    End Sub

End Class
