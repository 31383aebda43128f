' On each page load, reads three row sets from the Statistic1 table and binds each to its own
' grid. All three take rows with xLevel '4' and differ only in CodeMode ('01', '02', '03'). Each
' query gives the first column a different heading but names the six count columns the same way,
' so the three grids share one layout.
Imports System.Data
Imports System.Data.OleDb

Partial Class FreshyStat4
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    ''' <summary>
    ''' There is no IsPostBack check, so all three queries run again on every postback too.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        Dim strProvider As String
        ' The connection string is read from application state, not from the page.
        strProvider = Application("provider")
        Dim myConnection As OleDbConnection = New OleDbConnection(strProvider)

        Dim sSql As String
        sSql = "SELECT [CodeText]as [ประเภท] , [Male1] as [สมัครชาย], [FeMale1] as [สมัครหญิง], [Total1] as [สมัครรวม], [Male2] as [ได้ชาย], [FeMale2] as [ได้หญิง], [Total2] as [ได้รวม] " & _
        " FROM [Statistic1] where [xLevel] = '4' and [CodeMode] = '01'"
        ' Fill opens a closed connection itself and closes it again afterward, so the code never
        ' calls Open or Close.
        Dim myCommand As OleDbDataAdapter = New OleDbDataAdapter(sSql, myConnection)
        Dim myDataSet As DataSet = New DataSet()

        ' If this query fails, Fill throws and Page_Load stops, so GridView2 and GridView3 stay
        ' unbound.
        myCommand.Fill(myDataSet, "Statistic1")

        GridView1.Width = 1000
        GridView1.DataSource = myDataSet.Tables("Statistic1")
        GridView1.DataBind()


        Dim strProvider2 As String
        strProvider2 = Application("provider")
        Dim myConnection2 As OleDbConnection = New OleDbConnection(strProvider2)

        Dim sSql2 As String
        ' This block repeats the first one with CodeMode '02' and a different first heading.
        sSql2 = "SELECT [CodeText]as [โรงเรียน] , [Male1] as [สมัครชาย], [FeMale1] as [สมัครหญิง], [Total1] as [สมัครรวม], [Male2] as [ได้ชาย], [FeMale2] as [ได้หญิง], [Total2] as [ได้รวม] " & _
        " FROM [Statistic1] where [xLevel] = '4' and [CodeMode] = '02'"
        Dim myCommand2 As OleDbDataAdapter = New OleDbDataAdapter(sSql2, myConnection2)
        Dim myDataSet2 As DataSet = New DataSet()

        myCommand2.Fill(myDataSet2, "Statistic1")

        GridView2.Width = 1000
        GridView2.DataSource = myDataSet2.Tables("Statistic1")
        GridView2.DataBind()


        Dim strProvider3 As String
        strProvider3 = Application("provider")
        Dim myConnection3 As OleDbConnection = New OleDbConnection(strProvider3)

        Dim sSql3 As String
        ' This block repeats the pattern once more, with CodeMode '03'.
        sSql3 = "SELECT [CodeText]as [จังหวัด] , [Male1] as [สมัครชาย], [FeMale1] as [สมัครหญิง], [Total1] as [สมัครรวม], [Male2] as [ได้ชาย], [FeMale2] as [ได้หญิง], [Total2] as [ได้รวม] " & _
        " FROM [Statistic1] where [xLevel] = '4' and [CodeMode] = '03'"
        Dim myCommand3 As OleDbDataAdapter = New OleDbDataAdapter(sSql3, myConnection2)
        Dim myDataSet3 As DataSet = New DataSet()

        myCommand3.Fill(myDataSet3, "Statistic1")

        GridView3.Width = 1000
        GridView3.DataSource = myDataSet3.Tables("Statistic1")
        GridView3.DataBind()

    End Sub

End Class
