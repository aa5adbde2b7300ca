Imports System.Text

Public Class MainWindowTests
    ''' <summary>The next start reopens the saved ledger when its counts match: the ledger window opens.</summary>
    <Fact>
    Public Sub StartReopensTheSavedLedger()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = Ledger.Start(file)
                Assert.Equal(file, m.ToolStripStatusLabel1.Text)
                Assert.Equal("", m.ToolStripStatusLabel3.Text & "")
                Ui.Pump(1500)
                Assert.Contains(m.MdiChildren, Function(f) TypeOf f Is FELedger.Frm_Setubi)
            End Sub)
    End Sub

    ''' <summary>
    ''' A saved ledger that is gone gives E002; a table whose row count differs from the count saved
    ''' at the last close gives E003 with its group (20 masters, 30 sub-categories, 40 data). No
    ''' ledger window opens and the task buttons stay off.
    ''' </summary>
    <Fact>
    Public Sub StartRefusesAMissingLedgerOrChangedCounts()
        Dim file As String = Ledger.Make()
        Dim cases As New Dictionary(Of String, String) From {
            {"", "(E002)"}, {"SisRecCount", "(E003-20)"}, {"StbRecCount", "(E003-30)"}, {"rkiDtRecCount", "(E003-40)"}}
        Ui.Sta(
            Sub()
                For Each c In cases
                    FELedger.My.Settings.Reset()
                    FELedger.My.Settings.DBFile = If(c.Key = "", file & ".gone", file)
                    If c.Key <> "" Then FELedger.My.Settings(c.Key) = 1
                    Dim m As FELedger.MDIFEL = Show()
                    Assert.EndsWith(c.Value, m.ToolStripStatusLabel3.Text)
                    Assert.False(m.ToolStripButton7.Enabled)
                    Assert.Empty(m.MdiChildren)
                    m.Close()
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' 新規作成 from an open ledger: a copy of SBase.ori is made at the chosen path and, answered Yes,
    ''' opened; the session of the ledger left is written to Feledger00.log in Shift-JIS first.
    ''' </summary>
    <Fact>
    Public Sub NewMakesAndOpensALedgerAndLogsTheSessionLeft()
        Dim file As String = Ledger.Make("旧台帳")
        Dim made As String = Path.Combine(Path.GetDirectoryName(file), "新台帳.edb")
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                Dim saved As Byte() = KeepLog()
                Try
                    Ui.PickFile(made)
                    Ui.Answer(DialogResult.Yes)
                    m.ToolStripButton10.PerformClick()
                    Assert.Contains("現在の台帳を変更しますか？", Ui.LastShown())
                    Assert.Equal(made, m.ToolStripStatusLabel1.Text)
                    Assert.Equal("新台帳", m.ToolStripStatusLabel2.Text)
                    Assert.True(m.ToolStripButton2.Enabled)
                    Assert.Equal(made, FELedger.My.Settings.DBFile)
                    Assert.Equal(0, Ledger.Count(made, "SisRecCount"))
                    Dim log As String = IO.File.ReadAllText(FELedger.SetubiModule.LogFile, Encoding.GetEncoding("Shift-JIS"))
                    Assert.Matches("^[^\r\n]*<[^\r\n]*--[^\r\n]*>旧台帳\r\n", log)
                Finally
                    RestoreLog(saved)
                End Try
            End Sub)
    End Sub

    ''' <summary>
    ''' 台帳選択 on a fresh install (no ledger opened yet, E001): the chosen ledger opens and the task
    ''' buttons are enabled.
    ''' </summary>
    <Fact>
    Public Sub OpenOnAFreshInstallOpensTheChosenLedger()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                FELedger.My.Settings.Reset()
                FELedger.SetubiModule.oConn = Nothing
                Dim m As FELedger.MDIFEL = Show()
                Assert.EndsWith("(E001)", m.ToolStripStatusLabel3.Text)
                Ui.PickFile(file)
                Ui.Answer(DialogResult.Yes)
                m.ToolStripButton11.PerformClick()
                Assert.Equal(file, m.ToolStripStatusLabel1.Text)
                Assert.Equal("", m.ToolStripStatusLabel3.Text & "")
                Assert.True(m.ToolStripButton2.Enabled)
            End Sub)
    End Sub

    ''' <summary>新規作成 refuses an existing file (E007-01); 台帳選択 refuses a file not named *.edb (E008-03).</summary>
    <Fact>
    Public Sub NewAndOpenRefuseTheWrongFile()
        Dim file As String = Ledger.Make()
        Dim other As String = Path.ChangeExtension(Ledger.Make(), ".txt")
        IO.File.Copy(file, other)
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                Ui.PickFile(Ledger.Make())
                Ui.Answer(DialogResult.Yes)
                m.ToolStripButton10.PerformClick()
                Assert.Contains("(E007-01)", Ui.LastShown())
                Ui.PickFile(other)
                m.ToolStripButton11.PerformClick()
                Assert.Contains("(E008-03)", Ui.LastShown())
                Assert.Equal(file, m.ToolStripStatusLabel1.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Answering No to 新規作成 or 台帳選択 keeps the open ledger: closing it then saves its own path.
    ''' </summary>
    <Fact>
    Public Sub AnsweringNoKeepsTheOpenLedger()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                For Each button As Integer In {10, 11}
                    Dim m As FELedger.MDIFEL = StartClosed(file)
                    Dim chosen As String = Ledger.Make()
                    If button = 10 Then IO.File.Delete(chosen)
                    Ui.PickFile(chosen)
                    Ui.Answer(DialogResult.No)
                    m._ToolStrip_Select(button)
                    Assert.Contains("変更しますか？", Ui.LastShown())
                    m.CloseAsToolStripMenuItem.PerformClick()
                    Assert.Equal(file, FELedger.My.Settings.DBFile)
                    m.Close()
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' 台帳を閉じる saves the path and the row counts as they are now, closes the ledger and asks for
    ''' another.
    ''' </summary>
    <Fact>
    Public Sub CloseSavesCountsAndPath()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                Ledger.Query(file, "INSERT INTO 施設マスタ VALUES ('001', '本社', 'ﾎﾝｼｬ', 0)")
                m.CloseAsToolStripMenuItem.PerformClick()
                Assert.Equal("台帳を閉じました。", Ui.LastShown())
                Assert.Equal(file, FELedger.My.Settings.DBFile)
                Assert.Equal(1, FELedger.My.Settings.SisRecCount)
                Assert.Equal("台帳を開いてください。", m.ToolStripStatusLabel3.Text)
                Assert.False(m.ToolStripButton2.Enabled)
            End Sub)
    End Sub

    ''' <summary>
    ''' 台帳修復 compacts the open ledger through JRO into a copy that replaces it, reopens it, and on
    ''' Yes clears the log down to the entry of this session.
    ''' </summary>
    <Fact>
    Public Sub RepairCompactsTheLedgerAndClearsTheLog()
        Dim file As String = Ledger.Make("修復台帳")
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                Dim saved As Byte() = KeepLog()
                Try
                    IO.File.WriteAllText(FELedger.SetubiModule.LogFile, "old1" & vbCrLf & "old2" & vbCrLf, Encoding.GetEncoding("Shift-JIS"))
                    Ledger.Query(file, "INSERT INTO 施設マスタ VALUES ('001', '本社', 'ﾎﾝｼｬ', 0)")
                    Dim before As Date = IO.File.GetLastWriteTime(file)
                    Threading.Thread.Sleep(1100)
                    Ui.Answer(DialogResult.Yes, DialogResult.OK, DialogResult.Yes)
                    m.ToolStripButton12.PerformClick()
                    Assert.Contains("台帳の最適化が完了しました。", Ui.Shown)
                    Assert.True(IO.File.GetLastWriteTime(file) > before)
                    Assert.Equal(1, Ledger.Count(file, "SisRecCount"))
                    Assert.True(m.ToolStripButton2.Enabled)
                    Assert.Equal(ConnectionState.Open, FELedger.SetubiModule.oConn.State)
                    Dim log As String() = IO.File.ReadAllLines(FELedger.SetubiModule.LogFile, Encoding.GetEncoding("Shift-JIS"))
                    Assert.Single(log)
                    Assert.EndsWith(">修復台帳", log(0))
                Finally
                    RestoreLog(saved)
                End Try
            End Sub)
    End Sub

    ''' <summary>Shows the main window as the program starts, with the settings as they are now.</summary>
    Private Shared Function Show() As FELedger.MDIFEL
        FELedger.basWinAPI.iniFileName = "FELset.ini"
        Dim m As FELedger.MDIFEL = FELedger.My.MyProject.Forms.MDIFEL
        m.Show()
        Ui.Pump(300)
        Return m
    End Function


    Private Shared Function KeepLog() As Byte()
        Return If(IO.File.Exists(FELedger.SetubiModule.LogFile), IO.File.ReadAllBytes(FELedger.SetubiModule.LogFile), Nothing)
    End Function

    Private Shared Sub RestoreLog(ByVal saved As Byte())
        If saved Is Nothing Then
            IO.File.Delete(FELedger.SetubiModule.LogFile)
        Else
            IO.File.WriteAllBytes(FELedger.SetubiModule.LogFile, saved)
        End If
    End Sub
End Class
