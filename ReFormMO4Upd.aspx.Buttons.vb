Imports System.Drawing.Imaging
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb

Partial Public Class ReFormMO4Upd
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Reorders a date string whose year sits at positions 0–3, month at 5–6 and day at 8–9 into
    ''' day/month/year. For example, "2024-03-15" becomes "15/03/2024". Any input shorter than 10
    ''' characters makes Substring throw ArgumentOutOfRangeException. The characters at positions 4
    ''' and 7 are never read, so any separator works.
    ''' </summary>
    Function SwapDate(ByVal sDate As String) As String
        Dim sDateEng As String
        sDateEng = sDate.Substring(8, 2) + "/" + sDate.Substring(5, 2) + "/" + sDate.Substring(0, 4)
        Return sDateEng
    End Function

    ''' <summary>
    ''' Writes whatever AlertScript returns for the text straight into the page's response, so the
    ''' message goes out with the reply to the current request.
    ''' </summary>
    Private Sub Message(ByVal p As Page, ByVal str As String)
        p.Response.Write(AlertScript(str))
    End Sub

    ''' <summary>
    ''' Maps an applicant number and a slot index to an absolute file name
    ''' "&lt;pin&gt;_&lt;index&gt;.jpg" inside the studdocument folder. For example, pin
    ''' "1234567890123" and index 2 give "...\studdocument\1234567890123_2.jpg". It returns Nothing
    ''' when the pin contains a character not allowed in file names, or when the resolved file would
    ''' not sit directly in that folder. An empty pin passes both checks and yields
    ''' "_&lt;index&gt;.jpg".
    ''' </summary>
    Private Function StudDocumentFile(ByVal pin As String, ByVal index As Integer) As String
        Dim baseDir As String = System.IO.Path.GetFullPath(Server.MapPath("~/freshydata/studdocument/")).TrimEnd(System.IO.Path.DirectorySeparatorChar)
        If pin.IndexOfAny(System.IO.Path.GetInvalidFileNameChars()) >= 0 Then Return Nothing
        Dim fullName As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(baseDir, pin & "_" & index.ToString & ".jpg"))
        ' The comparison ignores case, so a folder that differs only in letter case still counts
        ' as the same directory.
        If Not String.Equals(System.IO.Path.GetDirectoryName(fullName), baseDir, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Return fullName
    End Function

    ''' <summary>
    ''' Looks up the applicant by national ID number and birthday in StudentF4. On a match it stores
    ''' the ID and xLevel in session and hands the request to ReFormMoXPdf.aspx; otherwise it shows
    ''' a not-found message. The birthday is matched as the exact text typed in TextBirthDay, so its
    ''' format must match the stored BIRTHDAY value.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '------ ใช้ การค้นหาเลขที่ผู้สมัครก่อน --------
        Dim vPIN As String, vBirthDay As String
        Dim fName As String = ""
        Dim lName As String = ""

        vPIN = TextPIN.Text.ToString
        vBirthDay = TextBirthDay.Text.ToString

        ' Or evaluates all three tests. Only emptiness and a length of exactly 13 are checked; the
        ' characters are not required to be digits.
        If vPIN = "" Or vBirthDay = "" Or vPIN.Length <> 13 Then
            Message(Me.Page, "บันทึกหมายเลขประชาชนหรือวันเดือนปีเกิดไม่ถูกต้อง...\nตรวจสอบข้อมูลใหม่ ?")
            Exit Sub
        End If

        Dim dbPWD, dbTable As String
        dbTable = "~/freshydata/databases/FreshyForm4.accdb"
        dbPWD = "<db-password>"

        Dim objDs As System.Data.DataTable
        Dim ObjConnection As System.Data.OleDb.OleDbConnection
        Dim OLEDBCommand As System.Data.OleDb.OleDbCommand
        Dim OLEDBReader As System.Data.OleDb.OleDbDataReader

        Dim Tname As String = "StudentF4"
        Dim Criteria As String
        ' Several columns are selected, but only column 0, the PIN, is read below.
        Criteria = "select PIN,PREFIX,FIRSTNAME,LASTNAME,Admit_Reform_Status,DATE_ReForm,DATE_Admit,Admit_ID from " & Tname &
            " Where PIN = ? and BIRTHDAY = ?"

        Dim dbName, dbConnect As String
        dbName = Server.MapPath(dbTable)
        dbConnect = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbName & ";Jet OLEDB:Database Password=" & dbPWD & ";Persist Security Info=False"
        ObjConnection = New System.Data.OleDb.OleDbConnection(dbConnect)
        OLEDBCommand = New System.Data.OleDb.OleDbCommand(Criteria, ObjConnection)
        ' OleDb binds "?" markers by position and ignores parameter names, so PIN must be added
        ' before BIRTHDAY to match the order in Criteria.
        OLEDBCommand.Parameters.AddWithValue("@PIN", vPIN)
        OLEDBCommand.Parameters.AddWithValue("@BIRTHDAY", vBirthDay)
        ObjConnection.Open()
        ' SingleRow lets the provider stop after one row, so if several rows share the same PIN
        ' and birthday, only the first returned is used.
        OLEDBReader = OLEDBCommand.ExecuteReader(CommandBehavior.SingleRow)

        ' The reader and connection are closed in both branches before any transfer or message,
        ' because Server.Transfer does not return to this method normally.
        If OLEDBReader.Read Then
            ' otherwise, read the relevant row of the MS Access database table 
            Session.Item("ssPIN") = OLEDBReader(0).ToString  ' บัตรประชาชน
            Session.Item("ssLevel") = xLevel
            OLEDBReader.Close()
            ObjConnection.Close()
            Server.Transfer("ReFormMoXPdf.aspx")
            Session.Remove("ssPIN")
            Session.Remove("ssLevel")
        Else
            OLEDBReader.Close()
            ObjConnection.Close()

            ' The typed ID and birthday are echoed back in the message so the applicant can see
            ' what was searched for.
            Message(Me.Page, "ยังไม่พบระเบียนข้อมูลการสมัครนักเรียนหมายเลขประชาชน " & vPIN & " วันเดือนปีเกิด " & vBirthDay & "\nโปรดตรวจสอบการรับสมัครหรือรอการอัพเดตข้อมูลจากทางโรงเรียน ?")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Builds a link to maptohome.aspx that carries two points. The first is taken from the School
    ''' table and the second from the coordinates typed on the page; the applicant's ID and names
    ''' are passed along with them. Nothing happens, and no message is shown, unless both coordinate
    ''' boxes hold non-blank text.
    ''' </summary>
    Protected Sub MapToHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapToHome.Click
        Dim dbTable, dbPWD, dbConnect, dbName, dbCommand As String
        ' The database file name is built from the current year plus 543. For example, in 2024 the
        ' file is freshy2567.accdb, so the file read changes when the year changes.
        dbTable = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
        dbPWD = "<db-password>@" & (Now.Year + 543).ToString

        Dim ObjDataAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim ObjConnection As System.Data.OleDb.OleDbConnection
        Dim ObjDataSet As System.Data.DataSet
        Dim objDr As System.Data.DataRow
        Dim vN1, vE1 As String

        ' Both boxes are trimmed before testing, so input made of spaces only counts as empty.
        If TextLatitude.Text.Trim <> "" And TextLongitude.Text.Trim <> "" Then

            dbName = Server.MapPath(dbTable)

            dbConnect = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbName & ";Jet OLEDB:Database Password=" & dbPWD & ";Persist Security Info=False"
            ObjConnection = New System.Data.OleDb.OleDbConnection(dbConnect)
            ' TOP 1 with ORDER BY SCH_ID picks the row with the lowest SCH_ID as the first point.
            dbCommand = "SELECT top 1 [SCH_ID], [SCH_NAME], [AREA_ID], [SCH_PROVINCE], [Latitude], [Longitude] FROM [School] ORDER BY [SCH_ID]"
            ObjDataAdapter = New System.Data.OleDb.OleDbDataAdapter(dbCommand, ObjConnection)
            ObjDataSet = New System.Data.DataSet
            ObjDataAdapter.Fill(ObjDataSet, "School")

            ' Rows(0) throws if the School table has no rows.
            objDr = ObjDataSet.Tables("School").Rows(0)
            ' Latitude and Longitude are converted to strings implicitly; a DBNull in either field
            ' would throw InvalidCastException.
            vN1 = objDr.Item("Latitude")
            vE1 = objDr.Item("Longitude")
            ObjDataSet.Clear()
            ObjConnection.Close()

            ' The school coordinates are inserted as read, while the other five values go through
            ' UrlEncode. Response.Redirect ends the request here.
            Response.Redirect( _
                    "maptohome.aspx?" & _
                    "C=" & Server.UrlEncode(TextPIN.Text.Trim) & _
                    "&S=" & Server.UrlEncode(TextFirstName.Text.Trim) & _
                    "&R=" & Server.UrlEncode(TextLastName.Text.Trim) & _
                    "&N1=" & vN1 & "&E1=" & vE1 & _
                    "&N2=" & Server.UrlEncode(TextLatitude.Text.Trim) & _
                    "&E2=" & Server.UrlEncode(TextLongitude.Text.Trim))
        End If
    End Sub

    ''' <summary>
    ''' Handles document slot 1; handlers 2 to 9 repeat the same steps. A file must be chosen, its
    ''' name must end in "jpg" in any letter case, its reported content type must be image/jpeg, and
    ''' it must be under 6,000,000 bytes. The file is then saved as "&lt;RecoPIN&gt;_1.jpg" and
    ''' ImageButton1 is pointed at it.
    ''' </summary>
    Protected Sub btnUpload1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' And and AndAlso share one precedence level and group left to right. HasFile and the
        ' length test are evaluated together, then AndAlso skips Substring when the name has 3
        ' characters or fewer. For "scan.jpg" (length 8), Substring(5, 3) gives "jpg"; "scan.jpeg"
        ' ends in "peg" and is ignored without a message.
        If docUpload1.HasFile And docUpload1.PostedFile.FileName.Length > 3 AndAlso docUpload1.PostedFile.FileName.Substring(docUpload1.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            ' Concatenating with "" turns a missing RecoPIN session value into an empty string
            ' rather than Nothing.
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 1)
            ' A name rejected by StudDocumentFile ends the handler silently, with no message to
            ' the user.
            If imageFile Is Nothing Then
                Exit Sub
            End If

            ' The size bound is strict: 5,999,999 bytes are accepted and 6,000,000 are not. The
            ' failure message is shown only when the extension test passed but the type or size
            ' test failed, and it reports the received byte count.
            If docUpload1.PostedFile.ContentType = "image/jpeg" And docUpload1.PostedFile.ContentLength < 6000000 Then ' 6 meg
                ' The previous upload for this slot is removed first, so the slot never keeps an
                ' older image under the same name.
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload1.PostedFile.SaveAs(imageFile)
                ' The image is shown only if the file is really on disk after SaveAs; otherwise
                ' the placeholder uploadjpg.jpg is shown.
                If File.Exists(imageFile) Then
                    ' This virtual path repeats the naming rule of StudDocumentFile, pin then
                    ' "_1.jpg", so it points at the file just saved.
                    ImageButton1.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_1.jpg"
                Else
                    ImageButton1.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload1.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 2: same steps as btnUpload1_Click, writing "&lt;RecoPIN&gt;_2.jpg" and updating
    ''' ImageButton2.
    ''' </summary>
    Protected Sub btnUpload2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If docUpload2.HasFile And docUpload2.PostedFile.FileName.Length > 3 AndAlso docUpload2.PostedFile.FileName.Substring(docUpload2.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 2)
            If imageFile Is Nothing Then
                Exit Sub
            End If

            If docUpload2.PostedFile.ContentType = "image/jpeg" And docUpload2.PostedFile.ContentLength < 6000000 Then ' 6 meg
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload2.PostedFile.SaveAs(imageFile)
                If File.Exists(imageFile) Then
                    ' The "_2" suffix here must match index 2 passed to StudDocumentFile, or the
                    ' button would show a different file.
                    ImageButton2.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_2.jpg"
                Else
                    ImageButton2.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload2.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 3: same steps as btnUpload1_Click, writing "&lt;RecoPIN&gt;_3.jpg" and updating
    ''' ImageButton3.
    ''' </summary>
    Protected Sub btnUpload3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If docUpload3.HasFile And docUpload3.PostedFile.FileName.Length > 3 AndAlso docUpload3.PostedFile.FileName.Substring(docUpload3.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 3)
            If imageFile Is Nothing Then
                Exit Sub
            End If

            If docUpload3.PostedFile.ContentType = "image/jpeg" And docUpload3.PostedFile.ContentLength < 6000000 Then ' 6 meg
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload3.PostedFile.SaveAs(imageFile)
                If File.Exists(imageFile) Then
                    ImageButton3.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_3.jpg"
                Else
                    ImageButton3.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload3.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 4: same steps as btnUpload1_Click, writing "&lt;RecoPIN&gt;_4.jpg" and updating
    ''' ImageButton4.
    ''' </summary>
    Protected Sub btnUpload4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If docUpload4.HasFile And docUpload4.PostedFile.FileName.Length > 3 AndAlso docUpload4.PostedFile.FileName.Substring(docUpload4.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 4)
            If imageFile Is Nothing Then
                Exit Sub
            End If

            If docUpload4.PostedFile.ContentType = "image/jpeg" And docUpload4.PostedFile.ContentLength < 6000000 Then ' 6 meg
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload4.PostedFile.SaveAs(imageFile)
                If File.Exists(imageFile) Then
                    ImageButton4.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_4.jpg"
                Else
                    ImageButton4.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload4.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 5: same steps as btnUpload1_Click, writing "&lt;RecoPIN&gt;_5.jpg" and updating
    ''' ImageButton5.
    ''' </summary>
    Protected Sub btnUpload5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If docUpload5.HasFile And docUpload5.PostedFile.FileName.Length > 3 AndAlso docUpload5.PostedFile.FileName.Substring(docUpload5.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 5)
            If imageFile Is Nothing Then
                Exit Sub
            End If

            If docUpload5.PostedFile.ContentType = "image/jpeg" And docUpload5.PostedFile.ContentLength < 6000000 Then ' 6 meg
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload5.PostedFile.SaveAs(imageFile)
                If File.Exists(imageFile) Then
                    ImageButton5.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_5.jpg"
                Else
                    ImageButton5.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload5.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 6: same steps as btnUpload1_Click, writing "&lt;RecoPIN&gt;_6.jpg" and updating
    ''' ImageButton6.
    ''' </summary>
    Protected Sub btnUpload6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If docUpload6.HasFile And docUpload6.PostedFile.FileName.Length > 3 AndAlso docUpload6.PostedFile.FileName.Substring(docUpload6.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 6)
            If imageFile Is Nothing Then
                Exit Sub
            End If

            If docUpload6.PostedFile.ContentType = "image/jpeg" And docUpload6.PostedFile.ContentLength < 6000000 Then ' 6 meg
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload6.PostedFile.SaveAs(imageFile)
                If File.Exists(imageFile) Then
                    ImageButton6.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_6.jpg"
                Else
                    ImageButton6.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload6.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 7: same steps as btnUpload1_Click, writing "&lt;RecoPIN&gt;_7.jpg" and updating
    ''' ImageButton7.
    ''' </summary>
    Protected Sub btnUpload7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If docUpload7.HasFile And docUpload7.PostedFile.FileName.Length > 3 AndAlso docUpload7.PostedFile.FileName.Substring(docUpload7.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 7)
            If imageFile Is Nothing Then
                Exit Sub
            End If

            If docUpload7.PostedFile.ContentType = "image/jpeg" And docUpload7.PostedFile.ContentLength < 6000000 Then ' 6 meg
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload7.PostedFile.SaveAs(imageFile)
                If File.Exists(imageFile) Then
                    ImageButton7.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_7.jpg"
                Else
                    ImageButton7.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload7.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 8: same steps as btnUpload1_Click, writing "&lt;RecoPIN&gt;_8.jpg" and updating
    ''' ImageButton8.
    ''' </summary>
    Protected Sub btnUpload8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If docUpload8.HasFile And docUpload8.PostedFile.FileName.Length > 3 AndAlso docUpload8.PostedFile.FileName.Substring(docUpload8.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 8)
            If imageFile Is Nothing Then
                Exit Sub
            End If

            If docUpload8.PostedFile.ContentType = "image/jpeg" And docUpload8.PostedFile.ContentLength < 6000000 Then ' 6 meg
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload8.PostedFile.SaveAs(imageFile)
                If File.Exists(imageFile) Then
                    ImageButton8.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_8.jpg"
                Else
                    ImageButton8.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload8.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 9: same steps as btnUpload1_Click, writing "&lt;RecoPIN&gt;_9.jpg" and updating
    ''' ImageButton9.
    ''' </summary>
    Protected Sub btnUpload9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If docUpload9.HasFile And docUpload9.PostedFile.FileName.Length > 3 AndAlso docUpload9.PostedFile.FileName.Substring(docUpload9.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            Dim imageFile As String = ""
            imageFile = StudDocumentFile(Session("RecoPIN") & "", 9)
            If imageFile Is Nothing Then
                Exit Sub
            End If

            If docUpload9.PostedFile.ContentType = "image/jpeg" And docUpload9.PostedFile.ContentLength < 6000000 Then ' 6 meg
                If File.Exists(imageFile) Then
                    File.Delete(imageFile)
                End If
                docUpload9.PostedFile.SaveAs(imageFile)
                If File.Exists(imageFile) Then
                    ' Each slot index from 1 to 9 maps to one ImageButton and one file suffix;
                    ' adding a slot means keeping all three in step.
                    ImageButton9.ImageUrl = "~/freshydata/studdocument/" & Session("RecoPIN") & "_9.jpg"
                Else
                    ImageButton9.ImageUrl = "~/freshydata/studdocument/uploadjpg.jpg"
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " & docUpload9.PostedFile.ContentLength.ToString & " Bytes." & "\nลองส่งภาพใหม่อีกครั้ง !")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns to the sign-in page with a server-side transfer, so the browser's address bar still
    ''' shows this page.
    ''' </summary>
    Protected Sub ButtonMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Server.Transfer("ReFormMO4N.aspx")
    End Sub

    '-------------- Image Button Click - Enlarge ----------
    Protected Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        ' The caption joins the slot's label text, a fixed word and the applicant's trimmed first
        ' and last names.
        Dim strCaption As String
        strCaption = lblUpload1.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        ' The caption and the image's "~/" virtual path are appended to the query string as they
        ' stand, as H and I.
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton1.ImageUrl)
    End Sub

    ''' <summary>
    ''' Same as ImageButton1_Click, using lblUpload2 and ImageButton2's current image.
    ''' </summary>
    Protected Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCaption As String
        strCaption = lblUpload2.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton2.ImageUrl)
    End Sub

    ''' <summary>
    ''' Same as ImageButton1_Click, using lblUpload3 and ImageButton3's current image.
    ''' </summary>
    Protected Sub ImageButton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCaption As String
        strCaption = lblUpload3.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton3.ImageUrl)
    End Sub

    ''' <summary>
    ''' Same as ImageButton1_Click, using lblUpload4 and ImageButton4's current image.
    ''' </summary>
    Protected Sub ImageButton4_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCaption As String
        strCaption = lblUpload4.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton4.ImageUrl)
    End Sub

    ''' <summary>
    ''' Same as ImageButton1_Click, using lblUpload5 and ImageButton5's current image.
    ''' </summary>
    Protected Sub ImageButton5_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCaption As String
        strCaption = lblUpload5.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton5.ImageUrl)
    End Sub

    ''' <summary>
    ''' Same as ImageButton1_Click, using lblUpload6 and ImageButton6's current image.
    ''' </summary>
    Protected Sub ImageButton6_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCaption As String
        strCaption = lblUpload6.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton6.ImageUrl)
    End Sub

    ''' <summary>
    ''' Same as ImageButton1_Click, using lblUpload7 and ImageButton7's current image.
    ''' </summary>
    Protected Sub ImageButton7_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCaption As String
        strCaption = lblUpload7.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton7.ImageUrl)
    End Sub

    ''' <summary>
    ''' Same as ImageButton1_Click, using lblUpload8 and ImageButton8's current image.
    ''' </summary>
    Protected Sub ImageButton8_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCaption As String
        strCaption = lblUpload8.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton8.ImageUrl)
    End Sub

    ''' <summary>
    ''' Same as ImageButton1_Click, using lblUpload9 and ImageButton9's current image.
    ''' </summary>
    Protected Sub ImageButton9_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        Dim strCaption As String
        strCaption = lblUpload9.Text + " ของ" + TextFirstName.Text.Trim + " " + TextLastName.Text.Trim
        Response.Redirect("FreshyPhotoC.aspx?H=" & strCaption & "&I=" & ImageButton9.ImageUrl)
    End Sub

    ''' <summary>
    ''' Marks the applicant's row as confirmed by setting Admit_Web to True, and stamps the time and
    ''' client address on the row whose Admit_Counter equals the Admit_Counter control's text. It
    ''' then shows a result message and transfers back to the sign-in page. ButtonNoConfirm_Click
    ''' runs the same update with False.
    ''' </summary>
    Protected Sub ButtonConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strSQL As String = ""
        '-- Get Visitor’s IP address --
        Dim clientIp As String = "xxx.xxx.xxx.xxx"
        ' The forwarded header is preferred over the connection's own address, so the placeholder
        ' start value is always replaced.
        clientIp = Request.ServerVariables("HTTP_X_FORWARDED_FOR")

        ' In VB, comparing with "" is true for both Nothing and an empty string, so a missing
        ' header also falls back to REMOTE_ADDR.
        If clientIp = "" Then
            'Retrieve the IP from ServerVariables if the HTTP_X_FORWARD_FOR empty
            clientIp = Request.ServerVariables("REMOTE_ADDR")
        End If

        Dim db As freshy4dbform
        db = New freshy4dbform(Server.MapPath(FormDataBase))
        db.Password = FormPassword
        '-- Create Update SQL String ---
        strSQL = "Update " & FormTable & " Set Admit_Web=@P1,UpdateTime=@P2,ClientIP=@P3 Where Admit_Counter=@P4"

        Dim cmd As OleDbCommand
        cmd = db.CreateCommand(strSQL)
        db.CreateParameter(cmd, "BTTI")
        '-- Set data (@Pi ) can be used in any order 
        cmd.Parameters("@P1").Value = True
        ' The timestamp is day/month/year with the year plus 543, then the time as "HH:mm ss",
        ' with a space rather than a colon before the seconds. For example, 5 March 2024 at
        ' 14:07:09 gives "05/03/2567 14:07 09"; digit2 leaves the four-digit year unchanged.
        cmd.Parameters("@P2").Value = (digit2(Now.Day) + "/" + digit2(Now.Month) + "/" + digit2(Now.Year + 543) + " " + Date.Now.ToString("HH:mm ss"))
        cmd.Parameters("@P3").Value = clientIp
        ' The row is chosen by the text of the Admit_Counter control, so that control must already
        ' hold the applicant's counter when the button is pressed.
        cmd.Parameters("@P4").Value = Admit_Counter.Text.ToString

        Dim err As Integer
        err = db.Execute(cmd)
        ' Only -1 from Execute takes the failure branch; any other return, including zero rows
        ' updated, takes the success branch.
        If err = -1 Then
            Message(Me.Page, "ไม่สามารถบันทึกยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง  [" _
                & DropPrefix.Text.ToString + TextFirstName.Text.ToString + "  " + TextLastName.Text.ToString + "]" + "\nตรวจสอบข้อมูล")
        Else
            Message(Me.Page, "ยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง  [" _
                            & TextPIN.Text.ToString + "]" + "\n" _
                            & DropPrefix.Text.ToString + TextFirstName.Text.ToString + "  " + TextLastName.Text.ToString + "\nคณะกรรมการจะตรวจสอบข้อมูลและหลักฐานการสมัครของนักเรียน" _
                            & "\nติดตามผลการตรวจสอบได้จาก[ตรวจสอบรายช่ือ] และ [พิมพ์บัตรเข้าสอบ]" _
                            & "\n***คำเตือน:การสมัครเข้าสิ้นสุดเมื่อสามารถพิมพ์บัตรเข้าสอบได้***")
        End If
        ' The transfer runs whether the update succeeded or not, so the result message goes out
        ' together with the sign-in page.
        Server.Transfer("ReFormMO4N.aspx")
    End Sub

    ''' <summary>
    ''' Withdraws the confirmation. It is the same update as ButtonConfirm_Click with Admit_Web set
    ''' to False, followed by its own messages and the same transfer back to sign-in.
    ''' </summary>
    Protected Sub ButtonNoConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strSQL As String = ""
        '-- Get Visitor’s IP address --
        Dim clientIp As String = "xxx.xxx.xxx.xxx"
        clientIp = Request.ServerVariables("HTTP_X_FORWARDED_FOR")

        If clientIp = "" Then
            'Retrieve the IP from ServerVariables if the HTTP_X_FORWARD_FOR empty
            clientIp = Request.ServerVariables("REMOTE_ADDR")
        End If

        Dim db As freshy4dbform
        db = New freshy4dbform(Server.MapPath(FormDataBase))
        db.Password = FormPassword
        '-- Create Update SQL String ---
        strSQL = "Update " & FormTable & " Set Admit_Web=@P1,UpdateTime=@P2,ClientIP=@P3 Where Admit_Counter=@P4"

        Dim cmd As OleDbCommand
        cmd = db.CreateCommand(strSQL)
        db.CreateParameter(cmd, "BTTI")
        '-- Set data (@Pi ) can be used in any order 
        cmd.Parameters("@P1").Value = False
        ' Same timestamp format as in ButtonConfirm_Click, for example "05/03/2567 14:07 09".
        cmd.Parameters("@P2").Value = (digit2(Now.Day) + "/" + digit2(Now.Month) + "/" + digit2(Now.Year + 543) + " " + Date.Now.ToString("HH:mm ss"))
        cmd.Parameters("@P3").Value = clientIp
        cmd.Parameters("@P4").Value = Admit_Counter.Text.ToString

        Dim err As Integer
        err = db.Execute(cmd)
        ' As in ButtonConfirm_Click, only -1 counts as failure.
        If err = -1 Then
            Message(Me.Page, "ไม่สามารถยกเลิกยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง  [" _
                & DropPrefix.Text.ToString + TextFirstName.Text.ToString + "  " + TextLastName.Text.ToString + "]" + "\nตรวจสอบข้อมูล")
        Else
            Message(Me.Page, "ยกเลิกยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง" + "\n[" _
                            & TextPIN.Text.ToString + "]" + "\n" _
                            & DropPrefix.Text.ToString + TextFirstName.Text.ToString + "  " + TextLastName.Text.ToString + "]" _
                            & "\n***เรียบร้อยแล้ว ท่านสามารถกลับยืนยันใหม่ได้อีกก่อนการสมัครจะสิ้นสุดลง***")
        End If
        Server.Transfer("ReFormMO4N.aspx")
    End Sub

    ''' <summary>
    ''' Left-pads with one "0" when the value is below 10: 7 gives "07" and 12 gives "12". Values of
    ''' 10 or more are returned in full, so 2567 stays "2567". A negative value such as -3 also gets
    ''' the prefix and becomes "0-3".
    ''' </summary>
    Function digit2(ByVal n2 As Integer) As String

        If n2 < 10 Then
            digit2 = "0" & n2.ToString
        Else
            digit2 = n2.ToString
        End If

    End Function

End Class
