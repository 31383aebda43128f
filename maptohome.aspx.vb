''' <summary>
''' Shows a route between two points passed in the query string: N1/E1 as the start and N2/E2 as the
''' end, with S, R and C as the texts shown with them. On first load it copies these into hidden
''' inputs and into the public strings that the page markup reads. Page fields are rebuilt on every
''' request, so on a postback the same strings are restored from the hidden inputs instead of the
''' query string.
''' </summary>
Public Class maptohome
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents hlatitude As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hlongitude As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hdistance As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Me_N1 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Me_E1 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Me_N2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Me_E2 As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Me_FromToStr As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Public FromLatitude As String = ""
    Public FromLongitude As String = ""
    Public ToLatitude As String = ""
    Public ToLongitude As String = ""
    Public FromToStr As String = ""

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Dim C As String = Request.QueryString("C")
            Dim S As String = Request.QueryString("S")
            Dim R As String = Request.QueryString("R")
            Me_N1.Value = Request.QueryString("N1")
            Me_E1.Value = Request.QueryString("E1")
            Me_N2.Value = Request.QueryString("N2")
            Me_E2.Value = Request.QueryString("E2")
            ' S and R are encoded one by one and joined by a literal break, so the markup can
            ' write FromToStr as HTML. The hidden field keeps the raw text joined by a space. For
            ' S="A" and R="B", the first load gives "A<br/>B" and a postback gives "A B".
            FromToStr = Server.HtmlEncode(S) & "<br/>" & Server.HtmlEncode(R)
            Me_FromToStr.Value = S & " " & R
            FromLatitude = Me_N1.Value
            FromLongitude = Me_E1.Value
            ToLatitude = Me_N2.Value
            ToLongitude = Me_E2.Value
            ' Label.Text is written out without encoding, so each value from the query string is
            ' encoded here.
            Label1.Text = "เส้นทางจากโรงเรียน [A] ไปบ้าน " & Server.HtmlEncode(Me_FromToStr.Value) & " [B] " & Server.HtmlEncode(C)
        Else
            FromLatitude = Me_N1.Value
            FromLongitude = Me_E1.Value
            ToLatitude = Me_N2.Value
            ToLongitude = Me_E2.Value
            ' The hidden value holds raw text, so it is encoded again on each postback.
            FromToStr = Server.HtmlEncode(Me_FromToStr.Value)
        End If

    End Sub

    ''' <summary>
    ''' Returns the argument trimmed, or "-" when it is Nothing. For example, "  12 " gives "12".
    ''' </summary>
    Public Function cutnullstring(ByVal ystr As String) As String
        Dim ystr2 As String = "-"
        If Not IsDBNull(ystr) AndAlso ystr IsNot Nothing Then
            ystr2 = ystr.ToString.Trim
        End If
        Return ystr2
    End Function
End Class
