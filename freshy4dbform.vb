''' <summary>
''' One Access database file, opened on first use and kept open until CloseDB; a later call opens it
''' again. The pages build their SQL and parameters through it.
''' </summary>
Public Class freshy4dbform
    Private ReadOnly DataFile As String
    Private Conn As OleDbConnection
    Public Password As String = ""

    Public Sub New(ByVal path As String)
        DataFile = path
    End Sub

    Private Function Connection() As OleDbConnection
        If Conn Is Nothing Then
            Conn = New OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & DataFile & ";Jet OLEDB:Database Password=" & Password & ";Persist Security Info=False")
            Conn.Open()
        End If
        Return Conn
    End Function

    Public Function GetDataTable(ByVal sql As String, ByVal tableName As String) As DataTable
        Dim dt As New DataTable(tableName)
        Dim da As New OleDbDataAdapter(sql, Connection())
        da.Fill(dt)
        Return dt
    End Function

    Public Sub CloseDB()
        If Conn IsNot Nothing Then
            Conn.Close()
            Conn = Nothing
        End If
    End Sub

    Public Function CreateCommand(ByVal sql As String) As OleDbCommand
        Return New OleDbCommand(sql, Connection())
    End Function

    ''' <summary>
    ''' Adds @P1..@Pn, one per letter: T text, I integer, S single, B boolean.
    ''' </summary>
    Public Sub CreateParameter(ByVal cmd As OleDbCommand, ByVal letters As String)
        For i As Integer = 1 To letters.Length
            Dim type As OleDbType = OleDbType.VarWChar
            Select Case letters(i - 1)
                Case "I"c : type = OleDbType.Integer
                Case "S"c : type = OleDbType.Single
                Case "B"c : type = OleDbType.Boolean
            End Select
            cmd.Parameters.Add("@P" & i.ToString, type)
        Next
    End Sub

    ''' <summary>
    ''' Rows affected, or -1 when the command fails.
    ''' </summary>
    Public Function Execute(ByVal cmd As OleDbCommand) As Integer
        Try
            Return cmd.ExecuteNonQuery()
        Catch ex As Exception
            Return -1
        End Try
    End Function
End Class
