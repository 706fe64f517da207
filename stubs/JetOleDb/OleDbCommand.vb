' Stand-in for the Jet OLE DB provider: the command, its "?" parameters and the data reader.
Imports System.Collections.Generic

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String = ""
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Private Function Run(ByRef result As DataTable) As Integer
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The command requires an open and available Connection.")
            End If
            Return JetStatement.Execute(Connection, CommandText, Parameters.Values, result)
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim result As DataTable = Nothing
            Run(result)
            Return New OleDbDataReader(If(result, New DataTable))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Run(Nothing)
        End Function

        Public Function ExecuteScalar() As Object
            Dim result As DataTable = Nothing
            Run(result)
            If result Is Nothing OrElse result.Rows.Count = 0 Then Return Nothing
            Return result.Rows(0)(0)
        End Function
    End Class

    Public Class OleDbParameterCollection
        ''' <summary>The values in the order added; Jet binds them by position to each "?".</summary>
        Friend ReadOnly Values As New List(Of Object)

        ''' <summary>
        ''' Returns nothing and drops parameterName, unlike System.Data.OleDb, which returns the new
        ''' OleDbParameter; OleDb also binds "?" by position.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly _table As DataTable
        Private _row As Integer = -1

        Friend Sub New(ByVal table As DataTable)
            _table = table
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return _table.Rows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            _row += 1
            Return _row < _table.Rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim column As DataColumn = _table.Columns(name)
                If column Is Nothing Then Throw New IndexOutOfRangeException(name)
                ' Before the first Read or after the last, Rows(_row) throws
                ' IndexOutOfRangeException here, where OleDbDataReader throws
                ' InvalidOperationException.
                Return _table.Rows(_row)(column)
            End Get
        End Property

        Public Function GetValue(ByVal ordinal As Integer) As Object
            Return _table.Rows(_row)(ordinal)
        End Function

        Public Sub Close()
            _row = _table.Rows.Count
        End Sub
    End Class

End Namespace
