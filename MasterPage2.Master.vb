' Shows the school name held in application state in lblSchool on every load, postbacks included;
' this page only reads that value.
Imports System.Data.OleDb

Public Class MasterPage2
    Inherits System.Web.UI.MasterPage

    Protected WithEvents lblSchool As System.Web.UI.WebControls.Label
    Protected WithEvents ContentPlaceHolder1 As System.Web.UI.WebControls.ContentPlaceHolder
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.lblSchool.Text = CStr(Application("SchoolName"))
    End Sub

End Class
