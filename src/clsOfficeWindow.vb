Public MustInherit Class clsOfficeWindow

    ''' <summary>
    ''' Set before each programmatic Close of a file.
    ''' </summary>
    Protected _CanClose As Boolean

    Public MustOverride ReadOnly Property Hwnd() As IntPtr
    Public MustOverride Function OpenFile(ByVal fileName As String) As Boolean
    Public MustOverride Function CloseFile() As Boolean
    Protected MustOverride Function _OpenOffice() As Boolean
    Protected MustOverride Sub _Quit()
    Protected MustOverride Function _Release() As Integer
    Protected MustOverride Sub _EscapePropertiesBeforeOpen()
    Protected MustOverride Sub _EscapePropertiesAfterOpen()
    Protected MustOverride Sub _RestoreProperties()

    Public Function OpenOffice() As Boolean
        _EscapePropertiesBeforeOpen()
        OpenOffice = _OpenOffice()
        _EscapePropertiesAfterOpen()
    End Function

    Public Sub Quit()
        _RestoreProperties()
        _Quit()
        _Release()
    End Sub

    ''' <summary>
    ''' The first standard dialog box of the process that owns Hwnd, else IntPtr.Zero.
    ''' </summary>
    Public Overridable Function GetDialogBox() As IntPtr
        Dim processId As Integer
        clsWinApi.GetWindowThreadProcessId(Me.Hwnd, processId)
        Return _GetDialogBox("#32770", Nothing, processId)
    End Function

    ''' <summary>
    ''' The first top-level window of the class and title (Nothing: any title) that processId owns,
    ''' else IntPtr.Zero.
    ''' </summary>
    Protected Function _GetDialogBox(ByVal className As String, ByVal title As String, ByVal processId As Integer) As IntPtr
        Dim hwndList As New List(Of IntPtr)
        _RefreshWindowHandleList(hwndList, className, title)
        For Each hwnd As IntPtr In hwndList
            Dim ownerId As Integer
            clsWinApi.GetWindowThreadProcessId(hwnd, ownerId)
            If ownerId = processId Then Return hwnd
        Next
        Return IntPtr.Zero
    End Function

    Protected Sub _RefreshWindowHandleList(ByVal list As List(Of IntPtr), ByVal className As String, ByVal title As String)
        list.Clear()
        Dim hwnd As IntPtr = clsWinApi.FindWindowEx(IntPtr.Zero, IntPtr.Zero, className, title)
        Do Until hwnd = IntPtr.Zero
            list.Add(hwnd)
            hwnd = clsWinApi.FindWindowEx(IntPtr.Zero, hwnd, className, title)
        Loop
    End Sub

    ''' <summary>
    ''' Releases a COM object; any other object is left alone and gives 0.
    ''' </summary>
    Protected Function _Release(ByVal obj As Object) As Integer
        If obj IsNot Nothing AndAlso Marshal.IsComObject(obj) Then Return Marshal.ReleaseComObject(obj)
        Return 0
    End Function

End Class
