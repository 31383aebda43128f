Imports System.Net

<Collection("site")>
Public Class StaffSignInTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    <Fact>
    Public Sub RightCodeAndPasswordRedirectWithTheUserCookie()
        ' Level 1 sends radio value 4, yet the cookie is expected to carry ck_MO=1 alongside the
        ' code, type and program.
        Dim b As Browser = Site.SignedIn("Button1", 1, "02", "01")
        Assert.Equal(HttpStatusCode.MovedPermanently, b.Status)
        Assert.EndsWith("AdminF1.aspx", b.Location)
        Dim cookie As Cookie = b.Cookies.GetCookies(New Uri(Site.BaseUrl))("fUser")
        Assert.Equal("ck_SchoolCode=1040100001&ck_MO=1&ck_Type=02&ck_Program=01", cookie.Value)
        b = Site.SignedIn("Button9", 0)
        Assert.EndsWith("AdminF3.aspx", b.Location)
        ' The sign-in file must not be readable through the web server.
        Assert.DoesNotContain("pass1234", New Browser(Site.BaseUrl).Open("FreshyCode.Txt"))
    End Sub

    <Theory>
    <InlineData("pass1234x")>
    <InlineData("")>
    Public Sub WrongOrBlankPasswordIsRefused(ByVal password As String)
        ' Writes the sign-in file first, so that the refusal comes from the password alone.
        Site.SignedIn("Button1", 0)
        Dim b As New Browser(Site.BaseUrl)
        b.Open("AdminF.aspx")
        b.Click("Button1", {"TextSchoolCode", "1040100001"}, {"TextPassWord", password})
        Assert.Equal(HttpStatusCode.OK, b.Status)
        Assert.Equal("กรอกรหัสผู้ใช้และรหัสผ่าน ?", b.Text("LabelPWFail"))
        Assert.Null(b.Cookies.GetCookies(New Uri(Site.BaseUrl))("fUser"))
    End Sub

    <Fact>
    Public Sub StaffMasterShowsTheFormSchoolAndCountsIt()
        ' Each AdminF load adds one to nCounter; the page shows the new value in brackets and also
        ' stores it.
        Dim before As Integer = Integer.Parse(Site.Sql("FreshyForm3.accdb", "select nCounter from School"))
        Dim b As New Browser(Site.BaseUrl)
        b.Open("AdminF.aspx")
        Assert.Equal("โรงเรียนหนองใหญ่วิทยา  อำเภอ เมืองขอนแก่น  จังหวัด ขอนแก่น  รหัสโรงเรียน 1040100001", b.Text("lblSchool"))
        Assert.Equal("[" & (before + 1).ToString & "]", b.Text("lblCounter"))
        Assert.Equal((before + 1).ToString, Site.Sql("FreshyForm3.accdb", "select nCounter from School"))
    End Sub
End Class
