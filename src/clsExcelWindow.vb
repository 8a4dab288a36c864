''' <summary>
''' Drives a separate Excel instance over COM. _OpenOffice starts it and records its main window
''' handle, OpenFile and CloseFile open and close workbooks in it, and _Quit and _Release shut it
''' down and drop the reference. App hands the same Application object to the marking code, so
''' _OpenOffice must succeed before any member touches _Excel. GetDialogBox adds Excel's dialog
''' window classes to the base lookup.
''' </summary>
Public Class clsExcelWindow
    Inherits clsOfficeWindow

    Private _Excel As Microsoft.Office.Interop.Excel.Application
    Private _Hwnd As IntPtr = IntPtr.Zero
    Private Shared ReadOnly _OptionRegKey As String = "Software\Microsoft\Office\14.0\Excel\Options"

    Public ReadOnly Property App() As Microsoft.Office.Interop.Excel.Application
        Get
            Return _Excel
        End Get
    End Property

    Public Overrides ReadOnly Property Hwnd() As IntPtr
        Get
            Return _Hwnd
        End Get
    End Property

    Protected Overrides Sub _Quit()
        _Hwnd = IntPtr.Zero
        _Excel.Quit()
    End Sub

    Protected Overrides Function _Release() As Integer
        _Release = _Release(_Excel)
        _Excel = Nothing
    End Function

    Public Sub New()
    End Sub

    Protected Overrides Function _OpenOffice() As Boolean

        Try
            '開始
            _Excel = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
            _Excel.Visible = True

            Dim hwndList As New List(Of IntPtr)
            ' The window class and title come from clsMos. If no matching window is found, _Hwnd
            ' stays IntPtr.Zero and the IsWindow test in GetDialogBox fails.
            _RefreshWindowHandleList(hwndList, clsMos.WindowClassName, clsMos.InnerWindowTitle)

            If hwndList.Count > 0 Then _Hwnd = hwndList(0)
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    Public Overrides Function OpenFile(ByVal fileName As String) As Boolean

        ' The result stays True unless the file is missing or opening it throws.
        OpenFile = True
        If IO.File.Exists(fileName) Then
            Try
                _Excel.Workbooks.Open(fileName)

                Dim objectHwnd As IntPtr
                ' Finds the "XLDESK" child of Excel's main window and posts message 549 to it,
                ' passing that window's first child as the parameter. Nothing is posted if either
                ' handle is zero.
                Dim desktopHwnd As IntPtr = clsWinApi.FindWindowEx(CType(App.Hwnd, IntPtr), IntPtr.Zero, "XLDESK", Nothing)
                If Not desktopHwnd = IntPtr.Zero Then
                    objectHwnd = clsWinApi.GetWindow(desktopHwnd, clsWinApi.GetWindowCommands.GW_CHILD)
                    If Not objectHwnd = IntPtr.Zero Then clsWinApi.PostMessage(desktopHwnd, 549, CInt(objectHwnd), 0)
                End If
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If

    End Function

    Public Overrides Function CloseFile() As Boolean

        CloseFile = True
        Try

            _EndMacro()

            '＜外部ファイルを開いていた時、同じフォルダの別ファイルを開けない対策＞
            clsCommon.ClipboadClear()

            'エクセルファイルを閉じる
            Dim i As Integer
            Dim workbook As Microsoft.Office.Interop.Excel.Workbook
            ' The count is read once when the loop starts, and each pass closes Workbooks(1)
            ' because closing shifts the rest down. For example, with three workbooks open, three
            ' passes each close the current first one and discard its changes.
            For i = 1 To _Excel.Workbooks.Count
                workbook = _Excel.Workbooks(1)
                _CanClose = True
                workbook.Close(False)
                _Release(workbook)
                workbook = Nothing
            Next

            ' Collecting twice around WaitForPendingFinalizers lets the finalizers of released COM
            ' wrappers run, then reclaims what those finalizers freed.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub _EndMacro()
    End Sub

    Protected Overrides Sub _EscapePropertiesAfterOpen()
        If IsNothing(_Excel) Then Exit Sub
    End Sub

    Protected Overrides Sub _EscapePropertiesBeforeOpen()

    End Sub

    Protected Overrides Sub _RestoreProperties()
        If IsNothing(_Excel) Then Exit Sub
    End Sub

    Public Overrides Function GetDialogBox() As IntPtr

        GetDialogBox = MyBase.GetDialogBox()
        If clsWinApi.IsWindow(GetDialogBox) Then Exit Function

        If clsWinApi.IsWindow(Me.Hwnd) Then

            Try
                Dim processId As Integer
                ' The dialog search is limited to the process that owns Excel's main window. The
                ' two class names are tried in order, and any error falls through to IntPtr.Zero.
                clsWinApi.GetWindowThreadProcessId(Me.Hwnd, processId)

                'ユーザー操作（ダイアログ表示）
                GetDialogBox = _GetDialogBox("bosa_sdm_Microsoft Office Excel 14.0", Nothing, processId)
                If clsWinApi.IsWindow(GetDialogBox) Then Exit Function
                GetDialogBox = _GetDialogBox("bosa_sdm_XL9", Nothing, processId)
                If clsWinApi.IsWindow(GetDialogBox) Then Exit Function
            Catch ex As Exception

            End Try

        End If

        Return IntPtr.Zero

    End Function

End Class
