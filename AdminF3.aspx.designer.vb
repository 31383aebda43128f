Partial Public Class _AdminF3
    Inherits System.Web.UI.Page

    '''<summary>
    '''TextStreet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextStreet As Global.System.Web.UI.WebControls.TextBox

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

    '''<summary>
    '''RadioButtonGoHome control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadioButtonGoHome As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''MapToHome control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents MapToHome As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextF_PIN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextF_PIN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextM_PIN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextM_PIN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextF_NAME control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextF_NAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextM_NAME control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextM_NAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropF_Occupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropF_Occupation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblF_Occupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblF_Occupation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropM_Occupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropM_Occupation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblM_Occupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblM_Occupation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NumbF_EARN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbF_EARN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbM_EARN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbM_EARN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextF_MOBILE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextF_MOBILE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextM_MOBILE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextM_MOBILE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropF_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropF_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblF_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblF_CRIPPLE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropM_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropM_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblM_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblM_CRIPPLE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropFM_Status control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropFM_Status As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblFM_Status control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblFM_Status As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''RadioRelative control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadioRelative As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''lblRelative control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblRelative As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropA_Relation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropA_Relation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblA_Relation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblA_Relation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextA_PIN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextA_PIN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbA_EARN control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents NumbA_EARN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextA_NAME control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextA_NAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextA_MOBILE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextA_MOBILE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropA_Occupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropA_Occupation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblA_Occupation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblA_Occupation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropA_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DropA_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblA_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblA_CRIPPLE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''S1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents S1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''S2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents S2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''L75 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents L75 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextAd_Date control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TextAd_Date As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TableAct control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TableAct As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''L76 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents L76 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''L77 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents L77 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ClientIP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ClientIP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ButtonSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ButtonSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ButtonCancel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ButtonCancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''L78 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents L78 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUpload1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUpload2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUpload3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageButton1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ImageButton3 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''docUpload1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents docUpload1 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnUpload1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents docUpload2 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload2 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnUpload2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents docUpload3 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload3 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnUpload3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''lblUpload4 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUpload4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload5 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblUpload5 As Global.System.Web.UI.WebControls.Label

    Protected WithEvents docUpload4 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents docUpload5 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents docUpload6 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents docUpload7 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents docUpload8 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents docUpload9 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents ImageButton4 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton5 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton6 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton7 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton8 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton9 As Global.System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblUpload6 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload9 As Global.System.Web.UI.WebControls.Label

End Class
