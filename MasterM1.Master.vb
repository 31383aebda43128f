Imports System.Data

Partial Class MasterM1
    Inherits System.Web.UI.MasterPage
    Public FormDataBase As String = "~/freshydata/databases/FreshyForm3.accdb"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only a first, non-postback request reads the school row and adds one to its counter, so
        ' postbacks of the same page never raise it.
        If Not Page.IsPostBack Then

            Dim wFreshy As New freshy4dbform(Server.MapPath(FormDataBase))
            wFreshy.Password = "<form3-db-password>"
            ' Sorting by sch_id and taking the top row means only the school with the lowest id is
            ' shown and counted.
            Dim str As String = "select top 1 * from school order by sch_id"
            ' One visit at a time reads and raises the count, which the masters share.
            SyncLock GetType(freshy4dbform)
                Dim dtb As DataTable = wFreshy.GetDataTable(str, "Table1")
                Dim intRet As Integer
                Dim myCommand As OleDb.OleDbCommand
                If dtb.Rows.Count > 0 Then
                    Dim dtr As DataRow = dtb.Rows(0)
                    ' The stored count plus one is both shown and saved: a stored 41 displays as
                    ' [42] and writes 42 back.
                    Dim runNumber As Integer = dtr("nCounter") + 1
                    lblSchool.Text = "โรงเรียน" & dtr("SCH_NAME").ToString & "  อำเภอ " & dtr("SCH_AMPHUR").ToString & "  จังหวัด " & dtr("SCH_PROVINCE").ToString & "  รหัสโรงเรียน " & dtr("SCH_ID").ToString
                    lblCounter.Text = "[" & runNumber.ToString & "]"
                    str = "update school set nCounter = @P1 where SCH_ID = @P2"
                    myCommand = wFreshy.CreateCommand(str)
                    ' Both parameters must be on the command before the two lines below set their
                    ' values by name.
                    wFreshy.CreateParameter(myCommand, "IT")
                    myCommand.Parameters("@P1").Value = runNumber
                    myCommand.Parameters("@P2").Value = dtr("sch_id")
                    intRet = wFreshy.Execute(myCommand)
                    ' A return of -1 is read as a failed update, so an alert script is written and
                    ' Server.Transfer hands the request to Default.aspx.
                    If intRet = -1 Then
                        Response.Write("<script language=javascript> alert(""ไม่สามารถบันทึกค่าเริ่มต้น\nติดต่อแจ้งความผิดพลาดให้โรงเรียนทราบด่วน !"") </script>")
                        Server.Transfer("Default.aspx")
                    End If

                End If
            End SyncLock
        End If
    End Sub

End Class
