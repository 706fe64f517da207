Imports System.IO
Imports IFaceUserManagement
Imports Xunit

''' <summary>
''' 002 in this process: the main form as My.Application creates it, on student and staff tables the
''' test writes, with the terminal's stand-in at 127.0.0.1.
''' </summary>
Public Class IFaceUserManagementTests
    Implements IDisposable
    Private Const Title As String = "IFaceUserManagement"
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets a fresh folder whose tables
    ''' start from the repository's copies.
    ''' </summary>
    Private ReadOnly _folder As String = Programs.NewFolder()
    Private ReadOnly _eduData As String = Path.Combine(_folder, "EduData")
    Private ReadOnly _pubData As String = Path.Combine(_folder, "PubData")
    ''' <summary>
    ''' Saved here so that Dispose can restore the working directory that the constructor changes.
    ''' </summary>
    Private ReadOnly _previousFolder As String = Environment.CurrentDirectory
    Private ReadOnly Manager As Frm_InsertUserToIFace302

    Public Sub New()
        ' The copies keep their subfolders, so EduData and PubData match the two paths typed into
        ' the form below.
        For Each table As String In {"EduData/student.dbf", "PubData/Employee.dbf"}
            Directory.CreateDirectory(Path.Combine(_folder, Path.GetDirectoryName(table)))
            File.Copy(Path.Combine(Programs.Repo, "002_IFaceUserManagement", "data", table), Path.Combine(_folder, table))
        Next
        ' These four students cover the MachID cases that TheListsLoadWithTheMachIdRule checks: a
        ' plain card, no card with a twelve-digit id, a card with a leading zero, and a ten-digit
        ' card.
        AddStudent("1001", "王小明", "12345")
        AddStudent("123456789012", "李大華", "")
        AddStudent("2002", "陳美麗", "0123")
        AddStudent("3003", "林志玲", "1234567890")
        ' The first staff row has no card number and the second has 888; the second shares its
        ' name with a student, which the name comparison later reports in DupNames.
        Programs.AppendDbf(Path.Combine(_pubData, "Employee.dbf"), New Dictionary(Of String, String) From {{"EmplF01", "E01"}, {"EmplF02", "張老師"}, {"EmplF54", ""}})
        Programs.AppendDbf(Path.Combine(_pubData, "Employee.dbf"), New Dictionary(Of String, String) From {{"EmplF01", "E02"}, {"EmplF02", "陳美麗"}, {"EmplF54", "888"}})
        ' Sets the working folder so that any relative path the program resolves stays inside the
        ' test folder.
        Environment.CurrentDirectory = _folder
        Dim terminal As New zkemkeeper.CZKEM
        terminal.Connect_Net("127.0.0.1", 4370)
        terminal.ClearData(1, 5)
        ' Taken from My.Forms, so the form is the same default instance that the program shows,
        ' not a separately constructed one.
        Manager = IFaceUserManagement.My.MyProject.Forms.Frm_InsertUserToIFace302
        Manager.Show()
        ' Processes pending messages so the shown form finishes loading before the test overwrites
        ' its boxes.
        Application.DoEvents()
        Manager.TxtEduDataPath.Text = _eduData
        Manager.TxtPubDataPath.Text = _pubData
        Manager.TxtIp.Text = "127.0.0.1"
        Manager.TxtMachNo.Text = "1"
    End Sub

    ''' <summary>
    ''' Fields that are not listed are left blank by AppendDbf, so an empty card writes a blank
    ''' StudF44.
    ''' </summary>
    Private Sub AddStudent(ByVal id As String, ByVal name As String, ByVal card As String)
        Programs.AppendDbf(Path.Combine(_eduData, "student.dbf"), New Dictionary(Of String, String) From {{"StudF01", id}, {"StudF03", name}, {"StudF44", card}})
    End Sub

    ''' <summary>A control of the form that it keeps Private.</summary>
    Private Function Box(ByVal name As String) As Control
        ' Find searches nested containers, and Single fails the test at once if the name is
        ' missing or repeated.
        Return Manager.Controls.Find(name, True).Single
    End Function

    Private Function Students() As DataTable
        Return Manager.DataSet1.Tables("Student")
    End Function

    Private Function Student(ByVal id As String) As DataRow
        ' Single makes the lookup fail if the id matches no row or more than one.
        Return Students.Select("StuID = '" & id & "'").Single
    End Function

    Private Function TerminalUsers() As DataTable
        ' Rows.Find on this table needs a primary key; the tests look up terminal users by their
        ' user id through it.
        Return CType(Manager.BSUserInfo.DataSource, DataTable)
    End Function

    ''' <summary>
    ''' Both lists must be read before a test ticks, searches or compares students or staff.
    ''' </summary>
    Private Sub ReadBoth()
        Press(Manager.BtnRetrieveStudent)
        Press(Manager.BtnRetrieveEmp)
    End Sub

    Private Sub Connect()
        Press(Manager.btnConnect)
        ' The button's Tag holds the connection state: DISCONNECT while connected, and CONNECT
        ' after a failed or ended connection.
        Assert.Equal("DISCONNECT", Manager.btnConnect.Tag)
    End Sub

    ''' <summary>Clicks a button as the user does; PerformClick skips one on a tab page not shown.</summary>
    Private Shared Sub Press(ByVal button As Control)
        ' OnClick is Protected, so reflection calls it directly and raises Click even for a button
        ' on a tab page that is not selected.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
    End Sub

    ''' <summary>Clicks a button whose dialogs (count of them, this form's) are each answered with Return.</summary>
    Private Sub ClickAnswering(ByVal button As Control, ByVal dialogs As Integer)
        ' The answering task starts before the press, because the press blocks on the first modal
        ' dialog until that dialog is answered.
        Dim answers = Programs.AnswerDialogs(Title, dialogs)
        Press(button)
        ' A timeout means fewer dialogs appeared than were counted, or they did not close after
        ' Return.
        Assert.True(answers.Wait(40000), "the dialogs were answered")
    End Sub

    <Fact>
    Public Sub TheListsLoadWithTheMachIdRule()
        ReadBoth()
        Assert.Equal(4, Students.Rows.Count)
        ' A card number becomes the MachID unchanged.
        Assert.Equal("12345", Student("1001")("MachID"))
        ' With no card, the MachID is the id's last nine digits: 123456789012 gives 456789012.
        Assert.Equal("456789012", Student("123456789012")("MachID"))
        ' A ten-digit card is not used, and the MachID falls back to the id, 3003.
        Assert.Equal("3003", Student("3003")("MachID"))
        ' A card with a leading zero, 0123, is not used either; the replacement is generated, so
        ' the test only checks its form.
        Dim regenerated As String = Student("2002")("MachID").ToString
        Assert.True(IsNumeric(regenerated) AndAlso Not regenerated.StartsWith("0") AndAlso regenerated <> "123")
        Dim staff As DataRow = Manager.DataSet1.Tables("Employee").Select("EmpID = 'E01'").Single
        ' A staff member without a card still gets a numeric MachID.
        Assert.True(IsNumeric(staff("MachID")))
        Assert.Equal("888", Manager.DataSet1.Tables("Employee").Select("EmpID = 'E02'").Single()("MachID"))
    End Sub

    <Fact>
    Public Sub AWrongFolderShowsTheErrorAndTheNextReadWorks()
        ' A folder that does not exist shows one error dialog and leaves the student table empty.
        Manager.TxtEduDataPath.Text = Path.Combine(_folder, "nowhere")
        ClickAnswering(Manager.BtnRetrieveStudent, 1)
        Assert.Equal(0, Students.Rows.Count)
        ' A folder without the table: the first read's query fails after the connection opened.
        Manager.TxtEduDataPath.Text = _pubData
        ClickAnswering(Manager.BtnRetrieveStudent, 1)
        ' OledbCn is private; the test reads it to check that the failed query left the connection
        ' closed, so the next read can open it again.
        Dim connection As Object = GetType(Frm_InsertUserToIFace302).GetField("OledbCn", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Manager)
        Assert.Equal(ConnectionState.Closed, CType(connection.State, ConnectionState))
        Manager.TxtEduDataPath.Text = _eduData
        Press(Manager.BtnRetrieveStudent)
        ' The third read proves that neither failure left state behind that blocks a good read.
        Assert.Equal(4, Students.Rows.Count)
    End Sub

    <Fact>
    Public Sub TheReadingMessageClosedByTheUserShowsAgain()
        Frm_Message.MyMessageBox("學生資料讀取中 。。。。", "", 0)
        ' The message form is found by its label text among the open forms and closed the way a
        ' user would; ReadBoth must still load every student afterwards.
        Application.OpenForms.Cast(Of Form).Single(Function(f) f.Visible AndAlso f.Controls.OfType(Of Label).Any(Function(l) l.Text = "學生資料讀取中 。。。。")).Close()
        ReadBoth()
        Assert.Equal(4, Students.Rows.Count)
    End Sub

    ''' <summary>
    ''' Clicks the middle of a grid's cell with the mouse, then puts the pointer back: the keys that
    ''' answer dialogs go to the window under it.
    ''' </summary>
    Private Shared Sub ClickCell(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        ' GetCellDisplayRectangle gives client coordinates, and RectangleToScreen turns them into
        ' the screen coordinates that xdotool needs; the cell must be displayed, or the rectangle
        ' is empty.
        Dim cell As Drawing.Rectangle = grid.RectangleToScreen(grid.GetCellDisplayRectangle(column, row, False))
        ' The click lands on the cell's centre: a cell at 100,200 sized 80 by 20 is clicked at
        ' 140,210; mousemove restore then puts the pointer back.
        Programs.XDoTool("mousemove " & (cell.X + cell.Width \ 2) & " " & (cell.Y + cell.Height \ 2) & " click 1 mousemove restore")
        ' Pump instead of Sleep, so the click's messages are handled on this thread, which owns
        ' the form.
        RecorderTest.Pump(700)
    End Sub

    <Fact>
    Public Sub PeopleAreChosenAndSearched()
        ReadBoth()
        ' Ticking the third left row moves student 2002 to the right list, which leaves three rows
        ' on the left.
        ClickCell(Manager.DgvStuLeft, 0, 2)
        Assert.Equal({"2002"}, Manager.BSStudentRight.Cast(Of DataRowView).Select(Function(r) r("StuID").ToString))
        Assert.Equal(3, Manager.DgvStuLeft.Rows.Count)
        ' The top row twice: the row that takes the ticked row's place moves at the second tick.
        ClickCell(Manager.DgvStuLeft, 0, 0)
        ClickCell(Manager.DgvStuLeft, 0, 0)
        Assert.Equal({"1001", "123456789012", "2002"}, Manager.BSStudentRight.Cast(Of DataRowView).Select(Function(r) r("StuID").ToString))
        Assert.Equal({"3003"}, Manager.DgvStuLeft.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)("StuID").ToString))
        ' The last left row is ticked too, so all four students are now on the right.
        ClickCell(Manager.DgvStuLeft, 0, 0)
        Assert.Equal(4, Manager.BSStudentRight.Count)
        ' Unticking a row in the right list sends that student back to the left.
        ClickCell(Manager.DGVStuRight, 0, 0)
        Assert.Equal(3, Manager.BSStudentRight.Count)
        Press(Manager.BtnSelectAll)
        Assert.Equal(4, Manager.BSStudentRight.Count)
        Assert.Equal(0, Manager.BSStudentLeft.Count)
        Press(Manager.BtnDeselectAll)
        Assert.Equal(0, Manager.BSStudentRight.Count)
        ' The search filters as the text changes: part of a name leaves one student, and a staff
        ' id leaves one staff member.
        Manager.TxtStudentSrch.Text = "王小"
        Assert.Equal(1, Manager.BSStudentLeft.Count)
        Manager.TxtEmpSrch.Text = "E02"
        Assert.Equal(1, Manager.BsEmpLeft.Count)
    End Sub

    <Fact>
    Public Sub ABlankAddressFailsAtThePingAndATerminalConnectsAndDisconnects()
        ' An empty address fails before any connection is made; its single dialog is answered, and
        ' the Tag stays CONNECT.
        Manager.TxtIp.Text = ""
        ClickAnswering(Manager.btnConnect, 1)
        Assert.Equal("CONNECT", Manager.btnConnect.Tag)
        Manager.TxtIp.Text = "127.0.0.1"
        Connect()
        ' Pressing the button again while connected disconnects.
        Press(Manager.btnConnect)
        Assert.Equal("CONNECT", Manager.btnConnect.Tag)
    End Sub

    <Fact>
    Public Sub ChosenStudentsAndStaffAreEnrolledAndTheirMachIdsWritten()
        ReadBoth()
        Connect()
        ' Ticks students by setting the Flags column directly, the value the enrol button reads.
        Student("123456789012")("Flags") = True
        Student("1001")("Flags") = True
        Press(Manager.BtnInsertToIFace302)
        ' The student without a card is enrolled under the MachID taken from its id, 456789012.
        Assert.Equal("李大華", TerminalUsers.Rows.Find("456789012")("UserName"))
        Assert.Equal("12345", TerminalUsers.Rows.Find("12345")("CardNumber"))
        Dim written = Programs.ReadDbf(Path.Combine(_eduData, "student.dbf")).Single(Function(r) r("StudF01") = "123456789012")
        ' The generated MachID is written back into the student's card field, StudF44.
        Assert.Equal("456789012", written("StudF44"))
        Manager.DataSet1.Tables("Employee").Select("EmpID = 'E02'").Single()("Flags") = True
        Press(Manager.BtnEmpInsToMach)
        Assert.NotNull(TerminalUsers.Rows.Find("888"))
        Assert.Equal("888", Programs.ReadDbf(Path.Combine(_pubData, "Employee.dbf")).Single(Function(r) r("EmplF01") = "E02")("EmplF54"))
        ' The same students again: the terminal has them, so each refusal shows its error code.
        ClickAnswering(Manager.BtnInsertToIFace302, 2)
    End Sub

    <Fact>
    Public Sub OneUserIsAddedItsCardClearedAndUsersDeleted()
        Connect()
        ' Box reaches these controls by name because the form keeps them private.
        Box("txtIndvUserID").Text = "777"
        Box("txtIndvName").Text = "單一"
        Box("txtIndvCardnumber").Text = "5555"
        CType(Box("chkIndvEnabled"), CheckBox).Checked = True
        Press(Manager.BtnIndvInsert)
        Assert.Equal("5555", TerminalUsers.Rows.Find("777")("CardNumber"))
        ' Makes user 777 the current row; the clearing that follows is checked against that user.
        Manager.BSUserInfo.Position = Manager.BSUserInfo.Find("UserID", "777")
        ClickAnswering(Manager.BtnClearCardNumber, 1)
        Assert.Equal("", TerminalUsers.Rows.Find("777")("CardNumber"))
        Box("txtIndvUserID").Text = "778"
        Box("txtIndvCardnumber").Text = "6666"
        Press(Manager.BtnIndvInsert)
        ' After this, 777 has no card and 778 has 6666: the first press narrows the list to one of
        ' them, and the second press shows both again.
        Press(Manager.btnMachNoCardNumber)
        Assert.Equal(1, Manager.BSUserInfo.Count)
        Press(Manager.btnMachNoCardNumber)
        Assert.Equal(2, Manager.BSUserInfo.Count)
        Manager.ChkReadFingerFaceTmp.Checked = True
        ' Reading again with templates still finds exactly the two users added.
        Press(Manager.BtnReadAllUserInfoFromMach)
        Assert.Equal(2, TerminalUsers.Rows.Count)
        Manager.BSUserInfo.Position = Manager.BSUserInfo.Find("UserID", "777")
        ClickAnswering(Manager.BtnDelMachUsers, 1)
        Assert.Null(TerminalUsers.Rows.Find("777"))
        ' Deleting all users asks twice, and both dialogs are answered; the reread then finds no
        ' users.
        ClickAnswering(Manager.BtnDelAllMachUsers, 2)
        Press(Manager.BtnReadAllUserInfoFromMach)
        Assert.Equal(0, TerminalUsers.Rows.Count)
    End Sub

    <Fact>
    Public Sub ASwipedCardFillsThePanelUnlessAnotherUserHoldsIt()
        ReadBoth()
        Connect()
        Box("txtIndvUserID").Text = "900"
        Box("txtIndvCardnumber").Text = "4242"
        Press(Manager.BtnIndvInsert)
        ' With this box ticked, a swiped card fills the empty card box of the panel.
        Manager.chkInsertCardNumber.Checked = True
        Box("txtIndvCardnumber").Text = ""
        ' Card 3000000000 belongs to no terminal user, so its swipe fills the box.
        File.AppendAllText(Path.Combine(_folder, "zkem-swipes.txt"), "3000000000" & vbLf)
        Assert.True(RecorderTest.PumpUntil(Function() Box("txtIndvCardnumber").Text = "3000000000", 10))
        ' Card 4242 belongs to user 900, so its swipe raises a dialog about its holder, and the
        ' box keeps the earlier card.
        Dim answer = Programs.AnswerDialogs(Title, 1)
        File.AppendAllText(Path.Combine(_folder, "zkem-swipes.txt"), "4242" & vbLf)
        Assert.True(RecorderTest.PumpUntil(Function() answer.IsCompleted, 20), "the card's holder is shown")
        Assert.Equal("3000000000", Box("txtIndvCardnumber").Text)
    End Sub

    <Fact>
    Public Sub WhoIsNotOnTheTerminalIsShown()
        ReadBoth()
        Connect()
        Student("1001")("Flags") = True
        Press(Manager.BtnInsertToIFace302)
        Student("1001")("Flags") = False
        ' 1001 was enrolled, so the first press lists the three students not on the terminal, and
        ' the second press lists all four again.
        Press(Manager.BtnStuNotSetToMach)
        Assert.Equal(3, Manager.BSStudentLeft.Count)
        Press(Manager.BtnStuNotSetToMach)
        Assert.Equal(4, Manager.BSStudentLeft.Count)
    End Sub

    <Fact>
    Public Sub RenumberingEnrolsEveryoneAgain()
        ReadBoth()
        Connect()
        ' Renumbering asks four times, then enrols all six people: the students as 10001 to 10004,
        ' and a staff member among them as 1.
        ClickAnswering(Manager.BtnEmpManipulateCardNo, 4)
        Assert.Equal(6, TerminalUsers.Rows.Count)
        Assert.NotNull(TerminalUsers.Rows.Find("1"))
        Assert.NotNull(TerminalUsers.Rows.Find("10004"))
        Assert.Equal({"10001", "10002", "10003", "10004"}, Programs.ReadDbf(Path.Combine(_eduData, "student.dbf")).Select(Function(r) r("StudF44")).OrderBy(Function(m) m))
    End Sub

    <Fact>
    Public Sub NamesAreComparedAndTheMatchesWritten()
        ReadBoth()
        Connect()
        ' 501 matches one student's name; 502 matches a name on both lists; 503 and 504 repeat
        ' another student's name.
        For Each user In {({"501", "王小明"}), ({"502", "陳美麗"}), ({"503", "李大華"}), ({"504", "李大華"})}
            Box("txtIndvUserID").Text = user(0)
            Box("txtIndvName").Text = user(1)
            Box("txtIndvCardnumber").Text = "0"
            Press(Manager.BtnIndvInsert)
        Next
        Press(Manager.BtnCmpName)
        ' Each duplicate becomes name/UserType; the test expects type 2 for the name two terminal
        ' users share and type 1 for the name found on both lists.
        Dim duplicates = Manager.DataSet1.Tables("DupNames").Rows.Cast(Of DataRow).Select(Function(r) r("UserName") & "/" & r("UserType")).ToList
        Assert.Contains("李大華/2", duplicates)
        Assert.Contains("陳美麗/1", duplicates)
        ' Only the unambiguous match is ticked and takes the terminal's id, 501; the ambiguous
        ' names stay unticked.
        Assert.Equal(True, Student("1001")("Flags"))
        Assert.Equal("501", Student("1001")("MachID"))
        Assert.Equal(False, Student("123456789012")("Flags"))
        Assert.Equal(False, Student("2002")("Flags"))
        Press(Manager.RadStuCmpTrue)
        Assert.Equal(1, Manager.BSStudentCmp.Count)
        ' Writing to the terminal and the system answers three dialogs, after which 1001's card
        ' field holds 501.
        ClickAnswering(Manager.BtnUpdateToMach_And_System, 3)
        Assert.Equal("501", Programs.ReadDbf(Path.Combine(_eduData, "student.dbf")).Single(Function(r) r("StudF01") = "1001")("StudF44"))
    End Sub

    <Fact>
    Public Sub NamesAreComparedWithNoTerminalUsersAndThenWithNoStaff()
        ' A fresh copy of the staff table, with no rows added, so no staff are read.
        Dim noStaff As String = Path.Combine(_folder, "NoStaff")
        Directory.CreateDirectory(noStaff)
        File.Copy(Path.Combine(Programs.Repo, "002_IFaceUserManagement", "data", "PubData", "Employee.dbf"), Path.Combine(noStaff, "Employee.dbf"))
        Manager.TxtPubDataPath.Text = noStaff
        ReadBoth()
        Connect()
        Press(Manager.BtnCmpName)
        ' With no users on the terminal, the comparison finds no duplicates and ticks nobody.
        Assert.Equal(0, Manager.DataSet1.Tables("DupNames").Rows.Count)
        Assert.Equal(False, Student("1001")("Flags"))
        Box("txtIndvUserID").Text = "501"
        Box("txtIndvName").Text = "王小明"
        Box("txtIndvCardnumber").Text = "0"
        Press(Manager.BtnIndvInsert)
        ' Once 501 is added, the match works even with the staff list empty.
        Press(Manager.BtnCmpName)
        Assert.Equal("501", Student("1001")("MachID"))
    End Sub

    <Fact>
    Public Sub ThePathsAreTheSettingsToSave()
        ' The staff folder's box is on the staff tab, bound once that tab is shown.
        Dim page As Control = Manager.TxtPubDataPath
        ' Climbs the parents to the enclosing tab page; selecting it and pumping messages creates
        ' the binding that WriteValue uses.
        Do Until TypeOf page Is TabPage
            page = page.Parent
        Loop
        CType(page.Parent, TabControl).SelectedTab = CType(page, TabPage)
        Application.DoEvents()
        Manager.TxtPubDataPath.Text = Path.Combine(_folder, "staff")
        ' WriteValue pushes the text into the bound setting now instead of waiting for validation.
        Manager.TxtPubDataPath.DataBindings(0).WriteValue()
        Assert.Equal(Path.Combine(_folder, "staff"), IFaceUserManagement.My.MySettings.Default.PubDataPath)
        Manager.TxtIp.Text = "127.0.0.1"
        Manager.TxtIp.DataBindings(0).WriteValue()
        Assert.Equal("127.0.0.1", IFaceUserManagement.My.MySettings.Default.IP)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A disposed default instance is replaced by a new one the next time My.Forms is read, so
        ' each test gets its own form.
        Manager.Dispose()
        Environment.CurrentDirectory = _previousFolder
    End Sub
End Class
