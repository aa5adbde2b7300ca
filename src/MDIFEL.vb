' Main MDI window of a ledger application whose data sits in a password-protected Jet database
' file (.edb). It creates, opens, compacts and closes that file through one shared OleDb
' connection, and opens each child window from a toolbar button or a matching menu item. At
' startup, Load runs Set_ini, which reads item names from an INI file and then, through Frm_Menu,
' opens the last ledger and compares the current row counts of twelve tables with counts saved in
' My.Settings. Rec_Close saves those counts whenever the ledger is closed or compacted, and when
' the form is disposed. The FELerror code set by each step is appended to the status-bar error
' texts, and a session line is prepended to a Shift-JIS log file on close or when the ledger is
' switched.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Net
Imports JRO 'Microsoft Jet and Replication Objects 2.8 Library

Public Class MDIFEL
    ''' <summary>
    ''' Startup activation state read by Timer1_Tick: Load sets it to 1, the tick sets it to 2 once
    ''' the window has been brought forward, and a value of 2 stops the timer.
    ''' </summary>
    Dim MDImsgflg As Integer

    ''' <summary>
    ''' Two-digit code of the last failing step, shown after E003-, E010-, E011- or E013- in
    ''' messages: 11/12 from DB_Open, 20/21, 30/31 and 40/41 from the count checks, 51/61/71 from
    ''' the count saves; a check that fully passes resets it to Nothing.
    ''' </summary>
    Dim FELerror As String

    ''' <summary>
    ''' Database password placed in every Jet connection string, both for opening the ledger and for
    ''' compaction; it is assigned once in Load.
    ''' </summary>
    Private dpswb As String
    ''' <summary>
    ''' Session start and end times held as text and written into each log entry as
    ''' &lt;Rstart--Rend&gt;; Rstart is set only in Load, Rend at every log write.
    ''' </summary>
    Private Rstart As String
    Private Rend As String
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        'ファイル(F) > 終了(X)の操作
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the shared flgToolStripVisible flag in step with the menu check, so code reading the
    ''' flag sees the current toolbar state.
    ''' </summary>
    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        '表示(V) > ツール バー(T)の操作
        ToolStrip.Visible = ToolBarToolStripMenuItem.Checked

        flgToolStripVisible = ToolStrip.Visible
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        '表示(V) > ステータス バー(S) の操作
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        '子ウィンドウの整列制御
        ' ウィンドウ(W) > 重ねて表示(C)の操作
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        '子ウィンドウの整列制御
        ' ウィンドウ(W) > 左右に並べて表示(V)の操作
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        '子ウィンドウの整列制御
        ' ウィンドウ(W) > 上下に並べて表示(H)の操作
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '子ウィンドウの整列制御
        '子ウィンドウのアイコンを整列
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' MdiChildren returns an array snapshot, so closing each child inside the loop does not
    ''' disturb the enumeration.
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        '全ての子ウィンドウを閉じる
        ' ウィンドウ(W) > すべて閉じる(L)の操作
        Dim ChildForm As Form

        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    ''' <summary>
    ''' Runs on teardown: Rec_Close saves the ledger path and row counts, then the shared connection
    ''' is closed and disposed. Any exception, for example when no ledger was ever opened and oConn
    ''' is Nothing, is discarded so disposal finishes.
    ''' </summary>
    Private Sub MDIParent1_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Try
            Call Rec_Close()

            If oConn.State = ConnectionState.Open Then
                oConn.Close()
            End If
            oConn.Dispose()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Saves what Set_ini checks at the next start: the current ledger path and the row counts of
    ''' all twelve tables. The counts need an open oConn. Each group has its own Try, so a failure
    ''' in one group only sets FELerror (51, 61 or 71) and leaves the counts from the failing query
    ''' onward at their old values, while the later groups still run.
    ''' </summary>
    Private Sub Rec_Close()

        ' Stored before any query runs, so the path is saved even when every count query fails.
        My.Settings.DBFile = cDBpath

        'マスタ
        MastaRec_Close()

        '小分類
        MiddleRec_Close()

        'データ
        DataRec_Close()

    End Sub

    ''' <summary>
    ''' Counts the four master tables with SELECT COUNT(*) and stores each count in its own setting;
    ''' MastaRec_Check later compares against these same four settings. One command object is reused
    ''' by changing only its CommandText.
    ''' </summary>
    Private Sub MastaRec_Close()
        'マスタ
        Dim oCom As OleDbCommand
        Dim intSCtr As Integer

        Try
            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 施設マスタ"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.SisRecCount = intSCtr

            oCom.CommandText = "SELECT COUNT(*) FROM 設備マスタ"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.SetRecCount = intSCtr

            oCom.CommandText = "SELECT COUNT(*) FROM 機器マスタ"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.KkiRecCount = intSCtr

            oCom.CommandText = "SELECT COUNT(*) FROM 項目マスタ"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.KmkRecCount = intSCtr

        Catch ex As Exception
            ' Code 51 marks a failed master save; counts stored before the failing query keep
            ' their new values.
            FELerror = "51"
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the five classification and assignment tables, except that each query gets
    ''' a fresh command from oConn.
    ''' </summary>
    Private Sub MiddleRec_Close()
        '小分類
        Dim oCom As OleDbCommand
        Dim intSCtr As Integer

        Try
            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 設備小分類"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.StbRecCount = intSCtr

            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 機器小分類"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.SkbRecCount = intSCtr

            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 設備項目割当"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.StbkmRecCount = intSCtr

            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 機器項目割当"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.KkikmRecCount = intSCtr

            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 設備機器連結"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.SskRecCount = intSCtr

        Catch ex As Exception
            ' Code 61. If table sizes changed, the settings left at old values here will make
            ' MiddleRec_Check report a mismatch (E003-30) at the next start.
            FELerror = "61"
        End Try
    End Sub


    ''' <summary>
    ''' Saves the counts of the three data tables, the history table included, for DataRec_Check.
    ''' </summary>
    Private Sub DataRec_Close()
        'データ
        Dim oCom As OleDbCommand
        Dim intSCtr As Integer

        Try
            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 設備データ"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.StbdtRecCount = intSCtr

            oCom.CommandText = "SELECT COUNT(*) FROM 機器データ"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.KkidtRecCount = intSCtr

            oCom.CommandText = "SELECT COUNT(*) FROM 履歴データ"
            intSCtr = CInt(oCom.ExecuteScalar)
            My.Settings.rkiDtRecCount = intSCtr

        Catch ex As Exception
            ' Code 71 marks a failed data-table save.
            FELerror = "71"
        End Try
    End Sub


    ''' <summary>
    ''' The session is logged on close only when felCount is 1; Load resets felCount to 0 when no
    ''' log file exists, so in that case closing writes nothing.
    ''' </summary>
    Private Sub MDIFEL_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'MDIを閉じるときに呼ばれる
        If My.Settings.felCount = 1 Then
            Call MDIFEL_LogWrite(1)
        End If
    End Sub
    ''' <summary>
    ''' Builds one log entry from the host name, the chosen IP address, intSaveInfo, the session
    ''' span and the ledger name, plus an &lt;Err&gt; line when LogError is set. With wrtflg 1 the
    ''' entry is put in front of the existing file text, newest first. With any other value (2 from
    ''' the clear-log prompts) the file is rewritten with only this entry. Reading and writing use
    ''' Shift-JIS, and any exception skips the write without a message.
    ''' </summary>
    Private Sub MDIFEL_LogWrite(ByVal wrtflg As Short)

        ' Now() is converted to its string form because Rend is a String.
        Rend = Now()

        Dim wstr As String = Nothing
        Dim i As Integer
        Dim ip As IPAddress
        Dim iph As IPHostEntry
        Dim strWrite As StreamWriter
        Dim objStreamReader As StreamReader
        Dim ex As Exception

        Try
            ' The whole log is read before the writer opens, because a StreamWriter with
            ' append=False truncates the file.
            If File.Exists(LogFile) Then
                objStreamReader = New StreamReader(LogFile, System.Text.Encoding.GetEncoding("Shift-JIS"))
                wstr = objStreamReader.ReadToEnd()
                objStreamReader.Close()
            End If
            ' Resolves the local host name to pick an address to show next to it in the entry.
            iph = Dns.GetHostEntry(strHostName)
            ip = iph.AddressList(0)
            For i = 0 To iph.AddressList.Length     'LAN,wifi対応
                ip = iph.AddressList(i)
                If Len(ip.ToString) >= 7 Then
                    Exit For
                End If
            Next i
            ' append=False: the file is always rewritten in full, and the old content survives
            ' only through wstr.
            strWrite = New StreamWriter(LogFile, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            If wrtflg = 1 Then
                If LogError = Nothing Then
                    wstr = strHostName & "(" & ip.ToString & ")" & intSaveInfo & "<" & Rstart & "--" & Rend & ">" & LogDBname & vbCrLf & wstr
                Else
                    wstr = strHostName & "(" & ip.ToString & ")" & intSaveInfo & "<" & Rstart & "--" & Rend & ">" & LogDBname & vbCrLf & "<Err>" & LogError & vbCrLf & wstr
                End If
            Else
                If LogError = Nothing Then
                    wstr = strHostName & "(" & ip.ToString & ")" & intSaveInfo & "<" & Rstart & "--" & Rend & ">" & LogDBname & vbCrLf
                Else
                    wstr = strHostName & "(" & ip.ToString & ")" & intSaveInfo & "<" & Rstart & "--" & Rend & ">" & LogDBname & vbCrLf & "<Err>" & LogError & vbCrLf
                End If
            End If
            strWrite.Write(wstr)
            strWrite.Close()

        Catch ex
        End Try
    End Sub

    ''' <summary>
    ''' Startup sequence: refuses a second running instance, sizes the window, records the host, log
    ''' path and session start, then calls Set_ini to load the INI and open and check the saved
    ''' ledger. Timer1_Tick later uses the MDImsgflg set here to bring the window forward.
    ''' </summary>
    Private Sub MDIParent1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim DirPath As String

        ' GetProcessesByName includes this process, so an upper bound above 0 means at least two
        ' instances are running; this new one then exits, and End stops it at once after
        ' Application.Exit.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            'プロセスが重複して立ち上がっている
            System.Threading.Thread.Sleep(500)
            Application.Exit()
            End
        End If

        Me.Size = New Size(1166, 786)

        ' Today's date with the era designator (ggg), year, month, day and weekday name, as
        ' formatted by the current culture.
        ToolStripTextBox1.Text = Format(Now(), "ggg yyyy年M月d日 dddd")
        dpswb = "<DB_PASSWORD>"

        'hostname設定
        strHostName = Nothing
        ' The host name feeds MDIFEL_LogWrite, both as the entry prefix and for the IP lookup.
        strHostName = System.Net.Dns.GetHostName()
        'exeファイルのパス取得
        ExePath = Application.ExecutablePath
        'フォルダ名取得
        DirPath = Path.GetDirectoryName(ExePath)
        'ログファイルの作成
        LogFile = DirPath & "\Feledger00.log"
        ' The log file's presence and felCount choose MaxCount: 1000 when the log exists and
        ' felCount is 1, otherwise 4. A missing log also resets felCount to 0.
        If File.Exists(LogFile) Then
            If My.Settings.felCount = 1 Then
                MaxCount = 1000
            Else
                MaxCount = 4
            End If
        Else
            My.Settings.felCount = 0
            MaxCount = 4
        End If
        ' Only assignment of the session start, so every log entry written in this run uses the
        ' same start time.
        Rstart = Now()
        LogError = Nothing
        LogDBname = Nothing
        ' Arms the one-time activation done by Timer1_Tick.
        MDImsgflg = 1

        System.Threading.Thread.Sleep(1000)

        'セービング情報を初期化
        intSaveInfo = "0000000"

        'ini初期設定
        Call Set_ini()

        '画面のコントロール操作を許可する
        ToolStrip.Enabled = True

    End Sub


    'ini初期設定
    Private Sub Set_ini()

        ' Must run only once, because it prefixes iniFileName with the startup folder in place and
        ' a second call would prefix it twice. Any failed required INI key jumps to ERR_INI_SET
        ' (E004); otherwise the final branch opens and checks the saved ledger.
        Dim retc As Integer
        Dim strBuff As StringBuilder
        Dim cwork As String

        ' Last ledger path, as saved by Rec_Close or DB_Set.
        cDBpath = My.Settings.DBFile

        intMenuStripHigh = MenuStrip.Height
        intToolStripHigh = ToolStrip.Height
        flgToolStripVisible = ToolStrip.Visible

        'セービング情報を初期化
        Sinfo_S.arg = False
        ' Clears the shared selection codes so nothing from an earlier session carries over;
        ' DB_Open repeats this after every successful open.
        Sinfo_S.sicode = Nothing
        Sinfo_S.secode = Nothing
        Sinfo_S.kicode = Nothing

        ' The toolbar stays disabled during setup. Load re-enables it after Set_ini returns, even
        ' after an error, but the ledger buttons stay off in that case through
        ' ToolStripBtn_EnableSet(False).
        ToolStrip.Enabled = False

        WinIdx = 0

        MajoVer = Environment.OSVersion.Version.Major
        cwork = Application.StartupPath
        ' Ensures one trailing separator: C:\App becomes C:\App\ before the INI name is appended,
        ' while a root such as C:\ is left as it is.
        If cwork.EndsWith("\") = False Then
            cwork = cwork & "\"
        End If
        iniFileName = cwork & iniFileName

        ' One 256-character buffer is reused for every key, and each call overwrites its contents.
        strBuff = New StringBuilder
        strBuff.Capacity = 256

        '項目名称のinifile取得
        retc = GetPrivateProfileString("ItemName", "step1", "ＡＡ", strBuff, strBuff.Capacity, iniFileName)
        ' GetPrivateProfileString returns the number of characters copied. A missing key or file
        ' yields the full-width default (ＡＡ, ＢＢ, ...), so a 0 here means the key exists with an
        ' empty value, which is treated as a broken settings file.
        If retc <> 0 Then
            myStep1 = strBuff.ToString()
        Else
            GoTo ERR_INI_SET
        End If

        retc = GetPrivateProfileString("ItemName", "step2", "ＢＢ", strBuff, strBuff.Capacity, iniFileName)
        If retc <> 0 Then
            myStep2 = strBuff.ToString()
        Else
            GoTo ERR_INI_SET
        End If
        retc = GetPrivateProfileString("ItemName", "step3", "ＣＣ", strBuff, strBuff.Capacity, iniFileName)
        If retc <> 0 Then
            myStep3 = strBuff.ToString()
        Else
            GoTo ERR_INI_SET
        End If
        retc = GetPrivateProfileString("ItemName", "rireki", "ＤＤ", strBuff, strBuff.Capacity, iniFileName)
        If retc <> 0 Then
            myRireki = strBuff.ToString()
        Else
            GoTo ERR_INI_SET
        End If
        ' The history label from the INI prefixes 履歴 on the button tooltip and the menu item; with
        ' the default ＤＤ both read ＤＤ履歴.
        ToolStripButton8.ToolTipText = (myRireki & "履歴")   '履歴　ボタンにここ項目化
        ToolStripMenuItem8.Text = (myRireki & "履歴")   '履歴　メニュー項目化

        ' ItemInfo keys default to an empty string, so 0 is normal when a key is absent or empty
        ' and stores Nothing. Only a 0 return that leaves text in the buffer counts as an error.
        retc = GetPrivateProfileString("ItemInfo", "Step1", "", strBuff, strBuff.Capacity, iniFileName)
        If retc <> 0 Then
            myInfo1 = strBuff.ToString
        Else
            If strBuff.ToString = Nothing Then
                myInfo1 = Nothing
            Else
                GoTo ERR_INI_SET
            End If
        End If
        retc = GetPrivateProfileString("ItemInfo", "Step2", "", strBuff, strBuff.Capacity, iniFileName)
        If retc <> 0 Then
            myInfo2 = strBuff.ToString
        Else
            If strBuff.ToString = Nothing Then
                myInfo2 = Nothing
            Else
                GoTo ERR_INI_SET
            End If
        End If
        retc = GetPrivateProfileString("ItemInfo", "Step3", "", strBuff, strBuff.Capacity, iniFileName)
        If retc <> 0 Then
            myInfo3 = strBuff.ToString
        Else
            If strBuff.ToString = Nothing Then
                myInfo3 = Nothing
            Else
                GoTo ERR_INI_SET
            End If
        End If

        ' Three outcomes end in an error: no saved path (E001), the file no longer exists (E002),
        ' or the open or count check fails (E003 plus FELerror, e.g. E003-20 when a master table's
        ' row count differs from the saved one). On success the status label stays empty, which
        ' Timer1_Tick treats as the cue to open the ledger window.
        If cDBpath = Nothing Then
            Call ToolStripBtn_EnableSet(False)
            ToolStripStatusLabel3.Text = "ERROR：台帳を開いてください。(E001)"
        ElseIf Not File.Exists(cDBpath) Then
            Call ToolStripBtn_EnableSet(False)
            ToolStripStatusLabel3.Text = "ERROR：台帳を開いてください。(E002)"
        ElseIf Not Frm_Menu() Then
            Call ToolStripBtn_EnableSet(False)
            ToolStripStatusLabel3.Text = "ERROR：システムの整合性を保つため台帳を再度開いてください。(E003-" & FELerror & ")"
        End If

        Exit Sub

' Reached only by GoTo from a failed INI read, so the ledger is not opened in that case.
ERR_INI_SET:
        Call ToolStripBtn_EnableSet(False)
        ToolStripStatusLabel3.Text = "ERROR：ｾｯﾃｨﾝｸﾞﾌｧｲﾙが壊れています。(E004)"
    End Sub


    ''' <summary>
    ''' Opens cDBpath, then runs the master, classification and data count checks in that order,
    ''' stopping at the first failure; it returns True only if all three pass, and FELerror then
    ''' holds the failing step's code. A failed check leaves the connection opened by DB_Open open.
    ''' </summary>
    Private Function Frm_Menu() As Boolean

        Frm_Menu = False

        If Not DB_Open() Then
            Exit Function
        End If

        '整合性チェック
        'マスタチェック
        If Not MastaRec_Check() Then
            Exit Function
        End If

        '小分類チェック
        If Not MiddleRec_Check() Then
            Exit Function
        End If

        'データチェック
        If Not DataRec_Check() Then
            Exit Function
        End If

        Frm_Menu = True

    End Function

    ''' <summary>
    ''' Compares the current row counts of the four master tables with those saved by
    ''' MastaRec_Close. FELerror is preset to 20, so a plain mismatch returns False with 20, an
    ''' exception gives 21, and a full match clears it.
    ''' </summary>
    Private Function MastaRec_Check() As Boolean
        'マスタ
        Dim oCom As OleDbCommand
        Dim intSCtr As Integer

        MastaRec_Check = True

        FELerror = "20"

        Try
            oCom = oConn.CreateCommand

            'マスタチェック
            oCom.CommandText = "SELECT COUNT(*) FROM 施設マスタ"
            intSCtr = CInt(oCom.ExecuteScalar)
            ' Example: SisRecCount saved as 120 while the table now holds 118 rows, so the
            ' function returns False and FELerror stays 20.
            If My.Settings.SisRecCount <> intSCtr Then
                MastaRec_Check = False
                Exit Function
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 設備マスタ"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.SetRecCount <> intSCtr Then
                MastaRec_Check = False
                Exit Function
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 機器マスタ"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.KkiRecCount <> intSCtr Then
                MastaRec_Check = False
                Exit Function
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 項目マスタ"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.KmkRecCount <> intSCtr Then
                MastaRec_Check = False
                Exit Function
            End If

            FELerror = Nothing

        Catch ex As Exception
            FELerror = "21"
            MastaRec_Check = False
        End Try

    End Function

    ''' <summary>
    ''' Checks the five classification and assignment tables. Mismatches and exceptions both leave
    ''' through ERR_MIDDLE_CH, with FELerror 30 for a mismatch and 31 for an exception. The order
    ''' differs from MiddleRec_Close, but the same five settings are compared.
    ''' </summary>
    Private Function MiddleRec_Check() As Boolean
        '小分類
        Dim oCom As OleDbCommand
        Dim intSCtr As Integer

        MiddleRec_Check = True

        FELerror = "30"

        Try
            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 設備小分類"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.StbRecCount <> intSCtr Then
                GoTo ERR_MIDDLE_CH
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 機器小分類"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.SkbRecCount <> intSCtr Then
                GoTo ERR_MIDDLE_CH
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 設備機器連結"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.SskRecCount <> intSCtr Then
                GoTo ERR_MIDDLE_CH
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 設備項目割当"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.StbkmRecCount <> intSCtr Then
                GoTo ERR_MIDDLE_CH
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 機器項目割当"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.KkikmRecCount <> intSCtr Then
                GoTo ERR_MIDDLE_CH
            End If

            FELerror = Nothing

        Catch ex As Exception
            FELerror = "31"
            GoTo ERR_MIDDLE_CH
        End Try
        ' Success path: skips the label so the function keeps its initial True.
        Exit Function

ERR_MIDDLE_CH:
        MiddleRec_Check = False
        Exit Function

    End Function

    ''' <summary>
    ''' Same check for the three data tables, with code 40 for a mismatch and 41 for an exception.
    ''' </summary>
    Private Function DataRec_Check() As Boolean
        'データ
        Dim oCom As OleDbCommand
        Dim intSCtr As Integer

        DataRec_Check = True

        FELerror = "40"

        Try
            oCom = oConn.CreateCommand
            oCom.CommandText = "SELECT COUNT(*) FROM 設備データ"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.StbdtRecCount <> intSCtr Then
                DataRec_Check = False
                Exit Function
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 機器データ"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.KkidtRecCount <> intSCtr Then
                DataRec_Check = False
                Exit Function
            End If

            oCom.CommandText = "SELECT COUNT(*) FROM 履歴データ"
            intSCtr = CInt(oCom.ExecuteScalar)
            If My.Settings.rkiDtRecCount <> intSCtr Then
                DataRec_Check = False
                Exit Function
            End If

            FELerror = Nothing

        Catch ex As Exception
            FELerror = "41"
            DataRec_Check = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Each toolbar button and its matching menu item call _ToolStrip_Select with the same number,
    ''' so both go through one open and close path.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Call _ToolStrip_Select(1)
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Call _ToolStrip_Select(2)
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Call _ToolStrip_Select(3)
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Call _ToolStrip_Select(4)
    End Sub
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Call _ToolStrip_Select(5)
    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Call _ToolStrip_Select(6)
    End Sub
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        Call _ToolStrip_Select(7)
    End Sub
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Call _ToolStrip_Select(8)
    End Sub
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        Call _ToolStrip_Select(9)
    End Sub
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        Call _ToolStrip_Select(10)
    End Sub
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        Call _ToolStrip_Select(11)
    End Sub
    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
        Call _ToolStrip_Select(12)
    End Sub
    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
        Call _ToolStrip_Select(13)
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Call _ToolStrip_Select(2)
    End Sub
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Call _ToolStrip_Select(3)
    End Sub
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Call _ToolStrip_Select(4)
    End Sub
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Call _ToolStrip_Select(5)
    End Sub
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Call _ToolStrip_Select(6)
    End Sub
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Call _ToolStrip_Select(7)
    End Sub
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Call _ToolStrip_Select(8)
    End Sub
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Call _ToolStrip_Select(9)
    End Sub

    Private Sub ToolStripMenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem13.Click
        Call _ToolStrip_Select(13)
    End Sub
    ''' <summary>
    ''' The New and Open menu items map to 10 and 11, the same numbers as their toolbar buttons.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Call _ToolStrip_Select(10)
    End Sub
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Call _ToolStrip_Select(11)
    End Sub

    ''' <summary>
    ''' Closing the ledger has no toolbar button, so number 14 is reached only from this menu item.
    ''' </summary>
    Private Sub CloseAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAsToolStripMenuItem.Click
        '台帳を閉じる
        Call _ToolStrip_Select(14)
    End Sub

    ''' <summary>
    ''' Central dispatcher: 1 toggles the ledger window's left panel, 2 to 9 open, activate or close
    ''' one child window each, 10 creates a ledger, 11 opens one, 12 compacts the current one, 13
    ''' shows the options and 14 closes the ledger. A button's Checked state doubles as the record
    ''' that its window is open, and mdiWindow_OpenCheck relies on it. Timer1_Tick also calls this
    ''' with 7.
    ''' </summary>
    Public Sub _ToolStrip_Select(ByVal SelectNo As Integer)
        Dim DirPath As String
        Dim DBcom As String
        Dim dlgSS As SaveFileDialog
        Dim dlgOF As OpenFileDialog

        Select Case SelectNo
            Case 1 'ToolStripButton1_Click
                '※選択画面追加のため、ツリーの表示/非表示はグレーアウト
                If ToolStripButton1.Checked Then
                    ToolStripButton1.Checked = False
                    Frm_Setubi.PanelLeft.Visible = False
                    Frm_Setubi.Splitter1.Visible = False
                    If Frm_Setubi.WindowState = FormWindowState.Maximized Then '左パネルの幅だけフォームとツールバーとステータスバーを広げる
                        Frm_Setubi.Size = New Size(Frm_Setubi.Width - Frm_Setubi.PanelLeft.Width, Frm_Setubi.Height)
                        Me.Size = New Size(Me.Width - Frm_Setubi.PanelLeft.Width, Me.Height)
                    Else
                        Frm_Setubi.Size = New Size(Frm_Setubi.Width - Frm_Setubi.PanelLeft.Width, Frm_Setubi.Height)
                    End If
                Else
                    ToolStripButton1.Checked = True
                    Frm_Setubi.Splitter1.Visible = True
                    Frm_Setubi.PanelLeft.Visible = True
                    If Frm_Setubi.WindowState = FormWindowState.Maximized Then '左パネルの幅だけフォームとツールバーとステータスバーを狭める
                        Frm_Setubi.Size = New Size(Frm_Setubi.Width + Frm_Setubi.PanelLeft.Width, Frm_Setubi.Height)
                        Me.Size = New Size(Me.Width + Frm_Setubi.PanelLeft.Width, Me.Height)
                    Else
                        Frm_Setubi.Size = New Size(Frm_Setubi.Width + Frm_Setubi.PanelLeft.Width, Frm_Setubi.Height)
                    End If
                End If

            Case 2 'ToolStripButton2_Click     (Masta0)            大分類登録
                ' Checked means Frm_Masta0 is open: clicking again closes it only when it is the
                ' active child, and otherwise brings it to the front. Unchecked means it is
                ' closed: it is attached to this MDI parent and shown, and its menu item is
                ' disabled so the menu cannot open it a second time. Cases 3 to 9 repeat this
                ' pattern for their own forms.
                If ToolStripButton2.Checked Then
                    If Me.ActiveMdiChild.Name = "Frm_Masta0" Then
                        ToolStripButton2.Checked = False
                        ToolStripMenuItem2.Enabled = True
                        Frm_Masta0.Close()
                    Else
                        Frm_Masta0.Activate() 'アクティブに持っていく
                    End If
                Else
                    Frm_Masta0.MdiParent = Me 'Form1 MDI親を設定する
                    ToolStripButton2.Checked = True
                    ToolStripMenuItem2.Enabled = False
                    Frm_Masta0.Show()
                End If

            Case 3 'ToolStripButton3_Click     (Masta1)            中カテゴリ登録
                If ToolStripButton3.Checked Then
                    If Me.ActiveMdiChild.Name = "Frm_Masta1" Then
                        ToolStripButton3.Checked = False
                        ToolStripMenuItem3.Enabled = True
                        Frm_Masta1.Close()
                    Else
                        Frm_Masta1.Activate() 'アクティブに持っていく
                    End If
                Else
                    Frm_Masta1.MdiParent = Me 'Form1 MDI親を設定する
                    ToolStripButton3.Checked = True
                    ToolStripMenuItem3.Enabled = False
                    Frm_Masta1.Show()
                End If

            Case 4 'ToolStripButton4_Click    (KFormat)            項目作成
                If ToolStripButton4.Checked Then
                    If Me.ActiveMdiChild.Name = "Frm_KFormat" Then
                        ToolStripButton4.Checked = False
                        ToolStripMenuItem4.Enabled = True
                        Frm_KFormat.Close()
                    Else
                        Frm_KFormat.Activate() 'アクティブに持っていく
                    End If
                Else
                    Frm_KFormat.MdiParent = Me 'Form1 MDI親を設定する
                    ToolStripButton4.Checked = True
                    ToolStripMenuItem4.Enabled = False
                    Frm_KFormat.Show()
                End If

            Case 5 'ToolStripButton5_Click        (KAlloc)            項目割当
                If ToolStripButton5.Checked Then
                    If Me.ActiveMdiChild.Name = "Frm_KAlloc" Then
                        ToolStripButton5.Checked = False
                        ToolStripMenuItem5.Enabled = True
                        Frm_KAlloc.Close()
                    Else
                        Frm_KAlloc.Activate() 'アクティブに持っていく
                    End If
                Else
                    Frm_KAlloc.MdiParent = Me 'Form1 MDI親を設定する
                    ToolStripButton5.Checked = True
                    ToolStripMenuItem5.Enabled = False
                    Frm_KAlloc.Show()
                End If

            Case 6 'ToolStripButton6_Click                (TreeKou)            関連付け
                If ToolStripButton6.Checked Then
                    If Me.ActiveMdiChild.Name = "Frm_TreeKou" Then
                        ToolStripButton6.Checked = False
                        ToolStripMenuItem6.Enabled = True
                        Frm_TreeKou.Close()
                    Else
                        Frm_TreeKou.Activate() 'アクティブに持っていく
                    End If
                Else
                    Frm_TreeKou.MdiParent = Me 'Form1 MDI親を設定する
                    ToolStripButton6.Checked = True
                    ToolStripMenuItem6.Enabled = False
                    Frm_TreeKou.Show()
                End If

            ' Also reached from Timer1_Tick at startup, with FormStateMax set, when the saved
            ' ledger opened without error.
            Case 7 'ToolStripButton7_Click                (Setubi)            台帳
                If ToolStripButton7.Checked Then
                    If Me.ActiveMdiChild.Name = "Frm_Setubi" Then
                        ToolStripButton7.Checked = False
                        ToolStripMenuItem7.Enabled = True
                        Frm_Setubi.Close()
                    Else
                        Frm_Setubi.Activate() 'アクティブに持っていく
                    End If
                Else
                    Frm_Setubi.MdiParent = Me 'Form1 MDI親を設定する
                    ToolStripButton7.Checked = True
                    ToolStripMenuItem7.Enabled = False
                    Frm_Setubi.Show()
                End If

            Case 8 'ToolStripButton8_Click                (Rireki)            履歴
                If ToolStripButton8.Checked Then
                    If Me.ActiveMdiChild.Name = "Frm_Rireki" Then
                        ToolStripButton8.Checked = False
                        ToolStripMenuItem8.Enabled = True
                        Frm_Rireki.Close()
                    Else
                        Frm_Rireki.Activate() 'アクティブに持っていく
                    End If
                Else
                    Frm_Rireki.MdiParent = Me 'Form1 MDI親を設定する
                    ToolStripButton8.Checked = True
                    ToolStripMenuItem8.Enabled = False
                    Frm_Rireki.Show()
                End If

            Case 9 'ToolStripButton9_Click                (Search)            検索
                If ToolStripButton9.Checked Then
                    If Me.ActiveMdiChild.Name = "Frm_Search" Then
                        ToolStripButton9.Checked = False
                        ToolStripMenuItem9.Enabled = True
                        Frm_Search.Close()
                    Else
                        Frm_Search.Activate() 'アクティブに持っていく
                    End If
                Else
                    Frm_Search.MdiParent = Me 'Form1 MDI親を設定する
                    ToolStripButton9.Checked = True
                    ToolStripMenuItem9.Enabled = False
                    Frm_Search.Show()
                End If

            ' Ignored while the splash screen exists; otherwise all child windows must be closed
            ' first. The button stays pressed and the menu item disabled while the dialog is up,
            ' and both are restored whatever the dialog result.
            Case 10
                If Not SplashScreen1.Created Then
                    If mdiWindow_OpenCheck() Then

                        ToolStripButton10.Checked = True    'ボタンが押されたままにしておく
                        NewToolStripMenuItem.Enabled = False    '台帳選択ツールメニュー
                        ToolStripStatusLabel.Text = Nothing

                        dlgSS = New SaveFileDialog

                        dlgSS.Filter = "台帳ファイル (*.edb)|*.edb"
                        ' CheckFileExists False lets the user name a file that does not yet exist;
                        ' DB_Make itself rejects an existing one (E007-01).
                        dlgSS.CheckFileExists = False
                        dlgSS.CheckPathExists = True

                        ' Starts in the last ledger folder only when a ledger path is shown in the
                        ' status bar and that folder still exists.
                        If ToolStripStatusLabel1.Text <> Nothing And FolderName <> Nothing Then
                            If Directory.Exists(FolderName) Then
                                dlgSS.InitialDirectory = FolderName
                            End If
                        End If

                        If dlgSS.ShowDialog() = DialogResult.OK Then
                            'DBの空ファイルを指定場所にコピーする
                            Call DB_Make(dlgSS.FileName)
                        End If
                        dlgSS.Dispose()

                        ToolStripButton10.Checked = False    'ボタンを離す
                        NewToolStripMenuItem.Enabled = True
                    End If
                    ' Restores the wait cursor set by mdiWindow_OpenCheck.
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If


            ' Same flow as case 10 with an open dialog; CheckFileExists True makes DB_Change
            ' normally receive an existing file.
            Case 11 'ToolStripButton11_Click        台帳
                If Not SplashScreen1.Created Then
                    If mdiWindow_OpenCheck() Then
                        ToolStripButton11.Checked = True    'ボタンが押されたままにしておく
                        OpenToolStripMenuItem.Enabled = False

                        dlgOF = New OpenFileDialog

                        dlgOF.Filter = "台帳ファイル (*.edb)|*.edb"
                        dlgOF.CheckFileExists = True
                        dlgOF.CheckPathExists = True

                        If FolderName <> Nothing Then
                            If Directory.Exists(FolderName) Then
                                dlgOF.InitialDirectory = FolderName
                            End If
                        End If

                        If dlgOF.ShowDialog(Me) = DialogResult.OK Then

                            'DBの読み込み
                            Call DB_Change(dlgOF.FileName)

                        End If
                        dlgOF.Dispose()

                        ToolStripButton11.Checked = False    'ボタンを離す
                        OpenToolStripMenuItem.Enabled = True
                    End If
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If


            ' Compaction needs msjro.dll, the JRO library that DB_Mente uses. Its presence is
            ' checked under the system drive, e.g. C: plus \Program Files\Common
            ' Files\System\ado\msjro.dll. Without it, only the log-clearing prompt is offered.
            Case 12 'ToolStripButton12_Click    'データベース修復
                ToolStripButton12.Checked = True
                If MessageBox.Show("現在の台帳を最適化しますか？", "台帳の最適化", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                    'msjro.dllの存在チェック後
                    DirPath = Environment.GetEnvironmentVariable("SystemDrive")
                    DBcom = "\Program Files\Common Files\System\ado\msjro.dll"
                    DBcom = DirPath & DBcom

                    If File.Exists(DBcom) Then

                        If mdiWindow_OpenCheck() Then
                            ToolStripButton12.Checked = True

                            ToolStrip.Enabled = False
                            DB_Mente()
                            ' Clearing the log calls MDIFEL_LogWrite(2), which rewrites the file
                            ' with only the current session entry.
                            If MessageBox.Show("ﾛｸﾞﾌｧｲﾙをｸﾘｱしますか?", "台帳修復", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Call MDIFEL_LogWrite(2)
                            End If
                            ToolStrip.Enabled = True

                            ToolStripButton12.Checked = False
                        End If
                    Else
                        If MessageBox.Show("ﾛｸﾞﾌｧｲﾙをｸﾘｱしますか?", "台帳修復", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Call MDIFEL_LogWrite(2)
                        End If

                    End If
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If
                ' Runs on every path, including No at the first prompt, so the button never stays
                ' pressed.
                ToolStripButton12.Checked = False    'ボタンを離す

            ' The options dialog is modal, so the history tooltip is rebuilt from myRireki only
            ' after the dialog has closed.
            Case 13 'ToolStripButton13_Click
                If ToolStripButton13.Checked Then
                    ToolStripButton13.Checked = False
                    Frm_Option.Close()
                Else
                    If mdiWindow_OpenCheck() Then
                        ToolStripButton13.Checked = True
                        Frm_Option.ShowDialog(Me)
                        ToolStripButton8.ToolTipText = (myRireki & "履歴")
                    End If
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If

            ' Closes the ledger. Buttons are disabled first, Rec_Close saves the path and row
            ' counts while the connection is still open, and then the connection is closed and the
            ' path, folder and status texts are cleared. If no connection is open, the user is
            ' told to open a ledger instead.
            Case 14
                If mdiWindow_OpenCheck() Then
                    CloseAsToolStripMenuItem.Enabled = False

                    Call ToolStripBtn_EnableSet(False)

                    Call Rec_Close()

                    Try
                        If oConn.State = ConnectionState.Open Then
                            oConn.Close()
                            ' Rec_Close runs again on disposal and stores cDBpath as DBFile, so
                            ' after this the saved path is cleared at exit and the next start
                            ' reports E001 unless another ledger is opened first.
                            cDBpath = Nothing
                            FolderName = Nothing
                            ToolStripStatusLabel1.Text = cDBpath
                            ToolStripStatusLabel2.Text = Nothing
                            ToolStripStatusLabel3.Text = "台帳を開いてください。"
                            MessageBox.Show("台帳を閉じました。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("台帳を開いてください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Catch ex As Exception
                        MessageBox.Show("台帳を開いてください。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                    Call ToolStripBtn_EnableSet(False)

                End If

                Me.Cursor = System.Windows.Forms.Cursors.Default

        End Select


    End Sub

    ''' <summary>
    ''' Returns False with a warning when any of buttons 1 to 10 is checked, meaning a child window,
    ''' the panel toggle or the new-ledger dialog is active. It switches to the wait cursor on entry
    ''' and resets it only on failure, so every caller restores the default cursor itself.
    ''' </summary>
    Private Function mdiWindow_OpenCheck() As Boolean
        Dim xs(10) As Boolean
        Dim i As Int16

        mdiWindow_OpenCheck = True

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor  '砂時計カーソル

        'MDIウィンドウが開かれているかを確認します
        xs(0) = ToolStripButton1.Checked
        xs(1) = ToolStripButton2.Checked
        xs(2) = ToolStripButton3.Checked
        xs(3) = ToolStripButton4.Checked
        xs(4) = ToolStripButton5.Checked
        xs(5) = ToolStripButton6.Checked
        xs(6) = ToolStripButton7.Checked
        xs(7) = ToolStripButton8.Checked
        xs(8) = ToolStripButton9.Checked
        xs(9) = ToolStripButton10.Checked

        ' Stops at the first checked button, so only one warning is shown.
        For i = 0 To 9
            If xs(i) = True Then
                'MDIが開かれている場合は警告を表示し関数を抜ける
                mdiWindow_OpenCheck = False
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MessageBox.Show("開いているウィンドウを全て閉じてください。", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Buttons 10, 11 and 13 (new, open, options) are left alone, so a ledger can still be created
    ''' or opened while the others are disabled.
    ''' </summary>
    Private Sub ToolStripBtn_EnableSet(ByVal SetBoolean As Boolean)

        ToolStripButton1.Enabled = SetBoolean
        ToolStripButton2.Enabled = SetBoolean
        ToolStripButton3.Enabled = SetBoolean
        ToolStripButton4.Enabled = SetBoolean
        ToolStripButton5.Enabled = SetBoolean
        ToolStripButton6.Enabled = SetBoolean
        ToolStripButton7.Enabled = SetBoolean
        ToolStripButton8.Enabled = SetBoolean
        ToolStripButton9.Enabled = SetBoolean
        ToolStripButton12.Enabled = SetBoolean
    End Sub

    ''' <summary>
    ''' Creates a ledger by copying the template SBase.ori from the application folder to the chosen
    ''' path, then offers to switch to it through DB_Set. Each failure shows its own E007 code and
    ''' leaves the current ledger open. FolderName is updated even when the user declines the
    ''' switch.
    ''' </summary>
    Private Sub DB_Make(ByVal DBfile As String)
        ' DBファイルの空ファイルを作成する
        Dim DBName As String
        Dim DBMsg As String
        Dim DBCopy As String
        Dim ex As Exception

        ' Rejects an empty name and the path of the ledger already in use.
        If IsNothing(DBfile) Or DBfile = Nothing Then Exit Sub
        If cDBpath = DBfile Then Exit Sub

        If File.Exists(DBfile) Then
            MessageBox.Show("台帳ファイル[ " & DBfile & " ]は既に存在しています。(E007-01)", "新規作成", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        FolderName = Path.GetDirectoryName(DBfile)
        DBName = Path.GetFileNameWithoutExtension(DBfile)
        ' RTrim also catches names made only of spaces, such as a file chosen as '   .edb'.
        If RTrim(DBName) = Nothing Then
            MessageBox.Show("新しい台帳の作成に失敗しました。(E007-02)", "新規作成", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor     'カーソル　ワ－クに変更

        Try
            DBCopy = My.Application.Info.DirectoryPath & "\SBase.ori"  '空ファイル

            FileCopy(DBCopy, DBfile)
        Catch ex
            MessageBox.Show("新しい台帳の作成に失敗しました。(E007-03)", "新規作成", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = System.Windows.Forms.Cursors.Default     'カーソルを元に戻す
            Exit Sub
        End Try

        ' Confirms that the copy actually produced the file before offering it.
        If Not File.Exists(DBfile) Then
            MessageBox.Show("新しい台帳の作成に失敗しました。(E007-04)", "新規作成", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = System.Windows.Forms.Cursors.Default     'カーソルを元に戻す
            Exit Sub
        End If

        DBMsg = "新しい台帳[" & DBName & "]を作成しました。" & vbCrLf & "現在の台帳を変更しますか？"
        If MessageBox.Show(DBMsg, "新規作成", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' cDBpath is set before DB_Set because DB_Open reads it; DB_Set first logs the
            ' previous ledger's session.
            cDBpath = DBfile
            '開く前のログを書き込み

            If Not DB_Set() Then
                Me.Cursor = System.Windows.Forms.Cursors.Default     'カーソルを元に戻す
                Exit Sub
            End If
            LogError = Nothing
            ' DB_Open has already set this, so the next log entry carries the new name.
            LogDBname = DBName

            ' Button 1, the panel toggle, is turned off again after DB_Open enabled it with the
            ' other ledger buttons.
            ToolStripButton1.Enabled = False
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default     'カーソルを元に戻す
    End Sub

    ''' <summary>
    ''' Switches to an existing .edb file after the user confirms; DB_Set opens it, and the
    ''' row-count checks run by Set_ini are not applied to a file opened this way.
    ''' </summary>
    Private Sub DB_Change(ByVal DBfile As String)
        ' DBファイルを変更する
        Dim DBName As String
        Dim DBextname As String
        Dim DBMsg As String

        If IsNothing(DBfile) Or DBfile = Nothing Then Exit Sub

        If Not File.Exists(DBfile) Then
            MessageBox.Show("選択された台帳がみつかりません。(E008-01)", "台帳選択", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        FolderName = Path.GetDirectoryName(DBfile)
        DBName = Path.GetFileNameWithoutExtension(DBfile)
        DBextname = Path.GetExtension(DBfile)
        If RTrim(DBName) = Nothing Then
            MessageBox.Show("選択した台帳の読み込みに失敗しました。(E008-02)", "台帳選択", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The extension must equal .edb as returned by Path.GetExtension.
        If DBextname <> ".edb" Then
            MessageBox.Show("選択した台帳の読み込みに失敗しました。(E008-03)", "台帳選択", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If Not File.Exists(DBfile) Then
            MessageBox.Show("選択した台帳の読み込みに失敗しました。(E008-04)", "台帳選択", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor     'カーソル　ワ－クに変更

        'この選択でよいかの確認を求める
        DBMsg = "現在の台帳を選択した台帳[" & DBName & "]" & vbCrLf & "に変更しますか？"

        If MessageBox.Show(DBMsg, "台帳選択", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Set before DB_Set, because DB_Open reads the new path from cDBpath.
            cDBpath = DBfile
            '開く前のログを書き込み

            Call DB_Set()
            LogError = Nothing

            ToolStripButton1.Enabled = False
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default     'カーソルを元に戻す


    End Sub


    'データベース最適化
    Public Sub DB_Mente()
        ' Compacts the current ledger with JRO: it saves the row counts, closes oConn, compacts
        ' the file into a temp path, copies the result over the original and reopens it. It fails
        ' with E009 when no connection is open. The counts saved first stay valid for the next
        ' start, since compaction keeps the rows.
        Dim strSorce As String
        Dim jro As New JetEngine
        strSorce = "Provider=Microsoft.Jet.OLEDB.4.0;"
        Dim strCon1 As String
        Dim strCon2 As String
        ' GetTempFileName creates an empty file; it is deleted before compaction because
        ' CompactDatabase needs a destination that does not yet exist.
        Dim tmp As String = Path.GetTempFileName 'ファイルを一時的に格納する
        Dim ex1 As Exception
        Dim ex3 As Exception

        '台帳を開いたままmsjro.dllが存在するときの処理        
        Try
            '圧縮するためのDBに接続されていたら切る
            If oConn.State = ConnectionState.Open Then '開いている
                Call Rec_Close() 'Recordcountの書き込み
                oConn.Close()           '閉じる
            Else
                Call ToolStripBtn_EnableSet(False)
                MessageBox.Show("台帳の最適化に失敗しました。(E009-01)" & vbCrLf, "台帳修復", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Catch ex1
            Call ToolStripBtn_EnableSet(False)
            MessageBox.Show("台帳の最適化に失敗しました。(E009-02)" & vbCrLf & ex1.Message, "台帳修復", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        File.Delete(tmp)  '一時的に利用していたものFileを削除する
        ' The source is opened in Share Exclusive mode for compaction, and the destination gets
        ' the same password so DB_Open can open the copy afterwards.
        strCon1 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cDBpath & ";Jet OLEDB:Database Password=" & dpswb & ";Mode=Share Exclusive"
        strCon2 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & tmp & ";Jet OLEDB:Database Password=" & dpswb
        Try
            jro.CompactDatabase(strCon1, strCon2)

            '元の場所にコピーする
            File.Copy(tmp, cDBpath, True)

            ' Reported once the copy succeeded, before the reopen below.
            MessageBox.Show("台帳の最適化が完了しました。", "台帳修復", MessageBoxButtons.OK, MessageBoxIcon.Information)

            '再度台帳ファイルを開く
            If Not DB_Open() Then
                ' Reopen failed after a successful compaction: the file has been replaced but no
                ' connection is open, so the ledger buttons are disabled and E010 is shown.
                Call ToolStripBtn_EnableSet(False)
                ToolStripStatusLabel3.Text = "ERROR：選択した台帳の読み込みに失敗しました。(E010-" & FELerror & ")"
                Exit Sub
            End If

        Catch ex3
            ' Error path: removes the temp file. The original is overwritten only by File.Copy,
            ' which runs after a successful compaction.
            If File.Exists(tmp) Then '一時的に利用していたものFileを削除する
                File.Delete(tmp)
            End If
            MessageBox.Show("台帳の最適化に失敗しました。(E011-" & FELerror & ")" & vbCrLf & ex3.Message, "台帳修復", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the connection to cDBpath: closes any open connection, logs the previous ledger's
    ''' session while LogDBname still holds its name, opens the new file and saves its path as
    ''' DBFile. On failure it returns False with E012 or E013 plus FELerror in the status bar.
    ''' </summary>
    Private Function DB_Set() As Boolean
        Dim ex As Exception

        DB_Set = False

        If oConn IsNot Nothing AndAlso oConn.State = ConnectionState.Open Then '開いている
            Try
                oConn.Close()           '閉じる
            Catch ex
                Call ToolStripBtn_EnableSet(False)
                ToolStripStatusLabel3.Text = "ERROR：システムの整合性を保つため台帳を再度開いてください。(E012)"
                GoTo ERR_DB_SET
            End Try
        End If

        '開く前のログを書き込み
        If LogDBname <> Nothing Then Call MDIFEL_LogWrite(1)

        ' DB_Open overwrites LogDBname, so the log write above has to come first.
        If Not DB_Open() Then
            Call ToolStripBtn_EnableSet(False)
            ToolStripStatusLabel3.Text = "ERROR：選択した台帳の読み込みに失敗しました。(E013-" & FELerror & ")"
            GoTo ERR_DB_SET
        End If

        ' Saved only on success, so a failed open leaves the previous DBFile in the settings.
        My.Settings.DBFile = cDBpath

        DB_Set = True

' Shared exit for both failures, where DB_Set keeps its initial False.
ERR_DB_SET:

    End Function

    ''' <summary>
    ''' Opens a new OleDbConnection to cDBpath with the ledger password, updates the status labels
    ''' and LogDBname, enables the ledger buttons and resets the shared selection. It returns False
    ''' with FELerror 11 when the path has no file name and 12 when Jet cannot open the file. The
    ''' labels are set before the open, so they show the path even when opening fails.
    ''' </summary>
    Private Function DB_Open() As Boolean

        Dim DBpasch As String
        Dim dbname As String
        Dim oCom As OleDbCommand

        DB_Open = False

        ' The remembered folder becomes the starting directory of later new and open dialogs.
        FolderName = Path.GetDirectoryName(cDBpath)

        dbname = Path.GetFileNameWithoutExtension(cDBpath)
        If dbname = Nothing Then
            FELerror = "11"
            Exit Function
        End If

        ToolStripStatusLabel1.Text = cDBpath
        ToolStripStatusLabel2.Text = dbname
        ToolStripStatusLabel3.Text = Nothing
        CloseAsToolStripMenuItem.Enabled = True
        LogDBname = dbname

        Try
            DBpasch = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & cDBpath & ";Jet OLEDB:Database Password=" & dpswb
            ' A fresh connection object replaces oConn on every call; DB_Set and DB_Mente close
            ' the old one before calling this.
            oConn = New OleDbConnection()
            oCom = New OleDbCommand()

            oConn.ConnectionString = DBpasch
            oCom.Connection = oConn

            oConn.Open()
            Call ToolStripBtn_EnableSet(True)

        Catch ex As Exception
            FELerror = "12"
            Exit Function
        End Try

        DB_Open = True

        ' Clears the shared selection and Sinfo_R, so no selection from the previous ledger
        ' carries over.
        Sinfo_S.arg = False
        Sinfo_S.sicode = Nothing
        Sinfo_S.secode = Nothing
        Sinfo_S.kicode = Nothing
        Sinfo_R = Nothing

    End Function

    ''' <summary>
    ''' One-time startup activation. While MDImsgflg is 1 it forces this window to the foreground,
    ''' and if Set_ini left no error text it opens the ledger window maximized. When the foreground
    ''' and active windows already match, it waits for later ticks until the splash screen is gone.
    ''' Setting the flag to 2 makes the second If drop TopMost and stop the timer in the same tick,
    ''' so TopMost is held only briefly.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim aw As IntPtr
        Dim fw As IntPtr

        If MDImsgflg = 1 Then
            fw = GetForegroundWindow()
            aw = GetActiveWindow()
            If fw <> aw Then
                SetForceForegroundWindow(Handle)
                ' An empty or blank error label means the saved ledger opened and passed the
                ' row-count checks.
                If Trim(ToolStripStatusLabel3.Text) = Nothing Then
                    FormStateMax = True  'ボタン開かない場合最大化する
                    _ToolStrip_Select(7)
                End If
                TopMost = True
                Activate()
                MDImsgflg = 2
            Else
                If Not SplashScreen1.Created Then
                    SetForceForegroundWindow(Handle)
                    If Trim(ToolStripStatusLabel3.Text) = Nothing Then
                        FormStateMax = True  'ボタン開かない場合最大化する
                        _ToolStrip_Select(7)
                    End If
                    TopMost = True
                    Activate()
                    MDImsgflg = 2
                End If
            End If
        End If

        If MDImsgflg = 2 Then
            TopMost = False
            Timer1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Shown modally with this form as owner.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        'ヘルプ(H) > バージョン情報(A)...の操作
        AboutFEL.ShowDialog(Me)
    End Sub


    ''' <summary>
    ''' Passes a new Control as the required parent argument; the help file is given by name only,
    ''' with no folder.
    ''' </summary>
    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        'ヘルプボタンの操作
        Help.ShowHelp(New Control(), "FELedger.chm", HelpNavigator.TableOfContents)
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        'ヘルプ(H) > 目次(C)の操作
        Help.ShowHelp(New Control(), "FELedger.chm", HelpNavigator.TableOfContents)
    End Sub

    ''' <summary>
    ''' Opens the index page of the same help file.
    ''' </summary>
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        'ヘルプ(H) > インデックス(I)...の操作
        Help.ShowHelpIndex(New Control, "FELedger.chm")
    End Sub


    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'ヘルプ(H) > 検索(S)...の操作
        Help.ShowHelp(New Control, "FELedger.chm", HelpNavigator.KeywordIndex, "オプション")
    End Sub

End Class
