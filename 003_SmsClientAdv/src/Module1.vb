Imports System.Net
Imports System.IO
Imports System.Web
Imports System.Data.OleDb


Module Module1
    Private http As HttpWebRequest
    Private MyFunc As New functions
    ''' <summary>
    ''' Parent folder of the current working directory, set in Main before any logging;
    ''' writeToSmsSendLog looks for the log tables in its EduData subfolder.
    ''' </summary>
    Public DbfPath As String
    Public Sub Main()
        Dim _Msg As String
        Dim _SendLogRes As String
        Dim _Len As Int16
        Dim _result As String


        'The following code can be used to check to see does the
        'computer has a active internet connection.
        Try
            ' If the host does not answer, the user is told and Main returns; if the ping itself
            ' throws, End stops the whole process at once.
            If My.Computer.Network.Ping("messaging.example") = False Then
                MsgBox("無法傳送簡訊" & vbCrLf & "請確認網路是否正常", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("無法傳送簡訊" & vbCrLf & "請確認網路是否正常", MsgBoxStyle.Critical)
            End
        End Try

        ' GetDirectoryName on a folder path returns its parent, so a working directory of
        ' C:\App\bin yields C:\App, and the log is looked for in C:\App\EduData\.
        DbfPath = Path.GetDirectoryName(Directory.GetCurrentDirectory)

        Dim Args As New Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase

        ' All seven arguments must be given, in the fixed order of the usage text; any other count
        ' only shows the usage and sends nothing.
        If Args.CommandLineArgs.Count <> 7 Then

            _Msg = "指令用法 -" & vbCr
            _Msg &= "SendSMS [account] [password] [recipient] [mobile] [advdate] [advtime] [message]" & vbCr
            _Msg &= vbCr
            _Msg &= "參數說明" & vbCr
            _Msg &= "account  : 帳號" & vbCr
            _Msg &= "password : 密碼" & vbCr
            _Msg &= "recipient: 接收人姓名" & vbCr
            _Msg &= "mobile   : 行動電話 10碼" & vbCr
            _Msg &= "message  : 訊息內容" & vbCr


            MsgBox(_Msg)
        Else

            ' SendSMS 為主要的函數,responseFromServer 是接收程式執行後的傳回值
            Try
                ' Network and HTTP failures from SendSMS are caught here and end Main, so nothing
                ' is written to the log for them.
                _result = SendSMS(Args.CommandLineArgs(0), Args.CommandLineArgs(1), Args.CommandLineArgs(2), Args.CommandLineArgs(3), Args.CommandLineArgs(4), Args.CommandLineArgs(5), Args.CommandLineArgs(6))
            Catch ex As Exception
                MsgBox("無法傳送簡訊" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Exit Sub
            End Try

            MsgBox(_result)


            ' Only the first line of the reply is logged as the status. For example, "發送成功" CRLF
            ' "id=7" logs "發送成功" with flag "1". A reply with no CRLF is logged whole. The success
            ' flag checks the full reply, not just that first line.
            _Len = _result.IndexOf(Chr(13) & Chr(10))
            If _Len < 0 Then _Len = _result.Length
            _SendLogRes = writeToSmsSendLog(Args.CommandLineArgs(3), Args.CommandLineArgs(2), Args.CommandLineArgs(6), _result.Substring(0, _Len), IIf(_result.Contains("發送成功"), "1", "0"))
            ' writeToSmsSendLog returns enum names as text, so success means the string
            ' "Successful".
            If _SendLogRes <> dbLogMsg.Successful.ToString Then
                Console.WriteLine("寫入簡訊登入檔失敗 : " & _SendLogRes, MsgBoxStyle.Critical)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Account, password, recipient and message are URL-encoded in the system default ANSI code
    ''' page; mobile, advdate and advtime go into the query unencoded, so they must already be
    ''' URL-safe.
    ''' </summary>
    Public Function SendSMS(ByVal account As String, ByVal password As String, ByVal recipient As String, ByVal mobile As String, _
                      ByVal advdate As String, ByVal advtime As String, ByVal message As String) As String

        Dim url As String = "http://sms.messaging.example/JRAdvSMSRecv.aspx?"
        Dim responseFromServer As String
        Dim reader As StreamReader

        Dim _httpWReq As HttpWebRequest
        Dim _WebRes As WebResponse
        Dim _WebResStream As Stream

        ' 將特殊字之 Unicode 找出來,再經由 Encode 重新計算新的值來取代
        message = HttpUtility.UrlEncode(message, _
                                      System.Text.Encoding.Default)
        recipient = HttpUtility.UrlEncode(recipient, _
                                      System.Text.Encoding.Default)
        account = HttpUtility.UrlEncode(account, System.Text.Encoding.Default)
        password = HttpUtility.UrlEncode(password, System.Text.Encoding.Default)
        url &= "acc=" & account & "&pw=" & password & "&rec=" & _
            recipient & "&mob=" & mobile & "&advdate=" & advdate & "&advtime=" & advtime & "&msg=" & message


        _httpWReq = DirectCast(WebRequest.Create(url), HttpWebRequest)

        ' GetResponse blocks until the reply arrives and throws a WebException on failure status
        ' codes, which reaches the Catch in Main.
        _WebRes = _httpWReq.GetResponse()

        _WebResStream = _WebRes.GetResponseStream()

        ' The reply is decoded with the same default code page used to encode the request.
        reader = New StreamReader(_WebResStream, System.Text.Encoding.Default)

        responseFromServer = reader.ReadToEnd()
        reader.Close()
        _WebRes.Close()

        ' Returns the trimmed text after the first "=". For example, "status= 發送成功 " gives "發送成功".
        ' With no "=", InStr gives 0, so Mid starts at 1 and the whole reply is returned.
        Return Mid(responseFromServer, InStr(responseFromServer, "=") + 1).Trim

    End Function


    Public Enum dbLogMsg
        UnableToConnectToDB = 0
        InsertError = 1
        Successful = 2
        UnknownError = 3
    End Enum
    ''' <summary>
    ''' Database failures come back as an enum name plus the exception message rather than being
    ''' thrown; the caller only compares the result to Successful.
    ''' </summary>
    Public Function writeToSmsSendLog(ByVal mobileNo As String, ByVal recipeint As String, ByVal msg As String, ByVal smsSendStatus1 As String, ByVal SmsSucc1 As Char) As String
        '** Write to Send SMS Log

        Dim _oleDbConnectSend As New OleDbConnection
        Dim _oleDbCmdSend As New OleDbCommand
        Dim _oleDbDrSend As OleDbDataReader
        Dim _logKey As String
        Dim _smsDate As String = functions.zeroPaddedDate()
        ' The time is built as zero-padded HH:mm:ss, so 9:05:07 becomes "09:05:07".
        Dim _smsTime As String = Hour(Now).ToString.PadLeft(2, "0") & ":" & Minute(Now).ToString.PadLeft(2, "0") & ":" & Second(Now).ToString.PadLeft(2, "0")
        Dim _Msg As String


        Using _oleDbConnectSend
            Try
                ' The Data Source is a folder. With the dBASE provider, each .dbf file in it acts
                ' as a table, so smsSendLog is the smsSendLog file in EduData.
                _oleDbConnectSend.ConnectionString = locdbf_cnstr(DbfPath & "\EduData\")
                _oleDbCmdSend.Connection = _oleDbConnectSend
            Catch ex As Exception
                _Msg = dbLogMsg.UnableToConnectToDB.ToString & " : " & ex.Message
                GoTo exit_function
            End Try

            Try
                If _oleDbCmdSend.Connection.State = ConnectionState.Closed Then
                    Try
                        _oleDbCmdSend.Connection.Open()
                    Catch ex As Exception
                        _Msg = dbLogMsg.UnknownError.ToString & "1 : " & ex.Message
                        GoTo exit_function
                    End Try
                End If

                '*** 取 log_key (yyyymmddxxxx) xxxx為四位數的序號,每天從1開始加
                '    最後一筆以降序排列
                _oleDbCmdSend.CommandText = "select * from smsSendLog where smsDate = '" & functions.zeroPaddedDate() & "' " & _
                                            "order by  smsLog_Key desc  "

                _oleDbDrSend = _oleDbCmdSend.ExecuteReader()
                If _oleDbDrSend.HasRows Then
                    _oleDbDrSend.Read()
                    ' The first column holds keys shaped yyyymmdd plus a four-digit sequence.
                    ' Sorting descending puts the day's highest key first, and Mid from 9 keeps
                    ' the sequence: yyyymmdd0041 gives "0041", which becomes 42.
                    _logKey = Mid(Trim(_oleDbDrSend.GetValue(0)), 9)
                    _logKey = Int(_logKey) + 1
                    ' Left-pads the sequence to four digits: "42" has length 2, so "00" is
                    ' prefixed, giving "0042".
                    _logKey = Mid("0000", 1, 4 - Len(_logKey.ToString)) & _logKey.ToString
                    _logKey = functions.zeroPaddedDate() & _logKey
                Else
                    ' No row for today yet, so the day's numbering starts at 0001.
                    _logKey = functions.zeroPaddedDate() & "0001"
                End If
                _oleDbDrSend.Close()

                _oleDbCmdSend.CommandText = "insert into smsSendLog (smsLog_Key , smsDate , smsTime , smsMob ," & _
                                            "smsRecpt ,smsMsg , smsStatus , smsSucc ) " & _
                                            "Values (? , ? , ? , ? , ? , ? , ? , ?)"
                ' OLE DB binds ? placeholders by position, not by name, so these Add calls must
                ' stay in the same order as the column list.
                _oleDbCmdSend.Parameters.AddWithValue("@smsLog_Key", If(_logKey, String.Empty))
                _oleDbCmdSend.Parameters.AddWithValue("@smsDate", If(_smsDate, String.Empty))
                _oleDbCmdSend.Parameters.AddWithValue("@smsTime", If(_smsTime, String.Empty))
                _oleDbCmdSend.Parameters.AddWithValue("@smsMob", If(mobileNo, String.Empty))
                _oleDbCmdSend.Parameters.AddWithValue("@smsRecpt", If(recipeint, String.Empty))
                _oleDbCmdSend.Parameters.AddWithValue("@smsMsg", If(msg, String.Empty))
                _oleDbCmdSend.Parameters.AddWithValue("@smsStatus", If(smsSendStatus1, String.Empty))
                _oleDbCmdSend.Parameters.AddWithValue("@smsSucc", CStr(SmsSucc1))
                ' If no row is reported as inserted, InsertError is returned without an exception.
                If _oleDbCmdSend.ExecuteNonQuery() < 1 Then
                    _Msg = dbLogMsg.InsertError.ToString
                    GoTo exit_function
                End If
                _Msg = dbLogMsg.Successful.ToString
                GoTo exit_function
            Catch ex As Exception
                _Msg = dbLogMsg.UnknownError.ToString & " : " & ex.Message
                GoTo exit_function
            End Try

        End Using
' Each GoTo that lands here leaves the Using block first, so the connection is disposed before the
' result is returned.
exit_function:
        Return _Msg
    End Function
    ''' <summary>
    ''' Builds a Jet 4.0 connection string; the dBASE IV extended property lets a directory of .dbf
    ''' files be opened as a database.
    ''' </summary>
    Public Function locdbf_cnstr(ByVal DatabaseName As String) As String
        '連線字串
        '要在最後加上 Extended Properties=dBASE IV 才能是 DBF file
        Return "Provider=Microsoft.Jet.OLEDB.4.0; OLE DB Services=-1 ; Extended Properties=dBASE IV;Data Source=" & DatabaseName & ";User ID=;Password="
    End Function

End Module
