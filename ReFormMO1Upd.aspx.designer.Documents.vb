Option Strict On
Option Explicit On


Partial Public Class ReFormMO1Upd
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''Label7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents CheckBox4 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label42 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label42 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents CheckBox5 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label52 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label52 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label13 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label13 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents CheckBox6 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label62 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label62 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents lblUpload7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents lblUpload8 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents lblUpload9 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageButton7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ImageButton7 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ImageButton8 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ImageButton9 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''docUpload7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents docUpload7 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents btnUpload7 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents docUpload8 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents btnUpload8 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents docUpload9 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents btnUpload9 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents CheckBox7 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label72 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label72 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label14 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label14 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents CheckBox8 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label82 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label82 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label16 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label16 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents CheckBox9 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''Label92 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label92 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label10 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox99 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents CheckBox99 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''LabelXY 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents LabelXY As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ButtonConfirm 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ButtonConfirm As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''Label99 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents Label99 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ButtonNoConfirm 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ButtonNoConfirm As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ButtonMain 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ButtonMain As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''LabelVisible 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents LabelVisible As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ScriptManager1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''AlwaysVisibleControlExtender1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AlwaysVisibleControlExtender1 As Global.AjaxControlToolkit.AlwaysVisibleControlExtender

    '''<summary>
    '''NumericUpDownWeight 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownWeight As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownHeight 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownHeight As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownFAR 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownFAR As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownFee 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownFee As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownTime 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownTime As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownSchool_Related 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownSchool_Related As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownHome_Related 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownHome_Related As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownF_EARN 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownF_EARN As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownM_EARN 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownM_EARN As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownA_EARN 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents NumericUpDownA_EARN As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''ConfirmButtonExtender1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ConfirmButtonExtender1 As Global.AjaxControlToolkit.ConfirmButtonExtender

    '''<summary>
    '''ConfirmButtonExtender2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents ConfirmButtonExtender2 As Global.AjaxControlToolkit.ConfirmButtonExtender

    '''<summary>
    '''AutoCompleteExtender1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender1 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender2 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender3 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender4 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender5 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender6 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender7 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender8 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改欄位宣告的位置可將它從 Designer 檔案
    '''移到程式碼後置檔中。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender9 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''Profile 屬性。
    '''</summary>
    '''<remarks>
    '''自動產生的屬性。
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance 屬性。
    '''</summary>
    '''<remarks>
    '''自動產生的屬性。
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.System.Web.HttpApplication
        Get
            Return CType(MyBase.Context.ApplicationInstance, Global.System.Web.HttpApplication)
        End Get
    End Property
End Class
