Imports System.Text.RegularExpressions

<Collection("site")>
Public Class StatisticsTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>
    ''' Takes the first table whose id ends in an underscore followed by the given id, through its
    ''' closing tag. Singleline lets the match span several lines.
    ''' </summary>
    Private Shared Function Grid(ByVal html As String, ByVal id As String) As String
        Return Regex.Match(html, "<table[^>]*id=""\w*_" & id & """.*?</table>", RegexOptions.Singleline).Value
    End Function

    <Theory>
    <InlineData("FreshyStatMO1.aspx", "3", "4")>
    <InlineData("FreshyStatMO4.aspx", "4", "3")>
    Public Sub GridsShowTheLevelsRowsByCodeMode(ByVal page As String, ByVal level As String, ByVal other As String)
        ' Code 01 rows belong in GridView1, 02 in GridView2 and 03 in GridView3. Rows for the
        ' other level must not appear anywhere on the page.
        For Each lv As String In {level, other}
            Site.Sql(Site.YearDb, "insert into Statistic1 values ('" & lv & "', '01', 'ประเภท" & lv & "', 5, 6, 11, 2, 3, 5), ('" & lv & "', '02', 'โรงเรียน" & lv & "', 1, 1, 2, 0, 1, 1), ('" & lv & "', '03', 'จังหวัด" & lv & "', 7, 8, 15, 4, 4, 8)")
        Next
        Dim b As New Browser(Site.BaseUrl)
        b.Open("Default.aspx")
        Dim school As String = b.Text("lblSchool")
        Dim html As String = b.Open(page)
        ' The page's school label must match the one on the home page.
        Assert.Equal(school, b.Text("lblSchool"))
        Assert.Matches("<td>ประเภท" & level & "</td><td>5</td><td>6</td><td>11</td><td>2</td><td>3</td><td>5</td>", Grid(html, "GridView1"))
        Assert.Contains("<td>โรงเรียน" & level & "</td>", Grid(html, "GridView2"))
        Assert.Contains("<td>จังหวัด" & level & "</td>", Grid(html, "GridView3"))
        Assert.DoesNotContain("โรงเรียน" & level, Grid(html, "GridView1"))
        For Each label As String In {"ประเภท", "โรงเรียน", "จังหวัด"}
            Assert.DoesNotContain("<td>" & label & other & "</td>", html)
        Next
        ' The rows are cleared only after every assertion has passed.
        Site.Sql(Site.YearDb, "delete from Statistic1")
    End Sub
End Class
