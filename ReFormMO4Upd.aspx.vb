' Loads one registration record, chosen by the key held in session, into an edit form on the first
' request and decides whether the form's two save buttons may be used. A year gate may first
' transfer the request away. The record row is then read through OleDb, drop-down lookups are
' filled from a second database through freshy4dbform and set to the row's codes, and the row's
' status and ChkData check enable or disable saving. After that reader closes, the ComeInDay and
' AdType read from the row drive a second query that fills the come-in day list. A text file then
' supplies upload captions, and image files named after the row's PIN replace the placeholder
' document images.
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.OleDb

Partial Public Class ReFormMO4Upd
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Runs on every request. The year check comes before the postback test, so once the gate
    ''' closes even postbacks are transferred away.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ActiveYear is capped at the year written in the code. While the current year is at or
        ' below the cap, ActiveYear equals it and the next check passes. In any later year
        ' ActiveYear stays at the cap, the two strings differ, and the request is transferred.
        Dim YearNow As Integer = Now.Year

        If YearNow <= 2027 Then
            ActiveYear = YearNow.ToString
        Else
            ActiveYear = "2027"
        End If

        ' Server.Transfer hands the request to Default.aspx and stops this page, so none of the
        ' loading below runs.
        If Now.Year.ToString <> ActiveYear Then
            Server.Transfer("Default.aspx")
        End If

        ' Fields are filled only on the first request. On postback the controls keep their posted
        ' and view-state values, and reloading here would overwrite what the user edited.
        If Not Page.IsPostBack Then
            ' The record key comes from the session, not the query string. If no matching row
            ' exists, or the session has no key (bound as Null), the else branch leaves both save
            ' buttons disabled.
            Dim QueryCounter As String = Session("RecoCounter")
            Dim ImageFile As String
            Dim conn As OleDbConnection
            ' These placeholders are used when no row is found. OldComeInDay becomes the first
            ' entry of DropComeInDay, and AdType is bound into the check-in query.
            Dim OldComeInDay As String = "00/00/0000"
            Dim AdType As String = "00"
            Dim sqlsrc3 As String
            Dim objCmd As OleDbCommand
            ' Saving starts disabled. It is enabled later only when the row exists and its
            ' Admit_Reform_Status is "0", and it is switched off again if its ChkData does not
            ' match.
            ButtonSave.Enabled = False
            ButtonSave2.Enabled = False

            ' Every document slot starts with the upload placeholder image. The existence checks
            ' at the end of the method replace it slot by slot.
            ImageFile = "~/freshydata/studdocument/uploadjpg.jpg"
            ImageButton1.ImageUrl = ImageFile
            ImageButton2.ImageUrl = ImageFile
            ImageButton3.ImageUrl = ImageFile
            ImageButton4.ImageUrl = ImageFile
            ImageButton5.ImageUrl = ImageFile
            ImageButton6.ImageUrl = ImageFile
            ImageButton7.ImageUrl = ImageFile
            ImageButton8.ImageUrl = ImageFile
            ImageButton9.ImageUrl = ImageFile
            ' The table name comes from FormTable and is concatenated into the text, while the
            ' record key is passed as a parameter.
            Dim sqlsrc As String = "select * from " & FormTable & " Where Admit_Counter = ?"
            Dim SourceDataBase As String
            SourceDataBase = Server.MapPath(FormDataBase)
            ' Opens the database file through the ACE OLE DB provider with the password from
            ' FormPassword. The same connection string is rebuilt for the check-in query further
            ' down.
            conn = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & SourceDataBase & ";Jet OLEDB:Database Password=" & FormPassword & ";Persist Security Info=False")

            Dim cmd As OleDbCommand = New OleDbCommand(sqlsrc, conn)
            ' OleDb binds parameters by position, so the name "@Admit_Counter" only labels the
            ' single ? placeholder.
            cmd.Parameters.AddWithValue("@Admit_Counter", If(QueryCounter, CObj(DBNull.Value)))
            Dim dtr As OleDbDataReader
            conn.Open()
            ' SingleRow limits the reader to the first matching row, so if Admit_Counter is
            ' duplicated only one record is shown.
            dtr = cmd.ExecuteReader(CommandBehavior.SingleRow)
            ' When no row matches, the Else branch near the end skips every lookup, photo and
            ' status step, leaving the defaults set above.
            If dtr.Read() Then
                TextPIN.Text = dtr("PIN").ToString
                TextBirthDay.Text = dtr("BirthDay").ToString
                L77.Text = dtr("DATE_ReForm").ToString
                ' L77 shows the raw DATE_ReForm value, while TextAd_Date receives it after passing
                ' through SwapDate.
                TextAd_Date.Text = SwapDate(dtr("DATE_ReForm").ToString)
                TextFirstName.Text = dtr("FirstName").ToString
                TextLastName.Text = dtr("LastName").ToString
                TextNICKNAME.Text = dtr("NICKNAME").ToString
                TextEPREFIX.Text = dtr("EPREFIX").ToString
                TextEFirstName.Text = dtr("EFirstName").ToString
                TextELastName.Text = dtr("ELastName").ToString
                TextPIN.Text = dtr("PIN").ToString
                TextBirthDay.Text = dtr("BirthDay").ToString
                ' Sex is stored as a 1-based code and the list index is 0-based, so a Sex of 2
                ' selects the second item. The column must hold a number, because a null value
                ' cannot be used in the subtraction.
                RadioButtonList1.SelectedIndex = dtr("Sex") - 1
                NumbWeight.Text = dtr("WEIGHT").ToString
                NumbHeight.Text = dtr("HEIGHT").ToString
                TextTalent.Text = dtr("Talent").ToString
                TextMobile.Text = dtr("Mobile").ToString
                TextE_Mail.Text = dtr("E_Mail").ToString
                TextSCH_NAME.Text = dtr("ExSCH_NAME").ToString
                TextSCH_Amphur.Text = dtr("ExSCH_AMPHUR").ToString
                TextSCH_Province.Text = dtr("ExSCH_PROVINCE").ToString
                TextExEDBE.Text = dtr("ExEDBE").ToString
                TextSCH_TumBol.Text = dtr("ExSCH_TUMBOL").ToString
                Text_EXID.Text = dtr("Ex_ID").ToString
                TextHome_ID.Text = dtr("Home_ID").ToString
                TextP_HOME.Text = dtr("P_HOME").ToString
                TextP_VILLAGE.Text = dtr("p_village").ToString
                TextP_NO.Text = dtr("P_NO").ToString
                TextP_GROUP.Text = dtr("P_GROUP").ToString
                TextSoi.Text = dtr("P_SOI").ToString
                TextStreet.Text = dtr("P_STREET").ToString
                TextP_TUMBOL.Text = dtr("P_TUMBOL").ToString
                TextP_AMPHUR.Text = dtr("P_AMPHUR").ToString
                TextP_PROVINC.Text = dtr("P_PROVINCE").ToString
                TextP_ZIP.Text = dtr("P_ZIP").ToString
                TextP_PHONE.Text = dtr("P_PHONE").ToString
                TextLatitude.Text = dtr("Latitude").ToString
                TextLongitude.Text = dtr("Longitude").ToString
                ' Adservice uses the same 1-based mapping as Sex: a stored 1 selects the first
                ' item.
                RadioButtonList2.SelectedIndex = dtr("Adservice") - 1

                NumbS_HM_FAR.Text = dtr("S_HM_FAR").ToString
                NumbS_HM_TravelFee.Text = dtr("S_HM_TravelFee").ToString
                NumbS_HM_TravelTime.Text = dtr("S_HM_TravelTime").ToString
                TextBTambol.Text = dtr("BTAMBOL").ToString
                TextBAmphur.Text = dtr("BAMPHUR").ToString
                TextBProvince.Text = dtr("BPROVINCE").ToString
                TextBHospital.Text = dtr("BHOSPITAL").ToString
                NumbHome_Related.Text = dtr("Home_Related").ToString
                NumbSchool_Related.Text = dtr("School_Related").ToString
                TextF_PIN.Text = dtr("F_PIN").ToString
                TextF_NAME.Text = dtr("F_NAME").ToString
                NumbF_EARN.Text = dtr("F_EARN").ToString
                TextF_MOBILE.Text = dtr("F_Mobile").ToString
                TextM_PIN.Text = dtr("M_PIN").ToString
                TextM_NAME.Text = dtr("M_NAME").ToString
                NumbM_EARN.Text = dtr("M_EARN").ToString
                TextM_MOBILE.Text = dtr("M_Mobile").ToString
                TextA_PIN.Text = dtr("A_PIN").ToString
                TextA_NAME.Text = dtr("A_NAME").ToString
                NumbA_EARN.Text = dtr("A_EARN").ToString
                TextA_MOBILE.Text = dtr("A_Mobile").ToString

                ' A_Relative is matched as free text against two fixed values, which map to
                ' indexes 0 and 1. Any other text selects the third option.
                If dtr("A_Relative").ToString = "บิดา" Then
                    RadioRelative.SelectedIndex = 0
                ElseIf dtr("A_Relative").ToString = "มารดา" Then
                    RadioRelative.SelectedIndex = 1
                Else
                    RadioRelative.SelectedIndex = 2
                End If

                ' Admit_Counter and AdDATE are shown as read. The status and client address below
                ' are wrapped in brackets for display only.
                Admit_Counter.Text = dtr("Admit_Counter").ToString
                AdDATE.Text = dtr("AdDATE").ToString
                ' Only the display gets brackets. The raw Admit_Reform_Status value is what
                ' decides the save buttons further down.
                Admit_Reform_Status.Text = "[" & dtr("Admit_Reform_Status").ToString() & "]"
                ClientIP.Text = "[" & dtr("ClientIP").ToString() & "]"
                ' OldComeInDay keeps the day after the reader is gone, because DropComeInDay is
                ' rebuilt only after this connection closes.
                OldComeInDay = dtr("ComeInDay").ToString
                lblComeInDay.Text = dtr("ComeInDay").ToString

                ' Each PaperN_OK column must hold a Boolean. It sets the checkbox and picks the
                ' label text: the pass marker when true and "[?]" when false. The nine lines
                ' repeat this for documents 1 to 9.
                CheckBox1.Checked = dtr("Paper1_OK") : If dtr("Paper1_OK") Then Label12.Text = "[ผ่าน]" Else Label12.Text = "[?]"
                CheckBox2.Checked = dtr("Paper2_OK") : If dtr("Paper2_OK") Then Label22.Text = "[ผ่าน]" Else Label22.Text = "[?]"
                CheckBox3.Checked = dtr("Paper3_OK") : If dtr("Paper3_OK") Then Label32.Text = "[ผ่าน]" Else Label32.Text = "[?]"
                CheckBox4.Checked = dtr("Paper4_OK") : If dtr("Paper4_OK") Then Label42.Text = "[ผ่าน]" Else Label42.Text = "[?]"
                CheckBox5.Checked = dtr("Paper5_OK") : If dtr("Paper5_OK") Then Label52.Text = "[ผ่าน]" Else Label52.Text = "[?]"
                CheckBox6.Checked = dtr("Paper6_OK") : If dtr("Paper6_OK") Then Label62.Text = "[ผ่าน]" Else Label62.Text = "[?]"
                CheckBox7.Checked = dtr("Paper7_OK") : If dtr("Paper7_OK") Then Label72.Text = "[ผ่าน]" Else Label72.Text = "[?]"
                CheckBox8.Checked = dtr("Paper8_OK") : If dtr("Paper8_OK") Then Label82.Text = "[ผ่าน]" Else Label82.Text = "[?]"
                CheckBox9.Checked = dtr("Paper9_OK") : If dtr("Paper9_OK") Then Label92.Text = "[ผ่าน]" Else Label92.Text = "[?]"

                ' Admit_Web drives both CheckBox99 and LabelXY below. UpdateTime is trimmed before
                ' display.
                CheckBox99.Checked = dtr("Admit_Web") : Label99.Text = dtr("UpdateTime").ToString.Trim

                If dtr("Admit_Web") Then
                    LabelXY.Text = "[ยืนยันแล้ว]"
                Else
                    LabelXY.Text = "[ไม่ยืนยัน]"
                End If

                ' Pass9 is compared after trimming. "T" and "F" give the two document-check
                ' results, and anything else, including a null column, shows the pending text.
                If dtr("Pass9").ToString.Trim = "T" Then
                    LblDocCheck.Text = "ผลการตรวจเอกสารหลักฐาน [ผ่าน]"
                ElseIf dtr("Pass9").ToString.Trim = "F" Then
                    LblDocCheck.Text = "ผลการตรวจเอกสารหลักฐาน [ไม่ผ่าน]"
                Else
                    LblDocCheck.Text = "[รอการตรวจเอกสารหลักฐาน]"
                End If

                ' Lookup lists come from a second database, MoDataBase, opened through
                ' freshy4dbform with MoPassword. The record reader on the first connection stays
                ' open throughout.
                Dim freshyform As New freshy4dbform(Server.MapPath(MoDataBase))
                freshyform.Password = MoPassword
                Dim dta As DataTable
                Dim dtb As DataTable
                Dim dtc As DataTable
                Dim dtd As DataTable
                Dim dte As DataTable
                Dim dtf As DataTable
                Dim dtg As DataTable
                Dim dth As DataTable
                Dim dti As DataTable
                Dim dtj As DataTable
                Dim dtk As DataTable = Nothing
                Dim dts As DataTable = Nothing
                Dim dtt As DataTable = Nothing
                Dim dtu As DataTable = Nothing
                Dim dtv As DataTable = Nothing
                Dim dtw As DataTable = Nothing
                Dim dtx As DataTable = Nothing
                Dim ImageURL2 As String
                Dim imageAddress2 As String
                ' Admission types are limited to rows for the current xLevel whose xStatus is '1'.
                ' xLevel is placed into the SQL text directly, not passed as a parameter.
                dta = freshyform.GetDataTable("select AdType,DesCription from CodeType Where xLevel = '" & xLevel & "' and xStatus = '1' order by AdType", "Table1")
                DropAdType.DataSource = dta
                DropAdType.DataTextField = "DesCription"
                DropAdType.DataValueField = "AdType"
                DropAdType.DataBind()
                ' Each list is bound first and then pointed at the row's code. If the code is not
                ' in the active list, FindByValue returns Nothing, IndexOf gives -1, and the list
                ' is left without an explicit selection.
                DropAdType.SelectedIndex = DropAdType.Items.IndexOf(DropAdType.Items.FindByValue(dtr("AdType").ToString))
                ' The table name is built by appending xLevel, so each level reads its own
                ' CodeProgram table.
                dtk = freshyform.GetDataTable("select Code,DesCription from CodeProgram" & xLevel & " Where Status = '1' order by Code", "Table1")
                DropProgram.DataSource = dtk
                DropProgram.DataTextField = "DesCription"
                DropProgram.DataValueField = "Code"
                DropProgram.DataBind()
                DropProgram.SelectedIndex = DropProgram.Items.IndexOf(DropProgram.Items.FindByValue(dtr("Program_Code").ToString))
                ' The same DataTable, dtk, feeds all three program choices. Each is matched
                ' against its own column: Program_Code, Program_Code1 or Program_Code2.
                DropProgram1.DataSource = dtk
                DropProgram1.DataTextField = "DesCription"
                DropProgram1.DataValueField = "Code"
                DropProgram1.DataBind()
                DropProgram1.SelectedIndex = DropProgram1.Items.IndexOf(DropProgram1.Items.FindByValue(dtr("Program_Code1").ToString))
                DropProgram2.DataSource = dtk
                DropProgram2.DataTextField = "DesCription"
                DropProgram2.DataValueField = "Code"
                DropProgram2.DataBind()
                DropProgram2.SelectedIndex = DropProgram2.Items.IndexOf(DropProgram2.Items.FindByValue(dtr("Program_Code2").ToString))
                dtt = freshyform.GetDataTable("select PrefixCode,Prefix from CodePrefix Where xStatus = '1' order by PrefixCode", "Table1")
                DropPrefix.DataSource = dtt
                DropPrefix.DataTextField = "Prefix"
                ' Prefix serves as both text and value, and the row's Prefix is matched by text.
                ' The stored value is therefore the prefix wording, not PrefixCode.
                DropPrefix.DataValueField = "Prefix"
                DropPrefix.DataBind()
                DropPrefix.SelectedIndex = DropPrefix.Items.IndexOf(DropPrefix.Items.FindByText(dtr("Prefix").ToString))

                dts = freshyform.GetDataTable("select ReligionCode,txtreligion from CodeReligion Where xStatus = '1' order by ReligionCode", "Table1")
                DropReligion.DataSource = dts
                DropReligion.DataTextField = "txtreligion"
                DropReligion.DataValueField = "ReligionCode"
                DropReligion.DataBind()
                DropReligion.SelectedIndex = DropReligion.Items.IndexOf(DropReligion.Items.FindByValue(dtr("Religion").ToString))
                dtu = freshyform.GetDataTable("select RaceCode,txtrace from CodeRace Where xStatus = '1' order by RaceCode", "Table1")
                DropRace.DataSource = dtu
                DropRace.DataTextField = "txtrace"
                DropRace.DataValueField = "RaceCode"
                DropRace.DataBind()
                DropRace.SelectedIndex = DropRace.Items.IndexOf(DropRace.Items.FindByValue(dtr("Race").ToString))
                dtv = freshyform.GetDataTable("select NationalityCode,txtnationality from CodeNationality Where xStatus = '1' order by NationalityCode", "Table1")
                DropNationality.DataSource = dtv
                DropNationality.DataTextField = "txtnationality"
                DropNationality.DataValueField = "NationalityCode"
                DropNationality.DataBind()
                DropNationality.SelectedIndex = DropNationality.Items.IndexOf(DropNationality.Items.FindByValue(dtr("Nationality").ToString))
                dtw = freshyform.GetDataTable("select TalentItemCode,txtTalentItem from CodeTalentItem Where xStatus = '1' order by TalentItemCode", "Table1")
                DropTalent.DataSource = dtw
                DropTalent.DataTextField = "txtTalentItem"
                DropTalent.DataValueField = "TalentItemCode"
                DropTalent.DataBind()
                DropTalent.SelectedIndex = DropTalent.Items.IndexOf(DropTalent.Items.FindByValue(dtr("Talent_Code").ToString))
                dtx = freshyform.GetDataTable("select House_Code,txtHouse from CodeHouse Where xStatus = '1' order by House_Code", "Table1")
                DropHouseCode.DataSource = dtx
                DropHouseCode.DataTextField = "txtHouse"
                DropHouseCode.DataValueField = "House_Code"
                DropHouseCode.DataBind()
                DropHouseCode.SelectedIndex = DropHouseCode.Items.IndexOf(DropHouseCode.Items.FindByValue(dtr("House_Code").ToString))
                dtj = freshyform.GetDataTable("select TRAVELBY,txtTRAVELBY from CodeTravelBy Where xStatus = '1' order by TRAVELBY", "Table1")
                DropTRAVELBY.DataSource = dtj
                DropTRAVELBY.DataTextField = "txtTRAVELBY"
                DropTRAVELBY.DataValueField = "TRAVELBY"
                DropTRAVELBY.DataBind()
                DropTRAVELBY.SelectedIndex = DropTRAVELBY.Items.IndexOf(DropTRAVELBY.Items.FindByValue(dtr("TRAVELBY").ToString))
                ' CodeCripple feeds four lists: this one, then the F_, M_ and A_ lists below. Each
                ' is selected from its own Cripple column in the row.
                dtb = freshyform.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
                DropCRIPPLE.DataSource = dtb
                DropCRIPPLE.DataTextField = "Description"
                DropCRIPPLE.DataValueField = "Cripple"
                DropCRIPPLE.DataBind()
                DropCRIPPLE.SelectedIndex = DropCRIPPLE.Items.IndexOf(DropCRIPPLE.Items.FindByValue(dtr("Cripple").ToString))
                dtc = freshyform.GetDataTable("select Blood_Code,blood_group from CodeBlood Where xStatus = '1' order by Blood_Code", "Table1")
                DropBlood.DataSource = dtc
                DropBlood.DataTextField = "blood_group"
                ' As with prefixes, blood_group serves as both text and value, and the row's value
                ' is matched by text.
                DropBlood.DataValueField = "blood_group"
                DropBlood.DataBind()
                DropBlood.SelectedIndex = DropBlood.Items.IndexOf(DropBlood.Items.FindByText(dtr("blood_group").ToString))
                dtd = freshyform.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
                DropF_CRIPPLE.DataSource = dtd
                DropF_CRIPPLE.DataTextField = "Description"
                DropF_CRIPPLE.DataValueField = "Cripple"
                DropF_CRIPPLE.DataBind()
                DropF_CRIPPLE.SelectedIndex = DropF_CRIPPLE.Items.IndexOf(DropF_CRIPPLE.Items.FindByValue(dtr("F_Cripple").ToString))
                dte = freshyform.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
                DropM_CRIPPLE.DataSource = dte
                DropM_CRIPPLE.DataTextField = "Description"
                DropM_CRIPPLE.DataValueField = "Cripple"
                DropM_CRIPPLE.DataBind()
                DropM_CRIPPLE.SelectedIndex = DropM_CRIPPLE.Items.IndexOf(DropM_CRIPPLE.Items.FindByValue(dtr("M_Cripple").ToString))
                dtf = freshyform.GetDataTable("select FM_StatusCode,txtfm_status from CodeFM_STatus Where xStatus = '1' order by FM_StatusCode", "Table1")
                DropFM_Status.DataSource = dtf
                DropFM_Status.DataTextField = "txtfm_status"
                DropFM_Status.DataValueField = "FM_StatusCode"
                DropFM_Status.DataBind()
                DropFM_Status.SelectedIndex = DropFM_Status.Items.IndexOf(DropFM_Status.Items.FindByValue(dtr("FM_Status").ToString))
                dtg = freshyform.GetDataTable("select RelationCode,txtRelation from CodeRelative Where xStatus = '1' order by RelationCode", "Table1")
                DropA_Relation.DataSource = dtg
                DropA_Relation.DataTextField = "txtRelation"
                DropA_Relation.DataValueField = "RelationCode"
                DropA_Relation.DataBind()
                DropA_Relation.SelectedIndex = DropA_Relation.Items.IndexOf(DropA_Relation.Items.FindByValue(dtr("A_Relation").ToString))
                ' CodeOccupation is loaded three times, once each for the F_, M_ and A_ occupation
                ' lists, each matched to its own column.
                dth = freshyform.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")
                DropF_Occupation.DataSource = dth
                DropF_Occupation.DataTextField = "txtOccupation"
                DropF_Occupation.DataValueField = "OccupationCode"
                DropF_Occupation.DataBind()
                DropF_Occupation.SelectedIndex = DropF_Occupation.Items.IndexOf(DropF_Occupation.Items.FindByValue(dtr("F_Occupation").ToString))
                dti = freshyform.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")
                DropM_Occupation.DataSource = dti
                DropM_Occupation.DataTextField = "txtOccupation"
                DropM_Occupation.DataValueField = "OccupationCode"
                DropM_Occupation.DataBind()
                DropM_Occupation.SelectedIndex = DropM_Occupation.Items.IndexOf(DropM_Occupation.Items.FindByValue(dtr("M_Occupation").ToString))
                ' dtj is reassigned here. DropTRAVELBY already copied its items when it was bound,
                ' so reusing the variable does not change that list.
                dtj = freshyform.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")
                DropA_Occupation.DataSource = dtj
                DropA_Occupation.DataTextField = "txtOccupation"
                DropA_Occupation.DataValueField = "OccupationCode"
                DropA_Occupation.DataBind()
                DropA_Occupation.SelectedIndex = DropA_Occupation.Items.IndexOf(DropA_Occupation.Items.FindByValue(dtr("A_Occupation").ToString))
                dtd = freshyform.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
                DropA_CRIPPLE.DataSource = dtd
                DropA_CRIPPLE.DataTextField = "Description"
                DropA_CRIPPLE.DataValueField = "Cripple"
                DropA_CRIPPLE.DataBind()
                DropA_CRIPPLE.SelectedIndex = DropA_CRIPPLE.Items.IndexOf(DropA_CRIPPLE.Items.FindByValue(dtr("A_Cripple").ToString))

                ' Photos are looked up in this order: studphoto/<PIN>.jpg, then
                ' studdocument/<PIN>.jpg, then the shared studphoto.jpg. For a PIN of 123, the
                ' first path tried is ~/freshydata/studphoto/123.jpg.
                imageAddress2 = Server.MapPath("~/freshydata/studphoto/" & TextPIN.Text & ".jpg")
                ImageURL2 = "~/freshydata/studphoto/" & TextPIN.Text & ".jpg"
                If File.Exists(imageAddress2) Then
                    StudImage.ImageUrl = ImageURL2
                Else
                    imageAddress2 = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & ".jpg")
                    If File.Exists(imageAddress2) Then
                        ImageURL2 = "~/freshydata/studdocument/" & TextPIN.Text & ".jpg"
                        StudImage.ImageUrl = ImageURL2
                    Else
                        ImageURL2 = "~/freshydata/studphoto/studphoto.jpg"
                        StudImage.ImageUrl = ImageURL2
                    End If
                End If
                ' AdType is copied out because the check-in query runs after this reader has been
                ' closed.
                AdType = dtr("AdType").ToString

                ' Only status "0" allows saving. Any other value disables both buttons and changes
                ' their captions.
                If dtr("Admit_Reform_Status").ToString = "0" Then
                    ButtonSave.Enabled = True
                    ButtonSave2.Enabled = True
                Else
                    ButtonSave.Enabled = False
                    ButtonSave.Text = "งดบันทึก.ใช้สมัครแล้ว"
                    ButtonSave2.Enabled = False
                    ButtonSave2.Text = "งดบันทึก.ใช้สมัครแล้ว"
                End If

                Dim CheckDigitData As String = ""
                ' The check value is rebuilt from the trimmed PIN, FirstName and LastName and
                ' compared with the stored ChkData. This check runs after the status check, so a
                ' mismatch disables saving even when the status allowed it.
                CheckDigitData = CreateChkData(dtr("PIN").ToString.Trim, dtr("FirstName").ToString.Trim, dtr("LastName").ToString.Trim)

                ' The Then branch is empty: on a match the buttons stay as the status check left
                ' them.
                If CheckDigitData = dtr("ChkData").ToString Then
                Else
                    ButtonSave.Enabled = False
                    ButtonSave.Text = "งดบันทึก.รหัสข้อมูลผิด"
                    ButtonSave2.Enabled = False
                    ButtonSave2.Text = "งดบันทึก.รหัสข้อมูลผิด"
                End If

                Dim pass As String
                ' PassX picks the registration stage. Stages 0 to 5 each show their own label and
                ' the matching PassN column; for example, PassX "3" shows Pass3. Unknown or null
                ' values fall to Case Else.
                pass = dtr("PassX").ToString
                S1.Text = ""
                S2.Text = ""

                Select Case pass
                    Case "0"
                        S1.Text = "รอสมัครจริง"
                        S2.Text = dtr("Pass0").ToString
                    Case "1"
                        S1.Text = "สมัครผ่านจุด 1[Scan]"
                        S2.Text = dtr("Pass1").ToString
                    Case "2"
                        S1.Text = "สมัครผ่านจุด 2"
                        S2.Text = dtr("Pass2").ToString
                    Case "3"
                        S1.Text = "สมัครผ่านจุด 3"
                        S2.Text = dtr("Pass3").ToString
                    Case "4"
                        S1.Text = "สมัครผ่านจุด 4"
                        S2.Text = dtr("Pass4").ToString
                    Case "5"
                        S1.Text = "สมัคเสร็จเรียบร้อยแล้ว"
                        S2.Text = dtr("Pass5").ToString
                    Case Else
                        S1.Text = "?"
                        S2.Text = "รอการตรวจสอบ"
                End Select

                ' Both branches close the reader and the connection before the check-in query
                ' opens a new one.
                dtr.Close()
                conn.Close()
            Else
                dtr.Close()
                conn.Close()
                ButtonSave.Enabled = False
                ButtonSave2.Enabled = False
            End If

            ' DropComeInDay is rebuilt with the current day first, so that day stays selectable
            ' even when it no longer qualifies in CheckIN.
            DropComeInDay.Items.Clear()
            DropComeInDay.Items.Add(OldComeInDay)

            ' Days come from CheckIN for the row's AdType and the current xLevel, kept only where
            ' ChildPerDay is at least ChildCheckIN, in dCounter order. When no row was found,
            ' AdType is still "00".
            sqlsrc3 = "select ComeInDay from CheckIN Where AdType = ? and xLevel = '" & xLevel & "' and ChildPerDay	>= ChildCheckIN order by dCounter"

            ' A new connection is needed because the first one was closed. SourceDataBase still
            ' holds the mapped path from above.
            conn = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & SourceDataBase & ";Jet OLEDB:Database Password=" & FormPassword & ";Persist Security Info=False")

            Try
                ' Any error in the query is caught and discarded. The list then keeps whatever was
                ' added before the failure, at least the current day. Finally closes the
                ' connection on both paths.
                conn.Open()
                objCmd = New OleDbCommand(sqlsrc3, conn)
                objCmd.Parameters.AddWithValue("@AdType", AdType)
                dtr = objCmd.ExecuteReader

                While dtr.Read()

                    ' Skips the day already added as the first item, so it does not appear twice.
                    If dtr(0) <> OldComeInDay Then
                        DropComeInDay.Items.Add(dtr(0))
                    End If

                End While

                dtr.Close()
                objCmd.Dispose()
                conn.Close()

            Catch ex As Exception

            Finally
                conn.Close()
            End Try

            ' Setting Text selects the item with that value. The current day was added first and
            ' never removed, so a match always exists.
            DropComeInDay.Text = OldComeInDay

            Dim myFile As String
            Dim mydoc As FileStream
            Dim DOC As StreamReader
            Dim stline As String

            ' SchoolList4.txt supplies up to nine caption lines, one per document in order. If it
            ' has fewer lines, the remaining labels keep their markup text. Opening with
            ' FileMode.Open throws if the file is missing.
            myFile = Server.MapPath("~/freshydata/studdocument/SchoolList4.txt")
            mydoc = New FileStream(myFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            DOC = New System.IO.StreamReader(mydoc)
            ' The first line goes to lblUpload1, the second to lblUpload2, and so on up to the
            ' ninth. Any lines after the ninth are not read.
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload1.Text = stline
            End If
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload2.Text = stline
            End If
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload3.Text = stline
            End If
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload4.Text = stline
            End If
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload5.Text = stline
            End If
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload6.Text = stline
            End If
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload7.Text = stline
            End If
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload8.Text = stline
            End If
            stline = DOC.ReadLine
            If Not stline Is Nothing Then
                lblUpload9.Text = stline
            End If
            ' Closing the StreamReader also closes its underlying stream. The mydoc.Close call
            ' that follows covers the FileStream directly.
            DOC.Close()
            mydoc.Close()

            Dim imageAddress As String
            Dim ImageURL As String

            ' Document images are named <PIN>_<n>.jpg in studdocument, with n from 1 to 9 matching
            ' ImageButton1 to ImageButton9. For PIN 123, slot 4 checks
            ' ~/freshydata/studdocument/123_4.jpg. TextPIN holds a PIN only when the record row
            ' was found.
            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_1.jpg")

            ' A missing file leaves that slot showing the upload placeholder set at the start of
            ' the first load.
            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_1.jpg"
                ImageButton1.ImageUrl = ImageURL
            End If

            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_2.jpg")

            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_2.jpg"
                ImageButton2.ImageUrl = ImageURL
            End If

            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_3.jpg")

            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_3.jpg"
                ImageButton3.ImageUrl = ImageURL
            End If

            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_4.jpg")

            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_4.jpg"
                ImageButton4.ImageUrl = ImageURL
            End If

            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_5.jpg")

            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_5.jpg"
                ImageButton5.ImageUrl = ImageURL
            End If

            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_6.jpg")

            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_6.jpg"
                ImageButton6.ImageUrl = ImageURL
            End If

            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_7.jpg")

            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_7.jpg"
                ImageButton7.ImageUrl = ImageURL
            End If

            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_8.jpg")

            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_8.jpg"
                ImageButton8.ImageUrl = ImageURL
            End If

            imageAddress = Server.MapPath("~/freshydata/studdocument/" & TextPIN.Text & "_9.jpg")

            If File.Exists(imageAddress) Then
                ImageURL = "~/freshydata/studdocument/" & TextPIN.Text & "_9.jpg"
                ImageButton9.ImageUrl = ImageURL
            End If
        End If

    End Sub

End Class
