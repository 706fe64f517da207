Imports System.IO
Imports System.Reflection
Imports WindowsApplication2

''' <summary>
''' 004 in this process, as My.Application starts it: form1 from My.Forms, in a working folder that
''' holds C:/VD20/EDUCATION05 (TMPDATA, PubData with the password 1234, EDUDATA).
''' </summary>
Public MustInherit Class RecorderTest
    Implements IDisposable
    Protected ReadOnly Folder As String = Programs.NewFolder()
    ''' <summary>
    ''' The program's drive path C:/VD20/EDUCATION05 is laid out inside the test folder, under a
    ''' folder named C:.
    ''' </summary>
    Protected ReadOnly Data As String = Path.Combine(Folder, "C:", "VD20", "EDUCATION05")
    Protected Recorder As form1
    Private ReadOnly _previousFolder As String = Environment.CurrentDirectory

    Protected Sub New()
        For Each table As String In {"TMPDATA/CardData.dbf", "PubData/sysPwd.dbf"}
            Directory.CreateDirectory(Path.Combine(Data, Path.GetDirectoryName(table)))
            File.Copy(Path.Combine(Programs.Repo, "004_WindowsApplication2", "data", table), Path.Combine(Data, table))
        Next
        Directory.CreateDirectory(Path.Combine(Data, "EDUDATA"))
        ' Adds the password row to the otherwise copied sysPwd table.
        Programs.AppendDbf(Path.Combine(Data, "PubData", "sysPwd.dbf"), New Dictionary(Of String, String) From {{"SYSF01", "1234"}})
        Environment.CurrentDirectory = Folder
        ' These settings are written before Start creates form1, so the form reads them when it is
        ' created; the ST680 address points at this machine on port 4370.
        Dim settings = WindowsApplication2.My.MySettings.Default
        settings.StartAttSystem = False
        settings.AutoFindCom = False
        settings.ComPort1 = ""
        settings.St680_IP = "127.0.0.1"
        settings.St680_Port = 4370
        settings.St680MachNo = 1
        settings.RestartTime1Active = False
        settings.RestartTime2Active = False
        settings.RestartTime3Active = False
    End Sub

    Protected Sub Start(ByVal sensorType As String)
        ' The sensor type must be set before the form is taken from My.Forms.
        WindowsApplication2.My.MySettings.Default.sensorType = sensorType
        Recorder = WindowsApplication2.My.MyProject.Forms.form1
        Recorder.Show()
        ' Gives the form a second to load and run its first timer ticks on this thread.
        Pump(1000)
    End Sub

    Friend Shared Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        ' DoEvents keeps this thread's timers and dialogs running while the test waits; the 20 ms
        ' sleep stops the loop from spinning.
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Friend Shared Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        ' The condition is checked after each round of DoEvents; through WaitFor, a condition that
        ' throws counts as not yet met.
        Return Programs.WaitFor(Function()
                                    Application.DoEvents()
                                    Return condition()
                                End Function, seconds)
    End Function

    Protected Function CardRows() As List(Of Dictionary(Of String, String))
        ' Reads the file anew on each call and skips deleted records.
        Return Programs.ReadDbf(Path.Combine(Data, "TMPDATA", "CardData.dbf"))
    End Function

    Protected Function Popup() As Form2
        Return WindowsApplication2.My.MyProject.Forms.Form2
    End Function

    Protected Function PrivateField(ByVal name As String) As Object
        Return GetType(form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Recorder)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Recorder IsNot Nothing AndAlso Not Recorder.IsDisposed Then Recorder.Dispose()
        ' Clearing the default Form2 makes the next test's popup a new instance.
        WindowsApplication2.My.MyProject.Forms.Form2 = Nothing
        Environment.CurrentDirectory = _previousFolder
    End Sub
End Class
