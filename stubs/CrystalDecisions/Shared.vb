' Stand-in for CrystalDecisions.Shared (Crystal Reports, not rebuilt here): the export settings and
' enumerations the report pages set.
Namespace CrystalDecisions.Shared

    Public Enum OpenReportMethod
        OpenReportByDefault
        OpenReportByTempCopy
    End Enum

    Public Enum ExportFormatType
        NoFormat
        PortableDocFormat
    End Enum

    Public Enum ExportDestinationType
        NoDestination
        DiskFile
    End Enum

    Public Class ExportOptions
        Public Property ExportFormatType As ExportFormatType
        Public Property ExportDestinationType As ExportDestinationType
        Public Property DestinationOptions As Object
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

End Namespace
