Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Data.OleDb

Partial Class ReFormMoYPdf
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Adds 543 to the current calendar year to get the Thai Buddhist-era year, so the database
    ''' file name and the password suffix below both change each year. FreshDataS opens this yearly
    ''' file.
    ''' </summary>
    Public MoDataBase As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
    Public MoPassword As String = "<DB_PASSWORD_PREFIX>" & (Now.Year + 543).ToString
    ''' <summary>
    ''' Resolved once, when the page object is created. FreshDataS builds its connection string from
    ''' this physical path and MoPassword, so its lookups read the same yearly database that
    ''' Page_Load opens as OleFreshy.
    ''' </summary>
    Public path As String = Server.MapPath(MoDataBase)

    Public FormDataBase As String = "~/freshydata/databases/FreshyForm3.accdb"
    Public FormPassword As String = "<FORM_DB_PASSWORD>"
    Public FormTable As String = "StudentF3"


    ''' <summary>
    ''' Held at page level rather than inside Page_Load so that Page_Unload can close and dispose
    ''' the report after the request has been served.
    ''' </summary>
    Dim R1 As ReportDocument

    ''' <summary>
    ''' Releases the report engine's resources. R1 is still Nothing when Page_Load exits early
    ''' because no student row was found, and the guard skips cleanup in that case.
    ''' </summary>
    Private Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        If R1 Is Nothing Then Exit Sub
        R1.Close()
        R1.Dispose()
        System.GC.Collect()
    End Sub


    ''' <summary>
    ''' Builds one student's admission form as a PDF and streams it back. The PIN and level come
    ''' from session. The page loads the student row, looks up the school, type and program
    ''' descriptions, and fills the report's formula fields. It then exports the report to a
    ''' temporary file and writes that file to the response.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim ssPIN As String = Session("ssPIN")
        Dim ssLevel As String = Session("ssLevel")


        Dim ProgramType As String

        Dim sql As String = ""

        ' Reads only the first row. Its name, district and province are combined into a single
        ' heading formula further down.
        Dim sqlSchool As String = "select top 1 SCH_NAME,SCH_AMPHUR,SCH_PROVINCE from School"

        ' Repeats the same contact column under twelve aliases. The report's first table is bound
        ' to this result, so that table receives twelve columns that all hold the same contact
        ' value.
        Dim sqlContact As String = "select top 1 contact as a1,contact as a2,contact as a3,contact as a4,contact as b1,contact as b2,contact as b3,contact as b4,contact as c1,contact as c2,contact as c3,contact as c4 from School"

        ' Same path and password rule as the MoDataBase and MoPassword fields, so both connections
        ' reach the same yearly file.
        Dim DataBasePath As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
        Dim Password As String = "<DB_PASSWORD_PREFIX>" & (Now.Year + 543).ToString

        Dim sqlType, sqlProgram As String

        Dim OleFreshy As freshy4dbform

        OleFreshy = New freshy4dbform(Server.MapPath(DataBasePath))
        OleFreshy.Password = Password

        ' These starting values are overwritten in both branches below. The only thing that
        ' differs between levels is the student table name.
        Dim DataBasePath_With_SCHOOL_DATA As String = DataBasePath
        Dim Password_With_SCHOOL_DATA As String = "<SCHOOL_DB_PASSWORD>"
        Dim Table_School_Data As String = "Student4"

        If ssLevel = "4" Then
            DataBasePath_With_SCHOOL_DATA = DataBasePath
            Password_With_SCHOOL_DATA = Password
            Table_School_Data = "Student4"
        Else
            DataBasePath_With_SCHOOL_DATA = DataBasePath
            Password_With_SCHOOL_DATA = Password
            Table_School_Data = "Student3"
        End If

        ' Doubling single quotes keeps the PIN inside the SQL literal; for example, O'X becomes
        ' 'O''X'. The session value is used as it stands.
        sql = "SELECT * from " & Table_School_Data & " WHERE PIN = '" & Replace(ssPIN, "'", "''") & "';"

        Dim OleStudent As freshy4dbform
        OleStudent = New freshy4dbform(Server.MapPath(DataBasePath_With_SCHOOL_DATA))
        OleStudent.Password = Password_With_SCHOOL_DATA

        Dim dt As DataTable = OleStudent.GetDataTable(sql, "Table1")
        ' No matching student means there is nothing to print. The method returns before R1 is
        ' created, so the response carries no PDF.
        If dt.Rows.Count = 0 Then
            OleStudent.CloseDB()
            Exit Sub
        End If

        If ssLevel = "4" Then
            ' Type descriptions are filtered by level. The program description comes from
            ' CodeProgram4 or CodeProgram3. ProgramType records the level so the second-choice
            ' program lookups can rebuild the same table name.
            sqlType = "Select CodeType.DesCription As Description1 from CodeType where codeType.Adtype = '" & Replace(dt.Rows(0).Item("Adtype").ToString, "'", "''") & "' and codeType.xLevel = '4'"
            sqlProgram = "Select CodeProgram4.Description as Description2 from CodeProgram4 where CodeProgram4.Code = '" & Replace(dt.Rows(0).Item("Program_Code").ToString, "'", "''") & "'"
            ProgramType = "4"
        Else
            sqlType = "Select CodeType.DesCription As Description1 from CodeType where codeType.Adtype = '" & Replace(dt.Rows(0).Item("Adtype").ToString, "'", "''") & "' and codeType.xLevel = '3'"
            sqlProgram = "Select CodeProgram3.Description as Description2 from CodeProgram3 where CodeProgram3.Code = '" & Replace(dt.Rows(0).Item("Program_Code").ToString, "'", "''") & "'"
            ProgramType = "3"
        End If


        ' Each of these reads is used only through Rows(0) further down.
        Dim dtSchool As DataTable = OleFreshy.GetDataTable(sqlSchool, "Table1")
        Dim dtContact As DataTable = OleFreshy.GetDataTable(sqlContact, "Table1")

        Dim dtType As DataTable = OleFreshy.GetDataTable(sqlType, "Table1")
        Dim dtProgram As DataTable = OleFreshy.GetDataTable(sqlProgram, "Table1")


        R1 = New ReportDocument()

        'Report ภาพ
        Dim reportPath As String = Server.MapPath("freshyformy.rpt")
        R1.Load(reportPath, OpenReportMethod.OpenReportByDefault)

        ' Only the contact columns reach the report as table data. Every student, school and
        ' lookup value is passed as formula-field text instead.
        R1.Database.Tables(0).SetDataSource(dtContact)


        If ssLevel = "4" Then
            ' Formula text must be a Crystal string literal. For that reason every value is
            ' wrapped in single quotes and any embedded quote is doubled; for example, the name
            ' O'Neil becomes 'O''Neil'.
            R1.DataDefinition.FormulaFields("f0").Text = "'แบบบันทึกข้อมูลนักเรียนสอบคัดเลือกเข้าเรียนต่อชั้นมัธยมศึกษาปีที่ 4'"
        Else
            R1.DataDefinition.FormulaFields("f0").Text = "'แบบบันทึกข้อมูลนักเรียนสอบคัดเลือกเข้าเรียนต่อชั้นมัธยมศึกษาปีที่ 1'"


        End If


        R1.DataDefinition.FormulaFields("f1").Text = "'โรงเรียน " & dtSchool.Rows(0).Item("SCH_NAME").ToString.Replace("'", "''") & "  อำเภอ " & dtSchool.Rows(0).Item("SCH_AMPHUR").ToString.Replace("'", "''") & "  จังหวัด " & dtSchool.Rows(0).Item("SCH_PROVINCE").ToString.Replace("'", "''") & "'"


        ' Wraps the PIN in asterisks inside the literal, so the field receives *PIN* rather than
        ' the bare PIN that P5 gets.
        R1.DataDefinition.FormulaFields("f12").Text = "'*" & dt.Rows(0).Item("PIN").ToString.Replace("'", "''") & "*'"
        R1.DataDefinition.FormulaFields("f13").Text = "'พิมพ์รายงานจาก Freshy64 Web App เวลา " + ShowTime() + "'"

        ' All remaining fields are read from this single student row.
        Dim myDR As DataRow = dt.Rows(0)
        R1.DataDefinition.FormulaFields("P75").Text = "'" + myDR("ComeInDay").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P5").Text = "'" + myDR("PIN").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P6").Text = "'" + myDR("BirthDay").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P1").Text = "'" + myDR("PREFIX").ToString.Replace("'", "''") + myDR("FirstName").ToString.Replace("'", "''") + "   " + myDR("LastName").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P7").Text = "'" + dtType.Rows(0).Item("Description1").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P8").Text = "'" + dtProgram.Rows(0).Item("Description2").ToString.Replace("'", "''") + "'"
        ' Looks up a code: it reads a code table, a key column, a text column and the student's
        ' stored code. It returns an empty string when no row matches, so the field prints blank
        ' rather than failing.
        R1.DataDefinition.FormulaFields("P21").Text = "'" + FreshDataS("CodeReligion", "ReligionCode", "txtreligion", myDR("RELIGION").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P22").Text = "'" + FreshDataS("CodeRace", "RaceCode", "txtrace", myDR("Race").ToString, "").Replace("'", "''") + "'"
        Dim sex As String
        ' Only the code "1" selects the first label. Any other value, including an empty or null
        ' column, gets the second label.
        If myDR("SEX").ToString = "1" Then
            sex = "ชาย"
        Else
            sex = "หญิง"
        End If
        R1.DataDefinition.FormulaFields("P23").Text = "'" + FreshDataS("CodeNationality", "NationalityCode", "txtnationality", myDR("Nationality").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P20").Text = "'" + sex + "'"

        R1.DataDefinition.FormulaFields("P3").Text = "'" + myDR("NICKNAME").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P4").Text = "'" + myDR("EnglishNAME").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P26").Text = "'" + myDR("Weight").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P27").Text = "'" + myDR("Height").ToString.Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P24").Text = "'" + FreshDataS("CodeCripple", "Cripple", "Description", myDR("CRIPPLE").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P11").Text = "'" + myDR("Blood_Group").ToString.Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P25").Text = "'" + FreshDataS("CodeTalentItem", "TalentItemCode", "txtTalentItem", myDR("Talent_Code").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P12").Text = "'" + myDR("Talent").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P13").Text = "'" + myDR("Mobile").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P14").Text = "'" + myDR("E_Mail").ToString.Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P15").Text = "'" + myDR("ExSCH_NAME").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P16").Text = "'" + myDR("ExSCH_AMPHUR").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P17").Text = "'" + myDR("ExSCH_PROVINCE").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P18").Text = "'" + myDR("ExEDBE").ToString.Replace("'", "''") + "'"


        R1.DataDefinition.FormulaFields("P28").Text = "'" + myDR("Home_ID").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P30").Text = "'" + myDR("p_village").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P29").Text = "'" + myDR("P_HOME").ToString.Replace("'", "''") + "'"
        ' House type is decoded through its own lookup table. The surrounding address parts are
        ' printed exactly as stored.
        R1.DataDefinition.FormulaFields("P53").Text = "'" + FreshDataS("CodeHouse", "House_Code", "txtHouse", myDR("House_Code").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P31").Text = "'" + myDR("P_NO").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P32").Text = "'" + myDR("P_GROUP").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P33").Text = "'" + myDR("P_SOI").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P34").Text = "'" + myDR("P_STREET").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P35").Text = "'" + myDR("P_TUMBOL").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P36").Text = "'" + myDR("P_AMPHUR").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P37").Text = "'" + myDR("P_PROVINCE").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P38").Text = "'" + myDR("P_ZIP").ToString.Replace("'", "''") + "'"
        Dim Adservice As String
        ' Same pattern as SEX: only "1" selects the first label and every other value selects the
        ' second. The result is printed as P42.
        If myDR("Adservice").ToString = "1" Then
            Adservice = "อยู่"
        Else
            Adservice = "ไม่อยู่"
        End If
        R1.DataDefinition.FormulaFields("P39").Text = "'" + myDR("P_PHONE").ToString.Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P42").Text = "'" + Adservice + "'"

        ' Latitude and longitude share one field, joined by a comma. When both are empty, the
        ' field shows just ",".
        R1.DataDefinition.FormulaFields("P40").Text = "'" + myDR("Latitude").ToString.Replace("'", "''") + "," + myDR("Longitude").ToString.Replace("'", "''") + "'"


        R1.DataDefinition.FormulaFields("P44").Text = "'" + myDR("S_HM_FAR").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P43").Text = "'" + FreshDataS("CodeTRAVELBY", "TRAVELBY", "txtTRAVELBY", myDR("TRAVELBY").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P45").Text = "'" + myDR("S_HM_TravelFee").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P46").Text = "'" + myDR("S_HM_TravelTime").ToString.Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P51").Text = "'" + myDR("Home_Related").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P52").Text = "'" + myDR("School_Related").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P47").Text = "'" + myDR("BTAMBOL").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P48").Text = "'" + myDR("BAMPHUR").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P49").Text = "'" + myDR("BPROVINCE").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P50").Text = "'" + myDR("BHOSPITAL").ToString.Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P54").Text = "'" + myDR("F_PIN").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P55").Text = "'" + myDR("F_NAME").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P57").Text = "'" + myDR("F_EARN").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P58").Text = "'" + myDR("F_Mobile").ToString.Replace("'", "''") + "'"

        ' The father, mother and guardian blocks reuse the same disability and occupation lookups,
        ' each fed with its own prefixed column.
        R1.DataDefinition.FormulaFields("P59").Text = "'" + FreshDataS("CodeCripple", "Cripple", "Description", myDR("F_CRIPPLE").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P56").Text = "'" + FreshDataS("CodeOccupation", "OccupationCode", "txtOccupation", myDR("F_Occupation").ToString, "").Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P60").Text = "'" + myDR("M_PIN").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P61").Text = "'" + myDR("M_NAME").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P63").Text = "'" + myDR("M_EARN").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P64").Text = "'" + myDR("M_Mobile").ToString.Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P65").Text = "'" + FreshDataS("CodeCripple", "Cripple", "Description", myDR("M_CRIPPLE").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P62").Text = "'" + FreshDataS("CodeOccupation", "OccupationCode", "txtOccupation", myDR("M_Occupation").ToString, "").Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P66").Text = "'" + myDR("A_PIN").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P67").Text = "'" + myDR("A_NAME").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P69").Text = "'" + myDR("A_EARN").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P70").Text = "'" + myDR("A_Mobile").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P71").Text = "'" + myDR("A_Relative").ToString.Replace("'", "''") + "'"

        R1.DataDefinition.FormulaFields("P72").Text = "'" + FreshDataS("CodeCripple", "Cripple", "Description", myDR("A_CRIPPLE").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P68").Text = "'" + FreshDataS("CodeOccupation", "OccupationCode", "txtOccupation", myDR("A_Occupation").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P73").Text = "'" + FreshDataS("CodeFM_Status", "FM_StatusCode", "txtfm_status", myDR("FM_Status").ToString, "").Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P74").Text = "'" + FreshDataS("CodeRelative", "RelationCode", "txtRelation", myDR("A_Relation").ToString, "").Replace("'", "''") + "'"

        ' For level 4 the codes are wrapped in quotes before the lookup, so KeyValue returns them
        ' as text. A code such as 01 is matched as the string "01", not turned into the number 1.
        ' Level 1 has no second program choice and prints "-".
        If ssLevel = "4" Then
            'For ม.4
            R1.DataDefinition.FormulaFields("P81").Text = "'" + FreshDataS("CodeProgram" + ProgramType, "Code", "Description", "'" + myDR("Program_Code1").ToString + "'", "").Replace("'", "''") + "'"
            R1.DataDefinition.FormulaFields("P82").Text = "'" + FreshDataS("CodeProgram" + ProgramType, "Code", "Description", "'" + myDR("Program_Code2").ToString + "'", "").Replace("'", "''") + "'"

        Else
            'For ม.1
            R1.DataDefinition.FormulaFields("P81").Text = "'-'"
            R1.DataDefinition.FormulaFields("P82").Text = "'-'"

        End If

        R1.DataDefinition.FormulaFields("P77").Text = "'" + myDR("Admit_ID").ToString.Replace("'", "''") + "'"
        R1.DataDefinition.FormulaFields("P78").Text = "'" + myDR("AdROOM").ToString.Replace("'", "''") + "'"


        Dim strPicPath As String = ""


        ' A photo named after the PIN is used when it exists; otherwise a shared default photo is
        ' used. The report receives a physical file path, not a URL.
        Dim CheckPath_Photo As String = Server.MapPath("~/freshydata/studphoto/" & dt.Rows(0).Item("PIN").ToString & ".jpg")


        If File.Exists(CheckPath_Photo) Then
            strPicPath = "~/freshydata/studphoto/" & dt.Rows(0).Item("PIN").ToString & ".jpg"
        Else
            strPicPath = "~/freshydata/studphoto/studphoto.jpg"
        End If


        R1.DataDefinition.FormulaFields("P76").Text = "'" & Server.MapPath(strPicPath) & "'"


        ' The logo is passed to the report as a physical path, in the same way as the photo.
        Dim strLogoPath As String = "~/freshydata/reports/logo.jpg"
        R1.DataDefinition.FormulaFields("filesign2").Text = "'" & Server.MapPath(strLogoPath) & "'"


        ' Each PIN has its own temporary file name. Printing the same student again overwrites the
        ' earlier PDF.
        Dim strPath As String = "~/freshydata/tempreports/ChkY" + dt.Rows(0).Item("PIN").ToString + ".pdf"

        Dim CrExportOptions As ExportOptions
        CrExportOptions = R1.ExportOptions

        ' Sets PDF output to a disk file. DestinationOptions is replaced with a new
        ' DiskFileDestinationOptions, so the cast on the next line is valid before the file name
        ' is set.
        With CrExportOptions
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
            .DestinationOptions = New DiskFileDestinationOptions()
        End With
        CType(R1.ExportOptions.DestinationOptions, DiskFileDestinationOptions).DiskFileName = Server.MapPath(strPath)

        ' Export writes the PDF to disk first. The file is then copied into the response body.
        R1.Export()

        Response.ContentType = "Application/pdf"
        Dim filePath As String = Server.MapPath(strPath)
        Response.WriteFile(filePath)


        dt = Nothing
        dtSchool = Nothing
        dtContact = Nothing

        OleStudent.CloseDB()
        OleFreshy.CloseDB()
        ' Ends the response at this point, so no page markup is added after the PDF bytes.
        Response.End()


    End Sub

    ''' <summary>
    ''' Returns one text column for the first row whose key matches vData, or an empty string when
    ''' nothing matches. Table and column names are concatenated into the SQL because they cannot be
    ''' parameters. The value is bound to the positional ? placeholder, whose name OleDb ignores,
    ''' after KeyValue has chosen its type. WhereStrPlus is appended as it stands, and every caller
    ''' here passes an empty string. Each call opens and closes its own connection to the yearly
    ''' database.
    ''' </summary>
    Public Function FreshDataS(ByVal TableName As String, ByVal KeyField As String, ByVal DataField As String, ByVal vData As String, ByVal WhereStrPlus As String) As String
        Dim sTxtDataField As String = ""
        Dim strSQL As String = "select top 1 " + DataField + " as myData from " & TableName & " Where " + KeyField + " = ? " + WhereStrPlus

        Dim Mycnstr As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & path & ";Jet OLEDB:Database Password=" & MoPassword & ";Persist Security Info=False"

        Dim OleConnection As OleDbConnection
        Dim OleCommand As OleDbCommand
        Dim OleDReader As OleDbDataReader

        OleConnection = New OleDbConnection(Mycnstr)

        OleCommand = New OleDbCommand(strSQL, OleConnection)
        OleCommand.Parameters.AddWithValue("@vData", KeyValue(vData))

        OleConnection.Open()

        ' SingleRow matches the "top 1" query. Only the first row is read, and a null column
        ' becomes an empty string through ToString.
        OleDReader = OleCommand.ExecuteReader(CommandBehavior.SingleRow)
        If OleDReader.Read() = True Then
            sTxtDataField = OleDReader("myData").ToString()

        End If

        OleDReader.Close()
        OleConnection.Close()

        Return sTxtDataField

    End Function

    ''' <summary>
    ''' Chooses the parameter type from the text. Nothing or blank becomes an empty string. A value
    ''' wrapped in single quotes loses those quotes, and any inner '' collapses to one quote, so
    ''' 'A''B' becomes the string A'B. Otherwise a value that parses as a number under the invariant
    ''' culture becomes a Double, so 2 becomes 2.0 and 1e3 becomes 1000.0; anything else stays as
    ''' trimmed text.
    ''' </summary>
    Private Function KeyValue(ByVal vData As String) As Object
        Dim v As String = If(vData, "").Trim()
        If v.Length >= 2 AndAlso v.StartsWith("'") AndAlso v.EndsWith("'") Then
            Return v.Substring(1, v.Length - 2).Replace("''", "'")
        End If
        Dim d As Double
        ' Float allows a sign, a decimal point and an exponent, but not thousands separators. With
        ' the invariant culture, a comma is never read as a decimal mark.
        If Double.TryParse(v, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then
            Return d
        End If
        Return v
    End Function


    ''' <summary>
    ''' Produces a stamp in the form HH:MM DD/MM/YYYY, with the year in the Buddhist era as in the
    ''' database names. For example, a time of 9 hours 5 minutes is written as 09:05.
    ''' </summary>
    Public Function ShowTime() As String
        Dim NowTime As String = ""
        NowTime = Zero2(Now.Hour) + ":" + Zero2(Now.Minute) + " " + Zero2(Now.Day) + "/" + Zero2(Now.Month) + "/" + (Now.Year + 543).ToString

        Return NowTime

    End Function
    ''' <summary>
    ''' Pads values below 10 with a leading zero, so 7 becomes "07" while 12 stays "12".
    ''' </summary>
    Public Function Zero2(ByVal i As Integer) As String
        Dim AddZero As String

        If i < 10 Then
            AddZero = "0" + i.ToString.Trim
        Else
            AddZero = i.ToString.Trim
        End If

        Return AddZero

    End Function

End Class
