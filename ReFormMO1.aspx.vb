''' <summary>
''' The M.1 applicant's sign-in: the StudentF3 row of the PIN and birth date opens its form in
''' ReFormMO1Upd.aspx, which finds the row again by the Admit_Counter kept in Session("RecoCounter");
''' its uploads are named by the PIN signed in with, kept in Session("RecoPIN").
''' </summary>
Partial Public Class ReFormMO1
    Inherits System.Web.UI.Page

    Protected WithEvents TextPIN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBirthDay As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button
    Protected FormDataBase As String = "~/freshydata/databases/FreshyForm3.accdb"
    Protected FormTable As String = "StudentF3"
    Protected NextPage As String = "ReFormMO1Upd.aspx"

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim db As New freshy4dbform(Server.MapPath(FormDataBase))
        db.Password = "YOUR_FORM_DB_PASSWORD"
        Dim cmd As OleDbCommand = db.CreateCommand("select Admit_Counter from " & FormTable & " Where PIN = @P1 and BIRTHDAY = @P2")
        db.CreateParameter(cmd, "TT")
        cmd.Parameters("@P1").Value = TextPIN.Text.Trim
        cmd.Parameters("@P2").Value = TextBirthDay.Text.Trim
        Dim dr As OleDbDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
        Dim found As Boolean = dr.Read()
        If found Then Session("RecoCounter") = dr(0).ToString
        If found Then Session("RecoPIN") = TextPIN.Text.Trim
        dr.Close()
        db.CloseDB()
        If found Then
            Server.Transfer(NextPage)
        Else
            Message(Me.Page, "ยังไม่พบระเบียนข้อมูลการสมัครนักเรียนหมายเลขประชาชน " & TextPIN.Text & " วันเดือนปีเกิด " & TextBirthDay.Text & "\nโปรดตรวจสอบการรับสมัครหรือรอการอัพเดตข้อมูลจากทางโรงเรียน ?")
        End If
    End Sub

    Private Sub Message(ByVal p As Page, ByVal str As String)
        p.Response.Write(AlertScript(str))
    End Sub

End Class
