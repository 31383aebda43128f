Imports System.Net

''' <summary>AdminF3.aspx: staff find, edit, map and print the enrolled students of xStudent3/xStudent4.</summary>
<Collection("site")>
Public Class AdminF3Tests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    Private Shared Function Table(ByVal level As Integer) As String
        ' Level 0 is the ม.1 table xStudent3 and level 1 is the ม.4 table xStudent4. Both live in
        ' Site.YearDb, unlike AdminF1, which keeps one database per level.
        Return If(level = 0, "xStudent3", "xStudent4")
    End Function

    ''' <summary>Signed in at the level, AdminF3.aspx opened and the student of the PIN loaded by its search.</summary>
    Private Function Loaded(ByVal level As Integer, ByVal pin As String) As Browser
        ' Button9 on the sign-in leads to AdminF3. Unlike AdminF1Tests.Loaded this adds nothing,
        ' so callers add the student first.
        Dim b As Browser = Site.SignedIn("Button9", level)
        b.Follow()
        b.Click("SearchPIN", {"TextPIN0", pin})
        Return b
    End Function

    <Fact>
    Public Sub WithoutTheSignInCookieGoesToAdminF()
        Dim b As New Browser(Site.BaseUrl)
        b.Open("AdminF3.aspx")
        ' The redirect is checked as received, by status Found and the Location, without following
        ' it.
        Assert.Equal(HttpStatusCode.Found, b.Status)
        Assert.EndsWith("AdminF.aspx", b.Location)
    End Sub

    <Theory>
    <InlineData(0, "ห้องเรียนพิเศษภาษาอังกฤษ", "หลักฐานการศึกษา ป.6 (ปพ.1)")>
    <InlineData(1, "ศิลป์-ภาษา", "หลักฐานการศึกษา ม.3 (ปพ.1)")>
    Public Sub SignedInLevelListsItsStudentsProgramsAndDocuments(ByVal level As Integer, ByVal program As String, ByVal document5 As String)
        ' There is one student in each table, so each level's page can be seen to hold only its
        ' own. The PINs are looked for as value attributes in the page.
        Site.AddApplicant(Site.YearDb, "xStudent3", "1800000000301", "สาม", "หนึ่ง")
        Site.AddApplicant(Site.YearDb, "xStudent4", "1800000000401", "สี่", "หนึ่ง")
        Dim b As Browser = Site.SignedIn("Button9", level)
        b.Follow()
        Assert.Equal(If(level = 0, "3", "4"), b.Value("RadioButtonMO"))
        Assert.Equal(level = 0, b.Html.Contains("value=""1800000000301"""))
        Assert.Equal(level = 1, b.Html.Contains("value=""1800000000401"""))
        Assert.Contains(program, b.Html)
        Assert.Equal(document5, b.Text("lblUpload5"))
        b.Change("RadioButtonMO", If(level = 0, "4", "3"))
        ' After the switch, the ม.1 student must show exactly when the switch was to 3, that is,
        ' for level 1.
        Assert.Equal(level = 1, b.Html.Contains("value=""1800000000301"""))
    End Sub

    <Theory>
    <InlineData("SearchPIN", "1800000000011", "", "")>
    <InlineData("SearchName", "", "ค้นหา", "ด้วยชื่อ")>
    Public Sub SearchByPinOrNameLoadsTheStudent(ByVal button As String, ByVal pin As String, ByVal first As String, ByVal last As String)
        ' The PIN case uses a row ending in 1 with first name ค้นหาด้วยเลข, and the name case a
        ' row ending in 2 named ค้นหา ด้วยชื่อ, so the name search can match only its own row.
        ' AddApplicant returns the row's ID, which is expected back in tID.
        Dim row As String = "180000000001" & If(pin = "", "2", "1")
        ' The null RELIGION and F_Occupation check that a row with empty list fields still loads.
        ' ROOM 2, Ordinal 7 and NA 1 must come back in nROOM, nORDINAL and RadioButtonGoHome.
        Dim id As String = Site.AddApplicant(Site.YearDb, "xStudent4", row, "ค้นหา" & If(pin = "", "", "ด้วยเลข"), "ด้วยชื่อ", "ROOM = 2, Ordinal = 7, NA = 1, RELIGION = NULL, F_Occupation = NULL")
        Dim b As Browser = Site.SignedIn("Button9", 1)
        b.Follow()
        b.Click(button, {"TextPIN0", pin}, {"TextFirstName0", first}, {"TextLastName0", last})
        Assert.Equal({row, id, "2", "7", "1"}, {b.Value("TextPIN"), b.Value("tID"), b.Value("nROOM"), b.Value("nORDINAL"), b.Value("RadioButtonGoHome")})
    End Sub

    <Theory>
    <InlineData("SearchPIN", "ไม่พบนักเรียนหมายเลขประชาชน 1800000000019\nตรวจสอบเลขประชาชนใหม่ ?")>
    <InlineData("SearchName", "ไม่พบนักเรียนชื่อสกุล ไม่มี  ผู้นี้\nตรวจสอบเลขประชาชนใหม่ ?")>
    Public Sub SearchForNoSuchStudentSaysSo(ByVal button As String, ByVal message As String)
        Dim b As Browser = Site.SignedIn("Button9", 1)
        b.Follow()
        ' All three search boxes are filled, and each button must use only its own. The PIN
        ' search's message names the PIN, and the name search's message gives the first name and
        ' surname joined by two spaces.
        b.Click(button, {"TextPIN0", "1800000000019"}, {"TextFirstName0", "ไม่มี"}, {"TextLastName0", "ผู้นี้"})
        Assert.Contains("alert(""" & message & """)", b.Html)
        Assert.Equal("", b.Value("TextPIN"))
    End Sub

    <Fact>
    Public Sub ChoosingAPinLoadsTheStudentForSaving()
        Site.AddApplicant(Site.YearDb, "xStudent3", "1800000000020", "ก่อน", "ในรายการ")
        Site.AddApplicant(Site.YearDb, "xStudent3", "1000000000021", "เลือก", "จากรายการ")
        Dim b As Browser = Site.SignedIn("Button9", 0)
        b.Follow()
        ' The pattern finds the input tag whose attributes end in ButtonSave. It must be disabled
        ' before a student is chosen and enabled after.
        Assert.Contains("disabled", Text.RegularExpressions.Regex.Match(b.Html, "<input[^>]*ButtonSave""[^>]*>").Value)
        b.Change("DropPIN", "1000000000021")
        Assert.Equal("เลือก", b.Value("TextFirstName"))
        ' The father's name and the prefix come from the row as AddApplicant stores it.
        Assert.Equal("นายพ่อ ดี", b.Value("TextF_NAME"))
        Assert.Equal("เด็กชาย", b.Value("DropPrefix"))
        Assert.DoesNotContain("disabled", Text.RegularExpressions.Regex.Match(b.Html, "<input[^>]*ButtonSave""[^>]*>").Value)
    End Sub

    <Fact>
    Public Sub SwitchingTheLevelDropsTheLoadedStudentSoSaveChangesNoRow()
        ' Both rows share ID 90101 in different tables, so a save still keyed to the dropped
        ' student would have a ม.4 row to change. The final query shows both first names
        ' unchanged.
        Site.AddApplicant(Site.YearDb, "xStudent3", "1800000000101", "ย้าย", "ระดับ", "ID = 90101")
        Site.AddApplicant(Site.YearDb, "xStudent4", "1800000000102", "อื่น", "ระดับสี่", "ID = 90101")
        Dim b As Browser = Loaded(0, "1800000000101")
        b.Change("RadioButtonMO", "4")
        Assert.Equal("", b.Value("tID"))
        b.Click("ButtonSave", {"TextFirstName", "ใหม่"})
        Assert.Equal("อื่น|ย้าย", Site.Sql(Site.YearDb, "select a.FIRSTNAME, b.FIRSTNAME from xStudent4 a, xStudent3 b where a.ID = 90101 and b.ID = 90101"))
    End Sub

    <Theory>
    <InlineData(0, "ButtonSave")>
    <InlineData(1, "ButtonSave2")>
    Public Sub SaveStoresTheEditedStudentWithRoomOrdinalAndNA(ByVal level As Integer, ByVal button As String)
        ' The PIN ends in the level digit, so the two cases add different rows.
        Dim pin As String = "180000000003" & level.ToString
        Dim id As String = Site.AddApplicant(Site.YearDb, Table(level), pin, "เดิม", "นามเดิม")
        Dim b As Browser = Loaded(level, pin)
        b.Click(button, {"TextFirstName", "ใหม่"}, {"nROOM", "3"}, {"nORDINAL", "12"}, {"RadioButtonGoHome", "2"})
        Assert.Contains("alert(""บันทึกปรับปรุงข้อมูลนักเรียนของ  [" & pin & "]\nเด็กชายใหม่  นามเดิม\nเสร็จเรียบร้อยแล้ว.."")", b.Html)
        ' ChkData must be recomputed from the new first name. ROOM, Ordinal and NA come from
        ' nROOM, nORDINAL and RadioButtonGoHome.
        Assert.Equal("ใหม่|3|12|2|" & SiteFixture.ChkData(pin, "ใหม่", "นามเดิม") & "|20/03/2570",
                     Site.Sql(Site.YearDb, "select FIRSTNAME, ROOM, Ordinal, NA, ChkData, ComeInDay from " & Table(level) & " where ID = " & id))
    End Sub

    <Theory>
    <InlineData("1", "TextFirstName", "", "กรอกชื่อตัว ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")>
    <InlineData("2", "nROOM", "สาม", "ไม่สามารถบันทึกข้อมูลนักเรียนของ  [เด็กชายปฏิเสธ  บันทึก]\nพบปัญหาจากข้อมูล")>
    <InlineData("3", "RadioButtonGoHome", Nothing, "ไม่สามารถบันทึกข้อมูลนักเรียนของ  [เด็กชายปฏิเสธ  บันทึก]\nพบปัญหาจากข้อมูล")>
    Public Sub SaveIsRefusedForABlankOrUnconvertibleField(ByVal n As String, ByVal field As String, ByVal value As String, ByVal message As String)
        ' Case 3 leaves NA out of the change and posts RadioButtonGoHome as Nothing, so no NA
        ' reaches the save. Cases 1 and 2 set NA to 1 so that only their own field is at fault.
        Dim id As String = Site.AddApplicant(Site.YearDb, "xStudent3", "180000000004" & n, "ปฏิเสธ", "บันทึก", "ROOM = 1" & If(n = "3", "", ", NA = 1"))
        Dim b As Browser = Loaded(0, "180000000004" & n)
        b.Click("ButtonSave", {"nORDINAL", "9"}, {field, value})
        Assert.Contains("alert(""" & message & """)", b.Html)
        ' The posted ordinal 9 must not be stored either: the row still reads ROOM 1 and Ordinal
        ' 0.
        Assert.Equal("ปฏิเสธ|1|0", Site.Sql(Site.YearDb, "select FIRSTNAME, ROOM, Ordinal from xStudent3 where ID = " & id))
    End Sub

    <Fact>
    Public Sub CancelLeavesTheStudentUnsavedForAFreshPage()
        Dim id As String = Site.AddApplicant(Site.YearDb, "xStudent3", "1800000000051", "ยกเลิก", "ไม่บันทึก")
        Dim b As Browser = Loaded(0, "1800000000051")
        ' Cancel must clear the form and keep the level at 3, while the changed first name is
        ' never written.
        b.Click("ButtonCancel2", {"TextFirstName", "เปลี่ยน"})
        Assert.Equal("", b.Value("TextFirstName"))
        Assert.Equal("3", b.Value("RadioButtonMO"))
        Assert.Equal("ยกเลิก", Site.Sql(Site.YearDb, "select FIRSTNAME from xStudent3 where ID = " & id))
    End Sub

    <Theory>
    <InlineData(0, "MapToRoom", "maptogroup.aspx?L=1&R=5&T=")>
    <InlineData(1, "MapToTumbol", "maptogroup.aspx?L=4&R=0&T=ในเมือง")>
    Public Sub MapButtonsOpenTheGroupMapOfTheRoomOrTumbol(ByVal level As Integer, ByVal button As String, ByVal target As String)
        Dim pin As String = "180000000006" & level.ToString
        Site.AddApplicant(Site.YearDb, Table(level), pin, "แผนที่", "กลุ่ม", "ROOM = 5")
        Dim b As Browser = Loaded(level, pin)
        b.Click(button)
        Assert.Equal(HttpStatusCode.Found, b.Status)
        Assert.EndsWith(target, b.Location)
    End Sub

    <Theory>
    <InlineData(0, "Student3", "1")>
    <InlineData(1, "Student4", "4")>
    Public Sub PrintAnswersTheYFormExportOfThePin(ByVal level As Integer, ByVal table As String, ByVal grade As String)
        Dim pin As String = "180000000007" & level.ToString
        ' AdminF3Tests.Table is qualified because the parameter table hides the function. The row
        ' in Student3 or Student4 carries Admit_ID A070 or A071, which the export must print as
        ' P77.
        Site.AddApplicant(Site.YearDb, AdminF3Tests.Table(level), pin, "พิมพ์", "แบบวาย")
        Site.AddApplicant(Site.YearDb, table, pin, "พิมพ์", "แบบวาย", "Admit_ID = 'A07" & level.ToString & "'")
        Dim b As Browser = Loaded(level, pin)
        b.Click("Button2")
        ' The answer begins with the report file name, a line feed, then the title naming the
        ' grade. In P1, prefix and first name are followed by three spaces before the surname.
        Assert.StartsWith("freshyformy.rpt" & vbLf & "f0 = 'แบบบันทึกข้อมูลนักเรียนสอบคัดเลือกเข้าเรียนต่อชั้นมัธยมศึกษาปีที่ " & grade & "'", b.Html)
        Assert.Contains("P1 = 'เด็กชายพิมพ์   แบบวาย'", b.Html)
        Assert.Contains("P77 = 'A07" & level.ToString & "'", b.Html)
    End Sub

    <Fact>
    Public Sub UploadedDocumentIsKeptShownAndOpensInTheViewer()
        Site.AddApplicant(Site.YearDb, "xStudent4", "1800000000081", "ส่ง", "เอกสาร")
        Dim b As Browser = Loaded(1, "1800000000081")
        ' btnUpload6 must keep the file as the PIN plus _6.jpg under freshydata/studdocument.
        ' ImageButton6 then sends the viewer the document's title with the student's name and the
        ' ~/ path.
        b.Upload("btnUpload6", "docUpload6", "scan.jpg", "image/jpeg", {&HFF, &HD8, &HFF, &HD9})
        Assert.True(File.Exists(Path.Combine(Site.Root, "freshydata", "studdocument", "1800000000081_6.jpg")))
        Assert.Contains("freshydata/studdocument/1800000000081_6.jpg", b.Html)
        b.Click("ImageButton6")
        Assert.EndsWith("FreshyPhotoC.aspx?H=ใบรับรองการเป็นนักเรียน ของส่ง เอกสาร&I=~/freshydata/studdocument/1800000000081_6.jpg", b.Location)
    End Sub

    <Fact>
    Public Sub ChoosingTheMotherAsGuardianCopiesHerFields()
        Site.AddApplicant(Site.YearDb, "xStudent3", "1800000000091", "ผู้", "ปกครอง")
        Dim b As Browser = Loaded(0, "1800000000091")
        ' Value 2 in RadioRelative must copy the mother's PIN, name, occupation and relation code
        ' into the guardian fields.
        b.Change("RadioRelative", "2")
        Assert.Equal({"3400000000022", "นางแม่ ดี", "2", "2"}, {b.Value("TextA_PIN"), b.Value("TextA_NAME"), b.Value("DropA_Occupation"), b.Value("DropA_Relation")})
    End Sub

    <Fact>
    Public Sub YFormWithoutASessionShowsThePage()
        Dim b As New Browser(Site.BaseUrl)
        ' Without a session, ReFormMoYPdf answers 200 with its own page, ButtonCancel included,
        ' rather than redirecting as AdminF3 does without the cookie.
        b.Open("ReFormMoYPdf.aspx")
        Assert.Equal(HttpStatusCode.OK, b.Status)
        Assert.Contains("ButtonCancel", b.Html)
    End Sub

    <Theory>
    <InlineData("1800000000061", "SEX = NULL", "P5 = '1800000000061'")>
    <InlineData("1800000000062", "E_Mail = 'o''neil@mail.example'", "P14 = 'o''neil@mail.example'")>
    Public Sub PrintAnswersTheYFormOfARowWithNoSexOrAnApostrophe(ByVal pin As String, ByVal change As String, ByVal line As String)
        ' The Student3 row takes the change. A null SEX must not stop the export, and the
        ' apostrophe stored from 'o''neil' must come out doubled again inside P14's quoted value.
        Site.AddApplicant(Site.YearDb, "xStudent3", pin, "พิมพ์", "แบบวาย")
        Site.AddApplicant(Site.YearDb, "Student3", pin, "พิมพ์", "แบบวาย", change)
        Dim b As Browser = Loaded(0, pin)
        b.Click("Button2")
        Assert.Contains(line, b.Html)
    End Sub
End Class
