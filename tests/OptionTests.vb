Imports System.Text

''' <summary>オプション, バージョン情報, ヘルプ and the 表示 / ウィンドウ / ファイル menus of the main window.</summary>
Public Class OptionTests
    Private Shared ReadOnly Ini As String = Path.Combine(Ledger.ExeDir, "FELset.ini")

    ''' <summary>
    ''' オプション loads the names from FELset.ini; 保存 writes them back, the 履歴 button's tip follows
    ''' and the next start reads the new names. A typed character outside Shift-JIS stays as typed,
    ''' and a description cleared and saved stays cleared.
    ''' </summary>
    <Fact>
    Public Sub OptionsSaveTheNamesForTheNextStart()
        Dim file As String = Ledger.Make()
        Dim kept As Byte() = IO.File.ReadAllBytes(Ini)
        Try
            Ui.Sta(
                Sub()
                    Dim m As FELedger.MDIFEL = StartClosed(file)
                    Dim loaded As String = Nothing
                    Dim typed As New KeyPressEventArgs("é"c)
                    Ui.OnDialog =
                        Function(f As Form) As Boolean
                            Dim o As FELedger.Frm_Option = TryCast(f, FELedger.Frm_Option)
                            If o Is Nothing Then Return False
                            Ui.OnDialog = Nothing
                            loaded = o.Step1Name.Text & o.Step2Name.Text & o.Step3Name.Text & o.RirekiName.Text
                            o.Step1Name.Text = "工場"
                            o.Step1Name.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(o.Step1Name, {typed})
                            o.RirekiName.Text = "保守"
                            o.Step2Info.Text = "建屋の設備"
                            o.BeginInvoke(New MethodInvoker(Sub()
                                                                o.Button2.PerformClick()
                                                                o.Button1.PerformClick()
                                                            End Sub))
                            Return True
                        End Function
                    m.ToolStripButton13.PerformClick()
                    Assert.Equal("施設設備機器故障", loaded)
                    Assert.Equal("é"c, typed.KeyChar)
                    Assert.Equal("初期情報の登録が完了しました。", Ui.LastShown())
                    Assert.Equal("保守履歴", m.ToolStripButton8.ToolTipText)
                    Dim text As String = IO.File.ReadAllText(Ini, Encoding.GetEncoding("Shift-JIS"))
                    Assert.Contains("step1=工場", text)
                    Assert.Contains("step2=建屋の設備", text)
                    m.Close()
                    m = StartClosed(file)
                    Assert.Equal("工場", FELedger.basWinAPI.myStep1)
                    Assert.Equal("保守履歴", m.ToolStripButton8.ToolTipText)
                    Assert.Equal("建屋の設備", FELedger.basWinAPI.myInfo2)
                    Ui.OnDialog =
                        Function(f As Form) As Boolean
                            Dim o As FELedger.Frm_Option = TryCast(f, FELedger.Frm_Option)
                            If o Is Nothing Then Return False
                            Ui.OnDialog = Nothing
                            o.Step2Info.Text = ""
                            o.BeginInvoke(New MethodInvoker(Sub()
                                                                o.Button2.PerformClick()
                                                                o.Button1.PerformClick()
                                                            End Sub))
                            Return True
                        End Function
                    m.ToolStripButton13.PerformClick()
                    m.Close()
                    m = Ledger.Start(file)
                    Assert.Equal("", FELedger.basWinAPI.myInfo2 & "")
                End Sub)
        Finally
            IO.File.WriteAllBytes(Ini, kept)
        End Try
    End Sub

    ''' <summary>
    ''' 保存 refuses a blank name, one over six characters and one of digits only (full-width too),
    ''' each with its message, and writes nothing.
    ''' </summary>
    <Fact>
    Public Sub OptionsRefuseBadNames()
        Dim file As String = Ledger.Make()
        Dim kept As Byte() = IO.File.ReadAllBytes(Ini)
        Dim cases As New Dictionary(Of String, String) From {
            {"  ", "入力してください。"}, {"設備機器台帳一", "文字数が多すぎます。"}, {"１２３", "数値のみの入力は不可です。"}}
        Dim seen As New List(Of String)
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                Ui.OnDialog =
                    Function(f As Form) As Boolean
                        Dim o As FELedger.Frm_Option = TryCast(f, FELedger.Frm_Option)
                        If o Is Nothing Then Return False
                        Ui.OnDialog = Nothing
                        o.BeginInvoke(New MethodInvoker(Sub()
                                                            For Each c In cases
                                                                o.Step3Name.Text = c.Key
                                                                o.Button2.PerformClick()
                                                                seen.Add(Ui.LastShown())
                                                            Next
                                                            o.Button1.PerformClick()
                                                        End Sub))
                        Return True
                    End Function
                m.ToolStripButton13.PerformClick()
            End Sub)
        Assert.Equal(cases.Values, seen)
        Assert.Equal(kept, IO.File.ReadAllBytes(Ini))
    End Sub

    ''' <summary>オプション is refused while a child window (here the ledger window of the start) is open.</summary>
    <Fact>
    Public Sub OptionsAreRefusedWhileAWindowIsOpen()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = Ledger.Start(file)
                Ui.Pump(1500)
                Assert.NotEmpty(m.MdiChildren)
                m.ToolStripMenuItem13.PerformClick()
                Assert.Equal("開いているウィンドウを全て閉じてください。", Ui.LastShown())
                Assert.False(m.ToolStripButton13.Checked)
            End Sub)
    End Sub

    ''' <summary>ヘルプ > バージョン情報 shows the program's name and version, and OK closes it.</summary>
    <Fact>
    Public Sub AboutShowsNameAndVersion()
        Dim file As String = Ledger.Make()
        Dim info As String = Nothing
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                Ui.OnDialog =
                    Function(f As Form) As Boolean
                        Dim a As FELedger.AboutFEL = TryCast(f, FELedger.AboutFEL)
                        If a Is Nothing Then Return False
                        Ui.OnDialog = Nothing
                        info = a.Text & vbLf & a.LabelInfo.Text
                        a.OKButton.PerformClick()
                        Return True
                    End Function
                m.AboutToolStripMenuItem.PerformClick()
                Assert.False(FELedger.My.MyProject.Forms.AboutFEL.Visible)
            End Sub)
        ' My.Application.Info describes the entry assembly: FELedger.exe in the program, the runner here.
        With FELedger.My.MyProject.Application.Info
            Assert.Contains(.ProductName & vbCrLf & "バージョン " & .Version.ToString(), info)
        End With
    End Sub

    ''' <summary>
    ''' ヘルプ > 目次 / インデックス and the help button call Help.ShowHelp with FELedger.chm, which is
    ''' not part of the source: the call runs and the program goes on.
    ''' </summary>
    <Fact>
    Public Sub HelpCallsRunWithoutTheHelpFile()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                m.HelpToolStripButton.PerformClick()
                m.ContentsToolStripMenuItem.PerformClick()
                m.IndexToolStripMenuItem.PerformClick()
                Ui.Pump(300)
                Assert.True(m.Visible)
            End Sub)
    End Sub

    ''' <summary>表示 > ツール バー / ステータス バー hide the bars and show them again.</summary>
    <Fact>
    Public Sub ViewMenuHidesAndShowsTheBars()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                For Each shown As Boolean In {False, True}
                    m.ToolBarToolStripMenuItem.PerformClick()
                    m.StatusBarToolStripMenuItem.PerformClick()
                    Assert.Equal(shown, m.ToolStrip.Visible)
                    Assert.Equal(shown, m.StatusStrip.Visible)
                Next
            End Sub)
    End Sub

    ''' <summary>ウィンドウ > すべて閉じる closes every child window and releases their buttons.</summary>
    <Fact>
    Public Sub CloseAllClosesTheChildWindows()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                m.ToolStripButton2.PerformClick()
                m.ToolStripButton7.PerformClick()
                Ui.Pump(300)
                Assert.Equal(2, m.MdiChildren.Length)
                m.CloseAllToolStripMenuItem.PerformClick()
                Ui.Pump(300)
                Assert.Empty(m.MdiChildren)
                Assert.False(m.ToolStripButton2.Checked OrElse m.ToolStripButton7.Checked)
            End Sub)
    End Sub

    ''' <summary>ファイル > 終了 closes the program, saving the ledger's path and its row counts as they are now.</summary>
    <Fact>
    Public Sub ExitSavesCountsAndPath()
        Dim file As String = Ledger.Make()
        Ui.Sta(
            Sub()
                Dim m As FELedger.MDIFEL = StartClosed(file)
                Ledger.Query(file, "INSERT INTO 履歴データ (施設コード, 履歴コード) VALUES ('001', '0001')")
                m.ExitToolStripMenuItem.PerformClick()
                Ui.Pump(200)
                Assert.True(m.IsDisposed)
                Assert.Equal(file, FELedger.My.Settings.DBFile)
                Assert.Equal(1, FELedger.My.Settings.rkiDtRecCount)
            End Sub)
    End Sub
End Class
