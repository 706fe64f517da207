Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web

#Region "MODULE"

Friend Module Module1

    Public Enum WebAddresses
        sms_galrezo_net = 1
        Sms_228 = 2
    End Enum

    ''' <summary>
    ''' Outcome codes whose names, through ToString, begin every string that writeToSmsSendLog
    ''' returns; callers see the text, not the numeric value.
    ''' </summary>
    Public Enum dbLogMsg
        UnableToConnectToDB = 0
        InsertError = 1
        Successful = 2
        UnknownError = 3
    End Enum

    Dim http As HttpWebRequest
    Dim MyFunc As New functions
    Public DbfPath As String


    ''' <summary>
    ''' Sends one message with an HTTP GET to the configured gateway page and returns the gateway's
    ''' status text. Network and HTTP failures are rethrown to the caller after the response is
    ''' closed.
    ''' </summary>
    Function SendSMS(ByVal account As String, ByVal password As String, ByVal recipient As String, ByVal mobile As String, ByVal message As String) As String

        'Processing parameters
        Dim query As String = "http://" & My.Settings.WebAddress & "/jrsms.aspx?"
        Dim sendstat As String
        ' Each value is URL-encoded with the system default ANSI code page, so non-ASCII text
        ' reaches the gateway as bytes of that page. An & or = typed inside the message cannot
        ' split the query. For example, "Hi there" becomes "Hi+there".
        message = HttpUtility.UrlEncode(message, System.Text.Encoding.Default) 'URL-encode special characters
        recipient = HttpUtility.UrlEncode(recipient, System.Text.Encoding.Default)
        account = HttpUtility.UrlEncode(account, System.Text.Encoding.Default)
        password = HttpUtility.UrlEncode(password, System.Text.Encoding.Default)
        mobile = HttpUtility.UrlEncode(mobile, System.Text.Encoding.Default)

        ' The credentials and the message travel in the query string of the GET request, in the
        ' fixed order acc, pw, rec, mob, msg.
        query = query & "acc=" & account & "&pw=" & password & "&rec=" & recipient & "&mob=" & mobile & "&msg=" & message


        'Send parameters
        Dim response As WebResponse = Nothing
        Try
            Dim request As HttpWebRequest
            Dim receiveStream As Stream
            Dim readStream As StreamReader
            ' For an http URL, Create yields an HttpWebRequest. The assignment relies on implicit
            ' narrowing from WebRequest.
            request = HttpWebRequest.Create(query)

            'Get return
            response = request.GetResponse()
            receiveStream = response.GetResponseStream()

            'Decoding getStream
            readStream = New StreamReader(receiveStream, System.Text.Encoding.Default)
            sendstat = readStream.ReadToEnd()

            'Close session
            response.Close()
            readStream.Close()

            ' Returns everything after the first '='. A body of "status=OK " gives "OK". If there
            ' is no '=', InStr gives 0, so Mid starts at position 1 and the whole trimmed body
            ' comes back.
            Return Mid(sendstat, InStr(sendstat, "=") + 1).Trim

        Catch ex As Exception
            If response IsNot Nothing Then response.Close()
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row into the smsSendLog table of an Access database and reports the outcome as
    ''' text. Errors that it catches become part of the returned string instead of being thrown. The
    ''' stored date and time are the caller's arguments.
    ''' </summary>
    Function writeToSmsSendLog(ByVal mobileNo As String, ByVal recipient As String, ByVal msg As String, ByVal smsSendStatus1 As String, ByVal SmsSucc1 As Char, ByVal sendDate1 As String, ByVal sendTime1 As String) As String

        Dim cn As New System.Data.OleDb.OleDbConnection
        Dim cmd As New System.Data.OleDb.OleDbCommand
        Dim datestring As String = functions.zeroPaddedDate()
        Dim timeinfo As String = Hour(Now).ToString.PadLeft(2, "0") & ":" _
                               & Minute(Now).ToString.PadLeft(2, "0") & ":" _
                               & Second(Now).ToString.PadLeft(2, "0")

        ' Using disposes the connection, and so closes it, on each Return path below.
        Using cn

            Try
                ' The database path is fixed under the AccessDBRoot setting. With the default root
                ' C: it is C:\VD20\Education05\EduData\sms.mdb. Setting ConnectionString does not
                ' open the file, so a missing database shows up at Open, not here.
                cn.ConnectionString = locAccess_cnstr(My.Settings.AccessDBRoot + "\VD20\Education05\EduData\sms.mdb")
                cmd.Connection = cn
            Catch ex As Exception
                Return dbLogMsg.UnableToConnectToDB.ToString & " : " & ex.Message
            End Try

            Try

                ' A newly created connection is Closed, so Open normally runs. An Open failure
                ' returns UnknownError followed by the marker 1, which tells it apart from
                ' failures in the insert itself.
                If cmd.Connection.State = ConnectionState.Closed Then
                    Try
                        cmd.Connection.Open()
                    Catch exe As Exception
                        Return dbLogMsg.UnknownError.ToString & "1 : " & exe.Message
                    End Try

                End If

                'write to sms send log
                cmd.CommandText = "insert into smsSendLog (recipient1 , mobile_no , Message1 ,send_Stat , IsSendSucc , date1 , time1 ) " _
                                        & "Values (? , ? , ? , ? , ? , ? , ?)"
                ' OleDb binds the ? placeholders by position, not by name, so these calls must
                ' stay in the column order of the INSERT; the @ names are only labels. Nothing
                ' values are stored as empty strings.
                cmd.Parameters.AddWithValue("@recipient1", If(recipient, String.Empty))
                cmd.Parameters.AddWithValue("@mobile_no", If(mobileNo, String.Empty))
                cmd.Parameters.AddWithValue("@Message1", If(msg, String.Empty))
                cmd.Parameters.AddWithValue("@send_Stat", If(smsSendStatus1, String.Empty))
                ' The Char flag is stored as a one-character string.
                cmd.Parameters.AddWithValue("@IsSendSucc", CStr(SmsSucc1))
                cmd.Parameters.AddWithValue("@date1", If(sendDate1, String.Empty))
                cmd.Parameters.AddWithValue("@time1", If(sendTime1, String.Empty))

                ' ExecuteNonQuery returns the number of rows affected. An insert that affects no
                ' row is reported as InsertError rather than as an exception.
                If cmd.ExecuteNonQuery < 1 Then
                    Return dbLogMsg.InsertError.ToString
                Else
                    Return dbLogMsg.Successful.ToString
                End If

            Catch exe As Exception
                Return dbLogMsg.UnknownError.ToString & " : " & exe.Message
            End Try

        End Using

    End Function

    'Construct dBASE Connection String for local db
    Public Function locdbf_cnstr(ByVal DatabaseName As String) As String

        ' Jet's dBASE IV driver treats Data Source as the folder that holds the .dbf files, so
        ' DatabaseName is a directory. User ID and Password are left blank.
        Return String.Concat("Provider=Microsoft.Jet.OLEDB.4.0; OLE DB Services=-1 ; Extended Properties=dBASE IV;Data Source=" & _
                            DatabaseName, ";User ID=;Password=")
    End Function

    'Construct Access Database Connection String
    Public Function locAccess_cnstr(ByVal DatabaseFullName As String) As String

        ' DatabaseFullName is the full path of the .mdb file. Concat with a single argument
        ' returns that string unchanged.
        Return String.Concat("Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & DatabaseFullName)

    End Function

End Module

#End Region

#Region "FUNCTION CLASS"
Public Class functions
    Dim cn As New System.Data.SqlClient.SqlConnection
    Dim cmd As New System.Data.SqlClient.SqlCommand
    Dim dr As System.Data.SqlClient.SqlDataReader

    ''' <summary>
    ''' Round-trips text through code page 950. Characters that page cannot represent are replaced
    ''' by the encoder's fallback character, so the result shows what survives the conversion.
    ''' </summary>
    Public Function UnicodetoBig5(ByVal strUnicode As String) As String

        Dim strStringsUnicode As Byte() = System.Text.Encoding.Unicode.GetBytes(strUnicode)
        Dim strStringsAscii As Byte() = System.Text.Encoding.Convert(System.Text.Encoding.Unicode, System.Text.Encoding.GetEncoding(950), _
        strStringsUnicode)
        Return System.Text.Encoding.GetEncoding(950).GetString(strStringsAscii)


    End Function

    ''' <summary>
    ''' Takes the string's UTF-16 bytes, converts them to code page 950 and decodes them back,
    ''' giving the same conversion as UnicodetoBig5.
    ''' </summary>
    Public Function Big5toUnicode(ByVal strBig5 As String) As String

        Dim strStringsAscii As Byte() = System.Text.Encoding.Unicode.GetBytes(strBig5)
        Dim strStringsUnicode As Byte() = System.Text.Encoding.Convert(System.Text.Encoding.Unicode, System.Text.Encoding.GetEncoding(950), _
        strStringsAscii)
        Return System.Text.Encoding.GetEncoding(950).GetString(strStringsUnicode)

    End Function

    Public Function paybystore() As String

        Return ""

    End Function

    ''' <summary>
    ''' Builds a year-month-day stamp with no separators. Month 3 becomes 03 and day 5 becomes 05,
    ''' so a four-digit year always yields eight digits.
    ''' </summary>
    Public Shared Function zeroPaddedDate() As String
        Return _
            Year(Today) & Month(Today).ToString.PadLeft(2, "0") & Today.Day.ToString.PadLeft(2, "0")
    End Function

    ''' <summary>
    ''' Reads Now once, so hour, minute and second all come from the same instant. Hour is 0 to 23,
    ''' so 9:05:07 PM gives 21:05:07.
    ''' </summary>
    Public Shared Function zeropaddedTime() As String
        Dim currentTime As Date = Now
        Return _
            Hour(currentTime).ToString.PadLeft(2, "0") & ":" _
        & Minute(currentTime).ToString.PadLeft(2, "0") & ":" _
        & Second(currentTime).ToString.PadLeft(2, "0")
    End Function

End Class

#End Region

Namespace My

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' Synchronized wraps the single instance for thread-safe access; both Default and
        ''' My.Settings return this object.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            ' Saves user-scoped values such as AccessDBRoot and WebAddress on exit, but only when
            ' the application's save-on-exit option is turned on.
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If
#End Region

        Public Shared ReadOnly Property [Default]() As MySettings
            Get

#If _MyType = "WindowsForms" Then
                ' Double-checked locking attaches the Shutdown handler once, even if Default is
                ' first read from several threads at the same time.
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' User-scoped, so a changed value is saved per user and replaces the default root C: from
        ''' which writeToSmsSendLog builds its database path.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("C:")> _
        Public Property AccessDBRoot() As String
            Get
                Return CType(Me("AccessDBRoot"), String)
            End Get
            Set(ByVal value As String)
                Me("AccessDBRoot") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("sms.gateway.example")> _
        Public Property WebAddress() As String
            Get
                Return CType(Me("WebAddress"), String)
            End Get
            Set(ByVal value As String)
                Me("WebAddress") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("sms.gateway.example")> _
        Public Property pingAddress() As String
            Get
                Return CType(Me("pingAddress"), String)
            End Get
            Set(ByVal value As String)
                Me("pingAddress") = value
            End Set
        End Property
    End Class
End Namespace
