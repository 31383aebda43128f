' On a first request only, reads the school row with the lowest sch_id from the form database and
' shows its name, district, province and code in lblSchool. It then adds one to that row's stored
' visit count, shows the new count in lblCounter and writes it back. The read, the increment and
' the update all run inside one lock on the freshy4dbform type, so within this process two visits
' cannot read the same count. A failed update alerts the visitor and moves the request to
' Default.aspx.
Imports System.Data
Imports System.Data.OleDb

Public Class _MasterF2
    Inherits System.Web.UI.MasterPage

    Protected WithEvents lblSchool As System.Web.UI.WebControls.Label
    Protected WithEvents ContentPlaceHolder1 As System.Web.UI.WebControls.ContentPlaceHolder
    Protected WithEvents lblCounter As System.Web.UI.WebControls.Label
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' App-relative path, turned into a disk path by Server.MapPath in Page_Load.
    ''' </summary>
    Public FormDataBase As String = "~/freshydata/databases/FreshyForm3.accdb"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Page.IsPostBack = False Then
            Dim dbaccess As New freshy4dbform(Server.MapPath(Me.FormDataBase))
            dbaccess.Password = "DB_PASSWORD"
            Dim DT As DataTable
            ' One visit at a time reads and raises the count, which the masters share.
            SyncLock GetType(freshy4dbform)
                DT = dbaccess.GetDataTable("select top 1 * from school order by sch_id", "Table1")
                If DT.Rows.Count > 0 Then
                    Dim dr As DataRow
                    dr = DT.Rows(0)
                    Dim n As Integer = dr.Item("nCounter")
                    n += 1
                    Me.lblSchool.Text = "โรงเรียน" + dr.Item("SCH_NAME").ToString + _
                         "  อำเภอ " + dr.Item("SCH_AMPHUR").ToString + _
                         "  จังหวัด " + dr.Item("SCH_PROVINCE").ToString + _
                         "  รหัสโรงเรียน " + dr.Item("SCH_ID").ToString
                    Me.lblCounter.Text = "[" + n.ToString + "]"
                    Dim s As String = "update school set nCounter = @P1 where SCH_ID = @P2"
                    Dim cmd As OleDbCommand = dbaccess.CreateCommand(s)
                    dbaccess.CreateParameter(cmd, "IT")
                    ' OleDb binds parameters by position, so @P1 and @P2 must keep the order they
                    ' have in the update text.
                    cmd.Parameters("@P1").Value = n
                    cmd.Parameters("@P2").Value = dr.Item("sch_id")
                    Dim rCount As Integer = dbaccess.Execute(cmd)
                    ' Only -1 counts as failure; an update that matches no row is not reported.
                    If rCount = -1 Then
                        Response.Write("<script language=javascript> alert(""ไม่สามารถบันทึกค่าเริ่มต้น\nติดต่อแจ้งความผิดพลาดให้โรงเรียนทราบด่วน !"") </script>")
                        Server.Transfer("Default.aspx")
                        Exit Sub
                    End If
                End If
            End SyncLock
        End If
    End Sub

End Class
