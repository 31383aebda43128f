''' <summary>
''' Checks the home page. It shows a school line built from the School table and today's date with
''' the year in the Buddhist era. Its visit counter in nCounter.txt rises by one for each request,
''' even when requests arrive at the same moment. When the licence file is missing, it shows an
''' alert and disables both applicant buttons.
''' </summary>
<Collection("site")>
Public Class HomeTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    <Fact>
    Public Sub HomeShowsSchoolDateAndCountsVisits()
        ' Sets a known phone number so the whole school line can be compared exactly.
        Site.Sql(Site.YearDb, "update School set SCH_PHONE = '099-1234567'")
        Dim b As New Browser(Site.BaseUrl)
        b.Open("Default.aspx")
        Assert.Equal("โรงเรียนหนองใหญ่วิทยา อำเภอเมืองขอนแก่น จังหวัดขอนแก่น โทรศัพท์  099-1234567", b.Text("lblSchool"))
        ' The shown year is the current year plus 543.
        Assert.Equal(Now.ToString("dd/MM/") & (Now.Year + 543).ToString, b.Text("lblDate"))
        Dim count As Integer = Integer.Parse(b.Text("lblCount"))
        ' A second visit from a fresh Browser must show the counter one higher.
        Assert.Equal((count + 1).ToString, New Browser(Site.BaseUrl).Open("Default.aspx").Split({"lblCount"">"}, StringSplitOptions.None)(1).Split("<"c)(0))
    End Sub

    <Fact>
    Public Sub VisitorsArrivingTogetherAreAllServedAndEachCounted()
        Dim before As Integer = Integer.Parse(File.ReadAllText(Path.Combine(Site.Root, "nCounter.txt")))
        Using client As New Net.Http.HttpClient
            ' Sixteen concurrent requests must all succeed and raise the file's count by exactly
            ' 16.
            Dim answers As Net.Http.HttpResponseMessage() = Task.WhenAll(Enumerable.Range(1, 16).Select(Function(i) client.GetAsync(Site.BaseUrl & "Default.aspx"))).Result
            Assert.All(answers, Sub(a) Assert.Equal(Net.HttpStatusCode.OK, a.StatusCode))
        End Using
        Assert.Equal((before + 16).ToString, File.ReadAllText(Path.Combine(Site.Root, "nCounter.txt")))
    End Sub

    <Fact>
    Public Sub WithoutLicenceFileApplicantButtonsAreOff()
        Dim html As String = New Browser(Site.BaseUrl).Open("Default.aspx")
        Assert.Contains("alert(""3.โปรดตรวจสอบไฟล์สิทธิ์การใช้", html)
        Assert.Matches("name=""ctl00\$Button1""[^>]*disabled=""disabled""", html)
        Assert.Matches("name=""ctl00\$Button2""[^>]*disabled=""disabled""", html)
    End Sub
End Class
