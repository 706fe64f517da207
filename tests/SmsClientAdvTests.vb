Imports System.IO
Imports Xunit

''' <summary>003: a scheduled SMS from the command line, sent to the gateway and logged to smsSendLog.</summary>
Public Class SmsClientAdvTests
    ''' <summary>
    ''' The log is reached as _work\..\EduData, so the working folder must sit beside EduData under
    ''' the same root.
    ''' </summary>
    Private ReadOnly _work As String

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test gets its own root and a fresh
        ' copy of smsSendLog.dbf.
        Dim root As String = Programs.NewFolder()
        Directory.CreateDirectory(Path.Combine(root, "EduData"))
        File.Copy(Path.Combine(Programs.Repo, "003_SmsClientAdv", "data", "EduData", "smsSendLog.dbf"), Path.Combine(root, "EduData", "smsSendLog.dbf"))
        _work = Path.Combine(root, "work")
        Directory.CreateDirectory(_work)
    End Sub

    Private Function Send(ByVal password As String, ByVal message As String) As Dictionary(Of String, String)
        ' Arguments are account, password, recipient, mobile number, scheduled date, scheduled
        ' time and message, joined by spaces.
        Programs.RunAnswering("SmsClientAdv.exe", "acc1 " & password & " 王小明 0912345678 20261216 0930 " & message, _work, _work)
        ' Last is the row the latest send appended.
        Return Programs.ReadDbf(Path.Combine(_work, "..", "EduData", "smsSendLog.dbf")).Last
    End Function

    <Fact>
    Public Sub ASendThatSucceedsIsInTheOutboxAndLoggedWithTheDaysNumber()
        ' The log key is today's date plus a four-digit counter for the day, so the first send
        ' gets the suffix 0001.
        Dim today As String = Date.Today.ToString("yyyyMMdd")
        Using provider As New Provider("acc1" & vbTab & "pw1" & vbTab & "5")
            Dim row = Send("pw1", "明天放假")
            Assert.Equal(today & "0001", row("smsLog_Key"))
            Assert.Equal(today, row("smsDate"))
            Assert.Equal("0912345678", row("smsMob"))
            Assert.Equal("王小明", row("smsRecpt"))
            Assert.Equal("明天放假", row("smsMsg"))
            Assert.Contains("發送成功", row("smsStatus"))
            Assert.Equal("1", row("smsSucc"))
            Assert.Contains("明天放假", provider.Outbox.Single)
            ' Sending one message takes the account's credit from 5 to 4 in the provider's users
            ' file.
            Assert.Contains("acc1" & vbTab & "pw1" & vbTab & "4", File.ReadAllText(provider.UsersFile))
            ' A second send on the same day moves the counter to 0002.
            Assert.Equal(today & "0002", Send("pw1", "第二則")("smsLog_Key"))
        End Using
    End Sub

    <Fact>
    Public Sub AGatewayThatDoesNotAnswerIsReportedWithNoCrash()
        ' No Provider is running here, so the gateway cannot be reached; the run must still exit
        ' with 0 and log no row.
        Dim p As Process = Programs.RunAnswering("SmsClientAdv.exe", "acc1 pw1 王小明 0912345678 20261216 0930 明天放假", _work, _work)
        Assert.Equal(0, p.ExitCode)
        Assert.Empty(Programs.ReadDbf(Path.Combine(_work, "..", "EduData", "smsSendLog.dbf")))
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsLoggedAsNotSent()
        Using provider As New Provider("acc1" & vbTab & "pw1" & vbTab & "5")
            ' A password that does not match is still logged, with smsSucc "0", and nothing
            ' reaches the outbox.
            Dim row = Send("nope", "明天放假")
            Assert.Equal("0", row("smsSucc"))
            Assert.Empty(provider.Outbox)
        End Using
    End Sub
End Class
