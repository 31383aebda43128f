Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Class ReFormMoXPdf
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Builds one applicant's registration form as a PDF and streams it back. Page_Load reads the
    ''' PIN and level from session. It picks the level-4 or level-3 form database, loads that
    ''' student's row, and looks up school, type and program text in the yearly database. It then
    ''' loads the Crystal report and fills its formula fields one by one, many through FreshDataS
    ''' code lookups. It exports to a PIN-named file on disk and writes that file to the response.
    ''' R1 is shared with Page_Unload, which releases the report afterwards. FreshDataS opens its
    ''' own connection from the path and MoPassword fields, so those must name the same yearly
    ''' database that Page_Load queries.
    ''' </summary>
    Public MoDataBase As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
    Public MoPassword As String = "YOUR_DB_PASSWORD@" & (Now.Year + 543).ToString
    ''' <summary>
    ''' Physical file path of MoDataBase, resolved when the page object is created; FreshDataS
    ''' builds its connection string from this and MoPassword.
    ''' </summary>
    Public path As String = Server.MapPath(MoDataBase)
    Public FormDataBase As String = "~/freshydata/databases/FreshyForm3.accdb"
    Public FormPassword As String = "YOUR_FORM3_PASSWORD"
    Public FormTable As String = "StudentF3"
    ''' <summary>
    ''' Report built in Page_Load and kept as a field so Page_Unload can close and dispose it after
    ''' the request.
    ''' </summary>
    Private R1 As ReportDocument

    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        ' Covers requests where Page_Load exited before creating the report, such as a PIN with no
        ' matching row.
        If R1 Is Nothing Then Exit Sub
        R1.Close()
        R1.Dispose()
        GC.Collect()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both values come from session; this page never checks them beyond the level comparisons
        ' below.
        Dim ssPIN As String = Session.Item("ssPIN")
        Dim LEVEL As String = Session.Item("ssLevel")

        Dim dt, dtSchool, dtProgram, dtContact, dtType As DataTable
        Dim CrExportOptions As ExportOptions

        Dim strExportFile, pdfPath, reportPath As String

        Dim ProgramType As String = ""

        Dim strSQL1 As String = "select top 1 SCH_NAME,SCH_AMPHUR,SCH_PROVINCE from School"
        ' The same contact column is returned under twelve aliases in one row; this table becomes
        ' the report's only bound data source.
        Dim strSQL2 As String = "select top 1 contact as a1,contact as a2,contact as a3,contact as a4,contact as b1,contact as b2,contact as b3,contact as b4,contact as c1,contact as c2,contact as c3,contact as c4 from School"
        Dim strSQL5, strSQL6 As String
        ' Built the same way as MoDataBase, so the school and code queries here read the same
        ' yearly database that FreshDataS opens through the path field.
        Dim path_Database As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
        Dim PASS_Database As String = "YOUR_DB_PASSWORD@" & (Now.Year + 543).ToString()

        Dim OleFreshy As New freshy4dbform(Server.MapPath(path_Database))
        OleFreshy.Password = PASS_Database
        Dim Form_DataBase As String = "~/freshydata/databases/FreshyForm4.accdb"
        Dim Form_PASS As String = "YOUR_FORM4_PASSWORD"
        Dim TableName As String = "StudentF4"
        ' Only the exact string "4" selects the level-4 set; any other value, including a missing
        ' session entry, falls to the level-3 database and table.
        If LEVEL = "4" Then
            Form_DataBase = "~/freshydata/databases/FreshyForm4.accdb"
            Form_PASS = "YOUR_FORM4_PASSWORD"
            TableName = "StudentF4"
        Else
            Form_DataBase = "~/freshydata/databases/FreshyForm3.accdb"
            Form_PASS = "YOUR_FORM3_PASSWORD"
            TableName = "StudentF3"
        End If

        Dim str As String = ""
        ' Single quotes in the PIN are doubled so the value stays inside the quoted SQL literal.
        str = "SELECT * from " & TableName & " WHERE PIN = '" & Replace(ssPIN, "'", "''") & "';"

        Dim OleForm As New freshy4dbform(Server.MapPath(Form_DataBase))
        OleForm.Password = Form_PASS
        dt = OleForm.GetDataTable(str, "Table1")
        ' With no row for this PIN the page stops without rendering a report or sending a PDF.
        If dt.Rows.Count = 0 Then
            OleForm.CloseDB()
            Exit Sub
        End If
        ' Level decides both the xLevel filter on CodeType and which program code table is read;
        ' ProgramType keeps that choice for the P81/P82 lookups further down.
        If LEVEL = "4" Then
            strSQL5 = "Select CodeType.DesCription As Description1 from CodeType where codeType.Adtype = '" & Replace(dt.Rows(0)("Adtype").ToString, "'", "''") & "' and codeType.xLevel = '4'"
            strSQL6 = "Select CodeProgram4.Description as Description2 from CodeProgram4 where CodeProgram4.Code = '" & Replace(dt.Rows(0)("Program_Code").ToString, "'", "''") & "'"
            ProgramType = "4"
        Else
            strSQL5 = "Select CodeType.DesCription As Description1 from CodeType where codeType.Adtype = '" & Replace(dt.Rows(0)("Adtype").ToString, "'", "''") & "' and codeType.xLevel = '3'"
            strSQL6 = "Select CodeProgram3.Description as Description2 from CodeProgram3 where CodeProgram3.Code = '" & Replace(dt.Rows(0)("Program_Code").ToString, "'", "''") & "'"
            ProgramType = "3"
        End If
        ' All four lookups run against the yearly database. The code below reads row 0 of
        ' dtSchool, dtType and dtProgram without a check, so each query must return a row or an
        ' exception is raised.
        dtSchool = OleFreshy.GetDataTable(strSQL1, "Table1")
        dtContact = OleFreshy.GetDataTable(strSQL2, "Table1")
        dtType = OleFreshy.GetDataTable(strSQL5, "Table1")
        dtProgram = OleFreshy.GetDataTable(strSQL6, "Table1")

        R1 = New ReportDocument
        reportPath = Server.MapPath("freshyform.rpt")

        R1.Load(reportPath, OpenReportMethod.OpenReportByDefault)
        ' Only the first table in the report is bound, and it gets the contact table; every other
        ' value reaches the report as formula-field text.
        R1.Database.Tables(0).SetDataSource(dtContact)

        If LEVEL = "4" Then
            ' The report title differs only by the grade number at the end of the text, chosen by
            ' the same level test.
            R1.DataDefinition.FormulaFields("f0").Text = "'" & "แบบบันทึกข้อมูลสมัครเข้าเรียนต่อชั้นมัธยมศึกษาปีที่ 4" & "'"
        Else
            R1.DataDefinition.FormulaFields("f0").Text = "'" & "แบบบันทึกข้อมูลสมัครเข้าเรียนต่อชั้นมัธยมศึกษาปีที่ 1" & "'"
        End If

        ' Each formula value is written as a single-quoted Crystal string literal, with inner
        ' quotes doubled so a name containing an apostrophe does not end the literal early.
        R1.DataDefinition.FormulaFields("f1").Text = "'" & "โรงเรียน " & dtSchool.Rows(0)("SCH_NAME").ToString.Replace("'", "''") & "  อำเภอ " & dtSchool.Rows(0)("SCH_AMPHUR").ToString.Replace("'", "''") & "  จังหวัด " & dtSchool.Rows(0)("SCH_PROVINCE").ToString.Replace("'", "''") & "'"
        ' PIN is wrapped in asterisks inside the literal; for PIN 123 the formula text becomes
        ' '*123*'.
        R1.DataDefinition.FormulaFields("f12").Text = "'" & "*" & dt.Rows(0)("PIN").ToString.Replace("'", "''") & "*'"
        ' Timestamp comes from ShowTime, so it is formatted as HH:mm dd/MM followed by the current
        ' year plus 543.
        R1.DataDefinition.FormulaFields("f13").Text = "'" & "พิมพ์รายงานจาก Freshy64 Web App เวลา " & ShowTime() & "'"

        With dt.Rows(0)
            R1.DataDefinition.FormulaFields("P75").Text = "'" & .Item("ComeInDay").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P5").Text = "'" & .Item("PIN").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P6").Text = "'" & .Item("BirthDay").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P1").Text = "'" & .Item("PREFIX").ToString().Replace("'", "''") & .Item("FirstName").ToString().Replace("'", "''") & "   " & .Item("LastName").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P7").Text = "'" & dtType.Rows(0)("Description1").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P8").Text = "'" & dtProgram.Rows(0)("Description2").ToString().Replace("'", "''") & "'"
            ' Coded columns go through FreshDataS, which returns the matching description text, or
            ' an empty string when no row matches.
            R1.DataDefinition.FormulaFields("P21").Text = "'" & FreshDataS("CodeReligion", "ReligionCode", "txtreligion", .Item("RELIGION").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P22").Text = "'" & FreshDataS("CodeRace", "RaceCode", "txtrace", .Item("Race").ToString(), "").Replace("'", "''") & "'"
            Dim Psex As String

            ' Only "1" gives the first label; any other value, including blank, prints the second.
            If .Item("SEX").ToString() = "1" Then
                Psex = "ชาย"
            Else
                Psex = "หญิง"
            End If

            R1.DataDefinition.FormulaFields("P23").Text = "'" & FreshDataS("CodeNationality", "NationalityCode", "txtnationality", .Item("Nationality").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P20").Text = "'" & Psex & "'"
            R1.DataDefinition.FormulaFields("P3").Text = "'" & .Item("NICKNAME").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P4").Text = "'" & .Item("EnglishNAME").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P26").Text = "'" & .Item("Weight").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P27").Text = "'" & .Item("Height").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P24").Text = "'" & FreshDataS("CodeCripple", "Cripple", "Description", .Item("CRIPPLE").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P11").Text = "'" & .Item("Blood_Group").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P25").Text = "'" & FreshDataS("CodeTalentItem", "TalentItemCode", "txtTalentItem", .Item("Talent_Code").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P12").Text = "'" & .Item("Talent").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P13").Text = "'" & .Item("Mobile").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P14").Text = "'" & .Item("E_Mail").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P15").Text = "'" & .Item("ExSCH_NAME").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P16").Text = "'" & .Item("ExSCH_AMPHUR").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P17").Text = "'" & .Item("ExSCH_PROVINCE").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P18").Text = "'" & .Item("ExEDBE").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P28").Text = "'" & .Item("Home_ID").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P30").Text = "'" & .Item("p_village").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P29").Text = "'" & .Item("P_HOME").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P53").Text = "'" & FreshDataS("CodeHouse", "House_Code", "txtHouse", .Item("House_Code").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P31").Text = "'" & .Item("P_NO").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P32").Text = "'" & .Item("P_GROUP").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P33").Text = "'" & .Item("P_SOI").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P34").Text = "'" & .Item("P_STREET").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P35").Text = "'" & .Item("P_TUMBOL").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P36").Text = "'" & .Item("P_AMPHUR").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P37").Text = "'" & .Item("P_PROVINCE").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P38").Text = "'" & .Item("P_ZIP").ToString().Replace("'", "''") & "'"
            Dim Adservice As String
            ' Same two-way mapping as sex: "1" gives the first word, anything else the second.
            If .Item("Adservice").ToString() = "1" Then
                Adservice = "อยู่"
            Else
                Adservice = "ไม่อยู่"
            End If

            R1.DataDefinition.FormulaFields("P39").Text = "'" & .Item("P_PHONE").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P42").Text = "'" & Adservice & "'"
            ' Latitude and longitude are joined with a comma; when both are blank the field shows
            ' a lone ",".
            R1.DataDefinition.FormulaFields("P40").Text = "'" & .Item("Latitude").ToString().Replace("'", "''") & "," & .Item("Longitude").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P44").Text = "'" & .Item("S_HM_FAR").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P43").Text = "'" & FreshDataS("CodeTRAVELBY", "TRAVELBY", "txtTRAVELBY", .Item("TRAVELBY").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P45").Text = "'" & .Item("S_HM_TravelFee").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P46").Text = "'" & .Item("S_HM_TravelTime").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P51").Text = "'" & .Item("Home_Related").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P52").Text = "'" & .Item("School_Related").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P47").Text = "'" & .Item("BTAMBOL").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P48").Text = "'" & .Item("BAMPHUR").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P49").Text = "'" & .Item("BPROVINCE").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P50").Text = "'" & .Item("BHOSPITAL").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P54").Text = "'" & .Item("F_PIN").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P55").Text = "'" & .Item("F_NAME").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P57").Text = "'" & .Item("F_EARN").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P58").Text = "'" & .Item("F_Mobile").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P59").Text = "'" & FreshDataS("CodeCripple", "Cripple", "Description", .Item("F_CRIPPLE").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P56").Text = "'" & FreshDataS("CodeOccupation", "OccupationCode", "txtOccupation", .Item("F_Occupation").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P60").Text = "'" & .Item("M_PIN").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P61").Text = "'" & .Item("M_NAME").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P63").Text = "'" & .Item("M_EARN").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P64").Text = "'" & .Item("M_Mobile").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P65").Text = "'" & FreshDataS("CodeCripple", "Cripple", "Description", .Item("M_CRIPPLE").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P62").Text = "'" & FreshDataS("CodeOccupation", "OccupationCode", "txtOccupation", .Item("M_Occupation").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P66").Text = "'" & .Item("A_PIN").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P67").Text = "'" & .Item("A_NAME").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P69").Text = "'" & .Item("A_EARN").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P70").Text = "'" & .Item("A_Mobile").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P71").Text = "'" & .Item("A_Relative").ToString().Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P72").Text = "'" & FreshDataS("CodeCripple", "Cripple", "Description", .Item("A_CRIPPLE").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P68").Text = "'" & FreshDataS("CodeOccupation", "OccupationCode", "txtOccupation", .Item("A_Occupation").ToString(), "").Replace("'", "''") & "'"

            R1.DataDefinition.FormulaFields("P73").Text = "'" & FreshDataS("CodeFM_Status", "FM_StatusCode", "txtfm_status", .Item("FM_Status").ToString(), "").Replace("'", "''") & "'"
            R1.DataDefinition.FormulaFields("P74").Text = "'" & FreshDataS("CodeRelative", "RelationCode", "txtRelation", .Item("A_Relation").ToString(), "").Replace("'", "''") & "'"
            ' The two extra program choices are looked up only for level 4; other levels print
            ' "-". The code is wrapped in quotes so FreshDataS treats it as text. For
            ' Program_Code1 = 12, the value "'12'" fails the numeric pattern, the quotes are
            ' stripped, and "12" is passed as a string parameter instead of being inlined as a
            ' number.
            If LEVEL = "4" Then
                R1.DataDefinition.FormulaFields("P81").Text = "'" & FreshDataS("CodeProgram" & ProgramType, "Code", "Description", "'" & .Item("Program_Code1").ToString() & "'", "").Replace("'", "''") & "'"
                R1.DataDefinition.FormulaFields("P82").Text = "'" & FreshDataS("CodeProgram" & ProgramType, "Code", "Description", "'" & .Item("Program_Code2").ToString() & "'", "").Replace("'", "''") & "'"
            Else
                R1.DataDefinition.FormulaFields("P81").Text = "'" & "-" & "'"
                R1.DataDefinition.FormulaFields("P82").Text = "'" & "-" & "'"
            End If
        End With

        Dim strPicPath As String = ""
        Dim CheckPath_Photo As String

        ' Photo is expected as <PIN>.jpg under studphoto; when that file does not exist a shared
        ' default image is used instead.
        CheckPath_Photo = MapPath("~/freshydata/studphoto/" & dt.Rows(0)("PIN").ToString() & ".jpg")

        If File.Exists(CheckPath_Photo) Then
            strPicPath = "~/freshydata/studphoto/" & dt.Rows(0)("PIN").ToString() & ".jpg"
        Else
            strPicPath = "~/freshydata/studphoto/studphoto.jpg"
        End If

        ' The report receives a physical disk path as text, not a URL.
        R1.DataDefinition.FormulaFields("P76").Text = "'" & Server.MapPath(strPicPath) & "'"
        Dim strLogoPath As String = "~/freshydata/reports/logo.jpg"

        R1.DataDefinition.FormulaFields("filesign2").Text = "'" & Server.MapPath(strLogoPath) & "'"

        ' File name depends only on the PIN, so a repeat request for the same student overwrites
        ' the previous export.
        strExportFile = "~/freshydata/tempreports/ChkX" & dt.Rows(0)("PIN").ToString() & ".pdf"

        CrExportOptions = R1.ExportOptions
        CrExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
        CrExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
        ' DestinationOptions is replaced with a new disk-file object and then cast back so its
        ' file name can be set; Export writes to that path.
        CrExportOptions.DestinationOptions = New DiskFileDestinationOptions()
        CType(R1.ExportOptions.DestinationOptions, DiskFileDestinationOptions).DiskFileName = Server.MapPath(strExportFile)

        R1.Export()

        ' The PDF is written from disk into the response after export; Response.End then stops any
        ' further page output from following the file bytes.
        Response.ContentType = "Application/pdf"
        pdfPath = Server.MapPath(strExportFile)
        Response.WriteFile(pdfPath)

        dt = Nothing
        dtSchool = Nothing
        dtContact = Nothing
        OleForm.CloseDB()
        OleFreshy.CloseDB()
        Response.End()

    End Sub

    ''' <summary>
    ''' Returns DataField from the first row of TableName where KeyField equals vData, or "" when
    ''' there is no match. TableName, KeyField, DataField and WhereStrPlus are concatenated into the
    ''' SQL as given; every caller here passes "" for WhereStrPlus.
    ''' </summary>
    Function FreshDataS(ByVal TableName As String, ByVal KeyField As String, ByVal DataField As String, ByVal vData As String, ByVal WhereStrPlus As String) As String
        Dim ss As String = ""
        Dim dr As OleDb.OleDbDataReader
        Dim sql As String
        ' A plain decimal number such as "-3" or "4.5" is inlined unquoted; "3.", "1e5", blanks
        ' and text all fail the pattern and use a parameter.
        Dim numericKey As Boolean = vData IsNot Nothing AndAlso Regex.IsMatch(vData, "^-?[0-9]+(\.[0-9]+)?$")
        If numericKey Then
            sql = "select top 1 " & DataField & " as myData from " & TableName & " Where " & KeyField & " = " & vData & " " & WhereStrPlus
        Else
            sql = "select top 1 " & DataField & " as myData from " & TableName & " Where " & KeyField & " = ? " & WhereStrPlus
        End If
        ' Opens the yearly database through the path and MoPassword fields, not the form database,
        ' so every code table read here must live there.
        Dim My_conn As OleDbConnection = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & path & ";Jet OLEDB:Database Password=" & MoPassword & ";" + "Persist Security Info=False")
        Dim My_comm As OleDbCommand = New OleDbCommand(sql, My_conn)
        If Not numericKey Then
            ' Nothing becomes "". One pair of surrounding single quotes is removed, so "'A1'" is
            ' matched as A1 while "'" stays as it is.
            Dim keyValue As String = If(vData, "")
            If keyValue.Length >= 2 AndAlso keyValue.StartsWith("'") AndAlso keyValue.EndsWith("'") Then
                keyValue = keyValue.Substring(1, keyValue.Length - 2)
            End If
            My_comm.Parameters.AddWithValue("?", keyValue)
        End If
        My_conn.Open()
        ' SingleRow matches the TOP 1 query; only the first row is read.
        dr = My_comm.ExecuteReader(CommandBehavior.SingleRow)
        If dr.Read Then
            ss = dr("myData").ToString
        End If
        dr.Close()
        My_conn.Close()
        ' Result stays "" when the reader has no row, so a missing code prints as an empty field
        ' rather than failing.
        FreshDataS = ss
    End Function

    Protected Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Server.Transfer runs the other page in the same request, so the browser's address does
        ' not change.
        Server.Transfer("ReFormMO1.aspx")
    End Sub

    Function ShowTime() As String
        Dim ss As String = ""
        ' Builds "HH:mm dd/MM/" plus the current year plus 543, so 9:05 on day 3 of month 7 starts
        ' "09:05 03/07/".
        ss = Zero2(Now.Hour) & ":" & Zero2(Now.Minute) & " " & Zero2(Now.Day) & "/" & Zero2(Now.Month) & "/" & (Now.Year + 543).ToString
        Return ss
    End Function

    ''' <summary>
    ''' Left-pads to two digits for values 0–9: 7 gives "07" and 12 gives "12". Callers here pass
    ''' only clock and calendar parts, which are never negative.
    ''' </summary>
    Function Zero2(i As Integer) As String
        Dim ss As String
        If i < 10 Then
            ss = "0" & i.ToString.Trim
        Else
            ss = i.ToString.Trim
        End If
        Return ss
    End Function

End Class
