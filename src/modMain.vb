Public Module modMain

    ''' <summary>
    ''' MOS2010.exe question workbook: opens the workbook in Excel, waits while the tasks are done,
    ''' then marks the question and prints one line a task.
    ''' </summary>
    Public Function Main(ByVal args() As String) As Integer

        Dim quest As clsExcelQuest = CType(Activator.CreateInstance(Type.GetType("MOS2010." & args(0))), clsExcelQuest)
        Dim excel As clsExcelWindow = CType(Activator.CreateInstance(clsMos.GetOfficeType()), clsExcelWindow)

        If Not (excel.OpenOffice() AndAlso excel.OpenFile(IO.Path.GetFullPath(args(1)))) Then
            Console.WriteLine("Excel でブックを開けませんでした: " & args(1))
            Return 1
        End If

        Console.WriteLine("Excel でタスクを行い、終わったら Enter キーを押してください。")
        Console.ReadLine()
        Do While clsWinApi.IsWindow(excel.GetDialogBox())
            Console.WriteLine("Excel でダイアログ ボックスが開いています。閉じてから Enter キーを押してください。")
            Console.ReadLine()
        Loop

        Dim results() As Boolean = quest.Mark(excel)
        For i As Integer = 0 To results.Length - 1
            Console.WriteLine("タスク" & (i + 1) & ": " & If(results(i), "○", "×"))
        Next

        excel.CloseFile()
        excel.Quit()
        Return 0

    End Function

End Module
