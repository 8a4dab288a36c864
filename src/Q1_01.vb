''' <summary>
''' Grades one exercise against the open Excel workbook. Each Mark method reads the live workbook
''' through COM interop, adds pass/fail checks to a clsResult and returns its IsRight value. Mark1
''' checks a chart's size and fill, and Mark2 checks one sheet's headers and footers. Any exception
''' is turned into a failed check instead of propagating.
''' </summary>
Public Class Q1_01
    Inherits MOS2010.clsExcelQuest

    Protected Overrides Function Mark1() As Boolean
        Dim ret As New clsResult
        Try

            Dim ws As Microsoft.Office.Interop.Excel._Worksheet = _
                CType(_Excel.App.ActiveWorkbook.Sheets("年間"), Microsoft.Office.Interop.Excel._Worksheet)

            ' The first shape on the sheet is taken to be the chart; if it is any other kind of
            ' object, the cast throws and the catch records a failure.
            Dim obj As Microsoft.Office.Interop.Excel.ChartObject = _
                CType(ws.Shapes.Item(1).OLEFormat.Object, Microsoft.Office.Interop.Excel.ChartObject)

            ' Height is tested against a narrow range rather than one exact value, because sizes
            ' in points read back as floating values.
            ret.AddResult(obj.Height >= 333.45)
            ret.AddResult(obj.Height <= 333.46)
            ret.AddResult((obj.Width >= 429.75 And obj.Width <= 429.76) Or (obj.Width >= 396 And obj.Width <= 396))

            ret.AddResult(obj.ShapeRange.Fill.GradientVariant >= 1)

        Catch ex As Exception
            ret.AddResult(False)
        End Try
        Return ret.IsRight
    End Function

    Protected Overrides Function Mark2() As Boolean
        Dim ret As New clsResult
        Try

            Dim ps As Microsoft.Office.Interop.Excel.PageSetup = _
                CType(_Excel.App.ActiveWorkbook.Sheets("4Q"), Microsoft.Office.Interop.Excel._Worksheet).PageSetup

            ret.AddResult(ps.LeftHeader = "")
            ret.AddResult(ps.CenterHeader = "")
            ret.AddResult(ps.RightHeader = "")
            ' In header and footer codes, &B switches bold on and then off around the text, &D
            ' inserts the date and &P inserts the page number.
            ret.AddResult(ps.LeftFooter = "&B 社外秘&B")
            ret.AddResult(ps.CenterFooter = "&D")
            ret.AddResult(ps.RightFooter = "&P ページ")

            ' The first-page header and footer texts must all be empty. This matters when the
            ' first page uses a layout separate from the other pages.
            ret.AddResult(ps.FirstPage.LeftHeader.Text = "")
            ret.AddResult(ps.FirstPage.CenterHeader.Text = "")
            ret.AddResult(ps.FirstPage.RightHeader.Text = "")
            ret.AddResult(ps.FirstPage.LeftFooter.Text = "")
            ret.AddResult(ps.FirstPage.CenterFooter.Text = "")
            ret.AddResult(ps.FirstPage.RightFooter.Text = "")

        Catch ex As Exception
            ret.AddResult(False)
        End Try
        Return ret.IsRight

    End Function

End Class
