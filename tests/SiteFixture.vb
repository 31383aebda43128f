Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets

''' <summary>
''' The built site, copied to a temporary folder with fresh databases and served by the README's
''' start command on free loopback ports, for all the tests; both servers stop at the end.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public ReadOnly Root As String
    Public ReadOnly BaseUrl As String
    Public ReadOnly YearDb As String = "freshy" & (Now.Year + 543).ToString & ".accdb"

    Public Sub New()
        Dim repo As String = AppContext.BaseDirectory
        While Not File.Exists(Path.Combine(repo, "App.vbproj"))
            repo = Path.GetDirectoryName(repo)
        End While
        Root = Path.Combine(Path.GetTempPath(), "freshy-" & Guid.NewGuid().ToString("N"))
        CopyFolder(Path.Combine(repo, "site"), Root)
        Dim port As Integer = FreePort()
        Dim start As New ProcessStartInfo("bash", Path.Combine(repo, "start.sh")) With {.RedirectStandardOutput = True}
        start.Environment("SITE") = Root
        start.Environment("PORT") = port.ToString
        start.Environment("FCGI_PORT") = FreePort().ToString
        Using p As Process = Process.Start(start)
            BaseUrl = p.StandardOutput.ReadToEnd().Trim().Replace("Default.aspx", "")
            p.WaitForExit()
        End Using
        Using client As New HttpClient With {.Timeout = TimeSpan.FromSeconds(120)}
            For attempt As Integer = 1 To 60
                Try
                    If client.GetAsync(BaseUrl & "Default.aspx").Result.StatusCode = HttpStatusCode.OK Then Exit For
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(1000)
            Next
        End Using
    End Sub

    Private Shared Sub CopyFolder(ByVal source As String, ByVal target As String)
        Directory.CreateDirectory(target)
        For Each f As String In Directory.GetFiles(source)
            If Not f.EndsWith(".accdb") Then File.Copy(f, Path.Combine(target, Path.GetFileName(f)))
        Next
        For Each d As String In Directory.GetDirectories(source)
            If Path.GetFileName(d) <> "run" Then CopyFolder(d, Path.Combine(target, Path.GetFileName(d)))
        Next
    End Sub

    Private Shared Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    ''' <summary>
    ''' Runs SQL on one of the served databases and gives what sqlite3 prints, one row a line.
    ''' </summary>
    Public Function Sql(ByVal database As String, ByVal statement As String) As String
        Dim run As New ProcessStartInfo("sqlite3", {Path.Combine(Root, "freshydata", "databases", database), statement}) With {.RedirectStandardOutput = True}
        Using p As Process = Process.Start(run)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>
    ''' Writes the staff sign-in file and gives a browser signed in through AdminF with the button
    ''' named (Button1 for AdminF1, Button9 for AdminF3), level index, type and program.
    ''' </summary>
    Public Function SignedIn(ByVal button As String, ByVal level As Integer, Optional ByVal type As String = "", Optional ByVal program As String = "") As Browser
        File.WriteAllLines(Path.Combine(Root, "FreshyCode.Txt"), {"1040100001", "pass1234", "D18/04/2021"})
        Dim b As New Browser(BaseUrl)
        b.Open("AdminF.aspx")
        b.Click(button, {"TextSchoolCode", "1040100001"}, {"TextPassWord", "pass1234"}, {"RadioButtonMO", If(level = 0, "3", "4")}, {"TextType", type}, {"TextProgram", program})
        Return b
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each pidFile As String In Directory.GetFiles(Path.Combine(Root, "run"), "*.pid")
            Try
                Process.GetProcessById(Integer.Parse(File.ReadAllText(pidFile).Trim())).Kill(True)
            Catch ex As ArgumentException
            End Try
        Next
        Threading.Thread.Sleep(500)
        Directory.Delete(Root, True)
    End Sub
End Class

<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
