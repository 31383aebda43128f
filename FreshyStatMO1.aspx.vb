' On every page load, reads three slices of the Statistic1 table and shows each in its own grid.
' Every slice uses rows with xLevel '3', and the three differ only in CodeMode ('01', '02', '03')
' and in the Thai heading given to the first column. Each query runs one after another against the
' connection string kept in application state.
Imports Microsoft.VisualBasic
Imports System.Data.OleDb

Partial Class FreshyStat1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ''เรียกใช้โปรแกรม
        Dim ds As DataSet
        Dim da As OleDbDataAdapter

        ' The connection is never opened here because Fill opens a closed connection and closes it
        ' again when it finishes.
        Dim db As String = Application("provider")
        Dim con As OleDbConnection = New OleDbConnection(db)
        ' Columns are renamed to Thai headings, so the grid shows those names as its column
        ' headers.
        Dim sql As String = ("SELECT [CodeText]as [ประเภท] , [Male1] as [สมัครชาย], [FeMale1] as [สมัครหญิง], [Total1] as [สมัครรวม], [Male2] as [ได้ชาย], [FeMale2] as [ได้หญิง], [Total2] as [ได้รวม]  FROM [Statistic1] where [xLevel] = '3' and [CodeMode] = '01'")
        da = New OleDbDataAdapter(sql, con)
        ds = New DataSet
        ' The name "Statistic1" must match the name used to read the table back when binding.
        da.Fill(ds, "Statistic1")
        GridView1.Width = 1000
        GridView1.DataSource = ds.Tables("Statistic1")
        GridView1.DataBind()


        ''เรียกใช้โปรแกรม
        Dim ds2 As DataSet
        Dim da2 As OleDbDataAdapter

        Dim db2 As String = Application("provider")
        Dim con2 As OleDbConnection = New OleDbConnection(db2)
        Dim sql2 As String
        ' This query is the same as the first except for CodeMode '02'.
        sql2 = ("SELECT [CodeText]as [โรงเรียน] , [Male1] as [สมัครชาย], [FeMale1] as [สมัครหญิง], [Total1] as [สมัครรวม], [Male2] as [ได้ชาย], [FeMale2] as [ได้หญิง], [Total2] as [ได้รวม]  FROM [Statistic1] where [xLevel] = '3' and [CodeMode] = '02'")
        da2 = New OleDbDataAdapter(sql2, con2)
        ds2 = New DataSet
        da2.Fill(ds2, "Statistic1")
        GridView2.Width = 1000
        GridView2.DataSource = ds2.Tables("Statistic1")
        GridView2.DataBind()

        ''เรียกใช้โปรแกรม
        Dim ds3 As DataSet
        Dim da3 As OleDbDataAdapter

        Dim db3 As String = Application("provider")
        Dim con3 As OleDbConnection = New OleDbConnection(db3)
        Dim sql3 As String
        ' This query uses CodeMode '03' and is run through con2.
        sql3 = ("SELECT [CodeText]as [จังหวัด] , [Male1] as [สมัครชาย], [FeMale1] as [สมัครหญิง], [Total1] as [สมัครรวม], [Male2] as [ได้ชาย], [FeMale2] as [ได้หญิง], [Total2] as [ได้รวม]  FROM [Statistic1] where [xLevel] = '3' and [CodeMode] = '03'")
        da3 = New OleDbDataAdapter(sql3, con2)
        ds3 = New DataSet
        da3.Fill(ds3, "Statistic1")
        GridView3.Width = 1000
        GridView3.DataSource = ds3.Tables("Statistic1")
        GridView3.DataBind()

    End Sub


End Class
