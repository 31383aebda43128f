Imports System.Data

Partial Class maptogroup
    Inherits System.Web.UI.Page
    ' ISet up Controls
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs once on the first request: the page fills a marker table of strings from the year's
        ' student database and binds it to rptMarkers.
        If Not IsPostBack Then
            Dim doLevel As String
            doLevel = Request.QueryString("L")
            Dim doRoom As String
            doRoom = Request.QueryString("R")
            Dim doTumbol As String
            ' L and R stay Nothing when absent, but T falls back to an empty string and is
            ' trimmed, so a blank or spaces-only T means no tumbol filter.
            doTumbol = If(Request.QueryString("T"), "").Trim
            ' HtmlEncode keeps the raw query values from being read as markup in the heading.
            Label1.Text = "แผนที่บ้านนักเรียนชั้นมัธยมศึกษาปีที่ " & Server.HtmlEncode(doLevel) & " ห้องเรียนที่ " & Server.HtmlEncode(doRoom) & " ตำบล " & Server.HtmlEncode(doTumbol)
            ' Doubling single quotes lets the tumbol sit inside the quoted SQL literals below,
            ' e.g. a'b becomes a''b.
            Dim sqlTumbol As String = doTumbol.Replace("'", "''")
            Dim sqlRoom As Integer
            ' A failed parse leaves sqlRoom at 0; R=abc is not "0", so the single-room branch
            ' still runs, with ROOM = 0.
            Integer.TryParse(doRoom, sqlRoom)
            ' The file name and password both carry the Buddhist-era year, which is the Gregorian
            ' year plus 543: in 2024 the file is freshy2567.accdb.
            Dim FreshyDb As String = "~/freshydata/databases/freshy" & Now.Year + 543 & ".accdb"
            Dim FreshyPass As String = "<freshy-db-password>" & Now.Year + 543
            Dim sqlGetTarget As String
            Dim sqlGetBelongTo As String
            Dim TableDb As String
            ' Level "1" reads xStudent3; any other level, a missing one included, reads xStudent4.
            If doLevel = "1" Then
                TableDb = "xStudent3"
            Else
                TableDb = "xStudent4"
            End If
            ' Flag tells the marker kinds apart: T for the school, B for rows with NA = 1, and R
            ' for the rest.
            Dim dtContainer As New Data.DataTable("TableName")
            dtContainer.Columns.Add(New Data.DataColumn("Name", GetType(String)))
            dtContainer.Columns.Add(New Data.DataColumn("Latitude", GetType(String)))
            dtContainer.Columns.Add(New Data.DataColumn("Longitude", GetType(String)))
            dtContainer.Columns.Add(New Data.DataColumn("Description", GetType(String)))
            dtContainer.Columns.Add(New Data.DataColumn("Flag", GetType(String)))
            Dim wFreshy As New freshy4dbform(Server.MapPath(FreshyDb))
            wFreshy.Password = FreshyPass
            ' Only the name, place and coordinates of one school row are fetched; the vbTab in the
            ' column list is whitespace to the SQL parser.
            Dim SchoolLatiLong As String = "select top 1 SCH_NAME," & vbTab & "SCH_AMPHUR,SCH_PROVINCE,Latitude,Longitude  from School;"
            Dim SchoolData As DataTable = wFreshy.GetDataTable(SchoolLatiLong, "Table1")
            ' Rows(0) needs at least one school row; an empty School table throws here before any
            ' student is read.
            Dim InstData As System.Data.DataRow = SchoolData.Rows(0)
            ' The school goes in first, so it is always row 0 of the bound data; its description
            ' is the amphur and the province.
            dtContainer.Rows.Add(InstData("SCH_NAME").ToString, InstData("Latitude").ToString, InstData("Longitude").ToString, _
                                 InstData("SCH_AMPHUR").ToString & " " & InstData("SCH_PROVINCE").ToString, "T")

            ' R = 0 selects every room, sorted by room then ordinal; any other value keeps one
            ' room, sorted by ordinal, and a non-empty tumbol narrows either case. Each pair of
            ' queries differs only in NA = 1 versus NA <> 1, and both drop rows whose latitude or
            ' longitude is null or empty.
            If doRoom = "0" Then
                ' In cases of doRoom equals to "0" mean  you Invoke Browse Map  for access from a page
                ' Display All Room of Page E.g. Population per Page
                If doTumbol = "" Then
                    ' Unknow Tumbol : Just get from page
                    sqlGetTarget = "Select Firstname,LastName ,Room,Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " & TableDb & " where  (NA = 1) and (Latitude IS NOT NULL)  and (Longitude IS NOT NULL)  and (Latitude <> '')  and (Longitude <> '') order by room,ORDINAL "
                    ' Rows with a null NA match neither NA = 1 nor NA <> 1 under SQL comparison
                    ' rules, so they appear in neither list.
                    sqlGetBelongTo = "Select Firstname,LastName ,Room,Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " & TableDb & " where  (NA <> 1) and (Latitude IS NOT NULL)  and (Longitude IS NOT NULL)  and (Latitude <> '')  and (Longitude <> '') order by room,ORDINAL "
                Else
                    ' if know the tumbol , get only those in the place 
                    sqlGetTarget = "Select Firstname,LastName ,Room,Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " & TableDb & " where (P_TUMBOL ='" & sqlTumbol & "') and (NA = 1) and (Latitude IS NOT NULL)  and (Longitude IS NOT NULL)  and (Latitude <> '')  and (Longitude <> '') order by room,ORDINAL "
                    sqlGetBelongTo = "Select Firstname,LastName ,Room,Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " & TableDb & " where (P_TUMBOL ='" & sqlTumbol & "') and (NA <> 1) and (Latitude IS NOT NULL)  and (Longitude IS NOT NULL)  and (Latitude <> '')  and (Longitude <> '') order by room,ORDINAL "
                End If
            Else
                ' In cases of doRoom has a value , Just display The room of Class. 
                If doTumbol = "" Then
                    ' sqlRoom is an Integer joined in without quotes, so ROOM is compared as a
                    ' number.
                    sqlGetTarget = "Select Firstname,LastName ,Room,Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " & TableDb & " where (ROOM = " & sqlRoom & ") and (NA = 1) and (Latitude IS NOT NULL)  and (Longitude IS NOT NULL)  and (Latitude <> '')  and (Longitude <> '') order by ORDINAL "
                    sqlGetBelongTo = "Select Firstname,LastName ,Room,Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " & TableDb & " where (ROOM = " & sqlRoom & ") and (NA <> 1) and (Latitude IS NOT NULL)  and (Longitude IS NOT NULL)  and (Latitude <> '')  and (Longitude <> '') order by ORDINAL "
                Else
                    ' if Know where to look for Just in Tumbol. 
                    sqlGetTarget = "Select Firstname,LastName ,Room,Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " & TableDb & " where (ROOM = " & sqlRoom & ") and (P_TUMBOL ='" & sqlTumbol & "') and (NA = 1) and (Latitude IS NOT NULL)  and (Longitude IS NOT NULL)  and (Latitude <> '')  and (Longitude <> '') order by ORDINAL "
                    sqlGetBelongTo = "Select Firstname,LastName ,Room,Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE],[P_PHONE] from " & TableDb & " where (ROOM = " & sqlRoom & ") and (P_TUMBOL ='" & sqlTumbol & "') and (NA <> 1) and (Latitude IS NOT NULL)  and (Longitude IS NOT NULL)  and (Latitude <> '')  and (Longitude <> '') order by ORDINAL "
                End If
            End If

            Dim StusLocate As DataTable = wFreshy.GetDataTable(sqlGetTarget, "Table1")

            ' Each name field holds the student's name, a literal backslash-n (VB strings have no
            ' escapes) for the client script to read as a line break, then level/room, ordinal and
            ' phone; the description joins the address parts with spaces.
            For Each TargetData As System.Data.DataRow In StusLocate.Rows
                'Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE]
                dtContainer.Rows.Add(TargetData("FirstName").ToString & " " & TargetData("LastName").ToString & "\nม." & System.Web.HttpUtility.JavaScriptStringEncode(doLevel) & "/" & TargetData("Room").ToString & " เลขที่" & TargetData("Ordinal").ToString & " " & TargetData("P_PHONE").ToString, TargetData("Latitude").ToString, TargetData("Longitude").ToString, TargetData("P_NO").ToString & " " & _
                                     TargetData("P_GROUP").ToString & " " & _
                                     TargetData("P_SOI").ToString & " " & _
                                     TargetData("P_STREET").ToString & " " & _
                                     TargetData("P_TUMBOL").ToString & " " & _
                                     TargetData("P_AMPHUR").ToString & " " & _
                                     TargetData("P_PROVINCE").ToString, "B")
            Next

            ' The second query's rows are added after every target row, so the bound order is T,
            ' then all B, then all R.
            Dim BelongTo As DataTable = wFreshy.GetDataTable(sqlGetBelongTo, "Table1")
            For Each TargetData As System.Data.DataRow In BelongTo.Rows
                'Ordinal ,Latitude ,Longitude ,[P_NO], [P_GROUP], [P_SOI], [P_STREET], [P_TUMBOL], [P_AMPHUR], [P_PROVINCE]
                dtContainer.Rows.Add(TargetData("FirstName").ToString & " " & TargetData("LastName").ToString & "\nม." & System.Web.HttpUtility.JavaScriptStringEncode(doLevel) & "/" & TargetData("Room").ToString & " เลขที่" & TargetData("Ordinal").ToString & " " & TargetData("P_PHONE").ToString, TargetData("Latitude").ToString, TargetData("Longitude").ToString, TargetData("P_NO").ToString & " " & _
                                     TargetData("P_GROUP").ToString & " " & _
                                     TargetData("P_SOI").ToString & " " & _
                                     TargetData("P_STREET").ToString & " " & _
                                     TargetData("P_TUMBOL").ToString & " " & _
                                     TargetData("P_AMPHUR").ToString & " " & _
                                     TargetData("P_PROVINCE").ToString, "R")
            Next

            ' Binding once from the finished table lets the repeater emit markers in the same
            ' order the rows were added.
            rptMarkers.DataSource = dtContainer
            rptMarkers.DataBind()

            SchoolData = Nothing
            StusLocate = Nothing
            BelongTo = Nothing
            ' CloseDB runs last, after all three reads have gone through the same wFreshy
            ' instance.
            wFreshy.CloseDB()

        End If
    End Sub

End Class
