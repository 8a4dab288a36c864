' Stand-in for Excel 2010 and its interop types: only the members that src/ calls. A workbook is
' read from a plain XML file (see README.md); nothing is drawn and no process is started.

Namespace Microsoft.Office.Core

    Public Enum MsoShapeType As Integer
        msoAutoShape = 1
        msoChart = 3
        msoSmartArt = 24
    End Enum

End Namespace

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")> _
    Public Class Application
        Public Visible As Boolean
        Public ActiveWorkbook As Workbook
        Public ReadOnly Workbooks As New Workbooks(Me)
        ''' <summary>0: the stand-in has no window.</summary>
        Public ReadOnly Hwnd As Integer

        ''' <summary>There is no process to end.</summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly _App As Application
        Friend ReadOnly List As New List(Of Workbook)

        Friend Sub New(ByVal app As Application)
            _App = app
        End Sub

        ''' <summary>Reads the workbook XML and makes it the active workbook; other files throw.</summary>
        Public Function Open(ByVal fileName As String) As Workbook
            Dim root As XElement = XDocument.Load(fileName).Root
            If root.Name <> "Workbook" Then Throw New IO.InvalidDataException(fileName & " is no workbook.")
            Dim book As New Workbook(_App)
            For Each sheet As XElement In root.Elements("Sheet")
                book.Sheets.Add(sheet.@Name, New _Worksheet(sheet))
            Next
            List.Add(book)
            _App.ActiveWorkbook = book
            Return book
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        ''' <summary>Counts from 1.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Workbook
            Get
                Return List(index - 1)
            End Get
        End Property
    End Class

    Public Class Workbook
        Private ReadOnly _App As Application
        ''' <summary>
        ''' Sheets is a dictionary keyed by sheet name, unlike Excel's Sheets, which also takes a
        ''' 1-based index. A name missing here throws KeyNotFoundException, and a repeated Name in
        ''' the XML makes Open throw.
        ''' </summary>
        Public ReadOnly Sheets As New Dictionary(Of String, _Worksheet)

        Friend Sub New(ByVal app As Application)
            _App = app
        End Sub

        ''' <summary>
        ''' saveChanges is ignored and nothing is written, whereas Excel saves the workbook first
        ''' when it is True.
        ''' </summary>
        Public Sub Close(ByVal saveChanges As Boolean)
            _App.Workbooks.List.Remove(Me)
            If _App.ActiveWorkbook Is Me Then _App.ActiveWorkbook = Nothing
        End Sub
    End Class

    ''' <summary>A PageSetup child sets the page setup; every other child is a shape, in order.</summary>
    Public Class _Worksheet
        Public ReadOnly PageSetup As New PageSetup
        Public ReadOnly Shapes As New Shapes

        Friend Sub New(ByVal sheet As XElement)
            For Each child As XElement In sheet.Elements()
                If child.Name = "PageSetup" Then PageSetup.Load(child) Else Shapes.List.Add(New Shape(child))
            Next
        End Sub
    End Class

    Public Class PageSetup
        Public LeftHeader As String = ""
        Public CenterHeader As String = ""
        Public RightHeader As String = ""
        Public LeftFooter As String = ""
        Public CenterFooter As String = ""
        Public RightFooter As String = ""
        Public PrintTitleRows As String = ""
        Public PrintTitleColumns As String = ""
        Public ReadOnly FirstPage As New Page

        ''' <summary>Each attribute sets the member of its name; FirstPage's set the Text of theirs.</summary>
        Friend Sub Load(ByVal element As XElement)
            For Each attribute As XAttribute In element.Attributes()
                CallByName(Me, attribute.Name.LocalName, CallType.Let, attribute.Value)
            Next
            For Each attribute As XAttribute In element.Elements("FirstPage").Attributes()
                CallByName(FirstPage, attribute.Name.LocalName, CallType.Get).Text = attribute.Value
            Next
        End Sub
    End Class

    Public Class Page
        Public ReadOnly LeftHeader As New HeaderFooter
        Public ReadOnly CenterHeader As New HeaderFooter
        Public ReadOnly RightHeader As New HeaderFooter
        Public ReadOnly LeftFooter As New HeaderFooter
        Public ReadOnly CenterFooter As New HeaderFooter
        Public ReadOnly RightFooter As New HeaderFooter
    End Class

    Public Class HeaderFooter
        Public Text As String = ""
    End Class

    Public Class Shapes
        Friend ReadOnly List As New List(Of Shape)

        ''' <summary>Counts from 1.</summary>
        Public Function Item(ByVal index As Integer) As Shape
            ' Item takes only a number here, whereas Excel's Shapes.Item also takes a shape name.
            Return List(index - 1)
        End Function
    End Class

    ''' <summary>Chart: an embedded chart; SmartArt: a SmartArt graphic; any other element: another shape.</summary>
    Public Class Shape
        Public ReadOnly Type As Microsoft.Office.Core.MsoShapeType = Microsoft.Office.Core.MsoShapeType.msoAutoShape
        Public ReadOnly OLEFormat As OLEFormat
        Public ReadOnly SmartArt As SmartArt

        Friend Sub New(ByVal element As XElement)
            Select Case element.Name.LocalName
                Case "Chart"
                    Type = Microsoft.Office.Core.MsoShapeType.msoChart
                    OLEFormat = New OLEFormat(New ChartObject(element))
                Case "SmartArt"
                    Type = Microsoft.Office.Core.MsoShapeType.msoSmartArt
                    SmartArt = New SmartArt(element)
            End Select
        End Sub
    End Class

    Public Class OLEFormat
        Public ReadOnly [Object] As Object

        Friend Sub New(ByVal obj As Object)
            [Object] = obj
        End Sub
    End Class

    Public Class ChartObject
        Public ReadOnly Height As Double
        Public ReadOnly Width As Double
        Public ReadOnly ShapeRange As New ShapeRange

        Friend Sub New(ByVal element As XElement)
            Height = Val(element.@Height)
            Width = Val(element.@Width)
            ShapeRange.Fill.GradientVariant = CInt(Val(element.@GradientVariant))
        End Sub
    End Class

    Public Class ShapeRange
        Public ReadOnly Fill As New FillFormat
    End Class

    ''' <summary>GradientVariant 0: no gradient fill.</summary>
    Public Class FillFormat
        Public GradientVariant As Integer
    End Class

    Public Class SmartArt
        Public ReadOnly Layout As New SmartArtName
        Public ReadOnly QuickStyle As New SmartArtName
        ''' <summary>
        ''' Reverse is Boolean here, whereas Office's SmartArt.Reverse is an MsoTriState. Only the
        ''' exact attribute text true sets it.
        ''' </summary>
        Public ReadOnly Reverse As Boolean

        Friend Sub New(ByVal element As XElement)
            Layout.Name = element.@Layout
            QuickStyle.Name = element.@QuickStyle
            Reverse = element.@Reverse = "true"
        End Sub
    End Class

    ''' <summary>The name of a SmartArt layout or quick style.</summary>
    Public Class SmartArtName
        Public Name As String
    End Class

End Namespace
