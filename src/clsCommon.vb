''' <summary>
''' Empties the Windows clipboard, and does nothing when it cannot be opened.
''' </summary>
Public Class clsCommon

    Public Shared Sub ClipboadClear()
        If clsWinApi.OpenClipboard(IntPtr.Zero) Then
            clsWinApi.EmptyClipboard()
            clsWinApi.CloseClipboard()
        End If
    End Sub

End Class
