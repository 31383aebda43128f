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


    Protected Sub MapToHome_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MapToHome.Click
        ' File name and password both end in Now.Year + 543, so they change together when the
        ' server's calendar year turns. The matching database file must already exist by then.
        Dim MDB_PATH As String = "~/freshydata/databases/freshy" + (Now.Year + 543).ToString() + ".accdb"
        Dim MDB_PASS As String = "DB_PASSWORD_PLACEHOLDER" + (Now.Year + 543).ToString()
        '-------------------------------------------
        '-----With EXPLICIT MDB_PATH
        Dim sSql, dbConnString, sMDB_PATH As String
        Dim dbConnection As OleDbConnection
        Dim dbCommand As OleDbDataAdapter
        Dim DS As DataSet
        Dim DR As DataRow
        Dim sLatit1, sLongt1 As String
        ' If either coordinate box is blank, the click ends here, before any database work, and
        ' nothing is shown to the user.
        If TextLatitude.Text.Trim() = "" Or TextLongitude.Text.Trim() = "" Then Exit Sub
        sMDB_PATH = Server.MapPath(MDB_PATH)
        dbConnString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + sMDB_PATH + ";" + _
                 "Jet OLEDB:Database Password=" + MDB_PASS + ";Persist Security Info=False"
        dbConnection = New OleDbConnection(dbConnString)
        ' The school point is the row with the lowest SCH_ID. TOP 1 with ORDER BY keeps that
        ' choice stable if more School rows are added.
        sSql = "SELECT top 1 [SCH_ID], [SCH_NAME], [AREA_ID], [SCH_PROVINCE], [Latitude], [Longitude] FROM [School] ORDER BY [SCH_ID]"
        dbCommand = New OleDbDataAdapter(sSql, dbConnection)
        DS = New DataSet()
        ' Fill opens the closed connection and closes it again when done, so the Close below only
        ' releases the object.
        dbCommand.Fill(DS, "School")
        ' Rows(0) throws if the School table is empty. A Null Latitude or Longitude fails the
        ' String assignment on the next lines.
        DR = DS.Tables("School").Rows(0)
        sLatit1 = DR("Latitude")
        sLongt1 = DR("Longitude")
        DS.Clear()
        dbConnection.Close() : dbConnection = Nothing
        ' N1/E1 carry the school point and N2/E2 the applicant's home. Redirect ends the request,
        ' so code placed after this line never runs.
        Response.Redirect("maptohome.aspx?C=" + TextPIN.Text.Trim + "&S=" + TextFirstName.Text.Trim + "&R=" + TextLastName.Text.Trim + "&N1=" + sLatit1 + "&E1=" + sLongt1 + "&N2=" + TextLatitude.Text.Trim + "&E2=" + TextLongitude.Text.Trim)
    End Sub

    ''' <summary>
    ''' Saves slot 1 as &lt;PIN&gt;_1.jpg in studdocument, and uploading the same slot again for the
    ''' same applicant replaces the file. Slots 2 to 9 repeat this with their own control, preview
    ''' and suffix, so a change here belongs in all nine.
    ''' </summary>
    Protected Sub btnUpload1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload1.Click
        Dim fullFilePath As String
        Dim fullFileDir As String
        ' Only names ending in "jpg" (any case) pass, so ".jpeg" files and names of three
        ' characters or fewer are dropped without a message. The length test comes before
        ' Substring so the start index is never negative.
        If docUpload1.HasFile = True And docUpload1.PostedFile.FileName.Length > 3 AndAlso docUpload1.PostedFile.FileName.Substring(docUpload1.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload1.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            ' TextPIN is the box ReloadData fills, not the search box TextPIN0. With TextPIN empty
            ' the saved name is just "_1.jpg".
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_1.jpg")
            ' A PIN containing path separators could map outside the folder. Such a save is
            ' skipped without any message.
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            ' ContentType is what the browser declared. The limit is strictly under 6,000,000
            ' bytes, so a file of exactly 6,000,000 bytes gets the size message.
            If docUpload1.PostedFile.ContentType = "image/jpeg" And docUpload1.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload1.PostedFile.SaveAs(fullFileDir)
                ' The preview shows the new file only if it is on disk after SaveAs; otherwise it
                ' falls back to the placeholder image.
                If System.IO.File.Exists(fullFileDir) = True Then
                    Dim stemp As String = "~/freshydata/studdocument/" + TextPIN.Text + "_1.jpg"
                    ImageButton1.ImageUrl = stemp
                Else
                    Dim stemp As String = "~/freshydata/studdocument/uploadjpg.jpg"
                    ImageButton1.ImageUrl = stemp
                End If
            Else
                ' VB keeps "\n" as two characters. They become a line break only where Message
                ' places the text inside script.
                Message(Me.Page, "แฟ้มภาพยังส่งไม่เสร็จ ขนาดภาพ " + docUpload1.PostedFile.ContentLength.ToString + " Bytes." + "\nลองส่งภาพใหม่อีกครั้ง !")
                Exit Sub
            End If
        End If
    End Sub

    Protected Sub btnUpload2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload2.Click
        Dim fullFilePath As String
        Dim fullFileDir As String
        If docUpload2.HasFile = True And docUpload2.PostedFile.FileName.Length > 3 AndAlso docUpload2.PostedFile.FileName.Substring(docUpload2.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload2.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_2.jpg")
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            If docUpload2.PostedFile.ContentType = "image/jpeg" And docUpload2.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload2.PostedFile.SaveAs(fullFileDir)
                If System.IO.File.Exists(fullFileDir) = True Then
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

    Protected Sub btnUpload3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpload3.Click
        Dim fullFilePath As String
        Dim fullFileDir As String
        If docUpload3.HasFile = True And docUpload3.PostedFile.FileName.Length > 3 AndAlso docUpload3.PostedFile.FileName.Substring(docUpload3.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload3.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_3.jpg")
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            If docUpload3.PostedFile.ContentType = "image/jpeg" And docUpload3.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload3.PostedFile.SaveAs(fullFileDir)
                If System.IO.File.Exists(fullFileDir) = True Then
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
    ''' This handler and those for slots 5 to 9 have no Handles clause, unlike slots 1 to 3. They
    ''' run only if the button markup names them in OnClick.
    ''' </summary>
    Protected Sub btnUpload4_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        Dim fullFileDir As String
        If docUpload4.HasFile = True And docUpload4.PostedFile.FileName.Length > 3 AndAlso docUpload4.PostedFile.FileName.Substring(docUpload4.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload4.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_4.jpg")
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            If docUpload4.PostedFile.ContentType = "image/jpeg" And docUpload4.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload4.PostedFile.SaveAs(fullFileDir)
                If System.IO.File.Exists(fullFileDir) = True Then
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

    Protected Sub btnUpload5_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        Dim fullFileDir As String
        If docUpload5.HasFile = True And docUpload5.PostedFile.FileName.Length > 3 AndAlso docUpload5.PostedFile.FileName.Substring(docUpload5.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload5.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_5.jpg")
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            If docUpload5.PostedFile.ContentType = "image/jpeg" And docUpload5.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload5.PostedFile.SaveAs(fullFileDir)
                If System.IO.File.Exists(fullFileDir) = True Then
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

    Protected Sub btnUpload6_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        Dim fullFileDir As String
        If docUpload6.HasFile = True And docUpload6.PostedFile.FileName.Length > 3 AndAlso docUpload6.PostedFile.FileName.Substring(docUpload6.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload6.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_6.jpg")
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            If docUpload6.PostedFile.ContentType = "image/jpeg" And docUpload6.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload6.PostedFile.SaveAs(fullFileDir)
                If System.IO.File.Exists(fullFileDir) = True Then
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

    Protected Sub btnUpload7_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        Dim fullFileDir As String
        If docUpload7.HasFile = True And docUpload7.PostedFile.FileName.Length > 3 AndAlso docUpload7.PostedFile.FileName.Substring(docUpload7.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload7.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_7.jpg")
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            If docUpload7.PostedFile.ContentType = "image/jpeg" And docUpload7.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload7.PostedFile.SaveAs(fullFileDir)
                If System.IO.File.Exists(fullFileDir) = True Then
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

    Protected Sub btnUpload8_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        Dim fullFileDir As String
        If docUpload8.HasFile = True And docUpload8.PostedFile.FileName.Length > 3 AndAlso docUpload8.PostedFile.FileName.Substring(docUpload8.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload8.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_8.jpg")
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            If docUpload8.PostedFile.ContentType = "image/jpeg" And docUpload8.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload8.PostedFile.SaveAs(fullFileDir)
                If System.IO.File.Exists(fullFileDir) = True Then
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

    Protected Sub btnUpload9_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim fullFilePath As String
        Dim fullFileDir As String
        If docUpload9.HasFile = True And docUpload9.PostedFile.FileName.Length > 3 AndAlso docUpload9.PostedFile.FileName.Substring(docUpload9.PostedFile.FileName.Length - 3, 3).ToLower = "jpg" Then
            fullFilePath = docUpload9.PostedFile.FileName
            '---------file name for save path and db
            fullFileDir = ""
            fullFileDir = Server.MapPath("~/freshydata/studdocument/" + TextPIN.Text + "_9.jpg")
            If Not IsInStudDocumentFolder(fullFileDir) Then Exit Sub
            If docUpload9.PostedFile.ContentType = "image/jpeg" And docUpload9.PostedFile.ContentLength < 6000000 Then
                '------delete the same name file
                If System.IO.File.Exists(fullFileDir) = True Then
                    System.IO.File.Delete(fullFileDir)
                End If
                '-----------------------
                docUpload9.PostedFile.SaveAs(fullFileDir)
                If System.IO.File.Exists(fullFileDir) = True Then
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
    ''' Server.Transfer hands the request to AdminF.aspx on the server, so the browser keeps this
    ''' page's URL.
    ''' </summary>
    Protected Sub ButtonMain_Click(ByVal sender As Object, ByVal e As EventArgs)
        Server.Transfer("AdminF.aspx")
    End Sub

    ''' <summary>
    ''' Returns True only when the path's parent directory is exactly the studdocument folder,
    ''' compared without case; a subfolder fails too. Example: "...\studdocument\123_1.jpg" passes,
    ''' while a PIN of "a\b" gives parent "...\studdocument\a" and fails.
    ''' </summary>
    Private Function IsInStudDocumentFolder(ByVal fullFileDir As String) As Boolean
        ' TrimEnd drops the trailing separator from the mapped folder because GetDirectoryName
        ' returns its result without one. Without the trim, equal folders would never compare
        ' equal.
        Dim baseDir As String = System.IO.Path.GetFullPath(Server.MapPath("~/freshydata/studdocument/")).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar)
        Dim fileDir As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(fullFileDir))
        Return String.Equals(baseDir, fileDir, StringComparison.OrdinalIgnoreCase)
    End Function


    ''' <summary>
    ''' Looks up an exact PIN typed in TextPIN0 and, on a hit, loads the whole record into the form.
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

        Dim AdType As String = ""

        RowSelect = RadioButtonMO.SelectedIndex
        ' Index 0 picks table xStudent3; anything else, including no selection (-1), picks
        ' xStudent4. Both branches use the same database and password. ReloadData repeats this
        ' choice, so the radio list must stay the same between search and load.
        If RowSelect = 0 Then
            '---ปีการศึกษาเลือก MO3
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent3"
            AdType = "3"
        Else
            '---ปีการศึกษาเลือก MO4
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent4"
            AdType = "4"
        End If
        Dim FreshyDB As New freshy4dbform(Server.MapPath(myDatabaseNAME))
        FreshyDB.Password = myDatabasePassword
        ' The table name comes only from the two fixed literals. Single quotes in the PIN are
        ' doubled so they stay inside the Jet string literal.
        Dim SqlString As String = "select PIN,FirstName,LastName from " & myDatabaseTABLE & " WHERE PIN = '" & sPIN.Replace("'", "''") & "';"
        DT = FreshyDB.GetDataTable(SqlString, "Table1")
        If DT.Rows.Count > 0 Then
            ' The PIN from the row, not the typed text, goes to ReloadData. ReloadData reads the
            ' row again under its own connection, which is why this one is closed first.
            sPIN = DT.Rows(0).Item("PIN").ToString
            DT = Nothing
            FreshyDB.CloseDB()
            ReloadData(sPIN)
        Else
            DT = Nothing
            FreshyDB.CloseDB()
            Message(Me.Page, "ไม่พบนักเรียนหมายเลขประชาชน " & sPIN & "\nตรวจสอบเลขประชาชนใหม่ ?")
            Exit Sub
        End If
    End Sub


    Protected Sub SearchName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SearchName.Click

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

        Dim AdType As String = ""

        RowSelect = RadioButtonMO.SelectedIndex
        If RowSelect = 0 Then
            '---ปีการศึกษาเลือก MO3
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent3"
            AdType = "3"
        Else
            '---ปีการศึกษาเลือก MO4
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent4"
            AdType = "4"
        End If
        Dim FreshyDB As New freshy4dbform(Server.MapPath(myDatabaseNAME))
        FreshyDB.Password = myDatabasePassword
        ' Both names must match exactly. If several applicants share the name, only the first row
        ' returned is loaded, and with no ORDER BY which row comes first is not fixed.
        Dim SqlString As String = "select PIN,FirstName,LastName from " & myDatabaseTABLE & " WHERE FirstName = '" & sFirstName.Replace("'", "''") & "' and LastName = '" & sLastName.Replace("'", "''") & "';"
        DT = FreshyDB.GetDataTable(SqlString, "Table1")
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
    ''' Fills the form from one row of the table that RadioButtonMO selects. Callers pass a PIN they
    ''' have just found; if that row is gone, Rows(0) throws.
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


        Dim AdType As String = ""

        RowSelect = RadioButtonMO.SelectedIndex
        If RowSelect = 0 Then
            '---ปีการศึกษาเลือก MO3
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent3"
            AdType = "3"
        Else
            '---ปีการศึกษาเลือก MO4
            myDatabaseNAME = FreshDataBase
            myDatabasePassword = FreshPassword
            myDatabaseTABLE = "xStudent4"
            AdType = "4"
        End If
        Dim FreshyDB As New freshy4dbform(Server.MapPath(myDatabaseNAME))
        FreshyDB.Password = myDatabasePassword

        '----------------------------
        Dim SqlString As String = "select * from " & myDatabaseTABLE & " WHERE PIN = '" & txtPIN.Replace("'", "''") & "';"
        DT = FreshyDB.GetDataTable(SqlString, "Table1")
        DR = DT.Rows(0)

        ' All nine previews are reset to the placeholder so the previous applicant's images do not
        ' linger. ReloadImage then shows whatever exists for this PIN.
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

        TextPIN.Text = DR.Item("PIN").ToString
        TextPIN0.Text = DR.Item("PIN").ToString
        TextBirthDay.Text = DR.Item("BirthDay").ToString
        ' Sex, Adservice and NA are stored 1-based: 1 selects the first item and 0 clears the
        ' selection. A value beyond the list throws, and a Null fails the subtraction.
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

        Dim MyAdType As String = DR("AdType").ToString
        ' The first literal copies F_Cripple into the guardian list and the second copies
        ' M_Cripple. Any other relation picks the third option and leaves DropA_CRIPPLE as it was
        ' from the previous record.
        If DR.Item("A_Relative").ToString = "บิดา" Then
            RadioRelative.SelectedIndex = 0
            DropA_CRIPPLE.SelectedIndex = DropA_CRIPPLE.Items.IndexOf(DropA_CRIPPLE.Items.FindByValue(DR.Item("F_Cripple")))
        ElseIf DR.Item("A_Relative").ToString = "มารดา" Then
            RadioRelative.SelectedIndex = 1
            DropA_CRIPPLE.SelectedIndex = DropA_CRIPPLE.Items.IndexOf(DropA_CRIPPLE.Items.FindByValue(DR.Item("M_Cripple")))
        Else
            RadioRelative.SelectedIndex = 2
        End If

        AdDATE.Text = DR.Item("AdDATE").ToString
        Admit_Reform_Status.Text = "[" + DR.Item("Admit_Reform_Status").ToString + "]"
        ClientIP.Text = "[" + DR.Item("ClientIP").ToString + "]"


        ' FindByValue returns Nothing for an unknown code, and IndexOf(Nothing) gives -1. An
        ' unlisted value therefore clears the selection instead of failing.
        DropAdType.SelectedIndex = DropAdType.Items.IndexOf(DropAdType.Items.FindByValue(DR.Item("AdType").ToString))
        DropProgram.SelectedIndex = DropProgram.Items.IndexOf(DropProgram.Items.FindByValue(DR.Item("Program_Code").ToString))
        ' Prefix and blood group are matched on the item's text; the other lists match on the
        ' item's value.
        DropPrefix.SelectedIndex = DropPrefix.Items.IndexOf(DropPrefix.Items.FindByText(DR.Item("Prefix").ToString))
        ' These lines pass the raw field rather than calling .ToString. A Null there cannot
        ' convert to the String that FindByValue takes, unlike the .ToString calls above.
        DropReligion.SelectedIndex = DropReligion.Items.IndexOf(DropReligion.Items.FindByValue(DR.Item("Religion")))
        DropRace.SelectedIndex = DropRace.Items.IndexOf(DropRace.Items.FindByValue(DR.Item("Race")))
        DropNationality.SelectedIndex = DropNationality.Items.IndexOf(DropNationality.Items.FindByValue(DR.Item("Nationality")))
        DropTalent.SelectedIndex = DropTalent.Items.IndexOf(DropTalent.Items.FindByValue(DR.Item("Talent_Code")))
        DropHouseCode.SelectedIndex = DropHouseCode.Items.IndexOf(DropHouseCode.Items.FindByValue(DR.Item("House_Code")))
        DropTRAVELBY.SelectedIndex = DropTRAVELBY.Items.IndexOf(DropTRAVELBY.Items.FindByValue(DR.Item("TRAVELBY")))
        DropCRIPPLE.SelectedIndex = DropCRIPPLE.Items.IndexOf(DropCRIPPLE.Items.FindByValue(DR.Item("Cripple")))

        DropBlood.SelectedIndex = DropBlood.Items.IndexOf(DropBlood.Items.FindByText(DR.Item("blood_group").ToString))

        DropF_CRIPPLE.SelectedIndex = DropF_CRIPPLE.Items.IndexOf(DropF_CRIPPLE.Items.FindByValue(DR.Item("F_Cripple")))
        DropM_CRIPPLE.SelectedIndex = DropM_CRIPPLE.Items.IndexOf(DropM_CRIPPLE.Items.FindByValue(DR.Item("M_Cripple")))

        DropFM_Status.SelectedIndex = DropFM_Status.Items.IndexOf(DropFM_Status.Items.FindByValue(DR.Item("FM_Status")))
        DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(DR.Item("A_Relation")))

        DropF_Occupation.SelectedIndex = DropF_Occupation.Items.IndexOf(DropF_Occupation.Items.FindByValue(DR.Item("F_Occupation")))
        DropM_Occupation.SelectedIndex = DropM_Occupation.Items.IndexOf(DropM_Occupation.Items.FindByValue(DR.Item("M_Occupation")))
        DropA_Occupation.SelectedIndex = DropA_Occupation.Items.IndexOf(DropA_Occupation.Items.FindByValue(DR.Item("A_Occupation")))

        tID.Text = DR.Item("ID")
        nROOM.Text = DR.Item("ROOM").ToString
        nORDINAL.Text = DR.Item("Ordinal").ToString
        RadioButtonGoHome.SelectedIndex = DR.Item("NA") - 1

        ' The connection is closed before ReloadImage runs.
        DT = Nothing
        FreshyDB.CloseDB()

        '------------------------reload the document images
        ReloadImage(txtPIN)

        ' Save is enabled only at the end. If a record throws part way through loading, the
        ' buttons stay as they were.
        TextKey.Text = ""
        ButtonSave.Enabled = True
        ButtonSave2.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the document images 1-9 and the photo of the PIN.
    ''' </summary>
    Protected Sub ReloadImage(ByVal txtPIN As String)
        ShowStudentImages(Server, txtPIN, StudImage, New ImageButton() {ImageButton1, ImageButton2, ImageButton3, ImageButton4, ImageButton5, ImageButton6, ImageButton7, ImageButton8, ImageButton9})
    End Sub

    Private Sub Message(ByVal p As System.Web.UI.Page, ByVal str As String)
        Dim s As String = "<script language=javascript> alert(""" + str + """) </script>"
        p.Response.Write(s)
    End Sub

End Class
