Imports System.Data.OleDb
Imports System.Web

Partial Public Class MasterF1
    Inherits System.Web.UI.MasterPage
    ''' <summary>
    ''' App-relative database path, mapped with Server.MapPath on each first load.
    ''' </summary>
    Public FormDataBase As String = "~/freshydata/databases/FreshyForm3.accdb"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Postbacks skip the count, so one page visit adds exactly one.
        If Page.IsPostBack = False Then
            Dim xcounter As Integer

            Dim dbaccess As New freshy4dbform(Server.MapPath(FormDataBase))
            dbaccess.Password = "DB_PASSWORD_PLACEHOLDER"
            ' One visit at a time reads and raises the count, which the masters share.
            SyncLock GetType(freshy4dbform)
                ' The lowest sch_id row supplies both the heading and the counter that is written
                ' back.
                Dim dt As DataTable = dbaccess.GetDataTable("select top 1 * from school order by sch_id", "Table1")
                If dt.Rows.Count > 0 Then
                    Dim drow As DataRow = dt.Rows(0)
                    ' A null nCounter fails this conversion. A stored value of 7 shows "[8]", and
                    ' 8 is saved.
                    xcounter = drow("nCounter") : xcounter += 1
                    lblSchool.Text = "โรงเรียน" & drow("SCH_NAME").ToString & "  อำเภอ " & drow("SCH_AMPHUR").ToString & "  จังหวัด " & drow("SCH_PROVINCE").ToString & "  รหัสโรงเรียน " & drow("SCH_ID").ToString
                    lblCounter.Text = "[" & xcounter.ToString & "]"
                    ' Parameters are matched by position under OLE DB, so the order of @P1 and @P2
                    ' here must match the order in which values are set.
                    Dim strsql As String = "update school set nCounter = @P1 where SCH_ID = @P2"
                    Dim oleCMD As OleDbCommand = dbaccess.CreateCommand(strsql)
                    dbaccess.CreateParameter(oleCMD, "IT")
                    oleCMD.Parameters("@P1").Value = xcounter
                    oleCMD.Parameters("@P2").Value = drow("sch_id")
                    Dim irecord As Integer = dbaccess.Execute(oleCMD)
                    ' -1 is treated as a failed write. The request is transferred to Default.aspx,
                    ' and nothing after that call runs.
                    If irecord = -1 Then
                        Response.Write("<script language=javascript> alert(""ไม่สามารถบันทึกค่าเริ่มต้น\nติดต่อแจ้งความผิดพลาดให้โรงเรียนทราบด่วน !"") </script>")
                        Server.Transfer("Default.aspx")
                    End If
                End If
            End SyncLock

        End If
    End Sub
End Class
