' Stand-in for the Jet OLE DB provider: runs the statements the programs issue, with values
' bound by position to "?" or written inline as quoted literals:
'   SELECT col, ... | * | Count(*) FROM t [WHERE c = v [AND c = v]] [ORDER BY c [ASC|DESC]]
'   INSERT INTO t (col, ...) VALUES (v, ...)
'   UPDATE t SET c = v [, c = v] WHERE c = v [AND c = v]
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Linq
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Friend Class JetStatement
        Private ReadOnly _tokens As List(Of String)
        Private ReadOnly _parameters As List(Of Object)
        Private _position As Integer
        Private _parameterIndex As Integer

        Private Sub New(ByVal sql As String, ByVal parameters As List(Of Object))
            ' Bracketed names such as [Card No] are not single tokens here: the bracket stays part
            ' of the word and the space splits it, so Column throws. A double-quoted value keeps
            ' its quotes. Jet accepts both forms.
            _tokens = Regex.Matches(sql, "'(?:[^']|'')*'|\?|[(),=*]|[^\s(),=*?']+").Cast(Of Match).Select(Function(m) m.Value).ToList
            _parameters = parameters
        End Sub

        ''' <summary>Runs one statement; a SELECT hands back its rows, the others the rows affected.</summary>
        Public Shared Function Execute(ByVal connection As OleDbConnection, ByVal sql As String, ByVal parameters As List(Of Object), ByRef result As DataTable) As Integer
            Dim statement As New JetStatement(sql, parameters)
            Select Case statement.NextWord
                Case "SELECT" : result = statement.RunSelect(connection) : Return -1
                Case "INSERT" : Return statement.RunInsert(connection)
                Case "UPDATE" : Return statement.RunUpdate(connection)
                ' DELETE, which Jet runs, throws here like any statement other than SELECT, INSERT
                ' and UPDATE.
                Case Else : Throw New OleDbException("Invalid SQL statement; expected 'DELETE', 'INSERT', 'PROCEDURE', 'SELECT', or 'UPDATE'.")
            End Select
        End Function

        Private Function RunSelect(ByVal connection As OleDbConnection) As DataTable
            Dim names As New List(Of String)
            Dim count As Boolean = False
            If Peek() = "*" Then
                _position += 1
            ElseIf Peek.ToUpperInvariant = "COUNT" Then
                _position += 1
                Expect("(") : Expect("*") : Expect(")")
                count = True
            Else
                names.Add(NextToken)
                While Peek() = ","
                    _position += 1
                    names.Add(NextToken)
                End While
            End If
            ExpectWord("FROM")
            Dim table As DataTable = JetFiles.Load(connection, NextToken)
            Dim columns As List(Of DataColumn) = If(names.Count = 0, table.Columns.Cast(Of DataColumn).ToList, names.Select(Function(n) Column(table, n)).ToList)
            Dim rows As List(Of DataRow) = Where(table)
            If PeekWord() = "ORDER" Then
                _position += 1
                ExpectWord("BY")
                Dim key As DataColumn = Column(table, NextToken)
                Dim descending As Boolean = PeekWord() = "DESC"
                If PeekWord() = "ASC" OrElse descending Then _position += 1
                rows = rows.OrderBy(Function(r) r(key), Comparer(Of Object).Create(AddressOf CompareValues)).ToList
                If descending Then rows.Reverse()
            End If
            ExpectEnd()
            Dim result As New DataTable
            If count Then
                result.Columns.Add("Expr1000", GetType(Integer))
                result.Rows.Add(rows.Count)
                Return result
            End If
            For Each c As DataColumn In columns
                result.Columns.Add(c.ColumnName, c.DataType)
            Next
            For Each r As DataRow In rows
                result.Rows.Add(columns.Select(Function(c) r(c)).ToArray)
            Next
            Return result
        End Function

        Private Function RunInsert(ByVal connection As OleDbConnection) As Integer
            ExpectWord("INTO")
            Dim table As DataTable = JetFiles.Load(connection, NextToken)
            Dim columns As New List(Of DataColumn)
            ' Only INSERT with a column list parses here. Jet also takes INSERT INTO t VALUES
            ' (...), which fails at this Expect because the next token is VALUES.
            Expect("(")
            Do
                columns.Add(Column(table, NextToken))
            Loop While Accept(",")
            Expect(")")
            ExpectWord("VALUES")
            Expect("(")
            Dim row As DataRow = table.NewRow
            For i As Integer = 0 To columns.Count - 1
                If i > 0 Then Expect(",")
                row(columns(i)) = ToColumnType(columns(i), NextValue())
            Next
            Expect(")")
            ExpectEnd()
            table.Rows.Add(row)
            JetFiles.Save(table)
            Return 1
        End Function

        Private Function RunUpdate(ByVal connection As OleDbConnection) As Integer
            Dim table As DataTable = JetFiles.Load(connection, NextToken)
            ExpectWord("SET")
            Dim assignments As New List(Of KeyValuePair(Of DataColumn, Object))
            Do
                Dim target As DataColumn = Column(table, NextToken)
                Expect("=")
                assignments.Add(New KeyValuePair(Of DataColumn, Object)(target, ToColumnType(target, NextValue())))
            Loop While Accept(",")
            Dim rows As List(Of DataRow) = Where(table)
            ExpectEnd()
            For Each r As DataRow In rows
                For Each assignment In assignments
                    r(assignment.Key) = assignment.Value
                Next
            Next
            If rows.Count > 0 Then JetFiles.Save(table)
            Return rows.Count
        End Function

        ''' <summary>The rows that meet an optional WHERE c = v [AND c = v ...].</summary>
        Private Function Where(ByVal table As DataTable) As List(Of DataRow)
            Dim rows As List(Of DataRow) = table.Rows.Cast(Of DataRow).ToList
            If PeekWord() <> "WHERE" Then Return rows
            _position += 1
            Do
                Dim c As DataColumn = Column(table, NextToken)
                Expect("=")
                Dim value As Object = ToColumnType(c, NextValue())
                rows = rows.Where(Function(r) CompareValues(r(c), value) = 0).ToList
            Loop While AcceptWord("AND")
            Return rows
        End Function

        ''' <summary>Text compares trimmed and without regard to case, as Jet compares it.</summary>
        Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            ' Two nulls compare equal here, so in Where a null bound to ? picks the rows whose
            ' column is null, whereas Jet's c = NULL matches no row.
            If IsDBNull(a) OrElse IsDBNull(b) Then Return If(IsDBNull(a), 0, 1) - If(IsDBNull(b), 0, 1)
            If TypeOf a Is String Then Return String.Compare(CStr(a).Trim, CStr(b).Trim, StringComparison.OrdinalIgnoreCase)
            Return Comparer(Of Object).Default.Compare(a, b)
        End Function

        Private Shared Function ToColumnType(ByVal column As DataColumn, ByVal value As Object) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
            If column.DataType Is GetType(String) Then Return Convert.ToString(value, CultureInfo.InvariantCulture)
            If TypeOf value Is String AndAlso CStr(value).Trim = "" Then Return DBNull.Value
            If column.DataType Is GetType(Date) AndAlso TypeOf value Is String Then
                ' Date text must be exactly yyyyMMdd here, or ParseExact throws FormatException;
                ' Jet also converts other date text and #...# literals.
                Return Date.ParseExact(CStr(value).Trim, "yyyyMMdd", CultureInfo.InvariantCulture)
            End If
            If column.DataType Is GetType(Boolean) AndAlso TypeOf value Is String Then Return "TtYy1".Contains(CStr(value).Trim()(0))
            Return Convert.ChangeType(value, column.DataType, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Column(ByVal table As DataTable, ByVal name As String) As DataColumn
            Dim c As DataColumn = table.Columns(name)
            If c Is Nothing Then Throw New OleDbException("No column '" & name & "' in table '" & table.TableName & "'.")
            Return c
        End Function

        Private Function NextValue() As Object
            Dim token As String = NextToken()
            If token = "?" Then
                If _parameterIndex >= _parameters.Count Then Throw New OleDbException("No value given for one or more required parameters.")
                _parameterIndex += 1
                Return _parameters(_parameterIndex - 1)
            End If
            If token.StartsWith("'") Then Return token.Substring(1, token.Length - 2).Replace("''", "'")
            Return token
        End Function

        Private Function Peek() As String
            Return If(_position < _tokens.Count, _tokens(_position), "")
        End Function

        Private Function PeekWord() As String
            Return Peek.ToUpperInvariant
        End Function

        Private Function NextToken() As String
            If _position >= _tokens.Count Then Throw New OleDbException("Syntax error: the statement ends too early.")
            _position += 1
            Return _tokens(_position - 1)
        End Function

        Private Function NextWord() As String
            Return NextToken.ToUpperInvariant
        End Function

        Private Function Accept(ByVal token As String) As Boolean
            If Peek() <> token Then Return False
            _position += 1
            Return True
        End Function

        Private Function AcceptWord(ByVal word As String) As Boolean
            Return PeekWord() = word AndAlso Accept(Peek)
        End Function

        Private Sub Expect(ByVal token As String)
            If Not Accept(token) Then Throw New OleDbException("Syntax error: '" & token & "' expected near '" & Peek() & "'.")
        End Sub

        Private Sub ExpectWord(ByVal word As String)
            If Not AcceptWord(word) Then Throw New OleDbException("Syntax error: " & word & " expected near '" & Peek() & "'.")
        End Sub

        Private Sub ExpectEnd()
            If _position < _tokens.Count Then Throw New OleDbException("Syntax error near '" & Peek() & "'.")
        End Sub
    End Class

End Namespace
