' Sends one SMS described by seven command-line arguments and records the outcome. Load packs the
' arguments into an smsStruct, queues it and starts a worker thread; SmsThreadProc sends each
' queued item through SendSMS and passes the trimmed result back to the UI thread, where
' writetoGVD1 appends a row to Form2's first DataSet table. writeToSmsSendLog copies those rows
' into the smsSendLog table over OleDb, flags each written row, then drops flagged rows from the
' front. The OleDb connection and command are form fields, which FormClosed also closes.
Imports System.Web
Public Class Form1
    ''' <summary>
    ''' Used as the BeginInvoke target in SmsThreadProc, so its signature must match the six-element
    ''' array built there, in order.
    ''' </summary>
    Private WriteToGrid As deleWriteToGrid = AddressOf writetoGVD1 ' Delegate object
    Delegate Sub deleWriteToGrid(ByVal Mobile As String, _
                   ByVal smsRecipient As String, _
                   ByVal advdate As String, _
                   ByVal advtime As String, _
                   ByVal smsMsg As String, _
                   ByVal smsSendStat As String)
    Delegate Sub deleWriteToDBF()

    ''' <summary>
    ''' Field order follows command-line argument positions 0 to 6 as read in Form1_Load.
    ''' </summary>
    Structure smsStruct
        Dim userAcct As String
        Dim userPwd As String
        Dim recipient As String
        Dim mobileNo As String
        Dim advdate As String
        Dim advtime As String
        Dim smsMsg As String
    End Structure

    ''' <summary>
    ''' Non-generic queue holding boxed smsStruct values. Load fills it before the worker thread
    ''' starts, and only the worker dequeues.
    ''' </summary>
    Public smsMsgQ As New Collections.Queue

    Public SmsThread As System.Threading.Thread


    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Lets the form close even when writeToSmsSendLog never created these objects and the
        ' Close calls throw.
        On Error Resume Next
        dbfsqlcmd.Connection.Close()
        dbfsqlcn.Close()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form2.Show()
        Form2.WindowState = FormWindowState.Minimized
        'do not show this Form
        Try
            ' A failed ping leaves Load without queuing anything, so no send happens. An exception
            ' from the ping instead ends the whole process.
            If (My.Computer.Network.Ping("sms.example") = False) Then
                MsgBox("無法傳送簡訊" + vbCrLf + _
                       "請確認網路是否正常", _
                       MsgBoxStyle.Critical)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Exception : 無法傳送簡訊" + vbCrLf + _
                  "請確認網路是否正常", _
            MsgBoxStyle.Critical)
            End
        End Try


        ' Parent of the working directory, e.g. C:\App\bin gives C:\App. writeToSmsSendLog appends
        ' \EduData\ to it.
        DbfPath = IO.Path.GetDirectoryName(System.IO.Directory.GetCurrentDirectory)

        Dim cmdArgs As New Microsoft.VisualBasic.ApplicationServices.ConsoleApplicationBase
        ' Anything other than exactly seven arguments shows usage and closes, so a message
        ' containing spaces must be passed as one quoted argument.
        If (cmdArgs.CommandLineArgs.Count <> 7) Then
            ' SendSMS [account] [password] [recipient] [mobile] [advdate] [advtime] [message]
            Dim instructionText As String
            instructionText = "指令用法 -" + vbCr
            instructionText += "SendSMS [account] [password] [recipient] [mobile] [Date] [Time] [message]" + vbCr
            instructionText += vbCr
            instructionText += "參數說明" + vbCr
            instructionText += "account  : 帳號" + vbCr
            instructionText += "password : 密碼" + vbCr
            instructionText += "recipient: 接收人姓名" + vbCr
            instructionText += "mobile   : 行動電話 10碼" + vbCr
            instructionText += "advdate  : 預設日期 (YYYYDDMM eg: 20100123)" + vbCr
            instructionText += "advtime  : 預設時間 (HH eg: 01)" + vbCr
            instructionText += "message  : 訊息內容" + vbCr


            MsgBox(instructionText)
            Me.Close()
            Exit Sub
        End If
        Dim smsSendCmd As Form1.smsStruct
        smsSendCmd.userAcct = cmdArgs.CommandLineArgs(0)
        smsSendCmd.userPwd = cmdArgs.CommandLineArgs(1)
        smsSendCmd.recipient = cmdArgs.CommandLineArgs(2)
        smsSendCmd.mobileNo = cmdArgs.CommandLineArgs(3)
        smsSendCmd.advdate = cmdArgs.CommandLineArgs(4)
        smsSendCmd.advtime = cmdArgs.CommandLineArgs(5)
        smsSendCmd.smsMsg = cmdArgs.CommandLineArgs(6)

        ' The item is queued before the thread starts, so the worker's loop finds it on its first
        ' check.
        smsMsgQ.Enqueue(smsSendCmd)
        SmsThread = New System.Threading.Thread(AddressOf SmsThreadProc)
        SmsThread.Start()


    End Sub


    '====================================================================
    'sub same as each thread.
    '
    '====================================================================
    Sub SmsThreadProc()

        ' Six slots, indices 0 to 5, one per deleWriteToGrid parameter.
        Dim PropertyValues(5) As Object
        ' With the single item from Load this loop runs once. It ends as soon as the queue is
        ' empty.
        While (smsMsgQ.Count >= 1)
            Dim smsSend As smsStruct = smsMsgQ.Dequeue
            Dim smsSendStat As String
            smsSendStat = SendSMS(smsSend.userAcct, _
                                  smsSend.userPwd, _
                                  smsSend.recipient, _
                                  smsSend.mobileNo, _
                                  smsSend.advdate, _
                                  smsSend.advtime, _
                                  smsSend.smsMsg)
            ' Only the first line of the result is kept: "OK" + vbCrLf + "123" gives "OK"; with no
            ' line break the whole string is used.
            Dim crPos As Int16 = smsSendStat.IndexOf(vbCrLf)
            PropertyValues(0) = smsSend.mobileNo
            PropertyValues(1) = smsSend.recipient
            PropertyValues(2) = smsSend.advdate
            PropertyValues(3) = smsSend.advtime
            PropertyValues(4) = smsSend.smsMsg
            If (crPos < 0) Then
                PropertyValues(5) = smsSendStat
            Else
                PropertyValues(5) = smsSendStat.Substring(0, crPos)
            End If


            ' The six array entries map in order to the parameters of deleWriteToGrid. BeginInvoke
            ' queues writetoGVD1 on the UI thread, since this worker thread must not touch Form2's
            ' controls.
            Me.BeginInvoke(WriteToGrid, PropertyValues)
            ' Waits one second after each send before checking the queue again.
            System.Threading.Thread.Sleep(1000)
        End While

    End Sub

    Sub writetoGVD1(ByVal Mobile As String, _
                         ByVal smsRecipient As String, _
                        ByVal advdate As String, _
                        ByVal advtime As String, _
                        ByVal smsMsg As String, _
                        ByVal smsSendStat As String)
        Try
            Dim tmpData As DataRow = Form2.DataSet1.Tables(0).NewRow
            Dim smsSucc As String = "0"
            ' Success means the status text contains 成功. The back colour is set on the whole
            ' grid's default style, so it reflects only the latest result.
            If (smsSendStat.Contains("成功")) Then
                smsSucc = "1"
                Form2.DataGridView1.DefaultCellStyle.BackColor = Color.White
            Else
                smsSucc = "0"
                Form2.DataGridView1.DefaultCellStyle.BackColor = Color.Gold
            End If
            Dim smsdate As String = functions.zeroPaddedDate()
            Dim smsTime As String = functions.zeropaddedTime()
            tmpData("recName") = smsRecipient
            tmpData("SendStatus") = smsSendStat
            tmpData("smsdate") = smsdate
            tmpData("smsTime") = smsTime
            ' Takes the time characters at positions 0-1, 3-4 and 6-7, skipping separators at 2
            ' and 5, then drops the first two characters. Example: date "20100123" and time
            ' "09:05:07" give "20100123090507", then "100123090507".
            tmpData("smsSNo") = (smsdate + _
                                 smsTime.Substring(0, 2) + _
                                 smsTime.Substring(3, 2) + _
                                 smsTime.Substring(6, 2)).Substring(2)
            tmpData("smsMsg") = smsMsg
            tmpData("smsSucc") = smsSucc
            tmpData("mobileNo") = Mobile
            tmpData("advdate") = advdate
            tmpData("advtime") = advtime
            ' "0" means not yet logged. writeToSmsSendLog sets it to "1" only after a successful
            ' insert.
            tmpData("writtenToDBF") = "0"
            Form2.DataSet1.Tables(0).Rows.Add(tmpData)
            Form2.DataGridView1.Update()
            ' The balloon appears only on failure, with a 10000 ms timeout.
            If (smsSucc = "0") Then
                Form2.NotifyIcon1.ShowBalloonTip(10000, _
                                                "簡訊 發送結果", _
                                                smsSendStat, _
                                                ToolTipIcon.Info)
            End If
        Catch ex As Exception
            ' Any failure here is written only to debug output, and the row is not added.
            Debug.WriteLine(ex.Message)
        End Try

    End Sub

    Dim dbfsqlcn As OleDb.OleDbConnection
    Dim dbfsqlcmd As OleDb.OleDbCommand
    Sub writeToSmsSendLog()
        ' An empty table returns before any connection or command is created.
        If (Form2.DataSet1.Tables(0).Rows.Count <= 0) Then
            Exit Sub
        End If

        dbfsqlcn = New OleDb.OleDbConnection
        dbfsqlcmd = New OleDb.OleDbCommand
        Try
            dbfsqlcn.ConnectionString = locdbf_cnstr(DbfPath + "\EduData\")
            dbfsqlcmd.Connection = dbfsqlcn

        Catch ex As Exception
        End Try


        ' Each row gets its own insert. A row whose insert fails keeps writtenToDBF "0" and the
        ' loop moves on.
        For i As Integer = 0 To Form2.DataSet1.Tables(0).Rows.Count - 1
            Dim smsSNo As String
            Dim smsDate As String
            Dim smsTime As String
            Dim MobileNo As String
            Dim recipient As String
            Dim smsMsg As String
            Dim sendStatus As String
            Dim smsSucc As String
            Try
                smsSNo = (Form2.DataSet1.Tables(0).Rows(i)("smsSNo"))
                smsDate = (Form2.DataSet1.Tables(0).Rows(i)("smsDate"))
                smsTime = (Form2.DataSet1.Tables(0).Rows(i)("smsTime"))
                MobileNo = (Form2.DataSet1.Tables(0).Rows(i)("mobileNo"))
                recipient = (Form2.DataSet1.Tables(0).Rows(i)("recName"))
                smsMsg = (Form2.DataSet1.Tables(0).Rows(i)("smsMsg"))
                sendStatus = (Form2.DataSet1.Tables(0).Rows(i)("SendStatus"))
                smsSucc = (Form2.DataSet1.Tables(0).Rows(i)("smsSucc"))
                ' OleDb binds ? placeholders by position, not by the @ names, so the AddWithValue
                ' calls must follow the column order.
                dbfsqlcmd.CommandText = "insert into smsSendLog(smsLog_Key , smsDate , smsTime , smsMob ,smsRecpt ,smsMsg , smsStatus , smsSucc ) Values (?, ?, ?, ?, ?, ?, ?, ?)"
                ' The command is reused, so the previous row's parameters are cleared first.
                dbfsqlcmd.Parameters.Clear()
                dbfsqlcmd.Parameters.AddWithValue("@smsLog_Key", smsSNo)
                dbfsqlcmd.Parameters.AddWithValue("@smsDate", smsDate)
                dbfsqlcmd.Parameters.AddWithValue("@smsTime", smsTime)
                dbfsqlcmd.Parameters.AddWithValue("@smsMob", MobileNo)
                dbfsqlcmd.Parameters.AddWithValue("@smsRecpt", recipient)
                dbfsqlcmd.Parameters.AddWithValue("@smsMsg", smsMsg)
                dbfsqlcmd.Parameters.AddWithValue("@smsStatus", sendStatus)
                dbfsqlcmd.Parameters.AddWithValue("@smsSucc", smsSucc)
                dbfsqlcmd.Connection.Open()
                dbfsqlcmd.ExecuteNonQuery()
                Form2.DataSet1.Tables(0).Rows(i)("writtenToDBF") = "1"
            Catch ex As Exception
                MsgBox("Error While writing to DBF" + ex.Message + vbCrLf + ex.StackTrace)
            Finally
                ' The connection is opened and closed for every row. Finally closes it even when
                ' the insert failed.
                dbfsqlcmd.Connection.Close()
                dbfsqlcn.Close()
                GC.Collect()
            End Try


        Next
        'FOR THE HECK OF IT
        While ((Form2.DataSet1.Tables(0).Rows.Count > 0) AndAlso _
                (Form2.DataSet1.Tables(0).Rows(0).Item("writtenToDBF") = "1"))
            Try
                Form2.DataSet1.Tables(0).Rows.RemoveAt(0)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End While
    End Sub



End Class
