Imports System.IO
Imports Xunit

''' <summary>006: an SMS from the command line, its result in the tray window and a row in sms.mdb.</summary>
Public Class SmsClientSoloTests
    Private ReadOnly _home As String = Programs.NewFolder()
    Private ReadOnly _root As String = Programs.NewFolder()
    ''' <summary>
    ''' The database path under _root copies the VD20\Education05\EduData layout that the program
    ''' expects below its database root.
    ''' </summary>
    Private ReadOnly _mdb As String = Path.Combine(_root, "VD20", "Education05", "EduData", "sms.mdb")

    Public Sub New()
        Directory.CreateDirectory(Path.GetDirectoryName(_mdb))
        File.Copy(Path.Combine(Programs.Repo, "006_SmsClientSolo", "data", "VD20", "Education05", "EduData", "sms.mdb"), _mdb)
    End Sub

    ''' <summary>Runs the program until the condition holds, then ends it: it stays in the tray.</summary>
    Private Sub RunUntil(ByVal arguments As String, ByVal condition As Func(Of Boolean))
        ' Start is used rather than RunAnswering because the program does not exit by itself.
        Dim p As Process = Programs.Start("SmsClientSolo.exe", arguments, _home, _home)
        Try
            ' WaitFor polls the condition; if it never holds, the assertion fails with the
            ' arguments named.
            Assert.True(Programs.WaitFor(condition), "SmsClientSolo " & arguments & " did not get there")
        Finally
            ' Finally kills the process even when the assertion fails, so no instance outlives its
            ' test.
            p.Kill()
            p.WaitForExit()
        End Try
    End Sub

    Private Function SettingsFile() As String
        ' The settings are looked for under the test's own home, and user.config is searched for
        ' in every subfolder; Nothing means the program has not saved yet.
        Dim folder As String = Path.Combine(_home, ".local", "share", "SmsClientSolo")
        If Not Directory.Exists(folder) Then Return Nothing
        Return Directory.GetFiles(folder, "user.config", SearchOption.AllDirectories).FirstOrDefault
    End Function

    Private Function SettingsSaved() As Boolean
        ' The closing configuration tag must be present, so a file that is still being written
        ' does not count as saved.
        Return SettingsFile() IsNot Nothing AndAlso File.ReadAllText(SettingsFile).Contains("</configuration>")
    End Function

    ''' <summary>The saved settings, with AccessDBRoot pointed at the test's folder.</summary>
    Private Sub SaveSettingsWithDatabaseRoot()
        RunUntil("CHANGEIP 1", AddressOf SettingsSaved)
        ' The saved default database root, C:, is replaced with _root, so the program resolves its
        ' database to _mdb.
        File.WriteAllText(SettingsFile, File.ReadAllText(SettingsFile).Replace("<value>C:</value>", "<value>" & _root & "</value>"))
    End Sub

    Private Function LoggedRows() As DataRowCollection
        Dim data As New DataSet
        ' sms.mdb is read as an XML DataSet with its schema, not as an Access file.
        data.ReadXml(_mdb, XmlReadMode.ReadSchema)
        Return data.Tables("smsSendLog").Rows
    End Function

    <Fact>
    Public Sub ChangeIpOneSavesTheAddressPair()
        RunUntil("CHANGEIP 1", AddressOf SettingsSaved)
        Dim settings As String = File.ReadAllText(SettingsFile)
        ' [^/]* stops the match at the first slash, which keeps it inside one setting's element.
        Assert.Matches("name=""WebAddress""[^/]*<value>sms-gateway.example</value>", settings)
        Assert.Matches("name=""pingAddress""[^/]*<value>sms-gateway.example</value>", settings)
    End Sub

    <Fact>
    Public Sub ASendThatSucceedsIsInTheOutboxAndLogged()
        SaveSettingsWithDatabaseRoot()
        Using provider As New Provider("acc1" & vbTab & "pw1" & vbTab & "5")
            ' The message arrives as two arguments and must be logged as one text with a space
            ' between them.
            RunUntil("acc1 pw1 王小明 0912345678 明天 放假", Function() LoggedRows.Count > 0)
            Dim row As DataRow = LoggedRows(0)
            Assert.Equal("王小明", row("recipient1"))
            Assert.Equal("0912345678", row("mobile_no"))
            Assert.Equal("明天 放假", row("Message1"))
            Assert.Contains("發送成功", CStr(row("send_Stat")))
            Assert.Equal("1", row("IsSendSucc"))
            ' date1 is the day of sending.
            Assert.Equal(Date.Today.ToString("yyyyMMdd"), row("date1"))
            Assert.Contains("明天 放假", provider.Outbox.Single)
        End Using
    End Sub

    <Fact>
    Public Sub ASendTheGatewayRefusesIsLoggedAsNotSent()
        SaveSettingsWithDatabaseRoot()
        ' An account credit of 0 makes the gateway refuse the message: the row is logged as not
        ' sent and the outbox stays empty.
        Using provider As New Provider("acc1" & vbTab & "pw1" & vbTab & "0")
            RunUntil("acc1 pw1 王小明 0912345678 明天放假", Function() LoggedRows.Count > 0)
            Assert.Equal("0", LoggedRows(0)("IsSendSucc"))
            Assert.Contains("點數不足", CStr(LoggedRows(0)("send_Stat")))
            Assert.Empty(provider.Outbox)
        End Using
    End Sub

    <Fact>
    Public Sub ASendThatCannotReachTheGatewayIsLoggedAndShownInABalloon()
        SaveSettingsWithDatabaseRoot()
        ' No Provider is running, so the send fails; the balloon is found as a window whose title
        ' starts with the status text that was logged.
        Dim balloonShown As Func(Of Boolean) = Function() Programs.WindowTitles.Any(Function(t) t.StartsWith(CStr(LoggedRows(0)("send_Stat"))))
        ' A balloon of the UI thread's tray window closes itself after its ten seconds.
        RunUntil("acc1 pw1 王小明 0912345678 明天放假", Function() balloonShown() AndAlso Programs.WaitFor(Function() Not balloonShown(), 20))
        Assert.Equal("0", LoggedRows(0)("IsSendSucc"))
    End Sub

    <Fact>
    Public Sub TooFewArgumentsLogTheFormatError()
        SaveSettingsWithDatabaseRoot()
        ' Only three arguments are given; the test waits for both a log row and the format-error
        ' text in TraceLog.Txt under the test's home.
        RunUntil("acc1 pw1 王小明", Function() LoggedRows.Count > 0 AndAlso File.ReadAllText(Path.Combine(_home, "TraceLog.Txt")).Contains("簡訊格式錯誤"))
        Assert.Equal("簡訊格式錯誤", LoggedRows(0)("send_Stat"))
        Assert.Equal("0", LoggedRows(0)("IsSendSucc"))
    End Sub
End Class
