Partial Public Class _AdminF1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Rebuilds the four PIN lists for the level that RadioButtonMO picks, filtered by the XType
    ''' and XProgram hidden values. DropPINA and DropPINB hold the same rows, ordered by PIN and by
    ''' Admit_Counter. DropPINX keeps only rows with Admit_Web true. DropPINY is DropPINX minus any
    ''' PIN whose Pass9 or S_Expert_Code_5 is 'T'. Ticking CheckCutOut adds PASSX &lt;&gt; '5' to
    ''' all four queries.
    ''' </summary>
    Protected Sub CheckCutOut_CheckedChanged(sender As Object, e As EventArgs) Handles CheckCutOut.CheckedChanged
        DropPINA.DataSource = Nothing
        DropPINB.DataSource = Nothing
        DropPINX.DataSource = Nothing
        DropPINY.DataSource = Nothing
        Dim FreshyFile As String = ""
        Dim FreshyPass As String = ""
        Dim FreshyTable As String = ""
        Dim dtsC As System.Data.DataTable
        Dim dtsB As System.Data.DataTable
        Dim dtsX As System.Data.DataTable
        Dim dtsY As System.Data.DataTable
        Dim strSQL As String
        Dim strSQLB As String
        Dim item As Integer
        Dim fDB As freshy4dbform
        Dim strSQLY As String
        Dim strSQLX As String
        Dim M9 As String
        ' Index 0 selects the grade 3 database and table. Any other index, including -1 when
        ' nothing is selected, selects grade 4, the same rule ReloadData uses.
        item = RadioButtonMO.SelectedIndex
        If (item = 0) Then
            FreshyFile = "~/freshydata/databases/FreshyForm3.accdb"
            FreshyPass = "<FORM3_DB_PASSWORD>"
            FreshyTable = "StudentF3"
        Else
            FreshyFile = "~/freshydata/databases/FreshyForm4.accdb"
            FreshyPass = "<FORM4_DB_PASSWORD>"
            FreshyTable = "StudentF4"
        End If
        fDB = New freshy4dbform(Server.MapPath(FreshyFile))
        fDB.Password = FreshyPass
        DropPINA.Items.Clear()
        strSQL = "select PIN from " & FreshyTable & "  order by PIN"
        strSQLB = ""
        strSQLX = ""
        strSQLY = ""
        ' Single quotes are doubled because both filter values are joined into the SQL text as
        ' quoted literals. For example, a code O'A becomes 'O''A'. The table name is always one of
        ' the two fixed values above.
        Dim strProgram As String = XProgram.Value.Replace("'", "''")
        Dim strType As String = XType.Value.Replace("'", "''")
        ' The four branches cover each mix of empty and set XType and XProgram. An empty value
        ' means that column is not filtered, so with both empty a list holds every row of the
        ' level.
        If CheckCutOut.Checked = True Then
            ' The emptiness tests read the raw values, while the SQL uses the escaped copies. This
            ' makes no difference, because doubling quotes never turns a non-empty value into an
            ' empty one.
            If (XType.Value = "") Then
                If (XProgram.Value = "") Then
                    strSQL = "select PIN from " & FreshyTable & " where PASSX <> '5'  order by PIN"
                    strSQLB = "select PIN from " & FreshyTable & " where PASSX <> '5' order by Admit_Counter"
                Else
                    strSQL = "select PIN from " & FreshyTable & " where Program_Code = '" + strProgram + "' and PASSX <> '5' order by PIN"
                    strSQLB = "select PIN from " & FreshyTable & " where Program_Code = '" + strProgram + "'  and PASSX <> '5' order by Admit_Counter"
                End If
            Else
                If (XProgram.Value = "") Then
                    strSQL = "select PIN from " & FreshyTable & " where AdType = '" + strType + "'  and PASSX <> '5'  order by PIN"
                    strSQLB = "select PIN from " & FreshyTable & " where AdType = '" + strType + "'  and PASSX <> '5'  order by Admit_Counter"
                Else
                    strSQL = "select PIN from " & FreshyTable & " where AdType = '" + strType + "' and Program_Code = '" + strProgram + "'  and PASSX <> '5'  order by PIN"
                    strSQLB = "select PIN from " & FreshyTable & " where AdType = '" + strType + "' and Program_Code = '" + strProgram + "'  and PASSX <> '5'  order by Admit_Counter"
                End If
            End If

        Else
            'Go with Current List
            If (XType.Value = "") Then
                If (XProgram.Value = "") Then
                    strSQL = "select PIN from " & FreshyTable & "  order by PIN"
                    strSQLB = "select PIN from " & FreshyTable & "  order by Admit_Counter"
                Else
                    strSQL = "select PIN from " & FreshyTable & " where Program_Code = '" + strProgram + "'  order by PIN"
                    strSQLB = "select PIN from " & FreshyTable & " where Program_Code = '" + strProgram + "'  order by Admit_Counter"
                End If
            Else
                If (XProgram.Value = "") Then
                    strSQL = "select PIN from " & FreshyTable & " where AdType = '" + strType + "'  order by PIN"
                    strSQLB = "select PIN from " & FreshyTable & " where AdType = '" + strType + "'  order by Admit_Counter"
                Else
                    strSQL = "select PIN from " & FreshyTable & " where AdType = '" + strType + "' and Program_Code = '" + strProgram + "'  order by PIN"
                    strSQLB = "select PIN from " & FreshyTable & " where AdType = '" + strType + "' and Program_Code = '" + strProgram + "'  order by Admit_Counter"
                End If
            End If

        End If

        ' M9 keeps rows with Admit_Web true whose PIN does not appear on any row of the whole
        ' table with Pass9 or S_Expert_Code_5 equal to 'T'. The subquery ignores the type, program
        ' and PASSX filters, so a PIN marked 'T' on any row is left out.
        M9 = " (Admit_Web = True) and (PIN Not IN (SELECT PIN FROM " & FreshyTable & " WHERE ((Pass9)='T') OR ((S_Expert_Code_5)='T'))) "

        ' This is the same filter matrix as the PIN-ordered lists, but the X and Y queries are
        ' always ordered by Admit_Counter.
        If CheckCutOut.Checked = True Then
            If (XType.Value = "") Then
                If (XProgram.Value = "") Then
                    strSQLX = "select PIN from " & FreshyTable & " where Admit_Web = True  and PASSX <> '5'  order by Admit_Counter"

                    ' Only this branch selects extra columns. Binding reads just the PIN column,
                    ' so they do not change what the list shows.
                    strSQLY = "SELECT PIN,Admit_Web,PASSX,Pass9,S_Expert_Code_5 FROM " & FreshyTable & " WHERE (PASSX <> '5') and " + M9 + " ORDER BY Admit_Counter;"

                Else
                    strSQLX = "select PIN from " & FreshyTable & " where Program_Code = '" + strProgram + "'  and Admit_Web = True  and PASSX <> '5' order by Admit_Counter"
                    strSQLY = "select PIN from " & FreshyTable & " where (PASSX <> '5') and (Program_Code = '" + strProgram + "') and " + M9 + " ORDER BY Admit_Counter;"

                End If
            Else
                If (XProgram.Value = "") Then
                    strSQLX = "Select PIN from " & FreshyTable & " where AdType = '" + strType + "' and Admit_Web = True  and PASSX <> '5' order by Admit_Counter"
                    strSQLY = "select PIN from " & FreshyTable & " where (PASSX <> '5') and (AdType = '" + strType + "') and " + M9 + " ORDER BY Admit_Counter;"

                Else
                    strSQLX = "select PIN from " & FreshyTable & " where AdType = '" + strType + "' and Program_Code = '" + strProgram + "' and Admit_Web = True  and PASSX <> '5' order by Admit_Counter"
                    strSQLY = "select PIN from " & FreshyTable & " where (PASSX <> '5') and (AdType = '" + strType + "') and Program_Code = ('" + strProgram + "') and " + M9 + " ORDER BY Admit_Counter;"

                End If
            End If

        Else
            'Go with Current List
            If (XType.Value = "") Then
                If (XProgram.Value = "") Then
                    strSQLX = "select PIN from " & FreshyTable & " where Admit_Web = True   order by Admit_Counter"

                    strSQLY = "select PIN from " & FreshyTable & " where " + M9 + " ORDER BY Admit_Counter;"

                Else
                    strSQLX = "select PIN from " & FreshyTable & " where Program_Code = '" + strProgram + "'  and Admit_Web = True order by Admit_Counter"
                    strSQLY = "select PIN from " & FreshyTable & " where (Program_Code = '" + strProgram + "') and " + M9 + " ORDER BY Admit_Counter;"

                End If
            Else
                If (XProgram.Value = "") Then
                    strSQLX = "select PIN from " & FreshyTable & " where AdType = '" + strType + "' and Admit_Web = True  order by Admit_Counter"
                    strSQLY = "select PIN from " & FreshyTable & " where (AdType = '" + strType + "') and " + M9 + " ORDER BY Admit_Counter;"

                Else
                    strSQLX = "select PIN from " & FreshyTable & " where AdType = '" + strType + "' and Program_Code = '" + strProgram + "' and Admit_Web = True  order by Admit_Counter"
                    strSQLY = "select PIN from " & FreshyTable & " where (AdType = '" + strType + "') and (Program_Code = '" + strProgram + "') and " + M9 + " ORDER BY Admit_Counter;"

                End If
            End If

        End If


        ' PIN is both the text and the value of each item, so SelectedValue handed to ReloadData
        ' is the PIN itself.
        dtsC = fDB.GetDataTable(strSQL, "Table1")
        DropPINA.DataSource = dtsC
        DropPINA.DataTextField = "PIN"
        DropPINA.DataValueField = "PIN"
        DropPINA.DataBind()
        ' With no item selected after binding, the user's first pick, even of the top item,
        ' changes the index and raises SelectedIndexChanged.
        DropPINA.SelectedIndex = -1
        dtsC = Nothing
        ' The same fDB object runs the next query after CloseDB, so the four lists are filled one
        ' after another on one object.
        fDB.CloseDB()


        ' DropPINB, DropPINX and DropPINY are enabled here once they have data. DropPINA's Enabled
        ' state is left as the page sets it.
        DropPINB.Enabled = True
        dtsB = fDB.GetDataTable(strSQLB, "Table1")
        DropPINB.DataSource = dtsB
        DropPINB.DataTextField = "PIN"
        DropPINB.DataValueField = "PIN"
        DropPINB.DataBind()
        DropPINB.SelectedIndex = -1
        dtsB = Nothing
        fDB.CloseDB()

        DropPINX.Enabled = True
        dtsX = fDB.GetDataTable(strSQLX, "Table1")
        DropPINX.DataSource = dtsX
        DropPINX.DataTextField = "PIN"
        DropPINX.DataValueField = "PIN"
        DropPINX.DataBind()
        DropPINX.SelectedIndex = -1
        dtsX = Nothing
        fDB.CloseDB()

        DropPINY.Enabled = True
        ' DropPINY uses the M9 query built above for the current filters, so its count is never
        ' larger than DropPINX's for the same settings.
        dtsY = fDB.GetDataTable(strSQLY, "Table1")
        DropPINY.DataSource = dtsY
        DropPINY.DataTextField = "PIN"
        DropPINY.DataValueField = "PIN"
        DropPINY.DataBind()
        DropPINY.SelectedIndex = -1
        dtsY = Nothing
        fDB.CloseDB()

    End Sub

End Class
