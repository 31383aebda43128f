Imports System.Data.OleDb

Partial Class ReFormMO1Upd
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Fills the guardian fields from the father (1) or mother (2) so they need not be typed twice.
    ''' Any other choice leaves them as they are. The string value is compared with a number through
    ''' implicit conversion.
    ''' </summary>
    Protected Sub RadioRelative_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' The list values must be numeric text, because SelectedValue is converted to a number for
        ' this comparison, and text that cannot be converted would throw.
        If RadioRelative.SelectedValue = 1 Then
            ' Each branch overwrites whatever was already typed in the guardian fields; nothing is
            ' kept or merged.
            TextA_PIN.Text = TextF_PIN.Text
            TextA_NAME.Text = TextF_NAME.Text
            ' Copying SelectedIndex only picks the matching entry if the guardian list has the
            ' same items in the same order as the father's list.
            DropA_Occupation.SelectedIndex = DropF_Occupation.SelectedIndex
            NumbA_EARN.Text = NumbF_EARN.Text
            TextA_MOBILE.Text = TextF_MOBILE.Text
            ' The disability choice is also copied by index, so it relies on the same list-order
            ' rule as occupation.
            DropA_CRIPPLE.SelectedIndex = DropF_CRIPPLE.SelectedIndex
            ' If no item has that value, FindByValue returns Nothing, IndexOf gives -1 and the
            ' selection is cleared.
            DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(1))
        ElseIf RadioRelative.SelectedValue = 2 Then
            ' The mother branch makes the same copies as the father branch and picks the relation
            ' item with value 2 instead of 1.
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
    ''' Order matters: validate, update the applicant row, re-read it for the application number,
    ''' recount the new reporting day and, if it changed, the old one, then confirm and go back to
    ''' ReFormMO1.aspx. Nothing is written when CheckBlankData fails.
    ''' </summary>
    Protected Sub ButtonSave_Click(sender As Object, e As EventArgs)
        Dim ClientIPAddress As String = "xxx.xxx.xxx.xxx"
        ' ServerVariables gives Nothing for an absent header, and in VB Nothing = "" is true. So
        ' an absent or an empty X-Forwarded-For both fall back to REMOTE_ADDR. A header holding a
        ' list of addresses is stored whole.
        ClientIPAddress = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
        If ClientIPAddress = "" Then
            ClientIPAddress = Request.ServerVariables("REMOTE_ADDR") ' REMOTE_HOST  REMOTE_ADDR  HTTP_X_FORWARDED_FOR 
        End If
        ' A DbCommand is built and anything is written only when this returns True; on False,
        ' CheckBlankData has already focused the field and shown its message, and the handler ends
        ' without touching the database.
        If CheckBlankData() = True Then
            Dim FORMdbCMD As OleDbCommand
            Dim sParam As String
            ' The main UPDATE goes through a freshy4dbform helper on the mapped file path, while
            ' the later reads open plain OleDbConnection objects on the same path.
            Dim db4txtform As New freshy4dbform(Server.MapPath(FormDataBase))
            Dim EnglishName As String = ""
            db4txtform.Password = "YOUR_DB_PASSWORD"
            ' OLE DB binds parameters by position, not by name, so the placeholders must keep the
            ' order in which they are declared. Admit_Counter=@P84 is the last placeholder and
            ' must stay last in the list.
            sParam = "Update " & FormTable & " Set FIRSTNAME=@P1,LASTNAME=@P2,NICKNAME=@P3,EnglishNAME=@P4,PIN=@P5,BIRTHDAY=@P6,AdType=@P7,Program_Code=@P8,PROGRAM=@P9,PREFIX=@P10,Blood_Group=@P11,Talent=@P12,Mobile=@P13,E_Mail=@P14,ExSCH_NAME=@P15,ExSCH_AMPHUR=@P16,ExSCH_PROVINCE=@P17,ExEDBE=@P18,ClientIP=@P19,SEX=@P20,RELIGION=@P21,Race=@P22,Nationality=@P23,CRIPPLE=@P24,Talent_Code=@P25,Weight=@P26,Height=@P27,Home_ID=@P28,P_HOME=@P29,p_village=@P30,P_NO=@P31,P_GROUP=@P32,P_SOI=@P33,P_STREET=@P34,P_TUMBOL=@P35,P_AMPHUR=@P36,P_PROVINCE=@P37,P_ZIP=@P38,P_PHONE=@P39,Latitude=@P40,Longitude=@P41,AdService=@P42,TRAVELBY=@P43,S_HM_FAR=@P44,S_HM_TravelFee=@P45,S_HM_TravelTime=@P46,BTAMBOL=@P47,BAMPHUR=@P48,BPROVINCE=@P49,BHOSPITAL=@P50,Home_Related=@P51,School_Related=@P52,House_Code=@P53,F_PIN=@P54,F_NAME=@P55,F_Occupation=@P56,F_EARN=@P57,F_Mobile=@P58,F_Cripple=@P59,M_PIN=@P60,M_NAME=@P61,M_Occupation=@P62,M_EARN=@P63,M_Mobile=@P64,M_Cripple=@P65,A_PIN=@P66,A_NAME=@P67,A_Occupation=@P68,A_EARN=@P69,A_Mobile=@P70,A_Relative=@P71,A_Cripple=@P72,FM_Status=@P73,A_Relation=@P74,ChkData=@P75,UpdateTime=@P76,DATE_ReForm=@P77,Admit_Reform_Status=@P78,ExSCH_TUMBOL=@P79,ComeInDay=@P80,EPREFIX=@P81,EFIRSTNAME=@P82,ELASTNAME=@P83 Where Admit_Counter=@P84"
            FORMdbCMD = db4txtform.CreateCommand(sParam)
            ' The Parameters("@Pn") lookups below need this call to have added parameters under
            ' exactly those names, because looking up a name that is not in the collection makes
            ' the indexer throw.
            db4txtform.CreateParameter(FORMdbCMD, "TTTTTTTTTTTTTTTTTTTIIIIIISSTTTTTTTTTTTTTTIISSSTTTTIIITTISTITTISTITTISTTIIITTTTTTTTTI")

            ' Prefix and first name are joined with no space, and two spaces go before the last
            ' name: prefix "X", first "Y", last "Z" give "XY  Z".
            EnglishName = TextEPREFIX.Text.ToString + TextEFirstName.Text.ToString + "  " + TextELastName.Text.ToString
            ' Text boxes are stored as typed, with no trimming and no empty-to-null step, so a
            ' blank box writes an empty string.
            FORMdbCMD.Parameters("@P1").Value = TextFirstName.Text.ToString
            FORMdbCMD.Parameters("@P2").Value = TextLastName.Text.ToString

            FORMdbCMD.Parameters("@P3").Value = TextNICKNAME.Text.ToString
            ' The English name is stored twice: joined here as EnglishNAME, and split into
            ' EPREFIX, EFIRSTNAME and ELASTNAME at @P81 to @P83.
            FORMdbCMD.Parameters("@P4").Value = EnglishName
            FORMdbCMD.Parameters("@P5").Value = TextPIN.Text.ToString
            FORMdbCMD.Parameters("@P6").Value = TextBirthDay.Text.ToString
            ' The label is filled first and the parameter reads it back, so the label shows
            ' exactly what is stored.
            LblAdType.Text = DropAdType.SelectedValue.ToString
            FORMdbCMD.Parameters("@P7").Value = LblAdType.Text

            ' Program_Code, like the other coded choices here, is mirrored into a label before
            ' binding, so lblProgram shows the value and lblPrograms the display text.
            lblProgram.Text = DropProgram.SelectedValue.ToString
            ' Program_Code takes the item value and PROGRAM its display text.
            lblPrograms.Text = DropProgram.SelectedItem.ToString
            FORMdbCMD.Parameters("@P8").Value = lblProgram.Text
            FORMdbCMD.Parameters("@P9").Value = lblPrograms.Text
            ' On a list control Text returns the selected value, so PREFIX gets the value while
            ' Blood_Group below gets the item text.
            lblPrefix.Text = DropPrefix.Text.ToString
            FORMdbCMD.Parameters("@P10").Value = lblPrefix.Text
            ' Blood_Group takes the item text, but CheckBlankData tests DropBlood.Text, which is
            ' the selected value, so the check and the stored text match only if that list's value
            ' and text agree.
            FORMdbCMD.Parameters("@P11").Value = DropBlood.SelectedItem.ToString
            FORMdbCMD.Parameters("@P12").Value = TextTalent.Text.ToString
            FORMdbCMD.Parameters("@P13").Value = TextMobile.Text.ToString
            FORMdbCMD.Parameters("@P14").Value = TextE_Mail.Text.ToString
            FORMdbCMD.Parameters("@P15").Value = TextSCH_NAME.Text.ToString
            FORMdbCMD.Parameters("@P16").Value = TextSCH_Amphur.Text.ToString
            FORMdbCMD.Parameters("@P17").Value = TextSCH_Province.Text.ToString
            FORMdbCMD.Parameters("@P18").Value = TextExEDBE.Text.ToString
            ' ClientIP is the address worked out at the top of the handler, from the forwarded
            ' header or REMOTE_ADDR.
            FORMdbCMD.Parameters("@P19").Value = ClientIPAddress
            ' Sex is the radio list's value; CheckBlankData has already made sure that some value
            ' is selected.
            lblSex.Text = RadioButtonList1.SelectedValue.ToString
            FORMdbCMD.Parameters("@P20").Value = lblSex.Text
            lblReligion.Text = DropReligion.SelectedValue.ToString
            lblRace.Text = DropRace.SelectedValue.ToString
            lblNationality.Text = DropNationality.SelectedValue.ToString
            ' Each of these labels echoes the exact value sent to the database, as with LblAdType
            ' above.
            lblCRIPPLE.Text = DropCRIPPLE.SelectedValue.ToString
            lblTalent.Text = DropTalent.SelectedValue.ToString
            FORMdbCMD.Parameters("@P21").Value = lblReligion.Text
            FORMdbCMD.Parameters("@P22").Value = lblRace.Text
            FORMdbCMD.Parameters("@P23").Value = lblNationality.Text
            FORMdbCMD.Parameters("@P24").Value = lblCRIPPLE.Text
            FORMdbCMD.Parameters("@P25").Value = lblTalent.Text
            ' Weight, height and the other Numb fields are sent as text and are not parsed here,
            ' so nothing on this page checks that they are numeric.
            FORMdbCMD.Parameters("@P26").Value = NumbWeight.Text.ToString
            FORMdbCMD.Parameters("@P27").Value = NumbHeight.Text.ToString
            ' Home_ID may be empty, because CheckBlankData only limits it to at most 11
            ' characters.
            FORMdbCMD.Parameters("@P28").Value = TextHome_ID.Text.ToString
            FORMdbCMD.Parameters("@P29").Value = TextP_HOME.Text.ToString
            FORMdbCMD.Parameters("@P30").Value = TextP_VILLAGE.Text.ToString
            FORMdbCMD.Parameters("@P31").Value = TextP_NO.Text.ToString
            FORMdbCMD.Parameters("@P32").Value = TextP_GROUP.Text.ToString
            FORMdbCMD.Parameters("@P33").Value = TextSoi.Text.ToString
            FORMdbCMD.Parameters("@P34").Value = TextStreet.Text.ToString
            FORMdbCMD.Parameters("@P35").Value = TextP_TUMBOL.Text.ToString
            FORMdbCMD.Parameters("@P36").Value = TextP_AMPHUR.Text.ToString
            FORMdbCMD.Parameters("@P37").Value = TextP_PROVINC.Text.ToString
            FORMdbCMD.Parameters("@P38").Value = TextP_ZIP.Text.ToString
            FORMdbCMD.Parameters("@P39").Value = TextP_PHONE.Text.ToString
            ' The coordinates are stored as typed; MapToHome_Click later puts the same two boxes
            ' into the map link.
            FORMdbCMD.Parameters("@P40").Value = TextLatitude.Text.ToString
            FORMdbCMD.Parameters("@P41").Value = TextLongitude.Text.ToString
            lblAdservice.Text = RadioButtonList2.SelectedValue.ToString
            FORMdbCMD.Parameters("@P42").Value = lblAdservice.Text
            lblTRAVELBY.Text = DropTRAVELBY.SelectedValue.ToString
            FORMdbCMD.Parameters("@P43").Value = lblTRAVELBY.Text
            FORMdbCMD.Parameters("@P44").Value = NumbS_HM_FAR.Text.ToString
            FORMdbCMD.Parameters("@P45").Value = NumbS_HM_TravelFee.Text.ToString
            FORMdbCMD.Parameters("@P46").Value = NumbS_HM_TravelTime.Text.ToString
            FORMdbCMD.Parameters("@P47").Value = TextBTambol.Text.ToString
            FORMdbCMD.Parameters("@P48").Value = TextBAmphur.Text.ToString
            FORMdbCMD.Parameters("@P49").Value = TextBProvince.Text.ToString
            FORMdbCMD.Parameters("@P50").Value = TextBHospital.Text.ToString
            FORMdbCMD.Parameters("@P51").Value = NumbHome_Related.Text.ToString
            FORMdbCMD.Parameters("@P52").Value = NumbSchool_Related.Text.ToString
            lblHouseCode.Text = DropHouseCode.SelectedValue.ToString
            FORMdbCMD.Parameters("@P53").Value = lblHouseCode.Text
            ' Father M Moter 19 Jan 2559
            lblF_Occupation.Text = DropF_Occupation.SelectedValue.ToString
            lblF_CRIPPLE.Text = DropF_CRIPPLE.SelectedValue.ToString
            ' Father and mother PINs may be blank or shorter than 13 characters, because only an
            ' upper limit of 13 is checked.
            FORMdbCMD.Parameters("@P54").Value = TextF_PIN.Text.ToString
            FORMdbCMD.Parameters("@P55").Value = TextF_NAME.Text.ToString
            FORMdbCMD.Parameters("@P56").Value = lblF_Occupation.Text
            FORMdbCMD.Parameters("@P57").Value = NumbF_EARN.Text.ToString
            FORMdbCMD.Parameters("@P58").Value = TextF_MOBILE.Text.ToString
            FORMdbCMD.Parameters("@P59").Value = lblF_CRIPPLE.Text
            lblM_Occupation.Text = DropM_Occupation.SelectedValue.ToString
            lblM_CRIPPLE.Text = DropM_CRIPPLE.SelectedValue.ToString
            FORMdbCMD.Parameters("@P60").Value = TextM_PIN.Text.ToString
            FORMdbCMD.Parameters("@P61").Value = TextM_NAME.Text.ToString
            FORMdbCMD.Parameters("@P62").Value = lblM_Occupation.Text
            FORMdbCMD.Parameters("@P63").Value = NumbM_EARN.Text.ToString
            FORMdbCMD.Parameters("@P64").Value = TextM_MOBILE.Text.ToString
            FORMdbCMD.Parameters("@P65").Value = lblM_CRIPPLE.Text
            lblA_Occupation.Text = DropA_Occupation.SelectedValue.ToString
            lblA_CRIPPLE.Text = DropA_CRIPPLE.SelectedValue.ToString
            ' The guardian values may have been copied in by RadioRelative_SelectedIndexChanged,
            ' but they are read back from the guardian controls, so any edit made after the copy
            ' is what gets stored.
            FORMdbCMD.Parameters("@P66").Value = TextA_PIN.Text.ToString
            FORMdbCMD.Parameters("@P67").Value = TextA_NAME.Text.ToString
            FORMdbCMD.Parameters("@P68").Value = lblA_Occupation.Text
            FORMdbCMD.Parameters("@P69").Value = NumbA_EARN.Text.ToString
            FORMdbCMD.Parameters("@P70").Value = TextA_MOBILE.Text.ToString
            ' A_Relative stores the display text of the chosen item, not its value.
            FORMdbCMD.Parameters("@P71").Value = RadioRelative.SelectedItem.ToString
            FORMdbCMD.Parameters("@P72").Value = lblA_CRIPPLE.Text
            lblFM_Status.Text = DropFM_Status.SelectedValue.ToString
            FORMdbCMD.Parameters("@P73").Value = lblFM_Status.Text
            ' A_Relation stores the list's value, which the copy handler sets to the item with
            ' value 1 or 2.
            lblA_Relation.Text = DropA_Relation.SelectedValue.ToString
            FORMdbCMD.Parameters("@P74").Value = lblA_Relation.Text
            Dim ChkData As String = ""
            ' CreateChkData gets trimmed values, while PIN and names are stored untrimmed above.
            ChkData = CreateChkData(TextPIN.Text.ToString.Trim, TextFirstName.Text.ToString.Trim, TextLastName.Text.ToString.Trim)
            L75.Text = ChkData.ToString
            ' The year is shifted by 543 to the Buddhist Era, so 2024 is written as 2567. The time
            ' part has a space before the seconds, e.g. "14:05 09", not a colon.
            L76.Text = digit2(Now.Day) & "/" & digit2(Now.Month) & "/" & digit2(Now.Year + 543) & " " & Date.Now.ToString("HH:mm ss")
            ' Every save resets Admit_Reform_Status to "0".
            L78.Text = "0"
            ' L75 to L78 are labels, so the check data, time stamp and status shown on the page
            ' match what is written.
            FORMdbCMD.Parameters("@P75").Value = L75.Text.ToString
            FORMdbCMD.Parameters("@P76").Value = L76.Text.ToString
            ' L77 is not assigned in this handler, so DATE_ReForm keeps whatever the label already
            ' holds.
            FORMdbCMD.Parameters("@P77").Value = L77.Text.ToString
            FORMdbCMD.Parameters("@P78").Value = L78.Text.ToString
            FORMdbCMD.Parameters("@P79").Value = TextSCH_Tumbol.Text.ToString
            ' Text of the list gives its selected value, and the same value drives the recount
            ' below.
            FORMdbCMD.Parameters("@P80").Value = DropComeInDay.Text.ToString
            FORMdbCMD.Parameters("@P81").Value = TextEPREFIX.Text.ToString
            FORMdbCMD.Parameters("@P82").Value = TextEFirstName.Text.ToString
            FORMdbCMD.Parameters("@P83").Value = TextELastName.Text.ToString
            ' Admit_Counter is a label that holds the record's key before this click, and the
            ' UPDATE touches only that row. Below, only -1 is treated as failure, so an UPDATE
            ' that matches no row still goes on to the recount and the success message.
            FORMdbCMD.Parameters("@P84").Value = Admit_Counter.Text.ToString
            Dim iReturn As Integer = db4txtform.Execute(FORMdbCMD)
            ' A result of -1 stops here, so the day counts below are left untouched.
            If iReturn = -1 Then
                ' The failure message joins the prefix value, not its display text, to the first
                ' and last names.
                Message(Me.Page, "ไม่สามารถบันทึกใบสมัครของ  [" & DropPrefix.Text.ToString & TextFirstName.Text.ToString & "  " & TextLastName.Text.ToString & "]\nพบปัญหาจากข้อมูล")
                Exit Sub
            End If
            '  End of update program ---------------------------------------------------------
            Dim Admit_Counter2 As Integer = 0
            Dim SqlCmd, sPath, xPin, xBirthday, sName2 As String

            xPin = TextPIN.Text.ToString
            xBirthday = TextBirthDay.Text.ToString
            ' The row is found again by PIN and BIRTHDAY, not by Admit_Counter. With SingleRow
            ' only the first match is read when several applicants share both values. If none
            ' match, Admit_Counter2 stays 0 and the message shows application 0.
            SqlCmd = "select Admit_Counter,FIRSTNAME,LASTNAME,Admit_ID from " & FormTable & " Where PIN = @P1 and BIRTHDAY = @P2"
            sPath = Server.MapPath(FormDataBase)
            ' The reads open their own ACE connections on the same file rather than going through
            ' freshy4dbform.
            Dim namecn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & sPath & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Persist Security Info=False")
            Dim namecmd As New OleDbCommand(SqlCmd, namecn)
            ' OLE DB binds these by position, so the PIN must be added first and the birthday
            ' second, matching their order in the WHERE clause.
            namecmd.Parameters.AddWithValue("@P1", xPin)
            namecmd.Parameters.AddWithValue("@P2", xBirthday)
            namecn.Open()
            Dim namedr As OleDbDataReader = namecmd.ExecuteReader(CommandBehavior.SingleRow)
            If namedr.Read() Then
                ' Item(0) is the Admit_Counter column, converted to Integer on assignment; it
                ' becomes the application number in the final message.
                Admit_Counter2 = namedr.Item(0)
                sName2 = namedr.Item(1).ToString & "  " & namedr.Item(2).ToString
            End If
            ' The reader and connection are closed before the next query opens another connection
            ' on the same file.
            namedr.Close()
            namecn.Close()

            ' Start Check Come In Day
            Dim ChildCheckIN As Integer = 0
            ' The count runs after the UPDATE has finished, so the edited row is already counted
            ' under its new reporting day. It is a full recount rather than plus one, so saving
            ' the same record twice does not inflate the total.
            SqlCmd = "select count(*) as nExist from " & FormTable & " where adtype = @P1 and comeinday = @P2"
            Dim CheckIN As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & sPath & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Persist Security Info=False")
            Dim CountCmd As New OleDbCommand(SqlCmd, CheckIN)
            ' AdType here is the same list value written to the row as @P7, and ComeInDay the same
            ' value as @P80, so the count includes the row just saved.
            CountCmd.Parameters.AddWithValue("@P1", DropAdType.SelectedValue.ToString)
            CountCmd.Parameters.AddWithValue("@P2", DropComeInDay.Text.ToString)
            CheckIN.Open()
            Dim CountDr As OleDbDataReader = CountCmd.ExecuteReader(CommandBehavior.SingleRow)
            If CountDr.Read() Then
                ' count(*) without GROUP BY returns exactly one row, so Read succeeds and the
                ' total, 0 or more, replaces the initial 0.
                ChildCheckIN = CountDr.Item(0)
            End If
            CountDr.Close()
            CheckIN.Close()
            Dim db4CheckinCmd As OleDbCommand
            Dim sParamA As String
            Dim freshy4dbformA As New freshy4dbform(Server.MapPath(FormDataBase))
            freshy4dbformA.Password = "YOUR_DB_PASSWORD"
            ' If CheckIN has no row for this AdType and ComeInDay, nothing is written. No row is
            ' created here.
            sParamA = "Update CheckIN Set ChildCheckIN=@P1 Where AdType=@P2 and ComeInDay=@P3"
            db4CheckinCmd = freshy4dbformA.CreateCommand(sParamA)
            ' The parameters are filled in placeholder order: the count first, then AdType and
            ' ComeInDay for the WHERE clause.
            freshy4dbformA.CreateParameter(db4CheckinCmd, "ITT")
            ' The count is passed as text; for example, 12 matching applicants store "12".
            db4CheckinCmd.Parameters("@P1").Value = ChildCheckIN.ToString
            db4CheckinCmd.Parameters("@P2").Value = DropAdType.SelectedValue.ToString
            db4CheckinCmd.Parameters("@P3").Value = DropComeInDay.Text.ToString
            freshy4dbformA.Execute(db4CheckinCmd)
            freshy4dbformA.CloseDB()
            ' When the reporting day was changed, the day held in lblComeInDay is recounted too.
            ' Otherwise its total would still include this applicant.
            If lblComeInDay.Text <> DropComeInDay.Text.ToString Then

                ' Start Check Come In Day
                Dim ChildCheckINB As Integer = 0
                ' This is the same query for the old day. Because the UPDATE has already moved the
                ' row, it is no longer counted there: an old day holding 30 before the change
                ' recounts to 29.
                SqlCmd = "select count(*) as nExist from " & FormTable & " where adtype = @P1 and comeinday = @P2"
                Dim CheckINB As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & sPath & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Persist Security Info=False")
                Dim CountCmdB As New OleDbCommand(SqlCmd, CheckINB)
                CountCmdB.Parameters.AddWithValue("@P1", DropAdType.SelectedValue.ToString)
                ' The old day is read straight from lblComeInDay, which was compared with the
                ' list's value just above.
                CountCmdB.Parameters.AddWithValue("@P2", lblComeInDay.Text)
                CheckINB.Open()
                Dim CountDrB As OleDbDataReader = CountCmdB.ExecuteReader(CommandBehavior.SingleRow)
                If CountDrB.Read() Then
                    ChildCheckINB = CountDrB.Item(0)
                End If
                CountDrB.Close()
                CheckINB.Close()
                Dim db4CheckinCmdB As OleDbCommand
                Dim sParamB As String
                Dim freshy4dbformB As New freshy4dbform(Server.MapPath(FormDataBase))
                freshy4dbformB.Password = "YOUR_DB_PASSWORD"
                sParamB = "Update CheckIN Set ChildCheckIN=@P1 Where AdType=@P2 and ComeInDay=@P3"
                db4CheckinCmdB = freshy4dbformB.CreateCommand(sParamB)
                freshy4dbformA.CreateParameter(db4CheckinCmdB, "ITT")
                db4CheckinCmdB.Parameters("@P1").Value = ChildCheckINB.ToString
                db4CheckinCmdB.Parameters("@P2").Value = DropAdType.SelectedValue.ToString
                db4CheckinCmdB.Parameters("@P3").Value = lblComeInDay.Text
                freshy4dbformB.Execute(db4CheckinCmdB)
                freshy4dbformB.CloseDB()
            End If

            ' The application number shown is Admit_Counter2 from the re-read, and the day shown
            ' is the newly chosen ComeInDay value.
            Message(Me.Page, "บันทึกปรับปรุงใบสมัครของ  [" & TextPIN.Text.ToString & "]\n" & DropPrefix.Text.ToString & TextFirstName.Text.ToString & "  " & TextLastName.Text.ToString & "\nเสร็จเรียบร้อยแล้ว..ใบสมัครที่ " & Admit_Counter2.ToString & "\nจากนั้นให้นักเรียนมายืนยันสมัครจริงที่โรงเรียนในวันที่ [" & DropComeInDay.Text.ToString & "]\n***คำเตือน:การสมัครเข้ายังไม่สิ้นสุด***")
            ' Both save buttons and both cancel buttons are changed together, along with the
            ' confirm extender and its text.
            ButtonSave.Enabled = False
            ButtonCancel.Text = "ยุติ-บันทึกเสร็จแล้ว"
            ButtonSave2.Enabled = False
            ButtonCancel2.Text = "ยุติ-บันทึกเสร็จแล้ว"
            ConfirmButtonExtender2.Enabled = False
            ConfirmButtonExtender2.ConfirmText = "ต้องการยุติ บันทึกใบสมัครเสร็จเรียบร้อยแล้ว !"
            ' Server.Transfer hands the request to ReFormMO1.aspx and ends this one, so nothing
            ' after it runs.
            Server.Transfer("ReFormMO1.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Checks fields in order and stops at the first gap: that control gets focus, one message is
    ''' shown and False is returned. Only one problem is reported per click.
    ''' </summary>
    Function CheckBlankData() As Boolean
        Dim xReturn As Boolean = True
        ' Only the length is checked, so any 13 characters pass.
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
        ' This is reached only when no check failed, so xReturn still holds its initial True.
        Return xReturn
    End Function

    ''' <summary>
    ''' Leaves without saving anything.
    ''' </summary>
    Protected Sub ButtonCancel_Click(sender As Object, e As EventArgs)
        Server.Transfer("ReFormMO1.aspx")
    End Sub

    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' SaveUpload takes the PIN from Session("RecoPIN"), not from TextPIN. A non-Nothing result
        ' is shown as a message. Unlike the numbered upload buttons, no slot number is passed.
        Dim msg As String = SaveUpload(Server, FileUpload1, Session("RecoPIN"), StudImage) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim vPIN As String = TextPIN.Text.ToString
        Dim vBirthDay As String = TextBirthDay.Text.ToString
        ' An empty PIN or birthday, or a PIN that is not exactly 13 characters, is rejected before
        ' the database is opened.
        If vPIN = "" Or vBirthDay = "" Or vPIN.Length <> 13 Then
            Message(Me.Page, "บันทึกหมายเลขประชาชนหรือวันเดือนปีเกิดไม่ถูกต้อง...\nตรวจสอบข้อมูลใหม่ ?")
            Exit Sub
        End If
        Dim ObjConnection As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Server.MapPath(FormDataBase) & ";Jet OLEDB:Database Password=" & FormPassword & ";Persist Security Info=False")
        ' The placeholders are "?", so the parameter names added below do not matter for binding;
        ' only the order counts, PIN first and BIRTHDAY second.
        Dim OLEDBCommand As New OleDbCommand("select PIN,PREFIX,FIRSTNAME,LASTNAME,Admit_Reform_Status,DATE_ReForm,DATE_Admit,Admit_ID from " & FormTable & " Where PIN = ? and BIRTHDAY = ?", ObjConnection)
        OLEDBCommand.Parameters.AddWithValue("@PIN", vPIN)
        OLEDBCommand.Parameters.AddWithValue("@BIRTHDAY", vBirthDay)
        ObjConnection.Open()
        Dim OLEDBReader As OleDbDataReader = OLEDBCommand.ExecuteReader(CommandBehavior.SingleRow)
        If OLEDBReader.Read Then
            ' Only the PIN column of the found row is used; it and xLevel go into session before
            ' the transfer to ReFormMoXPdf.aspx.
            Session.Item("ssPIN") = OLEDBReader(0).ToString
            Session.Item("ssLevel") = xLevel
            ' The reader and connection are closed before Server.Transfer, because the transfer
            ' ends this request and no line after it would run.
            OLEDBReader.Close()
            ObjConnection.Close()
            Server.Transfer("ReFormMoXPdf.aspx")
        Else
            OLEDBReader.Close()
            ObjConnection.Close()
            ' When there is no match, session is left unchanged and the message repeats the PIN
            ' and birthday that were searched.
            Message(Me.Page, "ยังไม่พบระเบียนข้อมูลการสมัครนักเรียนหมายเลขประชาชน " & vPIN & " วันเดือนปีเกิด " & vBirthDay & "\nโปรดตรวจสอบการรับสมัครหรือรอการอัพเดตข้อมูลจากทางโรงเรียน ?")
        End If
    End Sub

    Protected Sub MapToHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapToHome.Click
        Dim vN1, vE1 As String
        If Not TextLatitude.Text.Trim Is Nothing And Not TextLongitude.Text.Trim Is Nothing Then
            Dim ObjConnection As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Server.MapPath(MoDataBase) & ";Jet OLEDB:Database Password=" & MoPassword & ";Persist Security Info=False")
            ' The origin point is the School row with the lowest SCH_ID, picked by TOP 1 with
            ' ORDER BY. With an empty table there is no Rows(0), and the handler throws before
            ' redirecting.
            Dim ObjDataAdapter As New OleDbDataAdapter("SELECT top 1 [SCH_ID], [SCH_NAME], [AREA_ID], [SCH_PROVINCE], [Latitude], [Longitude] FROM [School] ORDER BY [SCH_ID]", ObjConnection)
            Dim ObjDataSet As New DataSet
            ObjDataAdapter.Fill(ObjDataSet, "School")
            Dim objDr As DataRow = ObjDataSet.Tables("School").Rows(0)
            vN1 = objDr.Item("Latitude")
            vE1 = objDr.Item("Longitude")
            ObjDataSet.Clear()
            ObjConnection.Close()
            ' Names and home coordinates are URL-encoded, while the school coordinates are
            ' appended as read. Response.Redirect ends the response, so nothing after it runs.
            Response.Redirect("maptohome.aspx?C=" & Server.UrlEncode(TextPIN.Text.Trim) & "&S=" & Server.UrlEncode(TextFirstName.Text.Trim) & "&R=" & Server.UrlEncode(TextLastName.Text.Trim) & _
                    "&N1=" & vN1 & "&E1=" & vE1 & "&N2=" & Server.UrlEncode(TextLatitude.Text.Trim) & "&E2=" & Server.UrlEncode(TextLongitude.Text.Trim))
        End If
    End Sub

    Protected Sub btnUpload1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Slot 1 pairs docUpload1 with ImageButton1, and each numbered handler below follows the
        ' same pattern with its own number, nine slots in all.
        Dim msg As String = SaveUpload(Server, docUpload1, Session("RecoPIN"), ImageButton1, 1) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        ' The file reference comes from lblUpload1, and the student's names and the button's
        ' current image URL are passed along with it.
        OpenDocument(Response, lblUpload1.Text, TextFirstName.Text, TextLastName.Text, ImageButton1.ImageUrl)
    End Sub

    Protected Sub btnUpload2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String = SaveUpload(Server, docUpload2, Session("RecoPIN"), ImageButton2, 2) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload2.Text, TextFirstName.Text, TextLastName.Text, ImageButton2.ImageUrl)
    End Sub

    Protected Sub btnUpload3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String = SaveUpload(Server, docUpload3, Session("RecoPIN"), ImageButton3, 3) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload3.Text, TextFirstName.Text, TextLastName.Text, ImageButton3.ImageUrl)
    End Sub

    Protected Sub btnUpload4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String = SaveUpload(Server, docUpload4, Session("RecoPIN"), ImageButton4, 4) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton4_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload4.Text, TextFirstName.Text, TextLastName.Text, ImageButton4.ImageUrl)
    End Sub

    Protected Sub btnUpload5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String = SaveUpload(Server, docUpload5, Session("RecoPIN"), ImageButton5, 5) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton5_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload5.Text, TextFirstName.Text, TextLastName.Text, ImageButton5.ImageUrl)
    End Sub

    Protected Sub btnUpload6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String = SaveUpload(Server, docUpload6, Session("RecoPIN"), ImageButton6, 6) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton6_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload6.Text, TextFirstName.Text, TextLastName.Text, ImageButton6.ImageUrl)
    End Sub

    Protected Sub btnUpload7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String = SaveUpload(Server, docUpload7, Session("RecoPIN"), ImageButton7, 7) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton7_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload7.Text, TextFirstName.Text, TextLastName.Text, ImageButton7.ImageUrl)
    End Sub

    Protected Sub btnUpload8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String = SaveUpload(Server, docUpload8, Session("RecoPIN"), ImageButton8, 8) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton8_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload8.Text, TextFirstName.Text, TextLastName.Text, ImageButton8.ImageUrl)
    End Sub

    Protected Sub btnUpload9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msg As String = SaveUpload(Server, docUpload9, Session("RecoPIN"), ImageButton9, 9) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

    Protected Sub ImageButton9_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        ' The last slot uses lblUpload9 and ImageButton9 in the same way as the slots before it.
        OpenDocument(Response, lblUpload9.Text, TextFirstName.Text, TextLastName.Text, ImageButton9.ImageUrl)
    End Sub

    Protected Sub ButtonMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Goes back to ReFormMO1.aspx without saving, the same as ButtonCancel_Click.
        Server.Transfer("ReFormMO1.aspx")
    End Sub

    Protected Sub ButtonConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only -1 counts as failure, so any other count, 0 included, takes the success branch.
        If SaveAdmitWeb(True) = -1 Then
            Message(Me.Page, "ไม่สามารถบันทึกยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง  [" _
                & DropPrefix.Text.ToString + TextFirstName.Text.ToString + "  " + TextLastName.Text.ToString + "]" + "\nตรวจสอบข้อมูล")
        Else
            Message(Me.Page, "ยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง  [" _
                            & TextPIN.Text.ToString + "]" + "\n" _
                            & DropPrefix.Text.ToString + TextFirstName.Text.ToString + "  " + TextLastName.Text.ToString + "\nคณะกรรมการจะตรวจสอบข้อมูลและหลักฐานการสมัครของนักเรียน" _
                            & "\nติดตามผลการตรวจสอบได้จาก[ตรวจสอบรายช่ือ] และ [พิมพ์บัตรเข้าสอบ]" _
                            & "\n***คำเตือน:การสมัครเข้าสิ้นสุดเมื่อสามารถพิมพ์บัตรเข้าสอบได้***")
        End If
        ' The transfer runs after either message, so both success and failure return to the list
        ' page.
        Server.Transfer("ReFormMO1.aspx")
    End Sub

    Protected Sub ButtonNoConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clearing the confirmation goes through the same function, with False written to
        ' Admit_Web.
        If SaveAdmitWeb(False) = -1 Then
            Message(Me.Page, "ไม่สามารถยกเลิกยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง  [" _
                & DropPrefix.Text.ToString + TextFirstName.Text.ToString + "  " + TextLastName.Text.ToString + "]" + "\nตรวจสอบข้อมูล")
        Else
            Message(Me.Page, "ยกเลิกยืนยันส่งเอกสารหลักฐานครบและขอสมัครจริง" + "\n[" _
                            & TextPIN.Text.ToString + "]" + "\n" _
                            & DropPrefix.Text.ToString + TextFirstName.Text.ToString + "  " + TextLastName.Text.ToString + "]" _
                            & "\n***เรียบร้อยแล้ว ท่านสามารถกลับยืนยันใหม่ได้อีกก่อนการสมัครจะสิ้นสุดลง***")
        End If
        Server.Transfer("ReFormMO1.aspx")
    End Sub

    ''' <summary>
    ''' Stores the online confirmation (Admit_Web) with the time and the client's address, as the
    ''' confirm buttons of ReFormMO4Upd do; gives the rows written, or -1.
    ''' </summary>
    Private Function SaveAdmitWeb(ByVal admit As Boolean) As Integer
        Dim clientIp As String = "xxx.xxx.xxx.xxx"
        ' This is the same address fallback as in ButtonSave_Click: REMOTE_ADDR is used when the
        ' header is absent or empty.
        clientIp = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
        If clientIp = "" Then
            clientIp = Request.ServerVariables("REMOTE_ADDR")
        End If
        Dim db As New freshy4dbform(Server.MapPath(FormDataBase))
        db.Password = FormPassword
        Dim cmd As OleDbCommand = db.CreateCommand("Update " & FormTable & " Set Admit_Web=@P1,UpdateTime=@P2,ClientIP=@P3 Where Admit_Counter=@P4")
        db.CreateParameter(cmd, "BTTI")
        cmd.Parameters("@P1").Value = admit
        ' The stamp matches L76 in ButtonSave_Click: the year is plus 543, so 2024 becomes 2567,
        ' and the time uses "HH:mm ss".
        cmd.Parameters("@P2").Value = (digit2(Now.Day) + "/" + digit2(Now.Month) + "/" + digit2(Now.Year + 543) + " " + Date.Now.ToString("HH:mm ss"))
        cmd.Parameters("@P3").Value = clientIp
        ' The row is chosen by the Admit_Counter label alone, and only Admit_Web, UpdateTime and
        ' ClientIP change in it.
        cmd.Parameters("@P4").Value = Admit_Counter.Text.ToString
        ' The helper's Execute result is returned unchanged, and both callers test it only for -1.
        Return db.Execute(cmd)
    End Function

End Class
