''' <summary>
''' Grades a second exercise in the same way. Each Mark method reads the active workbook, adds
''' checks to a clsResult and returns IsRight, and any exception becomes a failed check. Mark1
''' checks print titles and Mark2 checks a SmartArt graphic.
''' </summary>
Public Class Q1_02
    Inherits MOS2010.clsExcelQuest

    Protected Overrides Function Mark1() As Boolean
        Dim ret As New clsResult
        Try

            Dim ps As Microsoft.Office.Interop.Excel.PageSetup = _
                CType(_Excel.App.ActiveWorkbook.Sheets("売上表"), Microsoft.Office.Interop.Excel._Worksheet).PageSetup

            ' The check passes only when row 3 alone repeats as the print title and no title
            ' columns are set.
            ret.AddResult(ps.PrintTitleRows = "$3:$3")
            ret.AddResult(ps.PrintTitleColumns = "")

        Catch ex As Exception
            ret.AddResult(False)
        End Try
        Return ret.IsRight
    End Function

    Protected Overrides Function Mark2() As Boolean
        Dim ret As New clsResult
        Try

            Dim sr As Microsoft.Office.Interop.Excel.Shape = _
                CType(_Excel.App.ActiveWorkbook.Sheets("対策"), Microsoft.Office.Interop.Excel._Worksheet).Shapes.Item(2)

            ' Only a SmartArt shape exposes the properties read below, so any other second shape
            ' fails without reading them. Layout and style names are compared as the localized
            ' strings Excel reports.
            If sr.Type = Microsoft.Office.Core.MsoShapeType.msoSmartArt Then

                ret.AddResult(sr.SmartArt.Layout.Name = "段違いステップ")
                ret.AddResult(sr.SmartArt.Reverse = True)
                ret.AddResult(sr.SmartArt.QuickStyle.Name = "サンセット")

            Else
                ret.AddResult(False)
            End If

        Catch ex As Exception
            ret.AddResult(False)
        End Try
        Return ret.IsRight
    End Function

End Class
