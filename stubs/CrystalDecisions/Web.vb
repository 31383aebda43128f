' Stand-in for CrystalDecisions.Web (Crystal Reports viewer, not rebuilt here): the viewer control
' the report pages declare. It renders nothing.
Namespace CrystalDecisions.Web

    Public Class CrystalReportViewer
        Inherits System.Web.UI.Control
    End Class

End Namespace
