''' <summary>
''' What the applicant and staff pages share: their alert script, the check value stored with each
''' application, and the applicant's photo and document scans.
''' </summary>
Public Module FreshyShared

    ''' <summary>
    ''' The script that alerts str: each line between the "\n" breaks is JavaScript-encoded, so
    ''' text a user typed shows as typed and cannot end the string.
    ''' </summary>
    Public Function AlertScript(ByVal str As String) As String
        Dim parts As String() = str.Split(New String() {"\n"}, StringSplitOptions.None)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = System.Web.HttpUtility.JavaScriptStringEncode(parts(i))
        Next
        Return "<script language=javascript> alert(""" + String.Join("\n", parts) + """) </script>"
    End Function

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

    ''' <summary>
    ''' Sends the browser to the document viewer: the document's caption with the applicant's name as
    ''' heading, and the document's image, as the document buttons of ReFormMO4Upd do.
    ''' </summary>
    Public Sub OpenDocument(ByVal response As System.Web.HttpResponse, ByVal caption As String, ByVal firstName As String, ByVal lastName As String, ByVal imageUrl As String)
        response.Redirect("FreshyPhotoC.aspx?H=" & caption & " ของ" & firstName.Trim & " " & lastName.Trim & "&I=" & imageUrl)
    End Sub

    ''' <summary>
    ''' Keeps an uploaded jpg as the applicant's photo studphoto/PIN.jpg, or as document scan
    ''' studdocument/PIN_n.jpg when a document number is given, and shows it on the image given, as
    ''' _AdminF1.Button1_Click and ReFormMO4Upd.btnUploadN_Click do. A file not named .jpg, or a PIN
    ''' that would leave the folder, is passed over. Gives the message to show when the file is not a
    ''' jpeg under the size limit (4,000,000 bytes for a photo, 6,000,000 for a document), else Nothing.
    ''' </summary>
    Public Function SaveUpload(ByVal server As System.Web.HttpServerUtility, ByVal upload As FileUpload, ByVal pin As String, ByVal shown As Image, Optional ByVal document As Integer = 0) As String
        If Not (upload.HasFile And upload.PostedFile.FileName.Length > 3) OrElse upload.PostedFile.FileName.Substring(upload.PostedFile.FileName.Length - 3, 3).ToLower <> "jpg" Then Return Nothing
        Dim folder As String = "~/freshydata/studphoto/"
        Dim name As String = pin & ".jpg"
        Dim limit As Integer = 4000000
        If document > 0 Then
            folder = "~/freshydata/studdocument/"
            name = pin & "_" & document.ToString & ".jpg"
            limit = 6000000
        End If
        Dim target As String = server.MapPath(folder & name)
        Dim baseDir As String = System.IO.Path.GetFullPath(server.MapPath(folder)).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar)
        If Not String.Equals(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(target)), baseDir, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        If upload.PostedFile.ContentType = "image/jpeg" And upload.PostedFile.ContentLength < limit Then
            If System.IO.File.Exists(target) Then System.IO.File.Delete(target)
            upload.PostedFile.SaveAs(target)
            If System.IO.File.Exists(target) Then
                shown.ImageUrl = folder & name
            ElseIf document > 0 Then
                shown.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
            Else
                shown.ImageUrl = "~/freshydata/studdocument/studphoto.jpg"
            End If
            Return Nothing
        End If
        Return "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & upload.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !"
    End Function

End Module
