' Builds the shared header for every page that uses this master. It shows the date, the school
' named in the yearly Access database and a visit counter, and it enables or disables the menu
' buttons from a license text file. Page_Load derives the database path and password from the
' current year on every request. It queries the database, increments the counter and reads the
' license only on the first, non-postback load. Most other handlers move the user to another page
' with Server.Transfer, while SchoolMap_Click reads the school's coordinates and redirects.
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI
Imports System.Drawing

Partial Public Class MasterPage
    Inherits System.Web.UI.MasterPage
    ''' <summary>
    ''' The default path holds a placeholder year; Page_Load replaces it on every request with the
    ''' year plus 543, so 2024 gives freshy2567.accdb.
    ''' </summary>
    Public MoDataBase As String = "~/freshydata/databases/freshyYYYY.accdb"    '  DataBase Year 
    ''' <summary>
    ''' Rebuilt in Page_Load and SchoolMap_Click from the same year plus 543, so the password and
    ''' the database file are chosen by the same year.
    ''' </summary>
    Public MoPassword As String = "YOUR_DB_PASSWORD@YYYY"    ' DataBase Year
    Public SchDataBase As String = "~/freshydata/databases/FreshySchool.ACCDB"       '  DataBase School
    ''' <summary>
    ''' Gregorian year that the license check compares against; Page_Load sets it to the current
    ''' year, capped at 2027.
    ''' </summary>
    Dim ActiveYear As String = "2000"   ' Freshy Year

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Yrnow As Integer
        Dim SchConnetStr As String
        Dim SchPath As String
        Dim SchMSAccess1 As OleDbDataAdapter
        Dim SchDs As DataSet
        Dim SearchSchStr As String
        Dim MyGoodDoGrade As Boolean
        Dim SchoolType As String
        Dim ServerCounterPath As String
        Dim filestream1, filestream2 As System.IO.FileStream
        Dim streamreader1 As System.IO.StreamReader
        Dim streamwriter1 As System.IO.StreamWriter
        Dim tmp As String
        Dim countcall As Long
        Dim Grade As String
        Dim DoGrade As String
        Dim BookMark As String
        Dim i_SchLicFile As String
        Dim LicensePass As Boolean
        Dim DoGradeCode As String
        Dim fs As System.IO.FileStream
        Dim sr As System.IO.StreamReader
        Dim MyBookMark As String


        ' Show Time
        lblDate.Text = DigIt2(Now.Day) + "/" + DigIt2(Now.Month) + "/" + DigIt2(Now.Year + 543)
        ' Adds 543 to the Gregorian year to choose the database file, e.g. 2024 becomes 2567; the
        ' date label above uses the same offset.
        MoDataBase = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
        'Mo Databases YEAR
        MoPassword = "YOUR_DB_PASSWORD@" & (Now.Year + 543).ToString
        'Mo Password Year
        Yrnow = Now.Year
        ' Until 2027 ActiveYear equals the current year, so the year check below passes; from 2028
        ' it stays "2027", the check fails and the buttons are disabled.
        If Yrnow <= 2027 Then
            ActiveYear = Yrnow.ToString
        Else
            ActiveYear = "2027"
        End If

        ' The database query, counter increment and license check run only on the first load, so a
        ' postback from this page is not counted as a new visit and does not query again.
        If Page.IsPostBack = False Then
            ServerCounterPath = (Server.MapPath("~/nCounter.txt"))  '  V2555
            SchPath = (Server.MapPath(MoDataBase))

            ' The ACE OLEDB provider opens the password-protected Access file for the current
            ' year; if the file is absent at the mapped path, Fill fails.
            SchConnetStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + SchPath + ";Jet OLEDB:Database Password=" + MoPassword + ";Persist Security Info=False"
            Dim SchConn1 As OleDbConnection = New OleDbConnection(SchConnetStr)
            SearchSchStr = "SELECT [SCH_ID], [SCH_NAME], [AREA_ID], [SCH_TUMBOL], [SCH_AMPHUR], [SCH_PROVINCE], [SCH_PHONE] FROM [School] ORDER BY [SCH_ID]"
            SchMSAccess1 = New OleDbDataAdapter(SearchSchStr, SchConn1)
            SchDs = New DataSet
            ' Fill opens the connection itself because it starts closed, and closes it again
            ' afterwards.
            SchMSAccess1.Fill(SchDs, "School")
            DoGradeCode = "XX"
            MyGoodDoGrade = True
            ' ' School Information subject "สำนักงาน"
            lblSchool.Text = "โรงเรียน" + SchDs.Tables("School").Rows(0).Item("SCH_NAME") + " อำเภอ" + SchDs.Tables("School").Rows(0).Item("SCH_AMPHUR") + " จังหวัด" + SchDs.Tables("School").Rows(0).Item("SCH_PROVINCE") + " โทรศัพท์  " + SchDs.Tables("School").Rows(0).Item("SCH_PHONE")
            ' Only the first School row (the lowest SCH_ID) is used, and an empty table makes
            ' Rows(0) throw. The label text goes into Application state, which all sessions share,
            ' and each first load overwrites it.
            Me.Application("SchoolName") = lblSchool.Text
            Me.Application("SchoolTitle") = "โรงเรียน" + SchDs.Tables("School").Rows(0).Item("SCH_NAME") + "  อำเภอ" + SchDs.Tables("School").Rows(0).Item("SCH_AMPHUR") + "  จังหวัด" + SchDs.Tables("School").Rows(0).Item("SCH_PROVINCE")

            SchDs.Clear()
            SchConn1.Close()
            ' One visit at a time: two visitors neither share the file nor lose a count.
            SyncLock GetType(MasterPage)
                ' FileMode.Open requires nCounter.txt to exist; this code does not create it.
                filestream1 = New System.IO.FileStream(ServerCounterPath, System.IO.FileMode.Open)
                streamreader1 = New System.IO.StreamReader(filestream1)


                countcall = 0
                tmp = streamreader1.ReadLine()
                ' In VB an empty string compares equal to Nothing, so a missing or blank first
                ' line restarts the count at 1.
                If tmp = Nothing Then
                    countcall = 1
                Else
                    ' Val reads leading digits and yields 0 for text, e.g. "41" gives 42 and "abc"
                    ' gives 1.
                    countcall = Val(tmp) + 1
                End If

                lblCount.Text = countcall.ToString
                streamreader1.Close()

                ' The reader and stream are closed before the same path is reopened for writing;
                ' otherwise the second FileStream would collide with the open handle.
                filestream1.Close()

                ' FileMode.Create truncates the file, so afterwards it holds only the new count,
                ' with no newline.
                filestream2 = New System.IO.FileStream(ServerCounterPath, System.IO.FileMode.Create)
                streamwriter1 = New System.IO.StreamWriter(filestream2)
                streamwriter1.Write(lblCount.Text)
                streamwriter1.Close()
                filestream2.Close()
            End SyncLock
            ' These defaults remain when the license file lacks lines. SchPath, SchConnetStr and
            ' SearchSchStr are cleared here so the lines below can reuse them for license values.
            DoGrade = "None"
            BookMark = "None"
            Grade = "None"
            SchoolType = "None"
            i_SchLicFile = (Server.MapPath("~/SchoolLicense.txt"))
            LicensePass = True
            SchConnetStr = ""
            SchPath = ""
            SearchSchStr = ""
            If System.IO.File.Exists(i_SchLicFile) Then
                ' Check Good DoGrade
                fs = New System.IO.FileStream(i_SchLicFile, System.IO.FileMode.Open)
                sr = New System.IO.StreamReader(fs)
                ' The first three lines of the license file are read and discarded; the fourth is
                ' the first one kept.
                MyBookMark = sr.ReadLine
                MyBookMark = sr.ReadLine
                MyBookMark = sr.ReadLine
                MyBookMark = sr.ReadLine
                ' A missing or empty line keeps the default and clears LicensePass; reading past
                ' the end returns Nothing, so a short file does not throw.
                If MyBookMark = Nothing Then
                    LicensePass = False
                Else
                    SchPath = MyBookMark.Trim
                End If
                MyBookMark = sr.ReadLine
                If MyBookMark = Nothing Then
                    LicensePass = False
                Else
                    Grade = MyBookMark.Trim
                End If
                MyBookMark = sr.ReadLine
                If MyBookMark = Nothing Then
                    LicensePass = False
                Else
                    ' The sixth line is the school code that GoodDoGradeID and GoodBookMarkID
                    ' receive below.
                    SchoolType = MyBookMark.Trim()
                    SchConnetStr = MyBookMark.Trim() ' Set Last
                End If
                ' The seventh line is skipped, and the eighth becomes DoGrade.
                MyBookMark = sr.ReadLine
                MyBookMark = sr.ReadLine
                If MyBookMark = Nothing Then
                    LicensePass = False
                Else
                    DoGrade = MyBookMark.Trim
                End If
                sr.Close()
                fs.Close()
                ' Compares Gregorian years as strings; they differ once ActiveYear has been
                ' capped, e.g. "2028" against "2027".
                If System.DateTime.Now.Year.ToString <> ActiveYear Then
                    Button1.Enabled = False
                    Button2.Enabled = False
                    FreshyNotice.Enabled = False
                    Button1.BackColor = Color.Red
                    Button2.BackColor = Color.Red
                    FreshyNotice.BackColor = Color.Red
                    Message(Page, "2.โปรดตรวจสอบสิทธิ์การใช้ Freshy Program ของปี [" + (System.DateTime.Now.Year + 543).ToString + "][" + ActiveYear + "]" + "\nสอบถามข้อมูลเพิ่มเติมที่ support@mail.example" + "\nLine ID:helpdesk01")
                Else
                    ' Both helpers end by assigning True, so this branch enables both buttons for
                    ' any school code, including the "None" default.
                    If (GoodDoGradeID(SchoolType) = True Or GoodBookMarkID(SchoolType) = True) Then
                        Button1.Enabled = True
                        Button2.Enabled = True
                    Else
                        Button1.Enabled = False
                        Button2.Enabled = False
                        FreshyNotice.Enabled = False
                        Button1.BackColor = Color.Gray
                        Button2.BackColor = Color.Gray
                        Message(Page, "4.โปรดตรวจสอบสิทธิ์การใช้ Dograde หรือ BookMark Online" + "\nสอบถามข้อมูลเพิ่มเติมที่ support@mail.example" + "\nLine ID:helpdesk01")
                    End If
                End If
            Else
                ' Without the license file all three buttons are disabled, whatever the year.
                Button1.Enabled = False
                Button2.Enabled = False
                FreshyNotice.Enabled = False
                Button1.BackColor = Color.Red
                Button2.BackColor = Color.Red
                Message(Page, "3.โปรดตรวจสอบไฟล์สิทธิ์การใช้ Secondary'56 & Freshy Program" + "\nสอบถามข้อมูลเพิ่มเติมที่ support@mail.example" + "\nLine ID:helpdesk01")
            End If
        End If

    End Sub

    Protected Sub FreshyCalendar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyCalendar.Click
        ' Server.Transfer runs the target page within the same request, so the browser keeps
        ' showing the current URL.
        Server.Transfer("FreshyCalendar54.aspx")
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Server.Transfer("ReFormMO1.aspx")
    End Sub


    Protected Sub FreshyEntM1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyEntM1.Click
        Server.Transfer("ReFormMo1LstD.aspx")
    End Sub

    Protected Sub FreshyEntM2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyEntM2.Click
        Server.Transfer("ReFormMo4LstD.aspx")
    End Sub

    Protected Sub FreshyPassM1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyPassM1.Click
        Server.Transfer("FreshyAdmisMo1.aspx")
    End Sub

    Protected Sub FreshyPassM4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyPassM4.Click
        Server.Transfer("FreshyAdmisMo4.aspx")
    End Sub

    Protected Sub FreshyNotice_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyNotice.Click
        Server.Transfer("FreshyNotice.aspx")
    End Sub

    Protected Sub FreshyStat1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyStat1.Click
        ' The MO session value is set before the transfer so the target page can read it, both in
        ' this request and in later ones.
        Session("MO") = "1"
        Server.Transfer("FreshyStatMO1.aspx")
    End Sub

    Protected Sub FreshyStat4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyStat4.Click
        Session("MO") = "4"
        Server.Transfer("FreshyStatMO4.aspx")
    End Sub

    Protected Sub FreshyStudents_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FreshyStudents.Click
        Server.Transfer("FreshyStudents.aspx")
    End Sub

    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Server.Transfer("ReFormMO4N.aspx")
    End Sub


    ''' <summary>
    ''' Pads to two digits for the date label: 7 gives "07" and 12 stays "12". Page_Load calls it as
    ''' DigIt2, which VB resolves case-insensitively.
    ''' </summary>
    Public Function digit2(ByVal n2 As Integer) As String
        If n2 < 10 Then
            digit2 = "0" + n2.ToString
        Else
            digit2 = n2.ToString
        End If
    End Function
    Private Sub Message(ByVal p As System.Web.UI.Page, ByVal str As String)
        ' The text is placed inside a JavaScript double-quoted string; the "\n" in callers is a
        ' literal backslash-n in VB, which the browser's alert turns into a line break. Writing
        ' during Load puts the script ahead of the page markup.
        Dim msg As String = "<script language=javascript> alert(""" + str + """) </script>"
        p.Response.Write(msg)
    End Sub

    Public Function Activate(ByVal code As String, ByVal name As String) As String
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim a As String
        Dim hash As Integer = 0
        Dim s1 As String = ""
        ' Sums the character codes of code followed by name; the letter comes from the sum modulo
        ' 26, and the digit is the sum's last decimal digit.
        Dim s2 As String = code & name
        For x = 0 To s2.Length - 1
            a = s2.Substring(x, 1)
            y = y + Asc(a)
        Next
        Dim y1 As String
        y1 = y.ToString.Trim
        hash = y Mod 26
        ' Example: code "A" and name "B" sum to 65 + 66 = 131; 131 Mod 26 = 1 gives "B", and the
        ' last digit is "1", so the result is "B1".
        s1 = Chr(Asc("A") + hash) & Microsoft.VisualBasic.Right(y1, 1)
        Activate = s1
    End Function

    Protected Sub SchoolMap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SchoolMap.Click
        ' The path and password are rebuilt here from the same year plus 543 that Page_Load uses.
        MoDataBase = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
        'Mo Databases YEAR
        MoPassword = "YOUR_DB_PASSWORD@" & (Now.Year + 543).ToString
        'Mo Password Year

        Dim SchDbfPath As String
        Dim SchConn_str As String
        Dim SchMSAccess As OleDbDataAdapter
        Dim SchDs As DataSet
        Dim SchSearchStr As String
        Dim SchName As String
        Dim SchProvince As String
        Dim SchLatitude As String
        Dim SchLongitude As String

        SchDbfPath = (Server.MapPath(MoDataBase))
        SchConn_str = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + SchDbfPath + ";Jet OLEDB:Database Password=" + MoPassword + ";Persist Security Info=False"
        Dim SchConn As OleDbConnection = New OleDbConnection(SchConn_str)
        ' TOP 1 with ORDER BY SCH_ID picks the same school row that Page_Load shows; the table
        ' needs Latitude and Longitude columns and at least one row.
        SchSearchStr = "SELECT top 1 [SCH_ID], [SCH_NAME],  [SCH_PROVINCE], [Latitude] , [Longitude] FROM [School] ORDER BY [SCH_ID]"
        SchMSAccess = New OleDbDataAdapter(SchSearchStr, SchConn)
        SchDs = New DataSet
        SchMSAccess.Fill(SchDs, "School")
        SchName = SchDs.Tables("School").Rows(0).Item("SCH_NAME").ToString.Trim
        SchProvince = SchDs.Tables("School").Rows(0).Item("SCH_PROVINCE")
        ' Only SCH_NAME goes through ToString; the other cells are converted to String implicitly,
        ' so a null value in them throws.
        SchLatitude = SchDs.Tables("School").Rows(0).Item("Latitude")
        SchLongitude = SchDs.Tables("School").Rows(0).Item("Longitude")
        SchDs.Clear()
        SchConn.Close()
        ' Unlike the menu handlers, this uses Response.Redirect, a browser round trip, so the
        ' values travel as URL-encoded query parameters C, S, N and E.
        Response.Redirect("maptoschool.aspx?C=" + Server.UrlEncode(SchProvince) + "&S=" + Server.UrlEncode(SchName) + "&N=" + Server.UrlEncode(SchLatitude) + "&E=" + Server.UrlEncode(SchLongitude))
    End Sub

    Function GoodDoGradeID(ByVal S_Code As String) As Boolean
        ' Check Good School For DoGrade
        GoodDoGradeID = False
        Dim GoodSchoolID As String
        ' Wrapping the code in # makes Contains match whole entries only: "1010112001" matches
        ' "#1010112001#", while a fragment such as "101011" does not.
        Dim IdSchool As String = "#" + S_Code + "#"

        GoodSchoolID = "#1234567890#1010112001#1010206003#1010242002#1010321004#1010322005#1010325001#1010335001#1010348002#1011101001#1011101002#1011101003#1011104001#1011104002#1011104003#1011202001#1011203028#1012206003#1013101003#1013203002#1014109001#1014205001#1016204001#1018105001#1020030018#1020101001#1020210001#1020304002#1020307004#1024101001#1024101002#1024101004#1024103002#1024104001#1024210001#1025101002#1030101002#1030314001#1033101002#1036101002#1037103001#1037105001#1042101001#1042104002#1042209001#1044101001#1044210001#1046316001#1047101003#1050101001#1050101002#1050207001#1050412001#1051101002#1052101001#1052101002#1052112001#1052208002#1058101002#1058204001#1061102001#1062101001#1062101002#1062101007#1062101010#1062205001#1062208001#1063101001#1063102001#1064205001#1066204001#1067307001#1070101002#1071106006#1071302002#1073101007#1073205001#1073207002#1074101001#1074101002#1074102001#1074102003#1076101001#1077101001#1077104001#1077206003#1077207001#1090108001#1090211007#1090310001#3040100101#3040100105#3040100107#3040100109#3040100113#3040100116#"
        GoodSchoolID &= "1010137001#1010241001#1011203004#1013203001#1030101004#1030207001#1040224003#1042102001#1050101003#1058102001#1064208001#1074101005#1075101001#1080209001#1090304034#7055010601#1090550343#3034100101#"
        GoodSchoolID &= "#1070207001#1033103001#1011202001#1082105001#1070205001#1023102001#1036212001#1011203003#1012101002#1090303002#1062106001#1071106001#1064101001#1063206001#1018101001#1077202001#1013270105#1011202004#1071205002#1033101001#1013101004#1047309002#1082101001#1076208001#1050207001#1047115001#1047101005#1034221001#1080101002#"
        GoodDoGradeID = GoodSchoolID.Contains(IdSchool)   ' == Legacy DoGrade License
        ' This final assignment overrides the list lookup, so the function returns True for every
        ' code.
        GoodDoGradeID = True  ' ปลดล็อค เลิกใช้ DoGrade License  # Code 2563  # 2563-05-04
    End Function
    Function GoodBookMarkID(ByVal S_Code As String) As Boolean
        ' Check Good School For BookMark
        ' ยกเลิก นำเข้าไฟล์เกรดจาก Application 2563
        GoodBookMarkID = False
        Dim GoodSchoolID As String
        Dim IdSchool As String = "#" + S_Code + "#"
        GoodSchoolID = "#1016204001#1062101002#1047101003#1030508017#1030314001#1045203001#1011104001#1013203002#" &
                        "1047102001#1023103001#1042101001#1076204004#1090304034#1030101003#1083400018#1037105001#1062203001#1047117001#7055010601#1062101001#1090306001#1034507002#1024101002#1034415001#" &
                        "1013102003#1091101001#1077207001#1052101002#1030508001#1024101001#1020030018#1067307001#1011104003#1177207001#3034100101#"
        GoodSchoolID &= "#1070207001#"
        GoodBookMarkID = GoodSchoolID.Contains(IdSchool)
        ' As in GoodDoGradeID, the last assignment returns True regardless of the lookup above.
        GoodBookMarkID = True  ' =>2564
    End Function

End Class
