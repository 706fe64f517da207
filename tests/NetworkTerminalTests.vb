Imports System.IO
Imports Xunit

''' <summary>004 with the ST680 and SF1000T network terminals, through the drivers' stand-ins.</summary>
Public Class NetworkTerminalTests
    Inherits RecorderTest

    Private Function BackupLines() As String()
        Dim backup As String = Path.Combine(Data, "EDUDATA", "ATTSecondary")
        ' A missing backup counts as no lines, so PumpUntil can poll before the file is created.
        Return If(File.Exists(backup), File.ReadAllLines(backup), New String() {})
    End Function

    <Fact>
    Public Sub AnSt680BatchIsStoredAndBackedUp()
        ' Both cards are queued before the form starts, so the first poll reads them as one batch.
        File.WriteAllLines(Path.Combine(Folder, "st680-swipes.txt"), {"A1234567", "B7654321"})
        Start("ST680")
        Assert.True(PumpUntil(Function() CardRows.Count = 2 AndAlso BackupLines.Length = 2))
        Dim rows = CardRows()
        Assert.Equal({"A1234567", "B7654321"}, rows.Select(Function(r) r("CARDNO")))
        Assert.Equal(Date.Today.ToString("yyyyMMdd"), rows(0)("CADATA"))
        ' ST680 rows keep the minute with 00 seconds, unlike SF1000T rows, which keep the seconds.
        Assert.Matches("^\d\d:\d\d:00$", rows(0)("CATIME"))
        Assert.Equal("N", rows(0)("CFLAG"))
        ' The backup line repeats the stored values as quoted, comma-separated fields.
        Assert.Contains("'" & rows(1)("CNO") & "','B7654321','" & rows(1)("CADATA") & "','" & rows(1)("CATIME") & "','N'", BackupLines(1))
        Assert.True(PumpUntil(Function() Popup.Label1.Text = "B7654321", 5))
    End Sub

    <Fact>
    Public Sub AnSf1000tBatchIsStoredWithItsStateAndLeavesTheTerminal()
        File.WriteAllLines(Path.Combine(Folder, "sf6000-swipes.txt"), {"12345", "1234567890"})
        Start("SF1000T")
        Assert.True(PumpUntil(Function() CardRows.Count = 2))
        Dim rows = CardRows()
        ' Card numbers become eight digits: 12345 is padded to 00012345, and 1234567890 keeps its
        ' last eight, 34567890.
        Assert.Equal({"00012345", "34567890"}, rows.Select(Function(r) r("CARDNO")))
        Assert.Matches("^\d\d:\d\d:\d\d$", rows(0)("CATIME"))
        Assert.Equal("1", rows(0)("SchNo"))
        ' The later polls must not store the same batch again.
        Pump(2500)
        Assert.Equal(2, CardRows.Count)
        File.AppendAllText(Path.Combine(Folder, "sf6000-swipes.txt"), "777" & vbLf)
        Assert.True(PumpUntil(Function() CardRows.Count = 3))
        Assert.Equal("00000777", CardRows(2)("CARDNO"))
        ' The backup keeps both batches through the ticks that follow.
        Pump(2500)
        Assert.Equal({"00012345", "34567890", "00000777"}, BackupLines.Select(Function(line) line.Split(","c)(1).Trim("'"c)))
    End Sub

    <Fact>
    Public Sub AnSf1000tBatchThatCouldNotBeStoredIsReadAgain()
        Dim table As String = Path.Combine(Data, "TMPDATA", "CardData.dbf")
        ' With the table moved away, the insert fails and raises an error dialog titled with the
        ' program's name.
        File.Move(table, table & ".away")
        File.WriteAllLines(Path.Combine(Folder, "sf6000-swipes.txt"), {"2468"})
        ' The insert's error is answered once the table is back, for the next poll to store it.
        Dim answer = Threading.Tasks.Task.Run(
            Sub()
                Programs.WaitFor(Function() Programs.WindowTitles.Contains("WindowsApplication2"))
                File.Move(table & ".away", table)
                Programs.XDoTool("key Return")
            End Sub)
        Start("SF1000T")
        Assert.True(PumpUntil(Function() answer.IsCompleted AndAlso CardRows.Count = 1))
        Assert.Equal("00002468", CardRows(0)("CARDNO"))
    End Sub

    <Fact>
    Public Sub AnUnreachableSf1000tIsPolledAgainFromTheRestartButton()
        Dim answer = Programs.AnswerDialogs("WindowsApplication2", 1)
        Start("SF1000T")
        answer.Wait()
        ' After the failed poll, the restart button is shown.
        Assert.True(Recorder.btnRestartSt680.Visible)
        ' A long outage: more failed polls than 16 bits count.
        Dim retries = GetType(WindowsApplication2.form1).GetField("RetryTimes", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' ChangeType converts 65535 to whatever type the field has, so the retry count sits at the
        ' largest 16-bit value before the restart.
        retries.SetValue(Recorder, Convert.ChangeType(UInt16.MaxValue, retries.FieldType))
        Recorder.btnRestartSt680.PerformClick()
        Pump(1500)
        File.WriteAllLines(Path.Combine(Folder, "sf6000-swipes.txt"), {"4321"})
        Assert.True(PumpUntil(Function() CardRows.Count = 1))
        Assert.Equal("00004321", CardRows(0)("CARDNO"))
        ' A successful poll after the restart hides the button again.
        Assert.False(Recorder.btnRestartSt680.Visible)
    End Sub
End Class
