' Gathers Win32 calls for the program, mostly as thin wrappers that forward their arguments to
' WinApi, with a few bound directly through DllImport or Declare, alongside shared public fields
' such as the INI file name. SetForceForegroundWindow combines the wrappers. It finds the threads
' owning the current foreground window and MDIFEL, and attaches their input when they differ. It
' then clears the foreground lock timeout around SetForegroundWindow, writes the earlier timeout
' back and detaches.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Module basWinAPI
	
	'=*=*=*=*=*=*=*= API =*=*=*=*=*=*=*=*=*=*=*=*
	'ModuleのWinAPI宣言
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Return WinApi.SendMessage(hWnd, wMsg, wParam, lParam)
    End Function

	Public Sub ReleaseCapture()
	    WinApi.ReleaseCapture()
	End Sub

	Public Function GetLastError() As Integer
	    Return WinApi.GetLastError()
	End Function
	'API関数 :INIファイル関係
	Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	    Return WinApi.GetPrivateProfileString(lpAppName, lpKeyName, lpDefault, lpReturnedString, nSize, lpFileName)
	End Function
	Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
	    Return WinApi.WritePrivateProfileString(lpAppName, lpKeyName, lpString, lpFileName)
	End Function
	
	''' <summary>
	''' A bare name with no path: the profile functions look for such a file in the Windows
	''' directory, not beside the program, unless callers add a path.
	''' </summary>
	Public iniFileName As String = "FELset.ini"
	Public Const HTCAPTION As Short = 2
	''' <summary>
	''' Used with HTCAPTION, SendMessage after ReleaseCapture makes Windows treat a mouse press as
	''' one on the title bar.
	''' </summary>
	Public Const WM_NCLBUTTONDOWN As Short = &HA1s

	Public myStep1 As String
	Public myStep2 As String
	Public myStep3 As String
	Public myInfo1 As String
	Public myInfo2 As String
	Public myInfo3 As String
	Public myRireki As String
	Public Const SPI_GETFOREGROUNDLOCKTIMEOUT As Integer = &H2000
	Public Const SPI_SETFOREGROUNDLOCKTIMEOUT As Integer = &H2001
    'SetForceForegroundWindowは、指定されたウィンドウをアクティブにし、
    'フォーカスを持たせます。
    Public Function GetForegroundWindow() As IntPtr
        Return WinApi.GetForegroundWindow()
    End Function
    Public Function SetForegroundWindow(ByVal hWnd As IntPtr) As IntPtr
        Return WinApi.SetForegroundWindow(hWnd)
    End Function
    <DllImport("user32.dll", EntryPoint:="SetActiveWindow")>
    Public Function SetActiveWindow(ByVal hwnd As IntPtr) As IntPtr
    End Function
    Public Function GetActiveWindow() As IntPtr
        Return WinApi.GetActiveWindow()
    End Function
    <DllImport("user32.dll", EntryPoint:="BringWindowToTop")>
    Public Function BringWindowToTop(ByVal hwnd As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' As with GetClassName, the caller must pass a String already sized to at least cch
    ''' characters, because the API writes into that buffer.
    ''' </summary>
    Public Declare Auto Function GetWindowText Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal lpString As String, ByVal cch As Integer) As Integer
    Declare Function GetClassName Lib "user32.dll" Alias "GetClassNameA" (ByVal hWnd As IntPtr, ByVal lpClassName As String, ByVal nMaxCount As Integer) As Integer
    Public Function GetWindowThreadProcessId(ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
        Return WinApi.GetWindowThreadProcessId(hwnd, lpdwProcessId)
    End Function
    Public Function SystemParametersInfo(ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As Integer, ByVal fuWinIni As Integer) As Integer
        Return WinApi.SystemParametersInfo(uAction, uParam, lpvParam, fuWinIni)
    End Function
    ''' <summary>
    ''' Differs from SystemParametersInfo only in passing lpvParam ByRef, so that a value can come
    ''' back to the caller.
    ''' </summary>
    Private Function SystemParametersInfoGet(ByVal uAction As Integer, ByVal uParam As Integer, ByRef lpvParam As Integer, ByVal fuWinIni As Integer) As Integer
        Return WinApi.SystemParametersInfo(uAction, uParam, lpvParam, fuWinIni)
    End Function
    Public Function AttachThreadInput(ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Boolean) As Boolean ' VB2010では戻り値が"Boolean"
        Return WinApi.AttachThreadInput(idAttach, idAttachTo, fAttach)
    End Function
   
    'SetForceForegroundWindowは、指定されたウィンドウをアクティブにし、
    'フォーカスを持たせます。
    Public Sub SetForceForegroundWindow(ByVal hWnd As IntPtr)
        'カレントの最前面ウィンドウを取得
        Dim foreTrd As IntPtr = GetForegroundWindow()
        'カレントのスレッドと、目的のウィンドウのスレッドを取得
        Dim foreId As Integer = GetWindowThreadProcessId(foreTrd, New Integer)
        ' The New Integer arguments only absorb the process ids, and the thread ids are what is
        ' returned.
        Dim myId As Integer = GetWindowThreadProcessId(MDIFEL.Handle, New Integer)
        'APIの結果を受け取るための変数
        Dim str As Integer
        
		'別のスレッドのとき、スレッドインプットを有効にする
        If foreId <> myId Then
            ' Attaching input to the foreground thread lets this thread's SetForegroundWindow call
            ' take effect while another process holds the foreground.
            AttachThreadInput(myId, foreId, True)
        End If
        
		' The current lock timeout is read first so that it can be restored. Setting it to zero
		' removes the waiting period before a foreground change is allowed.
		SystemParametersInfoGet(SPI_GETFOREGROUNDLOCKTIMEOUT, 0, str, 0)
		SystemParametersInfo(SPI_SETFOREGROUNDLOCKTIMEOUT, 0, 0, 0)
        'ウィンドウをフォアグラウンドへ
        SetForegroundWindow(hWnd)
        SystemParametersInfo(SPI_SETFOREGROUNDLOCKTIMEOUT, 0, str, 0)
        '別のスレッドのとき、スレッドインプットを無効にする
        If foreId <> myId Then
            ' Detaches under the same condition as the attach, so every attach is undone.
            AttachThreadInput(myId, foreId, False)
        End If
    End Sub

End Module
