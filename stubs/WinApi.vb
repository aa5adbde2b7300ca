' Managed stand-ins for the Windows DLL functions of basWinAPI.vb, which cannot be called here
' (no user32/kernel32). The profile functions read and write the INI file for real; the window
' functions do the plain thing a single-process desktop needs.
Imports System.IO
Imports System.Text

Public NotInheritable Class WinApi
    Private Shared lastError As Integer

    Private Shared ReadOnly Property IniEncoding As Encoding
        Get
            Return Encoding.GetEncoding(932)
        End Get
    End Property

    ' The file as a list of lines; Nothing when it can't be read.
    Private Shared Function ReadLines(ByVal fileName As String) As List(Of String)
        If Not File.Exists(fileName) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(fileName, IniEncoding))
    End Function

    ' Index of the section header line, or -1.
    Private Shared Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") AndAlso String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ' Index of the key's line within the section starting at sec, or -1; sectionEnd is the line after it.
    Private Shared Function FindKey(ByVal lines As List(Of String), ByVal sec As Integer, ByVal key As String, ByRef sectionEnd As Integer) As Integer
        Dim found As Integer = -1
        sectionEnd = lines.Count
        For i As Integer = sec + 1 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") Then sectionEnd = i : Exit For
            Dim eq As Integer = t.IndexOf("="c)
            If found < 0 AndAlso eq > 0 AndAlso String.Equals(t.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then found = i
        Next
        Return found
    End Function

    Public Shared Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        ' Null lpAppName or lpKeyName only yields the default here; Win32 instead copies all
        ' section names or all key names of the section into the buffer.
        Dim value As String = If(lpDefault, "").TrimEnd()
        Try
            Dim lines As List(Of String) = ReadLines(lpFileName)
            Dim sec As Integer = FindSection(lines, lpAppName)
            If sec >= 0 Then
                Dim sectionEnd As Integer
                Dim k As Integer = FindKey(lines, sec, lpKeyName, sectionEnd)
                If k >= 0 Then
                    value = lines(k).Substring(lines(k).IndexOf("="c) + 1).Trim()
                    If value.Length >= 2 AndAlso value.StartsWith("""") AndAlso value.EndsWith("""") Then value = value.Substring(1, value.Length - 2)
                End If
            End If
            lastError = If(File.Exists(lpFileName), 0, 2)
        Catch ex As IOException
            lastError = 2
        End Try
        If value.Length > nSize - 1 Then value = value.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString.Length = 0
        lpReturnedString.Append(value)
        Return value.Length
    End Function

    Public Shared Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            Dim lines As List(Of String) = ReadLines(lpFileName)
            Dim sec As Integer = FindSection(lines, lpAppName)
            If sec < 0 Then
                lines.Add("[" & lpAppName & "]")
                sec = lines.Count - 1
            End If
            Dim sectionEnd As Integer
            Dim k As Integer = FindKey(lines, sec, lpKeyName, sectionEnd)
            ' A Nothing lpKeyName is not handled here; Win32 deletes the whole section in that
            ' case.
            If lpString Is Nothing Then
                If k >= 0 Then lines.RemoveAt(k)
            ElseIf k >= 0 Then
                lines(k) = lpKeyName & "=" & lpString
            Else
                lines.Insert(sectionEnd, lpKeyName & "=" & lpString)
            End If
            File.WriteAllLines(lpFileName, lines.ToArray(), IniEncoding)
            lastError = 0
            Return 1
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            lastError = 5
            Return 0
        End Try
    End Function

    Public Shared Function GetLastError() As Integer
        Return lastError
    End Function

    Public Shared Sub ReleaseCapture()
        Dim c As Control = Control.FromHandle(GetActiveWindow())
        If c IsNot Nothing Then c.Capture = False
    End Sub

    ' Only WM_NCLBUTTONDOWN with HTCAPTION is sent: the control follows the mouse while the left
    ' button is down, as a caption drag would move it.
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim c As Control = Control.FromHandle(hWnd)
        If c Is Nothing OrElse wMsg <> &HA1 OrElse wParam <> 2 Then Return 0
        Dim start As Point = Control.MousePosition
        Dim origin As Point = c.Location
        While (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
            Dim p As Point = Control.MousePosition
            c.Location = New Point(origin.X + p.X - start.X, origin.Y + p.Y - start.Y)
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return 0
    End Function

    Public Shared Function GetForegroundWindow() As IntPtr
        Return GetActiveWindow()
    End Function

    Public Shared Function GetActiveWindow() As IntPtr
        Dim f As Form = Form.ActiveForm
        Return If(f Is Nothing, IntPtr.Zero, f.Handle)
    End Function

    Public Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As IntPtr
        Dim f As Form = TryCast(Control.FromHandle(hWnd), Form)
        If f IsNot Nothing Then f.Activate()
        Return If(f Is Nothing, IntPtr.Zero, New IntPtr(1))
    End Function

    Public Shared Function GetWindowThreadProcessId(ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
        ' hwnd is ignored here: the current process id and the managed thread id are returned,
        ' while Win32 gives the ids of the window's creating thread and process.
        lpdwProcessId = Process.GetCurrentProcess().Id
        Return Threading.Thread.CurrentThread.ManagedThreadId
    End Function

    Public Shared Function AttachThreadInput(ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Boolean) As Boolean
        ' Always True with no effect; Win32 actually attaches or detaches the two threads' input
        ' processing.
        Return True
    End Function

    Public Shared Function SystemParametersInfo(ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Integer, ByVal fuWinIni As Integer) As Integer
        ' All arguments are ignored and lpvParam is never set; Win32 gets or sets the requested
        ' system-wide parameter.
        Return 1
    End Function
End Class
