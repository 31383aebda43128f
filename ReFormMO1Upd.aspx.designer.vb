Option Strict On
Option Explicit On


Partial Public Class ReFormMO1Upd
    Inherits System.Web.UI.Page

    Dim MoDataBase As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString() & ".accdb"
    Dim MoPassword As String = "YOUR_DB_PASSWORD_PREFIX" & (Now.Year + 543).ToString()
    Dim FormDataBase As String = "~/freshydata/databases/FreshyForm3.accdb"
    Dim FormPassword As String = "YOUR_FORM_DB_PASSWORD"
    Dim FormTable As String = "StudentF3"
    Dim xLevel As String = "3"
    Dim path As String = Server.MapPath(MoDataBase)
    Dim ActiveYear As String = "2000"

    '''<summary>
    '''ButtonSave2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ButtonSave2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Button2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''TextPIN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextPIN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''LblAdType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents LblAdType As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextBirthDay control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBirthDay As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''StudImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents StudImage As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''DropAdType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropAdType As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''DropProgram control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropProgram As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''DropPrefix control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropPrefix As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblPrefix control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPrefix As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropComeInDay control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropComeInDay As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblProgram control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblProgram As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblPrograms control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPrograms As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblComeInDay control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblComeInDay As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextFirstName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextFirstName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextLastName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextLastName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBox1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBox2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBox2 As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''FileUpload1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents FileUpload1 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''Button1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''RadioButtonList1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadioButtonList1 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''lblSex control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblSex As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropReligion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropReligion As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblReligion control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblReligion As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropRace control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropRace As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblRace control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRace As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropNationality control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropNationality As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblNationality control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblNationality As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextNICKNAME control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextNICKNAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextEPREFIX control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextEPREFIX As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextEFirstName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextEFirstName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextELastName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextELastName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbWeight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbWeight As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbHeight control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbHeight As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropBlood control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropBlood As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''DropCRIPPLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropCRIPPLE As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblCRIPPLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblCRIPPLE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropTalent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropTalent As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblTalent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTalent As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextTalent control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextTalent As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextMobile control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextMobile As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextE_Mail control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextE_Mail As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextSCH_NAME control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextSCH_NAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextSCH_Tumbol control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextSCH_Tumbol As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextSCH_Amphur control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextSCH_Amphur As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextSCH_Province control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextSCH_Province As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextExEDBE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextExEDBE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Admit_Counter control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Admit_Counter As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''AdDATE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents AdDATE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''ButtonCancel2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ButtonCancel2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Admit_Reform_Status control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Admit_Reform_Status As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextHome_ID control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextHome_ID As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextP_VILLAGE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_VILLAGE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextP_HOME control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_HOME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropHouseCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropHouseCode As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblHouseCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblHouseCode As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextP_NO control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_NO As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextP_GROUP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_GROUP As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextSoi control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextSoi As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextStreet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextStreet As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextP_TUMBOL control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_TUMBOL As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextP_AMPHUR control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_AMPHUR As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextP_PROVINC control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_PROVINC As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextP_ZIP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_ZIP As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextP_PHONE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextP_PHONE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''RadioButtonList2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadioButtonList2 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''lblAdservice control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblAdservice As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextLatitude control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextLatitude As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextLongitude control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextLongitude As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''MapToHome control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MapToHome As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''NumbS_HM_FAR control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbS_HM_FAR As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropTRAVELBY control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropTRAVELBY As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblTRAVELBY control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTRAVELBY As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NumbS_HM_TravelFee control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbS_HM_TravelFee As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbS_HM_TravelTime control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbS_HM_TravelTime As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbHome_Related control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbHome_Related As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbSchool_Related control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbSchool_Related As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBTambol control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBTambol As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBAmphur control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBAmphur As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBProvince control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBProvince As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBHospital control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextBHospital As Global.System.Web.UI.WebControls.TextBox

    Protected WithEvents TextF_PIN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextM_PIN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextF_NAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextM_NAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DropF_Occupation As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblF_Occupation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropM_Occupation As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblM_Occupation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NumbF_EARN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumbM_EARN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextF_MOBILE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextM_MOBILE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DropF_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblF_CRIPPLE As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropM_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblM_CRIPPLE As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropFM_Status As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblFM_Status As Global.System.Web.UI.WebControls.Label
    Protected WithEvents RadioRelative As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents DropA_Relation As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblA_Relation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextA_PIN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumbA_EARN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextA_NAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextA_MOBILE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DropA_Occupation As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblA_Occupation As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropA_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblA_CRIPPLE As Global.System.Web.UI.WebControls.Label
    Protected WithEvents S1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents S2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents L75 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ButtonSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents L76 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents L77 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ClientIP As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ButtonCancel As Global.System.Web.UI.WebControls.Button
    Protected WithEvents L78 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents LblDocCheck As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload3 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton3 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents CheckBox1 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox2 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox3 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload4 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload5 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents ImageButton4 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton5 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton6 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents TextAd_Date As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents docUpload1 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents docUpload2 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents docUpload3 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload3 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents docUpload4 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload4 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents docUpload5 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload5 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents docUpload6 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload6 As Global.System.Web.UI.WebControls.Button

End Class
