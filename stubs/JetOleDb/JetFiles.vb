' Stand-in for the Jet OLE DB provider: the tables on disk. A dBASE IV folder holds one
' <table>.dbf per table (header, field descriptors, fixed-width records, code page 950); an
' Access file is kept by this stand-in as a DataSet written as XML with its schema.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Text

Namespace Global.System.Data.OleDb

    Friend Class JetFiles
        Private Shared ReadOnly Big5 As Encoding = Encoding.GetEncoding(950)

        ''' <summary>
        ''' Backslashes become slashes, a relative path (C:\VD20\... too) stays under the working
        ''' folder, and each part is found without regard to case.
        ''' </summary>
        Public Shared Function MapPath(ByVal source As String) As String
            Dim p As String = source.Trim.Replace("\"c, "/"c)
            Dim current As String = If(p.StartsWith("/"), "/", ".")
            For Each part As String In p.Split("/"c)
                If part = "" Then Continue For
                Dim candidate As String = Path.Combine(current, part)
                If Not File.Exists(candidate) AndAlso Not Directory.Exists(candidate) AndAlso Directory.Exists(current) Then
                    Dim found As String = Directory.GetFileSystemEntries(current).FirstOrDefault(
                        Function(entry) String.Equals(Path.GetFileName(entry), part, StringComparison.OrdinalIgnoreCase))
                    If found IsNot Nothing Then candidate = found
                End If
                current = candidate
            Next
            Return current
        End Function

        ''' <summary>Loads a table; for dBASE the DataSet holds just that table.</summary>
        Public Shared Function Load(ByVal connection As OleDbConnection, ByVal tableName As String) As DataTable
            If connection.IsDbase Then
                Dim file As String = MapPath(Path.Combine(connection.DataSource, tableName & ".dbf"))
                If Not IO.File.Exists(file) Then Throw New OleDbException("The Microsoft Jet database engine could not find the object '" & tableName & "'.")
                Dim table As DataTable = ReadDbf(file)
                table.ExtendedProperties("file") = file
                Return table
            End If
            Dim data As New DataSet
            data.ReadXml(connection.DataSource, XmlReadMode.ReadSchema)
            For Each table As DataTable In data.Tables
                If String.Equals(table.TableName, tableName, StringComparison.OrdinalIgnoreCase) Then
                    table.ExtendedProperties("file") = connection.DataSource
                    Return table
                End If
            Next
            Throw New OleDbException("The Microsoft Jet database engine could not find the object '" & tableName & "'.")
        End Function

        Public Shared Sub Save(ByVal table As DataTable)
            Dim file As String = CStr(table.ExtendedProperties("file"))
            If table.DataSet Is Nothing Then
                WriteDbf(file, table)
            Else
                table.DataSet.WriteXml(file, XmlWriteMode.WriteSchema)
            End If
        End Sub

        Private Shared Function ReadDbf(ByVal file As String) As DataTable
            Dim bytes() As Byte = IO.File.ReadAllBytes(file)
            Dim recordCount As Integer = BitConverter.ToInt32(bytes, 4)
            Dim headerLength As Integer = BitConverter.ToUInt16(bytes, 8)
            Dim recordLength As Integer = BitConverter.ToUInt16(bytes, 10)
            Dim table As New DataTable(Path.GetFileNameWithoutExtension(file))
            table.ExtendedProperties("version") = bytes(0)
            Dim offset As Integer = 32
            While bytes(offset) <> &HD
                Dim name As String = Encoding.ASCII.GetString(bytes, offset, 11).TrimEnd(ChrW(0), " "c)
                Dim column As DataColumn = table.Columns.Add(name, DbfType(ChrW(bytes(offset + 11))))
                column.ExtendedProperties("type") = ChrW(bytes(offset + 11))
                column.ExtendedProperties("length") = CInt(bytes(offset + 16))
                column.ExtendedProperties("decimals") = CInt(bytes(offset + 17))
                offset += 32
            End While
            For record As Integer = 0 To recordCount - 1
                Dim position As Integer = headerLength + record * recordLength
                If bytes(position) = AscW("*"c) Then Continue For
                position += 1
                Dim row As DataRow = table.NewRow
                For Each column As DataColumn In table.Columns
                    Dim length As Integer = CInt(column.ExtendedProperties("length"))
                    row(column) = ParseField(CChar(column.ExtendedProperties("type")), Big5.GetString(bytes, position, length))
                    position += length
                Next
                table.Rows.Add(row)
            Next
            table.AcceptChanges()
            Return table
        End Function

        Private Shared Function DbfType(ByVal type As Char) As Type
            Select Case type
                Case "N"c, "F"c : Return GetType(Double)
                Case "D"c : Return GetType(Date)
                Case "L"c : Return GetType(Boolean)
                Case Else : Return GetType(String)
            End Select
        End Function

        Private Shared Function ParseField(ByVal type As Char, ByVal text As String) As Object
            Dim value As String = text.Trim
            Select Case type
                Case "N"c, "F"c
                    Dim number As Double
                    If Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then Return number
                    Return DBNull.Value
                Case "D"c
                    Dim day As Date
                    If Date.TryParseExact(value, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, day) Then Return day
                    Return DBNull.Value
                Case "L"c
                    If value = "" OrElse value = "?" Then Return DBNull.Value
                    Return "TtYy".Contains(value(0))
                Case Else
                    ' Memo (M) fields come back here as the block number stored in the record, not
                    ' the text from the .dbt file that Jet returns.
                    Return text.TrimEnd(" "c, ChrW(0))
            End Select
        End Function

        ''' <summary>
        ''' Each save in this stub rebuilds the whole .dbf from the DataTable. Rows in Deleted
        ''' state, and records flagged * on disk that ReadDbf skipped, vanish from the file. Of the
        ''' old header, only the version byte and each field's name, type, length and decimals are
        ''' written again, and the other bytes go out as zero. Jet instead changes records in place
        ''' and keeps flagged records until the table is packed.
        ''' </summary>
        Private Shared Sub WriteDbf(ByVal file As String, ByVal table As DataTable)
            Dim rows As List(Of DataRow) = table.Rows.Cast(Of DataRow).Where(Function(r) r.RowState <> DataRowState.Deleted).ToList
            Dim recordLength As Integer = 1
            For Each column As DataColumn In table.Columns
                recordLength += CInt(column.ExtendedProperties("length"))
            Next
            Dim headerLength As Integer = 32 + 32 * table.Columns.Count + 1
            Using output As New MemoryStream
                Dim header(31) As Byte
                header(0) = CByte(table.ExtendedProperties("version"))
                header(1) = CByte(Today.Year - 1900)
                header(2) = CByte(Today.Month)
                header(3) = CByte(Today.Day)
                BitConverter.GetBytes(rows.Count).CopyTo(header, 4)
                BitConverter.GetBytes(CUShort(headerLength)).CopyTo(header, 8)
                BitConverter.GetBytes(CUShort(recordLength)).CopyTo(header, 10)
                output.Write(header, 0, 32)
                For Each column As DataColumn In table.Columns
                    Dim field(31) As Byte
                    Encoding.ASCII.GetBytes(column.ColumnName).CopyTo(field, 0)
                    field(11) = CByte(AscW(CChar(column.ExtendedProperties("type"))))
                    field(16) = CByte(column.ExtendedProperties("length"))
                    field(17) = CByte(column.ExtendedProperties("decimals"))
                    output.Write(field, 0, 32)
                Next
                output.WriteByte(&HD)
                For Each row As DataRow In rows
                    output.WriteByte(AscW(" "c))
                    For Each column As DataColumn In table.Columns
                        Dim field() As Byte = FormatField(column, row(column))
                        output.Write(field, 0, field.Length)
                    Next
                Next
                output.WriteByte(&H1A)
                IO.File.WriteAllBytes(file, output.ToArray)
            End Using
        End Sub

        ''' <summary>One field's bytes: text left-aligned, numbers right-aligned, blank-padded.</summary>
        Private Shared Function FormatField(ByVal column As DataColumn, ByVal value As Object) As Byte()
            Dim length As Integer = CInt(column.ExtendedProperties("length"))
            Dim text As String = ""
            Dim rightAligned As Boolean = False
            If Not IsDBNull(value) Then
                Select Case CChar(column.ExtendedProperties("type"))
                    Case "N"c, "F"c
                        text = CDbl(value).ToString("F" & CInt(column.ExtendedProperties("decimals")), CultureInfo.InvariantCulture)
                        rightAligned = True
                    Case "D"c : text = CDate(value).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                    Case "L"c : text = If(CBool(value), "T", "F")
                    Case Else : text = CStr(value)
                End Select
            End If
            Dim bytes() As Byte = Big5.GetBytes(text)
            ' Cut to the field's width without splitting a double-byte character.
            Do While bytes.Length > length
                text = text.Substring(0, text.Length - 1)
                bytes = Big5.GetBytes(text)
            Loop
            Dim field(length - 1) As Byte
            For i As Integer = 0 To length - 1
                field(i) = AscW(" "c)
            Next
            bytes.CopyTo(field, If(rightAligned, length - bytes.Length, 0))
            Return field
        End Function
    End Class

End Namespace
