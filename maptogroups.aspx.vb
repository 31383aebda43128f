' Builds the map markers for students' homes in one grade and binds them to the rptMarkers
' repeater. It opens an Access database named for the current Buddhist-era year and adds the
' school as the first marker, with flag T. It then reads the grade's student table twice: rows
' with NA = 1 get flag B and the other rows get flag R. Both reads use the same room and
' subdistrict filter from the query string, and only rows that have both coordinates set become
' markers. Each description separates its lines with \n so it can go into a JavaScript string.
Imports System
Imports System.Data
Imports System.Data.OleDb

Imports System.Web.UI

Public Class maptogroups
    Inherits System.Web.UI.Page

    Protected WithEvents Head1 As System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents rptMarkers As System.Web.UI.WebControls.Repeater
    Protected WithEvents hlatitude As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents hlongitude As System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Button2 As System.Web.UI.WebControls.Button
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Builds the marker list on first load only. Query values L, R and T select grade, room and
    ''' subdistrict; R must be present, because Trim is called on it; a missing T means every
    ''' subdistrict.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            Dim L As String = Request.QueryString("L")
            Dim R As String = Request.QueryString("R")
            ' If(..., "") turns a missing T into an empty string before Trim is called, and an
            ' empty Tumbol later drops the subdistrict filter.
            Dim Tumbol As String = If(Request.QueryString("T"), "").Trim
            ' Every query value is HTML-encoded before it goes into the label, because Label.Text
            ' is rendered without encoding.
            Me.Label1.Text = "แผนที่บ้านนักเรียนชั้นมัธยมศึกษาปีที่ " & Server.HtmlEncode(L) + _
                             "  ห้องเรียนที่ [" + Server.HtmlEncode(R.Trim) + "]  ตำบล [" + Server.HtmlEncode(Tumbol.Trim) + "]"
            ' L goes into every student description, so it is encoded for a JavaScript string
            ' literal, where the descriptions are meant to end up.
            Dim markerLevel As String = System.Web.HttpUtility.JavaScriptStringEncode(L)
            ' Adding 543 gives the Buddhist-era year, for example 2024 + 543 = 2567 gives
            ' freshy2567.accdb, so a new calendar year switches to a different file.
            Dim databaseform As String = "~/freshydata/databases/freshy" + _
                          (DateAndTime.Now.Year + 543).ToString + ".accdb"
            ' The password suffix uses the same year, so the file and its password always change
            ' together.
            Dim dbPassword As String = "DB_PASSWORD_PREFIX" + (DateAndTime.Now.Year + 543).ToString
            Dim xStudentTable As String
            ' Only L = "1" selects xStudent3; any other value, a missing L included, reads
            ' xStudent4.
            If L = "1" Then
                xStudentTable = "xStudent3"
            Else
                xStudentTable = "xStudent4"
            End If
            ' Rows are added below as object arrays by position, so the array order must match
            ' this column order: Name, Latitude, Longitude, Description, Flag.
            Dim MarkerDT As New DataTable("TableName")
            Dim col As DataColumn = Nothing
            col = New DataColumn("Name", GetType(String))
            MarkerDT.Columns.Add(col)
            col = New DataColumn("Latitude", GetType(String))
            MarkerDT.Columns.Add(col)
            col = New DataColumn("Longitude", GetType(String))
            MarkerDT.Columns.Add(col)
            col = New DataColumn("Description", GetType(String))
            MarkerDT.Columns.Add(col)
            col = New DataColumn("Flag", GetType(String))
            MarkerDT.Columns.Add(col)
            Dim dbaccess As New freshy4dbform(Server.MapPath(databaseform))
            dbaccess.Password = dbPassword
            Dim s As String

            ' With no WHERE or ORDER BY, TOP 1 does not fix which row comes back when School holds
            ' more than one.
            s = "select top 1 SCH_NAME," + _
                "	SCH_AMPHUR," + _
                "SCH_PROVINCE," + _
                "Latitude," + _
                "Longitude " + _
                " from School" + _
                ";"
            Dim dt As DataTable
            dt = dbaccess.GetDataTable(s, "Table1")
            Dim dr As DataRow
            ' Rows(0) needs the School table to have at least one row, or this line throws.
            dr = dt.Rows(0)
            ' VB has no string escapes, so "\n" is a backslash and an n. It becomes a line break
            ' only when the text ends up inside a JavaScript string literal. The school row is
            ' always the first row in MarkerDT.
            MarkerDT.Rows.Add(New Object() {dr.Item("SCH_NAME").ToString + "" + dr.Item("SCH_AMPHUR").ToString + "\n" + dr.Item("SCH_PROVINCE").ToString, dr.Item("Latitude").ToString, dr.Item("Longitude").ToString, "", "T"})
            ' Doubling single quotes keeps the subdistrict inside its quoted Access literal, so
            ' O'Neil becomes O''Neil.
            Dim sqlTumbol As String = Tumbol.Replace("'", "''")
            Dim sqlRoom As String = Val(R).ToString(System.Globalization.CultureInfo.InvariantCulture)
            Dim ssQueryS, ssQueryT As String
            ' Only R exactly "0" means all rooms, sorted by room and then ordinal. Any other R
            ' filters to one room, sorted by ordinal only.
            If (R = "0") Then
                If Tumbol = "" Then
                    ' In each of the four branches, the S and T queries differ only in NA = 1
                    ' versus NA <> 1. A row whose NA is NULL matches neither comparison, so it
                    ' appears in neither list.
                    ssQueryS = "Select Firstname,LastName ,Room,Ordinal " + _
                       ",Latitude " + _
                        ",Longitude " + _
                        ",[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " + xStudentTable + _
                        " where " + _
                        " (NA = 1) and (Latitude IS NOT NULL) " + _
                        " and (Longitude IS NOT NULL) " + _
                        " and (Latitude <> '') " + _
                        " and (Longitude <> '')" + _
                        " order by room,ORDINAL "
                    ' Rows with a NULL or empty Latitude or Longitude are excluded, so every
                    ' marker has coordinates.
                    ssQueryT = "Select Firstname,LastName ,Room,Ordinal " + _
                                            ",Latitude " + _
                                             ",Longitude " + _
                                             ",[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " + xStudentTable + _
                                             " where " + _
                                             " (NA <> 1) and (Latitude IS NOT NULL) " + _
                                              " and (Longitude IS NOT NULL) " + _
                                             " and (Latitude <> '') " + _
                                             " and (Longitude <> '')" + _
                                              " order by room,ORDINAL "
                Else
                    ' The subdistrict must equal P_TUMBOL exactly; there is no partial match.
                    ssQueryS = "Select Firstname,LastName ,Room,Ordinal " + _
                       ",Latitude " + _
                        ",Longitude " + _
                        ",[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " + xStudentTable + _
                        " where (P_TUMBOL ='" + sqlTumbol + "') and (NA = 1) and (Latitude IS NOT NULL) " + _
                        " and (Longitude IS NOT NULL) " + _
                        " and (Latitude <> '') " + _
                        " and (Longitude <> '')" + _
                        " order by room,ORDINAL "
                    ssQueryT = "Select Firstname,LastName ,Room,Ordinal " + _
                                           ",Latitude " + _
                                            ",Longitude " + _
                                            ",[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " + xStudentTable + _
                                            " where (P_TUMBOL ='" + sqlTumbol + "') and (NA <> 1) and (Latitude IS NOT NULL) " + _
                                             " and (Longitude IS NOT NULL) " + _
                                            " and (Latitude <> '') " + _
                                            " and (Longitude <> '')" + _
                                             " order by room,ORDINAL "
                End If
            Else
                If Tumbol = "" Then
                    ' ROOM is compared as a number with the value from Val, not as quoted text.
                    ssQueryS = "Select Firstname,LastName ,Room,Ordinal " + _
                       ",Latitude " + _
                        ",Longitude " + _
                        ",[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " + xStudentTable + _
                        " where (ROOM = " + sqlRoom + ") and (NA = 1) and (Latitude IS NOT NULL) " + _
                        " and (Longitude IS NOT NULL) " + _
                        " and (Latitude <> '') " + _
                        " and (Longitude <> '')" + _
                        " order by ORDINAL "
                    ssQueryT = "Select Firstname,LastName ,Room,Ordinal " + _
                                           ",Latitude " + _
                                            ",Longitude " + _
                                            ",[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " + xStudentTable + _
                                            " where (ROOM = " + sqlRoom + ") and (NA <> 1) and (Latitude IS NOT NULL) " + _
                                            " and (Longitude IS NOT NULL) " + _
                                            " and (Latitude <> '') " + _
                                            " and (Longitude <> '')" + _
                                            " order by ORDINAL "
                Else
                    ' Both filters apply together here: one room within one subdistrict.
                    ssQueryS = "Select Firstname,LastName ,Room,Ordinal " + _
                                          ",Latitude " + _
                                           ",Longitude " + _
                                           ",[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " + xStudentTable + _
                                           " where (ROOM = " + sqlRoom + ") and (P_TUMBOL ='" + sqlTumbol + "') and (NA = 1) and (Latitude IS NOT NULL) " + _
                                           " and (Longitude IS NOT NULL) " + _
                                           " and (Latitude <> '') " + _
                                           " and (Longitude <> '')" + _
                                           " order by ORDINAL "
                    ssQueryT = "Select Firstname,LastName ,Room,Ordinal " + _
                                        ",Latitude " + _
                                         ",Longitude " + _
                                         ",[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " + xStudentTable + _
                                         " where (ROOM = " + sqlRoom + ") and (P_TUMBOL ='" + sqlTumbol + "') and (NA <> 1) and (Latitude IS NOT NULL) " + _
                                         " and (Longitude IS NOT NULL) " + _
                                         " and (Latitude <> '') " + _
                                         " and (Longitude <> '')" + _
                                         " order by ORDINAL "
                End If
            End If
            Dim DT6 As DataTable
            ' S rows are added before T rows, so MarkerDT holds the school first, then the B rows,
            ' then the R rows.
            DT6 = dbaccess.GetDataTable(ssQueryS, "Table1")
            ' Each description is built as name, then grade/room, ordinal and phone, then two
            ' address lines, with \n between the parts. For example, L = 1 and Room = 3 give
            ' ม.1/3. The Description column stays empty and the flag is B.
            For Each dr6 As DataRow In DT6.Rows
                MarkerDT.Rows.Add(New Object() {dr6.Item("FirstName").ToString + " " + dr6.Item("LastName").ToString + _
                                             "\nม." + markerLevel + "/" + dr6.Item("Room").ToString + " เลขที่ " + dr6.Item("Ordinal").ToString + _
                                             " โทร." + dr6.Item("P_PHONE").ToString + "\n" + _
                                             dr6.Item("P_NO").ToString + " " + dr6.Item("P_GROUP").ToString + " " + dr6.Item("P_SOI").ToString + " " + dr6.Item("P_STREET").ToString + " " + dr6.Item("P_TUMBOL").ToString + "\n" + _
                                             dr6.Item("P_AMPHUR").ToString + " " + dr6.Item("P_PROVINCE").ToString, dr6.Item("Latitude").ToString, dr6.Item("Longitude").ToString, "", "B"})
            Next
            Dim DT6T As DataTable
            DT6T = dbaccess.GetDataTable(ssQueryT, "Table1")
            ' The layout is the same as for the S rows; only the flag R marks these as the NA <> 1
            ' group.
            For Each dr6 As DataRow In DT6T.Rows
                MarkerDT.Rows.Add(New Object() {dr6.Item("FirstName").ToString + " " + dr6.Item("LastName").ToString + _
                              "\nม." + markerLevel + "/" + dr6.Item("Room").ToString + " เลขที่ " + dr6.Item("Ordinal").ToString + _
                              " โทร." + dr6.Item("P_PHONE").ToString + "\n" + _
                              dr6.Item("P_NO").ToString + " " + dr6.Item("P_GROUP").ToString + " " + dr6.Item("P_SOI").ToString + " " + dr6.Item("P_STREET").ToString + " " + dr6.Item("P_TUMBOL").ToString + "\n" + _
                              dr6.Item("P_AMPHUR").ToString + " " + dr6.Item("P_PROVINCE").ToString, dr6.Item("Latitude").ToString, dr6.Item("Longitude").ToString, "", "R"})
            Next
            ' Binding happens only inside the first-load branch, so a postback does not query the
            ' database again.
            Me.rptMarkers.DataSource = MarkerDT
            Me.rptMarkers.DataBind()
            dt = Nothing
            DT6 = Nothing
            DT6T = Nothing
            ' All three queries share this one dbaccess instance, which is closed only after the
            ' last read.
            dbaccess.CloseDB()
        End If
    End Sub

End Class
