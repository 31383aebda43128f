Imports System.Net

''' <summary>The M.1 applicant: sign-in (ReFormMO1), the application form (ReFormMO1Upd) and its jobs.</summary>
<Collection("site")>
Public Class ApplicantM1Tests
    ''' <summary>
    ''' Shared site from the xUnit "site" collection, so every test in this class works against the
    ''' same databases and folders. Each test therefore uses its own PIN to keep rows and uploaded
    ''' files apart.
    ''' </summary>
    Private ReadOnly Site As SiteFixture
    ''' <summary>
    ''' Database file passed to every AddApplicant and Sql call here, so all applicants land in the
    ''' StudentF3 table of this one file.
    ''' </summary>
    Private Const Form3 As String = "FreshyForm3.accdb"
    ''' <summary>
    ''' Its length of 13 is what the refusal message reports in NonJpegDocumentIsRefused, and the
    ''' upload test compares the saved file with it byte for byte.
    ''' </summary>
    Private Shared ReadOnly Jpeg As Byte() = {&HFF, &HD8, &HFF, &HE0, 0, 16, 74, 70, 73, 70, 0, &HFF, &HD9}

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>Adds the applicant and opens the form through the sign-in.</summary>
    Private Function Form(ByVal pin As String, Optional ByVal changes As String = "") As Browser
        ' Seeds the row before signing in. The changes text is passed on as column assignments, as
        ' the callers' strings show. The birth date used at sign-in must match the seeded row,
        ' since SignInWithAWrongBirthDateGivesTheMessageAndStays shows that another date is
        ' refused.
        Site.AddApplicant(Form3, "StudentF3", pin, "สมชาย", "ใจดี", changes)
        ' A new Browser for each call gives each test its own cookie container and so its own
        ' session.
        Dim b As New Browser(Site.BaseUrl)
        b.Open("ReFormMO1.aspx")
        ' On success the answered page's form posts to ReFormMO1Upd.aspx, and callers post their
        ' later clicks there.
        b.Click("Button1", {"TextPIN", pin}, {"TextBirthDay", "01/05/2557"})
        Return b
    End Function

    ''' <summary>The tag of the input or image with that ID.</summary>
    Private Shared Function Tag(ByVal b As Browser, ByVal id As String) As String
        ' Rendered IDs carry a container prefix such as "ctl00_", so only the ending "_" plus id
        ' is matched. When nothing matches, Value is an empty string, so Contains assertions fail
        ' rather than throw.
        Return System.Text.RegularExpressions.Regex.Match(b.Html, "<(input|img)\b[^>]*id=""\w*_" & id & """[^>]*>").Value
    End Function

    Private Function Row(ByVal pin As String, ByVal columns As String) As String
        ' Site.Sql gives the selected columns joined by "|", with an empty column as an empty
        ' piece. For example, an unsaved row yields "สมชาย|ใจดี|" for FIRSTNAME, LASTNAME,
        ' UpdateTime.
        Return Site.Sql(Form3, "select " & columns & " from StudentF3 where PIN = '" & pin & "'")
    End Function

    <Fact>
    Public Sub SignInOpensTheFormOfThatApplicant()
        Dim b As Browser = Form("1500000000001")
        ' The optional slash accepts the action with or without a leading "/".
        Assert.Matches("action=""/?ReFormMO1Upd.aspx""", b.Html)
        Assert.Equal("1500000000001", b.Value("TextPIN"))
        Assert.Equal("สมชาย", b.Value("TextFirstName"))
    End Sub

    <Fact>
    Public Sub SignInWithAWrongBirthDateGivesTheMessageAndStays()
        ' Seeded directly rather than through Form, because the sign-in here must use a different
        ' birth date than the seeded one.
        Site.AddApplicant(Form3, "StudentF3", "1500000000002", "สมชาย", "ใจดี")
        Dim b As New Browser(Site.BaseUrl)
        b.Open("ReFormMO1.aspx")
        b.Click("Button1", {"TextPIN", "1500000000002"}, {"TextBirthDay", "02/05/2557"})
        Assert.Contains("alert(""ยังไม่พบระเบียนข้อมูลการสมัครนักเรียนหมายเลขประชาชน 1500000000002", b.Html)
        Assert.Matches("action=""/?ReFormMO1.aspx""", b.Html)
    End Sub

    <Fact>
    Public Sub FormShowsTheRowAndAllowsSaving()
        ' The asserted values not set by these changes come from the row AddApplicant seeds.
        Dim b As Browser = Form("1500000000003", "Sex = 2, A_Relative = 'มารดา', Pass9 = 'T', Paper2_OK = 1")
        Assert.Equal("ใจดี", b.Value("TextLastName"))
        Assert.Equal("01/12/2026", b.Value("TextAd_Date"))
        Assert.Equal("2", b.Value("RadioButtonList1"))
        Assert.Equal("2", b.Value("RadioRelative"))
        Assert.Equal("01", b.Value("DropAdType"))
        Assert.Equal("เด็กชาย", b.Value("DropPrefix"))
        Assert.Equal("A", b.Value("DropBlood"))
        Assert.Equal("2", b.Value("DropTalent"))
        Assert.Equal("20/03/2570", b.Value("DropComeInDay"))
        ' The stored ComeInDay must appear as exactly one option, not a second time beside the
        ' list's own entry, while the following day is still offered.
        Assert.Equal(1, System.Text.RegularExpressions.Regex.Matches(b.Html, ">20/03/2570</option>").Count)
        Assert.Contains(">21/03/2570</option>", b.Html)
        Assert.Equal("สำเนาทะเบียนบ้านบิดา", b.Text("lblUpload2"))
        Assert.Equal("[ผ่าน]", b.Text("Label22"))
        Assert.Equal("ผลการตรวจเอกสารหลักฐาน [ผ่าน]", b.Text("LblDocCheck"))
        ' The pattern needs the id right after the caption, so a disabled attribute between them
        ' makes it fail.
        Assert.Contains("value=""บันทึก"" id=", Tag(b, "ButtonSave"))
    End Sub

    <Theory>
    <InlineData("1500000000004", "ChkData = 'x'", "งดบันทึก.รหัสข้อมูลผิด")>
    <InlineData("1500000000005", "Admit_Reform_Status = '1'", "งดบันทึก.ใช้สมัครแล้ว")>
    Public Sub SavingIsOffForAChangedRowOrAUsedForm(ByVal pin As String, ByVal changes As String, ByVal caption As String)
        Dim b As Browser = Form(pin, changes)
        ' The page has two save buttons, and each must carry the same refusing caption and be
        ' disabled.
        For Each button As String In {"ButtonSave", "ButtonSave2"}
            Assert.Contains("value=""" & caption & """ disabled=""disabled""", Tag(b, button))
        Next
    End Sub

    <Fact>
    Public Sub SaveStoresTheFormAndRecountsBothDays()
        Dim b As Browser = Form("1500000000006")
        ' Every CheckIN count is set to 99 so that the later equality with count(*) can only hold
        ' if saving recomputed the counts.
        Site.Sql(Form3, "update CheckIN set ChildCheckIN = 99")
        ' Moving the applicant to another day changes the count of both the day left and the day
        ' chosen.
        b.Click("ButtonSave", {"TextFirstName", "สมศักดิ์"}, {"TextLastName", "ดีมาก"}, {"DropComeInDay", "21/03/2570"},
                {"NumbWeight", "48.5"}, {"DropReligion", "2"}, {"TextP_ZIP", "40002"}, {"TextM_NAME", "นางแม่ ใหม่"}, {"RadioButtonList2", "2"})
        Assert.Contains("alert(""บันทึกปรับปรุงใบสมัครของ  [1500000000006]", b.Html)
        Assert.Matches("action=""/?ReFormMO1.aspx""", b.Html)
        ' The stored ChkData must equal SiteFixture.ChkData for the new names. A mismatching value
        ' is what disables saving in SavingIsOffForAChangedRowOrAUsedForm.
        Assert.Equal("สมศักดิ์|ดีมาก|21/03/2570|48.5|2|40002|นางแม่ ใหม่|2|" & SiteFixture.ChkData("1500000000006", "สมศักดิ์", "ดีมาก"),
                     Row("1500000000006", "FIRSTNAME, LASTNAME, ComeInDay, Weight, RELIGION, P_ZIP, M_NAME, AdService, ChkData"))
        ' UpdateTime is two-digit day and month, a year starting with 25, then hh:mm and two more
        ' digits.
        Assert.Matches("^\d\d/\d\d/25\d\d \d\d:\d\d \d\d$", Row("1500000000006", "UpdateTime"))
        ' Checks both the day the row left and the day it moved to.
        For Each day As String In {"20/03/2570", "21/03/2570"}
            Assert.Equal(Site.Sql(Form3, "select count(*) from StudentF3 where AdType = '01' and ComeInDay = '" & day & "'"),
                         Site.Sql(Form3, "select ChildCheckIN from CheckIN where AdType = '01' and ComeInDay = '" & day & "'"))
        Next
    End Sub

    <Theory>
    <InlineData("1500000000007", "TextFirstName", "", "กรอกชื่อตัว ?")>
    <InlineData("1500000000008", "TextPIN", "150000000000", "กรอกเลขประชาชนนักเรียน 13 หลัก ?")>
    Public Sub SaveWithABlankNameOrAShortPinStoresNothing(ByVal pin As String, ByVal field As String, ByVal value As String, ByVal message As String)
        ' A 12-digit PIN or a blank first name must stop the save before anything is written.
        Dim b As Browser = Form(pin)
        b.Click("ButtonSave", {field, value}, {"TextLastName", "อื่น"})
        Assert.Contains("alert(""" & message & "\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก"")", b.Html)
        Assert.Matches("action=""/?ReFormMO1Upd.aspx""", b.Html)
        ' UpdateTime staying empty shows that no save reached the row.
        Assert.Equal("สมชาย|ใจดี|", Row(pin, "FIRSTNAME, LASTNAME, UpdateTime"))
    End Sub

    <Theory>
    <InlineData("1500000000009", "1", "3400000000011", "นายพ่อ ดี", "3")>
    <InlineData("1500000000010", "2", "3400000000022", "นางแม่ ดี", "2")>
    Public Sub GuardianIsFilledFromFatherOrMother(ByVal pin As String, ByVal relative As String, ByVal guardianPin As String, ByVal guardian As String, ByVal occupation As String)
        ' The guardian fields are cleared first, so any values read afterward can only come from
        ' the RadioRelative postback.
        Dim b As Browser = Form(pin, "A_PIN = '', A_NAME = '', A_Occupation = 1, A_Relative = 'อื่นๆ', A_Relation = 5")
        ' Change posts the form with __EVENTTARGET set to the list's rendered name, as an
        ' AutoPostBack does.
        b.Change("RadioRelative", relative)
        Assert.Equal(guardianPin, b.Value("TextA_PIN"))
        Assert.Equal(guardian, b.Value("TextA_NAME"))
        Assert.Equal(occupation, b.Value("DropA_Occupation"))
        ' The relation list takes the same value as the relative chosen.
        Assert.Equal(relative, b.Value("DropA_Relation"))
    End Sub

    <Fact>
    Public Sub DocumentUploadIsKeptShownAndOpensInTheViewer()
        Dim b As Browser = Form("1500000000011")
        ' Document files are named PIN, underscore, then the document's number, the same number
        ' used in the button and control IDs.
        b.Upload("btnUpload1", "docUpload1", "house.jpg", "image/jpeg", Jpeg)
        Assert.Equal(Jpeg, File.ReadAllBytes(Path.Combine(Site.Root, "freshydata", "studdocument", "1500000000011_1.jpg")))
        Assert.Contains("freshydata/studdocument/1500000000011_1.jpg""", Tag(b, "ImageButton1"))
        ' Browser does not follow redirects, so the viewer is reached by asserting the 302 Found
        ' and then calling Follow.
        b.Click("ImageButton1")
        Assert.Equal(HttpStatusCode.Found, b.Status)
        b.Follow()
        Assert.Equal("สำเนาทะเบียนบ้านนักเรียน ของสมชาย ใจดี", b.Text("LabelH"))
        Assert.Contains("freshydata/studdocument/1500000000011_1.jpg""", Tag(b, "ImageI"))
    End Sub

    <Fact>
    Public Sub NonJpegDocumentIsRefused()
        Dim b As Browser = Form("1500000000012")
        ' A .jpg name does not help when the content type is image/png. The message reports the
        ' posted size, 13 bytes, and no file is kept.
        b.Upload("btnUpload9", "docUpload9", "birth.jpg", "image/png", Jpeg)
        Assert.Contains("alert(""แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ 13 Bytes.\nลองส่งภาพใหม่อีกครั้ง !"")", b.Html)
        Assert.False(File.Exists(Path.Combine(Site.Root, "freshydata", "studdocument", "1500000000012_9.jpg")))
    End Sub

    <Fact>
    Public Sub PhotoUploadIsKeptAndShown()
        Dim b As Browser = Form("1500000000013")
        ' The photo is named by the PIN alone in studphoto. The upper-case .JPG name is still
        ' stored as .jpg.
        b.Upload("Button1", "FileUpload1", "me.JPG", "image/jpeg", Jpeg)
        Assert.True(File.Exists(Path.Combine(Site.Root, "freshydata", "studphoto", "1500000000013.jpg")))
        Assert.Contains("freshydata/studphoto/1500000000013.jpg""", Tag(b, "StudImage"))
    End Sub

    <Fact>
    Public Sub ConfirmAndUnconfirmSetAdmitWeb()
        Dim b As Browser = Form("1500000000014")
        b.Click("ButtonConfirm")
        Assert.Contains("alert(""ยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง  [1500000000014]", b.Html)
        Assert.Matches("action=""/?ReFormMO1.aspx""", b.Html)
        Assert.Matches("^1\|\d\d/\d\d/25\d\d \d\d:\d\d \d\d$", Row("1500000000014", "Admit_Web, UpdateTime"))
        ' Clearing UpdateTime makes the later pattern prove that unconfirming writes a fresh time.
        Site.Sql(Form3, "update StudentF3 set UpdateTime = '' where PIN = '1500000000014'")
        ' After confirming, b is on the sign-in page again, so Button1 here signs in anew.
        b.Click("Button1", {"TextPIN", "1500000000014"}, {"TextBirthDay", "01/05/2557"})
        Assert.Equal("[ยืนยันแล้ว]", b.Text("LabelXY"))
        b.Click("ButtonNoConfirm")
        Assert.Contains("alert(""ยกเลิกยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง", b.Html)
        Assert.Matches("^0\|\d\d/\d\d/25\d\d \d\d:\d\d \d\d$", Row("1500000000014", "Admit_Web, UpdateTime"))
    End Sub

    <Fact>
    Public Sub PrintAnswersTheExportOfThisApplication()
        Dim b As Browser = Form("1500000000015")
        b.Click("Button2")
        Assert.Contains("P5 = '1500000000015'", b.Html)
        ' P1 is the prefix and first name, three spaces, then the last name.
        Assert.Contains("P1 = 'เด็กชายสมชาย   ใจดี'", b.Html)
        Assert.Contains("f0 = 'แบบบันทึกข้อมูลสมัครเข้าเรียนต่อชั้นมัธยมศึกษาปีที่ 1'", b.Html)
    End Sub

    <Fact>
    Public Sub MapToHomeRedirectsWithTheSchoolAndHomeCoordinates()
        Dim b As Browser = Form("1500000000016")
        b.Click("MapToHome")
        ' Browser URL-decodes Location, so the Thai names compare as plain text. The coordinates
        ' pair the school (N1, E1) with the home (N2, E2).
        Assert.EndsWith("maptohome.aspx?C=1500000000016&S=สมชาย&R=ใจดี&N1=16.4322&E1=102.8236&N2=16.45&E2=102.81", b.Location)
    End Sub

    <Theory>
    <InlineData("1500000000017", "ButtonMain")>
    <InlineData("1500000000018", "ButtonCancel2")>
    Public Sub MainAndCancelGoBackToTheSignInStoringNothing(ByVal pin As String, ByVal button As String)
        Dim b As Browser = Form(pin)
        ' The first name is changed in the post, and it must still read as the seeded value
        ' afterward.
        b.Click(button, {"TextFirstName", "อื่น"})
        Assert.Matches("action=""/?ReFormMO1.aspx""", b.Html)
        Assert.Equal("สมชาย", Row(pin, "FIRSTNAME"))
    End Sub

    <Fact>
    Public Sub PrintWithoutASessionShowsThePageWhoseBackButtonGoesToTheSignIn()
        Dim b As New Browser(Site.BaseUrl)
        b.Open("ReFormMoXPdf.aspx")
        Assert.Equal(HttpStatusCode.OK, b.Status)
        b.Click("ButtonCancel")
        ' TextBirthDay belongs to the sign-in page, so its presence shows where the back button
        ' led.
        Assert.Contains("TextBirthDay", b.Html)
    End Sub

    <Theory>
    <InlineData("1500000000021", "SEX = NULL", "P5 = '1500000000021'")>
    <InlineData("1500000000022", "E_Mail = 'o''neil@mail.example'", "P14 = 'o''neil@mail.example'")>
    Public Sub PrintAnswersTheExportOfARowWithNoSexOrAnApostrophe(ByVal pin As String, ByVal change As String, ByVal line As String)
        Dim b As Browser = Form(pin)
        ' Changed after the form opened, so the export must read the current row. A NULL SEX must
        ' not stop the export, and an apostrophe comes out doubled.
        Site.Sql(Form3, "update StudentF3 set " & change & " where PIN = '" & pin & "'")
        b.Click("Button2")
        Assert.Contains(line, b.Html)
    End Sub
End Class
