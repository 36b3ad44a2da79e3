' Stand-in for CrystalDecisions.Shared (Crystal Reports runtime), written for this project.
' It holds only the export settings the report forms set (disk file destination, Excel format)
' and RequestContext, which the generated Cached* report wrappers name as a parameter type.
' ReportDocument.Export reads these settings and writes the Excel format as an .xls workbook.

Namespace CrystalDecisions.Shared

    Public Enum ExportDestinationType
        DiskFile = 1
    End Enum

    Public Enum ExportFormatType
        Excel = 4
    End Enum

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class ExcelFormatOptions
    End Class

    Public Class RequestContext
    End Class

End Namespace
