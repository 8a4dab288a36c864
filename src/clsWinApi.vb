''' <summary>
''' Exposes the user32 functions the program calls to find windows and the processes that own them,
''' post messages and clear the clipboard, along with the single GetWindow command it uses.
''' </summary>
Public Class clsWinApi

    Public Enum GetWindowCommands As Integer
        ''' <summary>
        ''' Makes GetWindow return the child window at the top of the Z order, or IntPtr.Zero when
        ''' there is none.
        ''' </summary>
        GW_CHILD = 5
    End Enum

    ' DllImport rather than Declare: a Declare passes a String ByRef, which fails on Nothing.
    <DllImport("user32", CharSet:=CharSet.Auto)> _
    Public Shared Function FindWindowEx(ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As IntPtr
    End Function

    Public Declare Auto Function GetWindow Lib "user32" (ByVal hWnd As IntPtr, ByVal uCmd As GetWindowCommands) As IntPtr
    Public Declare Auto Function PostMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    Public Declare Auto Function IsWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean
    Public Declare Auto Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As IntPtr, ByRef processId As Integer) As Integer
    Public Declare Auto Function OpenClipboard Lib "user32" (ByVal hWndNewOwner As IntPtr) As Boolean
    Public Declare Auto Function EmptyClipboard Lib "user32" () As Boolean
    Public Declare Auto Function CloseClipboard Lib "user32" () As Boolean

End Class
