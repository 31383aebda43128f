Option Strict On
Option Explicit On


Partial Public Class ReFormMO4Upd
    Inherits System.Web.UI.Page

    '''<summary>
    '''TextBTambol control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextBTambol As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBAmphur control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextBAmphur As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBProvince control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextBProvince As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextBHospital control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextBHospital As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''Label3 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label4 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextF_PIN control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextF_PIN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextM_PIN control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextM_PIN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextF_NAME control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextF_NAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextM_NAME control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextM_NAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropF_Occupation control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents DropF_Occupation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblF_Occupation control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblF_Occupation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropM_Occupation control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents DropM_Occupation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblM_Occupation control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblM_Occupation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''NumbF_EARN control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents NumbF_EARN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbM_EARN control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents NumbM_EARN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextF_MOBILE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextF_MOBILE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextM_MOBILE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextM_MOBILE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropF_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents DropF_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblF_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblF_CRIPPLE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropM_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents DropM_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblM_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblM_CRIPPLE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropFM_Status control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents DropFM_Status As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblFM_Status control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblFM_Status As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''RadioRelative control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents RadioRelative As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''lblRelative control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblRelative As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label5 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropA_Relation control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents DropA_Relation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblA_Relation control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblA_Relation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''TextA_PIN control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextA_PIN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''NumbA_EARN control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents NumbA_EARN As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextA_NAME control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextA_NAME As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''TextA_MOBILE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents TextA_MOBILE As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''DropA_Occupation control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents DropA_Occupation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblA_Occupation control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblA_Occupation As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''DropA_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents DropA_CRIPPLE As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lblA_CRIPPLE control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblA_CRIPPLE As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''S1 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents S1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''S2 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents S2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''L75 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents L75 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ButtonSave control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ButtonSave As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''L76 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents L76 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''L77 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents L77 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ClientIP control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ClientIP As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ButtonCancel control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ButtonCancel As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''L78 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents L78 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label6 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''LblDocCheck control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents LblDocCheck As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload1 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblUpload1 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload2 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblUpload2 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload3 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblUpload3 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageButton1 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ImageButton1 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton2 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton3 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ImageButton3 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''docUpload1 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents docUpload1 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload1 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents btnUpload1 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload2 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents docUpload2 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload2 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents btnUpload2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload3 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents docUpload3 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload3 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents btnUpload3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label11 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label11 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox1 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents CheckBox1 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label12 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label12 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label21 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label21 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox2 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents CheckBox2 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label22 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label22 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label31 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label31 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox3 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents CheckBox3 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label32 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents Label32 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload4 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblUpload4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload5 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblUpload5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload6 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents lblUpload6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageButton4 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ImageButton4 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton5 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ImageButton5 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton6 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents ImageButton6 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''docUpload4 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents docUpload4 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload4 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents btnUpload4 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload5 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents docUpload5 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload5 control.
    '''</summary>
    '''<remarks>
    '''ตัวแปรที่ถูกสร้างค่าอัตโนมัติ
    '''</remarks>
    Protected WithEvents btnUpload5 As Global.System.Web.UI.WebControls.Button
End Class
