Partial Public Class ReFormMO4Upd

    ''' <summary>
    ''' As ReFormMO1Upd's: fills the guardian fields from the father (1) or the mother (2).
    ''' </summary>
    Protected Sub RadioRelative_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Values are compared as numbers through implicit conversion, so "1" copies the father's
        ' fields and "2" the mother's. Any other choice leaves the guardian fields as they are,
        ' for manual entry.
        If RadioRelative.SelectedValue = 1 Then
            TextA_PIN.Text = TextF_PIN.Text
            TextA_NAME.Text = TextF_NAME.Text
            ' Copying SelectedIndex rather than the value assumes the father, mother and guardian
            ' dropdowns list the same items in the same order; reordering one list would copy the
            ' wrong occupation or disability code.
            DropA_Occupation.SelectedIndex = DropF_Occupation.SelectedIndex
            NumbA_EARN.Text = NumbF_EARN.Text
            TextA_MOBILE.Text = TextF_MOBILE.Text
            DropA_CRIPPLE.SelectedIndex = DropF_CRIPPLE.SelectedIndex
            ' FindByValue(1) looks up the item whose value is "1". If that value is missing,
            ' IndexOf receives Nothing, returns -1, and the guardian relation is left with no
            ' selection.
            DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(1))
        ElseIf RadioRelative.SelectedValue = 2 Then
            TextA_PIN.Text = TextM_PIN.Text
            TextA_NAME.Text = TextM_NAME.Text
            DropA_Occupation.SelectedIndex = DropM_Occupation.SelectedIndex
            NumbA_EARN.Text = NumbM_EARN.Text
            TextA_MOBILE.Text = TextM_MOBILE.Text
            DropA_CRIPPLE.SelectedIndex = DropM_CRIPPLE.SelectedIndex
            ' Same lookup with value "2" for the mother. A missing item again clears the selection
            ' rather than raising an error.
            DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(2))
        End If
    End Sub

    ''' <summary>
    ''' As ReFormMO1Upd's (ButtonSave and ButtonSave2): validate, update the StudentF4 row with
    ''' also the two further programs and the former student ID, re-read it for the application
    ''' number, recount the new reporting day and, if it changed, the old one, then ReFormMO4N.aspx.
    ''' </summary>
    Protected Sub ButtonSave_Click(sender As Object, e As EventArgs)
        ' The placeholder is overwritten on the next line, so it never reaches the database.
        Dim ClientIPAddress As String = "xxx.xxx.xxx.xxx"
        ClientIPAddress = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
        ' In Visual Basic a Nothing string equals "", so a request without the forwarded header
        ' also falls back to REMOTE_ADDR.
        If ClientIPAddress = "" Then
            ClientIPAddress = Request.ServerVariables("REMOTE_ADDR")
        End If
        ' Nothing is written unless every check in CheckBlankData passes. A failed check has
        ' already shown its own message and focused the field.
        If CheckBlankData() = True Then
            Dim FORMdbCMD As OleDbCommand
            Dim sParam As String
            Dim db4txtform As New freshy4dbform(Server.MapPath(FormDataBase))
            Dim EnglishName As String = ""
            db4txtform.Password = FormPassword
            ' Parameters bind by position: Admit_Counter=@P87 stays last.
            sParam = "Update " & FormTable & " Set FIRSTNAME=@P1,LASTNAME=@P2,NICKNAME=@P3,EnglishNAME=@P4,PIN=@P5,BIRTHDAY=@P6,AdType=@P7,Program_Code=@P8,PROGRAM=@P9,PREFIX=@P10,Blood_Group=@P11,Talent=@P12,Mobile=@P13,E_Mail=@P14,ExSCH_NAME=@P15,ExSCH_AMPHUR=@P16,ExSCH_PROVINCE=@P17,ExEDBE=@P18,ClientIP=@P19,SEX=@P20,RELIGION=@P21,Race=@P22,Nationality=@P23,CRIPPLE=@P24,Talent_Code=@P25,Weight=@P26,Height=@P27,Home_ID=@P28,P_HOME=@P29,p_village=@P30,P_NO=@P31,P_GROUP=@P32,P_SOI=@P33,P_STREET=@P34,P_TUMBOL=@P35,P_AMPHUR=@P36,P_PROVINCE=@P37,P_ZIP=@P38,P_PHONE=@P39,Latitude=@P40,Longitude=@P41,AdService=@P42,TRAVELBY=@P43,S_HM_FAR=@P44,S_HM_TravelFee=@P45,S_HM_TravelTime=@P46,BTAMBOL=@P47,BAMPHUR=@P48,BPROVINCE=@P49,BHOSPITAL=@P50,Home_Related=@P51,School_Related=@P52,House_Code=@P53,F_PIN=@P54,F_NAME=@P55,F_Occupation=@P56,F_EARN=@P57,F_Mobile=@P58,F_Cripple=@P59,M_PIN=@P60,M_NAME=@P61,M_Occupation=@P62,M_EARN=@P63,M_Mobile=@P64,M_Cripple=@P65,A_PIN=@P66,A_NAME=@P67,A_Occupation=@P68,A_EARN=@P69,A_Mobile=@P70,A_Relative=@P71,A_Cripple=@P72,FM_Status=@P73,A_Relation=@P74,ChkData=@P75,UpdateTime=@P76,DATE_ReForm=@P77,Admit_Reform_Status=@P78,ExSCH_TUMBOL=@P79,ComeInDay=@P80,EPREFIX=@P81,EFIRSTNAME=@P82,ELASTNAME=@P83,Program_Code1=@P84,Program_Code2=@P85,Ex_ID=@P86 Where Admit_Counter=@P87"
            ' The command is bound to the yearless form database, so the update always targets the
            ' single StudentF4 table, whatever the intake year.
            FORMdbCMD = db4txtform.CreateCommand(sParam)
            ' The type string has 87 letters, one for each placeholder from @P1 to @P87 in order.
            ' A column added to the statement needs its letter inserted at the matching position,
            ' or every later parameter would be bound with the wrong type.
            db4txtform.CreateParameter(FORMdbCMD, "TTTTTTTTTTTTTTTTTTTIIIIIISSTTTTTTTTTTTTTTIISSSTTTTIIITTISTITTISTITTISTTIIITTTTTTTTTTTTI")

            ' The English prefix and first name are joined with no separator, and two spaces come
            ' before the last name. The three parts are also stored separately in @P81 to @P83.
            EnglishName = TextEPREFIX.Text.ToString + TextEFirstName.Text.ToString + "  " + TextELastName.Text.ToString
            FORMdbCMD.Parameters("@P1").Value = TextFirstName.Text.ToString
            FORMdbCMD.Parameters("@P2").Value = TextLastName.Text.ToString
            FORMdbCMD.Parameters("@P3").Value = TextNICKNAME.Text.ToString
            FORMdbCMD.Parameters("@P4").Value = EnglishName
            FORMdbCMD.Parameters("@P5").Value = TextPIN.Text.ToString
            FORMdbCMD.Parameters("@P6").Value = TextBirthDay.Text.ToString
            ' Several selections are copied into labels before binding, so after the postback the
            ' labels show exactly the codes that were written.
            LblAdType.Text = DropAdType.SelectedValue.ToString
            FORMdbCMD.Parameters("@P7").Value = LblAdType.Text
            lblProgram.Text = DropProgram.SelectedValue.ToString
            ' SelectedItem.ToString gives the item's display text, so PROGRAM stores the program's
            ' name and Program_Code stores its value.
            lblPrograms.Text = DropProgram.SelectedItem.ToString
            FORMdbCMD.Parameters("@P8").Value = lblProgram.Text
            FORMdbCMD.Parameters("@P9").Value = lblPrograms.Text
            ' A DropDownList's Text property returns the selected value, so PREFIX stores the
            ' value, not the display text.
            lblPrefix.Text = DropPrefix.Text.ToString
            FORMdbCMD.Parameters("@P10").Value = lblPrefix.Text
            ' Blood group is stored as the selected item's display text, unlike the coded
            ' dropdowns around it.
            FORMdbCMD.Parameters("@P11").Value = DropBlood.SelectedItem.ToString
            FORMdbCMD.Parameters("@P12").Value = TextTalent.Text.ToString
            FORMdbCMD.Parameters("@P13").Value = TextMobile.Text.ToString
            FORMdbCMD.Parameters("@P14").Value = TextE_Mail.Text.ToString
            FORMdbCMD.Parameters("@P15").Value = TextSCH_NAME.Text.ToString
            FORMdbCMD.Parameters("@P16").Value = TextSCH_Amphur.Text.ToString
            FORMdbCMD.Parameters("@P17").Value = TextSCH_Province.Text.ToString
            FORMdbCMD.Parameters("@P18").Value = TextExEDBE.Text.ToString
            FORMdbCMD.Parameters("@P19").Value = ClientIPAddress
            lblSex.Text = RadioButtonList1.SelectedValue.ToString
            FORMdbCMD.Parameters("@P20").Value = lblSex.Text
            lblReligion.Text = DropReligion.SelectedValue.ToString
            lblRace.Text = DropRace.SelectedValue.ToString
            lblNationality.Text = DropNationality.SelectedValue.ToString
            lblCRIPPLE.Text = DropCRIPPLE.SelectedValue.ToString
            lblTalent.Text = DropTalent.SelectedValue.ToString
            FORMdbCMD.Parameters("@P21").Value = lblReligion.Text
            FORMdbCMD.Parameters("@P22").Value = lblRace.Text
            FORMdbCMD.Parameters("@P23").Value = lblNationality.Text
            FORMdbCMD.Parameters("@P24").Value = lblCRIPPLE.Text
            FORMdbCMD.Parameters("@P25").Value = lblTalent.Text
            FORMdbCMD.Parameters("@P26").Value = NumbWeight.Text.ToString
            FORMdbCMD.Parameters("@P27").Value = NumbHeight.Text.ToString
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
            lblF_Occupation.Text = DropF_Occupation.SelectedValue.ToString
            lblF_CRIPPLE.Text = DropF_CRIPPLE.SelectedValue.ToString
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
            FORMdbCMD.Parameters("@P66").Value = TextA_PIN.Text.ToString
            FORMdbCMD.Parameters("@P67").Value = TextA_NAME.Text.ToString
            FORMdbCMD.Parameters("@P68").Value = lblA_Occupation.Text
            FORMdbCMD.Parameters("@P69").Value = NumbA_EARN.Text.ToString
            FORMdbCMD.Parameters("@P70").Value = TextA_MOBILE.Text.ToString
            ' A_Relative stores the radio item's display text, while the guardian fields copied
            ' from it depend on its value, 1 or 2.
            FORMdbCMD.Parameters("@P71").Value = RadioRelative.SelectedItem.ToString
            FORMdbCMD.Parameters("@P72").Value = lblA_CRIPPLE.Text
            lblFM_Status.Text = DropFM_Status.SelectedValue.ToString
            FORMdbCMD.Parameters("@P73").Value = lblFM_Status.Text
            lblA_Relation.Text = DropA_Relation.SelectedValue.ToString
            FORMdbCMD.Parameters("@P74").Value = lblA_Relation.Text
            Dim ChkData As String = ""
            ' The check value is built from the trimmed PIN and names. The stored names in @P1 and
            ' @P2 are not trimmed.
            ChkData = CreateChkData(TextPIN.Text.ToString.Trim, TextFirstName.Text.ToString.Trim, TextLastName.Text.ToString.Trim)
            L75.Text = ChkData.ToString
            ' UpdateTime uses the Buddhist Era year and a space, not a colon, before the seconds.
            ' For example, the time part for 14:07:09 is "14:07 09".
            L76.Text = digit2(Now.Day) & "/" & digit2(Now.Month) & "/" & digit2(Now.Year + 543) & " " & Date.Now.ToString("HH:mm ss")
            ' Each save resets Admit_Reform_Status to "0", whatever the row held before.
            L78.Text = "0"
            FORMdbCMD.Parameters("@P75").Value = L75.Text.ToString
            FORMdbCMD.Parameters("@P76").Value = L76.Text.ToString
            ' L77 is not set in this method, so DATE_ReForm receives whatever that label already
            ' holds.
            FORMdbCMD.Parameters("@P77").Value = L77.Text.ToString
            FORMdbCMD.Parameters("@P78").Value = L78.Text.ToString
            FORMdbCMD.Parameters("@P79").Value = TextSCH_TumBol.Text.ToString
            FORMdbCMD.Parameters("@P80").Value = DropComeInDay.Text.ToString
            FORMdbCMD.Parameters("@P81").Value = TextEPREFIX.Text.ToString
            FORMdbCMD.Parameters("@P82").Value = TextEFirstName.Text.ToString
            FORMdbCMD.Parameters("@P83").Value = TextELastName.Text.ToString
            FORMdbCMD.Parameters("@P84").Value = DropProgram1.SelectedValue.ToString
            FORMdbCMD.Parameters("@P85").Value = DropProgram2.SelectedValue.ToString
            FORMdbCMD.Parameters("@P86").Value = Text_EXID.Text.ToString
            ' Admit_Counter is the only key in the Where clause. It must be the last parameter
            ' because the binding is positional.
            FORMdbCMD.Parameters("@P87").Value = Admit_Counter.Text.ToString
            Dim iReturn As Integer = db4txtform.Execute(FORMdbCMD)
            ' A -1 result from Execute stops the save before the reread and the recounts, so the
            ' CheckIN totals are not touched.
            If iReturn = -1 Then
                Message(Me.Page, "ไม่สามารถบันทึกใบสมัครของ  [" & DropPrefix.Text.ToString & TextFirstName.Text.ToString & "  " & TextLastName.Text.ToString & "]\nพบปัญหาจากข้อมูล")
                Exit Sub
            End If
            Dim Admit_Counter2 As Integer = 0
            Dim SqlCmd, sPath, xPin, xBirthday, sName2 As String

            xPin = TextPIN.Text.ToString
            xBirthday = TextBirthDay.Text.ToString
            ' The row is found again by PIN and birthday, not by Admit_Counter. If several rows
            ' share both, CommandBehavior.SingleRow returns only the first.
            SqlCmd = "select Admit_Counter,FIRSTNAME,LASTNAME,Admit_ID from " & FormTable & " Where PIN = @P1 and BIRTHDAY = @P2"
            sPath = Server.MapPath(FormDataBase)
            ' This direct ACE OLE DB connection opens the same form database that freshy4dbform
            ' used for the update.
            Dim namecn As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & sPath & ";Jet OLEDB:Database Password=" & FormPassword & ";Persist Security Info=False")
            Dim namecmd As New OleDbCommand(SqlCmd, namecn)
            namecmd.Parameters.AddWithValue("@P1", xPin)
            namecmd.Parameters.AddWithValue("@P2", xBirthday)
            namecn.Open()
            Dim namedr As OleDbDataReader = namecmd.ExecuteReader(CommandBehavior.SingleRow)
            ' When no row matches, Admit_Counter2 stays 0 and the confirmation message shows
            ' application number 0.
            If namedr.Read() Then
                Admit_Counter2 = namedr.Item(0)
                sName2 = namedr.Item(1).ToString & "  " & namedr.Item(2).ToString
            End If
            namedr.Close()
            namecn.Close()

            ' The newly chosen day is recounted first. The old day, kept in lblComeInDay, is
            ' recounted only when it differs, so moving an application between days updates both
            ' totals.
            RecountCheckIN(DropComeInDay.Text.ToString)
            If lblComeInDay.Text <> DropComeInDay.Text.ToString Then
                RecountCheckIN(lblComeInDay.Text)
            End If

            Message(Me.Page, "บันทึกปรับปรุงใบสมัครของ  [" & TextPIN.Text.ToString & "]\n" & DropPrefix.Text.ToString & TextFirstName.Text.ToString & "  " & TextLastName.Text.ToString & "\nเสร็จเรียบร้อยแล้ว..ใบสมัครที่ " & Admit_Counter2.ToString & "\nจากนั้นให้นักเรียนมายืนยันสมัครจริงที่โรงเรียนในวันที่ [" & DropComeInDay.Text.ToString & "]\n***คำเตือน:การสมัครเข้ายังไม่สิ้นสุด***")
            ' Both save buttons are disabled and both cancel buttons relabelled, so the page state
            ' shows a finished save.
            ButtonSave.Enabled = False
            ButtonCancel.Text = "ยุติ-บันทึกเสร็จแล้ว"
            ButtonSave2.Enabled = False
            ButtonCancel2.Text = "ยุติ-บันทึกเสร็จแล้ว"
            ConfirmButtonExtender2.Enabled = False
            ConfirmButtonExtender2.ConfirmText = "ต้องการยุติ บันทึกใบสมัครเสร็จเรียบร้อยแล้ว !"
            ' Server.Transfer hands the request to ReFormMO4N.aspx on the server, so the browser's
            ' address still shows this page.
            Server.Transfer("ReFormMO4N.aspx")
        End If
    End Sub

    ''' <summary>
    ''' Sets a reporting day's ChildCheckIN in CheckIN to the count of applications of the chosen
    ''' type on that day, as ReFormMO1Upd.ButtonSave_Click does for the new and the old day.
    ''' </summary>
    Private Sub RecountCheckIN(ByVal ComeInDay As String)
        Dim ChildCheckIN As Integer = 0
        Dim sPath As String = Server.MapPath(FormDataBase)
        ' The count covers every row in StudentF4 with this type and day, so the stored total is
        ' recomputed, never incremented.
        Dim SqlCmd As String = "select count(*) as nExist from " & FormTable & " where adtype = @P1 and comeinday = @P2"
        Dim CheckIN As New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & sPath & ";Jet OLEDB:Database Password=" & FormPassword & ";Persist Security Info=False")
        Dim CountCmd As New OleDbCommand(SqlCmd, CheckIN)
        ' Both recounts from ButtonSave_Click use the type selected now. If the type was changed,
        ' the old day is recounted under the new type only.
        CountCmd.Parameters.AddWithValue("@P1", DropAdType.SelectedValue.ToString)
        CountCmd.Parameters.AddWithValue("@P2", ComeInDay)
        CheckIN.Open()
        Dim CountDr As OleDbDataReader = CountCmd.ExecuteReader(CommandBehavior.SingleRow)
        ' count(*) always returns one row. The check only guards the read, and ChildCheckIN stays
        ' 0 if no row is returned.
        If CountDr.Read() Then
            ChildCheckIN = CountDr.Item(0)
        End If
        CountDr.Close()
        CheckIN.Close()
        Dim db4CheckinCmd As OleDbCommand
        Dim freshy4dbforma As New freshy4dbform(sPath)
        freshy4dbforma.Password = FormPassword
        ' Only an existing CheckIN row for this type and day is updated. If there is none, nothing
        ' changes and no row is inserted.
        db4CheckinCmd = freshy4dbforma.CreateCommand("Update CheckIN Set ChildCheckIN=@P1 Where AdType=@P2 and ComeInDay=@P3")
        freshy4dbforma.CreateParameter(db4CheckinCmd, "ITT")
        ' The count is passed as a string although its parameter letter differs from the two text
        ' keys.
        db4CheckinCmd.Parameters("@P1").Value = ChildCheckIN.ToString
        db4CheckinCmd.Parameters("@P2").Value = DropAdType.SelectedValue.ToString
        db4CheckinCmd.Parameters("@P3").Value = ComeInDay
        ' The result of Execute is not checked, so a failed recount does not stop the save or its
        ' confirmation message.
        freshy4dbforma.Execute(db4CheckinCmd)
        freshy4dbforma.CloseDB()
    End Sub

    ''' <summary>
    ''' As ReFormMO1Upd's: checks fields in order, stops at the first gap with one message.
    ''' </summary>
    Function CheckBlankData() As Boolean
        ' xReturn is never changed. Every failure returns False at once, so the final return is
        ' always True.
        Dim xReturn As Boolean = True
        ' The PIN must be exactly 13 characters. Its content is not checked, so 13 letters would
        ' pass.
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
    ''' ButtonCancel and ButtonCancel2: back to the sign-in without saving.
    ''' </summary>
    Protected Sub ButtonCancel_Click(sender As Object, e As EventArgs)
        ' Server.Transfer ends this page's processing, so nothing from the form is written.
        Server.Transfer("ReFormMO4N.aspx")
    End Sub

    ''' <summary>
    ''' The applicant's photo, as _AdminF1.Button1_Click.
    ''' </summary>
    Protected Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' SaveUpload gets the PIN and the image control. A result other than Nothing is shown to
        ' the user as a message, and Nothing means no message.
        Dim msg As String = SaveUpload(Server, FileUpload1, TextPIN.Text, StudImage) : If msg IsNot Nothing Then Message(Me.Page, msg)
    End Sub

End Class
