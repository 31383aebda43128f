Imports System.IO
Imports System.Web


Partial Public Class _AdminF
    Inherits System.Web.UI.Page
    Public FormDataBase As String = "~/freshydata/databases/FreshyForm4.accdb"
    Public FormTable As String = "StudentF4"
    Public FormPassword As String = "YOUR_DB_PASSWORD"
    Dim ActiveYear As String = "2000"

    ''' <summary>
    ''' Because the fields above are reinitialised on each request, ActiveYear is recomputed from
    ''' the clock before being used.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Caps the year at 2027. In 2025 ActiveYear becomes "2025" and the check below passes. In
        ' 2030 it becomes "2027", so "2030" <> "2027" and the request is moved to Default.aspx.
        Dim year_i As Integer = Now.Year
        If year_i <= 2027 Then
            ActiveYear = year_i.ToString
        Else
            ActiveYear = "2027"
        End If
        ' Any existing fUser cookie is overwritten with an already-expired copy, so the browser
        ' drops it and a new login is needed to reach the admin pages.
        If Not (Request.Cookies("fUser") Is Nothing) Then
            Dim aCookie As New HttpCookie("fUser")

            aCookie.Expires = DateTime.Now.AddDays(-1)
            Response.Cookies.Add(aCookie)
        End If

        If Now.Year.ToString <> ActiveYear Then
            Server.Transfer("Default.aspx")
        End If
        Dim IP As String

        IP = "xxx.xxx.xxx.xxx"
        ' The forwarded-for header is preferred. When it is absent the value is Nothing, which
        ' VB's string comparison treats as equal to "", so REMOTE_ADDR is used instead.
        IP = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
        If IP = "" Then
            IP = Request.ServerVariables("REMOTE_ADDR")
        End If
        lblIP.Text = IP.ToString

        ' The default radio choice is set only on the first request, so a postback keeps whatever
        ' the user picked.
        If Not Page.IsPostBack Then

            RadioButtonMO.SelectedIndex = 0
        End If
        TextSchoolCode.Focus()
    End Sub

    ''' <summary>
    ''' Writes an alert script directly into the response stream. The text is inserted between
    ''' double quotes without escaping.
    ''' </summary>
    Private Sub Message(ByVal p As System.Web.UI.Page, ByVal str As String)
        Dim MyScript As String = "<script language=javascript> alert(""" + str + """) </script>"
        p.Response.Write(MyScript)
    End Sub

    Protected Sub Button0_Click(sender As Object, e As EventArgs) Handles Button0.Click

        Server.Transfer("Default.aspx")
    End Sub

    ''' <summary>
    ''' Returns True only when both inputs are non-empty and the file exists. Its first two lines
    ''' must equal the code and password, and its third line must equal a fixed value. In every
    ''' other case it returns False.
    ''' </summary>
    Private Function CheckPassTask(ByVal codestr As String, ByVal pwstr As String) As Boolean
        Dim ReturnValue As Boolean = False
        If codestr = "" Or pwstr = "" Then
            ReturnValue = False
        Else

            ' The file is read from the first line on each call, so every check sees its current
            ' contents.
            Dim fileName As String = Server.MapPath("~/FreshyCode.Txt")
            Dim readCode As String = ""
            Dim readPW As String = ""
            Dim readDate As String = ""
            If File.Exists(fileName) Then
                Dim fs As New FileStream(fileName,
        FileMode.Open)
                Dim sr As New StreamReader(fs)
                readCode = sr.ReadLine
                readPW = sr.ReadLine
                readDate = sr.ReadLine
                If codestr = readCode And pwstr = readPW And readDate = "D18/04/2021" Then
                    ReturnValue = True
                End If

                sr.Close()
                fs.Close()
            End If

        End If
        Return ReturnValue
    End Function

    Protected Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' On success, the four login values go into one fUser cookie lasting 120 minutes, which
        ' the next page reads. Button8 and Button9 do the same but send the user to different
        ' pages.
        If CheckPassTask(TextSchoolCode.Text.Trim, TextPassWord.Text.Trim) Then

            Dim abCookie As New HttpCookie("fUser")
            abCookie("ck_SchoolCode") = TextSchoolCode.Text.Trim
            ' Stores the radio index as text, for example "0" for the first option.
            abCookie("ck_MO") = RadioButtonMO.SelectedIndex.ToString
            abCookie("ck_Type") = TextType.Text.Trim
            abCookie("ck_Program") = TextProgram.Text.Trim
            abCookie.Expires = DateTime.Now.AddMinutes(120)
            Response.Cookies.Add(abCookie)

            ' A permanent (301) redirect ends this response, so nothing after it runs.
            Response.RedirectPermanent("AdminF1.aspx")
        Else
            ' On failure the user stays on this page with a prompt, and focus returns to the code
            ' box.
            LabelPWFail.Text = "กรอกรหัสผู้ใช้และรหัสผ่าน ?"
            TextSchoolCode.Focus()
        End If
    End Sub

    Protected Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click

        If CheckPassTask(TextSchoolCode.Text.Trim, TextPassWord.Text.Trim) Then

            Dim abCookie As New HttpCookie("fUser")
            abCookie("ck_SchoolCode") = TextSchoolCode.Text.Trim
            abCookie("ck_MO") = RadioButtonMO.SelectedIndex.ToString
            abCookie("ck_Type") = TextType.Text.Trim
            abCookie("ck_Program") = TextProgram.Text.Trim
            abCookie.Expires = DateTime.Now.AddMinutes(120)
            Response.Cookies.Add(abCookie)

            Response.RedirectPermanent("AdminF2.aspx")
        Else
            LabelPWFail.Text = "กรอกรหัสผู้ใช้และรหัสผ่าน ?"
            TextSchoolCode.Focus()
        End If
    End Sub

    Protected Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        If CheckPassTask(TextSchoolCode.Text.Trim, TextPassWord.Text.Trim) Then
            Dim abCookie As New HttpCookie("fUser")
            abCookie("ck_SchoolCode") = TextSchoolCode.Text.Trim
            abCookie("ck_MO") = RadioButtonMO.SelectedIndex.ToString
            abCookie("ck_Type") = TextType.Text.Trim
            abCookie("ck_Program") = TextProgram.Text.Trim
            abCookie.Expires = DateTime.Now.AddMinutes(120)
            Response.Cookies.Add(abCookie)

            Response.RedirectPermanent("AdminF3.aspx")
        Else
            LabelPWFail.Text = "กรอกรหัสผู้ใช้และรหัสผ่าน ?"
            TextSchoolCode.Focus()
        End If
    End Sub


End Class
