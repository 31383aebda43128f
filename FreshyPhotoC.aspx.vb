''' <summary>
''' Shows one document image: image I under caption H, both from the query string, as the document
''' buttons of the application pages send them here.
''' </summary>
Partial Public Class FreshyPhotoC
    Inherits System.Web.UI.Page

    Protected WithEvents LabelH As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ImageI As Global.System.Web.UI.WebControls.Image

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LabelH.Text = Server.HtmlEncode(Request.QueryString("H"))
        ImageI.ImageUrl = Request.QueryString("I")
    End Sub

End Class
