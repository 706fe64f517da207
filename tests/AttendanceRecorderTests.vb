' Tests drive the recorder form in-process through the inherited RecorderTest helpers, with Start
' opening the form for a reader model first. Calls that show a modal dialog block the test thread
' until it is closed, so each such test first starts Programs.AnswerDialogs, which types into the
' dialog and presses Return from another thread. AnswerDialogs finds windows by title on the whole
' display, so it relies on tests running one at a time. ReaderFrameTests calls the reader module
' and MyClass1 directly without opening any form.
Imports System.IO
Imports System.Reflection
Imports WindowsApplication2
Imports Xunit

''' <summary>004: swipes from the PRL578 reader, the closing password, the restart times.</summary>
Public Class AttendanceRecorderTests
    Inherits RecorderTest

    <Fact>
    Public Sub ACardNumberIsStoredAndShownInThePopup()
        Start("PRL578")
        ' Setting the text is the swipe, and the assertions read the results straight after, so
        ' the test expects the handler to run during this assignment.
        Recorder.TextBox1.Text = "0012345678"
        Dim row = CardRows().Single
        Assert.Equal("0012345678", row("CARDNO"))
        Assert.Equal(Date.Today.ToString("yyyyMMdd"), row("CADATA"))
        Assert.Matches("^\d\d:\d\d:\d\d$", row("CATIME"))
        Assert.Equal("N", row("CFLAG"))
        ' The record number is two zeros followed by 15 digits, the length
        ' StampsDrawnATenthOfASecondApartDiffer expects of GetYYMHDmmssMi(3).
        Assert.Matches("^00\d{15}$", row("CNO"))
        Assert.Equal("0012345678", Recorder.TextBox2.Text)
        Assert.True(Popup.Visible)
        Assert.Equal("0012345678", Popup.Label1.Text)
        Assert.True(PumpUntil(Function() Not Popup.Visible, 5), "the popup closes after two seconds")
    End Sub

    <Fact>
    Public Sub AChosenPortThatCannotOpenIsShownAndNotSaved()
        Start("PRL578")
        Recorder.txtCom.Text = Path.Combine(Folder, "no-such-port")
        ' This is started before the click because PerformClick does not return until the error
        ' dialog is closed.
        Dim answer = Programs.AnswerDialogs("WindowsApplication2", 1)
        Recorder.Button3.PerformClick()
        Assert.True(answer.Wait(40000), "無法開啓感應機 is shown")
        Assert.Equal("", WindowsApplication2.My.MySettings.Default.ComPort1)
        Assert.True(Recorder.Button3.Visible)
    End Sub

    <Fact>
    Public Sub TheRightPasswordCloses()
        Start("PRL578")
        ' Close shows the password dialog and waits on it, so the answer must already be running.
        Dim answer = Programs.AnswerDialogs("關閉感應程式確認", 1, "1234")
        Recorder.Close()
        answer.Wait()
        Assert.True(Recorder.IsDisposed)
    End Sub

    <Fact>
    Public Sub AWrongPasswordKeepsTheProgramRunning()
        Start("PRL578")
        Dim answer = Programs.AnswerDialogs("關閉感應程式確認", 1, "9999")
        Recorder.Close()
        answer.Wait()
        ' Xvfb has no window manager to minimize to; the window stays open.
        Assert.False(Recorder.IsDisposed)
    End Sub

    <Fact>
    Public Sub ASavedRestartTimeTakesEffect()
        Start("PRL578")
        Dim dialog As FrmRestartTime = WindowsApplication2.My.MyProject.Forms.FrmRestartTime
        dialog.Show()
        dialog.txtRestartTime2.Text = "07:30"
        dialog.chkRestartTime2.Checked = True
        dialog.btnSave.PerformClick()
        Assert.Equal("07:30", WindowsApplication2.My.MySettings.Default.RestartTime2)
        Assert.True(WindowsApplication2.My.MySettings.Default.RestartTime2Active)
        ' A count of 1 with 07:30 in the first slot shows that saving refilled the array from the
        ' active times.
        Assert.Equal(1, PrivateField("RestartTimeArrayCount"))
        Assert.Equal("07:30", CType(PrivateField("RestartTimeArray"), String())(0))
    End Sub

    <Fact>
    Public Sub TheCancelLinkStopsTheCountdown()
        ' The restart time is set to the current minute, so the test waits until at least 15
        ' seconds of that minute remain. For example, at 10:15:50 it waits until about 10:16:00
        ' and then sets "10:16".
        Assert.True(Programs.WaitFor(Function() Now.Second < 45, 20))
        WindowsApplication2.My.MySettings.Default.RestartTime1 = Now.ToString("HH:mm")
        WindowsApplication2.My.MySettings.Default.RestartTime1Active = True
        Start("PRL578")
        Assert.True(PumpUntil(Function() Recorder.Panel8.Visible, 3), "the countdown shows in a restart minute")
        Dim link As LinkLabel = Recorder.LinkLabel1
        ' LinkLabel has no PerformClick, so the protected OnLinkClicked is invoked with its first
        ' link.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        Assert.False(Recorder.Panel8.Visible)
        Assert.True(Recorder.CancelRestart)
        ' After a second of pumping the panel must still be hidden, which shows the countdown does
        ' not reopen it within the same minute.
        Pump(1000)
        Assert.False(Recorder.Panel8.Visible)
    End Sub
End Class

''' <summary>The PRL578_YOYO reader's frame checks and the card record numbers.</summary>
Public Class ReaderFrameTests

    <Fact>
    Public Sub TheCrcOfAKnownFrameIsFoundAndACorruptedOneFails()
        ' The last two bytes hold the check bytes; they are zero while the CRC is computed, then
        ' set to the expected values. Changing byte 3 afterwards must make the check fail.
        Dim frame() As Byte = {&H1, &H3, &H0, &H0, &H0, &H1, &H0, &H0}
        Assert.Equal(&HA, ModuBlack_YOYO.CRCHIGH(frame))
        Assert.Equal(&H84, ModuBlack_YOYO.CRCLOW(frame))
        frame(6) = &HA
        frame(7) = &H84
        Assert.True(ModuBlack_YOYO.ReadInData_CRC_Check(frame))
        frame(3) = &H1
        Assert.False(ModuBlack_YOYO.ReadInData_CRC_Check(frame))
    End Sub

    <Fact>
    Public Sub StampsDrawnATenthOfASecondApartDiffer()
        Dim first As String = MyClass1.GetYYMHDmmssMi(3)
        ' Two stamps taken 100 ms apart must differ, so the stamp has to change more often than
        ' once a second.
        Threading.Thread.Sleep(100)
        Dim second As String = MyClass1.GetYYMHDmmssMi(3)
        Assert.Equal(15, first.Length)
        Assert.NotEqual(first, second)
    End Sub
End Class
