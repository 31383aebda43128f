Partial Public Class maptoschool
    Inherits System.Web.UI.Page
    Public FromLatitude As String = ""
    Public FromLongitude As String = ""
    Public ToLatitude As String = ""
    Public ToLongitude As String = ""
    Public FromToStr As String = ""
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SchProvince As String = Request.QueryString("C")
        Dim SchName As String = Request.QueryString("S")
        Dim N1, E1 As String
        N1 = Request.QueryString("N")
        E1 = Request.QueryString("E")

        FromLatitude = N1 : FromLongitude = E1
        ' From and To both take the one point from the query string, so the map's start and end
        ' coincide at that location.
        ToLatitude = N1 : ToLongitude = E1
        FromToStr = Server.HtmlEncode(SchName) & "<br/>" & Server.HtmlEncode(SchProvince)
        ' The whole label text is encoded, because a Label writes its text without encoding.
        Label1.Text = Server.HtmlEncode("แผนที่ตั้ง  " & SchName & "  " & SchProvince)
        Label2.Text = Server.HtmlEncode("[" & N1 & "," & E1 & "]")

        ' Keeps the name and province in server controls, so Button2_Click can pass them on to
        ' maptohome.
        SchoolName.Value = SchName
        SchoolCode.Value = SchProvince

    End Sub
    Public Function cutnullstring(ByVal ystr As String) As String
        Dim xstr As String = "-"
        If IsDBNull(ystr) = False AndAlso ystr IsNot Nothing Then xstr = ystr.ToString.Trim
        cutnullstring = xstr
    End Function
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Redirects only when both hidden coordinates hold a value. Otherwise the click does
        ' nothing.
        If hlatitude.Value <> "" And hlongitude.Value <> "" Then

            ' The hidden coordinates become the start (N1/E1) and the point in this page's query
            ' string becomes the end (N2/E2).
            Response.Redirect("maptohome.aspx?C=" & "เส้นทางจากที่นี่ไป&S=" & Server.UrlEncode(SchoolName.Value) & "&R=" & Server.UrlEncode(SchoolCode.Value) & "&N1=" & Server.UrlEncode(hlatitude.Value) & "&E1=" & Server.UrlEncode(hlongitude.Value) & "&N2=" & Server.UrlEncode(ToLatitude) & "&E2=" & Server.UrlEncode(ToLongitude))

        End If
    End Sub
End Class
