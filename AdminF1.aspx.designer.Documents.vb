Option Strict On
Option Explicit On


Partial Public Class _AdminF1
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    '''<summary>
    '''docUpload2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents docUpload2 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents btnUpload2 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents docUpload3 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents btnUpload3 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''RadioButtonPict1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict1 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''RadioButtonPict2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict2 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''RadioButtonPict3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict3 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''lblUpload4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents lblUpload4 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents lblUpload5 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents lblUpload6 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageButton4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ImageButton4 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ImageButton5 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ImageButton6 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''docUpload4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents docUpload4 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents btnUpload4 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents docUpload5 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents btnUpload5 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents docUpload6 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents btnUpload6 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''RadioButtonPict4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict4 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''RadioButtonPict5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict5 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''RadioButtonPict6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict6 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''lblUpload7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents lblUpload7 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents lblUpload8 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblUpload9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents lblUpload9 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ImageButton7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ImageButton7 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ImageButton8 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''ImageButton9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ImageButton9 As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''docUpload7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents docUpload7 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents btnUpload7 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents docUpload8 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents btnUpload8 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''docUpload9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents docUpload9 As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''btnUpload9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents btnUpload9 As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''RadioButtonPict7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict7 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''RadioButtonPict8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict8 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''RadioButtonPict9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents RadioButtonPict9 As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''Label10 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents Label10 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CheckBox99 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents CheckBox99 As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''LabelXY 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents LabelXY As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''Label99 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents Label99 As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ButtonConfirm 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ButtonConfirm As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ButtonNoConfirm 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ButtonNoConfirm As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ButtonMain 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ButtonMain As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''LabelVisible 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents LabelVisible As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''ScriptManager1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''AlwaysVisibleControlExtender1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AlwaysVisibleControlExtender1 As Global.AjaxControlToolkit.AlwaysVisibleControlExtender

    '''<summary>
    '''NumericUpDownWeight 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownWeight As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownHeight 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownHeight As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownFAR 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownFAR As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownFee 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownFee As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownTime 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownTime As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownSchool_Related 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownSchool_Related As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownHome_Related 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownHome_Related As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownF_EARN 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownF_EARN As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownM_EARN 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownM_EARN As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''NumericUpDownA_EARN 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents NumericUpDownA_EARN As Global.AjaxControlToolkit.NumericUpDownExtender

    '''<summary>
    '''ConfirmButtonExtender1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ConfirmButtonExtender1 As Global.AjaxControlToolkit.ConfirmButtonExtender

    '''<summary>
    '''ConfirmButtonExtender2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents ConfirmButtonExtender2 As Global.AjaxControlToolkit.ConfirmButtonExtender

    '''<summary>
    '''AutoCompleteExtender1 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender1 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender2 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender2 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender3 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender3 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender4 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender4 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender5 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender5 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender6 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender6 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender7 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender7 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender8 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
    '''</remarks>
    Protected WithEvents AutoCompleteExtender8 As Global.AjaxControlToolkit.AutoCompleteExtender

    '''<summary>
    '''AutoCompleteExtender9 控制項。
    '''</summary>
    '''<remarks>
    '''自動產生的欄位。
    '''修改它可能造成無回應性。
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
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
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
            Return Me.Context.ApplicationInstance
        End Get
    End Property
End Class
