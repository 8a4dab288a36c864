''' <summary>
''' Holds shared read-only settings for the Excel edition of the application. These cover display
''' names, folder and icon names, the window class and registry paths used to locate Excel, the
''' topic list with per-topic counts, and XML namespace prefixes. GetOfficeType returns
''' clsExcelWindow, which is the same class that OfficeAppClassName names as text, so the two name
''' one class.
''' </summary>
Public Class clsMos
    Inherits clsMosBase
    '正規-----------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly VersionCode As String = "01-001"

    Public Shared ReadOnly AppConstName As String = "MOS Excel 2010 模擬試験 体験版CD-ROM"
    Public Shared ReadOnly TextName As String = "Excel 2010"
    Public Shared ReadOnly LevelName As String = "スペシャリスト（一般）"

    Public Shared ReadOnly CdRomVolumeLabel As String = "EX2010STR"
    Public Shared ReadOnly HistoryFolderName As String = "VELROVIK Shuppan History Trial\MOS-Excel2010-Trial"

    Friend Shared ReadOnly _StudyFolderName As String = "MOS-Excel2010(2)-Trial"
    Friend Shared ReadOnly _IconName As String = "MOS2010.icon.ico"

    Public Shared ReadOnly OfficeAppClassName As String = "clsExcelWindow"

    '================================================================================

    Public Shared Function GetOfficeType() As System.Type
        Return GetType(clsExcelWindow)
    End Function

    ''' <summary>
    ''' There are eight topic names. ExamRandomQuestQtyList below also has eight entries, one count
    ''' for each position.
    ''' </summary>
    Public Shared ReadOnly StandardList() As String = { _
        "Excel環境の管理", _
        "セルデータの作成", _
        "セルやワークシートの書式設定", _
        "ワークシートやブックの管理", _
        "数式や関数の適用", _
        "視覚的なデータの表示", _
        "ワークシートのデータの共有", _
        "データの分析と整理"}

    ''' <summary>
    ''' The counts across the eight positions sum to 25.
    ''' </summary>
    Public Shared ReadOnly ExamRandomQuestQtyList() As Integer = {2, 2, 4, 3, 5, 4, 2, 3}

    '----------------------------------------------------------------------------------------------------------------------
    Public Shared ReadOnly OfficeFileName As String = "EXCEL.EXE"
    ''' <summary>
    ''' clsExcelWindow._OpenOffice passes this class name and InnerWindowTitle when it looks for the
    ''' main window of the Excel instance it started.
    ''' </summary>
    Public Shared ReadOnly WindowClassName As String = "XLMAIN"
    Public Shared ReadOnly InnerWindowTitle As String = "Microsoft Excel"
    Public Shared ReadOnly OfficeInstallRootKey As String = "Software\Microsoft\Office\14.0\Excel\InstallRoot"
    Public Shared ReadOnly OfficeOptionsKey As String = "Software\Microsoft\Office\14.0\Excel\Options"

    ''' <summary>
    ''' Each inner array holds a prefix followed by its namespace URI, eleven pairs in all. They
    ''' cover the package, markup-compatibility, relationship, VML, DrawingML, chart, diagram,
    ''' picture and spreadsheet-drawing namespaces.
    ''' </summary>
    Public Shared ReadOnly XmlNamespaceList()() As String = _
    {New String() {"pkg", "http://schemas.microsoft.com/office/2006/xmlPackage"}, _
     New String() {"mc", "http://schemas.openxmlformats.org/markup-compatibility/2006"}, _
     New String() {"r", "http://schemas.openxmlformats.org/officeDocument/2006/relationships"}, _
     New String() {"o", "urn:schemas-microsoft-com:office:office"}, _
     New String() {"v", "urn:schemas-microsoft-com:vml"}, _
     New String() {"a", "http://schemas.openxmlformats.org/drawingml/2006/main"}, _
     New String() {"c", "http://schemas.openxmlformats.org/drawingml/2006/chart"}, _
     New String() {"dgm", "http://schemas.openxmlformats.org/drawingml/2006/diagram"}, _
     New String() {"pic", "http://schemas.openxmlformats.org/drawingml/2006/picture"}, _
     New String() {"xdr", "http://schemas.openxmlformats.org/drawingml/2006/spreadsheetDrawing"}, _
     New String() {"a14", "http://schemas.microsoft.com/office/drawing/2010/main"}}

End Class
