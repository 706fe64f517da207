' Collects attendance card reads from one of several sensor types chosen by the sensorType setting
' and stores each read as a row in the CARDDATA dBASE table through dbfsqlcmd. One serial reader
' sends text lines on SerialPort1, another is polled with a fixed frame on SPort_BlackYoYo, and
' two network terminals are polled by timers through sf6000 and St680Terminal. Serial reads pass
' through writeToTextBox1 into TextBox1, whose TextChanged handler inserts one row. Terminal reads
' are written in batches by St6000WriteToDBF and St680WriteToDBF, which also append to a backup
' text file. Timer1 keeps the clock label used as the card time and fires the scheduled restart;
' closing the form or editing restart times requires the password held in the sysPwd table behind
' the second connection.
Imports System.IO.Ports
Imports System.Threading
Public Class form1
    ''' <summary>
    ''' Runs ThreadSubOpenSimpleAttendanceForm, which keeps relaunching the external program; it is
    ''' aborted when the form closes.
    ''' </summary>
    Dim ThreadSimpleAttendanceForm As Threading.Thread
    ''' <summary>
    ''' Filled in Form1_Load before the thread starts, because the thread passes it to Process.Start
    ''' on its first pass.
    ''' </summary>
    Dim PInfo As System.Diagnostics.ProcessStartInfo
    ''' <summary>
    ''' Holds the process most recently started by the background thread; FormClosed reads it to
    ''' close that program's window.
    ''' </summary>
    Dim P As System.Diagnostics.Process
    ''' <summary>
    ''' Backup text file that both batch writers open in append mode and write one line per stored
    ''' record to.
    ''' </summary>
    Const AttandanceSecondaryBackUp = "C:\VD20\EDUCATION05\EDUDATA\ATTSecondary"

    ''' <summary>
    ''' On Error Resume Next lets every later cleanup step run even if an earlier one fails, for
    ''' instance when no process was ever started and P is Nothing.
    ''' </summary>
    Private Sub form1_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The thread is stopped before the external window is closed, so its loop cannot start the
        ' program again once it exits.
        ThreadSimpleAttendanceForm.Abort()
        If P.HasExited = False Then P.CloseMainWindow()
        ' Only the sensor type in use has its port or terminal connection released here;
        ' SerialPort1 is closed in FormClosing instead.
        Select Case My.Settings.sensorType.ToUpper
            Case MyClass1.SensorType.PRL578_YOYO.ToString
                SPort_BlackYoYo.Close()
            Case "SF1000T"
                sf6000.CloseAllComm()
            Case "ST680"
                St680Terminal.CloseAllComm()
        End Select
    End Sub
    ''' <summary>
    ''' Split treats each listed character as a line end, so repeated entries change nothing: "1234"
    ''' CR LF "5678" CR LF yields "1234" and "5678" once empty pieces are removed.
    ''' </summary>
    Dim seperator() As Char = {ControlChars.Cr, ControlChars.Cr, ControlChars.Cr, ControlChars.Lf}
    ''' <summary>
    ''' Built once and used by writeToTextBox1 to run writeToTextBox1sub on the UI thread.
    ''' </summary>
    Dim setText As New SetTextCallback(AddressOf Me.writeToTextBox1sub)
    ''' <summary>
    ''' History buffers that ReadHistory fills; their record arrays are allocated with 130 entries
    ''' before each read, matching the 0 to 129 loops in the writers.
    ''' </summary>
    Private SF6000History As sf6000.HSF6000HistoryBank = Nothing
    Private St680History As St680Terminal.HSF6000HistoryBank = Nothing
    Private CCFFlag As Boolean = False
    ''' <summary>
    ''' Takes the form "tcp,&lt;IP&gt;,&lt;port&gt;" from settings in Form1_Load and is passed to
    ''' every OpenComm and CloseComm call.
    ''' </summary>
    Private SensorTCPIPConnStr As String
    ''' <summary>
    ''' For the network terminals it must be True for a timer tick to poll; for SPort_BlackYoYo it
    ''' marks that no poll is waiting for a reply.
    ''' </summary>
    Private CanReadData As Boolean = False
    ''' <summary>
    ''' Counts consecutive failed polls for whichever network terminal is in use; while above zero
    ''' each tick reconnects first and closes the connection at the end.
    ''' </summary>
    Dim RetryTimes As Integer = 0
    ''' <summary>
    ''' Second connection targets the PubData folder and is used only to read the close password
    ''' from sysPwd.
    ''' </summary>
    Dim dbfsqlcn2 As New OleDb.OleDbConnection
    Dim dbfsqlcmd2 As New OleDb.OleDbCommand
    Dim dbfsqldr2 As OleDb.OleDbDataReader
    ''' <summary>
    ''' First connection targets the TMPDATA folder, where every card read is inserted into
    ''' CARDDATA.
    ''' </summary>
    Dim dbfsqlcn As New OleDb.OleDbConnection
    Dim dbfsqlcmd As New OleDb.OleDbCommand
    Dim dbfsqldr As OleDb.OleDbDataReader
    ''' <summary>
    ''' Holds up to three "HH:mm" restart times; only the first RestartTimeArrayCount entries are
    ''' valid and Timer1 checks just those.
    ''' </summary>
    Private RestartTimeArray(3) As String
    Private RestartTimeArrayCount As Int32 = 0
    ''' <summary>
    ''' Set by Restart so FormClosing lets the exit through without asking for the password.
    ''' </summary>
    Private RestartApplication As Boolean = False
    Public CancelRestart As Boolean = False
    Public AutoFindCom As Boolean
    ''' <summary>
    ''' Seven-byte poll frame: five fixed bytes followed by two CRC bytes, all filled in Form1_Load
    ''' and sent unchanged on every TimBlackYoYo tick.
    ''' </summary>
    Dim BlackYoYo_Send(6) As Byte

    ''' <summary>
    ''' Returns early on a Windows shutdown or a scheduled restart, so neither one waits on the
    ''' password prompt.
    ''' </summary>
    Private Sub form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.WindowsShutDown Or RestartApplication Then Return

        ' Cancelling the InputBox returns an empty string, which is compared like any other entry.
        Dim _str As String = InputBox("請輸入關閉密碼", "關閉感應程式確認")


        Dim t As String
        Try
            If dbfsqlcmd2.Connection.State = ConnectionState.Closed Then dbfsqlcmd2.Connection.Open()
            dbfsqlcmd2.CommandText = "select sysf01 from sysPwd"
            ' ExecuteScalar yields the first column of the first row of sysPwd as the expected
            ' password.
            t = dbfsqlcmd2.ExecuteScalar

            ' A wrong entry keeps the application running and minimizes it, which form1_Resize
            ' turns into hiding it in the tray.
            If t <> _str Then
                e.Cancel = True
                Me.WindowState = FormWindowState.Minimized
            End If

            dbfsqlcmd.Connection.Close()
            dbfsqlcmd2.Connection.Close()
            ' Polling timers are stopped or the serial port closed only once the close has been
            ' accepted.
            If Not e.Cancel Then
                Select Case My.Settings.sensorType.ToUpper
                    Case "SF1000T"
                        Me.TimReadSt6000.Enabled = False
                    Case "ST680"
                        Me.TimReadST680.Enabled = False
                    Case Else
                        Me.SerialPort1.Close()
                End Select
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " : " & ex.StackTrace)
            If dbfsqlcmd2.Connection.State <> ConnectionState.Closed Then
                dbfsqlcmd2.Connection.Close()
            End If
            ' Any error while checking the password also keeps the form open.
            e.Cancel = True
        End Try

    End Sub


    ''' <summary>
    ''' Sets up the relaunch thread, both database connections, then the connection for the
    ''' configured sensor type, and finally the restart schedule.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Panel8.Visible = False
        PInfo = New System.Diagnostics.ProcessStartInfo
        PInfo.FileName = "C:\VD20\Education05\VD30\Vd30.exe"
        PInfo.Arguments = "c:\Vd20\Education05\Pro\ROLLPRG.VDS"
        ThreadSimpleAttendanceForm = New Threading.Thread(AddressOf ThreadSubOpenSimpleAttendanceForm)
        ThreadSimpleAttendanceForm.Start()

        Try
            dbfsqlcn.ConnectionString = BuildDbfConnectionString("C:\VD20\EDUCATION05\TMPDATA\")
            dbfsqlcmd.Connection = dbfsqlcn
        Catch ex As Exception
            MsgBox("TMPDATA 不存在 ， 無法開啓感應程式")
            End
        End Try
        Try
            ' The PubData folder under the DBPath setting is preferred when it exists; otherwise
            ' the fixed folder on drive C is used.
            If My.Computer.FileSystem.DirectoryExists(My.Settings.DBPath.Trim & "\VD20\EDUCATION05\PubData\") Then
                dbfsqlcn2.ConnectionString = BuildDbfConnectionString(My.Settings.DBPath.Trim & "\VD20\EDUCATION05\PubData\")
            Else
                dbfsqlcn2.ConnectionString = BuildDbfConnectionString("C:\VD20\EDUCATION05\PubData\")

            End If
            dbfsqlcmd2.Connection = dbfsqlcn2
        Catch ex As Exception
            MsgBox("PubData不存在 ， 無法開啓感應程式")
            Me.Close()
        End Try

        ' The PRL578 reader either has its port found automatically or reopens the port saved from
        ' an earlier manual start.
        If My.Settings.sensorType.ToUpper = "PRL578" Then
            Me.btnRestartSt680.Visible = False
            Me.AutoFindCom = My.Settings.AutoFindCom
            Me.txtCom.Text = ""
            ' When detection finds nothing, txtCom stays empty and Button3 stays visible so the
            ' user can search again.
            If Me.AutoFindCom Then
                Call Me.findDeviceCom()
                Me.Button3.Text = "重新搜尋"
                If Me.txtCom.Text = "" Then
                    Me.Button3.Visible = True
                Else
                    Me.Button3.Visible = False

                    '最小化到右下角工作列
                    Me.WindowState = FormWindowState.Minimized
                    Try
                        Me.SerialPort1.PortName = Me.txtCom.Text
                        Me.SerialPort1.Open()
                        Me.txtCom.Enabled = False
                        Me.Label14.Visible = False
                    Catch ex As Exception
                        MsgBox("無法開啓感應機 : " & ex.Message)
                    End Try
                End If
            Else
                Me.Button3.Text = "啓動感應幾"
                Me.Button3.Visible = True
                ' The saved port is opened only if it is currently among the system's port names;
                ' the loop ends after the first successful open.
                If My.Settings.ComPort1 <> "" Then
                    Dim obj As String
                    For Each obj In My.Computer.Ports.SerialPortNames
                        If obj = My.Settings.ComPort1 Then
                            Try
                                Me.txtCom.Text = obj
                                Me.SerialPort1.PortName = Me.txtCom.Text
                                Me.SerialPort1.Open()
                                Me.Button3.Visible = False
                                Me.txtCom.Enabled = False
                                Me.Label14.Visible = False
                                Exit For
                            Catch ex As Exception
                                MsgBox("無法開啓感應機 : " & ex.Message)
                            End Try
                        End If
                    Next
                End If
            End If

        End If


        ' Same start-up as PRL578 but on SPort_BlackYoYo, and each successful open also starts
        ' TimBlackYoYo with CanReadData True so the first tick sends a poll.
        If My.Settings.sensorType.ToUpper = MyClass1.SensorType.PRL578_YOYO.ToString Then
            BlackYoYo_Send(0) = &H43
            BlackYoYo_Send(1) = &H52
            BlackYoYo_Send(2) = &H2
            BlackYoYo_Send(3) = &H1
            BlackYoYo_Send(4) = &H1
            ' The CRC bytes are filled after the five fixed bytes, one call for each half.
            BlackYoYo_Send(5) = ModuBlack_YOYO.CRCHIGH(BlackYoYo_Send)
            BlackYoYo_Send(6) = ModuBlack_YOYO.CRCLOW(BlackYoYo_Send)

            ' The port runs at 19200 baud with 8 data bits, no parity and one stop bit.
            Me.SPort_BlackYoYo.BaudRate = 19200
            Me.SPort_BlackYoYo.DataBits = 8
            Me.SPort_BlackYoYo.Parity = Parity.None
            Me.SPort_BlackYoYo.StopBits = StopBits.One
            Me.btnRestartSt680.Visible = False
            Me.AutoFindCom = My.Settings.AutoFindCom
            Me.txtCom.Text = ""
            If Me.AutoFindCom Then
                Call Me.findDeviceCom()
                Me.Button3.Text = "重新搜尋"
                If Me.txtCom.Text = "" Then
                    Me.Button3.Visible = True
                Else
                    Me.Button3.Visible = False

                    '最小化到右下角工作列
                    Me.WindowState = FormWindowState.Minimized
                    Try
                        Me.SPort_BlackYoYo.PortName = Me.txtCom.Text
                        Me.SPort_BlackYoYo.Open()
                        Me.txtCom.Enabled = False
                        Me.Label14.Visible = False
                        Me.CanReadData = True
                        Me.TimBlackYoYo.Enabled = True
                    Catch ex As Exception
                        MsgBox("無法開啓感應機 : " & ex.Message)
                    End Try
                End If
            Else
                Me.Button3.Text = "啓動感應幾"
                Me.Button3.Visible = True
                If My.Settings.ComPort1 <> "" Then
                    Dim obj As String
                    For Each obj In My.Computer.Ports.SerialPortNames
                        If obj = My.Settings.ComPort1 Then
                            Try
                                Me.txtCom.Text = obj
                                Me.SPort_BlackYoYo.PortName = Me.txtCom.Text
                                Me.SPort_BlackYoYo.Open()
                                Me.Button3.Visible = False
                                Me.txtCom.Enabled = False
                                Me.Label14.Visible = False
                                Me.TimBlackYoYo.Enabled = True
                                Me.CanReadData = True
                                Exit For
                            Catch ex As Exception
                                MsgBox("無法開啓感應機 : " & ex.Message)
                            End Try
                        End If
                    Next
                End If
            End If

        End If

        ' Network terminals use no serial port, so the port group is hidden; OpenComm returning -1
        ' shows the restart button instead of starting the polling timer.
        If My.Settings.sensorType.ToUpper = "ST680" Or My.Settings.sensorType.ToUpper = "SF1000T" Then
            Me.GBoxCom.Visible = False
            Me.SensorTCPIPConnStr = "tcp," & My.Settings.St680_IP & "," & My.Settings.St680_Port
            Me.CanReadData = True
            Dim ComCheck As Integer = 0
            Select Case My.Settings.sensorType.ToUpper
                Case "SF1000T"
                    ComCheck = sf6000.OpenComm(Me.SensorTCPIPConnStr, 1)
                    If ComCheck = -1 Then
                        MsgBox("請檢查『機台是否正確運作』 和 『網路連線』")
                        Me.btnRestartSt680.Visible = True
                    Else
                        Me.TimReadSt6000.Enabled = True
                    End If
                Case "ST680"
                    ComCheck = St680Terminal.OpenComm(Me.SensorTCPIPConnStr, 1)
                    If ComCheck = -1 Then
                        MsgBox("請檢查『機台是否正確運作』 和 『網路連線』")
                        Me.btnRestartSt680.Visible = True
                    Else
                        Me.TimReadST680.Enabled = True
                    End If
            End Select

        End If

        ' Loads the restart times last, once every connection has been set up.
        Me.CCFFlag = True
        FillRestartTimeArray()

    End Sub
    ''' <summary>
    ''' Waits 250 ms, stops when StartAttSystem is False, otherwise starts the program and blocks
    ''' until it exits, then loops to start it again; the setting is checked only between runs.
    ''' </summary>
    Private Sub ThreadSubOpenSimpleAttendanceForm()
        Do
            System.Threading.Thread.Sleep(250)
            If My.Settings.StartAttSystem = False Then Exit Do
            P = System.Diagnostics.Process.Start(PInfo)
            P.WaitForExit()
        Loop

    End Sub
    ''' <summary>
    ''' Takes the port name from the text returned by Device.GetDevices for the adapter name; an
    ''' empty result leaves txtCom unchanged.
    ''' </summary>
    Private Sub findDeviceCom()
        Dim strOutput As String = Device.GetDevices("Prolific USB-to-Serial Comm Port")
        If strOutput <> "" Then

            ' Cuts from the last "COM" up to the last ")", so "... (COM5)" gives "COM5".
            Me.txtCom.Text = strOutput.Substring(strOutput.LastIndexOf("COM", StringComparison.OrdinalIgnoreCase), strOutput.LastIndexOf(")") - strOutput.LastIndexOf("COM", StringComparison.OrdinalIgnoreCase))

        End If


    End Sub
    ''' <summary>
    ''' With the Jet provider's dBASE IV mode, Data Source is a folder and each .dbf file in it acts
    ''' as a table, such as CARDDATA or sysPwd.
    ''' </summary>
    Function BuildDbfConnectionString(ByVal DBName As String) As String
        Dim str As String

        str = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Extended Properties=dBASE IV;" & _
            "Data Source=" + DBName + ";" & _
            "User ID=;" & _
            "Password="

        BuildDbfConnectionString = str


    End Function

    ''' <summary>
    ''' Runs on a serial worker thread; ReadExisting takes everything buffered after the delay, and
    ''' each non-empty line is sent to TextBox1 in turn.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Try
            Thread.Sleep(250)          '讀取為包它資料前加上此一延遲．能確保一定讀到完整資料

            '將讀到的資料顯示在TextBox1
            Dim indata As String = SerialPort1.ReadExisting()
            Dim sents() As String = indata.Split(seperator, StringSplitOptions.RemoveEmptyEntries)
            Dim s As String
            For Each s In sents
                writeToTextBox1(s)
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Invoke is synchronous: the worker thread waits until the UI thread has set TextBox1 and the
    ''' TextChanged insert has finished, so lines are stored in arrival order.
    ''' </summary>
    Sub writeToTextBox1(ByVal [str] As String)

        Me.Invoke(Me.setText, New Object() {[str]})
    End Sub

    Sub writeToTextBox1sub(ByVal [str] As String)
        Me.TextBox1.Text = [str]
    End Sub

    ''' <summary>
    ''' Turns one card number placed in TextBox1 into a CARDDATA row, timed with the clock label and
    ''' dated by MyClass1.zeroPaddedDate.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Also ends the nested TextChanged call caused by clearing the box below.
        If Me.TextBox1.Text.Trim.Length <= 0 Then Exit Sub
        Dim CNo As String
        Dim CardNo As String
        Dim CADate As String
        Dim CATime As String
        Dim CFlag As String
        Dim strInput As String = Me.TextBox1.Text.Trim

        ' Clearing at once readies the box for the next card; it raises TextChanged again with
        ' empty text, which returns immediately.
        Me.TextBox1.Text = ""

        If Me.dbfsqlcmd.Connection.State = ConnectionState.Closed Then Me.dbfsqlcmd.Connection.Open()

        CNo = Nothing
        ' CNo is "00" plus a timestamp; the 100 ms sleep makes each retry use a later timestamp,
        ' and the loop ends once no CARDDATA row has that CNo.
        Do
            CNo = "00" & MyClass1.GetYYMHDmmssMi(3)
            System.Threading.Thread.Sleep(100)
            Me.dbfsqlcmd.CommandText = "Select Count(*) from CardData Where CNo = ?"
            Me.dbfsqlcmd.Parameters.Clear()
            Me.dbfsqlcmd.Parameters.AddWithValue("@CNo", CNo)
            If Me.dbfsqlcmd.ExecuteScalar <= 0 Then Exit Do
        Loop


        CardNo = strInput


        CADate = Trim(MyClass1.zeroPaddedDate())
        ' Card time is Label4's "HH:mm:ss" text, kept current by Timer1.
        CATime = Me.Label4.Text
        CFlag = "N"

        Me.TextBox2.Text = strInput
        Me.TextBox5.Text = Me.Label4.Text

        Dim strField As String = "CNO,CARDNO,CADATA,CATIME,CFLAG"

        Try
            Me.dbfsqlcmd.CommandText = "INSERT INTO CARDDATA (" & strField & ") VALUES (?,?,?,?,?)"
            Me.dbfsqlcmd.Parameters.Clear()
            Me.dbfsqlcmd.Parameters.AddWithValue("@CNO", CNo)
            Me.dbfsqlcmd.Parameters.AddWithValue("@CARDNO", CardNo)
            Me.dbfsqlcmd.Parameters.AddWithValue("@CADATA", CADate)
            Me.dbfsqlcmd.Parameters.AddWithValue("@CATIME", CATime)
            Me.dbfsqlcmd.Parameters.AddWithValue("@CFLAG", CFlag)
            Me.dbfsqlcmd.ExecuteNonQuery()

            Form2.Activate()
            Form2.Show()
            Form2.Label1.Text = CardNo

            ' Disabling and re-enabling restarts Timer2's countdown, so Form2 closes one interval
            ' after the latest card, not the first.
            Me.Timer2.Enabled = False
            Me.Timer2.Enabled = True

        Catch ex As Exception
            MsgBox("新增點名資料室發生錯誤 : 無法新增資料 意外訊息 ： " & ex.Message)
        Finally
            ' The connection is opened per card and closed after each insert, whether it succeeded
            ' or not.
            Me.dbfsqlcmd.Connection.Close()

        End Try

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim i As Int32 = 0
        ' Mid("00", 1, 2 - length) gives "0" for a one-digit part and "" for two digits, so
        ' 9:05:07 becomes "09:05:07".
        Me.Label4.Text = Strings.Mid("00", 1, 2 - Len(Hour(Date.Now).ToString)) & Hour(Date.Now) & ":" & Strings.Mid("00", 1, 2 - Len(Minute(Date.Now).ToString)) & Minute(Date.Now) & ":" & Strings.Mid("00", 1, 2 - Len(Second(Date.Now).ToString)) & Second(Date.Now)

        ' TimeString is "HH:mm:ss"; its first five characters are compared to each active restart
        ' time, so the countdown runs throughout that minute.
        For i = 0 To RestartTimeArrayCount - 1
            If RestartTimeArray(i) = Strings.Mid(TimeString, 1, 5) AndAlso Me.CancelRestart = False Then
                Panel8.Visible = True
                ' Shows the seconds left until second 58, e.g. at 03:00:40 it shows 17.
                Me.lblTimeToRestart.Text = Convert.ToString(57 - Convert.ToInt16(Strings.Mid(TimeString, 7, 2))) & "秒"
                ' Both sides are two-digit strings, so the text comparison is true only at seconds
                ' "58" and "59", which triggers Restart.
                If Strings.Mid(TimeString, 7, 2) > "57" AndAlso Me.CancelRestart = False Then Restart()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closes both connections and SerialPort1, sets exit code 1 and RestartApplication, then exits
    ''' the application without the close password.
    ''' </summary>
    Private Sub Restart()
        On Error Resume Next
        Me.dbfsqlcmd.Connection.Close()
        Me.dbfsqlcmd2.Connection.Close()
        Me.SerialPort1.Close()
        System.Environment.ExitCode = 1
        Me.RestartApplication = True
        Application.Exit()
    End Sub
    '最小化到工作列
    Private Sub form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' A minimized form becomes invisible and leaves the taskbar, leaving the tray icon as the
        ' way back.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Opacity = 0
            Me.NotifyIcon1.Visible = True
            Me.ShowInTaskbar = False
        Else
            Me.Opacity = 100
            Me.NotifyIcon1.Visible = False
            Me.ShowInTaskbar = True
        End If
    End Sub

    ''' <summary>
    ''' Restores the form from the tray; the tray menu item below does the same.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.ShowInTaskbar = True
        Me.NotifyIcon1.Visible = False
        Me.WindowState = FormWindowState.Normal
        Me.Opacity = 100
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Me.ShowInTaskbar = True
        Me.NotifyIcon1.Visible = False
        Me.WindowState = FormWindowState.Normal
        Me.Opacity = 100
    End Sub

    ''' <summary>
    ''' Goes through form1_FormClosing, so the close password is still required.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fires once after the last card read, closing the Form2 popup and stopping itself.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Form2.Close()
        Me.Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' Compares process names case-insensitively against every running process and returns True on
    ''' the first match.
    ''' </summary>
    Function CheckProcess(ByVal ProcessNam As String) As Boolean
        Dim mProcess As Process
        Dim ProcessList() As Process

        ProcessList = Process.GetProcesses
        For Each mProcess In ProcessList
            If mProcess.ProcessName.ToUpper = ProcessNam.ToUpper Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' With auto detection it searches again and reopens the found port; otherwise it opens the
    ''' port in txtCom and saves it as ComPort1 for the next start.
    ''' </summary>
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Me.AutoFindCom Then
            Call Me.findDeviceCom()
            If Me.txtCom.Text <> "" Then
                Select Case My.Settings.sensorType.ToUpper
                    Case MyClass1.SensorType.PRL578.ToString
                        SerialPort1.Close()
                        Me.SerialPort1.PortName = Me.txtCom.Text
                        Me.SerialPort1.Open()
                    Case MyClass1.SensorType.PRL578_YOYO.ToString
                        SPort_BlackYoYo.Close()
                        Me.SPort_BlackYoYo.PortName = Me.txtCom.Text
                        Me.SPort_BlackYoYo.Open()
                        Me.CanReadData = True
                        Me.TimBlackYoYo.Enabled = True
                End Select

                Me.Button3.Visible = False
                Me.txtCom.Enabled = False
                Me.Label14.Visible = False
            End If
        Else
            If Me.txtCom.Text <> "" Then
                Try
                    Select Case My.Settings.sensorType.ToUpper
                        Case MyClass1.SensorType.PRL578.ToString
                            Me.SerialPort1.PortName = Me.txtCom.Text
                            Me.SerialPort1.Open()
                        Case MyClass1.SensorType.PRL578_YOYO.ToString

                            Me.SPort_BlackYoYo.PortName = Me.txtCom.Text
                            Me.SPort_BlackYoYo.Open()
                            Me.CanReadData = True
                            Me.TimBlackYoYo.Enabled = True
                    End Select

                    Me.Button3.Visible = False
                    Me.txtCom.Enabled = False
                    ' Reached only when the open did not throw, so only a port that opened is
                    ' saved.
                    My.Settings.ComPort1 = Me.txtCom.Text
                    My.Settings.Save()
                    Me.Label14.Visible = False
                Catch ex As Exception
                    MsgBox("無法開啓感應機 : " & ex.Message)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the same sysPwd password check as closing, opens the restart time dialog.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim _str As String = InputBox("請輸入密碼", "關閉感應程式確認")

        Dim t As String

        Try
            If dbfsqlcmd2.Connection.State = ConnectionState.Closed Then dbfsqlcmd2.Connection.Open()
            dbfsqlcmd2.CommandText = "select sysf01 from sysPwd"
            t = dbfsqlcmd2.ExecuteScalar
            dbfsqlcmd2.Connection.Close()

            If t <> _str Then
                MsgBox("密碼錯誤", , "系統訊息")
                Exit Sub
            End If

            FrmRestartTime.ShowDialog()

        Catch ex As Exception
            MsgBox(ex.Message & " : " & ex.StackTrace)
            If dbfsqlcmd2.Connection.State <> ConnectionState.Closed Then
                dbfsqlcmd2.Connection.Close()

            End If


        End Try

    End Sub

    ''' <summary>
    ''' Packs each active five-character restart time into the front of the array, e.g. with only
    ''' times 2 and 3 active they land at indexes 0 and 1 with a count of 2; the count is reset
    ''' first so calling again rebuilds the list.
    ''' </summary>
    Public Sub FillRestartTimeArray()
        Me.RestartTimeArrayCount = 0
        If My.Settings.RestartTime1Active AndAlso My.Settings.RestartTime1.Length = 5 Then
            Me.RestartTimeArray(Me.RestartTimeArrayCount) = My.Settings.RestartTime1
            Me.RestartTimeArrayCount += 1
        End If
        If My.Settings.RestartTime2Active AndAlso My.Settings.RestartTime2.Length = 5 Then
            Me.RestartTimeArray(Me.RestartTimeArrayCount) = My.Settings.RestartTime2
            Me.RestartTimeArrayCount += 1
        End If
        If My.Settings.RestartTime3Active AndAlso My.Settings.RestartTime3.Length = 5 Then
            Me.RestartTimeArray(Me.RestartTimeArrayCount) = My.Settings.RestartTime3
            Me.RestartTimeArrayCount += 1

        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Me.CancelRestart = True
        Panel8.Visible = False
        ' Waits until the end of the current minute, e.g. 20000 ms at second 40, so the restart
        ' time no longer matches when CancelRestart is cleared.
        Me.TimerCancelRestart.Interval = (60 - Convert.ToInt16(Strings.Mid(TimeString, 7, 2))) * 1000
        Me.TimerCancelRestart.Enabled = True

    End Sub

    ''' <summary>
    ''' Allows later restart times to fire again once the cancelled minute has passed.
    ''' </summary>
    Private Sub TimerCancelRestart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCancelRestart.Tick
        Me.CancelRestart = False
        Me.TimerCancelRestart.Enabled = False
    End Sub

    ''' <summary>
    ''' Refills the list with the ports present at each click.
    ''' </summary>
    Private Sub txtCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCom.Click
        Dim obj As String
        Me.txtCom.Items.Clear()
        For Each obj In My.Computer.Ports.SerialPortNames
            Me.txtCom.Items.Add(obj)
        Next

    End Sub

    ''' <summary>
    ''' Label14 is shown only while no port is chosen.
    ''' </summary>
    Private Sub txtCom_TextChanged(sender As Object, e As EventArgs) Handles txtCom.TextChanged
        If txtCom.Text = "" Then
            Me.Label14.Visible = True
        Else
            Me.Label14.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The timer stays off while a tick runs, so a slow read or the DoEvents calls in the writer
    ''' cannot start another tick.
    ''' </summary>
    Private Sub TimReadSt6000_Tick(sender As Object, e As EventArgs) Handles TimReadSt6000.Tick
        Me.TimReadSt6000.Enabled = False
        If Me.CanReadData Then
            ' OpenComm is called only after an earlier failure; when it fails again, the count
            ' rises and no read is tried.
            If RetryTimes > 0 AndAlso sf6000.OpenComm(Me.SensorTCPIPConnStr, 1) = -1 Then
                Me.ThreadMessage("已停止讀取資料 , 請檢查『機台是否正確運作』 和 『網路連線』(SF1000T 錯誤碼 : " & sf6000.GetErrorCode.ToString & ") [Retry : " & RetryTimes.ToString & "]")
                RetryTimes += 1
            Else
                Dim machInfo As New sf6000.HSF6000MachInfo
                sf6000.ReadMachInfo(My.Settings.St680MachNo, machInfo)
                If sf6000.TimeOut = False Then
                    ' History is read only when the terminal reports a positive stUserCount.
                    If machInfo.stUserCount > 0 Then
                        Me.SF6000History.his = New sf6000.HSF6000History(129) {}
                        sf6000.ReadHistory(1, Me.SF6000History)
                        If Not (sf6000.TimeOut()) Then
                            If Me.St6000WriteToDBF() Then
                                ' The terminal's history is cleared only after a read without
                                ' timeout and a write pass that stored every record, so records
                                ' are removed from the device only once they are in the database.
                                sf6000.DeleteHistory(My.Settings.St680MachNo)
                            End If
                        End If
                    End If
                    Me.TimReadSt6000.Interval = 1000
                    Me.btnRestartSt680.Visible = False
                    Me.RetryTimes = 0

                    ' The tray icon is hidden only when the form is visible, because a minimized
                    ' form needs the icon to be restored.
                    If Me.WindowState <> FormWindowState.Minimized And Me.NotifyIcon1.Visible Then
                        Me.ThreadMessage("")
                    End If
                Else
                    ' The interval changes and the message appears once RetryTimes exceeds 5, i.e.
                    ' from the seventh timeout in a row; a successful read sets it back to 1000
                    ' ms.
                    If Me.RetryTimes > 5 Then
                        Me.TimReadSt6000.Interval = 10000    '10秒
                        Me.ThreadMessage("已停止讀取資料 , 請檢查『機台是否正確運作』 和 『網路連線』(SF1000T 錯誤碼 : " & sf6000.GetErrorCode.ToString & ") [Retry : " & RetryTimes.ToString & "]")
                    End If
                    Me.RetryTimes += 1

                End If
            End If
        End If
        ' After any failure the connection is closed, so the next tick's reconnect starts fresh.
        If Me.RetryTimes > 0 Then sf6000.CloseComm(Me.SensorTCPIPConnStr)
        Me.TimReadSt6000.Enabled = True
    End Sub
    Public Delegate Sub SetTextCallback(ByVal text As String)
    ''' <summary>
    ''' Calls from worker threads are queued to the UI thread with BeginInvoke and do not wait; an
    ''' empty text hides the tray icon, any other text shows a five-second warning balloon.
    ''' </summary>
    Public Sub ThreadMessage(ByVal str As String)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetTextCallback(AddressOf ThreadMessage), New Object() {str})
        Else
            If str.Length <= 0 Then
                Me.NotifyIcon1.Visible = False
            Else
                Me.NotifyIcon1.Visible = True

                Me.NotifyIcon1.ShowBalloonTip(5000, "感應程式讀取資料失敗", str, System.Windows.Forms.ToolTipIcon.Warning)

            End If

        End If

    End Sub
    ''' <summary>
    ''' The backup file is appended to, or created if it is missing. If it cannot be opened, only
    ''' the backup lines are skipped and the database inserts still run. True when every record
    ''' of the batch was inserted.
    ''' </summary>
    Private Function St6000WriteToDBF() As Boolean
        Dim strCardNo As String = ""
        Dim CNo As String = Nothing
        Dim CFlag As String = "N"
        Dim CATime As String = ""
        Dim strField As String
        Dim i As Integer = 0
        Dim isSecWriteOk As Boolean = False

        Dim sw As System.IO.StreamWriter
        Try
            sw = New System.IO.StreamWriter(AttandanceSecondaryBackUp, True)

            isSecWriteOk = True
        Catch ex As Exception
            MsgBox("無法寫入到 [C:\VD20\EDUCATION05\EDUDATA\ATTSecondary]" & vbCrLf & "此錯誤不會影響到您的點名 除非 寫入資料庫也出現問題" & vbCrLf & "錯誤 ：" & vbCrLf & ex.Message)
        End Try

        Try
            If dbfsqlcmd.Connection.State = ConnectionState.Closed Then dbfsqlcmd.Connection.Open()
            ' Starts True and is cleared by any record that fails; if the connection cannot open,
            ' this line is skipped and the function returns its default False.
            St6000WriteToDBF = True
            For i = 0 To 129
                Dim strValue As String

                Try
                    ' State 0 ends the batch, 187 is skipped, and every other state is stored,
                    ' with the state also written as SchNo.
                    Select Case SF6000History.his(i).stState
                        Case 0
                            Exit For
                        Case 187      '對方機在讀第幾筆！.(-_-）a
                            Continue For
                        Case Else
                            strCardNo = SF6000History.his(i).stCardNo.ToString
                            ' Card numbers are made exactly eight characters: "12345" becomes
                            ' "00012345" and "1234567890" keeps "34567890".
                            If strCardNo.Length < 8 Then
                                strCardNo = strCardNo.PadLeft(8, "0"c)
                            Else
                                strCardNo = strCardNo.Substring(strCardNo.Length - 8)

                            End If
                            ' Same unique CNo search as the single card insert, one 100 ms sleep
                            ' per try.
                            Do
                                CNo = "00" & MyClass1.GetYYMHDmmssMi(3)
                                System.Threading.Thread.Sleep(100)
                                dbfsqlcmd.CommandText = "Select Count(*) from CardData Where CNo = ?"
                                dbfsqlcmd.Parameters.Clear()
                                dbfsqlcmd.Parameters.AddWithValue("@CNo", CNo)
                                If dbfsqlcmd.ExecuteScalar <= 0 Then Exit Do
                            Loop

                            ' stTime "081530" becomes "08:15:30"; a shorter value throws, and the
                            ' record is counted as failed.
                            CATime = SF6000History.his(i).stTime.Substring(0, 2) & ":" & SF6000History.his(i).stTime.Substring(2, 2) & ":" & SF6000History.his(i).stTime.Substring(4, 2)
                            Me.TextBox2.Text = strCardNo
                            Me.TextBox5.Text = CATime

                            strField = "CNO,CARDNO,CADATA,CATIME,CFLAG,SchNo"

                            ' The backup line is quoted and comma separated, and it is written
                            ' before the insert, so it is kept even when the insert fails.
                            strValue = "'" & CNo & "','" & strCardNo & "','" & SF6000History.his(i).stDate & "','" & CATime & "','" & CFlag & "','" & SF6000History.his(i).stState.ToString & "'"
                            If isSecWriteOk Then
                                sw.WriteLine(strValue)
                            End If

                            dbfsqlcmd.CommandText = "INSERT INTO CARDDATA (" & strField & ") VALUES (?,?,?,?,?,?)"
                            dbfsqlcmd.Parameters.Clear()
                            dbfsqlcmd.Parameters.AddWithValue("@CNO", CNo)
                            dbfsqlcmd.Parameters.AddWithValue("@CARDNO", strCardNo)
                            dbfsqlcmd.Parameters.AddWithValue("@CADATA", SF6000History.his(i).stDate)
                            dbfsqlcmd.Parameters.AddWithValue("@CATIME", CATime)
                            dbfsqlcmd.Parameters.AddWithValue("@CFLAG", CFlag)
                            dbfsqlcmd.Parameters.AddWithValue("@SchNo", SF6000History.his(i).stState.ToString)
                            dbfsqlcmd.ExecuteNonQuery()

                            Form2.Activate()
                            Form2.Show()
                            Form2.Label1.Text = strCardNo

                            Me.Timer2.Enabled = False
                            Me.Timer2.Enabled = True

                            ' Lets the form and Form2 repaint between records, since the whole
                            ' batch runs on the UI thread.
                            Application.DoEvents()

                    End Select
                Catch ex As Exception
                    ' An error is caught per record, so one bad record does not stop the rest of
                    ' the batch; the batch is then not reported as stored.
                    St6000WriteToDBF = False
                    MsgBox("新增點名資料室發生錯誤 : 無法新增資料 意外訊息 ： " & ex.Message)
                End Try

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' The writer is closed only when it was opened.
            If isSecWriteOk Then sw.Close()
            If dbfsqlcmd.Connection.State <> ConnectionState.Closed Then dbfsqlcmd.Connection.Close()

        End Try

    End Function
    ''' <summary>
    ''' Starts the polling timer for the configured terminal again when it is off, such as after
    ''' OpenComm failed at start-up.
    ''' </summary>
    Private Sub btnRestartSt680_Click(sender As Object, e As EventArgs) Handles btnRestartSt680.Click
        Dim poll As System.Windows.Forms.Timer = If(My.Settings.sensorType.ToUpper = "SF1000T", Me.TimReadSt6000, Me.TimReadST680)
        If poll.Enabled = False Then
            poll.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the SF1000T tick except that it checks stHistoryCount, never deletes the
    ''' terminal's history, and switches to 10 s on the first timeout.
    ''' </summary>
    Private Sub TimReadST680_Tick(sender As Object, e As EventArgs) Handles TimReadST680.Tick

        Me.TimReadST680.Enabled = False
        If Me.CanReadData Then
            If RetryTimes > 0 AndAlso St680Terminal.OpenComm(Me.SensorTCPIPConnStr, 1) = -1 Then
                Me.ThreadMessage("已停止讀取資料 , 請檢查『機台是否正確運作』 和 『網路連線』(ST680 錯誤碼 : " & St680Terminal.GetErrorCode.ToString & ") [Retry : " & RetryTimes.ToString & "]")
                RetryTimes += 1
            Else
                Dim machInfo As New St680Terminal.HSF6000MachInfo
                St680Terminal.ReadMachInfo(My.Settings.St680MachNo, machInfo)
                If St680Terminal.TimeOut = False Then
                    If machInfo.stHistoryCount > 0 Then
                        Me.St680History.Records = New St680Terminal.HSF6000History(129) {}
                        St680Terminal.ReadHistory(1, Me.St680History)
                        If Not (St680Terminal.TimeOut()) Then
                            ' Its outcome is not checked, and the records stay on the terminal
                            ' after being stored.
                            Me.St680WriteToDBF()

                        End If

                    End If
                    Me.TimReadST680.Interval = 1000
                    Me.btnRestartSt680.Visible = False
                    Me.RetryTimes = 0
                    If Me.WindowState <> FormWindowState.Minimized And Me.NotifyIcon1.Visible Then
                        Me.ThreadMessage("")
                    End If
                Else
                    Me.TimReadST680.Interval = 10000

                    Me.ThreadMessage("已停止讀取資料 , 請檢查『機台是否正確運作』 和 『網路連線』(ST680 錯誤碼 : " & St680Terminal.GetErrorCode.ToString & ") [Retry : " & RetryTimes.ToString & "]")
                    Me.RetryTimes += 1
                End If
            End If
        End If
        If Me.RetryTimes > 0 Then St680Terminal.CloseComm(Me.SensorTCPIPConnStr)
        Me.TimReadST680.Enabled = True
    End Sub

    ''' <summary>
    ''' Differs from St6000WriteToDBF: stData is stored as the card number unchanged, no SchNo is
    ''' written, and nothing is returned.
    ''' </summary>
    Private Sub St680WriteToDBF()
        Dim CNo As String = Nothing
        Dim CFlag As String = "N"
        Dim CATime As String = ""
        Dim strField As String
        Dim i As Integer = 0

        Dim isSecWriteOk As Boolean = False
        Dim sw As System.IO.StreamWriter
        Try
            sw = New System.IO.StreamWriter(AttandanceSecondaryBackUp, True)
            isSecWriteOk = True
        Catch ex As Exception
            MsgBox("無法寫入到 [C:\VD20\EDUCATION05\EDUDATA\ATTSecondary]" & vbCrLf & "此錯誤不會影響到您的點名 除非 寫入資料庫也出現問題" & vbCrLf & "錯誤 ：" & vbCrLf & ex.Message)
        End Try
        Try
            If dbfsqlcmd.Connection.State = ConnectionState.Closed Then dbfsqlcmd.Connection.Open()
            For i = 0 To 129
                Dim strValue As String
                Try
                    Select Case St680History.Records(i).stState
                        Case 0
                            ' Leaving here still runs the Finally block, so the backup file and
                            ' connection are closed.
                            Exit Sub
                        Case 187      '對方機在讀第幾筆！
                            Continue For
                        Case Else
                            Do
                                CNo = "00" & MyClass1.GetYYMHDmmssMi(3)
                                System.Threading.Thread.Sleep(100)
                                dbfsqlcmd.CommandText = "Select Count(*) from CardData Where CNo = ?"
                                dbfsqlcmd.Parameters.Clear()
                                dbfsqlcmd.Parameters.AddWithValue("@CNo", CNo)
                                If dbfsqlcmd.ExecuteScalar <= 0 Then Exit Do
                            Loop

                            ' stTime "0815" becomes "08:15:00"; seconds are always "00".
                            CATime = St680History.Records(i).stTime.Substring(0, 2) & ":" & St680History.Records(i).stTime.Substring(2) & ":00"

                            TextBox2.Text = St680History.Records(i).stData
                            TextBox5.Text = CATime

                            strField = "CNO,CARDNO,CADATA,CATIME,CFLAG"

                            strValue = "'" & CNo & "','" & St680History.Records(i).stData & "','" & St680History.Records(i).stDate & "','" & CATime & "','" & CFlag & "' "
                            If isSecWriteOk Then sw.WriteLine(strValue)
                            dbfsqlcmd.CommandText = "INSERT INTO CARDDATA (" & strField & ") VALUES (?,?,?,?,?)"
                            dbfsqlcmd.Parameters.Clear()
                            dbfsqlcmd.Parameters.AddWithValue("@CNO", CNo)
                            dbfsqlcmd.Parameters.AddWithValue("@CARDNO", St680History.Records(i).stData)
                            dbfsqlcmd.Parameters.AddWithValue("@CADATA", St680History.Records(i).stDate)
                            dbfsqlcmd.Parameters.AddWithValue("@CATIME", CATime)
                            dbfsqlcmd.Parameters.AddWithValue("@CFLAG", CFlag)
                            dbfsqlcmd.ExecuteNonQuery()

                            Form2.Activate()
                            Form2.Show()
                            Form2.Label1.Text = St680History.Records(i).stData

                            Me.Timer2.Enabled = False
                            Me.Timer2.Enabled = True

                            Application.DoEvents()

                    End Select
                Catch ex As Exception
                    MsgBox("新增點名資料室發生錯誤 : 無法新增資料 意外訊息 ： " & ex.Message)
                End Try

            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If isSecWriteOk Then sw.Close()
            If dbfsqlcmd.Connection.State <> ConnectionState.Closed Then dbfsqlcmd.Connection.Close()

        End Try
    End Sub

    ''' <summary>
    ''' The buffer is sized from BytesToRead after the 50 ms wait; a reply that passes the CRC check
    ''' has its bytes turned into a hex card string.
    ''' </summary>
    Private Sub SPort_BlackYoYo_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SPort_BlackYoYo.DataReceived
        Thread.Sleep(50)          '讀取為包它資料前加上此一延遲．能確保一定讀到完整資料
        Dim ReadIn(SPort_BlackYoYo.BytesToRead - 1) As Byte

        Try
            '將讀到的資料顯示在TextBox1
            Dim indata As String = ""
            Me.SPort_BlackYoYo.Read(ReadIn, 0, ReadIn.Length)
            If ModuBlack_YOYO.ReadInData_CRC_Check(ReadIn) Then

                ' Bytes 3 to 6 (8 hex digits) or 3 to 18 (32 digits) are used depending on byte 1;
                ' any other byte 1 value gives an empty string.
                If (ReadIn(3) <> &H0 And ReadIn(3) <> &H1) Then
                    If (ReadIn(1) = &H52 Or ReadIn(1) = &H53) Then
                        For i = 3 To 6
                            If (ReadIn(i) < &H10) Then
                                ' Hex drops leading zeros, so bytes below &H10 get a "0" prefix:
                                ' 12 0A FF 03 gives "120AFF03".
                                indata = indata & 0 & Hex(ReadIn(i))
                            Else
                                indata = indata & Hex(ReadIn(i))
                            End If
                        Next
                    ElseIf (ReadIn(1) = &H55 Or ReadIn(1) = &H56 Or ReadIn(1) = &H58 Or ReadIn(1) = &H59) Then
                        For i = 3 To 18
                            If (ReadIn(i) < &H10) Then
                                indata = indata & 0 & Hex(ReadIn(i))
                            Else
                                indata = indata & Hex(ReadIn(i))
                            End If
                        Next
                    End If

                End If

                ' Only a non-empty result reaches TextBox1 and is stored.
                If indata.Length > 0 Then
                    writeToTextBox1(indata)
                End If
            Else
                ' A failed CRC is reported in the tray balloon and the reply is dropped.
                Me.ThreadMessage("Black_YOYO : CRC Check Error")
            End If
        Catch ex As Exception
            Me.ThreadMessage("SPort_BlackYoYo_DataReceived : " & ex.Message)

        Finally
            ' This runs on success, CRC error and exception alike. It re-arms TimBlackYoYo so the
            ' next poll is sent only after the previous reply has been handled.
            Me.CanReadData = True
        End Try
    End Sub

    ''' <summary>
    ''' The timer is off while the frame is written and always turned back on in Finally, even when
    ''' the write throws.
    ''' </summary>
    Private Sub TimBlackYoYo_Tick(sender As Object, e As EventArgs) Handles TimBlackYoYo.Tick
        Me.TimBlackYoYo.Enabled = False
        Try


            ' Only one poll is outstanding at a time. CanReadData is cleared here and set again in
            ' SPort_BlackYoYo_DataReceived, or at the next tick when no reply came: that poll is
            ' taken as lost and the tick after polls again.
            If Me.CanReadData Then
                ' Sends all seven bytes of the poll frame built in Form1_Load.
                Me.SPort_BlackYoYo.Write(Me.BlackYoYo_Send, 0, 7)
                Me.CanReadData = False
            Else
                Me.CanReadData = True
            End If
        Catch ex As Exception
            Me.ThreadMessage("TimBlackYoYo_Tick: 呼叫（寫入）YoYo 感應機 失敗：" & vbCrLf & ex.Message)
        Finally
            TimBlackYoYo.Enabled = True
        End Try
    End Sub
End Class
