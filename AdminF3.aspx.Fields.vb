' Holds the configuration values and server control fields for an administration page whose other
' partial parts use these members. The database file name and its password both end in the current
' year plus 543, so each calendar year resolves to a different Access file and a matching password
' string. The Form* members start as copies of the Fresh* values. Together with the table name and
' level string, they describe the data the page works with. The WithEvents control fields let
' handlers in other parts of the class bind to control events through Handles clauses.
Imports System.Data.OleDb
Imports System.Data.Common
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Web
Imports CrystalDecisions.Shared
Imports AjaxControlToolkit
Imports System.Web.SessionState

Partial Public Class _AdminF3
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' This is evaluated once per page instance, when the object is constructed. For example, in
    ''' 2024 the suffix is 2024 + 543 = 2567, which gives ~/freshydata/databases/freshy2567.accdb.
    ''' </summary>
    Public FreshDataBase As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
    ''' <summary>
    ''' It uses the same year suffix as FreshDataBase, so the file name and its password change
    ''' together when the year rolls over.
    ''' </summary>
    Public FreshPassword As String = "YOUR_DB_PASSWORD@" & (Now.Year + 543).ToString
    ''' <summary>
    ''' This copies the value at construction, so reassigning FreshDataBase or FreshPassword later
    ''' does not update FormDataBase or FormPassword, and the reverse is also true.
    ''' </summary>
    Public FormDataBase As String = FreshDataBase
    Public FormPassword As String = FreshPassword
    ''' <summary>
    ''' The table name and level are both held as strings, so code that needs xLevel as a number
    ''' must convert it first.
    ''' </summary>
    Public FormTable As String = "xStudent3"
    Public xLevel As String = "3"
    ''' <summary>
    ''' It resolves FreshDataBase, not FormDataBase, to a physical file path, and it does so only
    ''' once during construction. Changing either database field afterwards leaves path pointing at
    ''' the file computed here.
    ''' </summary>
    Public path As String = Server.MapPath(FreshDataBase)
    ''' <summary>
    ''' This is a fixed default string and is not derived from the current year, unlike the database
    ''' name above.
    ''' </summary>
    Public ActiveYear As String = "2000"

    ''' <summary>
    ''' The controls are declared WithEvents so handler methods elsewhere in the class can attach
    ''' with Handles clauses. Each field name must match the control ID in the page markup for
    ''' ASP.NET to assign it.
    ''' </summary>
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents RadioButtonMO As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents Label7 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropPIN As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents Label8 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextKey As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ButtonSave2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TextPIN0 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SearchPIN As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TextFirstName0 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextLastName0 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents SearchName As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TextPIN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LblAdType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextBirthDay As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents StudImage As Global.System.Web.UI.WebControls.Image
    Protected WithEvents DropAdType As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropProgram As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropPrefix As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblPrefix As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropComeInDay As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblProgram As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblPrograms As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblComeInDay As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextFirstName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextLastName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As Global.System.Web.UI.WebControls.TextBox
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
    Protected WithEvents TextEFirstName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextELastName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumbWeight As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumbHeight As Global.System.Web.UI.WebControls.TextBox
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
    Protected WithEvents tID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents nROOM As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' The AjaxControlToolkit extender is declared as a field so code can read or change its
    ''' settings at run time, like any other control on the page.
    ''' </summary>
    Protected WithEvents nROOM_NumericUpDownExtender As Global.AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents Label9 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents nORDINAL As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' This extender is a separate instance from the one above, so settings changed on one do not
    ''' affect the other.
    ''' </summary>
    Protected WithEvents nORDINAL_NumericUpDownExtender As Global.AjaxControlToolkit.NumericUpDownExtender
    Protected WithEvents MapToRoom As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label2 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextHome_ID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_VILLAGE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_HOME As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DropHouseCode As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblHouseCode As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextP_NO As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_GROUP As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextSoi As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_TUMBOL As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents MapToTumbol As Global.System.Web.UI.WebControls.Button

End Class
