Option Strict Off
Option Explicit On
Module iB_Global

    Public Const INTERNET_CONNECTION_LAN As Long = &H2
    Public Const INTERNET_CONNECTION_MODEM As Long = &H1
    ''' <summary>
    ''' Only the call's result counts here; the connection flags it fills in are ignored.
    ''' </summary>
    Public Function Online() As Boolean
        Dim Dwflags As Long
        Dwflags = 0
        '    Test for the type of connection available
        Online = (InternetGetConnectedState(Dwflags, 0) <> 0)
    End Function

    ' This function returns TRUE if the user is
    ' connected via LAN.
    Public Function ViaLAN() As Boolean
        Dim Dwflags As Long
        Dim Ret As Long
        '    Test for the type of connection available
        Ret = InternetGetConnectedState(Dwflags, 0)
        ' Reads only the LAN bit, and the call's return value plays no part. ViaLAN and ViaModem
        ' test separate bits, so both can be true at once.
        ViaLAN = CBool(Dwflags And INTERNET_CONNECTION_LAN)
    End Function

    ' This function returns TRUE if the user is
    ' connected via MODEM.
    Public Function ViaModem() As Boolean
        Dim Dwflags As Long
        Dim Ret As Long
        '    Test for the type of connection available
        Ret = InternetGetConnectedState(Dwflags, 0)
        ViaModem = CBool(Dwflags And INTERNET_CONNECTION_MODEM)
    End Function

    Public VerRelease As String
    Public VerMajor As String
    Public VerMinor As String
    Public VerBuild As String
    ''' <summary>
    ''' Settings path under the chosen root, ending in a backslash. The registry helpers take a
    ''' parameter of the same name, which hides this constant inside them.
    ''' </summary>
    Public Const KeyName As String = "Software\Evleria\iCEBar3\"

    ''' <summary>
    ''' A WM_NCLBUTTONDOWN with HTCAPTION makes Windows treat the click as one on the title bar.
    ''' </summary>
    Public Const WM_NCLBUTTONDOWN As Integer = &HA1
    Public Const HTCAPTION As Integer = 2
    Public Const WM_DROPFILES As Integer = &H233
    Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    Public Const REG_SZ As Integer = 1               ' Unicode nul terminated string
    Public Const REG_BINARY As Integer = 3           ' Free form binary
    Public Const REG_DWORD As Integer = 4            ' 32-bit number

    Public Const ERROR_SUCCESS As Long = 0
    Public Status As Integer  ' 0 closed, 1 open
    Public SelectedButton As Integer
    Public ButtonCnt As Integer ' items LEGACY ?

    Public LastX As Integer
    Public RolledDown As Boolean
    Public RollUpDelay As Integer
    Public RollDnDelay As Integer

    Public LocalVersion As String
    Public RemoteVersion As String

    ''' <summary>
    ''' A button's RunMode value; Normal, a normal window, is stored as "0".
    ''' </summary>
    Public Enum RunMode
        Normal = 0
    End Enum
End Module
