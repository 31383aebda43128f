''' <summary>
''' What the applicant and staff pages share: the check value stored with each application, and
''' the applicant's photo and document scans.
''' </summary>
Public Module FreshyShared

    ''' <summary>
    ''' The ChkData of an application: a check number over the PIN and the names, so a row whose PIN
    ''' or names were changed outside these pages no longer matches and cannot be saved. Every page
    ''' that stores or compares ChkData computes it here.
    ''' </summary>
    Public Function CreateChkData(ByVal pin As String, ByVal firstName As String, ByVal lastName As String) As String
        Dim data As String = pin & "|" & firstName & "|" & lastName
        Dim check As Long = 0
        For Each c As Char In data
            check = (check * 31 + AscW(c)) Mod 1000000007
        Next
        Return check.ToString
    End Function

    ''' <summary>
    ''' Shows studphoto/PIN.jpg, else studdocument/PIN.jpg, else the placeholder photo, and each
    ''' document scan PIN_n.jpg that exists on its button n (1 to 9), else the upload placeholder.
    ''' </summary>
    Public Sub ShowStudentImages(ByVal server As System.Web.HttpServerUtility, ByVal pin As String, ByVal photo As Image, ByVal documents As ImageButton())
        photo.ImageUrl = "~/freshydata/studphoto/studphoto.jpg"
        If System.IO.File.Exists(server.MapPath("~/freshydata/studdocument/" & pin & ".jpg")) Then photo.ImageUrl = "~/freshydata/studdocument/" & pin & ".jpg"
        If System.IO.File.Exists(server.MapPath("~/freshydata/studphoto/" & pin & ".jpg")) Then photo.ImageUrl = "~/freshydata/studphoto/" & pin & ".jpg"
        For i As Integer = 1 To documents.Length
            Dim scan As String = "~/freshydata/studdocument/" & pin & "_" & i.ToString & ".jpg"
            If System.IO.File.Exists(server.MapPath(scan)) Then
                documents(i - 1).ImageUrl = scan
            Else
                documents(i - 1).ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
            End If
        Next
    End Sub

End Module
