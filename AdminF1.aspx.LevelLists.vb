' Rebuilds an admin page's form for the student level picked in RadioButtonMO, level 3 for index 0
' and level 4 otherwise. The level chooses a per-level Access database and table for the PIN list,
' a CodeProgram table name, an AdType filter, and a SchoolList text file. One freshy4dbform on the
' level database fills DropPINA, then the CheckCutOut handler runs. A second freshy4dbform on a
' database named from the current year fills every lookup drop-down. Last, the PIN and search
' controls are enabled and up to nine lines of the level's text file are shown in lblUpload1 to
' lblUpload9.
Imports System.Data.OleDb
Imports System.IO

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class _AdminF1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Runs when the level choice changes, and reloads every level-dependent list and label in a
    ''' fixed order: PIN list, check-box handler, lookup lists, control enabling, then the text
    ''' file.
    ''' </summary>
    Protected Sub RadioButtonMO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioButtonMO.SelectedIndexChanged
        ' Each DataTable is held only until it is bound to its drop-down, and all of them are set
        ' to Nothing before dbForm is closed.
        Dim PINTable As DataTable
        Dim ProgramTable As DataTable

        Dim AdTypeTable As DataTable
        Dim CrippleTable As DataTable
        Dim BloodTable As DataTable
        Dim FatherCrippleTable As DataTable
        Dim MotherCrippleTable As DataTable
        Dim FMStatusTable As DataTable
        Dim RelationTable As DataTable
        Dim FatherOccupationTable As DataTable
        Dim MotherOccupationTable As DataTable
        Dim AdultOccupationTable As DataTable
        Dim AdultCrippleTable As DataTable

        Dim PrefixTable As DataTable
        Dim ReligionTable As DataTable
        Dim RaceTable As DataTable
        Dim NationalityTable As DataTable

        Dim TalentTable As DataTable
        Dim HouseCodeTable As DataTable
        Dim TRAVELBYCodeTable As DataTable

        Dim db1 As freshy4dbform

        Dim dbForm As freshy4dbform


        ' The file name carries the server year plus 543, so for a server year Y the path is
        ' ~/freshydata/databases/freshy(Y+543).accdb, and a new year points at a different file.
        Dim mydb1Path As String = "~/freshydata/databases/freshy" & (Now.Year + 543).ToString & ".accdb"


        ' The password ends with the same computed year as mydb1Path, so the path and the password
        ' change together.
        Dim myPassword As String = "YOUR_YEAR_DB_PASSWORD@" & (Now.Year + 543).ToString

        Dim myPath As String = ""
        Dim myPassword1 As String = ""
        Dim myTable As String = ""



        Dim StudLevels As String = ""
        ' Cleared so that a PIN entered under the previous level is not left beside the new
        ' level's list.
        TextPIN0.Text = ""
        ' Index 0 selects level 3. Any other index, including -1 when nothing is selected, falls
        ' to Case Else and selects level 4.
        Select Case RadioButtonMO.SelectedIndex
            Case 0
                myPath = "~/freshydata/databases/FreshyForm3.accdb"
                myPassword1 = "YOUR_FORM3_DB_PASSWORD"
                myTable = "StudentF3"
                StudLevels = "3"
                TableAct.Text = "Table StudentF3 of FreshyForm3.accdb"

            Case Else
                myPath = "~/freshydata/databases/FreshyForm4.accdb"
                myPassword1 = "YOUR_FORM4_DB_PASSWORD"
                myTable = "StudentF4"
                StudLevels = "4"
                TableAct.Text = "Table StudentF4 of FreshyForm4.accdb"

        End Select
        ' The selected index is kept as text in XMO, for example "0" for level 3 or "1" for level
        ' 4, so other code on the page can read which level is loaded.
        XMO.Value = RadioButtonMO.SelectedIndex.ToString

        Dim sqlText As String

        sqlText = ""

        ' When CheckCutOut is ticked, rows whose PASSX equals '5' are left out of the PIN list.
        ' Either way the PINs come back sorted.
        If CheckCutOut.Checked = True Then
            sqlText = "select PIN from " & myTable & " where  PASSX <> '5' order by PIN"
        Else
            sqlText = "select PIN from " & myTable & "  order by PIN"

        End If
        ' Server.MapPath turns the app-relative level path into a physical file path before it is
        ' handed to freshy4dbform.
        db1 = New freshy4dbform(Me.Server.MapPath(myPath))
        db1.Password = myPassword1

        DropPINA.Items.Clear()
        ' The list is cleared first so that DataBind fills it only with the new level's PINs. Each
        ' PIN serves as both the shown text and the posted value.
        PINTable = db1.GetDataTable(sqlText, "Table1")
        Me.DropPINA.DataSource = PINTable
        Me.DropPINA.DataTextField = "PIN"
        Me.DropPINA.DataValueField = "PIN"
        Me.DropPINA.DataBind()
        ' Index -1 leaves no PIN preselected, so nothing belonging to the earlier level appears
        ' chosen.
        Me.DropPINA.SelectedIndex = -1


        PINTable = Nothing

        db1.CloseDB()
        ' The check box's handler is called directly with this event's sender and arguments. The
        ' call comes after DropPINA has been rebuilt and db1 closed, and before the lookup lists
        ' are loaded.
        CheckCutOut_CheckedChanged(sender, e)

        ' The lookup code tables all come from the year database. Only the AdType filter and the
        ' CodeProgram table name vary with StudLevels.
        dbForm = New freshy4dbform(Me.Server.MapPath(mydb1Path))
        dbForm.Password = myPassword

        DropAdType.Items.Clear()
        ' Only admission types whose xLevel equals the level string, '3' or '4', and whose xStatus
        ' is '1' are listed.
        AdTypeTable = dbForm.GetDataTable("select AdType,DesCription from CodeType Where xLevel = '" & StudLevels & "' and xStatus = '1' order by AdType", "Table1")
        Me.DropAdType.DataSource = AdTypeTable
        Me.DropAdType.DataTextField = "DesCription"
        Me.DropAdType.DataValueField = "AdType"
        Me.DropAdType.DataBind()
        Me.DropAdType.SelectedIndex = -1

        DropProgram.Items.Clear()
        ' The level is built into the table name, so level 3 reads CodeProgram3 and level 4 reads
        ' CodeProgram4.
        ProgramTable = dbForm.GetDataTable("select Code,DesCription from CodeProgram" & StudLevels & " Where Status = '1' order by Code", "Table1")
        Me.DropProgram.DataSource = ProgramTable
        Me.DropProgram.DataTextField = "DesCription"
        Me.DropProgram.DataValueField = "Code"
        Me.DropProgram.DataBind()
        Me.DropProgram.SelectedIndex = -1

        DropPrefix.Items.Clear()
        PrefixTable = dbForm.GetDataTable("select PrefixCode,Prefix from CodePrefix Where xStatus = '1' order by PrefixCode", "Table1")
        Me.DropPrefix.DataSource = PrefixTable
        Me.DropPrefix.DataTextField = "Prefix"
        ' Here the prefix text itself is the posted value, not PrefixCode, so the selected value
        ' equals what the user sees.
        Me.DropPrefix.DataValueField = "Prefix"
        Me.DropPrefix.DataBind()
        Me.DropPrefix.SelectedIndex = -1

        DropReligion.Items.Clear()
        ReligionTable = dbForm.GetDataTable("select ReligionCode,txtreligion from CodeReligion Where xStatus = '1' order by ReligionCode", "Table1")
        Me.DropReligion.DataSource = ReligionTable
        Me.DropReligion.DataTextField = "txtreligion"
        Me.DropReligion.DataValueField = "ReligionCode"
        Me.DropReligion.DataBind()
        Me.DropReligion.SelectedIndex = -1

        DropRace.Items.Clear()
        RaceTable = dbForm.GetDataTable("select RaceCode,txtrace from CodeRace Where xStatus = '1' order by RaceCode", "Table1")
        Me.DropRace.DataSource = RaceTable
        Me.DropRace.DataTextField = "txtrace"
        Me.DropRace.DataValueField = "RaceCode"
        Me.DropRace.DataBind()
        Me.DropRace.SelectedIndex = -1

        DropNationality.Items.Clear()
        NationalityTable = dbForm.GetDataTable("select NationalityCode,txtnationality from CodeNationality Where xStatus = '1' order by NationalityCode", "Table1")
        Me.DropNationality.DataSource = NationalityTable
        Me.DropNationality.DataTextField = "txtnationality"
        Me.DropNationality.DataValueField = "NationalityCode"
        Me.DropNationality.DataBind()
        Me.DropNationality.SelectedIndex = -1

        DropTalent.Items.Clear()
        TalentTable = dbForm.GetDataTable("select TalentItemCode,txtTalentItem from CodeTalentItem Where xStatus = '1' order by TalentItemCode", "Table1")
        Me.DropTalent.DataSource = TalentTable
        Me.DropTalent.DataTextField = "txtTalentItem"
        Me.DropTalent.DataValueField = "TalentItemCode"
        Me.DropTalent.DataBind()
        Me.DropTalent.SelectedIndex = -1

        DropHouseCode.Items.Clear()
        HouseCodeTable = dbForm.GetDataTable("select House_Code,txtHouse from CodeHouse Where xStatus = '1' order by House_Code", "Table1")
        Me.DropHouseCode.DataSource = HouseCodeTable
        Me.DropHouseCode.DataTextField = "txtHouse"
        Me.DropHouseCode.DataValueField = "House_Code"
        Me.DropHouseCode.DataBind()
        Me.DropHouseCode.SelectedIndex = -1

        DropTRAVELBY.Items.Clear()
        TRAVELBYCodeTable = dbForm.GetDataTable("select TRAVELBY,txtTRAVELBY from CodeTravelBy Where xStatus = '1' order by TRAVELBY", "Table1")
        Me.DropTRAVELBY.DataSource = TRAVELBYCodeTable
        Me.DropTRAVELBY.DataTextField = "txtTRAVELBY"
        Me.DropTRAVELBY.DataValueField = "TRAVELBY"
        Me.DropTRAVELBY.DataBind()
        Me.DropTRAVELBY.SelectedIndex = -1

        DropCRIPPLE.Items.Clear()
        ' The same CodeCripple query runs four times, for DropCRIPPLE, DropF_CRIPPLE,
        ' DropM_CRIPPLE and DropA_CRIPPLE. Each list binds to its own DataTable.
        CrippleTable = dbForm.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
        Me.DropCRIPPLE.DataSource = CrippleTable
        Me.DropCRIPPLE.DataTextField = "Description"
        Me.DropCRIPPLE.DataValueField = "Cripple"
        Me.DropCRIPPLE.DataBind()
        Me.DropCRIPPLE.SelectedIndex = -1

        DropBlood.Items.Clear()
        BloodTable = dbForm.GetDataTable("select Blood_Code,blood_group from CodeBlood Where xStatus = '1' order by Blood_Code", "Table1")
        Me.DropBlood.DataSource = BloodTable
        Me.DropBlood.DataTextField = "blood_group"
        ' As with DropPrefix, the blood group text is used for both display and value, and
        ' Blood_Code serves only for ordering.
        Me.DropBlood.DataValueField = "blood_group"
        Me.DropBlood.DataBind()
        Me.DropBlood.SelectedIndex = -1

        DropF_CRIPPLE.Items.Clear()
        FatherCrippleTable = dbForm.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
        Me.DropF_CRIPPLE.DataSource = FatherCrippleTable
        Me.DropF_CRIPPLE.DataTextField = "Description"
        Me.DropF_CRIPPLE.DataValueField = "Cripple"
        Me.DropF_CRIPPLE.DataBind()
        Me.DropF_CRIPPLE.SelectedIndex = -1

        DropM_CRIPPLE.Items.Clear()
        MotherCrippleTable = dbForm.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
        Me.DropM_CRIPPLE.DataSource = MotherCrippleTable
        Me.DropM_CRIPPLE.DataTextField = "Description"
        Me.DropM_CRIPPLE.DataValueField = "Cripple"
        Me.DropM_CRIPPLE.DataBind()
        Me.DropM_CRIPPLE.SelectedIndex = -1

        DropFM_Status.Items.Clear()
        FMStatusTable = dbForm.GetDataTable("select FM_StatusCode,txtfm_status from CodeFM_STatus Where xStatus = '1' order by FM_StatusCode", "Table1")
        Me.DropFM_Status.DataSource = FMStatusTable
        Me.DropFM_Status.DataTextField = "txtfm_status"
        Me.DropFM_Status.DataValueField = "FM_StatusCode"
        Me.DropFM_Status.DataBind()
        Me.DropFM_Status.SelectedIndex = -1

        DropA_Relation.Items.Clear()
        RelationTable = dbForm.GetDataTable("select RelationCode,txtRelation from CodeRelative Where xStatus = '1' order by RelationCode", "Table1")
        Me.DropA_Relation.DataSource = RelationTable
        Me.DropA_Relation.DataTextField = "txtRelation"
        Me.DropA_Relation.DataValueField = "RelationCode"
        Me.DropA_Relation.DataBind()
        Me.DropA_Relation.SelectedIndex = -1

        DropF_Occupation.Items.Clear()
        ' CodeOccupation is likewise queried three times, once each for the father, mother and
        ' adult occupation lists.
        FatherOccupationTable = dbForm.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")
        Me.DropF_Occupation.DataSource = FatherOccupationTable
        Me.DropF_Occupation.DataTextField = "txtOccupation"
        Me.DropF_Occupation.DataValueField = "OccupationCode"
        Me.DropF_Occupation.DataBind()
        Me.DropF_Occupation.SelectedIndex = -1

        DropM_Occupation.Items.Clear()
        MotherOccupationTable = dbForm.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")
        Me.DropM_Occupation.DataSource = MotherOccupationTable
        Me.DropM_Occupation.DataTextField = "txtOccupation"
        Me.DropM_Occupation.DataValueField = "OccupationCode"
        Me.DropM_Occupation.DataBind()
        Me.DropM_Occupation.SelectedIndex = -1

        DropA_Occupation.Items.Clear()
        AdultOccupationTable = dbForm.GetDataTable("select OccupationCode,txtOccupation from CodeOccupation Where xStatus = '1' order by OccupationCode", "Table1")
        Me.DropA_Occupation.DataSource = AdultOccupationTable
        Me.DropA_Occupation.DataTextField = "txtOccupation"
        Me.DropA_Occupation.DataValueField = "OccupationCode"
        Me.DropA_Occupation.DataBind()
        Me.DropA_Occupation.SelectedIndex = -1

        DropA_CRIPPLE.Items.Clear()
        AdultCrippleTable = dbForm.GetDataTable("select Cripple,Description from CodeCripple Where xStatus = '1' order by Cripple", "Table1")
        Me.DropA_CRIPPLE.DataSource = AdultCrippleTable
        Me.DropA_CRIPPLE.DataTextField = "Description"
        Me.DropA_CRIPPLE.DataValueField = "Cripple"
        Me.DropA_CRIPPLE.DataBind()
        Me.DropA_CRIPPLE.SelectedIndex = -1

        ' All lookup tables are dropped together once every list has been bound, since the bound
        ' lists keep their items after binding.
        AdTypeTable = Nothing
        ProgramTable = Nothing
        PrefixTable = Nothing
        ReligionTable = Nothing
        RaceTable = Nothing
        NationalityTable = Nothing
        TalentTable = Nothing
        HouseCodeTable = Nothing
        TRAVELBYCodeTable = Nothing
        CrippleTable = Nothing
        BloodTable = Nothing
        FatherCrippleTable = Nothing
        MotherCrippleTable = Nothing
        FMStatusTable = Nothing
        RelationTable = Nothing
        FatherOccupationTable = Nothing
        MotherOccupationTable = Nothing
        AdultOccupationTable = Nothing
        AdultCrippleTable = Nothing


        ' dbForm is closed only after the last lookup list is bound, because every query above
        ' shares this one connection object.
        dbForm.CloseDB()

        ' These controls are enabled only after both databases have loaded without an exception.
        ' An exception above leaves them in their earlier state.
        DropPINA.Enabled = True
        SearchName.Enabled = True
        SearchPIN.Enabled = True



        Dim myDocument As String
        Dim upStudDocFile As FileStream = Nothing
        Dim sr As StreamReader = Nothing
        Dim myLine As String


        ' The level picks SchoolList3.txt or SchoolList4.txt. FileMode.Open throws if that file
        ' does not exist, after all the lists above have already been filled.
        myDocument = Server.MapPath("~/freshydata/studdocument/" & "SchoolList" & StudLevels & ".txt")

        ' The file is opened for reading only and shared for reading, so requests may read it at
        ' the same moment and the worker account needs no write permission on it.
        upStudDocFile = New FileStream(myDocument, FileMode.Open, FileAccess.Read, FileShare.Read)
        sr = New StreamReader(upStudDocFile)
        ' Lines are read in order into lblUpload1 through lblUpload9. Once ReadLine reaches the
        ' end it returns Nothing on every later call.
        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            ' A label is only written when its line exists. A file of, say, four lines sets
            ' lblUpload1 to lblUpload4 and leaves lblUpload5 to lblUpload9 showing whatever text
            ' they had before, possibly from the other level.
            lblUpload1.Text = myLine
        End If

        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            lblUpload2.Text = myLine
        End If

        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            lblUpload3.Text = myLine
        End If

        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            lblUpload4.Text = myLine
        End If

        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            lblUpload5.Text = myLine
        End If

        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            lblUpload6.Text = myLine
        End If

        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            lblUpload7.Text = myLine
        End If

        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            lblUpload8.Text = myLine
        End If

        myLine = sr.ReadLine()

        If (myLine IsNot Nothing) Then
            ' The ninth line is the last one read, so any further lines in the file are never
            ' shown.
            lblUpload9.Text = myLine
        End If
        ' Closing the StreamReader also closes the FileStream beneath it, so the Close call on
        ' upStudDocFile that follows has nothing left to release.
        sr.Close()
        upStudDocFile.Close()

    End Sub

End Class
