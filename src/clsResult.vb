Public Class clsResult

    Private _Count As Integer
    Private _AllRight As Boolean = True

    Public Sub AddResult(ByVal result As Boolean)
        _Count += 1
        _AllRight = _AllRight And result
    End Sub

    ''' <summary>
    ''' True only when checks were recorded and every one passed.
    ''' </summary>
    Public ReadOnly Property IsRight() As Boolean
        Get
            Return _Count > 0 And _AllRight
        End Get
    End Property

End Class
