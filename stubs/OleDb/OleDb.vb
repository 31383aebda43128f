' Stand-in for System.Data.OleDb with the Microsoft ACE provider (an Access database engine that
' does not run here; Mono's own OleDb classes throw NotImplementedException). It hands the work on
' to SQLite through Mono.Data.Sqlite: the connection string's Data Source names a SQLite file, and
' Provider and password are not checked. As OleDb does, it binds parameters by position whatever
' their names (? and @name markers in order) and converts each value to its parameter's OleDbType,
' throwing when a value does not convert. Access's "select top n" is read as SQLite's "limit n".
Imports System.Data.Common
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Public Enum OleDbType
        VarWChar
        [Integer]
        [Single]
        [Double]
        [Boolean]
    End Enum

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Inner As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim file As String = ""
            For Each part As String In connectionString.Split(";"c)
                Dim pair As String() = part.Split(New Char() {"="c}, 2)
                If pair.Length = 2 AndAlso pair(0).Trim.Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then file = pair(1).Trim
            Next
            Inner = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property OleDbType As OleDbType
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal type As OleDbType)
            ParameterName = name
            OleDbType = type
        End Sub

        ' The value as the provider would send it: converted to the parameter's type.
        Friend Function Converted() As Object
            If Value Is Nothing OrElse IsDBNull(Value) Then Return DBNull.Value
            Try
                Select Case OleDbType
                    Case OleDbType.Integer : Return Convert.ToInt32(Value, CultureInfo.CurrentCulture)
                    Case OleDbType.Single : Return Convert.ToSingle(Value, CultureInfo.CurrentCulture)
                    Case OleDbType.Double : Return Convert.ToDouble(Value, CultureInfo.CurrentCulture)
                    Case OleDbType.Boolean : Return Convert.ToBoolean(Value, CultureInfo.CurrentCulture)
                    Case Else : Return Convert.ToString(Value, CultureInfo.CurrentCulture)
                End Select
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Throw New InvalidCastException("Failed to convert parameter value from a " & Value.GetType.Name & " to a " & OleDbType.ToString & ".", ex)
            End Try
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly List As New List(Of OleDbParameter)

        Public Function Add(ByVal name As String, ByVal type As OleDbType) As OleDbParameter
            Dim p As New OleDbParameter(name, type)
            List.Add(p)
            Return p
        End Function

        ''' <summary>
        ''' Type inference differs from OleDbParameterCollection.AddWithValue. Long and Short become
        ''' Integer here and Decimal becomes Double, where OleDb picks BigInt, SmallInt and Decimal.
        ''' Any other type, DateTime included, falls to VarWChar, so Converted sends it as text.
        ''' </summary>
        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Dim type As OleDbType = OleDbType.VarWChar
            If TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Short Then type = OleDbType.Integer
            If TypeOf value Is Single Then type = OleDbType.Single
            If TypeOf value Is Double OrElse TypeOf value Is Decimal Then type = OleDbType.Double
            If TypeOf value Is Boolean Then type = OleDbType.Boolean
            Dim p As OleDbParameter = Add(name, type)
            p.Value = value
            Return p
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As OleDbParameter
            Get
                ' A name that is not in the collection gives Nothing in this stub, unlike
                ' OleDbParameterCollection, whose name indexer throws IndexOutOfRangeException.
                Return List.Find(Function(p) String.Equals(p.ParameterName, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            CommandText = sql
            Connection = conn
        End Sub

        ' Access SQL into SQLite: "top n" becomes "limit n", and every ? or @name marker outside a
        ' quoted string becomes a positional ?, bound in order.
        Private Function Prepared() As SqliteCommand
            Dim sql As String = CommandText
            Dim top As Match = Regex.Match(sql, "^\s*select\s+top\s+(\d+)\s", RegexOptions.IgnoreCase)
            If top.Success Then
                sql = "select " & sql.Substring(top.Length).TrimEnd.TrimEnd(";"c) & " limit " & top.Groups(1).Value
            End If
            Dim text As New StringBuilder
            Dim quote As Char = Nothing
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If quote <> Nothing Then
                    If c = quote Then quote = Nothing
                    text.Append(c)
                ElseIf c = "'"c OrElse c = """"c Then
                    quote = c
                    text.Append(c)
                ElseIf c = "@"c OrElse c = "?"c Then
                    text.Append("?"c)
                    i += 1
                    While c = "@"c AndAlso i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                        i += 1
                    End While
                    Continue While
                Else
                    text.Append(c)
                End If
                i += 1
            End While
            Dim cmd As New SqliteCommand(text.ToString, Connection.Inner)
            For Each p As OleDbParameter In Parameters.List
                cmd.Parameters.Add(New SqliteParameter With {.Value = p.Converted()})
            Next
            Return cmd
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(Prepared().ExecuteReader(behavior))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Prepared().ExecuteNonQuery()
        End Function

        ''' <summary>
        ''' The body is empty in this stub, unlike OleDbCommand, whose Dispose releases the command
        ''' as a Component.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Friend ReadOnly Inner As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Inner = reader
        End Sub

        Public Function Read() As Boolean
            Return Inner.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Return Inner.GetValue(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Inner.GetValue(Inner.GetOrdinal(name))
            End Get
        End Property

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly Command As OleDbCommand

        Public Sub New(ByVal sql As String, ByVal conn As OleDbConnection)
            Command = New OleDbCommand(sql, conn)
        End Sub

        ' Opens a closed connection for the fill and closes it again, as OleDb does.
        Public Function Fill(ByVal table As DataTable) As Integer
            Dim wasClosed As Boolean = Command.Connection.State = ConnectionState.Closed
            If wasClosed Then Command.Connection.Open()
            Try
                Dim reader As OleDbDataReader = Command.ExecuteReader()
                table.Load(reader.Inner)
                reader.Close()
            Finally
                If wasClosed Then Command.Connection.Close()
            End Try
            Return table.Rows.Count
        End Function

        Public Function Fill(ByVal data As DataSet, ByVal tableName As String) As Integer
            If Not data.Tables.Contains(tableName) Then data.Tables.Add(tableName)
            Return Fill(data.Tables(tableName))
        End Function
    End Class

End Namespace
