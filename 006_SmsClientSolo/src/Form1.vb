''' <summary>
''' Sends one SMS described by the command-line arguments and records the outcome in two places.
''' Form1_Load parses the arguments, queues one smsStruct and starts SmsThreadProc, which calls
''' SendSMS. The worker reaches writeToSmsSendLog (a row in the smsSendLog table of an Access
''' database) and writetoGVD1 (a row in Form2's grid plus a tray balloon) through
''' Invoke/BeginInvoke, so both run on the UI thread. The log write runs first and synchronously
''' because its "1"/"0" result becomes the grid row's written-to-DB flag. Shorter argument lists are
''' read as the CHANGEIP or HELP commands or reported as a format error. Failures are appended to
''' TraceLog.Txt through a temporary TextWriterTraceListener and shown as balloon tips.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' The eight parameters match both writetoGVD1 and writeToSmsSendLog, so one eight-element
    ''' object array can be passed to either through Invoke or BeginInvoke.
    ''' </summary>
    Public Delegate Sub deleWriteToGrid(ByVal Mobile As String, ByVal smsRecipient As String, ByVal smsMsg As String, ByVal sDate As String, ByVal sTime As String, ByVal smsSendStat As String, ByVal IsSendSucc As String, ByVal IsWrittenToDB As String)
    Private WriteToGrid As New deleWriteToGrid(AddressOf writetoGVD1)

    Public Delegate Function deleWriteToAccess(ByVal Mobile As String, ByVal smsRecipient As String, ByVal smsMsg As String, ByVal sDate As String, ByVal sTime As String, ByVal smsSendStat As String, ByVal IsSendSucc As String, ByVal IsWrittenToDB As String) As String
    Dim WriteToAccess As New deleWriteToAccess(AddressOf writeToSmsSendLog)

    ''' <summary>
    ''' Holds smsStruct items. Form1_Load fills it before SmsThread starts, and only the worker
    ''' dequeues.
    ''' </summary>
    Public smsMsgQ As New Queue
    Public SmsThread As Threading.Thread

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The OleDb fields stay Nothing until the first log write, so the Close calls can throw
        ' and are skipped instead.
        On Error Resume Next
        Accesssqlcmd.Connection.Close()
        Accesssqlcn.Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Takes the parent of the working directory, e.g. C:\a\b gives C:\a.
        DbfPath = IO.Path.GetDirectoryName(IO.Directory.GetCurrentDirectory)
        ' Shown before the argument parsing because every outcome below reports through Form2's
        ' NotifyIcon or grid.
        Form2.Show()
        Form2.WindowState = FormWindowState.Minimized


        ' The thread is only created here. It starts only on the path with five or more arguments.
        SmsThread = New Threading.Thread(New System.Threading.ThreadStart(AddressOf SmsThreadProc))

        Try
            Dim i As Integer
            Dim objConsoleApp As New Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase
            Dim sMsg As String

            Dim smsmsg1 As smsStruct

            sMsg = ""

            ' A send needs account, password, recipient, mobile and at least one message word, so
            ' fewer than five arguments can only be a command or an error.
            If objConsoleApp.CommandLineArgs.Count < 5 Then
                If objConsoleApp.CommandLineArgs.Count > 0 Then
                    Select Case objConsoleApp.CommandLineArgs.Item(0).ToUpper
                        Case "CHANGEIP"
                            If objConsoleApp.CommandLineArgs.Count = 2 Then

                                ' CInt throws on non-numeric text, which lands in the outer Catch.
                                ' Numbers other than 1 or 2 leave both settings as they were, yet
                                ' they are still saved and reported as a success.
                                Select Case CInt(objConsoleApp.CommandLineArgs.Item(1))
                                    Case 1
                                        My.Settings.WebAddress = "sms-gateway.example"
                                        My.Settings.pingAddress = "sms-gateway.example"
                                    Case 2
                                        My.Settings.WebAddress = "203.0.113.228:2001"
                                        My.Settings.pingAddress = "203.0.113.228"
                                End Select
                                My.Settings.Save()
                                Form2.NotifyIcon1.ShowBalloonTip(10000, "設定成功", "目前的 Web Address = '" & My.Settings.WebAddress & "' , Ping Address = '" & My.Settings.pingAddress & "'", ToolTipIcon.Info)
                            Else
                                Form2.NotifyIcon1.ShowBalloonTip(10000, "設定 失敗", "Format : smsclient CHANGEIP Webaddress PingAddress", ToolTipIcon.[Error])
                            End If
                            ' Both CHANGEIP outcomes end here, so neither reaches the format-error
                            ' handling below.
                            Exit Sub
                        Case "HELP"
                            Form2.NotifyIcon1.ShowBalloonTip(50000, "Help", "1. To change Web Address : smsclient changeip 1or2. (1 = sms-gateway.example , 2 = 228 )", ToolTipIcon.Info)
                            Exit Sub

                    End Select
                End If

                sMsg = "指令用法 -" + vbCr
                sMsg += "SendSMS [account] [password] [recipient] [mobile] [message]" + vbCr
                sMsg += vbCr
                sMsg += "參數說明" + vbCr
                sMsg += "account  : 帳號" + vbCr
                sMsg += "password : 密碼" + vbCr
                sMsg += "recipient: 接收人姓名" + vbCr
                sMsg += "mobile   : 行動電話 10碼" + vbCr
                sMsg += "message  : 訊息內容" + vbCr
                Form2.NotifyIcon1.ShowBalloonTip(10000, "傳送簡訊失敗", "簡訊格式錯誤", ToolTipIcon.[Error])
                With Now
                    ' Pads the date to yyyyMMdd and the time to HH:mm:ss, e.g. month 3 becomes
                    ' "03" and second 7 becomes "07". Mobile, recipient and message are logged
                    ' empty with both flags "0".
                    writeToSmsSendLog("", "", "", .Year & .Month.ToString.PadLeft(2, "0") & .Day.ToString.PadLeft(2, "0"), .Hour.ToString.PadLeft(2, "0") & ":" & .Minute.ToString.PadLeft(2, "0") & ":" & .Second.ToString.PadLeft(2, "0"), "簡訊格式錯誤", "0", "0")
                End With
                ' Routes into the outer Catch, which adds a TraceLog.Txt entry and a second
                ' balloon.
                Throw New Exception("簡訊格式錯誤")
            Else
                sMsg = ""
                ' Arguments from index 4 on are joined with single spaces, so an unquoted message
                ' split into "see", "you", "soon" becomes "see you soon". Trim drops the space put
                ' before the first word.
                For i = 4 To objConsoleApp.CommandLineArgs.Count - 1
                    sMsg += " " + objConsoleApp.CommandLineArgs.Item(i)
                Next
                sMsg = sMsg.Trim

                smsmsg1 = New smsStruct
                smsmsg1.userAcct = objConsoleApp.CommandLineArgs.Item(0)
                smsmsg1.userPwd = objConsoleApp.CommandLineArgs.Item(1)
                smsmsg1.recipient = objConsoleApp.CommandLineArgs.Item(2)
                smsmsg1.mobileNo = objConsoleApp.CommandLineArgs.Item(3)
                smsmsg1.smsMsg = sMsg
                smsMsgQ.Enqueue(smsmsg1)

                ' The worker starts before the ping. A failed ping therefore adds a log row and a
                ' trace entry but does not stop the queued send.
                SmsThread.Start()

                If My.Computer.Network.Ping(My.Settings.pingAddress) = False Then
                    With Now
                        writeToSmsSendLog(objConsoleApp.CommandLineArgs.Item(3), objConsoleApp.CommandLineArgs.Item(2), sMsg, .Year & .Month.ToString.PadLeft(2, "0") & .Day.ToString.PadLeft(2, "0"), .Hour.ToString.PadLeft(2, "0") & ":" & .Minute.ToString.PadLeft(2, "0") & ":" & .Second.ToString.PadLeft(2, "0"), "請確認網路是否正常", "0", "0")
                    End With
                    Throw New Exception("無法傳送簡訊" & vbCr & vbLf & "請確認網路是否正常(" & My.Settings.pingAddress & ")")
                End If
            End If


        Catch ex As Exception
            ' A relative path, so the trace goes to the working directory and is appended to any
            ' earlier content. If the file cannot be opened, only the balloon is shown.
            Dim traceFile As IO.StreamWriter
            Try
                traceFile = New IO.StreamWriter("TraceLog.Txt", True)
            Catch exc As Exception
                Form2.NotifyIcon1.ShowBalloonTip(10000, "傳送簡訊失敗 : ", ex.Message, ToolTipIcon.[Error])
                Exit Sub
            End Try

            Dim myTextListener As New TextWriterTraceListener(traceFile)


            Try

                Trace.Listeners.Add(myTextListener)
                Trace.WriteLine("***************" & Now.ToString() & "***************")
                Trace.Flush()
                Trace.WriteLine(ex.Message)
                Trace.Flush()
                ' Argument 1 is written as one asterisk per character, e.g. "abc1" becomes "****",
                ' while the others appear as given. Substring(1) removes the leading space of the
                ' first Append.
                If My.Application.CommandLineArgs.Count > 2 Then
                    Dim str As New System.Text.StringBuilder
                    str.Append(" " & My.Application.CommandLineArgs(0) & " ")

                    For Each ch In My.Application.CommandLineArgs(1)
                        str.Append("*")
                    Next

                    str.Append(" ")
                    For i = 2 To My.Application.CommandLineArgs.Count - 1
                        str.Append(" " & My.Application.CommandLineArgs(i))
                    Next

                    Trace.WriteLine("Command Line Argument : " & str.ToString.Substring(1))
                    Trace.Flush()
                End If
                Trace.WriteLine("******************************" & vbCr & vbLf & vbCr & vbLf)
                Trace.Flush()

            Catch eq As Exception
                Form2.NotifyIcon1.ShowBalloonTip(10000, "傳送簡訊失敗", eq.Message, ToolTipIcon.[Error])
                Exit Sub
            Finally
                ' Runs even after the Exit Sub above, so the listener never stays registered on a
                ' closed file.
                Trace.Listeners.Remove(myTextListener)
                myTextListener.Close()
                traceFile.Close()
            End Try
            Form2.NotifyIcon1.ShowBalloonTip(10000, "傳送簡訊失敗", ex.Message, ToolTipIcon.[Error])

        End Try
    End Sub

    ''' <summary>
    ''' Runs on SmsThread and drains smsMsgQ one item at a time, with one-second pauses. Each item
    ''' gets exactly one log attempt and, unless SendSMS throws, one grid row.
    ''' </summary>
    Public Sub SmsThreadProc()

        Dim retMsg As String = ""
        Dim smsMsg1 As smsStruct


        Dim writedbfargs(7) As Object
        ' The eight slots follow the delegate parameter order. Slot 7 becomes the log write's
        ' result, "1" only when the row reached sms.mdb.

        Do While smsMsgQ.Count >= 1

            smsMsg1 = smsMsgQ.Dequeue

            Try
                ' The reply's first line is treated as the send status below.
                retMsg = SendSMS(smsMsg1.userAcct, smsMsg1.userPwd, smsMsg1.recipient, smsMsg1.mobileNo, smsMsg1.smsMsg)

            Catch ex As Exception
                With Now
                    ' Invoke blocks until the UI thread has written the row. Left caps the logged
                    ' status at the first 25 characters of the exception text.
                    Me.Invoke(WriteToAccess, New Object() {smsMsg1.mobileNo, smsMsg1.recipient, smsMsg1.smsMsg, .Year & .Month.ToString.PadLeft(2, "0") & .Day.ToString.PadLeft(2, "0"), .Hour.ToString.PadLeft(2, "0") & ":" & .Minute.ToString.PadLeft(2, "0") & ":" & .Second.ToString.PadLeft(2, "0"), Microsoft.VisualBasic.Left(ex.Message, 25), "0", "0"})
                End With
                ' Form2's default instance is per thread, so the balloon is shown from the UI thread.
                Me.Invoke(New MethodInvoker(Sub() Form2.NotifyIcon1.ShowBalloonTip(10000, "傳送簡訊失敗", ex.Message, ToolTipIcon.[Error])))
                ' The pause and Continue keep one failed send from ending the loop, so later
                ' queued items are still tried.
                Threading.Thread.Sleep(1000)
                Continue Do
            End Try

            Dim crPos As Int16 = retMsg.IndexOf(vbCrLf)
            ' IndexOf gives -1 when there is no break and 0 when the reply starts with one. Both
            ' cases fall under the < 1 test, so a reply starting with vbCrLf is also kept whole
            ' and an empty reply gives "".
            If crPos < 1 Then crPos = retMsg.Length + 1
            writedbfargs(0) = smsMsg1.mobileNo
            writedbfargs(1) = smsMsg1.recipient
            writedbfargs(2) = smsMsg1.smsMsg
            writedbfargs(3) = functions.zeroPaddedDate()
            writedbfargs(4) = functions.zeropaddedTime()
            ' With vbCrLf at index 1 or later it keeps the text before the break minus its last
            ' character, so "OK!" & vbCrLf gives "OK"; a reply without one is kept whole.
            writedbfargs(5) = retMsg.Substring(0, crPos - 1)
            ' The success flag depends only on whether the status line contains "成功".
            writedbfargs(6) = IIf(CStr(writedbfargs(5)).Contains("成功"), "1", "0")

            ' Synchronous, so the "1"/"0" from writeToSmsSendLog is in slot 7 before the same
            ' array is queued for the grid.
            writedbfargs(7) = Me.Invoke(WriteToAccess, writedbfargs)
            ' BeginInvoke returns at once. The grid row and its balloon are added when the UI
            ' thread processes the call.
            Me.BeginInvoke(WriteToGrid, writedbfargs)
            Threading.Thread.Sleep(1000)

        Loop

    End Sub

    ''' <summary>
    ''' Runs on the UI thread and appends one row per result to Form2's first DataSet table. The
    ''' column names used below must exist in that table.
    ''' </summary>
    Public Sub writetoGVD1(ByVal Mobile As String, ByVal smsRecipient As String, ByVal smsMsg As String, ByVal sDate As String, ByVal sTime As String, ByVal smsSendStat As String, ByVal IsSendSucc As String, ByVal IsWrittenToDB As String)

        Dim dRow As DataRow = Form2.DataSet1.Tables(0).NewRow

        ' White when sent and logged, yellow when only sent, gold when only logged, red when
        ' neither. The color is set on the grid's default cell style, so it applies to every row
        ' and reflects the latest result.
        If IsSendSucc = "1" And IsWrittenToDB = "1" Then
            Form2.DataGridView1.DefaultCellStyle.BackColor = Color.White
        ElseIf IsSendSucc = "1" Then
            Form2.DataGridView1.DefaultCellStyle.BackColor = Color.Yellow
        ElseIf IsWrittenToDB = "1" Then
            Form2.DataGridView1.DefaultCellStyle.BackColor = Color.Gold
        Else
            Form2.DataGridView1.DefaultCellStyle.BackColor = Color.Red
        End If


        dRow("recName") = smsRecipient
        dRow("SendStatus") = smsSendStat
        dRow("smsdate") = sDate
        dRow("smsTime") = sTime
        dRow("smsMsg") = smsMsg
        dRow("smsSucc") = IsSendSucc
        dRow("mobileNo") = Mobile
        dRow("writtenToDBF") = IsWrittenToDB
        Form2.DataSet1.Tables(0).Rows.Add(dRow)
        Form2.DataGridView1.Update()

        ' Shows the raw status text as the balloon body.
        Form2.NotifyIcon1.ShowBalloonTip(10000, "簡訊 發送結果", smsSendStat, ToolTipIcon.Info)

    End Sub

    ''' <summary>
    ''' Replaced on every writeToSmsSendLog call. Form1_FormClosed closes whichever pair was created
    ''' last.
    ''' </summary>
    Dim Accesssqlcn As OleDb.OleDbConnection
    Dim Accesssqlcmd As OleDb.OleDbCommand

    ''' <summary>
    ''' Picks the database file, inserts one smsSendLog row and returns "1" only when the insert
    ''' ran. Any failure is traced to TraceLog.Txt, shown as a balloon and returns "0".
    ''' </summary>
    Public Function writeToSmsSendLog(ByVal Mobile As String, ByVal smsRecipient As String, ByVal smsMsg As String, ByVal sDate As String, ByVal sTime As String, ByVal smsSendStat As String, ByVal IsSendSucc As String, ByVal IsWrittenToDB As String) As String
        Accesssqlcn = New OleDb.OleDbConnection
        Accesssqlcmd = New OleDb.OleDbCommand
        Try

            ' Looks under AccessDBRoot first and then at the fixed C: path. Only one of the two is
            ' used, and the error text names only the C: path.
            If My.Computer.FileSystem.FileExists(My.Settings.AccessDBRoot + "\VD20\Education05\EduData\sms.mdb") Then
                Accesssqlcn.ConnectionString = locAccess_cnstr(My.Settings.AccessDBRoot + "\VD20\Education05\EduData\sms.mdb")
            ElseIf My.Computer.FileSystem.FileExists("C:\VD20\Education05\EduData\sms.mdb") Then
                Accesssqlcn.ConnectionString = locAccess_cnstr("C:\VD20\Education05\EduData\sms.mdb")
            Else
                ' Lands in the Catch below, which traces the data and returns "0" without trying
                ' the insert.
                Throw New Exception("資料庫路徑錯誤 ：'C:\VD20\Education05\EduData\sms.mdb'" & vbCr & vbLf)
            End If

        Catch ex As Exception
            Dim traceFile As IO.StreamWriter
            Try
                traceFile = New IO.StreamWriter("TraceLog.Txt", True)
            Catch exc As Exception
                Form2.NotifyIcon1.ShowBalloonTip(10000, "寫入資料庫時發生錯誤", ex.Message, ToolTipIcon.[Error])
                ' "1" is returned only after a successful insert.
                Return "0"
            End Try

            Dim myTextListener As New TextWriterTraceListener(traceFile)
            Try

                Trace.Listeners.Add(myTextListener)
                Trace.WriteLine("***************" & Now.ToString() & "***************")
                Trace.Flush()
                Trace.WriteLine(ex.Message)
                Trace.Flush()

                ' Keeps the row that did not reach the database in the trace file, apart from the
                ' written-to-DB flag.
                Trace.WriteLine("Data To Write : Recipient = '" & smsRecipient & "' , Mobile = '" & Mobile & "' , Message = '" & smsMsg & "', SmsSend Status = '" & smsSendStat & "', Is Successful = '" & IsSendSucc & "',  Date = '" & sDate & "' , Time = '" & sTime & "'")
                Trace.Flush()

                Trace.WriteLine("******************************" & vbCr & vbLf & vbCr & vbLf)
                Trace.Flush()
            Catch exq As Exception
                Form2.NotifyIcon1.ShowBalloonTip(10000, "寫入資料庫時發生錯誤", exq.Message, ToolTipIcon.[Error])
                Return "0"
            Finally
                Trace.Listeners.Remove(myTextListener)
                traceFile.Close()
            End Try
            Form2.NotifyIcon1.ShowBalloonTip(10000, "寫入資料庫時發生錯誤", ex.Message, ToolTipIcon.[Error])
            Return "0"

        End Try


        Try

            Accesssqlcmd.Connection = Accesssqlcn
            ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls must
            ' stay in the same order as the column list.
            Accesssqlcmd.CommandText = "insert into smsSendLog (recipient1 , mobile_no , Message1 ,send_Stat , IsSendSucc , date1 , time1 ) Values (?,?,?,?,?,?,?)"
            ' If(x, "") stores an empty string in place of Nothing, so Nothing never reaches the
            ' insert.
            Accesssqlcmd.Parameters.AddWithValue("@recipient1", If(smsRecipient, ""))
            Accesssqlcmd.Parameters.AddWithValue("@mobile_no", If(Mobile, ""))
            Accesssqlcmd.Parameters.AddWithValue("@Message1", If(smsMsg, ""))
            Accesssqlcmd.Parameters.AddWithValue("@send_Stat", If(smsSendStat, ""))
            Accesssqlcmd.Parameters.AddWithValue("@IsSendSucc", If(IsSendSucc, ""))
            Accesssqlcmd.Parameters.AddWithValue("@date1", If(sDate, ""))
            Accesssqlcmd.Parameters.AddWithValue("@time1", If(sTime, ""))
            Accesssqlcmd.Connection.Open()

            Accesssqlcmd.ExecuteNonQuery()

            ' The Finally below still runs and closes the connection before the "1" reaches the
            ' caller.
            Return "1"

        Catch ex As Exception
            Dim traceFile As IO.StreamWriter

            Try
                traceFile = New IO.StreamWriter("TraceLog.Txt", True)
            Catch exc As Exception
                Form2.NotifyIcon1.ShowBalloonTip(10000, "寫入資料庫時發生錯誤", ex.Message, ToolTipIcon.[Error])
                Return "0"
            End Try

            Dim myTextListener As New TextWriterTraceListener(traceFile)

            Try

                Trace.Listeners.Add(myTextListener)
                Trace.WriteLine("***************" & Now.ToString() & "***************")
                Trace.Flush()
                Trace.WriteLine(ex.Message)
                Trace.Flush()
                Trace.WriteLine("Data To Write : Recipient = '" & smsRecipient & "' , Mobile = '" & Mobile & "' , Message = '" & smsMsg & "', SmsSend Status = '" & smsSendStat & "', Is Successful = '" & IsSendSucc & "',  Date = '" & sDate & "' , Time = '" & sTime & "'")
                Trace.Flush()

                Trace.WriteLine("*************End*****************" & vbCr & vbLf & vbCr & vbLf)
                Trace.Flush()
            Catch exq As Exception
                ' Unlike the other trace blocks, a failure here is thrown to the caller instead of
                ' returning "0". On the worker it surfaces through Invoke.
                Throw New Exception(exq.Message)
            Finally
                Trace.Listeners.Remove(myTextListener)
                myTextListener.Close()
                traceFile.Close()
            End Try
            Form2.NotifyIcon1.ShowBalloonTip(10000, "寫入資料庫時發生錯誤", ex.Message, ToolTipIcon.[Error])
            Return "0"

        Finally
            ' Closes the connection on both the success and the failure path, so each call leaves
            ' it closed.
            If Accesssqlcmd.Connection.State <> ConnectionState.Closed Then
                Accesssqlcmd.Connection.Close()
            End If
        End Try


    End Function

    ''' <summary>
    ''' One send request as read from the command line: account, password, recipient name, mobile
    ''' number and message text.
    ''' </summary>
    Public Structure smsStruct
        Public userAcct As String
        Public userPwd As String
        Public recipient As String
        Public mobileNo As String
        Public smsMsg As String
    End Structure

End Class
