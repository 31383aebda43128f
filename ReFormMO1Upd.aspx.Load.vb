' Loads one admission re-form record, chosen by a session key, into this page's controls on the
' first request, and decides whether the two save buttons may be used. The record comes from an
' Access database through OleDb. The lookup dropdowns are filled from a second database through
' freshy4dbform, and each is pre-selected from the same open record. After the record is read, its
' AdType and ComeInDay feed the check-in day query, and TextPIN.Text decides which photo and
' document images are shown. Those later steps therefore depend on running after the record block.
' Nine upload captions are read from a text file between these steps.
Partial Public Class ReFormMO1Upd
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The year gate only redirects after 2027. Up to 2027 ActiveYear equals the current year,
        ' so the test below is false. In 2028 ActiveYear is capped at "2027", "2028" differs, and
        ' the request goes to Default.aspx.
        Dim n1 = Now.Year
        If n1 <= 2027 Then
            ActiveYear = n1.ToString
        Else
            ActiveYear = "2027"
        End If

        If Not Now.Year.ToString = ActiveYear Then
            ' Server.Transfer ends processing of this page, so nothing below runs for a redirected
            ' request.
            Server.Transfer("Default.aspx")
        End If

        ' Control values survive postbacks through view state, so the record and lists are loaded
        ' only once. Reloading on a postback would overwrite the user's edits before a save
        ' handler could read them.
        If Page.IsPostBack = False Then
            Dim gSQL As String

            ' The record key comes from the session. If no row matches it, or the session has no
            ' key (bound as Null), the Else branch below leaves both save buttons disabled.
            Dim RecoCounter As String = Session("RecoCounter")

            ' These defaults are used only when no row matches. ComeInDay becomes the first entry
            ' of DropComeInDay, and AdType filters the CheckIN query further down.
            Dim ComeInDay As String = "00/00/0000"
            Dim AdType As String = "00"
            ' Both buttons start disabled. They are enabled only in the matched-record branch, and
            ' only when the status test passes.
            ButtonSave.Enabled = False
            ButtonSave2.Enabled = False


            ' Every upload button first shows the generic placeholder image. The loop near the end
            ' of the handler replaces it only where a matching PIN_n.jpg file exists.
            Dim NowImageUrl As String = "~/freshydata/studdocument/uploadjpg.jpg"
            ImageButton1.ImageUrl = NowImageUrl
            ImageButton2.ImageUrl = NowImageUrl
            ImageButton3.ImageUrl = NowImageUrl
            ImageButton4.ImageUrl = NowImageUrl
            ImageButton5.ImageUrl = NowImageUrl
            ImageButton6.ImageUrl = NowImageUrl
            ImageButton7.ImageUrl = NowImageUrl
            ImageButton8.ImageUrl = NowImageUrl
            ImageButton9.ImageUrl = NowImageUrl

            ' OleDb binds "?" placeholders by position, not by name. The single parameter added
            ' below fills the Admit_Counter test.
            gSQL = "select * from " & FormTable & " Where Admit_Counter = ?"
            Dim gDataBase As String = Server.MapPath(FormDataBase)
            ' The physical file path comes from Server.MapPath of FormDataBase, and the ACE
            ' provider opens that Access file with FormPassword.
            Dim conx As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & gDataBase & ";Jet OLEDB:Database Password=" & FormPassword & ";Persist Security Info=False"
            Dim conxx As New OleDb.OleDbConnection(conx)
            Dim cmd2 As New OleDb.OleDbCommand(gSQL, conxx)
            cmd2.Parameters.AddWithValue("?", If(RecoCounter, CObj(DBNull.Value)))

            conxx.Open()

            ' SingleRow makes the reader return at most the first matching row, even if several
            ' rows share the same Admit_Counter.
            Dim rd2 As OleDb.OleDbDataReader = cmd2.ExecuteReader(CommandBehavior.SingleRow)

            ' The reader and connection stay open through this whole branch, because every
            ' dropdown selection below reads its value from rd2. They are closed only at the end
            ' of the branch.
            If rd2.Read = True Then
                TextPIN.Text = rd2("PIN").ToString
                TextBirthDay.Text = rd2("BirthDay").ToString
                L77.Text = rd2("DATE_ReForm").ToString
                ' SwapDate reorders the text by fixed positions, so DATE_ReForm must render as at
                ' least ten characters laid out as year, separator, month, separator, day.
                TextAd_Date.Text = SwapDate(rd2("DATE_ReForm").ToString)
                TextFirstName.Text = rd2("FirstName").ToString
                TextLastName.Text = rd2("LastName").ToString
                TextNICKNAME.Text = rd2("NICKNAME").ToString
                TextEPREFIX.Text = rd2("EPREFIX").ToString
                TextEFirstName.Text = rd2("EFirstName").ToString
                TextELastName.Text = rd2("ELastName").ToString
                TextPIN.Text = rd2("PIN").ToString
                TextBirthDay.Text = rd2("BirthDay").ToString

                ' Sex is stored 1-based and list indexes are 0-based, so a stored 1 selects the
                ' first item and a stored 2 selects the second.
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

                ' Adservice uses the same 1-based to 0-based shift as Sex.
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

                ' AdType is kept in the local variable so that the CheckIN query after this block
                ' can filter by it.
                AdType = rd2("AdType").ToString

                ' The three radio items map from the A_Relative text: the first literal gives
                ' index 0, the second gives index 1, and any other value, including an empty one,
                ' gives index 2.
                If rd2("A_Relative").ToString = "บิดา" Then
                    RadioRelative.SelectedIndex = 0
                ElseIf rd2("A_Relative").ToString = "มารดา" Then
                    RadioRelative.SelectedIndex = 1
                Else
                    RadioRelative.SelectedIndex = 2
                End If

                Admit_Counter.Text = rd2("Admit_Counter").ToString
                AdDATE.Text = rd2("AdDATE").ToString
                Admit_Reform_Status.Text = "[" & rd2("Admit_Reform_Status").ToString & "]"
                ClientIP.Text = "[" & rd2("ClientIP").ToString & "]"

                ' ComeInDay is kept for DropComeInDay, where it becomes the first and selected
                ' entry.
                ComeInDay = rd2("ComeInDay").ToString
                lblComeInDay.Text = rd2("ComeInDay").ToString
                ' Each of the nine Paper flags drives a checkbox and a bracketed status label in
                ' the same way, through Paper9_OK. A true flag gives the pass text, and false
                ' gives "[?]".
                CheckBox1.Checked = rd2("Paper1_OK")
                If rd2("Paper1_OK") Then
                    Label12.Text = "[ผ่าน]"
                Else
                    Label12.Text = "[?]"
                End If
                CheckBox2.Checked = rd2("Paper2_OK")
                If rd2("Paper2_OK") Then
                    Label22.Text = "[ผ่าน]"
                Else
                    Label22.Text = "[?]"
                End If
                CheckBox3.Checked = rd2("Paper3_OK")
                If rd2("Paper3_OK") Then
                    Label32.Text = "[ผ่าน]"
                Else
                    Label32.Text = "[?]"
                End If
                CheckBox4.Checked = rd2("Paper4_OK")
                If rd2("Paper4_OK") Then
                    Label42.Text = "[ผ่าน]"
                Else
                    Label42.Text = "[?]"
                End If
                CheckBox5.Checked = rd2("Paper5_OK")
                If rd2("Paper5_OK") Then
                    Label52.Text = "[ผ่าน]"
                Else
                    Label52.Text = "[?]"
                End If
                CheckBox6.Checked = rd2("Paper6_OK")
                If rd2("Paper6_OK") Then
                    Label62.Text = "[ผ่าน]"
                Else
                    Label62.Text = "[?]"
                End If
                CheckBox7.Checked = rd2("Paper7_OK")
                If rd2("Paper7_OK") Then
                    Label72.Text = "[ผ่าน]"
                Else
                    Label72.Text = "[?]"
                End If
                CheckBox8.Checked = rd2("Paper8_OK")
                If rd2("Paper8_OK") Then
                    Label82.Text = "[ผ่าน]"
                Else
                    Label82.Text = "[?]"
                End If
                CheckBox9.Checked = rd2("Paper9_OK")
                If rd2("Paper9_OK") Then
                    Label92.Text = "[ผ่าน]"
                Else
                    Label92.Text = "[?]"
                End If
                CheckBox99.Checked = rd2("Admit_Web")
                Label99.Text = rd2("UpdateTime").ToString.Trim
                If rd2("Admit_Web") Then
                    LabelXY.Text = "[ยืนยันแล้ว]"
                Else
                    LabelXY.Text = "[ไม่ยืนยัน]"
                End If

                ' Pass9 is read as a three-way state. "T" and "F" give the two result texts, and
                ' any other value, including empty, shows the waiting text.
                If rd2("Pass9").ToString.Trim = "T" Then
                    LblDocCheck.Text = "ผลการตรวจเอกสารหลักฐาน [ผ่าน]"
                Else

                    If rd2("Pass9").ToString.Trim = "F" Then
                        LblDocCheck.Text = "ผลการตรวจเอกสารหลักฐาน [ไม่ผ่าน]"
                    Else
                        LblDocCheck.Text = "[รอการตรวจเอกสารหลักฐาน]"
                    End If
                End If

                ' Lookup tables come from MoDataBase, a different database from the record's. Only
                ' rows with status '1' are offered.
                Dim freshyform As New freshy4dbform(Server.MapPath(MoDataBase))
                freshyform.Password = MoPassword

                ' xLevel is joined into the SQL text as a quoted literal. It restricts the AdType
                ' list to one level.
                Dim dt As DataTable = freshyform.GetDataTable("select AdType,DesCription from CodeType Where xLevel = '" & xLevel & "' and xStatus = '1' order by AdType", "Table1")
                DropAdType.DataSource = dt
                DropAdType.DataTextField = "DesCription"
                DropAdType.DataValueField = "AdType"
                DropAdType.DataBind()
                ' FindByValue returns Nothing when the stored code is not in the list. IndexOf
                ' then returns -1, which leaves the dropdown with no selection rather than raising
                ' an error. The same pattern is used for every dropdown below.
                DropAdType.SelectedIndex = DropAdType.Items.IndexOf(DropAdType.Items.FindByValue(rd2("AdType").ToString))

                ' The table name is built from xLevel, so an xLevel of "1" reads CodeProgram1.
                Dim dt7 As DataTable = freshyform.GetDataTable("select Code,DesCription from CodeProgram" & xLevel & " Where Status = '1' order by Code", "Table1")
                DropProgram.DataSource = dt7
                DropProgram.DataTextField = "DesCription"
                DropProgram.DataValueField = "Code"
                DropProgram.DataBind()
                DropProgram.SelectedIndex = DropProgram.Items.IndexOf(DropProgram.Items.FindByValue(rd2("Program_Code").ToString))

                Dim dt8 As DataTable = freshyform.GetDataTable("select PrefixCode,Prefix from CodePrefix Where xStatus = '1' order by PrefixCode", "Table1")
                DropPrefix.DataSource = dt8
                DropPrefix.DataTextField = "Prefix"
                DropPrefix.DataValueField = "Prefix"
                DropPrefix.DataBind()
                ' Prefix is bound with its text as both display and value. The stored Prefix is
                ' therefore matched by text, not by code.
                DropPrefix.SelectedIndex = DropPrefix.Items.IndexOf(DropPrefix.Items.FindByText(rd2("Prefix").ToString))

                '     DropReligion

                Dim dt9 As DataTable = freshyform.GetDataTable("select ReligionCode,txtreligion from CodeReligion Where xStatus = '1' order by ReligionCode", "Table1")
                DropReligion.DataSource = dt9
                DropReligion.DataTextField = "txtreligion"
                DropReligion.DataValueField = "ReligionCode"
                DropReligion.DataBind()
                DropReligion.SelectedIndex = DropReligion.Items.IndexOf(DropReligion.Items.FindByValue(rd2("Religion").ToString))

                Dim dt10 As DataTable = freshyform.GetDataTable("select RaceCode,txtrace from CodeRace Where xStatus = '1' order by RaceCode", "Table1")
                DropRace.DataSource = dt10
                DropRace.DataTextField = "txtrace"
                DropRace.DataValueField = "RaceCode"
                DropRace.DataBind()
                DropRace.SelectedIndex = DropRace.Items.IndexOf(DropRace.Items.FindByValue(rd2("Race").ToString))

                Dim dt11 As DataTable = freshyform.GetDataTable("select NationalityCode,txtnationality from CodeNationality Where xStatus = '1' order by NationalityCode", "Table1")
                DropNationality.DataSource = dt11
                DropNationality.DataTextField = "txtnationality"
                DropNationality.DataValueField = "NationalityCode"
                DropNationality.DataBind()
                DropNationality.SelectedIndex = DropNationality.Items.IndexOf(DropNationality.Items.FindByValue(rd2("Nationality").ToString))

                Dim dt12 As DataTable = freshyform.GetDataTable("select TalentItemCode,txtTalentItem from CodeTalentItem Where xStatus = '1' order by TalentItemCode", "Table1")
                DropTalent.DataSource = dt12
                DropTalent.DataTextField = "txtTalentItem"
                DropTalent.DataValueField = "TalentItemCode"
                DropTalent.DataBind()
                DropTalent.SelectedIndex = DropTalent.Items.IndexOf(DropTalent.Items.FindByValue(rd2("Talent_Code").ToString))

                Dim dt5 As DataTable = freshyform.GetDataTable("select House_Code,txtHouse from CodeHouse Where xStatus = '1' order by House_Code", "Table1")
                DropHouseCode.DataSource = dt5
                DropHouseCode.DataTextField = "txtHouse"
                DropHouseCode.DataValueField = "House_Code"
                DropHouseCode.DataBind()
                DropHouseCode.SelectedIndex = DropHouseCode.Items.IndexOf(DropHouseCode.Items.FindByValue(rd2("House_Code").ToString))

                Dim dtTRAVELBY As DataTable = freshyform.GetDataTable("select TRAVELBY,txtTRAVELBY from CodeTravelBy Where xStatus = '1' order by TRAVELBY", "Table1")
                DropTRAVELBY.DataSource = dtTRAVELBY
                DropTRAVELBY.DataTextField = "txtTRAVELBY"
                DropTRAVELBY.DataValueField = "TRAVELBY"
                DropTRAVELBY.DataBind()
                DropTRAVELBY.SelectedIndex = DropTRAVELBY.Items.IndexOf(DropTRAVELBY.Items.FindByValue(rd2("TRAVELBY").ToString))

                Dim dt3 As DataTable = freshyform.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
                DropCRIPPLE.DataSource = dt3
                DropCRIPPLE.DataTextField = "Description"
                DropCRIPPLE.DataValueField = "Cripple"
                DropCRIPPLE.DataBind()
                DropCRIPPLE.SelectedIndex = DropCRIPPLE.Items.IndexOf(DropCRIPPLE.Items.FindByValue(rd2("Cripple").ToString))


                Dim dt2 As DataTable = freshyform.GetDataTable("select Blood_Code,blood_group from CodeBlood Where xStatus = '1' order by Blood_Code", "Table1")
                DropBlood.DataSource = dt2
                DropBlood.DataTextField = "blood_group"
                DropBlood.DataValueField = "blood_group"
                DropBlood.DataBind()
                ' Blood group, like Prefix, uses the text as value and is matched by text.
                DropBlood.SelectedIndex = DropBlood.Items.IndexOf(DropBlood.Items.FindByText(rd2("blood_group").ToString))

                'F_Cripple

                Dim dt3a As DataTable = freshyform.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
                DropF_CRIPPLE.DataSource = dt3a
                DropF_CRIPPLE.DataTextField = "Description"
                DropF_CRIPPLE.DataValueField = "Cripple"
                DropF_CRIPPLE.DataBind()
                DropF_CRIPPLE.SelectedIndex = DropF_CRIPPLE.Items.IndexOf(DropF_CRIPPLE.Items.FindByValue(rd2("F_Cripple").ToString))

                ' M_Cripple
                Dim dt3b As DataTable = freshyform.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
                DropM_CRIPPLE.DataSource = dt3b
                DropM_CRIPPLE.DataTextField = "Description"
                DropM_CRIPPLE.DataValueField = "Cripple"
                DropM_CRIPPLE.DataBind()
                DropM_CRIPPLE.SelectedIndex = DropM_CRIPPLE.Items.IndexOf(DropM_CRIPPLE.Items.FindByValue(rd2("M_Cripple").ToString))

                '	DropFM_Status
                Dim dt4 As DataTable = freshyform.GetDataTable("select FM_StatusCode,txtfm_status from CodeFM_STatus Where xStatus = '1' order by FM_StatusCode", "Table1")
                DropFM_Status.DataSource = dt4
                DropFM_Status.DataTextField = "txtfm_status"
                DropFM_Status.DataValueField = "FM_StatusCode"
                DropFM_Status.DataBind()
                DropFM_Status.SelectedIndex = DropFM_Status.Items.IndexOf(DropFM_Status.Items.FindByValue(rd2("FM_Status").ToString))

                'A_Relative
                Dim dt2a As DataTable = freshyform.GetDataTable("select RelationCode,txtRelation from CodeRelative Where xStatus = '1' order by RelationCode", "Table1")

                DropA_Relation.DataSource = dt2a
                DropA_Relation.DataTextField = "txtRelation"
                DropA_Relation.DataValueField = "RelationCode"
                DropA_Relation.DataBind()
                DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(rd2("A_Relation").ToString))

                'F_Occupation
                Dim dt4a As DataTable = freshyform.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")

                DropF_Occupation.DataSource = dt4a
                DropF_Occupation.DataTextField = "txtOccupation"
                DropF_Occupation.DataValueField = "OccupationCode"
                DropF_Occupation.DataBind()
                DropF_Occupation.SelectedIndex = DropF_Occupation.Items.IndexOf(DropF_Occupation.Items.FindByValue(rd2("F_Occupation").ToString))

                'M_Occupation
                Dim dt4b As DataTable = freshyform.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")

                DropM_Occupation.DataSource = dt4b
                DropM_Occupation.DataTextField = "txtOccupation"
                DropM_Occupation.DataValueField = "OccupationCode"
                DropM_Occupation.DataBind()
                DropM_Occupation.SelectedIndex = DropM_Occupation.Items.IndexOf(DropM_Occupation.Items.FindByValue(rd2("M_Occupation").ToString))

                'A_Occupation
                Dim dt4c As DataTable = freshyform.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")

                DropA_Occupation.DataSource = dt4c
                DropA_Occupation.DataTextField = "txtOccupation"
                DropA_Occupation.DataValueField = "OccupationCode"
                DropA_Occupation.DataBind()
                DropA_Occupation.SelectedIndex = DropA_Occupation.Items.IndexOf(DropA_Occupation.Items.FindByValue(rd2("A_Occupation").ToString))

                '   DropA_CRIPPLE

                Dim dt10b As DataTable = freshyform.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
                DropA_CRIPPLE.DataSource = dt10b
                DropA_CRIPPLE.DataTextField = "Description"
                DropA_CRIPPLE.DataValueField = "Cripple"
                DropA_CRIPPLE.DataBind()
                DropA_CRIPPLE.SelectedIndex = DropA_CRIPPLE.Items.IndexOf(DropA_CRIPPLE.Items.FindByValue(rd2("A_Cripple").ToString))

                ' Photo lookup order: studphoto/PIN.jpg first, then studdocument/PIN.jpg, then the
                ' shared studphoto.jpg. MapPath supplies the physical path for File.Exists, and
                ' the virtual "~/" path is what goes to ImageUrl.
                Dim SrcImageUrl As String = Server.MapPath("~/freshydata/studphoto/" & TextPIN.Text & ".jpg")

                Dim NowImageUrl2 As String = "~/freshydata/studphoto/" & TextPIN.Text & ".jpg"
                If System.IO.File.Exists(SrcImageUrl) Then
                    StudImage.ImageUrl = NowImageUrl2
                Else
                    SrcImageUrl = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & ".jpg")
                    If System.IO.File.Exists(SrcImageUrl) Then
                        NowImageUrl2 = "~/freshydata/studdocument/" & TextPIN.Text & ".jpg"
                        StudImage.ImageUrl = NowImageUrl2
                    Else
                        NowImageUrl2 = "~/freshydata/studphoto/studphoto.jpg"
                        StudImage.ImageUrl = NowImageUrl2
                    End If


                End If


                ' Saving is allowed only while Admit_Reform_Status is exactly "0". Any other value
                ' disables both buttons and changes their captions.
                If rd2("Admit_Reform_Status").ToString = "0" Then
                    ButtonSave.Enabled = True
                    ButtonSave2.Enabled = True
                Else
                    ButtonSave.Enabled = False
                    ButtonSave.Text = "งดบันทึก.ใช้สมัครแล้ว"
                    ButtonSave2.Enabled = False
                    ButtonSave2.Text = "งดบันทึก.ใช้สมัครแล้ว"
                End If

                'ChkData 'FirstName',LastName
                Dim ChkData = ""
                ' CreateChkData is given the trimmed PIN, FirstName and LastName, and its result
                ' is compared with the stored ChkData. This check runs after the status test, so
                ' it can only disable buttons that the status test enabled, never re-enable them.
                ChkData = CreateChkData(rd2("PIN").ToString.Trim, rd2("FirstName").ToString.Trim, rd2("LastName").ToString.Trim)

                If Not ChkData = rd2("ChkData").ToString Then
                    ButtonSave.Enabled = False
                    ButtonSave.Text = "งดบันทึก.รหัสข้อมูลผิด"
                    ButtonSave2.Enabled = False
                    ButtonSave2.Text = "งดบันทึก.รหัสข้อมูลผิด"
                End If

                Dim Passx2 As String = rd2("PassX").ToString
                S1.Text = ""
                S2.Text = ""
                ' PassX selects both the stage caption and the matching Pass0 to Pass5 column
                ' shown in S2. Values outside "0" to "5" show "?" and a waiting text.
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

                rd2.Close()
                conxx.Close()


            Else
                ' With no matching row, the controls keep their markup values, and ComeInDay and
                ' AdType keep their defaults for the steps below.
                rd2.Close()
                conxx.Close()
                ButtonSave.Enabled = False
                ButtonSave2.Enabled = False

            End If

            ' The record's own day is added first, so it stays selectable even when its CheckIN
            ' row no longer meets the capacity condition.
            DropComeInDay.Items.Clear()
            DropComeInDay.Items.Add(ComeInDay)
            ' Only days whose ChildPerDay is at least ChildCheckIN are listed, in dCounter order.
            ' The tab character is plain whitespace inside the SQL text.
            Dim sql As String = "select ComeInDay from CheckIN Where AdType = ? and xLevel = ? and ChildPerDay" & vbTab & ">= ChildCheckIN order by dCounter"

            ' This second connection opens the same gDataBase file as the record query.
            Dim conn2 As New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & gDataBase & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD;Persist Security Info=False")

            ' The Catch is empty, so a failed open or query leaves DropComeInDay holding only the
            ' record's own day. Finally closes the connection on every path, and closing an
            ' already closed OleDbConnection raises no error.
            Try
                conn2.Open()

                Dim MyCom2 As New OleDb.OleDbCommand(sql, conn2)
                MyCom2.Parameters.AddWithValue("?", AdType)
                MyCom2.Parameters.AddWithValue("?", xLevel)
                Dim DR2 As OleDb.OleDbDataReader = MyCom2.ExecuteReader
                Do While DR2.Read = True
                    ' The record's own day is skipped here because it was already added as the
                    ' first item, so it would otherwise appear twice.
                    If DR2(0) <> ComeInDay Then
                        DropComeInDay.Items.Add(DR2(0))
                    End If

                Loop
                DR2.Close()
                MyCom2.Dispose()
                conn2.Close()

            Catch ex As Exception

            Finally
                conn2.Close()
            End Try

            ' Setting Text selects the item whose value equals ComeInDay, which is the first item
            ' added above.
            DropComeInDay.Text = ComeInDay


            Const cFolder As String = "~/freshydata/studdocument"
            ' SchoolList3.txt supplies captions for the nine upload labels, one per line in order.
            ' If the file is missing, the FileStream constructor throws, and nothing here catches
            ' it.
            Dim FileName As String = Server.MapPath(cFolder & "/SchoolList3.txt")


            Dim fs As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            Dim sr As New System.IO.StreamReader(fs)

            Dim s As String
            s = sr.ReadLine

            ' A file with fewer than nine lines makes ReadLine return Nothing. The remaining
            ' labels then keep their markup text.
            If Not s Is Nothing Then

                lblUpload1.Text = s
            End If

            s = sr.ReadLine

            If Not s Is Nothing Then
                lblUpload2.Text = s
            End If

            s = sr.ReadLine

            If Not s Is Nothing Then
                lblUpload3.Text = s
            End If

            s = sr.ReadLine

            If Not s Is Nothing Then
                lblUpload4.Text = s
            End If

            s = sr.ReadLine

            If Not s Is Nothing Then
                lblUpload5.Text = s
            End If

            s = sr.ReadLine

            If Not s Is Nothing Then
                lblUpload6.Text = s
            End If

            s = sr.ReadLine

            If Not s Is Nothing Then
                lblUpload7.Text = s
            End If

            s = sr.ReadLine

            If Not s Is Nothing Then
                lblUpload8.Text = s
            End If
            s = sr.ReadLine

            If Not s Is Nothing Then
                lblUpload9.Text = s
            End If
            sr.Close()
            fs.Close()
            Dim path As String
            Dim pic As String

            ' Each ImageButtonN switches from the placeholder to PIN_N.jpg in studdocument when
            ' that file exists. This also runs when no record matched, using whatever TextPIN.Text
            ' holds.
            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_1.jpg")
            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_1.jpg"
                ImageButton1.ImageUrl = pic
            End If

            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_2.jpg")

            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_2.jpg"
                ImageButton2.ImageUrl = pic
            End If


            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_3.jpg")

            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_3.jpg"
                ImageButton3.ImageUrl = pic
            End If

            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_4.jpg")

            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_4.jpg"
                ImageButton4.ImageUrl = pic
            End If

            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_5.jpg")

            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_5.jpg"
                ImageButton5.ImageUrl = pic
            End If

            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_6.jpg")



            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_6.jpg"
                ImageButton6.ImageUrl = pic
            End If

            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_7.jpg")

            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_7.jpg"
                ImageButton7.ImageUrl = pic
            End If

            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_8.jpg")

            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_8.jpg"
                ImageButton8.ImageUrl = pic
            End If

            path = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_9.jpg")

            If (System.IO.File.Exists(path)) Then
                pic = "~/freshydata/studdocument/" & TextPIN.Text & "_9.jpg"
                ImageButton9.ImageUrl = pic
            End If

        End If

    End Sub

    ''' <summary>
    ''' Pads to two digits. For example, 7 becomes "07", while 12 stays "12".
    ''' </summary>
    Function digit2(ByVal n2 As Integer) As String

        If n2 < 10 Then
            digit2 = "0" & n2.ToString
        Else
            digit2 = n2.ToString
        End If

    End Function

    ''' <summary>
    ''' The output is day/month/year taken from fixed positions of the input. An input laid out as
    ''' "YYYY-MM-DD..." gives "DD/MM/YYYY". Input shorter than ten characters makes Substring throw
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Function SwapDate(ByVal sDate As String) As String
        Dim sDateEng As String
        sDateEng = sDate.Substring(8, 2) + "/" + sDate.Substring(5, 2) + "/" + sDate.Substring(0, 4)
        Return sDateEng
    End Function

    ''' <summary>
    ''' Whatever AlertScript returns for str is written directly into the response of the page
    ''' passed in as p.
    ''' </summary>
    Private Sub Message(ByVal p As Page, ByVal str As String)
        p.Response.Write(AlertScript(str))
    End Sub

End Class
