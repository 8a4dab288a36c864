Public MustInherit Class clsExcelQuest

    Protected _Excel As clsExcelWindow

    Protected MustOverride Function Mark1() As Boolean
    Protected MustOverride Function Mark2() As Boolean

    ''' <summary>
    ''' Marks the workbook open in the given Excel window; one result a task, in order.
    ''' </summary>
    Public Function Mark(ByVal excel As clsExcelWindow) As Boolean()
        _Excel = excel
        Return New Boolean() {Mark1(), Mark2()}
    End Function

End Class
