Imports System.Text.RegularExpressions

''' <summary>
''' Classes in the site collection share one SiteFixture and run one after another, as xUnit does
''' within a collection. The tests keep to distinct PINs so the rows one test adds do not upset
''' another's lists or checks.
''' </summary>
<Collection("site")>
Public Class AdminF1Tests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>
    ''' Level 0 (ม.1) maps to FreshyForm3.accdb and level 1 (ม.4) to FreshyForm4.accdb, the names
    ''' the page is expected to show in TableAct.
    ''' </summary>
    Private Shared Function Db(ByVal level As Integer) As String
        Return "FreshyForm" & (level + 3).ToString & ".accdb"
    End Function

    ''' <summary>
    ''' Uses the same offset as Db: level 0 gives StudentF3 and level 1 gives StudentF4.
    ''' </summary>
    Private Shared Function Table(ByVal level As Integer) As String
        Return "StudentF" & (level + 3).ToString
    End Function

    ''' <summary>An applicant of the level (0 ม.1, 1 ม.4) named ชื่อ + the PIN's last four digits, สกุล, once.</summary>
    Private Sub Add(ByVal level As Integer, ByVal pin As String, Optional ByVal changes As String = "")
        ' Counting the rows with the PIN first keeps a second call, such as another case of a
        ' theory, from adding a duplicate. Changes apply only in the call that adds the row. The
        ' first name takes the PIN from character 9 on, so 1700000000101 gives ชื่อ0101.
        If Column(level, pin, "count(*)") = "0" Then Site.AddApplicant(Db(level), Table(level), pin, "ชื่อ" & pin.Substring(9), "สกุล", changes)
    End Sub

    Private Function Column(ByVal level As Integer, ByVal pin As String, ByVal columns As String) As String
        ' The PIN is pasted into a quoted literal. The assertions read several columns back as one
        ' string joined by |, such as ใหม่|3.
        Return Site.Sql(Db(level), "select " & columns & " from " & Table(level) & " where PIN = '" & pin & "'")
    End Function

    ''' <summary>AdminF1 as it opens after the staff sign-in with the level, type and program.</summary>
    Private Function Opened(ByVal level As Integer, Optional ByVal type As String = "", Optional ByVal program As String = "") As Browser
        ' Button1 on the staff sign-in leads to AdminF1. Follow goes on to the page the sign-in
        ' answer points to, so the returned browser holds AdminF1's first render.
        Dim b As Browser = Site.SignedIn("Button1", level, type, program)
        b.Follow()
        Return b
    End Function

    ''' <summary>AdminF1 showing the application of the PIN (added if missing), found by the PIN search.</summary>
    Private Function Loaded(ByVal level As Integer, ByVal pin As String) As Browser
        ' Add runs before the page opens, so the row is already in the page's lists when the
        ' search posts the PIN in TextPIN0.
        Add(level, pin)
        Dim b As Browser = Opened(level)
        b.Click("SearchPIN", {"TextPIN0", pin})
        Return b
    End Function

    ''' <summary>The texts of a list's options, in order.</summary>
    Private Shared Function Options(ByVal b As Browser, ByVal id As String) As String()
        ' The id pattern \w*_ allows the prefix ASP.NET puts before a control's id, and it
        ' requires one, so a bare id would not match. Singleline lets the lazy body span lines and
        ' stop at the first </select>. A list that is not found yields an empty array, and an
        ' option whose text holds markup is skipped, because [^<]* cannot match it.
        Dim list As String = Regex.Match(b.Html, "<select[^>]*id=""\w*_" & id & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
        Return Regex.Matches(list, "<option[^>]*>([^<]*)</option>").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub SignedInStaffSeeTheListsOfTheirLevelAndCanSwitch()
        ' There is one applicant per level. The first must appear only in the ม.1 lists, and the
        ' second only after the switch to ม.4.
        Add(0, "1700000000101")
        Add(1, "1700000000102")
        Dim b As Browser = Opened(0)
        Assert.Equal("3", b.Value("RadioButtonMO"))
        Assert.Equal("Table StudentF3 of FreshyForm3.accdb", b.Text("TableAct"))
        Assert.Contains("1700000000101", Options(b, "DropPINA"))
        Assert.DoesNotContain("1700000000102", Options(b, "DropPINA"))
        Assert.Equal({"นักเรียนในเขตพื้นที่บริการ", "นักเรียนทั่วไป", "ความสามารถพิเศษ", "ไม่ระบุ"}, Options(b, "DropAdType"))
        Assert.Equal("ห้องเรียนทั่วไป", Options(b, "DropProgram")(0))
        Assert.Equal({"A", "B", "AB", "O", "ไม่ระบุ"}, Options(b, "DropBlood"))
        Assert.Equal("หลักฐานการศึกษา ป.6 (ปพ.1)", b.Text("lblUpload5"))
        ' Changing RadioButtonMO to 4 posts back, and the page must then show TableAct, the lists
        ' and the document label for the ม.4 database.
        b.Change("RadioButtonMO", "4")
        Assert.Equal("Table StudentF4 of FreshyForm4.accdb", b.Text("TableAct"))
        Assert.Contains("1700000000102", Options(b, "DropPINA"))
        Assert.DoesNotContain("1700000000101", Options(b, "DropPINA"))
        Assert.Equal("นักเรียนเดิม (จบ ม.3 จากโรงเรียนนี้)", Options(b, "DropAdType")(0))
        Assert.Equal("วิทยาศาสตร์-คณิตศาสตร์", Options(b, "DropProgram")(0))
        Assert.Equal("หลักฐานการศึกษา ม.3 (ปพ.1)", b.Text("lblUpload5"))
    End Sub

    ' AdType, Program_Code, PassX, Admit_Web, Pass9 of six applicants; their PINs fall as they are
    ' added, so the PIN order is the reverse of the application order.
    Private Shared ReadOnly CutRows As String()() = {
        New String() {"02", "01", "0", "1", ""}, New String() {"02", "01", "5", "1", ""},
        New String() {"01", "01", "0", "1", ""}, New String() {"02", "02", "0", "1", ""},
        New String() {"02", "01", "0", "0", ""}, New String() {"02", "01", "0", "1", "T"}}

    ''' <summary>
    ''' Each case puts its six rows under its own block digit, so case 2's PINs run from
    ''' 1700000200009 down to 1700000200004 and never meet another case's rows. Case 6 uses level 1
    ''' to show the filters hold at ม.4 too.
    ''' </summary>
    <Theory>
    <InlineData("2", "02", "01", 0)>
    <InlineData("3", "", "", 0)>
    <InlineData("4", "02", "", 0)>
    <InlineData("5", "", "01", 0)>
    <InlineData("6", "", "", 1)>
    Public Sub CheckCutOutFillsTheFourPinListsByTheSignedInTypeAndProgram(ByVal block As String, ByVal type As String, ByVal program As String, ByVal level As Integer)
        Dim pins As New List(Of String)
        For i As Integer = 0 To 5
            Dim r As String() = CutRows(i)
            pins.Add("1700000" & block & "0000" & (9 - i).ToString)
            ' The change fragment quotes the text columns and leaves Admit_Web as a number. For
            ' the second row it reads AdType = '02', Program_Code = '01', PassX = '5', Admit_Web =
            ' 1, Pass9 = ''.
            Add(level, pins(i), "AdType = '" & r(0) & "', Program_Code = '" & r(1) & "', PassX = '" & r(2) & "', Admit_Web = " & r(3) & ", Pass9 = '" & r(4) & "'")
        Next
        ' The type and program are the ones given at sign-in. An empty one means no filter in the
        ' expectations below.
        Dim b As Browser = Opened(level, type, program)
        For Each cut As Boolean In {True, False}
            ' A checked box posts on and an unchecked one posts nothing, so Nothing clears it. The
            ' loop checks both states on the same page.
            b.Change("CheckCutOut", If(cut, "on", Nothing))
            ' The expected lists are rebuilt from CutRows. A row is listed when its type and
            ' program match (a blank matches all) and, with the cut-out on, its PassX is not 5. X
            ' keeps the listed rows with Admit_Web 1, and Y keeps those of X whose Pass9 is not T.
            ' For type 02, program 01 with the cut-out on, rows 0, 4 and 5 are listed, 0 and 5 are
            ' confirmed, and only 0 is waiting. With the cut-out off, row 1 joins all three lists.
            Dim listed As List(Of Integer) = Enumerable.Range(0, 6).Where(Function(i) (type = "" OrElse CutRows(i)(0) = type) AndAlso (program = "" OrElse CutRows(i)(1) = program) AndAlso Not (cut AndAlso CutRows(i)(2) = "5")).ToList
            Dim confirmed As List(Of Integer) = listed.Where(Function(i) CutRows(i)(3) = "1").ToList
            Dim waiting As List(Of Integer) = confirmed.Where(Function(i) CutRows(i)(4) <> "T").ToList
            ' Only options of this case's block count, since other tests and cases leave their own
            ' applicants in the same table.
            Dim mine As Func(Of String, String()) = Function(id) Options(b, id).Where(Function(p) p.StartsWith("1700000" & block)).ToArray
            ' DropPINA is expected in rising PIN order, the reverse of the order added. B, X and Y
            ' are expected in the order the rows were added.
            Assert.Equal(listed.Select(Function(i) pins(i)).Reverse, mine("DropPINA"))
            Assert.Equal(listed.Select(Function(i) pins(i)), mine("DropPINB"))
            Assert.Equal(confirmed.Select(Function(i) pins(i)), mine("DropPINX"))
            Assert.Equal(waiting.Select(Function(i) pins(i)), mine("DropPINY"))
        Next
    End Sub

    <Fact>
    Public Sub AfterSwitchingToM4TheListsAndTheSaveFollowM4()
        ' The two rows share an Admit_Counter, so only the chosen level tells them apart. The last
        ' assertion checks that the ม.1 row kept its name and PassX 0.
        Add(0, "1700000001301", "Admit_Counter = 91301")
        Add(1, "1700000001302", "Admit_Counter = 91301")
        Dim b As Browser = Opened(0)
        b.Change("RadioButtonMO", "4")
        Assert.Contains("1700000001302", Options(b, "DropPINB"))
        Assert.DoesNotContain("1700000001301", Options(b, "DropPINB"))
        b.Click("SearchPIN", {"TextPIN0", "1700000001302"})
        b.Click("ButtonSave", {"TextFirstName", "ใหม่"}, {"DDLPassX", "3"})
        Assert.Equal("ใหม่|3", Column(1, "1700000001302", "FIRSTNAME, PassX"))
        Assert.Equal("ชื่อ1301|0", Column(0, "1700000001301", "FIRSTNAME, PassX"))
    End Sub

    <Theory>
    <InlineData("SearchPIN", "1700000000301", "", "", Nothing)>
    <InlineData("SearchName", "", "ชื่อ0301", "สกุล", Nothing)>
    <InlineData("SearchPIN", "1700000000399", "", "", "ไม่พบนักเรียนหมายเลขประชาชน 1700000000399\nตรวจสอบเลขประชาชนใหม่ ?")>
    <InlineData("SearchName", "", "O""Neil", "สกุล", "ไม่พบนักเรียนชื่อสกุล O\""Neil  สกุล\nตรวจสอบเลขประชาชนใหม่ ?")>
    Public Sub SearchByPinOrNameFillsTheFormOrSaysNotFound(ByVal button As String, ByVal pin As String, ByVal first As String, ByVal last As String, ByVal message As String)
        Add(0, "1700000000301")
        Dim b As Browser = Opened(0)
        b.Click(button, {"TextPIN0", pin}, {"TextFirstName0", first}, {"TextLastName0", last})
        If message Is Nothing Then
            ' Apart from the PIN and first name, the expected values are those the added row
            ' carries by default, in the codes the page's lists and radios hold, such as 01 for
            ' the admission type.
            Assert.Equal({"1700000000301", "ชื่อ0301", "01", "เด็กชาย", "A", "1", "3", "20/03/2570"}, {"TextPIN", "TextFirstName", "DropAdType", "DropPrefix", "DropBlood", "RadioRelative", "DropF_Occupation", "DropComeInDay"}.Select(Function(id) b.Value(id)))
        Else
            ' VB strings have no escapes, so \n here is the two characters backslash and n, which
            ' the alert script is expected to carry as they are. In the O"Neil case the double
            ' quote comes back preceded by a backslash, and the first name and surname are joined
            ' by two spaces.
            Assert.Contains("alert(""" & message & """)", b.Html)
            ' A failed search also leaves the form blank, so TextPIN is empty.
            Assert.Equal("", b.Value("TextPIN"))
        End If
    End Sub

    <Theory>
    <InlineData("DropPINA")>
    <InlineData("DropPINB")>
    <InlineData("DropPINX")>
    <InlineData("DropPINY")>
    Public Sub ChoosingAPinFromAListLoadsIt(ByVal list As String)
        ' Both rows are confirmed through Admit_Web 1 so that, with the cut-out on, the PIN can be
        ' picked from DropPINX and DropPINY as well as from A and B.
        Add(0, "1700000000401", "Admit_Web = 1")
        Add(0, "1700000000402", "Admit_Web = 1")
        Dim b As Browser = Opened(0)
        b.Change("CheckCutOut", "on")
        ' Changing a PIN list posts back and must load that applicant into the form.
        b.Change(list, "1700000000402")
        Assert.Equal("1700000000402", b.Value("TextPIN"))
        Assert.Equal("ชื่อ0402", b.Value("TextFirstName"))
    End Sub

    <Fact>
    Public Sub SaveStoresTheCorrectedApplicationWithPassXAndReformStatus()
        Dim b As Browser = Loaded(1, "1700000000501")
        b.Click("ButtonSave2", {"TextFirstName", "ใหม่"}, {"NumbWeight", "47.5"}, {"DropProgram", "02"}, {"DDLPassX", "3"}, {"DDLReForm", "1"})
        Assert.Contains("alert(""บันทึกปรับปรุงใบสมัครชุด PreForm ของ  [1700000000501]", b.Html)
        ' Program code 02 at ม.4 must store the program name ศิลป์-คำนวณ. ChkData must be
        ' recomputed from the PIN and the new first name, so a save that kept the old check value
        ' fails here.
        Assert.Equal("ใหม่|47.5|02|ศิลป์-คำนวณ|3|1|" & SiteFixture.ChkData("1700000000501", "ใหม่", "สกุล"),
                     Column(1, "1700000000501", "FIRSTNAME, Weight, Program_Code, PROGRAM, PassX, Admit_Reform_Status, ChkData"))
    End Sub

    <Theory>
    <InlineData("TextFirstName", "", "กรอกชื่อตัว ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")>
    <InlineData("DropAdType", "99", "เลือกประเภทการคัดเลือก ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")>
    <InlineData("TextExEDBE", "68", "กรอกจบปีการศึกษา ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")>
    <InlineData("NumbWeight", "หนัก", "ไม่สามารถบันทึกใบสมัครของ  [เด็กชายชื่อ0601  ใหม่]\nพบปัญหาจากข้อมูล")>
    Public Sub SaveRefusesABlankOrUnreadableField(ByVal field As String, ByVal value As String, ByVal message As String)
        Dim b As Browser = Loaded(0, "1700000000601")
        ' The surname and PassX posted with the bad field must not be stored either: the row still
        ' reads สกุล|0 afterwards. For an unreadable weight, the message names the applicant with
        ' the posted surname ใหม่, not the stored one.
        b.Click("ButtonSave", {field, value}, {"TextLastName", "ใหม่"}, {"DDLPassX", "4"})
        Assert.Contains("alert(""" & message, b.Html)
        Assert.Equal("สกุล|0", Column(0, "1700000000601", "LASTNAME, PassX"))
    End Sub

    <Fact>
    Public Sub SaveXStoresOnlyPassXAndReformStatus()
        Dim b As Browser = Loaded(0, "1700000000701")
        ' TextFirstName is posted too, to show that SaveX ignores it. FIRSTNAME stays ชื่อ0701
        ' while PassX and the reform status become 5 and 1, which the alert shows as [5-1].
        b.Click("ButtonSaveX", {"DDLPassX", "5"}, {"DDLReForm", "1"}, {"TextFirstName", "ใหม่"})
        Assert.Contains("alert(""ปรับสถานะการสมัคร  [5-1] ของ  [1700000000701]", b.Html)
        Assert.Equal("ชื่อ0701|5|1", Column(0, "1700000000701", "FIRSTNAME, PassX, Admit_Reform_Status"))
    End Sub

    <Theory>
    <InlineData("ButtonConfirm", "1700000000801", "T", "ผ่าน")>
    <InlineData("ButtonNoConfirm", "1700000000802", "F", "ไม่ผ่าน")>
    Public Sub DocumentCheckRecordsEachPaperAndTheResult(ByVal button As String, ByVal pin As String, ByVal mark As String, ByVal result As String)
        Dim b As Browser = Loaded(0, pin)
        ' In both cases paper 1 passes and paper 2 fails, and the papers store 1 and 0. The button
        ' alone decides the overall mark, T for confirm and F for not, which lands in both Pass9
        ' and S_Expert_Code_5.
        b.Click(button, {"RadioButtonPict1", "ผ่าน"}, {"RadioButtonPict2", "ไม่ผ่าน"})
        Assert.Contains("alert(""บันทึกผลการตรวจสอบ [" & result & "] เอกสารหลักฐานนักเรียนขอสมัคร  [เด็กชายชื่อ" & pin.Substring(9), b.Html)
        Assert.Equal("1|0|" & mark & "|" & mark, Column(0, pin, "Paper1_OK, Paper2_OK, Pass9, S_Expert_Code_5"))
        ' Searching again shows that LblDocCheck is filled from the stored result, not only from
        ' the post.
        b.Click("SearchPIN", {"TextPIN0", pin})
        Assert.Equal("ผลการตรวจเอกสารหลักฐาน [" & result & "]", b.Text("LblDocCheck"))
    End Sub

    <Theory>
    <InlineData("Button1", "FileUpload1", "studphoto/{0}.jpg")>
    <InlineData("btnUpload1", "docUpload1", "studdocument/{0}_1.jpg")>
    <InlineData("btnUpload9", "docUpload9", "studdocument/{0}_9.jpg")>
    Public Sub UploadKeepsTheJpegAndShowsIt(ByVal button As String, ByVal upload As String, ByVal file As String)
        Dim b As Browser = Loaded(0, "1700000000901")
        ' The four bytes are read back from disk and must match exactly. In the expected path {0}
        ' is the PIN, so FileUpload1 keeps studphoto/1700000000901.jpg and docUpload9 keeps
        ' studdocument/1700000000901_9.jpg, both under freshydata.
        b.Upload(button, upload, "scan.jpg", "image/jpeg", {&HFF, &HD8, &HFF, &HD9})
        Dim kept As String = "freshydata/" & String.Format(file, "1700000000901")
        Assert.Equal({&HFF, &HD8, &HFF, &HD9}, System.IO.File.ReadAllBytes(Path.Combine(Site.Root, kept)))
        ' The closing quote checks that the kept path ends an attribute value in the page, which
        ' is how the upload is shown.
        Assert.Contains(kept & """", b.Html)
    End Sub

    <Theory>
    <InlineData("ButtonCancel", "/AdminF1.aspx")>
    <InlineData("ButtonCancel2", "/AdminF1.aspx")>
    <InlineData("MapToHome", "/maptohome.aspx?C=1700000001001&S=ชื่อ1001&R=สกุล&N1=16.4322&E1=102.8236&N2=16.45&E2=102.81")>
    <InlineData("ImageButton2", "/FreshyPhotoC.aspx?H=สำเนาทะเบียนบ้านบิดา ของชื่อ1001 สกุล&I=~/freshydata/studdocument/uploadjpg.jpg")>
    Public Sub ButtonsThatLeaveThePageSaveNothing(ByVal button As String, ByVal target As String)
        Dim b As Browser = Loaded(0, "1700000001001")
        ' NICKNAME is changed on the form before each button is clicked. The row must still hold
        ' ต้น once the browser has left for the target.
        b.Click(button, {"TextNICKNAME", "ใหม่"})
        Assert.EndsWith(target, b.Location)
        Assert.Equal("ต้น", Column(0, "1700000001001", "NICKNAME"))
    End Sub

    <Fact>
    Public Sub PrintAnswersTheExportOfThePinAndLevel()
        Dim b As Browser = Loaded(1, "1700000001101")
        ' Button2 answers with the export for the loaded PIN at ม.4. The page text holds the
        ' report's field assignments: f0 is the title naming ม.4 and P5 is the PIN.
        b.Click("Button2")
        Assert.Contains("f0 = 'แบบบันทึกข้อมูลสมัครเข้าเรียนต่อชั้นมัธยมศึกษาปีที่ 4'", b.Html)
        Assert.Contains("P5 = '1700000001101'", b.Html)
    End Sub

    <Fact>
    Public Sub ChoosingTheMotherAsGuardianCopiesHerDetails()
        Dim b As Browser = Loaded(0, "1700000001201")
        ' Choosing 2 in RadioRelative posts back and must fill the guardian fields from the
        ' mother's details in the added row.
        b.Change("RadioRelative", "2")
        Assert.Equal({"3400000000022", "นางแม่ ดี", "2", "12000", "0822222222", "2"}, {"TextA_PIN", "TextA_NAME", "DropA_Occupation", "NumbA_EARN", "TextA_MOBILE", "DropA_Relation"}.Select(Function(id) b.Value(id)))
    End Sub

    <Fact>
    Public Sub WithoutTheSignInCookieOrByTheMainButtonStaffGoToAdminF()
        ' A fresh browser carries no sign-in cookie and is sent to AdminF.aspx. From a signed-in
        ' page, ButtonMain must lead to a page with TextSchoolCode.
        Dim b As New Browser(Site.BaseUrl)
        b.Open("AdminF1.aspx")
        Assert.EndsWith("/AdminF.aspx", b.Location)
        b = Opened(0)
        b.Click("ButtonMain")
        Assert.Contains("TextSchoolCode", b.Html)
    End Sub
End Class
