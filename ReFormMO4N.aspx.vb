''' <summary>
''' The M.4 applicant's sign-in: ReFormMO1's, on the StudentF4 rows, opening ReFormMO4Upd.aspx.
''' </summary>
Public Class ReFormMO4N
    Inherits ReFormMO1

    Public Sub New()
        FormDataBase = "~/freshydata/databases/FreshyForm4.accdb"
        FormTable = "StudentF4"
        NextPage = "ReFormMO4Upd.aspx"
    End Sub

End Class
