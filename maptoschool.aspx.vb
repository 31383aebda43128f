Partial Public Class maptoschool
    Inherits System.Web.UI.Page
    Public FromLatitude As String = ""
    Public FromLongitude As String = ""
    Public ToLatitude As String = ""
    Public ToLongitude As String = ""
    Public FromToStr As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SCH3 As String = Request.QueryString("C")
        Dim SCH2 As String = Request.QueryString("S")
        Dim N1, E1 As String
        N1 = Request.QueryString("N")
        E1 = Request.QueryString("E")

        FromLatitude = N1 : FromLongitude = E1
        ToLatitude = N1 : ToLongitude = E1
        FromToStr = Server.HtmlEncode(SCH2) & "<br/>" & Server.HtmlEncode(SCH3)
        Label1.Text = Server.HtmlEncode("แผนที่ตั้ง  " & SCH2 & "  " & SCH3)
        Label2.Text = Server.HtmlEncode("[" & N1 & "," & E1 & "]")

        SchoolName.Value = SCH2
        SchoolCode.Value = SCH3

    End Sub
    Public Function cutnullstring(ByVal ystr As String) As String
        Dim xstr As String = "-"
        If IsDBNull(ystr) = False AndAlso ystr IsNot Nothing Then xstr = ystr.ToString.Trim
        cutnullstring = xstr
    End Function
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If hlatitude.Value.ToString <> "" And hlongitude.Value.ToString <> "" Then

            Response.Redirect("maptohome.aspx?C=" & "เส้นทางจากที่นี่ไป&S=" & Server.UrlEncode(SchoolName.Value.ToString) & "&R=" & Server.UrlEncode(SchoolCode.Value.ToString) & "&N1=" & Server.UrlEncode(hlatitude.Value.ToString) & "&E1=" & Server.UrlEncode(hlongitude.Value.ToString) & "&N2=" & Server.UrlEncode(ToLatitude) & "&E2=" & Server.UrlEncode(ToLongitude))

        End If
    End Sub
End Class
