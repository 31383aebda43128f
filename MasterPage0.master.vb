Partial Public Class MasterPage0
    Inherits System.Web.UI.MasterPage

End Class
