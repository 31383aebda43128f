Imports System.Web.UI.WebControls
Imports System.Web.UI

Imports System.Data.OleDb
Imports System.IO

Partial Class _AdminF1
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Replaces the student photo named after TextPIN with the posted file and points StudImage at
    ''' it. The checks run in this order: a file name longer than three characters, a name ending in
    ''' jpg in any letter case, a target path that resolves directly inside studphoto, and then a
    ''' JPEG content type under 4000000 bytes. Only the last check reports back to the user. The
    ''' earlier ones leave the handler without any message.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If FileUpload1.HasFile And FileUpload1.PostedFile.FileName.Length > 3 Then
            ' Only the last three characters are lowered and compared, so "a.JPG" passes while
            ' "a.jpeg" ends in "peg" and is skipped silently.
            If FileUpload1.PostedFile.FileName.Substring(FileUpload1.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""

                ' The PIN text alone becomes the file name, so each student has at most one photo
                ' and a second upload for the same PIN replaces the first.
                str_file = Server.MapPath("~/freshydata/studphoto/" & TextPIN.Text & ".jpg")
                ' A PIN such as "../x" or "sub/x" maps to a directory other than studphoto itself,
                ' so IsInFolder returns False and the handler stops before anything is deleted or
                ' written.
                If Not IsInFolder(str_file, "~/freshydata/studphoto/") Then Exit Sub

                ' The content type is the one the browser declared, and ContentLength is in bytes.
                ' A genuine JPEG of 4500000 bytes still falls to the message branch.
                If FileUpload1.PostedFile.ContentType = "image/jpeg" And FileUpload1.PostedFile.ContentLength < 4000000 Then
                    ' The old photo is deleted before SaveAs, so if saving then throws, the
                    ' student is left with no photo file rather than the previous one.
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If
                    FileUpload1.PostedFile.SaveAs(str_file)

                    ' The existence check after saving decides which image URL the page shows, so
                    ' a save that left no file shows the fallback picture instead of a broken
                    ' link.
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studphoto/" & TextPIN.Text & ".jpg"
                        StudImage.ImageUrl = newstring
                    Else
                        ' The fallback picture is kept in studdocument, not in the studphoto
                        ' folder that holds the per-student photos.
                        Dim newstring As String = "~/freshydata/studdocument/studphoto.jpg"
                        StudImage.ImageUrl = newstring
                    End If
                Else
                    ' Reached when the declared type is not exactly image/jpeg or the size is
                    ' 4000000 bytes or more. The alert quotes the posted size in bytes.
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & FileUpload1.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reorders a year-month-day string by fixed positions into day/month/year, so "2567-03-15"
    ''' gives "15/03/2567". The characters at index 4 and 7 are skipped without being checked, and a
    ''' string shorter than ten characters makes Substring throw.
    ''' </summary>
    Function SwapDate(ByVal sDate As String) As String
        Dim newDate As String
        newDate = sDate.Substring(8, 2) & "/" & sDate.Substring(5, 2) & "/" & sDate.Substring(0, 4)
        SwapDate = newDate
    End Function

    ''' <summary>
    ''' Writes AlertScript's output for str into the response of the given page. Because this
    ''' happens during event handling, the text lands ahead of the page markup rendered afterwards.
    ''' </summary>
    Private Sub Message(ByVal p As System.Web.UI.Page, ByVal str As String)
        p.Response.Write(AlertScript(str))
    End Sub

    ''' <summary>
    ''' Returns True only when filePath sits directly in the folder that virtualFolder maps to. A
    ''' file in a subfolder of it, or anywhere outside it, gives False.
    ''' </summary>
    Private Function IsInFolder(ByVal filePath As String, ByVal virtualFolder As String) As Boolean
        ' GetFullPath collapses "." and ".." segments, and trimming removes any trailing separator
        ' so the result can equal GetDirectoryName output, which carries none.
        Dim baseDir As String = System.IO.Path.GetFullPath(Server.MapPath(virtualFolder)).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar)
        Dim fileDir As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(filePath))
        ' The comparison ignores letter case ordinally, so "...\StudPhoto" and "...\studphoto"
        ' count as the same directory, matching how Windows file systems treat names.
        Return String.Equals(fileDir, baseDir, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Puts the search PIN and the chosen level into Session and hands the request to
    ''' ReFormMoXPdf.aspx.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim item As Integer
        Dim str_level As String = ""

        item = RadioButtonMO.SelectedIndex
        ' Level "3" is sent only for the first radio item. Any other index, including -1 when
        ' nothing is chosen, sends "4", matching the database choice the search handlers make.
        If item = 0 Then
            str_level = "3"
        Else
            str_level = "4"
        End If
        ' The PIN comes from the search box TextPIN0, not from TextPIN, which names uploaded
        ' files. The two can differ if the search box was edited after a record was loaded.
        Session("ssPIN") = TextPIN0.Text
        Session("ssLevel") = str_level
        ' Server.Transfer runs the target page within this same request, so the browser address
        ' stays on this page and the Session values set above are already in place there.
        Server.Transfer("ReFormMoXPdf.aspx")

        Session.Remove("ssPIN")
        Session.Remove("ssLevel")
    End Sub

    ''' <summary>
    ''' Redirects to maptohome.aspx with the student's ID and names, the first School row's
    ''' coordinates as N1/E1, and the typed coordinates as N2/E2. Nothing happens unless both typed
    ''' coordinates are non-blank after trimming.
    ''' </summary>
    Protected Sub MapToHome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MapToHome.Click
        ' The server year plus 543 picks the file, so a year of 2024 gives freshy2567.accdb and
        ' the same button reads a different file once the year turns.
        Dim accessFile As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
        ' The password carries the same year suffix as the file name, so the pair must change
        ' together each year.
        Dim accessPass As String = "YOUR_DB_PASSWORD" & (Now.Year + 543).ToString
        Dim dataAdapter As OleDbDataAdapter
        Dim dbPath, dbConnect As String
        Dim dbConnection As OleDbConnection
        Dim dbRow As DataRow

        Dim dbData As DataSet

        Dim sqlSchool As String
        Dim ds_latitude, ds_longitude As String

        If TextLatitude.Text.Trim <> "" And TextLongitude.Text.Trim <> "" Then
            dbPath = Server.MapPath(accessFile)
            dbConnect = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + dbPath + ";Jet OLEDB:Database Password=" + accessPass + ";Persist Security Info=False"
            dbConnection = New OleDbConnection(dbConnect)
            ' TOP 1 with ORDER BY SCH_ID takes the School row with the lowest SCH_ID as the single
            ' reference point for the map.
            sqlSchool = "SELECT top 1 [SCH_ID], [SCH_NAME], [AREA_ID], [SCH_PROVINCE], [Latitude], [Longitude] FROM [School] ORDER BY [SCH_ID]"
            dataAdapter = New OleDbDataAdapter(sqlSchool, dbConnection)
            dbData = New DataSet
            ' Fill opens the closed connection itself and closes it again when it finishes, so no
            ' explicit Open call is needed before it.
            dataAdapter.Fill(dbData, "School")

            ' Rows(0) throws when the School table holds no rows, so an empty table ends the
            ' handler before the redirect.
            dbRow = dbData.Tables("School").Rows(0)
            ' The cells are converted to String on assignment, and a null coordinate cell cannot
            ' be converted, so it throws here.
            ds_latitude = dbRow("Latitude")
            ds_longitude = dbRow("Longitude")
            dbData.Clear()
            dbConnection.Close()

            ' The typed values pass through UrlEncode, while the database coordinates are appended
            ' exactly as stored. Response.Redirect ends the request at this point.
            Response.Redirect("maptohome.aspx?C=" + Server.UrlEncode(TextPIN.Text.Trim) + "&S=" + Server.UrlEncode(TextFirstName.Text.Trim) + "&R=" + Server.UrlEncode(TextLastName.Text.Trim) _
                                + "&N1=" + ds_latitude + "&E1=" + ds_longitude _
                                + "&N2=" + Server.UrlEncode(TextLatitude.Text.Trim) + "&E2=" + Server.UrlEncode(TextLongitude.Text.Trim))
        End If
    End Sub

    ''' <summary>
    ''' Follows the same path as Button1_Click for document slot 1. It saves "&lt;PIN&gt;_1.jpg" in
    ''' studdocument with a limit below 6000000 bytes, and ImageButton1 then shows either the saved
    ''' file or uploadjpg.jpg.
    ''' </summary>
    Protected Sub btnUpload1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload1.Click
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload1.HasFile And docUpload1.PostedFile.FileName.Length > 3 Then
            If docUpload1.PostedFile.FileName.Substring(docUpload1.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                ' The _1 suffix lets one PIN own separate document files, one per slot, without
                ' overwriting the others.
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_1.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                ' Documents may be up to 5999999 bytes, a higher limit than the 4000000-byte limit
                ' for the student photo.
                If docUpload1.PostedFile.ContentType = "image/jpeg" And docUpload1.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload1.PostedFile.SaveAs(str_file)
                    ' When no file exists after saving, the generic uploadjpg.jpg picture is shown
                    ' instead of a broken link.
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_1.jpg"
                        ImageButton1.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton1.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload1.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 2 of the same document flow, saving "&lt;PIN&gt;_2.jpg" and showing it on ImageButton2.
    ''' It has no Handles clause, so it runs only when the markup wires it to the button's click.
    ''' </summary>
    Protected Sub btnUpload2_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload2.HasFile And docUpload2.PostedFile.FileName.Length > 3 Then
            If docUpload2.PostedFile.FileName.Substring(docUpload2.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_2.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                If docUpload2.PostedFile.ContentType = "image/jpeg" And docUpload2.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload2.PostedFile.SaveAs(str_file)
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_2.jpg"
                        ImageButton2.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton2.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload2.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 3, saving "&lt;PIN&gt;_3.jpg" for ImageButton3 under the same checks and the
    ''' 6000000-byte limit. It also depends on markup wiring because it has no Handles clause.
    ''' </summary>
    Protected Sub btnUpload3_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload3.HasFile And docUpload3.PostedFile.FileName.Length > 3 Then
            If docUpload3.PostedFile.FileName.Substring(docUpload3.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_3.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                If docUpload3.PostedFile.ContentType = "image/jpeg" And docUpload3.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload3.PostedFile.SaveAs(str_file)
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_3.jpg"
                        ImageButton3.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton3.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload3.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 4, saving "&lt;PIN&gt;_4.jpg" for ImageButton4 with the same filters, order of steps
    ''' and fallback image.
    ''' </summary>
    Protected Sub btnUpload4_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload4.HasFile And docUpload4.PostedFile.FileName.Length > 3 Then
            If docUpload4.PostedFile.FileName.Substring(docUpload4.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_4.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                If docUpload4.PostedFile.ContentType = "image/jpeg" And docUpload4.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload4.PostedFile.SaveAs(str_file)
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_4.jpg"
                        ImageButton4.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton4.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload4.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 5, saving "&lt;PIN&gt;_5.jpg" for ImageButton5 with the same filters, order of steps
    ''' and fallback image.
    ''' </summary>
    Protected Sub btnUpload5_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload5.HasFile And docUpload5.PostedFile.FileName.Length > 3 Then
            If docUpload5.PostedFile.FileName.Substring(docUpload5.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_5.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                If docUpload5.PostedFile.ContentType = "image/jpeg" And docUpload5.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload5.PostedFile.SaveAs(str_file)
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_5.jpg"
                        ImageButton5.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton5.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload5.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 6, saving "&lt;PIN&gt;_6.jpg" for ImageButton6 with the same filters, order of steps
    ''' and fallback image.
    ''' </summary>
    Protected Sub btnUpload6_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload6.HasFile And docUpload6.PostedFile.FileName.Length > 3 Then
            If docUpload6.PostedFile.FileName.Substring(docUpload6.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_6.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                If docUpload6.PostedFile.ContentType = "image/jpeg" And docUpload6.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload6.PostedFile.SaveAs(str_file)
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_6.jpg"
                        ImageButton6.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton6.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload6.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 7, saving "&lt;PIN&gt;_7.jpg" for ImageButton7 with the same filters, order of steps
    ''' and fallback image.
    ''' </summary>
    Protected Sub btnUpload7_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload7.HasFile And docUpload7.PostedFile.FileName.Length > 3 Then
            If docUpload7.PostedFile.FileName.Substring(docUpload7.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_7.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                If docUpload7.PostedFile.ContentType = "image/jpeg" And docUpload7.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload7.PostedFile.SaveAs(str_file)
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_7.jpg"
                        ImageButton7.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton7.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload7.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 8, saving "&lt;PIN&gt;_8.jpg" for ImageButton8 with the same filters, order of steps
    ''' and fallback image.
    ''' </summary>
    Protected Sub btnUpload8_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload8.HasFile And docUpload8.PostedFile.FileName.Length > 3 Then
            If docUpload8.PostedFile.FileName.Substring(docUpload8.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_8.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                If docUpload8.PostedFile.ContentType = "image/jpeg" And docUpload8.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload8.PostedFile.SaveAs(str_file)
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_8.jpg"
                        ImageButton8.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton8.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload8.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 9, the last slot, saving "&lt;PIN&gt;_9.jpg" for ImageButton9 with the same filters,
    ''' order of steps and fallback image.
    ''' </summary>
    Protected Sub btnUpload9_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' 1. check if the file has been uploaded
        ' 2. check if a jpg file
        If docUpload9.HasFile And docUpload9.PostedFile.FileName.Length > 3 Then
            If docUpload9.PostedFile.FileName.Substring(docUpload9.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then

                Dim str_file As String = ""
                str_file = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_9.jpg")
                If Not IsInFolder(str_file, "~/freshydata/studdocument/") Then Exit Sub
                If docUpload9.PostedFile.ContentType = "image/jpeg" And docUpload9.PostedFile.ContentLength < 6000000 Then
                    If System.IO.File.Exists(str_file) Then
                        System.IO.File.Delete(str_file)
                    End If

                    docUpload9.PostedFile.SaveAs(str_file)
                    If System.IO.File.Exists(str_file) Then
                        Dim newstring As String = "~/freshydata/studdocument/" & TextPIN.Text & "_9.jpg"
                        ImageButton9.ImageUrl = newstring
                    Else
                        Dim newstring As String = "~/freshydata/studdocument/uploadjpg.jpg"
                        ImageButton9.ImageUrl = newstring
                    End If
                Else
                    Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload9.PostedFile.ContentLength.ToString() + " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands the current request to AdminF.aspx with Server.Transfer, so the browser address does
    ''' not change. It has no Handles clause and depends on markup wiring.
    ''' </summary>
    Protected Sub ButtonMain_Click(ByVal sender As Object, ByVal e As EventArgs)
        Server.Transfer("AdminF.aspx")
    End Sub


    ''' <summary>
    ''' Looks up the typed ID in the chosen level's student table and, when a row is found, passes
    ''' the stored PIN to ReloadData.
    ''' </summary>
    Protected Sub SearchPIN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SearchPIN.Click
        Dim FreshyFile, FreshyPass, FreshyTable, sql As String
        Dim myTable As DataTable
        Dim freshy4_form As freshy4dbform
        Dim item As Integer
        Dim strPin As String = TextPIN0.Text.ToString

        FreshyFile = ""
        FreshyPass = ""
        FreshyTable = ""
        item = RadioButtonMO.SelectedIndex
        ' Database file, password and table name all switch on the same index, so a Form 3 search
        ' never reads the Form 4 file.
        If item = 0 Then
            FreshyFile = "~/freshydata/databases/FreshyForm3.accdb"
            FreshyPass = "YOUR_FORM3_DB_PASSWORD"
            FreshyTable = "StudentF3"
        Else
            FreshyFile = "~/freshydata/databases/FreshyForm4.accdb"
            FreshyPass = "YOUR_FORM4_DB_PASSWORD"
            FreshyTable = "StudentF4"
        End If
        freshy4_form = New freshy4dbform(Server.MapPath(FreshyFile))
        freshy4_form.Password = FreshyPass
        ' Single quotes are doubled so that a quote in the input stays inside the literal, so
        ' "12'3" becomes '12''3'. The table name comes only from the two fixed choices above.
        sql = "select PIN,FirstName,LastName from " & FreshyTable & " WHERE PIN = '" & strPin.Replace("'", "''") & "';"

        myTable = freshy4_form.GetDataTable(sql, "Table1")

        ' The connection is closed in both branches before anything else runs, so ReloadData
        ' starts with this database released.
        If myTable.Rows.Count > 0 Then
            ' The PIN as stored in the table replaces the typed text before the reload.
            strPin = myTable.Rows(0)("PIN").ToString
            myTable = Nothing
            freshy4_form.CloseDB()
            ReloadData(strPin)
        Else
            myTable = Nothing
            freshy4_form.CloseDB()
            ' The alert quotes the PIN as the user typed it.
            Message(Me.Page, "ไม่พบนักเรียนหมายเลขประชาชน " & strPin & "\nตรวจสอบเลขประชาชนใหม่ ?")
        End If

    End Sub

    ''' <summary>
    ''' Uses the same lookup as SearchPIN_Click but matches first and last name exactly. When
    ''' several students share a name, only the first row returned is loaded.
    ''' </summary>
    Protected Sub SearchName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SearchName.Click
        Dim FreshyFile, FreshyPass, FreshyTable, sql As String
        Dim myTable As DataTable
        Dim freshy4_form As freshy4dbform
        Dim item As Integer
        ' "XXX" is replaced only when a row is found. The not-found branch never reads it.
        Dim strPin As String = "XXX"
        Dim strFirstName As String = TextFirstName0.Text.ToString
        Dim strLastName As String = TextLastName0.Text.ToString

        FreshyFile = ""
        FreshyPass = ""
        FreshyTable = ""
        item = RadioButtonMO.SelectedIndex
        If item = 0 Then
            FreshyFile = "~/freshydata/databases/FreshyForm3.accdb"
            FreshyPass = "YOUR_FORM3_DB_PASSWORD"
            FreshyTable = "StudentF3"
        Else
            FreshyFile = "~/freshydata/databases/FreshyForm4.accdb"
            FreshyPass = "YOUR_FORM4_DB_PASSWORD"
            FreshyTable = "StudentF4"
        End If
        freshy4_form = New freshy4dbform(Server.MapPath(FreshyFile))
        freshy4_form.Password = FreshyPass
        ' Both names are escaped by doubling quotes and are compared as whole values without Trim,
        ' so a stray space in either box makes the match fail.
        sql = "select PIN,FirstName,LastName from " & FreshyTable & " WHERE FirstName = '" & strFirstName.Replace("'", "''") & "' and LastName = '" & strLastName.Replace("'", "''") & "';"

        myTable = freshy4_form.GetDataTable(sql, "Table1")

        ' Only one match is needed to reload. Any further rows with the same name are ignored.
        If myTable.Rows.Count > 0 Then
            strPin = myTable.Rows(0)("PIN").ToString
            myTable = Nothing
            freshy4_form.CloseDB()
            ReloadData(strPin)
        Else
            myTable = Nothing
            freshy4_form.CloseDB()
            Message(Me.Page, "ไม่พบนักเรียนชื่อสกุล " & strFirstName & "  " & strLastName & "\nตรวจสอบเลขประชาชนใหม่ ?")
        End If

    End Sub


End Class
