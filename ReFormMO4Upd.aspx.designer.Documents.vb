' Declares the server controls of the page's partial class: file pickers and upload buttons
' numbered 6 to 9, status labels, image buttons and checkboxes, confirmation and navigation
' buttons, and AJAX Control Toolkit extenders. ASP.NET fills each protected field from the page
' control whose ID matches the field name, so renaming one side alone leaves the field Nothing.
' WithEvents lets any method of the class subscribe to a control's events through a Handles
' clause. The fields hold no logic of their own.
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing

Partial Public Class ReFormMO4Upd
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' A FileUpload's posted file exists only during the request in which the form was submitted
    ''' and is not kept in view state, so it must be read in the handler of that same postback.
    ''' </summary>
    Protected WithEvents docUpload6 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload6 As System.Web.UI.WebControls.Button
    Protected WithEvents Label7 As System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox4 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label42 As System.Web.UI.WebControls.Label
    Protected WithEvents Label9 As System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox5 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label52 As System.Web.UI.WebControls.Label
    Protected WithEvents Label13 As System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox6 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label62 As System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload7 As System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload8 As System.Web.UI.WebControls.Label
    Protected WithEvents lblUpload9 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' An ImageButton raises its Click with ImageClickEventArgs carrying the click coordinates,
    ''' unlike the plain Buttons here.
    ''' </summary>
    Protected WithEvents ImageButton7 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton8 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ImageButton9 As System.Web.UI.WebControls.ImageButton
    Protected WithEvents docUpload7 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload7 As System.Web.UI.WebControls.Button
    Protected WithEvents docUpload8 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload8 As System.Web.UI.WebControls.Button
    Protected WithEvents docUpload9 As System.Web.UI.WebControls.FileUpload
    Protected WithEvents btnUpload9 As System.Web.UI.WebControls.Button
    Protected WithEvents Label8 As System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox7 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label72 As System.Web.UI.WebControls.Label
    Protected WithEvents Label14 As System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox8 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label82 As System.Web.UI.WebControls.Label
    Protected WithEvents Label16 As System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox9 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label92 As System.Web.UI.WebControls.Label
    Protected WithEvents Label10 As System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox99 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents LabelXY As System.Web.UI.WebControls.Label
    Protected WithEvents ButtonConfirm As System.Web.UI.WebControls.Button
    Protected WithEvents Label99 As System.Web.UI.WebControls.Label
    Protected WithEvents ButtonNoConfirm As System.Web.UI.WebControls.Button
    Protected WithEvents ButtonMain As System.Web.UI.WebControls.Button
    Protected WithEvents LabelVisible As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' The toolkit extenders below register their client scripts through this ScriptManager, so the
    ''' page must keep exactly one for any of them to work.
    ''' </summary>
    Protected WithEvents ScriptManager1 As System.Web.UI.ScriptManager
    ''' <summary>
    ''' Keeps its target control fixed in the browser viewport while the page scrolls.
    ''' </summary>
    Protected WithEvents AlwaysVisibleControlExtender1 As AjaxControlToolkit.AlwaysVisibleControlExtender
    ''' <summary>
    ''' Each NumericUpDownExtender adds increment and decrement buttons to a target TextBox; the
    ''' server still receives plain text, so values need parsing and range checks on postback.
    ''' </summary>
    Protected WithEvents NumericUpDownWeight As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownHeight As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownFAR As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownFee As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownTime As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownSchool_Related As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownHome_Related As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownF_EARN As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownM_EARN As AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents NumericUpDownA_EARN As AjaxControlToolkit.NumericUpDownExtender
    ''' <summary>
    ''' A ConfirmButtonExtender shows a browser confirm dialog and cancels the postback when the
    ''' user declines, so the target button's Click handler runs only after agreement.
    ''' </summary>
    Protected WithEvents ConfirmButtonExtender1 As AjaxControlToolkit.ConfirmButtonExtender
    Protected WithEvents ConfirmButtonExtender2 As AjaxControlToolkit.ConfirmButtonExtender
    ''' <summary>
    ''' Each AutoCompleteExtender asks a web service method for suggestions as the user types; only
    ''' the TextBox text is posted back, with no separate key for the chosen entry.
    ''' </summary>
    Protected WithEvents AutoCompleteExtender1 As AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents AutoCompleteExtender2 As AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents AutoCompleteExtender3 As AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents AutoCompleteExtender4 As AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents AutoCompleteExtender5 As AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents AutoCompleteExtender6 As AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents AutoCompleteExtender7 As AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents AutoCompleteExtender8 As AjaxControlToolkit.AutoCompleteExtender
    Protected WithEvents AutoCompleteExtender9 As AjaxControlToolkit.AutoCompleteExtender

End Class
