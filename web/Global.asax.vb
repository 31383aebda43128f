Imports System.Web.Hosting

Public Class Global_asax
    Inherits System.Web.HttpApplication

    ''' <summary>
    ''' The statistics pages open the yearly database through Application("provider").
    ''' </summary>
    Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        Application("provider") = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & HostingEnvironment.MapPath("~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb") & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD@" & (Now.Year + 543).ToString & ";Persist Security Info=False"
    End Sub

End Class
