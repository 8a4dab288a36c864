Imports MOS2010
Imports Xunit

''' <summary>
''' Each test writes workbook XML to a temporary file, opens it through clsExcelWindow over the
''' Excel stub, and compares the marks of Q1_01 or Q1_02 task by task.
''' </summary>
Public Class MarkTests

    ''' <summary>
    ''' The XML parser turns &amp;amp; into &amp;, so the 4Q LeftFooter reads &amp;B 社外秘&amp;B.
    ''' </summary>
    Private Const Q1_01Done As String =
        "<Workbook><Sheet Name='年間'><Chart Height='333.45' Width='429.75' GradientVariant='1'/></Sheet>" &
        "<Sheet Name='4Q'><PageSetup LeftFooter='&amp;B 社外秘&amp;B' CenterFooter='&amp;D' RightFooter='&amp;P ページ'/></Sheet></Workbook>"

    Private Const Q1_02Done As String =
        "<Workbook><Sheet Name='売上表'><PageSetup PrintTitleRows='$3:$3'/></Sheet>" &
        "<Sheet Name='対策'><Shape/><SmartArt Layout='段違いステップ' Reverse='true' QuickStyle='サンセット'/></Sheet></Workbook>"

    ''' <summary>
    ''' WriteWorkbook is Friend so that StartTests can write its own workbook.
    ''' </summary>
    Friend Shared Function WriteWorkbook(ByVal xml As String) As String
        WriteWorkbook = IO.Path.GetTempFileName()
        IO.File.WriteAllText(WriteWorkbook, xml)
    End Function

    ''' <summary>Opens, marks and closes the workbook through Excel as the program does.</summary>
    Private Shared Function MarkWorkbook(ByVal quest As clsExcelQuest, ByVal xml As String) As Boolean()
        Dim excel As New clsExcelWindow
        Assert.True(excel.OpenOffice())
        Assert.True(excel.OpenFile(WriteWorkbook(xml)))
        MarkWorkbook = quest.Mark(excel)
        Assert.True(excel.CloseFile())
        excel.Quit()
    End Function

    <Fact>
    Public Sub Q1_01_DoneMarksBothTasksRight()
        Assert.Equal({True, True}, MarkWorkbook(New Q1_01, Q1_01Done))
    End Sub

    <Fact>
    Public Sub Q1_01_WrongChartOrFirstPageHeaderFails()
        Assert.Equal({False, True}, MarkWorkbook(New Q1_01, Q1_01Done.Replace("333.45", "300")))
        Assert.Equal({False, True}, MarkWorkbook(New Q1_01, Q1_01Done.Replace(" GradientVariant='1'", "")))
        ' The Replace nests a FirstPage element with a center header inside the 4Q PageSetup,
        ' which fails only task 2.
        Assert.Equal({True, False}, MarkWorkbook(New Q1_01, Q1_01Done.Replace("'/></Sheet></W", "'><FirstPage CenterHeader='案'/></PageSetup></Sheet></W")))
    End Sub

    <Fact>
    Public Sub Q1_02_DoneMarksBothTasksRight()
        Assert.Equal({True, True}, MarkWorkbook(New Q1_02, Q1_02Done))
    End Sub

    <Fact>
    Public Sub Q1_02_TitleColumnsOrOtherShapeFails()
        ' String.Replace changes both '/> endings, so the SmartArt also gains a PrintTitleColumns
        ' attribute, which the stub ignores. Only the PageSetup change counts, and it fails task
        ' 1.
        Assert.Equal({False, True}, MarkWorkbook(New Q1_02, Q1_02Done.Replace("'/>", "' PrintTitleColumns='$A:$A'/>")))
        ' Renaming the element leaves two plain autoshapes on 対策, so task 2 fails.
        Assert.Equal({True, False}, MarkWorkbook(New Q1_02, Q1_02Done.Replace("<SmartArt", "<Shape")))
    End Sub

    <Fact>
    Public Sub MissingSheetFailsItsTask()
        Assert.Equal({True, False}, MarkWorkbook(New Q1_02, Q1_02Done.Replace("対策", "別")))
        Assert.Equal({False, False}, MarkWorkbook(New Q1_01, "<Workbook/>"))
    End Sub

    <Fact>
    Public Sub OpenFileOfMissingFileFailsAndCloseFileClosesAll()
        Dim excel As New clsExcelWindow
        excel.OpenOffice()
        ' A missing file makes OpenFile return False instead of throwing, and the window still
        ' opens the next workbooks.
        Assert.False(excel.OpenFile(IO.Path.Combine(IO.Path.GetTempPath(), "missing.xml")))
        Assert.True(excel.OpenFile(WriteWorkbook(Q1_01Done)))
        Assert.True(excel.OpenFile(WriteWorkbook(Q1_02Done)))
        ' CloseFile closes both open workbooks, not just the active one.
        Assert.True(excel.CloseFile())
        Assert.Equal(0, excel.App.Workbooks.Count)
        excel.Quit()
    End Sub

End Class
