Partial Public Class ReFormMoXPdf

    '''<summary>
    '''CrystalReportViewer1 control.
    '''</summary>
    Protected WithEvents CrystalReportViewer1 As Global.CrystalDecisions.Web.CrystalReportViewer

    '''<summary>
    '''ButtonCancel control.
    '''</summary>
    Protected WithEvents ButtonCancel As Global.System.Web.UI.WebControls.Button
End Class
