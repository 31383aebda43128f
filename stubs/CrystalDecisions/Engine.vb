' Stand-in for CrystalDecisions.CrystalReports.Engine (Crystal Reports, a report renderer that is
' not rebuilt here): the ReportDocument members the report pages call. Export writes the formula
' fields as UTF-8 text to the file named in DiskFileDestinationOptions instead of a PDF.
Imports System.Collections.Generic
Imports System.Data
Imports System.IO
Imports System.Text
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Implements IDisposable

        Private _fileName As String = ""
        Public ReadOnly Property ExportOptions As New ExportOptions
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property Database As New Database

        Public Sub Load(ByVal filename As String, ByVal openMethod As OpenReportMethod)
            ' Load only records the file name here, whereas Crystal Reports reads the report file.
            _fileName = filename
        End Sub

        Public Sub Export()
            Dim text As New StringBuilder(Path.GetFileName(_fileName) & vbLf)
            For Each field As FormulaFieldDefinition In DataDefinition.FormulaFields.InOrder
                text.Append(field.Name & " = " & field.Text & vbLf)
            Next
            Dim target As String = CType(ExportOptions.DestinationOptions, DiskFileDestinationOptions).DiskFileName
            File.WriteAllText(target, text.ToString, New UTF8Encoding(False))
        End Sub

        Public Sub Close()
        End Sub

        ''' <summary>
        ''' Dispose and Close do nothing in this stub, while the real ReportDocument releases the
        ''' loaded report.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class DataDefinition
        Public ReadOnly Property FormulaFields As New FormulaFieldDefinitions
    End Class

    Public Class FormulaFieldDefinitions
        Friend ReadOnly InOrder As New List(Of FormulaFieldDefinition)

        Default Public ReadOnly Property Item(ByVal name As String) As FormulaFieldDefinition
            Get
                Dim field As FormulaFieldDefinition = InOrder.Find(Function(f) f.Name = name)
                If field Is Nothing Then
                    field = New FormulaFieldDefinition(name)
                    InOrder.Add(field)
                End If
                Return field
            End Get
        End Property
    End Class

    Public Class FormulaFieldDefinition
        Public ReadOnly Name As String
        Public Property Text As String = ""

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Private ReadOnly _tables As New List(Of Table) From {New Table}

        Default Public ReadOnly Property Item(ByVal index As Integer) As Table
            Get
                Return _tables(index)
            End Get
        End Property
    End Class

    Public Class Table
        ''' <summary>
        ''' SetDataSource ignores the table in this stub, whereas in Crystal Reports it supplies the
        ''' report's data.
        ''' </summary>
        Public Sub SetDataSource(ByVal source As DataTable)
        End Sub
    End Class

End Namespace
