''' <summary>
''' The M.4 applicant: sign-in on ReFormMO4N.aspx, then the form ReFormMO4Upd.aspx and its events.
''' </summary>
<Collection("site")>
Public Class ApplicantM4Tests
    Private ReadOnly Site As SiteFixture
    ''' <summary>
    ''' Every M.4 applicant and count query here uses this one database file.
    ''' </summary>
    Private Const Db As String = "FreshyForm4.accdb"
    ''' <summary>
    ''' Default changes for OpenForm, setting two programs, an exam ID and a come-in day.
    ''' SaveIsOnlyForAnOpenUnalteredApplication appends further assignments after a comma.
    ''' </summary>
    Private Const Row As String = "Program_Code1 = '02', Program_Code2 = '03', Ex_ID = '4455', ComeInDay = '27/03/2570'"

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>A new StudentF4 row for the PIN, opened through the sign-in.</summary>
    Private Function OpenForm(ByVal pin As String, Optional ByVal changes As String = Row) As Browser
        Site.AddApplicant(Db, "StudentF4", pin, "สมชาย", "ใจดี", changes)
        Return SignIn(pin)
    End Function

    ''' <summary>
    ''' Kept apart from OpenForm so tests can sign in again to an existing row with a fresh Browser
    ''' and session.
    ''' </summary>
    Private Function SignIn(ByVal pin As String) As Browser
        Dim b As New Browser(Site.BaseUrl)
        b.Open("ReFormMO4N.aspx")
        b.Click("Button1", {"TextPIN", pin}, {"TextBirthDay", "01/05/2557"})
        Return b
    End Function

    Private Function Column(ByVal pin As String, ByVal columns As String) As String
        ' Returns the chosen columns joined by "|", as the expected strings in the assertions
        ' show.
        Return Site.Sql(Db, "select " & columns & " from StudentF4 where PIN = '" & pin & "'")
    End Function

    <Fact>
    Public Sub SignInOpensTheFormOrSaysNotFound()
        Dim b As Browser = OpenForm("1600000000001")
        ' The action may be written with leading dots or slashes, so both are allowed before the
        ' page name.
        Assert.Matches("<form\b[^>]*action=""[./]*ReFormMO4Upd.aspx""", b.Html)
        Assert.Equal("1600000000001", b.Value("TextPIN"))
        Assert.Equal("02", b.Value("DropProgram1"))
        Assert.Equal("4455", b.Value("Text_EXID"))
        Assert.Equal("27/03/2570", b.Value("DropComeInDay"))
        b.Open("ReFormMO4N.aspx")
        ' The same Browser goes back to sign-in with a different birth date. The answer must be
        ' the not-found message and not the form.
        b.Click("Button1", {"TextPIN", "1600000000001"}, {"TextBirthDay", "02/05/2557"})
        Assert.Contains("ยังไม่พบระเบียนข้อมูลการสมัครนักเรียนหมายเลขประชาชน 1600000000001", b.Html)
        Assert.DoesNotContain("TextFirstName", b.Html)
    End Sub

    <Theory>
    <InlineData("1600000000002", "", "บันทึก")>
    <InlineData("1600000000003", ", Admit_Reform_Status = '1'", "งดบันทึก.ใช้สมัครแล้ว")>
    <InlineData("1600000000004", ", ChkData = '1'", "งดบันทึก.รหัสข้อมูลผิด")>
    Public Sub SaveIsOnlyForAnOpenUnalteredApplication(ByVal pin As String, ByVal change As String, ByVal saveText As String)
        Dim b As Browser = OpenForm(pin, Row & change)
        ' An open row shows the plain caption with no disabled attribute. A used or altered row
        ' puts disabled="disabled" before the id.
        Assert.Matches("value=""" & saveText & """ " & If(change = "", "", "disabled=""disabled"" ") & "id=""\w*_ButtonSave2""", b.Html)
    End Sub

    <Fact>
    Public Sub SaveStoresTheFormAndRecountsBothDays()
        Dim pin As String = "1600000000005"
        ' A second applicant on the same day keeps the count of the day left above zero after the
        ' move.
        Site.AddApplicant(Db, "StudentF4", "1600000000018", "สมหญิง", "ใจดี", Row)
        Dim b As Browser = OpenForm(pin)
        b.Click("ButtonSave2", {"TextFirstName", "สมศักดิ์"}, {"DropProgram1", "03"}, {"DropProgram2", "01"},
                {"Text_EXID", "7788"}, {"DropComeInDay", "28/03/2570"}, {"NumbWeight", "52.5"})
        Assert.Contains("บันทึกปรับปรุงใบสมัครของ  [" & pin & "]", b.Html)
        Assert.Contains("แก้ไขใบสมัครเรียนชั้นมัธยมศึกษาปีที่ 4", b.Html)
        ' The trailing "|0" shows that saving leaves Admit_Reform_Status unchanged, so the form is
        ' not marked used.
        Assert.Equal("สมศักดิ์|03|01|7788|28/03/2570|52.5|" & SiteFixture.ChkData(pin, "สมศักดิ์", "ใจดี") & "|0",
                     Column(pin, "FIRSTNAME, Program_Code1, Program_Code2, Ex_ID, ComeInDay, Weight, ChkData, Admit_Reform_Status"))
        For Each day As String In {"27/03/2570", "28/03/2570"}
            Assert.Equal(Site.Sql(Db, "select count(*) from StudentF4 where AdType = '01' and ComeInDay = '" & day & "'"),
                         Site.Sql(Db, "select ChildCheckIN from CheckIN where AdType = '01' and ComeInDay = '" & day & "'"))
        Next
    End Sub

    <Theory>
    <InlineData("1600000000006", "TextFirstName", "", "กรอกชื่อตัว ?")>
    <InlineData("1600000000007", "TextExEDBE", "68", "กรอกจบปีการศึกษา ?")>
    <InlineData("1600000000008", "NumbF_EARN", "มาก", "ไม่สามารถบันทึกใบสมัครของ")>
    Public Sub SaveRefusesBlankOrBadFields(ByVal pin As String, ByVal field As String, ByVal value As String, ByVal message As String)
        Dim b As Browser = OpenForm(pin)
        ' Ex_ID is changed to 9999 in the same post, so its staying 4455 proves that nothing was
        ' stored.
        b.Click("ButtonSave", {field, value}, {"Text_EXID", "9999"})
        Assert.Contains(message, b.Html)
        Assert.Equal("4455", Column(pin, "Ex_ID"))
    End Sub

    <Fact>
    Public Sub GuardianIsFilledFromTheMother()
        Dim b As Browser = OpenForm("1600000000009")
        b.Change("RadioRelative", "2")
        Assert.Equal("นางแม่ ดี", b.Value("TextA_NAME"))
        Assert.Equal("3400000000022", b.Value("TextA_PIN"))
        Assert.Equal("12000", b.Value("NumbA_EARN"))
        Assert.Equal("2", b.Value("DropA_Relation"))
    End Sub

    <Theory>
    <InlineData("1600000000010", "btnUpload3", "docUpload3", "image/jpeg", "studdocument/1600000000010_3.jpg", "ImageButton3")>
    <InlineData("1600000000011", "Button1", "FileUpload1", "image/jpeg", "studphoto/1600000000011.jpg", "StudImage")>
    <InlineData("1600000000012", "btnUpload3", "docUpload3", "image/png", "", "")>
    Public Sub UploadKeepsAJpegAndRefusesOtherFiles(ByVal pin As String, ByVal button As String, ByVal fileControl As String, ByVal type As String, ByVal kept As String, ByVal shownOn As String)
        Dim b As Browser = OpenForm(pin)
        ' A 4-byte payload. The refusal message reports this size.
        b.Upload(button, fileControl, "scan.jpg", type, {&HFF, &HD8, &HFF, &HD9})
        If kept = "" Then
            Assert.Contains("แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ 4 Bytes.", b.Html)
            ' No file whose name starts with the PIN may exist in studdocument after a refused
            ' upload.
            Assert.Empty(Directory.GetFiles(Path.Combine(Site.Root, "freshydata", "studdocument"), pin & "*"))
        Else
            Assert.True(File.Exists(Path.Combine(Site.Root, "freshydata", kept)))
            ' The two alternatives accept the id before or after the src attribute.
            Assert.Matches("id=""\w*" & shownOn & """[^>]*src=""[^""]*" & kept & """|src=""[^""]*" & kept & """[^>]*id=""\w*" & shownOn & """", b.Html)
        End If
    End Sub

    <Fact>
    Public Sub UploadIsNamedByTheSignedInPinNotThePinBox()
        ' A real second applicant, so the PIN typed into the box names an existing row.
        Site.AddApplicant(Db, "StudentF4", "1600000000021", "สมหญิง", "ใจงาม", Row)
        Dim b As Browser = OpenForm("1600000000020")
        ' The PIN box is changed in the upload post itself, yet the file must be named by the PIN
        ' used at sign-in.
        b.Upload("btnUpload1", "docUpload1", "scan.jpg", "image/jpeg", {&HFF, &HD8, &HFF, &HD9}, {"TextPIN", "1600000000021"})
        Assert.True(File.Exists(Path.Combine(Site.Root, "freshydata", "studdocument", "1600000000020_1.jpg")))
        Assert.False(File.Exists(Path.Combine(Site.Root, "freshydata", "studdocument", "1600000000021_1.jpg")))
    End Sub

    <Fact>
    Public Sub DocumentButtonOpensTheViewerWithTheM4Caption()
        Dim b As Browser = OpenForm("1600000000013")
        ' No document was uploaded, yet the button still redirects to the viewer with the M.4
        ' caption and the uploadjpg.jpg path.
        b.Click("ImageButton5")
        Assert.EndsWith("FreshyPhotoC.aspx?H=หลักฐานการศึกษา ม.3 (ปพ.1) ของสมชาย ใจดี&I=~/freshydata/studdocument/uploadjpg.jpg", b.Location)
    End Sub

    <Fact>
    Public Sub ConfirmThenUnconfirm()
        Dim pin As String = "1600000000014"
        Dim b As Browser = OpenForm(pin)
        b.Click("ButtonConfirm")
        Assert.Contains("ยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง  [" & pin & "]", b.Html)
        Assert.Equal("1", Column(pin, "Admit_Web"))
        ' A fresh Browser signs in again to read the confirmed state from the stored row.
        b = SignIn(pin)
        Assert.Equal("[ยืนยันแล้ว]", b.Text("LabelXY"))
        b.Click("ButtonNoConfirm")
        Assert.Contains("ยกเลิกยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง", b.Html)
        Assert.Equal("0", Column(pin, "Admit_Web"))
    End Sub

    <Fact>
    Public Sub PrintAnswersTheLevelFourFormOfThisPin()
        Dim b As Browser = OpenForm("1600000000015")
        b.Click("Button2")
        Assert.Contains("f0 = 'แบบบันทึกข้อมูลสมัครเข้าเรียนต่อชั้นมัธยมศึกษาปีที่ 4'", b.Html)
        Assert.Contains("P5 = '1600000000015'", b.Html)
        Assert.Contains("P1 = 'เด็กชายสมชาย   ใจดี'", b.Html)
        ' P81 comes from the programs of the row seeded with the default Row changes.
        Assert.Contains("P81 = 'ศิลป์-คำนวณ'", b.Html)
    End Sub

    <Fact>
    Public Sub MapToHomeSendsTheSchoolAndHomePositions()
        Dim b As Browser = OpenForm("1600000000016")
        b.Click("MapToHome")
        Assert.EndsWith("maptohome.aspx?C=1600000000016&S=สมชาย&R=ใจดี&N1=16.4322&E1=102.8236&N2=16.45&E2=102.81", b.Location)
    End Sub

    <Fact>
    Public Sub CancelAndMainGoBackToTheSignIn()
        Dim b As Browser = OpenForm("1600000000017")
        ' The name is changed in the post, but Cancel leads back to the M.4 sign-in page and the
        ' row keeps its seeded name.
        b.Click("ButtonCancel", {"TextFirstName", "อื่น"})
        Assert.Contains("แก้ไขใบสมัครเรียนชั้นมัธยมศึกษาปีที่ 4", b.Html)
        Assert.Equal("สมชาย", Column("1600000000017", "FIRSTNAME"))
        b = SignIn("1600000000017")
        b.Click("ButtonMain")
        Assert.Contains("แก้ไขใบสมัครเรียนชั้นมัธยมศึกษาปีที่ 4", b.Html)
    End Sub
End Class
