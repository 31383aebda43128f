' Lets signed-in staff look up a level 3 or level 4 applicant by PIN, edit the application, and
' record document-check and stage results in one of two accdb databases. Page_Load applies the
' year cap and reads the sign-in cookie, then the level's lists are loaded. A PIN list change
' calls ReloadData, which fills every control and keeps the row's PIN in TextPIN0 and its
' Admit_Counter in a label. The save and check buttons write those controls back: ButtonSave_Click
' finds the row by the kept PIN, while the confirm buttons and SavePassX find it by Admit_Counter,
' so ReloadData must run before any of them. Each handler opens its own freshy4dbform on the file
' chosen from RadioButtonMO or the XMO hidden value.
Imports System.Data.OleDb

Partial Public Class _AdminF1
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' The year check of every page; on the first request the staff sign-in cookie that AdminF
    ''' writes gives the level, type and program, and the level's lists are loaded. Without the
    ''' cookie the user is sent to AdminF.aspx to sign in.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The year is capped. Up to the cap, ActiveYear equals the current year and the check
        ' below passes. In any later year ActiveYear stays at the cap and no longer equals
        ' Now.Year, so every request is sent to Default.aspx.
        Dim year_i As Integer = Now.Year
        If year_i <= 2027 Then
            ActiveYear = year_i.ToString
        Else
            ActiveYear = "2027"
        End If
        If Now.Year.ToString <> ActiveYear Then
            ' Server.Transfer ends the current request, so nothing below it runs once the year is
            ' past the cap.
            Server.Transfer("Default.aspx")
        End If

        If Not Page.IsPostBack Then
            ' This runs only on the first GET; postbacks keep the hidden fields' posted values and
            ' the lists already loaded.
            If Request.Cookies("fUser") Is Nothing Then
                ' Response.Redirect with one argument ends the response, so the cookie reads below
                ' never run when the cookie is missing.
                Response.Redirect("AdminF.aspx")
            End If
            ' The three cookie keys are kept in hidden fields so later postbacks can still use
            ' them without rereading the cookie; ButtonSave_Click and ButtonSaveX_Click choose
            ' their database from XMO.
            XMO.Value = Request.Cookies("fUser")("ck_MO")
            XType.Value = Request.Cookies("fUser")("ck_Type")
            XProgram.Value = Request.Cookies("fUser")("ck_Program")
            ' XMO.Value is a string, and assigning it to the integer SelectedIndex relies on VB's
            ' implicit conversion; "0" selects the first level and a non-numeric ck_MO raises an
            ' error here.
            RadioButtonMO.SelectedIndex = XMO.Value
            ' Setting SelectedIndex from code raises no SelectedIndexChanged event, so the handler
            ' is called directly to load the level's lists before any PIN is chosen.
            RadioButtonMO_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Saves the nine document checks of the loaded applicant and marks the whole check as passed,
    ''' with Pass9 and S_Expert_Code_5 set to "T" and a new UpdateTime. ButtonNoConfirm_Click does
    ''' the same update but writes "F".
    ''' </summary>
    Protected Sub ButtonConfirm_Click(sender As Object, e As EventArgs)
        ' ******************************************************** พบข้อผิดพลาดที่เกิดจาก BUG ของ VB.net  ของชื่อตัวแปร PARAMETER ที่แตกต่างจาก Oracle ********************************************************
        ' ********************************************************************************************************************************************************************************************
        Dim mycon As freshy4dbform
        Dim P4dbName As String = ""
        Dim P4passwd As String = ""
        Dim P4table As String = ""
        Dim item As Integer

        
        ' Index 0 selects the level 3 file and table. Any other index, including -1 when nothing
        ' is selected, selects level 4.
        item = RadioButtonMO.SelectedIndex
        If item = 0 Then
            P4dbName = "~/freshydata/databases/FreshyForm3.accdb"
            P4passwd = "<DB_PASSWORD_F3>"
            P4table = "StudentF3"
        Else
            P4dbName = "~/freshydata/databases/FreshyForm4.accdb"
            P4passwd = "<DB_PASSWORD_F4>"
            P4table = "StudentF4"
        End If
        '    ****** Open mY DataBase *********
        mycon = New freshy4dbform(Server.MapPath(P4dbName))
        mycon.Password = P4passwd

        Dim Pcmd As OleDbCommand
        Dim UpData As String
        ' The table name is joined into the text because it cannot be a parameter; only values go
        ' through the @P placeholders. OleDb binds parameters by position, not by name, so they
        ' must be created and filled in the same order the placeholders appear.
        UpData = "Update " & P4table & " Set Paper1_OK=@P1,Paper2_OK=@P2,Paper3_OK=@P3,Paper4_OK=@P4,Paper5_OK=@P5,Paper6_OK=@P6,Paper7_OK=@P7,Paper8_OK=@P8,Paper9_OK=@P9,Pass9=@P10,S_Expert_Code_5=@P11,UpdateTime=@P12 Where Admit_Counter=@P13"
        Pcmd = mycon.CreateCommand(UpData)
        mycon.CreateParameter(Pcmd, "BBBBBBBBBTTTI")
        '  เริ่มต้นกำหนดข้อมูล 

        Pcmd.Parameters("@P1").Value = BooleanIS(RadioButtonPict1.SelectedIndex)
        Pcmd.Parameters("@P2").Value = BooleanIS(RadioButtonPict2.SelectedIndex)
        Pcmd.Parameters("@P3").Value = BooleanIS(RadioButtonPict3.SelectedIndex)
        Pcmd.Parameters("@P4").Value = BooleanIS(RadioButtonPict4.SelectedIndex)
        Pcmd.Parameters("@P5").Value = BooleanIS(RadioButtonPict5.SelectedIndex)
        Pcmd.Parameters("@P6").Value = BooleanIS(RadioButtonPict6.SelectedIndex)
        Pcmd.Parameters("@P7").Value = BooleanIS(RadioButtonPict7.SelectedIndex)
        Pcmd.Parameters("@P8").Value = BooleanIS(RadioButtonPict8.SelectedIndex)
        Pcmd.Parameters("@P9").Value = BooleanIS(RadioButtonPict9.SelectedIndex)
        ' This "T", and the "F" in ButtonNoConfirm_Click, are the values ReloadData tests in Pass9
        ' to show the passed, failed or waiting label.
        Pcmd.Parameters("@P10").Value = "T"
        Pcmd.Parameters("@P11").Value = "T"
        ' The stamp is built as day/month/year, where the year is the Gregorian year plus 543 (the
        ' Buddhist Era), then HH:mm, a space and the seconds. For example, day 2 of month 8 gives
        ' a date part starting "02/08/". digit2 leaves a four-digit year unchanged.
        Pcmd.Parameters("@P12").Value = digit2(Now.Day) & "/" & digit2(Now.Month) & "/" & digit2(Now.Year + 543) & " " & DateTime.Now.ToString("HH:mm ss")   '   2/08/2559 16:09 05
        ' Admit_Counter is the label ReloadData filled. With no applicant loaded it is empty, no
        ' row matches, and the failure message is shown.
        Pcmd.Parameters("@P13").Value = Admit_Counter.Text.ToString()
        Dim nNumbUpd As Integer
        nNumbUpd = mycon.Execute(Pcmd)
        ' -1 (an error) or 0 (no row has that Admit_Counter) is a failure.
        If nNumbUpd < 1 Then
            Message(Me.Page, "ไม่สามารถบันทึกผลการตรวจสอบเอกสารหลักฐานนักเรียนขอสมัคร  [" + _
                    DropPrefix.Text.ToString() + _
                    TextFirstName.Text.ToString() + "  " + _
                    TextLastName.Text.ToString() + "]\nตรวจสอบข้อมูล Fail")
        Else
            Message(Me.Page, "บันทึกผลการตรวจสอบ [ผ่าน] เอกสารหลักฐานนักเรียนขอสมัคร  [" + _
                    DropPrefix.Text.ToString() + _
                    TextFirstName.Text.ToString() + "  " + _
                    TextLastName.Text.ToString() + "]\nตรวจสอบข้อมูล OK")
        End If

    End Sub
    ''' <summary>
    ''' Maps a radio list index to the stored flag. Index 0 gives True; 1, or -1 when nothing is
    ''' chosen, gives False.
    ''' </summary>
    Private Function BooleanIS(nSelect As Integer) As Boolean
        Dim xchk As Boolean = False
        If nSelect = 0 Then
            xchk = True
        End If
        Return xchk
    End Function
    ''' <summary>
    ''' The four PIN lists share the same body. Whichever list changes, its selected value becomes
    ''' the PIN that ReloadData looks up; the other lists keep their selection.
    ''' </summary>
    Protected Sub DropPINA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DropPINA.SelectedIndexChanged
        Dim Pin As String = DropPINA.SelectedValue.ToString()
        ReloadData(Pin)
    End Sub
    Protected Sub DropPINB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DropPINB.SelectedIndexChanged
        Dim Pin As String = DropPINB.SelectedValue.ToString()
        ReloadData(Pin)
    End Sub
    Protected Sub DropPINX_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DropPINX.SelectedIndexChanged
        Dim Pin As String = DropPINX.SelectedValue.ToString()
        ReloadData(Pin)
    End Sub
    Protected Sub DropPINY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DropPINY.SelectedIndexChanged
        Dim Pin As String = DropPINY.SelectedValue.ToString()
        ReloadData(Pin)
    End Sub

    ''' <summary>
    ''' Writes the whole edited application back to its row after CheckBlankData passes. When the
    ''' update does not fail, it then sets the stage and reform status through SavePassX.
    ''' </summary>
    Protected Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        ' [2] ************* เขียนสั่ง UPDATE เพื่อบันทึกข้อมูลใบสมัครรายคน   Reformed Form data  ***************
        '  เชค ความถูกต้อง
        ' What IT ADDRESS
        Dim IP as String = "xxx.xxx.xxx.xxx"
        ' The forwarded-for header is tried first, with REMOTE_ADDR as the fallback. VB's = treats
        ' Nothing as an empty string, so a missing header also falls back. The result is stored as
        ' ClientIP (@P19).
        IP = Request.ServerVariables("HTTP_X_FORWARDED_FOR")
        If (IP = "") Then
            IP = Request.ServerVariables("REMOTE_ADDR")
        End If
        ' TextPIN0 holds the PIN as ReloadData loaded it and is the WHERE key (@P84), while @P5
        ' writes TextPIN. Editing TextPIN therefore changes the PIN of the row found by the old
        ' one.
        Dim P4PIN as String = TextPIN0.Text.ToString().Trim()
        Dim P4dbName As String = ""
        Dim P4passwd As String = ""
        Dim P4table As String = ""

        ' Here the grade comes from the XMO hidden value, which follows RadioButtonMO. "0" selects
        ' grade 3, and anything else selects grade 4.
        If XMO.Value = "0" Then
            P4dbName = "~/freshydata/databases/FreshyForm3.accdb"
            P4passwd = "<DB_PASSWORD_F3>"
            P4table = "StudentF3"
        Else
            P4dbName = "~/freshydata/databases/FreshyForm4.accdb"
            P4passwd = "<DB_PASSWORD_F4>"
            P4table = "StudentF4"
        End If
        ' VB's And evaluates both sides, so CheckBlankData always runs and may show its own
        ' message. An empty P4PIN, meaning no record was loaded, leads to the not-saved message in
        ' the Else branch.
        If CheckBlankData() And Not (P4PIN = "") Then

            Dim EnglishName As String = ""
            '     ****** Open mY DataBase *********
            Dim mycon As freshy4dbform = New freshy4dbform(Server.MapPath(P4dbName))
            mycon.Password = P4passwd

            '        *************** UPDAT DATA **************
            Dim UpData as string
            ' The statement sets 83 columns plus PIN in the WHERE clause, 84 placeholders in all.
            ' The SET list, the type string and the assignments below must keep the same order,
            ' because OleDb binds by position.
            UPData = "Update " & P4table & " Set FIRSTNAME=@P1,LASTNAME=@P2,NICKNAME=@P3,EnglishNAME=@P4,PIN=@P5,BIRTHDAY=@P6,AdType=@P7,Program_Code=@P8,PROGRAM=@P9,PREFIX=@P10,Blood_Group=@P11,Talent=@P12,Mobile=@P13,E_Mail=@P14," & _
                                             "ExSCH_NAME=@P15,ExSCH_AMPHUR=@P16,ExSCH_PROVINCE=@P17,ExEDBE=@P18,ClientIP=@P19,SEX=@P20,RELIGION=@P21,Race=@P22,Nationality=@P23,CRIPPLE=@P24,Talent_Code=@P25,Weight=@P26,Height=@P27,Home_ID=@P28,P_HOME=@P29,p_village=@P30,P_NO=@P31,P_GROUP=@P32,P_SOI=@P33,P_STREET=@P34,P_TUMBOL=@P35,P_AMPHUR=@P36," & _
                                             "P_PROVINCE=@P37,P_ZIP=@P38,P_PHONE=@P39,Latitude=@P40,Longitude=@P41,AdService=@P42,TRAVELBY=@P43,S_HM_FAR=@P44,S_HM_TravelFee=@P45,S_HM_TravelTime=@P46," & _
                                             "BTAMBOL=@P47,BAMPHUR=@P48,BPROVINCE=@P49,BHOSPITAL=@P50,Home_Related=@P51,School_Related=@P52,House_Code=@P53,F_PIN=@P54,F_NAME=@P55,F_Occupation=@P56,F_EARN=@P57,F_Mobile=@P58,F_Cripple=@P59,M_PIN=@P60,M_NAME=@P61,M_Occupation=@P62,M_EARN=@P63,M_Mobile=@P64,M_Cripple=@P65,A_PIN=@P66,A_NAME=@P67,A_Occupation=@P68,A_EARN=@P69,A_Mobile=@P70,A_Relative=@P71,A_Cripple=@P72," & _
                                             "FM_Status=@P73,A_Relation=@P74,ChkData=@P75,UpdateTime=@P76,DATE_ReForm=@P77,Admit_Reform_Status=@P78,ExSCH_TUMBOL=@P79,ComeInDay=@P80,EPREFIX=@P81,EFIRSTNAME=@P82,ELASTNAME=@P83 Where PIN=@P84"
            Dim DBpcm As OleDbCommand
            DBpcm = mycon.CreateCommand(UpData)
            mycon.CreateParameter(DBpcm, "TTTTTTTTTTTTTTTTTTTIIIIIISSTTTTTTTTTTTTTTIISSSTTTTIIITTISTITTISTITTISTTIIITTTTTTTTTT")  ' 84
            ' EnglishNAME joins the English prefix and first name with no space, then two spaces
            ' and the last name. For example, "Mr." + "A" + "  " + "B" gives "Mr.A  B". The three
            ' parts are also saved on their own as @P81 to @P83.
            EnglishName = TextEPREFIX.Text.ToString() + TextEFirstName.Text.ToString() + "  " + TextELastName.Text.ToString()
            DBpcm.Parameters("@P1").Value = TextFirstName.Text.ToString()       ' FIRSTNAME
            DBpcm.Parameters("@P2").Value = TextLastName.Text.ToString()
            DBpcm.Parameters("@P3").Value = TextNICKNAME.Text.ToString()
            DBpcm.Parameters("@P4").Value = EnglishName

            DBpcm.Parameters("@P5").Value = TextPIN.Text.ToString()
            DBpcm.Parameters("@P6").Value = TextBirthDay.Text.ToString()
            ' Each lbl control copies its list's value before the value is bound, so the page
            ' shows what was written; the parameter takes the label text.
            LblAdType.Text = DropAdType.SelectedValue.ToString()
            DBpcm.Parameters("@P7").Value = LblAdType.Text
            lblProgram.Text = DropProgram.SelectedValue.ToString()
            ' The same program choice is stored twice: Program_Code gets the list value and
            ' PROGRAM gets the item text.
            lblPrograms.Text = DropProgram.SelectedItem.ToString()
            DBpcm.Parameters("@P8").Value = lblProgram.Text
            DBpcm.Parameters("@P9").Value = lblPrograms.Text
            ' DropDownList.Text is the selected value, so PREFIX stores the prefix list's value.
            ' ReloadData finds the prefix by item text, so the two agree when an item's value and
            ' text are the same.
            lblPrefix.Text = DropPrefix.Text.ToString()
            DBpcm.Parameters("@P10").Value = lblPrefix.Text
            ' Blood_Group stores the item text, the same form ReloadData searches with FindByText.
            DBpcm.Parameters("@P11").Value = DropBlood.SelectedItem.ToString()
            DBpcm.Parameters("@P12").Value = TextTalent.Text.ToString()
            DBpcm.Parameters("@P13").Value = TextMobile.Text.ToString()
            DBpcm.Parameters("@P14").Value = TextE_Mail.Text.ToString()    '    E_mail
            DBpcm.Parameters("@P15").Value = TextSCH_NAME.Text.ToString()
            DBpcm.Parameters("@P16").Value = TextSCH_Amphur.Text.ToString()
            DBpcm.Parameters("@P17").Value = TextSCH_Province.Text.ToString()
            DBpcm.Parameters("@P18").Value = TextExEDBE.Text.ToString()
            DBpcm.Parameters("@P19").Value = IP
            
            ' SEX stores the radio list's value. ReloadData reads it back as index SEX − 1, so a
            ' stored 2 selects the second item.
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
            '(11)        P_PROVINCE,P_ZIP, P_PHONE, Latitude, Longitude, AdService, TRAVELBY, S_HM_FAR, S_HM_TravelFee, S_HM_TravelTime,
            DBpcm.Parameters("@P37").Value = TextP_PROVINC.Text.ToString()
            DBpcm.Parameters("@P38").Value = TextP_ZIP.Text.ToString()
            DBpcm.Parameters("@P39").Value = TextP_PHONE.Text.ToString()
            DBpcm.Parameters("@P40").Value = TextLatitude.Text.ToString()
            DBpcm.Parameters("@P41").Value = TextLongitude.Text.ToString()
            ' AdService stores the radio value, which ReloadData reads back as index Adservice −
            ' 1, just as it does for SEX.
            lblAdservice.Text = RadioButtonList2.SelectedValue.ToString()
            DBpcm.Parameters("@P42").Value = lblAdservice.Text
            lblTRAVELBY.Text = DropTRAVELBY.SelectedValue.ToString()
            DBpcm.Parameters("@P43").Value = lblTRAVELBY.Text
            DBpcm.Parameters("@P44").Value = NumbS_HM_FAR.Text.ToString()
            DBpcm.Parameters("@P45").Value = NumbS_HM_TravelFee.Text.ToString()
            DBpcm.Parameters("@P46").Value = NumbS_HM_TravelTime.Text.ToString()

            '(4)        BTAMBOL,BAMPHUR,BPROVINCE,BHOSPITAL
            DBpcm.Parameters("@P47").Value = TextBTambol.Text.ToString()
            DBpcm.Parameters("@P48").Value = TextBAmphur.Text.ToString()
            DBpcm.Parameters("@P49").Value = TextBProvince.Text.ToString()
            DBpcm.Parameters("@P50").Value = TextBHospital.Text.ToString()
            '              Home_Related , School_Related ,House_Code,F_PIN,F_NAME,F_Occupation,F_EARN,F_Mobile,F_Cripple ,M_PIN,M_NAME,M_Occupation,M_EARN,M_Mobile,M_Cripple,A_PIN,A_NAME,A_Occupation,A_EARN,
            '                   A_Mobile, A_Relative, A_Cripple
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
            ' A_Relative stores the item text of RadioRelative. ReloadData maps it back by
            ' comparing with the father and mother texts and sends any other text to the third
            ' item.
            DBpcm.Parameters("@P71").Value = RadioRelative.SelectedItem.ToString()
            DBpcm.Parameters("@P72").Value = lblA_CRIPPLE.Text
            lblFM_Status.Text = DropFM_Status.SelectedValue.ToString()
            DBpcm.Parameters("@P73").Value = lblFM_Status.Text
            lblA_Relation.Text = DropA_Relation.SelectedValue.ToString()
            '        A_Relation, ChkData,  UpdateTime,DATE_ReForm,Admit_Reform_Status
            DBpcm.Parameters("@P74").Value = lblA_Relation.Text
            Dim ChkData as String = ""
            ' The check value comes from the trimmed PIN, first name and last name of this form.
            ' It is shown in L75 before being bound as @P75.
            ChkData = CreateChkData(TextPIN.Text.ToString().Trim(), TextFirstName.Text.ToString().Trim(), TextLastName.Text.ToString().Trim())     '   pin => ชื่อ สกุล
            L75.Text = ChkData.ToString()

            ' This is the same day/month/Buddhist-year HH:mm ss stamp the confirm buttons write to
            ' UpdateTime.
            L76.Text = Me.digit2(Now.Day) & "/" & Me.digit2(Now.Month) & "/" & Me.digit2(Now.Year + 543) & " " & DateTime.Now.ToString("HH:mm ss")
            ' Admit_Reform_Status is first written as "0". SavePassX, which runs after a
            ' successful update, overwrites it with DDLReForm's value, so the order of the two
            ' updates decides the final status.
            L78.Text = "0"
            DBpcm.Parameters("@P75").Value = L75.Text.ToString()                'ChkData
            DBpcm.Parameters("@P76").Value = L76.Text.ToString()
            ' L77 holds DATE_ReForm exactly as ReloadData read it, so the date goes back
            ' unchanged.
            DBpcm.Parameters("@P77").Value = L77.Text.ToString()
            DBpcm.Parameters("@P78").Value = L78.Text.ToString()              ' Admit_Reform_Status
            DBpcm.Parameters("@P79").Value = TextSCH_Tumbol.Text.ToString()
            ' DropComeInDay.Text is the selected day; ReloadData puts the record's own day first
            ' in that list.
            DBpcm.Parameters("@P80").Value = DropComeInDay.Text.ToString()
            DBpcm.Parameters("@P81").Value = TextEPREFIX.Text.ToString()
            DBpcm.Parameters("@P82").Value = TextEFirstName.Text.ToString()
            DBpcm.Parameters("@P83").Value = TextELastName.Text.ToString()
            ' This is the PIN the record was loaded with, taken from TextPIN0, not the edited
            ' TextPIN.
            DBpcm.Parameters("@P84").Value = P4PIN
            Dim nNumbUpd As Integer
            nNumbUpd = mycon.Execute(DBpcm)
            ' Only -1 counts as a failure here. A count of 0, meaning no row has that PIN, takes
            ' the success branch and still runs SavePassX, which finds its row by Admit_Counter
            ' and shows its own failure message before the success message.
            If nNumbUpd = -1 Then
                Message(Me.Page, "ไม่สามารถบันทึกใบสมัครของ  [" + DropPrefix.Text.ToString() + _
                                 TextFirstName.Text.ToString() + "  " + _
                                 TextLastName.Text.ToString() + "]\nพบปัญหาจากข้อมูล")
            Else
                '    PASS X and Reformed Data
                SavePassX(P4dbName, P4passwd, P4table)

                Message(Me.Page, "บันทึกปรับปรุงใบสมัครชุด PreForm ของ  [" & _
                        TextPIN.Text.ToString() + "]\n" + _
                        DropPrefix.Text.ToString() + _
                        TextFirstName.Text.ToString() + "  " + _
                        TextLastName.Text.ToString() + "\nเสร็จเรียบร้อยแล้ว..")

            End If
        Else
            ' This branch covers both a failed CheckBlankData, whose own message came first, and
            ' an empty P4PIN.
            Message(Me.Page, "ไม่บันทึกปรับปรุงใบสมัครชุด PreForm ของ  [" + TextPIN.Text.ToString() + "]\n" + _
                    DropPrefix.Text.ToString() + _
                    TextFirstName.Text.ToString() + "  " + _
                    TextLastName.Text.ToString() + "\nตรวจสอบเสร็จเรียบร้อยแล้วบันทึกใหม่..")
        End If
    End Sub

    ''' <summary>
    ''' The status update of ButtonSave_Click, also ButtonSaveX's only work: PassX and
    ''' Admit_Reform_Status from DDLPassX and DDLReForm on the row of Admit_Counter. Gives False,
    ''' after its message, when the update fails.
    ''' </summary>
    Private Function SavePassX(ByVal P4dbName As String, ByVal P4passwd As String, ByVal P4table As String) As Boolean
        Dim mycon As freshy4dbform
        mycon = New freshy4dbform(Server.MapPath(P4dbName))
        mycon.Password = P4passwd
        Dim Pcmd As OleDbCommand
        Dim UpPassX As String
        ' The pattern is the same as the other updates: the table is joined into the text, and
        ' three positional placeholders take the types T, T and I.
        UpPassX = "Update " & P4table & " Set PassX=@P1,Admit_Reform_Status=@P2 Where Admit_Counter=@P3"
        Pcmd = mycon.CreateCommand(UpPassX)
        mycon.CreateParameter(Pcmd, "TTI")
        '  เริ่มต้นกำหนดข้อมูล 
        LblPassX.Text = DDLPassX.SelectedValue.ToString()
        LblReform.Text = DDLReForm.SelectedValue.ToString()
        ' The labels mirror DDLPassX and DDLReForm so the page shows the status written.
        ' ButtonSaveX_Click reads these same labels for its message after the call.
        Pcmd.Parameters("@P1").Value = LblPassX.Text
        Pcmd.Parameters("@P2").Value = LblReform.Text
        Pcmd.Parameters("@P3").Value = Admit_Counter.Text.ToString()
        Dim nNumbUpd As Integer
        nNumbUpd = mycon.Execute(Pcmd)
        ' A failure here shows its own message; the caller's completion message is still
        ' shown after it.
        If nNumbUpd = -1 Then
            Message(Me.Page, "ไม่สามารถปรับสถานะการสมัคร  [" & LblPassX.Text & "-" & LblReform.Text & "]")
        End If
        ' A count of 0 rows still counts as saved; only the error value -1 gives False.
        Return nNumbUpd <> -1
    End Function

    ''' <summary>
    ''' Sets only PassX and the reform status of the application shown, in the level XMO picks, as
    ''' ButtonSave_Click does after its save.
    ''' </summary>
    Protected Sub ButtonSaveX_Click(sender As Object, e As EventArgs) Handles ButtonSaveX.Click
        Dim Saved As Boolean
        ' The file, password and table passed here must be the same set that ButtonSave_Click
        ' builds from XMO. Like ButtonSave_Click, this reads XMO rather than RadioButtonMO.
        If XMO.Value = "0" Then
            Saved = SavePassX("~/freshydata/databases/FreshyForm3.accdb", "<DB_PASSWORD_F3>", "StudentF3")
        Else
            Saved = SavePassX("~/freshydata/databases/FreshyForm4.accdb", "<DB_PASSWORD_F4>", "StudentF4")
        End If
        ' On failure SavePassX has already shown its own message, so nothing more is shown here.
        If Saved Then
            Message(Me.Page, "ปรับสถานะการสมัคร  [" & LblPassX.Text & "-" & LblReform.Text & "] ของ  [" & TextPIN.Text & "]\nเสร็จเรียบร้อยแล้ว..")
        End If
    End Sub

    ''' <summary>
    ''' Does the same update as ButtonConfirm_Click but sets Pass9 and S_Expert_Code_5 to "F", which
    ''' ReloadData shows as a failed document check. The nine paper flags are still saved as they
    ''' are selected.
    ''' </summary>
    Protected Sub ButtonNoConfirm_Click(sender As Object, e As EventArgs)
        ' ******************************************************** พบข้อผิดพลาดที่เกิดจาก BUG ของ VB.net  ของชื่อตัวแปร PARAMETER ที่แตกต่างจาก Oracle ********************************************************
        ' ********************************************************************************************************************************************************************************************
        Dim mycon As freshy4dbform
        Dim P4dbName As String = ""
        Dim P4passwd As String = ""
        Dim P4table As String = ""
        Dim item As Integer

        item = RadioButtonMO.SelectedIndex
        If item = 0 Then
            P4dbName = "~/freshydata/databases/FreshyForm3.accdb"
            P4passwd = "<DB_PASSWORD_F3>"
            P4table = "StudentF3"
        Else
            P4dbName = "~/freshydata/databases/FreshyForm4.accdb"
            P4passwd = "<DB_PASSWORD_F4>"
            P4table = "StudentF4"
        End If
        '    ****** Open mY DataBase *********
        mycon = New freshy4dbform(Server.MapPath(P4dbName))
        mycon.Password = P4passwd

        Dim Pcmd As OleDbCommand
        Dim UpData As String
        UpData = "Update " & P4table & " Set Paper1_OK=@P1,Paper2_OK=@P2,Paper3_OK=@P3,Paper4_OK=@P4,Paper5_OK=@P5,Paper6_OK=@P6,Paper7_OK=@P7,Paper8_OK=@P8,Paper9_OK=@P9,Pass9=@P10,S_Expert_Code_5=@P11,UpdateTime=@P12 Where Admit_Counter=@P13"
        Pcmd = mycon.CreateCommand(UpData)
        mycon.CreateParameter(Pcmd, "BBBBBBBBBTTTI")
        '  เริ่มต้นกำหนดข้อมูล 

        Pcmd.Parameters("@P1").Value = BooleanIS(RadioButtonPict1.SelectedIndex)
        Pcmd.Parameters("@P2").Value = BooleanIS(RadioButtonPict2.SelectedIndex)
        Pcmd.Parameters("@P3").Value = BooleanIS(RadioButtonPict3.SelectedIndex)
        Pcmd.Parameters("@P4").Value = BooleanIS(RadioButtonPict4.SelectedIndex)
        Pcmd.Parameters("@P5").Value = BooleanIS(RadioButtonPict5.SelectedIndex)
        Pcmd.Parameters("@P6").Value = BooleanIS(RadioButtonPict6.SelectedIndex)
        Pcmd.Parameters("@P7").Value = BooleanIS(RadioButtonPict7.SelectedIndex)
        Pcmd.Parameters("@P8").Value = BooleanIS(RadioButtonPict8.SelectedIndex)
        Pcmd.Parameters("@P9").Value = BooleanIS(RadioButtonPict9.SelectedIndex)
        Pcmd.Parameters("@P10").Value = "F"
        Pcmd.Parameters("@P11").Value = "F"
        Pcmd.Parameters("@P12").Value = digit2(Now.Day) & "/" & digit2(Now.Month) & "/" & digit2(Now.Year + 543) & " " & DateTime.Now.ToString("HH:mm ss")   '   2/08/2559 16:09 05
        Pcmd.Parameters("@P13").Value = Admit_Counter.Text.ToString()
        Dim nNumbUpd As Integer
        nNumbUpd = mycon.Execute(Pcmd)
        ' -1 (an error) or 0 (no row has that Admit_Counter) is reported as a failure.
        If nNumbUpd < 1 Then
            Message(Me.Page, "ไม่สามารถบันทึกผลการตรวจสอบเอกสารหลักฐานนักเรียนขอสมัคร  [" + _
                    DropPrefix.Text.ToString() + _
                    TextFirstName.Text.ToString() + "  " + _
                    TextLastName.Text.ToString() + "]\nตรวจสอบข้อมูล Fail")
        Else
            Message(Me.Page, "บันทึกผลการตรวจสอบ [ไม่ผ่าน] เอกสารหลักฐานนักเรียนขอสมัคร  [" + _
                    DropPrefix.Text.ToString() + _
                    TextFirstName.Text.ToString() + "  " + _
                    TextLastName.Text.ToString() + "]\nตรวจสอบข้อมูล OK")
        End If

    End Sub

    ''' <summary>
    ''' Fills the form from the StudentF3 or StudentF4 row of the PIN, in the FreshyForm database that
    ''' RadioButtonMO picks, selecting in the lists that RadioButtonMO_SelectedIndexChanged loaded.
    ''' Saving is turned on at the end, once the whole record is shown.
    ''' </summary>
    Protected Sub ReloadData(ByVal txtPIN As String)
        Dim myDatabaseNAME As String
        Dim myDatabasePassword As String
        Dim myDatabaseTABLE As String
        Dim StudLevels As String
        ' The level comes from RadioButtonMO, as in the confirm buttons. StudLevels is the xLevel
        ' value the check-in day query filters on.
        If RadioButtonMO.SelectedIndex = 0 Then
            myDatabaseNAME = "~/freshydata/databases/FreshyForm3.accdb"
            myDatabasePassword = "YOUR_FORM3_DB_PASSWORD"
            myDatabaseTABLE = "StudentF3"
            StudLevels = "3"
        Else
            myDatabaseNAME = "~/freshydata/databases/FreshyForm4.accdb"
            myDatabasePassword = "YOUR_FORM4_DB_PASSWORD"
            myDatabaseTABLE = "StudentF4"
            StudLevels = "4"
        End If
        Dim FreshyDB As New freshy4dbform(Server.MapPath(myDatabaseNAME))
        FreshyDB.Password = myDatabasePassword
        ' One row is expected per PIN. The reader is opened with SingleRow, so if a PIN appears
        ' twice only the first row returned is shown.
        Dim cmd As OleDbCommand = FreshyDB.CreateCommand("select * from " & myDatabaseTABLE & " WHERE PIN = @P1")
        FreshyDB.CreateParameter(cmd, "T")
        cmd.Parameters("@P1").Value = txtPIN
        Dim rd2 As OleDbDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
        ' When no row is found, the reader and database are closed and the form is left as it was,
        ' so the save buttons keep their earlier state.
        If Not rd2.Read() Then
            rd2.Close()
            FreshyDB.CloseDB()
            Exit Sub
        End If

        ' TextPIN is the copy the user may edit. TextPIN0 keeps the loaded PIN that
        ' ButtonSave_Click uses as its update key.
        TextPIN.Text = rd2("PIN").ToString
        TextPIN0.Text = rd2("PIN").ToString
        TextBirthDay.Text = rd2("BirthDay").ToString
        ' L77 keeps DATE_ReForm in its raw form so ButtonSave_Click can write it back; TextAd_Date
        ' shows it after SwapDate.
        L77.Text = rd2("DATE_ReForm").ToString
        TextAd_Date.Text = SwapDate(rd2("DATE_ReForm").ToString)
        TextFirstName.Text = rd2("FirstName").ToString
        TextLastName.Text = rd2("LastName").ToString
        TextNICKNAME.Text = rd2("NICKNAME").ToString
        TextEPREFIX.Text = rd2("EPREFIX").ToString
        TextEFirstName.Text = rd2("EFirstName").ToString
        TextELastName.Text = rd2("ELastName").ToString
        ' Sex is stored 1-based while list indexes start at 0, so 1 selects the first item and 2
        ' the second.
        RadioButtonList1.SelectedIndex = rd2("Sex") - 1
        NumbWeight.Text = rd2("WEIGHT").ToString
        NumbHeight.Text = rd2("HEIGHT").ToString
        TextTalent.Text = rd2("Talent").ToString
        TextMobile.Text = rd2("Mobile").ToString
        TextE_Mail.Text = rd2("E_Mail").ToString
        TextSCH_NAME.Text = rd2("ExSCH_NAME").ToString
        TextSCH_Amphur.Text = rd2("ExSCH_AMPHUR").ToString
        TextSCH_Province.Text = rd2("ExSCH_PROVINCE").ToString
        TextSCH_Tumbol.Text = rd2("ExSCH_Tumbol").ToString
        TextExEDBE.Text = rd2("ExEDBE").ToString
        TextHome_ID.Text = rd2("Home_ID").ToString
        TextP_HOME.Text = rd2("P_HOME").ToString
        TextP_VILLAGE.Text = rd2("p_village").ToString
        TextP_NO.Text = rd2("P_NO").ToString
        TextP_GROUP.Text = rd2("P_GROUP").ToString
        TextSoi.Text = rd2("P_SOI").ToString
        TextStreet.Text = rd2("P_STREET").ToString
        TextP_TUMBOL.Text = rd2("P_TUMBOL").ToString
        TextP_AMPHUR.Text = rd2("P_AMPHUR").ToString
        TextP_PROVINC.Text = rd2("P_PROVINCE").ToString
        TextP_ZIP.Text = rd2("P_ZIP").ToString
        TextP_PHONE.Text = rd2("P_PHONE").ToString
        TextLatitude.Text = rd2("Latitude").ToString
        TextLongitude.Text = rd2("Longitude").ToString
        ' Adservice is also stored 1-based, so it is read back the same way as Sex.
        RadioButtonList2.SelectedIndex = rd2("Adservice") - 1
        NumbS_HM_FAR.Text = rd2("S_HM_FAR").ToString
        NumbS_HM_TravelFee.Text = rd2("S_HM_TravelFee").ToString
        NumbS_HM_TravelTime.Text = rd2("S_HM_TravelTime").ToString
        TextBTambol.Text = rd2("BTAMBOL").ToString
        TextBAmphur.Text = rd2("BAMPHUR").ToString
        TextBProvince.Text = rd2("BPROVINCE").ToString
        TextBHospital.Text = rd2("BHOSPITAL").ToString
        NumbHome_Related.Text = rd2("Home_Related").ToString
        NumbSchool_Related.Text = rd2("School_Related").ToString
        TextF_PIN.Text = rd2("F_PIN").ToString
        TextF_NAME.Text = rd2("F_NAME").ToString
        NumbF_EARN.Text = rd2("F_EARN").ToString
        TextF_MOBILE.Text = rd2("F_Mobile").ToString
        TextM_PIN.Text = rd2("M_PIN").ToString
        TextM_NAME.Text = rd2("M_NAME").ToString
        NumbM_EARN.Text = rd2("M_EARN").ToString
        TextM_MOBILE.Text = rd2("M_Mobile").ToString
        TextA_PIN.Text = rd2("A_PIN").ToString
        TextA_NAME.Text = rd2("A_NAME").ToString
        NumbA_EARN.Text = rd2("A_EARN").ToString
        TextA_MOBILE.Text = rd2("A_Mobile").ToString
        ' The third choice covers any guardian text other than father or mother, including an
        ' empty value.
        If rd2("A_Relative").ToString = "บิดา" Then
            RadioRelative.SelectedIndex = 0
        ElseIf rd2("A_Relative").ToString = "มารดา" Then
            RadioRelative.SelectedIndex = 1
        Else
            RadioRelative.SelectedIndex = 2
        End If

        ' This is the key that ButtonConfirm_Click, ButtonNoConfirm_Click and SavePassX update by.
        Admit_Counter.Text = rd2("Admit_Counter").ToString
        AdDATE.Text = rd2("AdDATE").ToString
        Admit_Reform_Status.Text = "[" & rd2("Admit_Reform_Status").ToString & "]"
        ClientIP.Text = "[" & rd2("ClientIP").ToString & "]"
        lblComeInDay.Text = rd2("ComeInDay").ToString

        ' Each list is set to the item whose value matches the stored code. When no item matches,
        ' FindByValue gives Nothing and IndexOf returns -1.
        DropAdType.SelectedIndex = DropAdType.Items.IndexOf(DropAdType.Items.FindByValue(rd2("AdType").ToString))
        DropProgram.SelectedIndex = DropProgram.Items.IndexOf(DropProgram.Items.FindByValue(rd2("Program_Code").ToString))
        ' Prefix is found by item text, not value, and so is blood group below.
        DropPrefix.SelectedIndex = DropPrefix.Items.IndexOf(DropPrefix.Items.FindByText(rd2("Prefix").ToString))
        DropReligion.SelectedIndex = DropReligion.Items.IndexOf(DropReligion.Items.FindByValue(rd2("Religion").ToString))
        DropRace.SelectedIndex = DropRace.Items.IndexOf(DropRace.Items.FindByValue(rd2("Race").ToString))
        DropNationality.SelectedIndex = DropNationality.Items.IndexOf(DropNationality.Items.FindByValue(rd2("Nationality").ToString))
        DropTalent.SelectedIndex = DropTalent.Items.IndexOf(DropTalent.Items.FindByValue(rd2("Talent_Code").ToString))
        DropHouseCode.SelectedIndex = DropHouseCode.Items.IndexOf(DropHouseCode.Items.FindByValue(rd2("House_Code").ToString))
        DropTRAVELBY.SelectedIndex = DropTRAVELBY.Items.IndexOf(DropTRAVELBY.Items.FindByValue(rd2("TRAVELBY").ToString))
        DropCRIPPLE.SelectedIndex = DropCRIPPLE.Items.IndexOf(DropCRIPPLE.Items.FindByValue(rd2("Cripple").ToString))
        DropBlood.SelectedIndex = DropBlood.Items.IndexOf(DropBlood.Items.FindByText(rd2("blood_group").ToString))
        DropF_CRIPPLE.SelectedIndex = DropF_CRIPPLE.Items.IndexOf(DropF_CRIPPLE.Items.FindByValue(rd2("F_Cripple").ToString))
        DropM_CRIPPLE.SelectedIndex = DropM_CRIPPLE.Items.IndexOf(DropM_CRIPPLE.Items.FindByValue(rd2("M_Cripple").ToString))
        DropA_CRIPPLE.SelectedIndex = DropA_CRIPPLE.Items.IndexOf(DropA_CRIPPLE.Items.FindByValue(rd2("A_Cripple").ToString))
        DropFM_Status.SelectedIndex = DropFM_Status.Items.IndexOf(DropFM_Status.Items.FindByValue(rd2("FM_Status").ToString))
        DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(rd2("A_Relation").ToString))
        DropF_Occupation.SelectedIndex = DropF_Occupation.Items.IndexOf(DropF_Occupation.Items.FindByValue(rd2("F_Occupation").ToString))
        DropM_Occupation.SelectedIndex = DropM_Occupation.Items.IndexOf(DropM_Occupation.Items.FindByValue(rd2("M_Occupation").ToString))
        DropA_Occupation.SelectedIndex = DropA_Occupation.Items.IndexOf(DropA_Occupation.Items.FindByValue(rd2("A_Occupation").ToString))

        ' Item 0 of each document list is "passed", as ButtonConfirm_Click reads it back.
        Dim Pict As RadioButtonList() = {RadioButtonPict1, RadioButtonPict2, RadioButtonPict3, RadioButtonPict4, RadioButtonPict5, RadioButtonPict6, RadioButtonPict7, RadioButtonPict8, RadioButtonPict9}
        ' Column PaperN_OK drives list N, held at Pict(N − 1). For example, i = 3 reads Paper3_OK
        ' into RadioButtonPict3: True selects item 0, False selects item 1.
        For i As Integer = 1 To 9
            If rd2("Paper" & i.ToString & "_OK") Then
                Pict(i - 1).SelectedIndex = 0
            Else
                Pict(i - 1).SelectedIndex = 1
            End If
        Next
        ' Admit_Web is read as a Boolean twice, for the checkbox and for the confirmed or
        ' unconfirmed label.
        CheckBox99.Checked = rd2("Admit_Web")
        Label99.Text = rd2("UpdateTime").ToString.Trim
        If rd2("Admit_Web") Then
            LabelXY.Text = "[ยืนยันแล้ว]"
        Else
            LabelXY.Text = "[ไม่ยืนยัน]"
        End If
        ' After trimming, "T" shows passed and "F" shows failed; anything else, including an empty
        ' value, shows the waiting text.
        If rd2("Pass9").ToString.Trim = "T" Then
            LblDocCheck.Text = "ผลการตรวจเอกสารหลักฐาน [ผ่าน]"
        ElseIf rd2("Pass9").ToString.Trim = "F" Then
            LblDocCheck.Text = "ผลการตรวจเอกสารหลักฐาน [ไม่ผ่าน]"
        Else
            LblDocCheck.Text = "[รอการตรวจเอกสารหลักฐาน]"
        End If

        ' The stored PassX stage selects DDLPassX. The Select Case shows the stage text in S1 and
        ' the matching PassN column in S2; for example, PassX "2" shows Pass2. Any value outside 0
        ' to 5 shows "?".
        Dim Passx2 As String = rd2("PassX").ToString
        DDLPassX.SelectedIndex = DDLPassX.Items.IndexOf(DDLPassX.Items.FindByValue(Passx2))
        DDLReForm.SelectedIndex = DDLReForm.Items.IndexOf(DDLReForm.Items.FindByValue(rd2("Admit_Reform_Status").ToString))
        Select Case Passx2
            Case "0"
                S1.Text = "รอสมัครจริง"
                S2.Text = rd2("Pass0").ToString
            Case "1"
                S1.Text = "สมัครผ่านจุด 1[Scan]"
                S2.Text = rd2("Pass1").ToString
            Case "2"
                S1.Text = "สมัครผ่านจุด 2"
                S2.Text = rd2("Pass2").ToString
            Case "3"
                S1.Text = "สมัครผ่านจุด 3"
                S2.Text = rd2("Pass3").ToString
            Case "4"
                S1.Text = "สมัครผ่านจุด 4"
                S2.Text = rd2("Pass4").ToString
            Case "5"
                S1.Text = "สมัคเสร็จเรียบร้อยแล้ว"
                S2.Text = rd2("Pass5").ToString
            Case Else
                S1.Text = "?"
                S2.Text = "รอการตรวจสอบ"
        End Select
        ' ComeInDay and AdType are copied before the reader is closed, because its fields cannot
        ' be read after Close. The same FreshyDB then runs the second query.
        Dim ComeInDay As String = rd2("ComeInDay").ToString
        Dim AdType As String = rd2("AdType").ToString
        rd2.Close()

        ' The record's own check-in day first, then the days of its type that still have room.
        DropComeInDay.Items.Clear()
        DropComeInDay.Items.Add(ComeInDay)
        ' The query keeps only days of the same AdType and level whose ChildPerDay is at least
        ' ChildCheckIN, in dCounter order.
        Dim dayCmd As OleDbCommand = FreshyDB.CreateCommand("select ComeInDay from CheckIN Where AdType = @P1 and xLevel = @P2 and ChildPerDay >= ChildCheckIN order by dCounter")
        FreshyDB.CreateParameter(dayCmd, "TT")
        dayCmd.Parameters("@P1").Value = AdType
        dayCmd.Parameters("@P2").Value = StudLevels
        Dim DR2 As OleDbDataReader = dayCmd.ExecuteReader()
        Do While DR2.Read = True
            ' The record's own day was added first, so it is skipped here to avoid listing it
            ' twice. For example, own day A with rows A and B gives the list A, B. DR2(0) is an
            ' Object, so this comparison is late bound.
            If DR2(0) <> ComeInDay Then
                DropComeInDay.Items.Add(DR2(0))
            End If
        Loop
        DR2.Close()
        FreshyDB.CloseDB()
        ' Setting Text selects the item whose value is ComeInDay, which is the first item.
        DropComeInDay.Text = ComeInDay

        ' The nine image buttons are passed in the same order as the nine paper lists.
        ShowStudentImages(Server, TextPIN.Text, StudImage, New ImageButton() {ImageButton1, ImageButton2, ImageButton3, ImageButton4, ImageButton5, ImageButton6, ImageButton7, ImageButton8, ImageButton9})

        TextKey.Text = ""
        ButtonSave.Enabled = True
        ButtonSave2.Enabled = True
    End Sub

    ''' <summary>
    ''' Pads one-digit numbers with a leading zero: 8 gives "08", 12 gives "12", and four-digit
    ''' years pass through unchanged.
    ''' </summary>
    Function digit2(ByVal n2 As Integer) As String

        If n2 < 10 Then
            digit2 = "0" & n2.ToString
        Else
            digit2 = n2.ToString
        End If

    End Function

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first problem: it focuses that control,
    ''' shows its message and returns False. Reaching the end returns True.
    ''' </summary>
    Function CheckBlankData() As Boolean
        Dim xReturn As Boolean = True
        ' The PIN must be exactly 13 characters long; only the length is tested, not whether they
        ' are digits.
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
    ''' Each of the nine buttons passes its own upload label and image URL, with the student's name,
    ''' to OpenDocument; the handlers differ only in their number.
    ''' </summary>
    Protected Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload1.Text, TextFirstName.Text, TextLastName.Text, ImageButton1.ImageUrl)
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload2.Text, TextFirstName.Text, TextLastName.Text, ImageButton2.ImageUrl)
    End Sub

    Protected Sub ImageButton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload3.Text, TextFirstName.Text, TextLastName.Text, ImageButton3.ImageUrl)
    End Sub

    Protected Sub ImageButton4_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload4.Text, TextFirstName.Text, TextLastName.Text, ImageButton4.ImageUrl)
    End Sub

    Protected Sub ImageButton5_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload5.Text, TextFirstName.Text, TextLastName.Text, ImageButton5.ImageUrl)
    End Sub

    Protected Sub ImageButton6_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload6.Text, TextFirstName.Text, TextLastName.Text, ImageButton6.ImageUrl)
    End Sub

    Protected Sub ImageButton7_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload7.Text, TextFirstName.Text, TextLastName.Text, ImageButton7.ImageUrl)
    End Sub

    Protected Sub ImageButton8_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload8.Text, TextFirstName.Text, TextLastName.Text, ImageButton8.ImageUrl)
    End Sub

    Protected Sub ImageButton9_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs)
        OpenDocument(Response, lblUpload9.Text, TextFirstName.Text, TextLastName.Text, ImageButton9.ImageUrl)
    End Sub

    ''' <summary>
    ''' Fills the guardian fields from the father (1) or mother (2), as ReFormMO1Upd does.
    ''' </summary>
    Protected Sub RadioRelative_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' SelectedValue is a string compared with an integer through VB's conversion, so "1" means
        ' father and "2" means mother. Occupation and disability are copied by index, so they
        ' match only when the parent and guardian lists hold the same items in the same order. Any
        ' other choice leaves the guardian fields as typed.
        If RadioRelative.SelectedValue = 1 Then
            TextA_PIN.Text = TextF_PIN.Text
            TextA_NAME.Text = TextF_NAME.Text
            DropA_Occupation.SelectedIndex = DropF_Occupation.SelectedIndex
            NumbA_EARN.Text = NumbF_EARN.Text
            TextA_MOBILE.Text = TextF_MOBILE.Text
            DropA_CRIPPLE.SelectedIndex = DropF_CRIPPLE.SelectedIndex
            ' The relation list is set to value 1 for the father here and to value 2 for the
            ' mother below.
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
    ''' ButtonCancel and ButtonCancel2 leave the record unsaved: a fresh AdminF1.aspx.
    ''' </summary>
    Protected Sub ButtonCancel_Click(sender As Object, e As EventArgs)
        ' The redirect makes a fresh GET, so Page_Load rereads the cookie and nothing typed in
        ' this form is posted back.
        Response.Redirect("AdminF1.aspx")
    End Sub

End Class
