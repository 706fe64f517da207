' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0), which is Windows-only: it
' serves a dBASE IV folder or an Access file kept by this stand-in as DataSet XML. Only the
' members the programs call are here; it is compiled in place of System.Data.OleDb off Windows.
Imports System.IO

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Private _state As ConnectionState = ConnectionState.Closed
        Public Property ConnectionString As String = ""

        ''' <summary>The mapped Data Source: a dBASE folder, or the Access file.</summary>
        Friend Property DataSource As String
        Friend Property IsDbase As Boolean

        Public ReadOnly Property State As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Public Sub Open()
            Dim source As String = Nothing
            IsDbase = False
            For Each part As String In ConnectionString.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq < 0 Then Continue For
                Dim key As String = part.Substring(0, eq).Trim.ToUpperInvariant
                Dim value As String = part.Substring(eq + 1).Trim
                If key = "DATA SOURCE" Then source = value
                If key = "EXTENDED PROPERTIES" AndAlso value.ToUpperInvariant.StartsWith("DBASE") Then IsDbase = True
            Next
            If String.IsNullOrEmpty(source) Then Throw New InvalidOperationException("The ConnectionString has no Data Source.")
            DataSource = JetFiles.MapPath(source)
            If IsDbase AndAlso Not Directory.Exists(DataSource) Then
                Throw New OleDbException("'" & source & "' is not a valid path. Make sure that the path name is spelled correctly.")
            End If
            If Not IsDbase AndAlso Not File.Exists(DataSource) Then
                Throw New OleDbException("Could not find file '" & source & "'.")
            End If
            _state = ConnectionState.Open
        End Sub

        Public Sub Close()
            _state = ConnectionState.Closed
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
