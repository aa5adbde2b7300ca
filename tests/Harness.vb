Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs program code on an STA thread with a message loop, answers the message boxes it shows
''' (recording their texts), and makes ledgers from SBase.ori as 新規作成 does.
''' </summary>
Public Module Ui
    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly answers As New Queue(Of DialogResult)
    ''' <summary>Called with each other modal form that is open; returns True when it closed it.</summary>
    Public OnDialog As Func(Of Form, Boolean)

    Public Sub Sta(ByVal body As Action)
        Dim err As Exception = Nothing
        Shown.Clear()
        answers.Clear()
        OnDialog = Nothing
        Dim t As New Thread(
            Sub()
                ' An exception in an event handler would only be printed by the message loop: fail with it.
                AddHandler Application.ThreadException, Sub(o, ev) If err Is Nothing Then err = ev.Exception
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 40}
                AddHandler timer.Tick, AddressOf Tick
                timer.Start()
                Try
                    body()
                Catch ex As Exception
                    If err Is Nothing Then err = ex
                End Try
                timer.Stop()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    f.Dispose()
                Next
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
    End Sub

    ''' <summary>Queues the answers given to the next message boxes; an unqueued box gets OK.</summary>
    Public Sub Answer(ByVal ParamArray results As DialogResult())
        For Each r As DialogResult In results
            answers.Enqueue(r)
        Next
    End Sub

    ''' <summary>Lets the message loop run for a while, so timers and posted events happen.</summary>
    Public Sub Pump(Optional ByVal ms As Integer = 200)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do While Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Shown.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
                Exit For
            ElseIf f.Modal AndAlso OnDialog IsNot Nothing AndAlso OnDialog(f) Then
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Answers the next file dialog (open or save) with the given path, as a user types it into
    ''' the file name box; Nothing cancels it.
    ''' </summary>
    Public Sub PickFile(ByVal file As String)
        OnDialog =
            Function(f As Form) As Boolean
                If f.GetType().FullName <> "System.Windows.Forms.CommonDialog+DialogForm" Then Return False
                OnDialog = Nothing
                If file Is Nothing Then
                    f.DialogResult = DialogResult.Cancel
                    Return True
                End If
                Dim all As List(Of Control) = Flatten(f)
                Dim nameLabel As Control = all.First(Function(c) TypeOf c Is Label AndAlso c.Text = "File name:")
                Dim box As Control = all.First(Function(c) TypeOf c Is ComboBox AndAlso Math.Abs(c.Top - nameLabel.Top) < 8)
                box.Text = file
                ' Clicked after this tick, so a box the click shows (overwrite?) is answered too.
                Dim ok As Button = CType(all.First(Function(c) TypeOf c Is Button AndAlso (c.Text = "Open" OrElse c.Text = "Save")), Button)
                f.BeginInvoke(New MethodInvoker(AddressOf ok.PerformClick))
                Return True
            End Function
    End Sub

    Public Function Flatten(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each x As Control In c.Controls
            all.Add(x)
            all.AddRange(Flatten(x))
        Next
        Return all
    End Function

    ''' <summary>Answers the print, page setup and preview dialogs with OK (the preview is closed
    ''' once it has been shown a while); records the dialogs' types, a preview that shows no page as
    ''' "PrintPreviewDialog (blank)".</summary>
    Public Sub OkDialogs(ByVal seen As List(Of String))
        Dim shownAt As New Dictionary(Of Form, Date)
        OnDialog =
            Function(f As Form) As Boolean
                If Not shownAt.ContainsKey(f) Then
                    shownAt(f) = Now
                    seen.Add(f.GetType().Name)
                End If
                If TypeOf f Is PrintPreviewDialog Then
                    If Now < shownAt(f).AddMilliseconds(1500) Then Return False
                    shownAt.Remove(f)
                    If Not PageShown(CType(f, PrintPreviewDialog)) Then seen(seen.LastIndexOf("PrintPreviewDialog")) &= " (blank)"
                    f.Close()
                    Return True
                End If
                Dim ok As Button = Flatten(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK")
                If ok IsNot Nothing Then ok.PerformClick() Else f.DialogResult = DialogResult.OK
                Return True
            End Function
    End Sub

    ''' <summary>True when the preview shows a page (white paper), not only its grey background.</summary>
    Private Function PageShown(ByVal d As PrintPreviewDialog) As Boolean
        Dim c As PrintPreviewControl = d.PrintPreviewControl
        Dim r As Rectangle = c.RectangleToScreen(c.ClientRectangle)
        Using b As New Bitmap(r.Width, r.Height), g As Graphics = Graphics.FromImage(b)
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            Dim white As Integer = 0
            For x As Integer = 0 To b.Width - 1 Step 4
                For y As Integer = 0 To b.Height - 1 Step 4
                    If b.GetPixel(x, y).ToArgb() = Color.White.ToArgb() Then white += 1
                Next
            Next
            Return white > 100
        End Using
    End Function

    ''' <summary>Runs a print and returns the text of the new PDF holding the marker (other test runs
    ''' may print at the same time), or Nothing after 30 seconds.</summary>
    Public Function Printed(ByVal marker As String, ByVal print As Action) As String
        Dim dirs As String() = {Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"), "/root/PDF", "/var/spool/cups-pdf/ANONYMOUS"}
        Dim pdfs As Func(Of String()) = Function() dirs.Where(Function(d) Directory.Exists(d)).SelectMany(Function(d) Directory.GetFiles(d, "*.pdf")).ToArray()
        Dim before As New HashSet(Of String)(pdfs())
        print()
        Dim until As Date = Now.AddSeconds(30)
        Do While Now < until
            Pump(300)
            For Each made As String In pdfs().Where(Function(x) Not before.Contains(x))
                before.Add(made)
                Pump(1000)
                Dim psi As New ProcessStartInfo("pdftotext", "-layout """ & made & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
                Using p As Process = Process.Start(psi)
                    Dim text As String = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If text.Contains(marker) Then Return text
                End Using
            Next
        Loop
        Return Nothing
    End Function

    ''' <summary>The last message box text shown, or Nothing.</summary>
    Public Function LastShown() As String
        Return If(Shown.Count = 0, Nothing, Shown(Shown.Count - 1))
    End Function
End Module

''' <summary>Ledgers for the tests and the program started on one, the way a user starts it.</summary>
Public Module Ledger
    Public ReadOnly Property ExeDir As String
        Get
            Return Path.GetDirectoryName(GetType(FELedger.MDIFEL).Assembly.Location)
        End Get
    End Property

    ''' <summary>A new empty ledger: a copy of SBase.ori in a folder of its own.</summary>
    Public Function Make(Optional ByVal name As String = "test") As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "fel" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, name & ".edb")
        IO.File.Copy(Path.Combine(ExeDir, "SBase.ori"), file)
        Return file
    End Function

    ''' <summary>
    ''' Shows the main window with the given ledger saved as the last one opened (counts as saved
    ''' at its last close), as the next start of the program finds it. Runs on the Ui thread.
    ''' </summary>
    Public Function Start(ByVal ledgerFile As String) As FELedger.MDIFEL
        FELedger.My.Settings.Reset()
        FELedger.My.Settings.DBFile = ledgerFile
        For Each p In {"SisRecCount", "SetRecCount", "KkiRecCount", "KmkRecCount", "StbRecCount", "SkbRecCount", "SskRecCount", "StbkmRecCount", "KkikmRecCount", "StbdtRecCount", "KkidtRecCount", "rkiDtRecCount"}
            FELedger.My.Settings(p) = Count(ledgerFile, p)
        Next
        FELedger.basWinAPI.iniFileName = "FELset.ini"
        Dim m As FELedger.MDIFEL = FELedger.My.MyProject.Forms.MDIFEL
        m.Show()
        Pump(300)
        Return m
    End Function

    ''' <summary>Starts on the ledger and closes the ledger window the start opens (ウィンドウ > すべて閉じる).</summary>
    Public Function StartClosed(ByVal file As String) As FELedger.MDIFEL
        Dim m As FELedger.MDIFEL = Ledger.Start(file)
        Dim until As Date = Now.AddSeconds(5)
        Do While m.Timer1.Enabled AndAlso Now < until
            Ui.Pump(50)
        Loop
        Ui.Pump(200)
        m.CloseAllToolStripMenuItem.PerformClick()
        Ui.Pump(200)
        Return m
    End Function

    Private ReadOnly Tables As New Dictionary(Of String, String) From {
        {"SisRecCount", "施設マスタ"}, {"SetRecCount", "設備マスタ"}, {"KkiRecCount", "機器マスタ"}, {"KmkRecCount", "項目マスタ"},
        {"StbRecCount", "設備小分類"}, {"SkbRecCount", "機器小分類"}, {"SskRecCount", "設備機器連結"}, {"StbkmRecCount", "設備項目割当"},
        {"KkikmRecCount", "機器項目割当"}, {"StbdtRecCount", "設備データ"}, {"KkidtRecCount", "機器データ"}, {"rkiDtRecCount", "履歴データ"}}

    ''' <summary>Runs SQL on a ledger file directly (to look at what a job wrote, or to set one up).</summary>
    Public Function Query(ByVal ledgerFile As String, ByVal sql As String) As DataTable
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & ledgerFile)
            c.Open()
            Dim t As New DataTable
            Using a As New Mono.Data.Sqlite.SqliteDataAdapter(sql, c)
                a.Fill(t)
            End Using
            Return t
        End Using
    End Function

    Public Function Count(ByVal ledgerFile As String, ByVal setting As String) As Integer
        Return CInt(Query(ledgerFile, "SELECT COUNT(*) FROM " & Tables(setting)).Rows(0)(0))
    End Function
End Module
