Imports MOS2010
Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub MainMarksTheWorkbookOrReturns1WhenItCannotOpen()
        Dim stdout As IO.TextWriter = Console.Out
        Dim output As New IO.StringWriter
        ' With empty input, each Console.ReadLine returns Nothing at once, so Main's waits for
        ' Enter never block.
        Console.SetIn(New IO.StringReader(""))
        Console.SetOut(output)
        Try
            Dim workbook As String = MarkTests.WriteWorkbook("<Workbook><Sheet Name='売上表'><PageSetup PrintTitleRows='$3:$3'/></Sheet></Workbook>")
            Assert.Equal(0, modMain.Main({"Q1_02", workbook}))
            Assert.Equal(1, modMain.Main({"Q1_02", workbook & ".missing"}))
        Finally
            Console.SetOut(stdout)
        End Try
        ' Only the first Main call marks. Its title rows pass task 1, and the missing 対策 sheet
        ' fails task 2. Carriage returns are removed so the check holds for either line ending.
        Assert.Contains("タスク1: ○" & vbLf & "タスク2: ×", output.ToString().Replace(vbCr, ""))
    End Sub

End Class
