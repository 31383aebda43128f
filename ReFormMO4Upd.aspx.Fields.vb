' Holds the instance state of the ReFormMO4Upd page: connection settings for two Access database
' files and the server controls that its markup defines. The name and password of the first
' database are both built from the current year plus 543, so each new page instance works them out
' again and both change together when the calendar year changes. The second database, its table
' name and the level string are fixed values. All controls are declared WithEvents so that event
' handlers can bind to them with Handles clauses.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.IO
Imports System.Web.Mail
Imports System.Web.HttpServerUtility

Partial Public Class ReFormMO4Upd
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' The year is read when the page object is built, once per request. For example, a request in
    ''' 2024 yields the virtual path ~/freshydata/databases/freshy2567.accdb.
    ''' </summary>
    Dim MoDataBase As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"
    Dim MoPassword As String = "YOUR_MO_DB_PASSWORD@" & (Now.Year + 543).ToString

    ''' <summary>
    ''' Unlike the yearly file above, this path and its password do not depend on the date.
    ''' </summary>
    Dim FormDataBase As String = "~/freshydata/databases/FreshyForm4.accdb"
    Dim FormPassword As String = "YOUR_FORM_DB_PASSWORD"
    Dim FormTable As String = "StudentF4"
    ''' <summary>
    ''' This is kept as a string, not a number. Its value matches the 4 in the form database and
    ''' table names above.
    ''' </summary>
    Dim xLevel As String = "4"
    ''' <summary>
    ''' Instance field initializers run in the order they are declared. MoDataBase is therefore set
    ''' before this line maps it to a physical file path, and moving this line above it would break
    ''' that order.
    ''' </summary>
    Dim path As String = Server.MapPath(MoDataBase)
    ''' <summary>
    ''' This is a fixed string. It is not derived from the clock the way the yearly file name and
    ''' password are.
    ''' </summary>
    Dim ActiveYear As String = "2000"

    ''' <summary>
    ''' ASP.NET fills each of these fields from the markup control whose ID matches the field name.
    ''' If either side is renamed on its own, the field stays Nothing and its Handles bindings never
    ''' fire.
    ''' </summary>
    Protected WithEvents ButtonSave2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Button2 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents TextPIN As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents LblAdType As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextBirthDay As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents StudImage As Global.System.Web.UI.WebControls.Image
    Protected WithEvents DropAdType As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropProgram As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Several drop-down lists are paired with a label of the matching name, such as DropPrefix
    ''' with lblPrefix. The pairs are kept side by side here.
    ''' </summary>
    Protected WithEvents DropPrefix As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblPrefix As Global.System.Web.UI.WebControls.Label
    Protected WithEvents DropComeInDay As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents TextAd_Date As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents lblProgram As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblPrograms As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblComeInDay As Global.System.Web.UI.WebControls.Label
    Protected WithEvents TextFirstName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextLastName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox1 As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' A posted file arrives through this control only during the request that uploads it.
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
    Protected WithEvents TextEFirstName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextELastName As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Every Numb field is a plain TextBox, so its Text is a string. Blank or non-numeric input has
    ''' to be handled wherever a number is needed.
    ''' </summary>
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
    Protected WithEvents TextSCH_TumBol As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextSCH_Amphur As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextSCH_Province As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextExEDBE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents Text_EXID As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DropProgram1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents DropProgram2 As Global.System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Admit_Counter and AdDATE are text boxes, unlike Admit_Reform_Status below, which is a label
    ''' and shows output only.
    ''' </summary>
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
    Protected WithEvents TextP_TUMBOL As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_AMPHUR As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_PROVINC As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_ZIP As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextP_PHONE As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents RadioButtonList2 As Global.System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents lblAdservice As Global.System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Latitude and longitude are held as free text next to the MapToHome button, so any format
    ''' check has to happen where these values are read.
    ''' </summary>
    Protected WithEvents TextLatitude As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents TextLongitude As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents MapToHome As Global.System.Web.UI.WebControls.Button
    ''' <summary>
    ''' This and the following travel fields are also TextBoxes despite their Numb prefix. Distance,
    ''' fee and time therefore reach the code as unparsed strings.
    ''' </summary>
    Protected WithEvents NumbS_HM_FAR As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents DropTRAVELBY As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblTRAVELBY As Global.System.Web.UI.WebControls.Label
    Protected WithEvents NumbS_HM_TravelFee As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumbS_HM_TravelTime As Global.System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' NumbHome_Related and NumbSchool_Related follow the same TextBox rule as the other Numb
    ''' fields.
    ''' </summary>
    Protected WithEvents NumbHome_Related As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents NumbSchool_Related As Global.System.Web.UI.WebControls.TextBox

End Class
