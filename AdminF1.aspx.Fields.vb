Imports System.IO
Imports System.Data.OleDb

Partial Public Class _AdminF1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilt on every request, because a new page instance is created each time. The file name
    ''' follows the server clock. For example, a server year of 2024 gives freshy2567.accdb, so each
    ''' year opens a different database file.
    ''' </summary>
    Dim FreshDataBase As String = "~/freshydata/databases/freshy" & (Year(Now()) + 543).ToString & ".accdb"
    ''' <summary>
    ''' Built with the same year-plus-543 suffix as FreshDataBase and recomputed for every page
    ''' instance, so each yearly file expects its own matching password.
    ''' </summary>
    Dim FreshPassword As String = "DB_PASSWORD_PLACEHOLDER@" + (Year(Now()) + 543).ToString
    ''' <summary>
    ''' This file has a fixed name and does not change with the year, unlike FreshDataBase.
    ''' </summary>
    Dim FormDataBase As String = "~/freshydata/databases/FreshyForm3.accdb"
    ''' <summary>
    ''' Pairs with FormDataBase, since both name the Form 3 store, which is the same choice the
    ''' handlers make for the first RadioButtonMO item.
    ''' </summary>
    Dim FormTable As String = "StudentF3"
    ''' <summary>
    ''' Holds the Form 3 level as the string "3", the same value Button2_Click stores in Session for
    ''' the first radio item.
    ''' </summary>
    Dim xLevel As String = "3"
    ''' <summary>
    ''' Field initializers run in declaration order, so this line must stay below FreshDataBase;
    ''' moved above it, MapPath would receive Nothing. The path is resolved against the application
    ''' root when the page is constructed during the request.
    ''' </summary>
    Dim path As String = Server.MapPath(FreshDataBase)
    ''' <summary>
    ''' Starts as "2000" on every new page instance, because field initializers run again on each
    ''' request.
    ''' </summary>
    Dim ActiveYear As String = "2000"

    ''' <summary>
    ''' Web Forms binds these fields to the controls in the .aspx markup by matching ID, so renaming
    ''' a field without renaming its control ID leaves the field Nothing. WithEvents is what allows
    ''' Handles clauses on their events.
    ''' </summary>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Filled with every PIN of the chosen level, using PIN as both text and value, and cleared
    ''' before each rebind.
    ''' </summary>
    Protected WithEvents DropPINA As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Level selector read by both search handlers, Button2_Click and the level handler. The first
    ''' item means Form 3 and anything else means Form 4.
    ''' </summary>
    Protected WithEvents RadioButtonMO As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents Label100 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropPINX As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' When checked, the level handler leaves rows whose PASSX is '5' out of the PIN list.
    ''' </summary>
    Protected WithEvents CheckCutOut As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropPINB As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Label101 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropPINY As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Search input for an ID. Its text is also what Button2_Click stores as Session("ssPIN").
    ''' </summary>
    Protected WithEvents TextPIN0 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Enabled by the level handler only after every list has loaded.
    ''' </summary>
    Protected WithEvents SearchPIN As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TextKey As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' First-name search input, compared exactly and without trimming against FirstName.
    ''' </summary>
    Protected WithEvents TextFirstName0 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextLastName0 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Enabled together with SearchPIN once the level lists are in place.
    ''' </summary>
    Protected WithEvents SearchName As Global.System.Web.UI.WebControls.Button
    Protected WithEvents ButtonSave2 As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Names the uploaded photo and document files and supplies the C value sent to maptohome.aspx,
    ''' so its text must be a plain file name for IsInFolder to accept uploads.
    ''' </summary>
    Protected WithEvents TextPIN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LblAdType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextBirthDay As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Its ImageUrl is set after a photo upload to either the new file or the fallback picture.
    ''' </summary>
    Protected WithEvents StudImage As Global.System.Web.UI.WebControls.Image
    Protected WithEvents DropAdType As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropProgram As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Bound so that the posted value is the prefix wording itself rather than PrefixCode.
    ''' </summary>
    Protected WithEvents DropPrefix As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblPrefix As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropComeInDay As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblProgram As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblPrograms As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblComeInDay As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Sent trimmed and encoded as the S value to maptohome.aspx, while TextLastName is sent as R.
    ''' </summary>
    Protected WithEvents TextFirstName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextLastName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Used with Button1 for the student photo, which has the lower 4000000-byte limit and its own
    ''' folder.
    ''' </summary>
    Protected WithEvents FileUpload1 As Global.System.Web.UI.WebControls.FileUpload
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents RadioButtonList1 As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents lblSex As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropReligion As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblReligion As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropRace As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblRace As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropNationality As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblNationality As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextNICKNAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextEPREFIX As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents XProgram As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents TextEFirstName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextELastName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents XType As Global.System.Web.UI.WebControls.HiddenField
    Protected WithEvents NumbWeight As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumbHeight As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Keeps the radio index as text, so it holds "-1" when no level is selected.
    ''' </summary>
    Protected WithEvents XMO As Global.System.Web.UI.WebControls.HiddenField
    ''' <summary>
    ''' Bound so that the posted value is the blood_group text rather than Blood_Code.
    ''' </summary>
    Protected WithEvents DropBlood As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropCRIPPLE As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblCRIPPLE As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropTalent As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblTalent As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextTalent As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextMobile As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextE_Mail As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextSCH_NAME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextSCH_Tumbol As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextSCH_Amphur As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextSCH_Province As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextExEDBE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Admit_Counter As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents AdDATE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ButtonCancel2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Admit_Reform_Status As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextHome_ID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_VILLAGE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_HOME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DropHouseCode As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblHouseCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextP_NO As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_GROUP As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextSoi As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextStreet As Global.System.Web.UI.WebControls.TextBox

End Class
