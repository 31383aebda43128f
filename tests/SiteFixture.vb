Imports System.Net
Imports System.Net.Http
Imports System.Net.Sockets

''' <summary>
''' The built site, copied to a temporary folder with fresh databases and served by the README's
''' start command on free loopback ports, for all the tests; both servers stop at the end.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    ''' <summary>
    ''' Temporary copy of the site that the servers run from; every path the tests touch on disk
    ''' lies under it.
    ''' </summary>
    Public ReadOnly Root As String
    ''' <summary>
    ''' The address the start script prints, with Default.aspx cut off so that page names can be
    ''' appended.
    ''' </summary>
    Public ReadOnly BaseUrl As String
    ''' <summary>
    ''' Yearly database name built from the current year plus 543; in 2025 it is freshy2568.accdb.
    ''' </summary>
    Public ReadOnly YearDb As String = "freshy" & (Now.Year + 543).ToString & ".accdb"

    ''' <summary>
    ''' Works in a fixed order: find the repository, copy the site, start the servers, then wait
    ''' until the home page answers.
    ''' </summary>
    Public Sub New()
        Dim repo As String = AppContext.BaseDirectory
        ' Climbs from the test output folder until it finds a folder holding App.vbproj. Past the
        ' filesystem root, GetDirectoryName gives Nothing and Path.Combine throws.
        While Not File.Exists(Path.Combine(repo, "App.vbproj"))
            repo = Path.GetDirectoryName(repo)
        End While
        ' A GUID in N format (32 hex digits, no hyphens) keeps each run's folder apart.
        Root = Path.Combine(Path.GetTempPath(), "freshy-" & Guid.NewGuid().ToString("N"))
        CopyFolder(Path.Combine(repo, "site"), Root)
        Dim port As Integer = FreePort()
        ' The script receives the copied site and two separately chosen free ports through SITE,
        ' PORT and FCGI_PORT.
        Dim start As New ProcessStartInfo("bash", Path.Combine(repo, "start.sh")) With {.RedirectStandardOutput = True}
        start.Environment("SITE") = Root
        start.Environment("PORT") = port.ToString
        start.Environment("FCGI_PORT") = FreePort().ToString
        Using p As Process = Process.Start(start)
            ' ReadToEnd waits until the script closes its output, so the script has to finish
            ' while its servers keep running. All of its trimmed output is taken as the URL.
            BaseUrl = p.StandardOutput.ReadToEnd().Trim().Replace("Default.aspx", "")
            p.WaitForExit()
        End Using
        ' Polls the home page up to 60 times, one second apart. A failed request surfaces from
        ' Result as an AggregateException and counts as not ready. If no request returns 200, the
        ' constructor still returns and the tests meet the failure in their own requests.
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

    ''' <summary>
    ''' Copies recursively but leaves out every .accdb file and every folder named run, at any
    ''' depth.
    ''' </summary>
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
        ' Port 0 lets the system pick a free loopback port; the listener stops at once so that the
        ' script can bind that number.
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
        ' The statement is passed to sqlite3 as a single argument and run against
        ' Root/freshydata/databases/<database>. Trimming the output makes a single count read as,
        ' for example, "0".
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
        ' Each call overwrites the sign-in file with the school code, the password and a third
        ' line; the AdminF form is then filled in to match.
        File.WriteAllLines(Path.Combine(Root, "FreshyCode.Txt"), {"1040100001", "pass1234", "D18/04/2021"})
        Dim b As New Browser(BaseUrl)
        b.Open("AdminF.aspx")
        ' Level 0 picks radio value 3 and any other level picks 4; type and program default to
        ' empty fields.
        b.Click(button, {"TextSchoolCode", "1040100001"}, {"TextPassWord", "pass1234"}, {"RadioButtonMO", If(level = 0, "3", "4")}, {"TextType", type}, {"TextProgram", program})
        Return b
    End Function

    ''' <summary>
    ''' Inserts a complete application (every code valid, ChkData matching) into a table of a served
    ''' database, then applies the "column = value" assignments given, and returns its Admit_Counter.
    ''' </summary>
    Public Function AddApplicant(ByVal database As String, ByVal table As String, ByVal pin As String, ByVal firstName As String, ByVal lastName As String, Optional ByVal changes As String = "") As String
        ' ChkData is computed from the same PIN and names, so changing PIN, FIRSTNAME or LASTNAME
        ' through changes leaves it out of step.
        Sql(database, "insert into " & table & " (PIN, BIRTHDAY, PREFIX, FIRSTNAME, LASTNAME, NICKNAME, EPREFIX, EFIRSTNAME, ELASTNAME, AdType, Program_Code, PROGRAM, Blood_Group, Talent, Mobile, E_Mail, ExSCH_NAME, ExSCH_TUMBOL, ExSCH_AMPHUR, ExSCH_PROVINCE, ExEDBE, SEX, RELIGION, Race, Nationality, CRIPPLE, Talent_Code, Weight, Height, Home_ID, P_HOME, p_village, P_NO, P_GROUP, P_TUMBOL, P_AMPHUR, P_PROVINCE, P_ZIP, P_PHONE, Latitude, Longitude, AdService, TRAVELBY, S_HM_FAR, S_HM_TravelFee, S_HM_TravelTime, BTAMBOL, BAMPHUR, BPROVINCE, BHOSPITAL, Home_Related, School_Related, House_Code, F_PIN, F_NAME, F_Occupation, F_EARN, F_Mobile, F_Cripple, M_PIN, M_NAME, M_Occupation, M_EARN, M_Mobile, M_Cripple, A_PIN, A_NAME, A_Occupation, A_EARN, A_Mobile, A_Relative, A_Cripple, FM_Status, A_Relation, ChkData, DATE_ReForm, ComeInDay) values " &
            "('" & pin & "', '01/05/2557', 'เด็กชาย', '" & firstName & "', '" & lastName & "', 'ต้น', 'Master', 'Ton', 'Dee', '01', '01', 'ห้องเรียนทั่วไป', 'A', 'ร้องเพลง', '0812345678', 'ton@mail.example', 'บ้านหนองใหญ่', 'ในเมือง', 'เมืองขอนแก่น', 'ขอนแก่น', '2568', 1, 1, 1, 1, 1, 2, 45, 150, '40000000001', 'บ้านดี', 'หนองใหญ่', '12', '3', 'ในเมือง', 'เมืองขอนแก่น', 'ขอนแก่น', '40000', '043111111', '16.45', '102.81', 1, 2, 3.5, 20, 15, 'ในเมือง', 'เมืองขอนแก่น', 'ขอนแก่น', 'ศรีนครินทร์', 2, 1, 1, '3400000000011', 'นายพ่อ ดี', 3, 15000, '0811111111', 1, '3400000000022', 'นางแม่ ดี', 2, 12000, '0822222222', 1, '3400000000011', 'นายพ่อ ดี', 3, 15000, '0811111111', 'บิดา', 1, 1, 1, '" & ChkData(pin, firstName, lastName) & "', '2026-12-01', '20/03/2570')")
        ' changes is an SQL SET list such as "ROOM = 2, NA = 1", applied to every row with this
        ' PIN.
        If changes <> "" Then Sql(database, "update " & table & " set " & changes & " where PIN = '" & pin & "'")
        ' Gives the largest rowid with this PIN, which is the newest row when a PIN repeats.
        Return Sql(database, "select max(rowid) from " & table & " where PIN = '" & pin & "'")
    End Function

    ''' <summary>The check value the pages keep in ChkData for a PIN and names.</summary>
    Public Shared Function ChkData(ByVal pin As String, ByVal firstName As String, ByVal lastName As String) As String
        ' Rolling hash modulo 1000000007 over the PIN, first name and last name joined by "|"; the
        ' values stay far below Long's limit. For PIN a and names b and c, the steps are 97, 3131,
        ' 97159, 3012053, then 93373742.
        Dim check As Long = 0
        For Each c As Char In pin & "|" & firstName & "|" & lastName
            check = (check * 31 + AscW(c)) Mod 1000000007
        Next
        Return check.ToString
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each pidFile As String In Directory.GetFiles(Path.Combine(Root, "run"), "*.pid")
            Try
                Process.GetProcessById(Integer.Parse(File.ReadAllText(pidFile).Trim())).Kill(True)
            Catch ex As ArgumentException
            End Try
        Next
        ' The pause gives the killed processes time to release their files before the folder is
        ' deleted.
        Threading.Thread.Sleep(500)
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' xUnit builds one SiteFixture for all classes in the "site" collection, runs those classes one
''' after another rather than in parallel, and disposes the fixture after the last one.
''' </summary>
<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class
