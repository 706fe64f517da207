' Compares the form's Student and Employee rows in DataSet1 with the user table that zKinst reads
' from the connected machine, then filters, renumbers or syncs them. Most handlers first check
' IsConnected and stop with a message if it is False. Filter buttons keep their on/off state in
' the button's Tag, and their filters split rows by Flags between a Right list (True) and a Left
' list (null or False). BtnCmpName_Click collects duplicate names into DupNames and then sets
' MachID and Flags by matching unique names. The sync and renumber handlers then act on the rows
' whose Flags is True.
Imports System.Text

Partial Public Class Frm_InsertUserToIFace302
    Inherits System.Windows.Forms.Form

    Public Delegate Sub DelegVerifyCardNumberNotDuplicate(ByVal Cardnumber As String)

    ''' <summary>
    ''' Stored as a Byte in the DupNames UserType column through CByte, so a row's source reads 0
    ''' for student, 1 for employee and 2 for machine.
    ''' </summary>
    Public Enum Enum_StuEmp
        student = 0
        employee = 1
        Machine = 2
    End Enum

    Public Enum UserType
        Student
        Emp
        Machine
    End Enum

    ''' <summary>
    ''' Tag "1" means the not-on-machine filter is active, so a click clears it back to the plain
    ''' Flags split; any other Tag builds the filter.
    ''' </summary>
    Private Sub BtnStuNotSetToMach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStuNotSetToMach.Click

        If IsConnected = False Then
            MsgBox("未連接")
            Return
        End If

        If BtnStuNotSetToMach.Tag = "1" Then
            BtnStuNotSetToMach.Tag = "0"

            Me.BSStudentRight.Filter = "Flags = True"
            Me.BSStudentLeft.Filter = "Flags IS Null Or Flags = False"

            BtnStuNotSetToMach.Text = "未設定到幾台的學生"

        Else
            Dim mystring As StringBuilder = New StringBuilder
            Dim myfilter As String

            For Each row As DataRow In Me.DataSet1.Tables("Student").Rows
                ' A student counts as unregistered when MachID is empty or no row in the user
                ' table zKinst currently holds has that UserID.
                If row("MachID").ToString = "" OrElse Not Me.zKinst.GetUserInfoDatatable.Select("UserID = '" & row("MachID") & "'").Count > 0 Then
                    ' Each match prepends "Or ", e.g. S1 and S2 give "Or StuID = 'S1' Or StuID =
                    ' 'S2' ", and Substring(3) drops the leading "Or " to leave a valid filter
                    ' expression.
                    mystring.Append("Or StuID = '" & row("StuID") & "' ")
                End If
            Next
            myfilter = mystring.ToString

            ' A length over 3 means at least one clause was added; otherwise the filters and Tag
            ' return to the unfiltered state.
            If myfilter.Length > 3 Then
                Me.BSStudentRight.Filter = "(" & myfilter.Substring(3) & ")" & " And (Flags = True)"
                Me.BSStudentLeft.Filter = "(" & myfilter.Substring(3) & ")" & " And (Flags IS Null Or Flags = False)"

                BtnStuNotSetToMach.Tag = "1"
                BtnStuNotSetToMach.Text = "移除過濾"
            Else
                MsgBox("全部 學生 已登記在機台上")
                Me.BSStudentRight.Filter = "Flags = True"
                Me.BSStudentLeft.Filter = "Flags IS Null Or Flags = False"

                BtnStuNotSetToMach.Tag = "0"
                BtnStuNotSetToMach.Text = "未設定到幾台的學生"
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same toggle as the student button, applied to the Employee table keyed by EmpID.
    ''' </summary>
    Private Sub BtnEmpNotSetToMach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEmpNotSetToMach.Click
        If IsConnected = False Then
            MsgBox("未連接")
            Return
        End If

        If BtnEmpNotSetToMach.Tag = "1" Then
            BtnEmpNotSetToMach.Tag = "0"

            Me.BSEmpRight.Filter = "Flags = True"
            Me.BsEmpLeft.Filter = "Flags IS Null Or Flags = False"
            BtnEmpNotSetToMach.Text = "未設定到幾台的員工"

        Else
            Dim mystring As StringBuilder = New StringBuilder

            For Each row As DataRow In Me.DataSet1.Tables("Employee").Rows
                If row("MachID").ToString = "" OrElse Not Me.zKinst.GetUserInfoDatatable.Select("UserID = '" & row("MachID") & "'").Count > 0 Then
                    mystring.Append("Or EmpID = '" & row("EmpID") & "' ")
                End If
            Next

            ' Any appended clause is at least 14 characters, even with an empty EmpID, so this
            ' passes whenever one employee matched.
            If mystring.Length > 5 Then
                Me.BSEmpRight.Filter = "(" & mystring.ToString.Substring(3) & ")" & " And (Flags = True)"
                Me.BsEmpLeft.Filter = "(" & mystring.ToString.Substring(3) & ")" & " And (Flags IS Null Or Flags = False)"

                BtnEmpNotSetToMach.Tag = "1"
                BtnEmpNotSetToMach.Text = "移除過濾"
            Else
                MsgBox("全部 員工 已登記在機台上")
                Me.BSEmpRight.Filter = "Flags = True"
                Me.BsEmpLeft.Filter = "Flags IS Null Or Flags = False"

                BtnEmpNotSetToMach.Tag = "0"
                BtnEmpNotSetToMach.Text = "未設定到幾台的員工"
            End If

        End If

    End Sub

    ''' <summary>
    ''' Tag "0" marks the state where the empty-card filter is applied, so a click removes it; any
    ''' other Tag applies the filter to BSUserInfo.
    ''' </summary>
    Private Sub btnMachNoCardNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMachNoCardNumber.Click
        If IsConnected = False Then
            MsgBox("未連接")
            Return
        End If

        If btnMachNoCardNumber.Tag = "0" Then
            btnMachNoCardNumber.Tag = "1"

            Me.BSUserInfo.RemoveFilter()
            btnMachNoCardNumber.Text = "卡片未設定記錄"

        Else

            btnMachNoCardNumber.Tag = "0"
            Me.BSUserInfo.Filter = "CardNumber = '' Or CardNumber Is Null"
            btnMachNoCardNumber.Text = "移除過濾"

        End If

    End Sub

    ''' <summary>
    ''' Requires a connection, both the employee and the student data loaded, and two Yes answers
    ''' before any row is changed.
    ''' </summary>
    Private Sub BtnEmpManipulateCardNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEmpManipulateCardNo.Click
        If IsConnected = False Then
            MsgBox("未連接")
            Return
        End If

        If EmployeeDataRetrieved = False Then
            MsgBox("請先取 員工資料.")
            Return
        End If

        If StudentDataRetrieved = False Then
            MsgBox("請先取 學生資料。")
            Return
        End If

        If MsgBox("請您先做好 機台 和 補教系統 的備份。 您要繼續嗎 ？？？", MsgBoxStyle.Information + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        If MsgBox("您確定要重整卡號嗎？？？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        Dim mycount As Integer

        mycount = 1

        ' Employees get MachID 1, 2, 3… in table order and students start at 10001, so with 3
        ' employees the first student gets 10001 and the ranges cannot overlap unless there are
        ' more than 10000 employees.
        For Each myrow As DataRow In Me.DataSet1.Tables("Employee").Rows
            myrow.Item("MachID") = mycount
            myrow.Item("Flags") = True
            mycount = mycount + 1
        Next

        mycount = 10001
        For Each myrow As DataRow In Me.DataSet1.Tables("Student").Rows
            myrow.Item("MachID") = mycount
            myrow.Item("Flags") = True
            mycount += 1
        Next

        ' Runs the delete-all handler first, then employee insertion, then student insertion, each
        ' with this click's sender and e.
        BtnDelAllMachUsers_Click(sender, e)

        BtnEmpInsToMach_Click(sender, e)

        BtnStuInsertToIFace302_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Its fields match the columns written to the DupNames table, with UserType holding an
    ''' Enum_StuEmp value.
    ''' </summary>
    Public Structure StructDupNames
        Public UserID As String
        Public UserName As String
        Public UserType As Byte
    End Structure

    Private Sub BtnCmpName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCmpName.Click
        If IsConnected = False Then
            MsgBox("未連接")
            Return
        End If

        ' Missing student data is loaded on demand, and a load failure ends the comparison; a
        ' failed employee load below only shows its message and continues.
        If StudentDataRetrieved = False Then
            Try
                BtnRetrieveStudent_Click(sender, e)
            Catch ex As Exception
                MsgBox(ex.Message)
                Exit Sub
            End Try
        End If

        If EmployeeDataRetrieved = False Then
            Try
                BtnRetrieveEmp_Click(sender, e)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If


        Try
            ' A read failure exits before DupNames is cleared, so the previous comparison results
            ' remain visible.
            zKinst.ReadAllUserInfoToMemory(TxtMachNo.Text.Trim, True, Not ChkReadFingerFaceTmp.Checked)
        Catch ex As Exception
            MsgBox("取機台資料失敗 。 錯誤訊息 ：" & vbCrLf & ex.Message)
            Exit Sub
        End Try

        ' DupNames is emptied on every run so that it holds only this comparison's duplicates.
        Me.DataSet1.Tables("DupNames").Rows.Clear()

        Dim mydt As DataTable
        Dim SortedDt As DataTable
        Dim myRow As DataRow
        Dim DpRow As DataRow
        Dim PreviousValue As String


        SortedDt = Nothing
        DpRow = Nothing
        PreviousValue = ""


        mydt = Me.zKinst.GetUserInfoDatatable
        If mydt Is Nothing Then
            MsgBox("取機台資料失敗。 (Returned Datatable is nothing)")
            Exit Sub
        End If

        ' Remove trailing spaces and NULL padding in machine user names ;  -----
        Dim blnUsernameHasNull As Boolean = False

        ' Each name is cut at its first NUL character, e.g. "Amy" followed by two NULs becomes
        ' "Amy"; only names without a NUL are trimmed instead, so a space before the NUL stays.
        ' The changes are made in mydt itself and affect the name matching further down.
        If ChkRemoveBlank.Checked Then

            For Each machuser As DataRow In mydt.Rows
                Dim pos As Integer
                blnUsernameHasNull = False

                PreviousValue = machuser.Item("Username").ToString

                For pos = 0 To PreviousValue.Length - 1

                    If AscW(PreviousValue.Substring(pos, 1)) = 0 Then ' charcode = NULL

                        machuser("UserName") = PreviousValue.Substring(0, pos)
                        blnUsernameHasNull = True
                        Exit For
                    End If

                Next

                If Not blnUsernameHasNull Then
                    machuser("UserName") = PreviousValue.Trim
                End If

            Next

        End If

        ' Sorting by UserName puts equal names next to each other. Only the second and later
        ' copies are recorded: A, A, B gives one DupNames row.
        SortedDt = New DataView(mydt, "", "UserName", DataViewRowState.CurrentRows).ToTable

        '  Gather machine duplicated names. ; -----

        PreviousValue = ""

        For Each machuser As DataRow In SortedDt.Rows

            ' Both sides are trimmed, so "Amy " and "Amy" count as duplicates here.
            If machuser.Item("UserName").ToString.Trim = PreviousValue Then
                myRow = Me.DataSet1.Tables("DupNames").NewRow
                myRow("UserID") = machuser("UserID").ToString
                myRow("UserName") = machuser("UserName").ToString
                myRow("UserType") = CByte(Enum_StuEmp.Machine)
                Me.DataSet1.Tables("DupNames").Rows.Add(myRow)
            Else
                PreviousValue = machuser.Item("UserName").ToString.Trim
            End If

        Next


        '============================

        '  Gather student duplicated names. ; -----

        PreviousValue = ""

        ' ToTable returns a separate sorted copy, so the Student table's own row order is
        ' unchanged.
        SortedDt = New DataView(Me.DataSet1.Tables("Student"), "", "Name1", DataViewRowState.CurrentRows).ToTable

        For Each student As DataRow In SortedDt.Rows

            ' Unlike the machine pass, Name1 is compared without trimming.
            If student.Item("Name1").ToString = PreviousValue Then
                myRow = Me.DataSet1.Tables("DupNames").NewRow
                myRow("UserID") = student("StuID").ToString
                myRow("UserName") = student("Name1").ToString
                myRow("UserType") = CByte(Enum_StuEmp.student)
                Me.DataSet1.Tables("DupNames").Rows.Add(myRow)
                student("Flags") = True

            Else
                PreviousValue = student.Item("Name1").ToString
            End If

            ' For every student, the first employee whose Name1 equals the student's trimmed name
            ' is added as an employee duplicate and flagged. Quotes are doubled for the filter
            ' syntax. Two students with that name add the same employee twice.
            Dim empFilter As String = "Name1 = '" & student("Name1").ToString.Trim.Replace("'", "''") & "'"
            If Me.DataSet1.Tables("Employee").Select(empFilter).Count > 0 Then
                DpRow = Me.DataSet1.Tables("Employee").Select(empFilter)(0)

                myRow = Me.DataSet1.Tables("DupNames").NewRow
                myRow("UserID") = DpRow("EmpID").ToString
                myRow("UserName") = DpRow("Name1").ToString
                myRow("UserType") = CByte(Enum_StuEmp.employee)
                Me.DataSet1.Tables("DupNames").Rows.Add(myRow)
                DpRow("Flags") = True

            End If

            ' Ends each pass with PreviousValue equal to this row's name, the same value the Else
            ' branch stores.
            PreviousValue = student("Name1").ToString

        Next

        '============================

        PreviousValue = ""

        ' Employees are checked among themselves exactly as in the student pass, without trimming.
        SortedDt = New DataView(Me.DataSet1.Tables("Employee"), "", "Name1", DataViewRowState.CurrentRows).ToTable

        For Each emp As DataRow In SortedDt.Rows

            If emp.Item("Name1").ToString = PreviousValue Then
                myRow = Me.DataSet1.Tables("DupNames").NewRow
                myRow("UserID") = emp("EmpID").ToString
                myRow("UserName") = emp("Name1").ToString
                myRow("UserType") = CByte(Enum_StuEmp.employee)
                Me.DataSet1.Tables("DupNames").Rows.Add(myRow)
                emp("Flags") = True

            Else
                PreviousValue = emp.Item("Name1").ToString
            End If

        Next

        '==========================
        ' Match students to machine users by name; set MachID and Flags unless the name is duplicated.


        For Each student As DataRow In Me.DataSet1.Tables("Student").Rows
            ' Every Flags value is reset first, so after this loop only students matched to a
            ' unique machine name are True.
            student("Flags") = False

            Dim nameFilter As String = "UserName = '" & student.Item("Name1").ToString.Replace("'", "''") & "'"
            ' A name found in DupNames from any source blocks the match, and such a student keeps
            ' its previous MachID.
            If Me.DataSet1.Tables("DupNames").Select(nameFilter).Count > 0 Then
                Continue For
            End If

            If mydt.Select(nameFilter).Count > 0 Then
                ' Takes the UserID of the first machine user with exactly this name, compared
                ' against the possibly cleaned names in mydt.
                student("MachID") = mydt.Select(nameFilter)(0)("UserID")
                student("Flags") = True

            End If
        Next

        '==========================

        ' Match employees to machine users by name; set MachID and Flags unless the name is duplicated.

        For Each emp As DataRow In Me.DataSet1.Tables("Employee").Rows
            ' Same matching as for students: Flags is reset, duplicated names are skipped, and the
            ' first machine user with the name supplies MachID.
            emp("Flags") = False

            Dim nameFilter As String = "UserName = '" & emp.Item("Name1").ToString.Replace("'", "''") & "'"
            If Me.DataSet1.Tables("DupNames").Select(nameFilter).Count > 0 Then
                Continue For
            End If

            If mydt.Select(nameFilter).Count > 0 Then
                emp("MachID") = mydt.Select(nameFilter)(0)("UserID")
                emp("Flags") = True
            End If
        Next

    End Sub

    Private Sub RadEmpCmpAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadEmpCmpAll.CheckedChanged

    End Sub

    ''' <summary>
    ''' Six radio buttons share this handler. The container's Tag ("STU" or "EMP") picks the binding
    ''' source, and the button's own Tag (ALL, T or F) picks the filter.
    ''' </summary>
    Private Sub RadCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadEmpCmpFalse.Click, RadEmpCmpTrue.Click, RadEmpCmpAll.Click, RadStuCmpFalse.Click, RadStuCmpTrue.Click, RadStuCmpAll.Click

        Dim stuemp As String

        stuemp = DirectCast(sender, System.Windows.Forms.RadioButton).Parent.Tag.ToString.ToUpper

        If stuemp = "STU" Then
            Select Case sender.tag.toupper
                Case "ALL"
                    Me.BSStudentCmp.RemoveFilter()
                Case "T"
                    ' Concatenating a Boolean gives its string form, producing the filter "Flags =
                    ' True".
                    Me.BSStudentCmp.Filter = "Flags = " & True
                Case "F"
                    Me.BSStudentCmp.Filter = "Flags = " & False
            End Select

        ElseIf stuemp = "EMP" Then
            Select Case sender.tag.toupper
                Case "ALL"
                    Me.BSEmpCmp.RemoveFilter()
                Case "T"
                    Me.BSEmpCmp.Filter = "Flags = " & True
                Case "F"
                    Me.BSEmpCmp.Filter = "Flags = " & False
            End Select

        End If
    End Sub


    ''' <summary>
    ''' After two confirmations, passes each flagged student and then each flagged employee to
    ''' UpdateCardNumberToDatabase together with its Enum_StuEmp type.
    ''' </summary>
    Private Sub BtnUpdateToMach_And_System_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdateToMach_And_System.Click
        If IsConnected = False Then
            MsgBox("未連接")
            Return
        End If

        If MsgBox("繼續前請您備份補教系統的資料。 您做好備份了嗎 ？？？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        If MsgBox("您確定要 同步 機台(編號) 和 系統（卡號） 的資料嗎 ？？？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' UpdateCardNumberToDatabase

        Try


            Frm_Message.MyMessageBox("學生卡號 與 機薹編號 同步中", "", 0)
            ' DoEvents lets the progress message paint before the long loop starts.
            Application.DoEvents()

            ' Only rows whose Flags was set to True, by the comparison or by renumbering, are
            ' synced.
            For Each MyRow As DataRow In DataSet1.Tables("Student").Select("Flags = " & True)
                UpdateCardNumberToDatabase(MyRow, Enum_StuEmp.student)
            Next

            Frm_Message.MyMessageBox("員工卡號 與 機薹編號 同步中", "", 0)
            Application.DoEvents()

            For Each EmpRow As DataRow In DataSet1.Tables("Employee").Select("Flags = " & True)
                UpdateCardNumberToDatabase(EmpRow, Enum_StuEmp.employee)
            Next

            Frm_Message.MyMessageBox_Close()

            MsgBox("機台(編號) 和 系統（卡號） 的資料 同步完畢。")

        Catch ex As Exception
            ' An exception from any row stops the remaining rows, and the progress message is
            ' closed before the error is shown.
            Frm_Message.MyMessageBox_Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Performs only the connection check and returns.
    ''' </summary>
    Private Sub BtnClearSpace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsConnected = False Then
            MsgBox("未連接")
            Return
        End If
    End Sub

End Class
