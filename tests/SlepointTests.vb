Imports System.IO
Imports Xunit

''' <summary>005: the SMS account's credit is copied from the provider's users table into SysPar.</summary>
Public Class SlepointTests
    Private ReadOnly _home As String = Programs.NewFolder()
    Private ReadOnly _pubData As String = Programs.NewFolder()

    ''' <summary>
    ''' SysPar.dbf sits in a PUBDATA folder under the folder that LayOut hands to "slepoint PATH",
    ''' so the program finds it from that saved path.
    ''' </summary>
    Private Function SysParFile() As String
        Return Path.Combine(_pubData, "PUBDATA", "SysPar.dbf")
    End Function

    ''' <summary>A SysPar row for the account, and PubDatapath saved through "slepoint PATH".</summary>
    Private Sub LayOut(ByVal account As String, ByVal password As String)
        ' File.Copy does not create missing folders, so PUBDATA is made first.
        Directory.CreateDirectory(Path.GetDirectoryName(SysParFile))
        File.Copy(Path.Combine(Programs.Repo, "005_slepoint", "data", "PUBDATA", "SysPar.dbf"), SysParFile)
        ' The credit SYSF11 starts at "7", a value no Provider in these tests uses, so a test can
        ' tell whether the run overwrote it; SYSF24 and SYSF25 hold the account and password.
        Programs.AppendDbf(SysParFile, New Dictionary(Of String, String) From {{"SYSF01", "school"}, {"SYSF11", "7"}, {"SYSF24", account}, {"SYSF25", password}})
        ' Only this setup run has its exit code checked.
        Assert.Equal(0, Programs.RunAnswering("slepoint.exe", "PATH """ & _pubData & """", _home, _home).ExitCode)
    End Sub

    Private Function Credit() As String
        ' Single throws unless the appended row is the only one in the file.
        Return Programs.ReadDbf(SysParFile).Single()("SYSF11")
    End Function

    <Fact>
    Public Sub AKnownAccountGetsItsPointsInSysPar()
        LayOut("acc1", "pw1")
        ' Each Provider line is account, tab, password, tab, credit; the second account shows that
        ' only the matching row's credit (42, not 9) is copied.
        Using New Provider("acc1" & vbTab & "pw1" & vbTab & "42", "acc2" & vbTab & "pw2" & vbTab & "9")
            Programs.RunAnswering("slepoint.exe", "", _home, _home)
        End Using
        Assert.Equal("42", Credit())
    End Sub

    <Fact>
    Public Sub AWrongPasswordGetsZero()
        ' The account exists but the password differs, so the credit becomes "0" rather than
        ' staying at "7".
        LayOut("acc1", "wrong")
        Using New Provider("acc1" & vbTab & "pw1" & vbTab & "42")
            Programs.RunAnswering("slepoint.exe", "", _home, _home)
        End Using
        Assert.Equal("0", Credit())
    End Sub

    <Fact>
    Public Sub ReadingTurnedOffLeavesSysParAsItWas()
        LayOut("acc1", "pw1")
        ' The switch is turned off in a run before any Provider exists; the later normal run must
        ' then leave the credit at "7".
        Programs.RunAnswering("slepoint.exe", "START_READPOINT FALSE", _home, _home)
        Using New Provider("acc1" & vbTab & "pw1" & vbTab & "42")
            Programs.RunAnswering("slepoint.exe", "", _home, _home)
        End Using
        Assert.Equal("7", Credit())
    End Sub
End Class
