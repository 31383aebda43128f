' Lets an administrator find one student row in the xStudent3 or xStudent4 table of the yearly
' database, show it on a large form, edit it and write it back. It also stores up to nine JPEG
' document images per student and opens map, PDF and image pages. RadioButtonMO is the state every
' handler reads: it picks the table, the code lists and the document names. A search (by PIN, by
' name or from DropPIN) ends in ReloadData, which fills the form and sets tID and TextPIN. Saving
' uses tID as the row key, and the uploads use TextPIN as the file name, so a record must be
' loaded before either acts on a student. ButtonSave_Click writes the form back through an
' 85-parameter UPDATE after CheckBlankData passes.
Imports System.Web
Imports System.Web.Mail
Imports System.IO
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls


Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Web.UI.WebControls.WebControl

Partial Class _AdminF3
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Sends the browser to maptohome.aspx with two points: the school (N1/E1), taken from the
    ''' School table, and the student's home (N2/E2), taken from the form boxes.
    ''' </summary>
    Protected Sub MapToHome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MapToHome.Click
        ' The database file carries the year plus 543 in its name, so 2024 opens freshy2567.accdb;
        ' a new year points at a new file without any code change.
        Dim MDB_PATH As String = "~/freshydata/databases/freshy" + (Now.Year + 543).ToString() + ".accdb"
        ' The password ends with the same year number as the file name, so the two always change
        ' together.
        Dim MDB_PASS As String = "DB_PASSWORD_PLACEHOLDER" + (Now.Year + 543).ToString()
        '-------------------------------------------
        '-----With EXPLICIT MDB_PATH
        Dim sSql, dbConnString, sMDB_PATH As String
        Dim dbConnection As OleDbConnection
        Dim dbCommand As OleDbDataAdapter
        Dim DS As DataSet
        Dim DR As DataRow
        Dim sLatit1, sLongt1 As String
        ' Both home coordinates are needed for the map; if either box is blank, nothing happens
        ' and the page simply posts back.
        If TextLatitude.Text.Trim() = "" Or TextLongitude.Text.Trim() = "" Then Exit Sub
        sMDB_PATH = Server.MapPath(MDB_PATH)
        dbConnString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + sMDB_PATH + ";" + _
                 "Jet OLEDB:Database Password=" + MDB_PASS + ";Persist Security Info=False"
        dbConnection = New OleDbConnection(dbConnString)
        ' Only the first School row by SCH_ID is read. Its Latitude and Longitude become the
        ' school end of the route, whatever else the table holds.
        sSql = "SELECT top 1 [SCH_ID], [SCH_NAME], [AREA_ID], [SCH_PROVINCE], [Latitude], [Longitude] FROM [School] ORDER BY [SCH_ID]"
        dbCommand = New OleDbDataAdapter(sSql, dbConnection)
        DS = New DataSet()
        ' Fill opens the closed connection itself and closes it again, so no explicit Open call is
        ' needed.
        dbCommand.Fill(DS, "School")
        ' Row 0 is taken without a count check, so the School table must hold at least one row.
        DR = DS.Tables("School").Rows(0)
        sLatit1 = DR("Latitude")
        sLongt1 = DR("Longitude")
        ' The coordinates are already copied into strings, so the DataSet can be emptied before
        ' the redirect.
        DS.Clear()
        dbConnection.Close() : dbConnection = Nothing
        ' The PIN and the names go as C, S and R, and the student's coordinates are URL-encoded.
        ' The school values go in as read from the table.
        Response.Redirect("maptohome.aspx?C=" + Server.UrlEncode(TextPIN.Text.Trim) + "&S=" + Server.UrlEncode(TextFirstName.Text.Trim) + "&R=" + Server.UrlEncode(TextLastName.Text.Trim) + "&N1=" + sLatit1 + "&E1=" + sLongt1 + "&N2=" + Server.UrlEncode(TextLatitude.Text.Trim) + "&E2=" + Server.UrlEncode(TextLongitude.Text.Trim))
    End Sub

    ''' <summary>
    ''' Slot 1 of the nine document uploads. Every slot follows the same steps, differing only in
    ''' its control numbers and the "_n.jpg" suffix. The steps are: check the extension, confine the
    ''' path, check the type and size, replace any old file, then point the slot's ImageButton at
    ''' the result.
    ''' </summary>
    Protected Sub btnUpload1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload1.Click
        ' The extension test is on the last three characters, lowercased. So "scan.JPG" passes but
        ' "scan.jpeg" ends in "peg" and is skipped silently, with no message.
        Dim fullFilePath As String
        If docUpload1.HasFile = True And docUpload1.PostedFile.FileName.Length > 3 AndAlso docUpload1.PostedFile.FileName.Substring(docUpload1.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            ' TextPIN is the box ReloadData fills, not the search box TextPIN0. With TextPIN empty
            ' the saved name is just "_1.jpg".
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_1.jpg")
            ' Refuses any path that does not land directly in the studdocument folder. A PIN
            ' containing "..\" or a subfolder would otherwise move the file elsewhere.
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            ' The type comes from the browser's report and must be exactly image/jpeg. The length
            ' must stay under 6,000,000 bytes, so a 6,000,000-byte file already fails and gets the
            ' message with its size.
            If docUpload1.PostedFile.ContentType = "image/jpeg" And docUpload1.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    ' Any older image of this slot and PIN is deleted before saving, so the slot
                    ' holds only the latest upload.
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload1.PostedFile.SaveAs(fullFilePath)
                ' The file's existence after SaveAs decides the preview. The saved image is shown
                ' if it exists, and the shared uploadjpg.jpg placeholder if it does not.
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_1.jpg"
                    ImageButton1.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton1.ImageUrl = stemp
                End If
            Else
                ' A failed type or size check only shows an alert with the received byte count; no
                ' file on disk is touched.
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload1.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 2: the same steps as slot 1, saving as PIN_2.jpg and showing the result in
    ''' ImageButton2.
    ''' </summary>
    Protected Sub btnUpload2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload2.Click
        Dim fullFilePath As String
        ' As in slot 1, only names ending in jpg, in any letter case, get past this test.
        If docUpload2.HasFile = True And docUpload2.PostedFile.FileName.Length > 3 AndAlso docUpload2.PostedFile.FileName.Substring(docUpload2.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_2.jpg")
            ' The same folder confinement as slot 1, applied to the "_2.jpg" path.
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            If docUpload2.PostedFile.ContentType = "image/jpeg" And docUpload2.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload2.PostedFile.SaveAs(fullFilePath)
                ' The preview falls back to the placeholder when the saved file cannot be found.
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_2.jpg"
                    ImageButton2.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton2.ImageUrl = stemp
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload2.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 3: the same steps, with the file name PIN_3.jpg and the preview in ImageButton3.
    ''' </summary>
    Protected Sub btnUpload3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload3.Click
        Dim fullFilePath As String
        If docUpload3.HasFile = True And docUpload3.PostedFile.FileName.Length > 3 AndAlso docUpload3.PostedFile.FileName.Substring(docUpload3.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_3.jpg")
            ' The path is checked before any delete, so a path outside the folder cannot even
            ' remove a file.
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            ' The limit is the same for every slot: image/jpeg, under 6,000,000 bytes.
            If docUpload3.PostedFile.ContentType = "image/jpeg" And docUpload3.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload3.PostedFile.SaveAs(fullFilePath)
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_3.jpg"
                    ImageButton3.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton3.ImageUrl = stemp
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload3.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 4 (PIN_4.jpg, ImageButton4). It carries no Handles clause, so the button must name it
    ''' as its click handler in the markup.
    ''' </summary>
    Protected Sub btnUpload4_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        If docUpload4.HasFile = True And docUpload4.PostedFile.FileName.Length > 3 AndAlso docUpload4.PostedFile.FileName.Substring(docUpload4.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_4.jpg")
            ' A path that fails the folder check ends the handler without any message.
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            If docUpload4.PostedFile.ContentType = "image/jpeg" And docUpload4.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload4.PostedFile.SaveAs(fullFilePath)
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_4.jpg"
                    ImageButton4.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton4.ImageUrl = stemp
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload4.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 5 (PIN_5.jpg, ImageButton5). Like slot 4, it is wired by name from the markup rather
    ''' than by Handles.
    ''' </summary>
    Protected Sub btnUpload5_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        If docUpload5.HasFile = True And docUpload5.PostedFile.FileName.Length > 3 AndAlso docUpload5.PostedFile.FileName.Substring(docUpload5.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_5.jpg")
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            ' An image of 5,999,999 bytes passes, while 6,000,000 bytes fails.
            If docUpload5.PostedFile.ContentType = "image/jpeg" And docUpload5.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload5.PostedFile.SaveAs(fullFilePath)
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_5.jpg"
                    ImageButton5.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton5.ImageUrl = stemp
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload5.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 6 (PIN_6.jpg, ImageButton6).
    ''' </summary>
    Protected Sub btnUpload6_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        If docUpload6.HasFile = True And docUpload6.PostedFile.FileName.Length > 3 AndAlso docUpload6.PostedFile.FileName.Substring(docUpload6.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_6.jpg")
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            If docUpload6.PostedFile.ContentType = "image/jpeg" And docUpload6.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload6.PostedFile.SaveAs(fullFilePath)
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_6.jpg"
                    ImageButton6.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton6.ImageUrl = stemp
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload6.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 7 (PIN_7.jpg, ImageButton7).
    ''' </summary>
    Protected Sub btnUpload7_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        If docUpload7.HasFile = True And docUpload7.PostedFile.FileName.Length > 3 AndAlso docUpload7.PostedFile.FileName.Substring(docUpload7.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_7.jpg")
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            If docUpload7.PostedFile.ContentType = "image/jpeg" And docUpload7.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload7.PostedFile.SaveAs(fullFilePath)
                ' If the file is missing after SaveAs, the slot shows the placeholder rather than
                ' a broken link.
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_7.jpg"
                    ImageButton7.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton7.ImageUrl = stemp
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload7.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 8 (PIN_8.jpg, ImageButton8).
    ''' </summary>
    Protected Sub btnUpload8_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        If docUpload8.HasFile = True And docUpload8.PostedFile.FileName.Length > 3 AndAlso docUpload8.PostedFile.FileName.Substring(docUpload8.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_8.jpg")
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            If docUpload8.PostedFile.ContentType = "image/jpeg" And docUpload8.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload8.PostedFile.SaveAs(fullFilePath)
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_8.jpg"
                    ImageButton8.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton8.ImageUrl = stemp
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload8.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slot 9 (PIN_9.jpg, ImageButton9), the last of the nine, matching lblUpload9's document name.
    ''' </summary>
    Protected Sub btnUpload9_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        If docUpload9.HasFile = True And docUpload9.PostedFile.FileName.Length > 3 AndAlso docUpload9.PostedFile.FileName.Substring(docUpload9.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            '---------file name for save path and db
            fullFilePath = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_9.jpg")
            If Not IsInStudDocumentFolder(fullFilePath) Then Exit Sub
            If docUpload9.PostedFile.ContentType = "image/jpeg" And docUpload9.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFilePath) = True Then
                    System.IO.File.Delete(fullFilePath)
                End If
                '-----------------------
                docUpload9.PostedFile.SaveAs(fullFilePath)
                ' The preview reflects the disk after the save, not the upload result itself.
                If System.IO.File.Exists(fullFilePath) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_9.jpg"
                    ImageButton9.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton9.ImageUrl = stemp
                End If
            Else
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload9.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub


    ''' <summary>
    ''' Leaves for AdminF.aspx on the server side; the browser's address stays on this page.
    ''' </summary>
    Protected Sub ButtonMain_Click(ByVal sender As Object, ByVal e As EventArgs)
        Server.Transfer("AdminF.aspx")
    End Sub

    ''' <summary>
    ''' Returns True only when the file's own directory, made absolute, equals the studdocument
    ''' folder, compared ignoring case. For example, "...\studdocument\123_1.jpg" passes. But
    ''' "...\studdocument\x\123_1.jpg" and "...\freshydata\123_1.jpg" both give a different
    ''' directory and fail.
    ''' </summary>
    Private Function IsInStudDocumentFolder(ByVal fullFilePath As String) As Boolean
        ' Trailing separators are trimmed because GetDirectoryName returns the folder without one;
        ' otherwise the two strings would never be equal.
        Dim baseDir As String = System.IO.Path.GetFullPath(Server.MapPath("~/freshydata/studdocument/")).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar)
        Dim fileDir As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(fullFilePath))
        Return String.Equals(baseDir, fileDir, StringComparison.OrdinalIgnoreCase)
    End Function


    ''' <summary>
    ''' Looks up the PIN typed in TextPIN0 in the table of the chosen level. On a hit it hands the
    ''' table's own PIN to ReloadData; on a miss it alerts and leaves the form as it was.
    ''' </summary>
    Protected Sub SearchPIN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SearchPIN.Click
        Dim DT As DataTable

        Dim myDatabaseNAME As String
        Dim myDatabasePassword As String
        Dim myDatabaseTABLE As String
        Dim RowSelect As Integer


        Dim sPIN As String = TextPIN0.Text.ToString


        myDatabaseNAME = ""
        myDatabasePassword = ""
        myDatabaseTABLE = ""


        ' Index 0 selects xStudent3, and any other index selects xStudent4; both live in the same
        ' FreshDataBase file with the same password.
        RowSelect = RadioButtonMO.SelectedIndex
        If RowSelect = 0 Then
            '---ปีการศึกษาเลือก MO3
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent3"
        Else
            '---ปีการศึกษาเลือก MO4
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent4"
        End If
        Dim FreshyDB As New freshy4dbform(Server.MapPath(myDatabaseNAME))
        FreshyDB.Password = myDatabasePassword
        ' Each quote in the PIN is doubled, so it stays inside the SQL string literal; for
        ' example, 12'3 becomes '12''3'.
        Dim SqlString As String = "select PIN,FirstName,LastName from " & myDatabaseTABLE & " WHERE PIN = '" & sPIN.Replace("'", "''") & "';"
        DT = FreshyDB.GetDataTable(SqlString, "Table1")
        ' More than one matching row still loads only the first.
        If DT.Rows.Count > 0 Then
            sPIN = DT.Rows(0).Item("PIN").ToString
            DT = Nothing
            FreshyDB.CloseDB()
            ' The PIN handed on comes from the table itself, so ReloadData's own query for it
            ' finds a row.
            ReloadData(sPIN)
        Else
            DT = Nothing
            FreshyDB.CloseDB()
            Message(Me.Page, "ไม่พบนักเรียนหมายเลขประชาชน " & sPIN & "\nตรวจสอบเลขประชาชนใหม่ ?")
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' The same as SearchPIN_Click, but matching the first and last names exactly as typed in
    ''' TextFirstName0 and TextLastName0.
    ''' </summary>
    Protected Sub SearchName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SearchName.Click

        ' "XXX" is only a starting value; it is replaced by the found PIN before ReloadData runs,
        ' and is never used on a miss.
        Dim sPIN As String = "XXX"
        '--------------------------
        Dim DT As DataTable

        Dim myDatabaseNAME As String
        Dim myDatabasePassword As String
        Dim myDatabaseTABLE As String
        Dim RowSelect As Integer

        '-------------------------------------------
        Dim sFirstName As String = TextFirstName0.Text.ToString
        Dim sLastName As String = TextLastName0.Text.ToString
        '---------------------------------------------

        myDatabaseNAME = ""
        myDatabasePassword = ""
        myDatabaseTABLE = ""


        RowSelect = RadioButtonMO.SelectedIndex
        If RowSelect = 0 Then
            '---ปีการศึกษาเลือก MO3
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent3"
        Else
            '---ปีการศึกษาเลือก MO4
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent4"
        End If
        Dim FreshyDB As New freshy4dbform(Server.MapPath(myDatabaseNAME))
        FreshyDB.Password = myDatabasePassword
        ' Both names must match in full, with quotes doubled as in the PIN search. Extra spaces
        ' around a name make it miss.
        Dim SqlString As String = "select PIN,FirstName,LastName from " & myDatabaseTABLE & " WHERE FirstName = '" & sFirstName.Replace("'", "''") & "' and LastName = '" & sLastName.Replace("'", "''") & "';"
        DT = FreshyDB.GetDataTable(SqlString, "Table1")
        ' When several students share both names, only the first row returned is loaded.
        If DT.Rows.Count > 0 Then
            sPIN = DT.Rows(0).Item("PIN").ToString
            DT = Nothing
            FreshyDB.CloseDB()
            ReloadData(sPIN)
        Else
            DT = Nothing
            FreshyDB.CloseDB()
            Message(Me.Page, "ไม่พบนักเรียนชื่อสกุล " + sFirstName + "  " + sLastName + "\nตรวจสอบเลขประชาชนใหม่ ?")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Loads every column of the row with this PIN into the form, then refreshes the images. It
    ''' sets tID, the key ButtonSave_Click updates, and enables both save buttons. All three callers
    ''' pass a PIN taken from the table, so Rows(0) exists.
    ''' </summary>
    Protected Sub ReloadData(ByVal txtPIN As String)
        Dim DT As DataTable
        Dim DR As DataRow

        Dim sPathJPG As String

        Dim myDatabaseNAME As String
        Dim myDatabasePassword As String
        Dim myDatabaseTABLE As String
        Dim RowSelect As Integer

        myDatabaseNAME = ""
        myDatabasePassword = ""
        myDatabaseTABLE = ""



        RowSelect = RadioButtonMO.SelectedIndex
        If RowSelect = 0 Then
            '---ปีการศึกษาเลือก MO3
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent3"
        Else
            '---ปีการศึกษาเลือก MO4
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent4"
        End If
        Dim FreshyDB As New freshy4dbform(Server.MapPath(myDatabaseNAME))
        FreshyDB.Password = myDatabasePassword

        '----------------------------
        Dim SqlString As String = "select * from " & myDatabaseTABLE & " WHERE PIN = '" & txtPIN.Replace("'", "''") & "';"
        DT = FreshyDB.GetDataTable(SqlString, "Table1")
        DR = DT.Rows(0)

        ' All nine document buttons are first reset to the placeholder, so images left from the
        ' previous student do not stay. ReloadImage then sets the ones that exist.
        sPathJPG = "~/freshydata/studdocument/uploadjpg.jpg"
        ImageButton1.ImageUrl = sPathJPG
        ImageButton2.ImageUrl = sPathJPG
        ImageButton3.ImageUrl = sPathJPG
        ImageButton4.ImageUrl = sPathJPG
        ImageButton5.ImageUrl = sPathJPG
        ImageButton6.ImageUrl = sPathJPG
        ImageButton7.ImageUrl = sPathJPG
        ImageButton8.ImageUrl = sPathJPG
        ImageButton9.ImageUrl = sPathJPG

        TextPIN.Text = DR.Item("PIN").ToString
        TextBirthDay.Text = DR.Item("BirthDay").ToString

        L77.Text = DR.Item("DATE_ReForm").ToString
        TextAd_Date.Text = DR.Item("DATE_ReForm").ToString

        TextFirstName.Text = DR.Item("FirstName").ToString
        TextLastName.Text = DR.Item("LastName").ToString
        TextNICKNAME.Text = DR.Item("NICKNAME").ToString
        TextEPREFIX.Text = DR.Item("EPREFIX").ToString
        TextEFirstName.Text = DR.Item("EFirstName").ToString
        TextELastName.Text = DR.Item("ELastName").ToString

        ' PIN and BirthDay are set a second time here. This line also copies the PIN into the
        ' search box TextPIN0, which Button2_Click reads.
        TextPIN.Text = DR.Item("PIN").ToString
        TextPIN0.Text = DR.Item("PIN").ToString
        TextBirthDay.Text = DR.Item("BirthDay").ToString
        ' Sex is stored from 1, while the list index starts at 0; a stored 2 selects the second
        ' item.
        RadioButtonList1.SelectedIndex = DR.Item("Sex") - 1

        NumbWeight.Text = DR.Item("WEIGHT").ToString
        NumbHeight.Text = DR.Item("HEIGHT").ToString
        TextTalent.Text = DR.Item("Talent").ToString
        TextMobile.Text = DR.Item("Mobile").ToString
        TextE_Mail.Text = DR.Item("E_Mail").ToString

        TextSCH_NAME.Text = DR.Item("ExSCH_NAME").ToString
        TextSCH_Amphur.Text = DR.Item("ExSCH_AMPHUR").ToString
        TextSCH_Province.Text = DR.Item("ExSCH_PROVINCE").ToString
        TextSCH_Tumbol.Text = DR.Item("ExSCH_Tumbol").ToString
        TextExEDBE.Text = DR.Item("ExEDBE").ToString

        TextHome_ID.Text = DR.Item("Home_ID").ToString
        TextP_HOME.Text = DR.Item("P_HOME").ToString
        TextP_VILLAGE.Text = DR.Item("p_village").ToString
        TextP_NO.Text = DR.Item("P_NO").ToString
        TextP_GROUP.Text = DR.Item("P_GROUP").ToString
        TextSoi.Text = DR.Item("P_SOI").ToString
        TextStreet.Text = DR.Item("P_STREET").ToString
        TextP_TUMBOL.Text = DR.Item("P_TUMBOL").ToString
        TextP_AMPHUR.Text = DR.Item("P_AMPHUR").ToString
        TextP_PROVINC.Text = DR.Item("P_PROVINCE").ToString
        TextP_ZIP.Text = DR.Item("P_ZIP").ToString
        TextP_PHONE.Text = DR.Item("P_PHONE").ToString
        TextLatitude.Text = DR.Item("Latitude").ToString
        TextLongitude.Text = DR.Item("Longitude").ToString

        ' Adservice uses the same 1-based mapping; a stored 1 selects index 0.
        RadioButtonList2.SelectedIndex = DR.Item("Adservice") - 1

        NumbS_HM_FAR.Text = DR.Item("S_HM_FAR").ToString
        NumbS_HM_TravelFee.Text = DR.Item("S_HM_TravelFee").ToString
        NumbS_HM_TravelTime.Text = DR.Item("S_HM_TravelTime").ToString

        TextBTambol.Text = DR.Item("BTAMBOL").ToString
        TextBAmphur.Text = DR.Item("BAMPHUR").ToString
        TextBProvince.Text = DR.Item("BPROVINCE").ToString
        TextBHospital.Text = DR.Item("BHOSPITAL").ToString

        NumbHome_Related.Text = DR.Item("Home_Related").ToString
        NumbSchool_Related.Text = DR.Item("School_Related").ToString

        TextF_PIN.Text = DR.Item("F_PIN").ToString
        TextF_NAME.Text = DR.Item("F_NAME").ToString
        NumbF_EARN.Text = DR.Item("F_EARN").ToString
        TextF_MOBILE.Text = DR.Item("F_Mobile").ToString

        TextM_PIN.Text = DR.Item("M_PIN").ToString
        TextM_NAME.Text = DR.Item("M_NAME").ToString
        NumbM_EARN.Text = DR.Item("M_EARN").ToString
        TextM_MOBILE.Text = DR.Item("M_Mobile").ToString

        TextA_PIN.Text = DR.Item("A_PIN").ToString
        TextA_NAME.Text = DR.Item("A_NAME").ToString
        NumbA_EARN.Text = DR.Item("A_EARN").ToString
        TextA_MOBILE.Text = DR.Item("A_Mobile").ToString

        ' The stored guardian text is compared with RadioRelative's first two item texts, which
        ' ButtonSave_Click stores via SelectedItem. A father or mother guardian takes that
        ' parent's disability code into DropA_CRIPPLE. Any other text selects the third item, and
        ' DropA_CRIPPLE is set only later, from A_Cripple-free lists, by nothing here.
        If DR.Item("A_Relative").ToString = "บิดา" Then
            RadioRelative.SelectedIndex = 0
            DropA_CRIPPLE.SelectedIndex = DropA_CRIPPLE.Items.IndexOf(DropA_CRIPPLE.Items.FindByValue(DR.Item("F_Cripple").ToString))
        ElseIf DR.Item("A_Relative").ToString = "มารดา" Then
            RadioRelative.SelectedIndex = 1
            DropA_CRIPPLE.SelectedIndex = DropA_CRIPPLE.Items.IndexOf(DropA_CRIPPLE.Items.FindByValue(DR.Item("M_Cripple").ToString))
        Else
            RadioRelative.SelectedIndex = 2
        End If

        AdDATE.Text = DR.Item("AdDATE").ToString
        Admit_Reform_Status.Text = "[" + DR.Item("Admit_Reform_Status").ToString + "]"
        ClientIP.Text = "[" + DR.Item("ClientIP").ToString + "]"


        ' FindByValue returns Nothing for an unknown code, and IndexOf(Nothing) is -1, so an
        ' unknown code clears the selection instead of failing.
        DropAdType.SelectedIndex = DropAdType.Items.IndexOf(DropAdType.Items.FindByValue(DR.Item("AdType").ToString))
        DropProgram.SelectedIndex = DropProgram.Items.IndexOf(DropProgram.Items.FindByValue(DR.Item("Program_Code").ToString))
        ' Prefix is matched by text. This works because BindList binds CodePrefix with the prefix
        ' text as both text and value.
        DropPrefix.SelectedIndex = DropPrefix.Items.IndexOf(DropPrefix.Items.FindByText(DR.Item("Prefix").ToString))
        ' An empty (Null) code gives "", which matches no item and clears the selection.
        DropReligion.SelectedIndex = DropReligion.Items.IndexOf(DropReligion.Items.FindByValue(DR.Item("Religion").ToString))
        DropRace.SelectedIndex = DropRace.Items.IndexOf(DropRace.Items.FindByValue(DR.Item("Race").ToString))
        DropNationality.SelectedIndex = DropNationality.Items.IndexOf(DropNationality.Items.FindByValue(DR.Item("Nationality").ToString))
        DropTalent.SelectedIndex = DropTalent.Items.IndexOf(DropTalent.Items.FindByValue(DR.Item("Talent_Code").ToString))
        DropHouseCode.SelectedIndex = DropHouseCode.Items.IndexOf(DropHouseCode.Items.FindByValue(DR.Item("House_Code").ToString))
        DropTRAVELBY.SelectedIndex = DropTRAVELBY.Items.IndexOf(DropTRAVELBY.Items.FindByValue(DR.Item("TRAVELBY").ToString))
        DropCRIPPLE.SelectedIndex = DropCRIPPLE.Items.IndexOf(DropCRIPPLE.Items.FindByValue(DR.Item("Cripple").ToString))

        ' Blood group is matched by text too; CodeBlood is bound with blood_group in both fields.
        DropBlood.SelectedIndex = DropBlood.Items.IndexOf(DropBlood.Items.FindByText(DR.Item("blood_group").ToString))

        DropF_CRIPPLE.SelectedIndex = DropF_CRIPPLE.Items.IndexOf(DropF_CRIPPLE.Items.FindByValue(DR.Item("F_Cripple").ToString))
        DropM_CRIPPLE.SelectedIndex = DropM_CRIPPLE.Items.IndexOf(DropM_CRIPPLE.Items.FindByValue(DR.Item("M_Cripple").ToString))

        DropFM_Status.SelectedIndex = DropFM_Status.Items.IndexOf(DropFM_Status.Items.FindByValue(DR.Item("FM_Status").ToString))
        DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(DR.Item("A_Relation").ToString))

        DropF_Occupation.SelectedIndex = DropF_Occupation.Items.IndexOf(DropF_Occupation.Items.FindByValue(DR.Item("F_Occupation").ToString))
        DropM_Occupation.SelectedIndex = DropM_Occupation.Items.IndexOf(DropM_Occupation.Items.FindByValue(DR.Item("M_Occupation").ToString))
        DropA_Occupation.SelectedIndex = DropA_Occupation.Items.IndexOf(DropA_Occupation.Items.FindByValue(DR.Item("A_Occupation").ToString))

        ' tID receives the row's ID and is the WHERE key of the UPDATE, so the record saved is the
        ' one loaded here, even if the PIN box is edited afterwards.
        tID.Text = DR.Item("ID")
        nROOM.Text = DR.Item("ROOM").ToString
        nORDINAL.Text = DR.Item("Ordinal").ToString
        ' NA follows the same 1-based to 0-based mapping as Sex and Adservice.
        RadioButtonGoHome.SelectedIndex = DR.Item("NA") - 1

        DT = Nothing
        FreshyDB.CloseDB()

        '------------------------reload the document images
        ReloadImage(txtPIN)

        TextKey.Text = ""
        ' The save buttons are enabled only here, after a row is loaded;
        ' RadioButtonMO_SelectedIndexChanged turns them off again.
        ButtonSave.Enabled = True
        ButtonSave2.Enabled = True

    End Sub

    ''' <summary>
    ''' As AdminF1's: past the year check, the first request needs the fUser cookie of the AdminF
    ''' sign-in, whose level picks RadioButtonMO and loads the lists; without it, back to AdminF.aspx.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ActiveYear is capped at 2027. From 2028 on, it stays "2027", no longer equals the
        ' current year, and every request is sent to Default.aspx.
        Dim year_i As Integer = Now.Year
        If year_i <= 2027 Then
            ActiveYear = year_i.ToString
        Else
            ActiveYear = "2027"
        End If
        ' This check runs on every request, postbacks included.
        If Now.Year.ToString <> ActiveYear Then
            Server.Transfer("Default.aspx")
        End If
        ' The cookie and list loading happen on the first request only; afterwards the lists
        ' persist through view state.
        If Not Page.IsPostBack Then
            If Request.Cookies("fUser") Is Nothing Then
                Response.Redirect("AdminF.aspx")
            Else
                ' The level chosen at sign-in, stored as ck_MO, becomes the selected index. The
                ' change handler is then called directly, because setting SelectedIndex in code
                ' does not raise the event.
                RadioButtonMO.SelectedIndex = Request.Cookies("fUser")("ck_MO")
                RadioButtonMO_SelectedIndexChanged(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' As _AdminF1's: drops the loaded student (no ID, save off), then the PINs of xStudent3 or
    ''' xStudent4 after an empty entry and every code list, all from the yearly database, then
    ''' the document names of SchoolList3.txt or SchoolList4.txt.
    ''' </summary>
    Protected Sub RadioButtonMO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioButtonMO.SelectedIndexChanged
        ' Clearing tID and disabling the save buttons means no record of the other level can be
        ' saved after a level switch; a new search is needed.
        Dim myTable As String
        Dim StudLevels As String
        TextPIN0.Text = ""
        tID.Text = ""
        ButtonSave.Enabled = False
        ButtonSave2.Enabled = False
        Select Case RadioButtonMO.SelectedIndex
            Case 0
                myTable = "xStudent3"
                StudLevels = "3"
            Case Else
                myTable = "xStudent4"
                StudLevels = "4"
        End Select
        ' Shows the active table and the database file name, without its folder, so the operator
        ' can see which data the page edits.
        TableAct.Text = "Table " & myTable & " of " & System.IO.Path.GetFileName(FreshDataBase)

        Dim dbForm As New freshy4dbform(Me.Server.MapPath(FreshDataBase))
        dbForm.Password = FreshPassword
        ' DropPIN lists every PIN of the level in order. An empty first item is added so that no
        ' PIN starts selected and choosing the blank does not load anything.
        BindList(dbForm, DropPIN, "select PIN from " & myTable & "  order by PIN", "PIN", "PIN")
        DropPIN.Items.Insert(0, "")
        ' AdType and program lists depend on the level: AdType by xLevel, and the program table
        ' name by its suffix ("CodeProgram3" or "CodeProgram4"). Only rows with status '1' are
        ' listed.
        BindList(dbForm, DropAdType, "select AdType,DesCription from CodeType Where xLevel = '" & StudLevels & "' and xStatus = '1' order by AdType", "DesCription", "AdType")
        BindList(dbForm, DropProgram, "select Code,DesCription from CodeProgram" & StudLevels & " Where Status = '1' order by Code", "DesCription", "Code")
        BindList(dbForm, DropPrefix, "select PrefixCode,Prefix from CodePrefix Where xStatus = '1' order by PrefixCode", "Prefix", "Prefix")
        BindList(dbForm, DropReligion, "select ReligionCode,txtreligion from CodeReligion Where xStatus = '1' order by ReligionCode", "txtreligion", "ReligionCode")
        BindList(dbForm, DropRace, "select RaceCode,txtrace from CodeRace Where xStatus = '1' order by RaceCode", "txtrace", "RaceCode")
        BindList(dbForm, DropNationality, "select NationalityCode,txtnationality from CodeNationality Where xStatus = '1' order by NationalityCode", "txtnationality", "NationalityCode")
        BindList(dbForm, DropTalent, "select TalentItemCode,txtTalentItem from CodeTalentItem Where xStatus = '1' order by TalentItemCode", "txtTalentItem", "TalentItemCode")
        BindList(dbForm, DropHouseCode, "select House_Code,txtHouse from CodeHouse Where xStatus = '1' order by House_Code", "txtHouse", "House_Code")
        BindList(dbForm, DropTRAVELBY, "select TRAVELBY,txtTRAVELBY from CodeTravelBy Where xStatus = '1' order by TRAVELBY", "txtTRAVELBY", "TRAVELBY")
        BindList(dbForm, DropBlood, "select Blood_Code,blood_group from CodeBlood Where xStatus = '1' order by Blood_Code", "blood_group", "blood_group")
        BindList(dbForm, DropFM_Status, "select FM_StatusCode,txtfm_status from CodeFM_STatus Where xStatus = '1' order by FM_StatusCode", "txtfm_status", "FM_StatusCode")
        BindList(dbForm, DropA_Relation, "select RelationCode,txtRelation from CodeRelative Where xStatus = '1' order by RelationCode", "txtRelation", "RelationCode")
        ' The four disability lists are bound from one query, so they share the same item order.
        ' RadioRelative_SelectedIndexChanged relies on this when it copies indexes between them.
        For Each cripple As DropDownList In New DropDownList() {DropCRIPPLE, DropF_CRIPPLE, DropM_CRIPPLE, DropA_CRIPPLE}
            BindList(dbForm, cripple, "select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Description", "Cripple")
        Next
        ' The three occupation lists also share one query and one item order, for the same copying
        ' of indexes.
        For Each occupation As DropDownList In New DropDownList() {DropF_Occupation, DropM_Occupation, DropA_Occupation}
            BindList(dbForm, occupation, "select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "txtOccupation", "OccupationCode")
        Next
        ' All lists are read through one connection, which is closed before the text file is read.
        dbForm.CloseDB()

        DropPIN.Enabled = True
        SearchName.Enabled = True
        SearchPIN.Enabled = True

        ' Up to nine lines name the documents; labels past the file's end keep their text.
        Dim myLines As String() = System.IO.File.ReadAllLines(Server.MapPath("~/freshydata/studdocument/" & "SchoolList" & StudLevels & ".txt"))
        Dim lblUpload As Label() = {lblUpload1, lblUpload2, lblUpload3, lblUpload4, lblUpload5, lblUpload6, lblUpload7, lblUpload8, lblUpload9}
        ' At most nine lines are used. A file of 12 lines fills the nine labels and ignores three;
        ' a file of 5 lines sets labels 1 to 5 only.
        For i As Integer = 0 To Math.Min(myLines.Length, 9) - 1
            lblUpload(i).Text = myLines(i)
        Next
    End Sub

    ''' <summary>
    ''' Fills a list from a query, with the given text and value columns. It clears the old items
    ''' first and ends with no item selected, so a level switch leaves neither old items nor an old
    ''' choice.
    ''' </summary>
    Private Sub BindList(ByVal db As freshy4dbform, ByVal list As DropDownList, ByVal sql As String, ByVal textField As String, ByVal valueField As String)
        list.Items.Clear()
        list.DataSource = db.GetDataTable(sql, "Table1")
        list.DataTextField = textField
        list.DataValueField = valueField
        list.DataBind()
        list.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Choosing the blank first item does nothing; any PIN loads that student through ReloadData.
    ''' </summary>
    Protected Sub DropPIN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DropPIN.SelectedIndexChanged
        Dim Pin As String = DropPIN.SelectedValue.ToString()
        If Pin <> "" Then ReloadData(Pin)
    End Sub

    ''' <summary>
    ''' Stores the edited record as _AdminF1.ButtonSave_Click stores its own, into the xStudent3 or
    ''' xStudent4 row of the ID in tID, with its room, ordinal and NA. The check-in day and the reform
    ''' status are neither shown nor edited here, so they stay as they are.
    ''' </summary>
    Protected Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click, ButtonSave2.Click
        ' The client address is taken from the forwarding header when present, otherwise from the
        ' connection. A missing header comes back as Nothing, which VB's = treats as equal to "",
        ' so the fallback applies.
        Dim IP As String = "xxx.xxx.xxx.xxx"
        IP = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
        If (IP = "") Then
            IP = Request.ServerVariables("REMOTE_ADDR")
        End If
        Dim P4ID As String = tID.Text.ToString().Trim()
        Dim P4table As String
        If RadioButtonMO.SelectedIndex = 0 Then
            P4table = "xStudent3"
        Else
            P4table = "xStudent4"
        End If
        ' Nothing is written unless every field passes CheckBlankData and a row has been loaded
        ' into tID. Because And evaluates both sides, CheckBlankData always runs and shows its own
        ' alert on the first gap.
        If CheckBlankData() And Not (P4ID = "") Then

            Dim EnglishName As String = ""
            ' Uses the same database file and password as the lists and searches, independent of
            ' the year-named file used by MapToHome_Click.
            Dim mycon As freshy4dbform = New freshy4dbform(Server.MapPath(FreshDataBase))
            mycon.Password = FreshPassword

            Dim UpData As String
            ' OLE DB binds parameters by position, not by name. So the @P markers must appear in
            ' the SQL in the same order as the parameters are created, with @P85, the ID, last in
            ' the WHERE clause.
            UpData = "Update " & P4table & " Set FIRSTNAME=@P1,LASTNAME=@P2,NICKNAME=@P3,EnglishNAME=@P4,PIN=@P5,BIRTHDAY=@P6,AdType=@P7,Program_Code=@P8,PROGRAM=@P9,PREFIX=@P10,Blood_Group=@P11,Talent=@P12,Mobile=@P13,E_Mail=@P14," & _
                                             "ExSCH_NAME=@P15,ExSCH_AMPHUR=@P16,ExSCH_PROVINCE=@P17,ExEDBE=@P18,ClientIP=@P19,SEX=@P20,RELIGION=@P21,Race=@P22,Nationality=@P23,CRIPPLE=@P24,Talent_Code=@P25,Weight=@P26,Height=@P27,Home_ID=@P28,P_HOME=@P29,p_village=@P30,P_NO=@P31,P_GROUP=@P32,P_SOI=@P33,P_STREET=@P34,P_TUMBOL=@P35,P_AMPHUR=@P36," & _
                                             "P_PROVINCE=@P37,P_ZIP=@P38,P_PHONE=@P39,Latitude=@P40,Longitude=@P41,AdService=@P42,TRAVELBY=@P43,S_HM_FAR=@P44,S_HM_TravelFee=@P45,S_HM_TravelTime=@P46," & _
                                             "BTAMBOL=@P47,BAMPHUR=@P48,BPROVINCE=@P49,BHOSPITAL=@P50,Home_Related=@P51,School_Related=@P52,House_Code=@P53,F_PIN=@P54,F_NAME=@P55,F_Occupation=@P56,F_EARN=@P57,F_Mobile=@P58,F_Cripple=@P59,M_PIN=@P60,M_NAME=@P61,M_Occupation=@P62,M_EARN=@P63,M_Mobile=@P64,M_Cripple=@P65,A_PIN=@P66,A_NAME=@P67,A_Occupation=@P68,A_EARN=@P69,A_Mobile=@P70,A_Relative=@P71,A_Cripple=@P72," & _
                                             "FM_Status=@P73,A_Relation=@P74,ChkData=@P75,UpdateTime=@P76,DATE_ReForm=@P77,ExSCH_TUMBOL=@P78,EPREFIX=@P79,EFIRSTNAME=@P80,ELASTNAME=@P81,ROOM=@P82,Ordinal=@P83,NA=@P84 Where ID=@P85"
            Dim DBpcm As OleDbCommand
            DBpcm = mycon.CreateCommand(UpData)
            ' The letter string is 85 letters long, one more than the column markers plus the key:
            ' as many as @P1 to @P85. A column added to the UPDATE needs its marker and a letter
            ' at the same place.
            mycon.CreateParameter(DBpcm, "TTTTTTTTTTTTTTTTTTTIIIIIISSTTTTTTTTTTTTTTIISSSTTTTIIITTISTITTISTITTISTTIIITTTTTTTIIII")  ' 85
            ' The English name is prefix, first name, two spaces, then last name; for example,
            ' "Mr." with "A" and "B" gives "Mr.A  B".
            EnglishName = TextEPREFIX.Text.ToString() + TextEFirstName.Text.ToString() + "  " + TextELastName.Text.ToString()
            DBpcm.Parameters("@P1").Value = TextFirstName.Text.ToString()
            DBpcm.Parameters("@P2").Value = TextLastName.Text.ToString()
            DBpcm.Parameters("@P3").Value = TextNICKNAME.Text.ToString()
            DBpcm.Parameters("@P4").Value = EnglishName
            DBpcm.Parameters("@P5").Value = TextPIN.Text.ToString()
            DBpcm.Parameters("@P6").Value = TextBirthDay.Text.ToString()
            ' Many selections are first copied into hidden labels and then into the parameter, so
            ' the labels show what was last sent.
            LblAdType.Text = DropAdType.SelectedValue.ToString()
            DBpcm.Parameters("@P7").Value = LblAdType.Text
            lblProgram.Text = DropProgram.SelectedValue.ToString()
            ' The program goes in twice: the code as Program_Code (@P8) and the displayed
            ' description as PROGRAM (@P9).
            lblPrograms.Text = DropProgram.SelectedItem.ToString()
            DBpcm.Parameters("@P8").Value = lblProgram.Text
            DBpcm.Parameters("@P9").Value = lblPrograms.Text
            lblPrefix.Text = DropPrefix.Text.ToString()
            DBpcm.Parameters("@P10").Value = lblPrefix.Text
            DBpcm.Parameters("@P11").Value = DropBlood.SelectedItem.ToString()
            DBpcm.Parameters("@P12").Value = TextTalent.Text.ToString()
            DBpcm.Parameters("@P13").Value = TextMobile.Text.ToString()
            DBpcm.Parameters("@P14").Value = TextE_Mail.Text.ToString()
            DBpcm.Parameters("@P15").Value = TextSCH_NAME.Text.ToString()
            DBpcm.Parameters("@P16").Value = TextSCH_Amphur.Text.ToString()
            DBpcm.Parameters("@P17").Value = TextSCH_Province.Text.ToString()
            DBpcm.Parameters("@P18").Value = TextExEDBE.Text.ToString()
            ' The address found above is stored as ClientIP. The next ReloadData shows it in
            ' brackets.
            DBpcm.Parameters("@P19").Value = IP
            lblSex.Text = RadioButtonList1.SelectedValue.ToString()
            DBpcm.Parameters("@P20").Value = lblSex.Text
            lblReligion.Text = DropReligion.SelectedValue.ToString()
            lblRace.Text = DropRace.SelectedValue.ToString()
            lblNationality.Text = DropNationality.SelectedValue.ToString()
            lblCRIPPLE.Text = DropCRIPPLE.SelectedValue.ToString()
            lblTalent.Text = DropTalent.SelectedValue.ToString()
            DBpcm.Parameters("@P21").Value = lblReligion.Text
            DBpcm.Parameters("@P22").Value = lblRace.Text
            DBpcm.Parameters("@P23").Value = lblNationality.Text
            DBpcm.Parameters("@P24").Value = lblCRIPPLE.Text
            DBpcm.Parameters("@P25").Value = lblTalent.Text
            DBpcm.Parameters("@P26").Value = NumbWeight.Text.ToString()
            DBpcm.Parameters("@P27").Value = NumbHeight.Text.ToString()
            DBpcm.Parameters("@P28").Value = TextHome_ID.Text.ToString()
            DBpcm.Parameters("@P29").Value = TextP_HOME.Text.ToString()
            DBpcm.Parameters("@P30").Value = TextP_VILLAGE.Text.ToString()
            DBpcm.Parameters("@P31").Value = TextP_NO.Text.ToString()
            DBpcm.Parameters("@P32").Value = TextP_GROUP.Text.ToString()
            DBpcm.Parameters("@P33").Value = TextSoi.Text.ToString()
            DBpcm.Parameters("@P34").Value = TextStreet.Text.ToString()
            DBpcm.Parameters("@P35").Value = TextP_TUMBOL.Text.ToString()
            DBpcm.Parameters("@P36").Value = TextP_AMPHUR.Text.ToString()
            DBpcm.Parameters("@P37").Value = TextP_PROVINC.Text.ToString()
            DBpcm.Parameters("@P38").Value = TextP_ZIP.Text.ToString()
            DBpcm.Parameters("@P39").Value = TextP_PHONE.Text.ToString()
            DBpcm.Parameters("@P40").Value = TextLatitude.Text.ToString()
            DBpcm.Parameters("@P41").Value = TextLongitude.Text.ToString()
            lblAdservice.Text = RadioButtonList2.SelectedValue.ToString()
            DBpcm.Parameters("@P42").Value = lblAdservice.Text
            lblTRAVELBY.Text = DropTRAVELBY.SelectedValue.ToString()
            DBpcm.Parameters("@P43").Value = lblTRAVELBY.Text
            DBpcm.Parameters("@P44").Value = NumbS_HM_FAR.Text.ToString()
            DBpcm.Parameters("@P45").Value = NumbS_HM_TravelFee.Text.ToString()
            DBpcm.Parameters("@P46").Value = NumbS_HM_TravelTime.Text.ToString()
            DBpcm.Parameters("@P47").Value = TextBTambol.Text.ToString()
            DBpcm.Parameters("@P48").Value = TextBAmphur.Text.ToString()
            DBpcm.Parameters("@P49").Value = TextBProvince.Text.ToString()
            DBpcm.Parameters("@P50").Value = TextBHospital.Text.ToString()
            DBpcm.Parameters("@P51").Value = NumbHome_Related.Text.ToString()
            DBpcm.Parameters("@P52").Value = NumbSchool_Related.Text.ToString()
            lblHouseCode.Text = DropHouseCode.SelectedValue.ToString()
            DBpcm.Parameters("@P53").Value = lblHouseCode.Text
            lblF_Occupation.Text = DropF_Occupation.SelectedValue.ToString()
            lblF_CRIPPLE.Text = DropF_CRIPPLE.SelectedValue.ToString()
            DBpcm.Parameters("@P54").Value = TextF_PIN.Text.ToString()
            DBpcm.Parameters("@P55").Value = TextF_NAME.Text.ToString()
            DBpcm.Parameters("@P56").Value = lblF_Occupation.Text
            DBpcm.Parameters("@P57").Value = NumbF_EARN.Text.ToString()
            DBpcm.Parameters("@P58").Value = TextF_MOBILE.Text.ToString()
            DBpcm.Parameters("@P59").Value = lblF_CRIPPLE.Text
            lblM_Occupation.Text = DropM_Occupation.SelectedValue.ToString()
            lblM_CRIPPLE.Text = DropM_CRIPPLE.SelectedValue.ToString()
            DBpcm.Parameters("@P60").Value = TextM_PIN.Text.ToString()
            DBpcm.Parameters("@P61").Value = TextM_NAME.Text.ToString()
            DBpcm.Parameters("@P62").Value = lblM_Occupation.Text
            DBpcm.Parameters("@P63").Value = NumbM_EARN.Text.ToString()
            DBpcm.Parameters("@P64").Value = TextM_MOBILE.Text.ToString()
            DBpcm.Parameters("@P65").Value = lblM_CRIPPLE.Text
            lblA_Occupation.Text = DropA_Occupation.SelectedValue.ToString()
            lblA_CRIPPLE.Text = DropA_CRIPPLE.SelectedValue.ToString()
            DBpcm.Parameters("@P66").Value = TextA_PIN.Text.ToString()
            DBpcm.Parameters("@P67").Value = TextA_NAME.Text.ToString()
            DBpcm.Parameters("@P68").Value = lblA_Occupation.Text
            DBpcm.Parameters("@P69").Value = NumbA_EARN.Text.ToString()
            DBpcm.Parameters("@P70").Value = TextA_MOBILE.Text.ToString()
            ' The guardian is stored as the selected item's text, not its value. ReloadData later
            ' compares A_Relative against this text.
            DBpcm.Parameters("@P71").Value = RadioRelative.SelectedItem.ToString()
            DBpcm.Parameters("@P72").Value = lblA_CRIPPLE.Text
            lblFM_Status.Text = DropFM_Status.SelectedValue.ToString()
            DBpcm.Parameters("@P73").Value = lblFM_Status.Text
            lblA_Relation.Text = DropA_Relation.SelectedValue.ToString()
            DBpcm.Parameters("@P74").Value = lblA_Relation.Text
            ' ChkData is built by CreateChkData from the trimmed PIN, first name and last name, so
            ' it changes whenever any of the three is edited.
            L75.Text = CreateChkData(TextPIN.Text.ToString().Trim(), TextFirstName.Text.ToString().Trim(), TextLastName.Text.ToString().Trim())
            ' UpdateTime is day/month/year plus 543, then the time with a space before the
            ' seconds. For example, 5 March 2024 at 14:07:09 gives "05/03/2567 14:07 09".
            L76.Text = Now.Day.ToString("00") & "/" & Now.Month.ToString("00") & "/" & (Now.Year + 543).ToString & " " & DateTime.Now.ToString("HH:mm ss")
            DBpcm.Parameters("@P75").Value = L75.Text.ToString()
            DBpcm.Parameters("@P76").Value = L76.Text.ToString()
            ' L77 was filled from DATE_ReForm by ReloadData and is not edited, so this writes the
            ' loaded value back unchanged.
            DBpcm.Parameters("@P77").Value = L77.Text.ToString()
            DBpcm.Parameters("@P78").Value = TextSCH_Tumbol.Text.ToString()
            DBpcm.Parameters("@P79").Value = TextEPREFIX.Text.ToString()
            DBpcm.Parameters("@P80").Value = TextEFirstName.Text.ToString()
            DBpcm.Parameters("@P81").Value = TextELastName.Text.ToString()
            DBpcm.Parameters("@P82").Value = nROOM.Text.ToString()
            DBpcm.Parameters("@P83").Value = nORDINAL.Text.ToString()
            DBpcm.Parameters("@P84").Value = RadioButtonGoHome.SelectedValue.ToString()
            DBpcm.Parameters("@P85").Value = P4ID
            Dim nNumbUpd As Integer
            ' Only -1 from Execute is treated as failure; any other count, including 0 rows when
            ' no row has the ID, shows the success alert.
            nNumbUpd = mycon.Execute(DBpcm)
            mycon.CloseDB()
            If nNumbUpd = -1 Then
                Message(Me.Page, "ไม่สามารถบันทึกข้อมูลนักเรียนของ  [" + DropPrefix.Text.ToString() + _
                                 TextFirstName.Text.ToString() + "  " + _
                                 TextLastName.Text.ToString() + "]\nพบปัญหาจากข้อมูล")
            Else
                Message(Me.Page, "บันทึกปรับปรุงข้อมูลนักเรียนของ  [" & _
                        TextPIN.Text.ToString() + "]\n" + _
                        DropPrefix.Text.ToString() + _
                        TextFirstName.Text.ToString() + "  " + _
                        TextLastName.Text.ToString() + "\nเสร็จเรียบร้อยแล้ว..")
            End If
        Else
            ' This alert also follows a CheckBlankData failure, so the user then sees two alerts
            ' in the page.
            Message(Me.Page, "ไม่บันทึกปรับปรุงข้อมูลนักเรียนของ  [" + TextPIN.Text.ToString() + "]\n" + _
                    DropPrefix.Text.ToString() + _
                    TextFirstName.Text.ToString() + "  " + _
                    TextLastName.Text.ToString() + "\nตรวจสอบเสร็จเรียบร้อยแล้วบันทึกใหม่..")
        End If
    End Sub

    ''' <summary>
    ''' As _AdminF1's: the first gap gets the focus and its message, and nothing is saved.
    ''' </summary>
    Function CheckBlankData() As Boolean
        ' Runs the checks in a fixed order, and the first failing one ends the function. xReturn
        ' is never changed, so reaching the end means every check passed.
        Dim xReturn As Boolean = True
        ' The student PIN must be exactly 13 characters; 12 or 14 both fail. Its digits are not
        ' checked.
        If TextPIN.Text.Length <> 13 Then
            TextPIN.Focus()
            Message(Me.Page, "กรอกเลขประชาชนนักเรียน 13 หลัก ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf DropAdType.SelectedValue.ToString = "99" Or DropAdType.SelectedValue.ToString = "" Then
            DropAdType.Focus()
            Message(Me.Page, "เลือกประเภทการคัดเลือก ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf DropProgram.Text.ToString = "" Then
            DropProgram.Focus()
            Message(Me.Page, "เลือกแผนการเรียน ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf DropPrefix.Text.ToString = "" Or DropPrefix.SelectedItem.ToString = "ไม่ระบุ" Then
            DropPrefix.Focus()
            Message(Me.Page, "เลือกคำนำหน้า ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextFirstName.Text.ToString = "" Then
            TextFirstName.Focus()
            Message(Me.Page, "กรอกชื่อตัว ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextLastName.Text.ToString = "" Then
            TextLastName.Focus()
            Message(Me.Page, "กรอกนามสกุล ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf "[" & RadioButtonList1.SelectedValue.ToString & "]" = "[]" Then
            RadioButtonList1.Focus()
            Message(Me.Page, "ระบุเพศ ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf DropReligion.SelectedValue.ToString = "99" Then
            DropReligion.Focus()
            Message(Me.Page, "ไม่ระบุศาสนา ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf DropRace.SelectedValue.ToString = "99" Then
            DropRace.Focus()
            Message(Me.Page, "ไม่ระบุเชื้อชาติ ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf DropNationality.SelectedValue.ToString = "99" Then
            DropNationality.Focus()
            Message(Me.Page, "ไม่ระบุสัญชาติ ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf DropBlood.Text.ToString = "ไม่ระบุ" Then
            DropBlood.Focus()
            Message(Me.Page, "ไม่ระบุหมู่โลหิต ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextSCH_NAME.Text.ToString = "" Then
            TextSCH_NAME.Focus()
            Message(Me.Page, "กรอกจบจากโรงเรียน ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextSCH_Amphur.Text.ToString = "" Then
            TextSCH_Amphur.Focus()
            Message(Me.Page, "กรอกจบจากอำเภอ ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextSCH_Province.Text.ToString = "" Then
            TextSCH_Province.Focus()
            Message(Me.Page, "กรอกจบจากจังหวัด ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextExEDBE.Text.ToString = "" Or Not TextExEDBE.Text.Length = 4 Then
            TextExEDBE.Focus()
            Message(Me.Page, "กรอกจบปีการศึกษา ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextHome_ID.Text.Length > 11 Then
            TextHome_ID.Focus()
            Message(Me.Page, "กรอกเลขรหัสประจำบ้าน 11 หลัก ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextP_TUMBOL.Text.ToString = "" Or TextP_AMPHUR.Text.ToString = "" Or TextP_PROVINC.Text.ToString = "" Then
            TextP_TUMBOL.Focus()
            Message(Me.Page, "กรอกข้อมูลที่อยู่ตำบล อำเภอ หรือจังหวัด ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf "[" & RadioButtonList2.SelectedValue.ToString & "]" = "[]" Then
            RadioButtonList2.Focus()
            Message(Me.Page, "ระบุเขตบริการของโรงเรียน ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextF_PIN.Text.Length > 13 Then
            TextF_PIN.Focus()
            Message(Me.Page, "กรอกเลขประชาชนบิดา 13 หลัก ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextF_NAME.Text.ToString = "" Then
            TextF_NAME.Focus()
            Message(Me.Page, "กรอกชื่อ-สกุลบิดา ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextM_PIN.Text.Length > 13 Then
            TextM_PIN.Focus()
            Message(Me.Page, "กรอกเลขประชาชนมารดา 13 หลัก ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextM_NAME.Text.ToString = "" Then
            TextM_NAME.Focus()
            Message(Me.Page, "กรอกชื่อ-สกุลมารดา ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf "[" & RadioRelative.SelectedValue.ToString & "]" = "[]" Then
            RadioRelative.Focus()
            Message(Me.Page, "ระบุผู้ปกครองนักเรียนปัจจุบัน ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextA_PIN.Text.Length > 13 Then
            TextA_PIN.Focus()
            Message(Me.Page, "กรอกเลขประชาชนผู้ปกครอง 13 หลัก ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        ElseIf TextA_NAME.Text.ToString = "" Then
            TextA_NAME.Focus()
            Message(Me.Page, "กรอกชื่อ-สกุลผู้ปกครอง ?\nข้อมูลไม่สมบูรณ์...ยังไม่บันทึก")
            Return False
        End If
        Return xReturn
    End Function

    ''' <summary>
    ''' The home map of the students of the room in nROOM, of the level chosen (L 1 for ม.1, 4 for ม.4).
    ''' </summary>
    Protected Sub MapToRoom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MapToRoom.Click
        ' The room is taken from nROOM as typed, and T is left empty so only the room filters.
        Response.Redirect("maptogroup.aspx?L=" + MapLevel() + "&R=" + nROOM.Text.Trim + "&T=")
    End Sub

    ''' <summary>
    ''' The home map of the students of the level chosen who live in the tumbol in TextP_TUMBOL, any room.
    ''' </summary>
    Protected Sub MapToTumbol_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MapToTumbol.Click
        ' R=0 asks for every room; only the subdistrict text filters, taken from TextP_TUMBOL.
        Response.Redirect("maptogroup.aspx?L=" + MapLevel() + "&R=0&T=" + TextP_TUMBOL.Text.Trim)
    End Sub

    ''' <summary>
    ''' Index 0 gives "1" and any other index gives "4", so the map level differs from the table
    ''' suffix 3 or 4 used elsewhere.
    ''' </summary>
    Private Function MapLevel() As String
        If RadioButtonMO.SelectedIndex = 0 Then
            Return "1"
        End If
        Return "4"
    End Function

    ''' <summary>
    ''' As _AdminF1's Button2, with the Y form of the Student3 or Student4 row.
    ''' </summary>
    Protected Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim str_level As String = ""
        If RadioButtonMO.SelectedIndex = 0 Then
            str_level = "3"
        Else
            str_level = "4"
        End If
        ' The PDF page reads the PIN and level from the session. The PIN comes from TextPIN0,
        ' which ReloadData sets to the loaded PIN but a user can retype.
        Session("ssPIN") = TextPIN0.Text
        Session("ssLevel") = str_level
        Server.Transfer("ReFormMoYPdf.aspx")
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' SaveUpload stores FileUpload1 under TextPIN and updates StudImage. Only a returned text
        ' is shown as an alert; Nothing means no message.
        Dim msg As String = SaveUpload(Server, FileUpload1, TextPIN.Text, StudImage) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    ''' <summary>
    ''' Each document button opens its image in FreshyPhotoC.aspx under the document's name.
    ''' </summary>
    Protected Sub ImageButton_Click(ByVal sender As Object, ByVal e As ImageClickEventArgs) Handles ImageButton1.Click, ImageButton2.Click, ImageButton3.Click, ImageButton4.Click, ImageButton5.Click, ImageButton6.Click, ImageButton7.Click, ImageButton8.Click, ImageButton9.Click
        ' The clicked button's position, 0 to 8, picks the label with its document name at the
        ' same position. The sender is always one of the nine, since only they raise this handler.
        Dim n As Integer = Array.IndexOf(New ImageButton() {ImageButton1, ImageButton2, ImageButton3, ImageButton4, ImageButton5, ImageButton6, ImageButton7, ImageButton8, ImageButton9}, sender)
        Dim lblUpload As Label() = {lblUpload1, lblUpload2, lblUpload3, lblUpload4, lblUpload5, lblUpload6, lblUpload7, lblUpload8, lblUpload9}
        OpenDocument(Response, lblUpload(n).Text, TextFirstName.Text, TextLastName.Text, CType(sender, ImageButton).ImageUrl)
    End Sub


    ''' <summary>
    ''' As ReFormMO1Upd's: the father (1) or mother (2) fills the guardian fields.
    ''' </summary>
    Protected Sub RadioRelative_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioRelative.SelectedIndexChanged
        ' SelectedValue is a string compared with the number 1, which VB converts. Values other
        ' than 1 and 2 leave the guardian fields as they are.
        If RadioRelative.SelectedValue = 1 Then
            TextA_PIN.Text = TextF_PIN.Text
            TextA_NAME.Text = TextF_NAME.Text
            ' Indexes are copied directly, which is valid because BindList gives the parent and
            ' guardian lists the same items in the same order.
            DropA_Occupation.SelectedIndex = DropF_Occupation.SelectedIndex
            NumbA_EARN.Text = NumbF_EARN.Text
            TextA_MOBILE.Text = TextF_MOBILE.Text
            DropA_CRIPPLE.SelectedIndex = DropF_CRIPPLE.SelectedIndex
            ' The relation list is set to its item with value "1", or cleared when no such item
            ' exists.
            DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(1))
        ElseIf RadioRelative.SelectedValue = 2 Then
            TextA_PIN.Text = TextM_PIN.Text
            TextA_NAME.Text = TextM_NAME.Text
            DropA_Occupation.SelectedIndex = DropM_Occupation.SelectedIndex
            NumbA_EARN.Text = NumbM_EARN.Text
            TextA_MOBILE.Text = TextM_MOBILE.Text
            DropA_CRIPPLE.SelectedIndex = DropM_CRIPPLE.SelectedIndex
            DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(2))
        End If
    End Sub

    ''' <summary>
    ''' Leaves the record unsaved for a fresh page.
    ''' </summary>
    Protected Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click, ButtonCancel2.Click
        ' preserveForm False drops the posted form, so the new run of the page does not take over
        ' the edited values.
        Server.Transfer("AdminF3.aspx", False)
    End Sub

    ''' <summary>
    ''' Shows the document images 1-9 and the photo of the PIN.
    ''' </summary>
    Protected Sub ReloadImage(ByVal txtPIN As String)
        ' ShowStudentImages receives the nine buttons in slot order, matching the "_1" to "_9"
        ' file suffixes used by the uploads.
        ShowStudentImages(Server, txtPIN, StudImage, New ImageButton() {ImageButton1, ImageButton2, ImageButton3, ImageButton4, ImageButton5, ImageButton6, ImageButton7, ImageButton8, ImageButton9})
    End Sub

    Private Sub Message(ByVal p As System.Web.UI.Page, ByVal str As String)
        ' The alert script is written straight into the response, ahead of the page's own markup.
        p.Response.Write(AlertScript(str))
    End Sub

End Class
