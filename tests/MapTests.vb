Imports System.Text.RegularExpressions

<Collection("site")>
Public Class MapTests
    ''' <summary>
    ''' The one SiteFixture that xUnit shares across every class in the "site" collection, so its
    ''' served site and databases persist from one test to the next.
    ''' </summary>
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>
    ''' Follows the school map from the home page, then asks for a route. The route button only
    ''' redirects once the hidden hlatitude and hlongitude fields hold the browser's position. That
    ''' position becomes N1/E1 and the school's coordinates become N2/E2.
    ''' </summary>
    <Fact>
    Public Sub SchoolMapShowsTheSchoolAndRoutesFromTheBrowsersPosition()
        Dim b As New Browser(Site.BaseUrl)
        b.Open("Default.aspx")
        b.Click("SchoolMap")
        Assert.EndsWith("maptoschool.aspx?C=ขอนแก่น&S=หนองใหญ่วิทยา&N=16.4322&E=102.8236", b.Location)
        Assert.Contains("<meta charset=""utf-8""/>", b.Follow())
        Assert.Equal("แผนที่ตั้ง  หนองใหญ่วิทยา  ขอนแก่น", b.Text("Label1"))
        Assert.Equal("[16.4322,102.8236]", b.Text("Label2"))
        Assert.Equal("16.4322 102.8236", b.Text("lat") & " " & b.Text("lng"))
        b.Click("Button2")
        ' With the hidden position fields left as they are, the click gives no redirect, so
        ' Location stays Nothing.
        Assert.Null(b.Location)
        b.Click("Button2", {"hlatitude", "16.40"}, {"hlongitude", "102.80"})
        Assert.EndsWith("maptohome.aspx?C=เส้นทางจากที่นี่ไป&S=หนองใหญ่วิทยา&R=ขอนแก่น&N1=16.40&E1=102.80&N2=16.4322&E2=102.8236", b.Location)
        Assert.Contains("<meta charset=""utf-8""/>", b.Follow())
        Assert.Equal("เส้นทางจากโรงเรียน [A] ไปบ้าน หนองใหญ่วิทยา ขอนแก่น [B] เส้นทางจากที่นี่ไป", b.Text("Label1"))
        Assert.Equal("16.40,102.80 16.4322,102.8236", b.Text("from") & " " & b.Text("to"))
        ' A change postback on hdistance must leave the route labels and both endpoints as they
        ' were.
        b.Change("hdistance", "3.2")
        Assert.Equal("เส้นทางจากโรงเรียน [A] ไปบ้าน หนองใหญ่วิทยา ขอนแก่น [B] เส้นทางจากที่นี่ไป", b.Text("Label1"))
        Assert.Equal("16.40,102.80 16.4322,102.8236", b.Text("from") & " " & b.Text("to"))
    End Sub

    ' Students a..f (room, ordinal, NA, tumbol, latitude, longitude); e and f lack a coordinate.
    Private Shared ReadOnly Students As String()() = {
        New String() {"a", "2", "5", "1", "โนนทอง14", "16.1", "102.1"}, New String() {"b", "2", "3", "0", "นาดี14", "16.2", "102.2"},
        New String() {"c", "2", "1", "1", "นาดี14", "16.3", "102.3"}, New String() {"d", "3", "1", "0", "โนนทอง14", "16.4", "102.4"},
        New String() {"e", "2", "2", "1", "โนนทอง14", "", "102.5"}, New String() {"f", "3", "9", "0", "โนนทอง14", "16.6", ""}}

    ''' <summary>
    ''' Each expected entry is a student letter, a space and a marker. The marker is B for students
    ''' whose NA is 1 and R for NA 0, and the expected order puts NA 1 rows before NA 0 rows. Room 0
    ''' admits every room, so d (room 3) appears. Students e and f never appear because one of their
    ''' coordinates is blank.
    ''' </summary>
    <Theory>
    <InlineData("maptogroup.aspx", "1", "2", "", "c B,a B,b R")>
    <InlineData("maptogroup.aspx", "4", "2", "โนนทอง14", "a B")>
    <InlineData("maptogroup.aspx", "1", "0", "", "c B,a B,b R,d R")>
    <InlineData("maptogroup.aspx", "4", "0", "โนนทอง14", "a B,d R")>
    <InlineData("maptogroups.aspx", "4", "2", "", "c B,a B,b R")>
    <InlineData("maptogroups.aspx", "1", "2", "โนนทอง14", "a B")>
    <InlineData("maptogroups.aspx", "4", "0", "", "c B,a B,b R,d R")>
    <InlineData("maptogroups.aspx", "1", "0", "โนนทอง14", "a B,d R")>
    Public Sub GroupMapListsTheSchoolThenTheFilteredStudentsWithCoordinates(ByVal page As String, ByVal level As String, ByVal room As String, ByVal tumbol As String, ByVal expected As String)
        ' Seeds xStudent3 and xStudent4 once, skipping a table that already holds m14 names, so
        ' later theory cases reuse the same rows. For example, student a in table 3 gets PIN
        ' 1400000030000 and first name m14a3.
        For Each table As String In {"3", "4"}
            If Site.Sql(Site.YearDb, "select count(*) from xStudent" & table & " where FIRSTNAME like 'm14%'") <> "0" Then Continue For
            For i As Integer = 0 To Students.Length - 1
                Dim s As String() = Students(i)
                Site.AddApplicant(Site.YearDb, "xStudent" & table, "14000000" & table & "000" & i, "m14" & s(0) & table, "Map", "ROOM = " & s(1) & ", Ordinal = " & s(2) & ", NA = " & s(3) & ", P_TUMBOL = '" & s(4) & "', Latitude = '" & s(5) & "', Longitude = '" & s(6) & "'")
            Next
        Next
        Dim html As String = New Browser(Site.BaseUrl).Open(page & "?L=" & level & "&R=" & room & "&T=" & tumbol)
        Assert.Contains("<meta charset=""utf-8""/>", html)
        ' Each table row becomes the first word of cell 1, cells 2 and 3, and cell 5, skipping
        ' cell 4, so a student row reads like "m14a3 16.1 102.1 B".
        Dim rows As List(Of String) = (From m As Match In Regex.Matches(html, "<tr><td>(.*?)</td><td>(.*?)</td><td>(.*?)</td><td>.*?</td><td>(.*?)</td></tr>")
                                       Select m.Groups(1).Value.Split(" "c)(0) & " " & m.Groups(2).Value & " " & m.Groups(3).Value & " " & m.Groups(4).Value).ToList
        ' The school itself must be the first row, carrying marker T.
        Assert.Matches("^หนองใหญ่วิทยา\S* 16\.4322 102\.8236 T$", rows(0))
        ' On both pages, level 1 reads xStudent3 and level 4 reads xStudent4.
        Dim table3or4 As String = If(level = "1", "3", "4")
        Dim want As List(Of String) = (From w As String In expected.Split(","c)
                                       Let s As String() = Students.First(Function(x) x(0) = w(0))
                                       Select "m14" & w(0) & table3or4 & " " & s(5) & " " & s(6) & " " & w(2)).ToList
        ' Only the seeded m14 rows are compared, so applicants added by other tests don't affect
        ' the result, but the order of the seeded rows must match exactly.
        Assert.Equal(want, rows.Where(Function(r) r.StartsWith("m14")).ToList)
    End Sub
End Class
