' Loads student and employee records from dBASE tables through a Jet OLE DB connection into the
' DataSet1 "Student" and "Employee" tables, giving each row a numeric MachID. It lets the user
' flag rows in the bound lists and sends each row of BSStudentRight to zKinst under the machine
' number typed in TxtMachNo. Both retrieve handlers share OledbCn, oledbCmd and oledbDr and set
' the StudentDataRetrieved and EmployeeDataRetrieved flags. zKinst is created in Load, and the
' insert handler also needs IsConnected to be true first.
Partial Public Class Frm_InsertUserToIFace302
    Inherits System.Windows.Forms.Form

    Private WithEvents zKinst As IFace302

    ''' <summary>
    ''' Uses the given path as the Data Source with an empty user ID and password, so each retrieve
    ''' reads whatever path its text box holds at click time.
    ''' </summary>
    Public Function locdbf_cnstr(ByVal DBName As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=dBASE IV;Data Source=" & DBName & ";User ID=;Password="
    End Function

    Private Sub BtnRetrieveStudent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRetrieveStudent.Click
        Dim aRow As DataRow = Nothing
        ' Clearing first makes a repeat retrieve replace the rows rather than append them, so the
        ' MachID duplicate check below only sees rows from this load.
        DataSet1.Tables("Student").Clear()
        Frm_Message.MyMessageBox("學生資料讀取中 。。。。", "", 0)
        ' Lets the busy message paint before the blocking read begins.
        My.Application.DoEvents()
        Try
            OledbCn.ConnectionString = locdbf_cnstr(TxtEduDataPath.Text.Trim)

            oledbCmd.Connection = OledbCn
            oledbCmd.Connection.Open()
            Try
                oledbCmd.CommandText = "Select StudF01 , StudF03 , StudF04 , StudF44 From student"

                oledbDr = oledbCmd.ExecuteReader()


                If oledbDr.HasRows = True Then
                    While oledbDr.Read
                        aRow = DataSet1.Tables("Student").NewRow
                        aRow("StuID") = oledbDr("StudF01")
                        ' The card number StudF44 becomes MachID when it is numeric and at most 9
                        ' characters long. Otherwise the trimmed StudF01 is used, keeping only its
                        ' last 9 characters, so an ID of "A0012345678" gives "012345678".
                        If Not IsNumeric(oledbDr("StudF44")) OrElse oledbDr("StudF44").ToString.Trim.Length > 9 Then
                            If oledbDr("StudF01").ToString.Trim.Length > 9 Then
                                aRow("MachID") = oledbDr("StudF01").ToString.Trim.Substring(oledbDr("StudF01").ToString.Trim.Length - 9)
                            Else
                                aRow("MachID") = oledbDr("StudF01").ToString.Trim
                            End If
                        Else
                            aRow("MachID") = oledbDr("StudF44").ToString.Trim
                        End If

                        ' An empty MachID never reaches Substring because IsNumeric("") is false.
                        ' A value with a leading zero, such as "012345678" above, is replaced by a
                        ' time-based number.
                        If Not IsNumeric(aRow("MachID")) OrElse aRow("MachID").ToString.Substring(0, 1) = "0" Then
1:
                            ' The 250 ms sleep makes the next call read a later clock, and the
                            ' GoTo retries while the Select string filter finds the same MachID
                            ' already in the table.
                            aRow("MachID") = GetRandomID_Inst()
                            Threading.Thread.Sleep(250)
                            If DataSet1.Tables("Student").Select("MachID = '" & aRow("MachID") & "'").Count > 0 Then GoTo 1
                        End If
                        aRow("Name1") = oledbDr("StudF03")
                        aRow("Name2") = oledbDr("StudF04")
                        ' CardNumber keeps the raw trimmed StudF44 even when MachID came from
                        ' StudF01.
                        aRow("CardNumber") = oledbDr("StudF44").ToString.Trim
                        aRow("Flags") = False
                        DataSet1.Tables("Student").Rows.Add(aRow)

                    End While

                End If

                StudentDataRetrieved = True
            Catch ex As Exception
                ' Rethrown to the outer Catch, which shows the message and clears the flag; the
                ' inner Finally closes the reader and connection first.
                Throw ex
            Finally
                If oledbDr IsNot Nothing Then oledbDr.Close()
                oledbCmd.Connection.Close()

            End Try
        Catch ex As Exception
            StudentDataRetrieved = False
            MsgBox(ex.Message)
        Finally
            ' Runs on success and on failure, so the busy message is always closed.
            Frm_Message.MyMessageBox_Close()

        End Try


    End Sub
    ''' <summary>
    ''' Joins the hour with no padding, then the minute and second padded to 2 digits and the
    ''' millisecond padded to 3. For example, 9:05:07.042 gives "90507042" and 0:05:07.042 gives
    ''' 507042 after CInt. The largest value, 235959999, fits an Integer, and the same time on
    ''' another day repeats the value.
    ''' </summary>
    Private Function GetRandomID_Inst() As Integer
        Dim nowinst As Date = Now
        Dim str As String = nowinst.Hour.ToString & nowinst.Minute.ToString.PadLeft(2, "0"c) & nowinst.Second.ToString.PadLeft(2, "0"c) & nowinst.Millisecond.ToString.PadLeft(3, "0"c)
        Return CInt(str)
    End Function
    ''' <summary>
    ''' 全選學生
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectAll.Click

        Dim drv As DataRowView
        ' Flags every row the left binding source currently exposes, and EndEdit commits the last
        ' pending edit so bound views update.
        For Each drv In BSStudentLeft
            drv("Flags") = True
        Next
        BSStudentLeft.EndEdit()
    End Sub
    ''' <summary>
    ''' 取消全選學生
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BtnDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDeselectAll.Click
        Dim drv As DataRowView
        ' Clears Flags on the rows of the right binding source only.
        For Each drv In BSStudentRight

            drv("Flags") = False

        Next
        BSStudentRight.EndEdit()
    End Sub

    Private Sub BtnStuInsertToIFace302_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnInsertToIFace302.Click
        If IsConnected = False Then
            MsgBox("未連接")
            Exit Sub
        End If
        ' With OrElse, the numeric comparison only runs once IsNumeric has passed, so text like
        ' "abc" never reaches the conversion.
        If Not IsNumeric(TxtMachNo.Text) OrElse TxtMachNo.Text <= 0 Then
            MsgBox("機號必須是大於 0 的整數")
            Exit Sub
        End If
        Try
            Dim drv As DataRowView
            Dim struct302user As IFace302.Struct_Iface302Users
            For Each drv In BSStudentRight
                ' A row with an empty student ID is reported and skipped, and the loop goes on to
                ' the next row.
                If drv("StuID").length <= 0 Then
                    MsgBox("學生編號不能為空白 (" & drv("Name1") & ")")
                    Continue For
                End If
                Frm_Message.MyMessageBox("學生（" & drv("Name1") & "）資料寫入中。。。", "", 0)
                My.Application.DoEvents()

                ' Resetting the structure each pass stops fields from the previous student
                ' carrying over.
                struct302user = Nothing
                With struct302user
                    ' The device user ID is the derived MachID, not StuID.
                    .UserID = drv("MachID").ToString
                    .UserName = drv("Name1").ToString
                    .Privilege = 0
                    .isEnabled = True
                    .CardNumber = drv("CardNumber").ToString
                End With
                ' A failed insert only shows LastErrorCode and the loop continues; a successful
                ' one writes the card number back through UpdateCardNumberToDatabase.
                If Not zKinst.Iface302InsertUser(TxtMachNo.Text, struct302user, Nothing, Nothing, True, False) Then
                    MsgBox("可能新增失敗 ， 錯誤碼 = " & zKinst.LastErrorCode & ")", MsgBoxStyle.Information)
                Else
                    UpdateCardNumberToDatabase(drv.Row, Enum_StuEmp.student)
                End If

            Next
            ' The user and fingerprint views are rebound once, after all rows are processed.
            Set_BSUser_FingerTmp_DataSource()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Closes the last per-student message, including after an exception.
            Frm_Message.MyMessageBox_Close()

        End Try

    End Sub

    Private Sub btnSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click
        My.Settings.Save()
    End Sub

    Private Sub Frm_InsertUserToIFace302_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub Frm_InsertUserToIFace302_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' While connected, the connect button handler runs before the form closes.
        If IsConnected = True Then
            btnConnect_Click(sender, New System.EventArgs)
        End If

    End Sub

    Private Sub Frm_InsertUserToIFace302_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DGVUserInfo.AutoGenerateColumns = False
        DGVFingerTmp.AutoGenerateColumns = True
        ' Each grid's Tag holds its binding source so handlers can reach the source from the grid.
        DgvStuLeft.Tag = BSStudentLeft
        DGVEmpLeft.Tag = BsEmpLeft

        ' The insert handler depends on this instance, so it must be created before any insert.
        zKinst = New IFace302

    End Sub
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved

    End Sub


    Private Sub BtnRetrieveEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRetrieveEmp.Click
        Dim aRow As DataRow = Nothing
        DataSet1.Tables("Employee").Clear()
        Frm_Message.MyMessageBox("員工資料讀取中 。。。。", "", 0)
        My.Application.DoEvents()
        Try
            ' Uses the same shared connection and command as the student retrieve, with the path
            ' from TxtPubDataPath.
            OledbCn.ConnectionString = locdbf_cnstr(TxtPubDataPath.Text.Trim)

            oledbCmd.Connection = OledbCn
            oledbCmd.Connection.Open()
            Try
                oledbCmd.CommandText = "Select EmpLF01 , EmplF02 , EmplF03 , EmplF54 From Employee"

                oledbDr = oledbCmd.ExecuteReader()

                If oledbDr.HasRows = True Then
                    While oledbDr.Read
                        aRow = DataSet1.Tables("Employee").NewRow
                        aRow("EmpID") = oledbDr("EmplF01")
                        ' Uses the same MachID rules as students, taking the EmplF54 card number
                        ' first and falling back to the last 9 characters of EmplF01.
                        If Not IsNumeric(oledbDr("EmplF54")) OrElse oledbDr("EmplF54").ToString.Trim.Length > 9 Then
                            If oledbDr("EmplF01").ToString.Trim.Length > 9 Then
                                aRow("MachID") = oledbDr("EmplF01").ToString.Trim.Substring(oledbDr("EmplF01").ToString.Trim.Length - 9)
                            Else
                                aRow("MachID") = oledbDr("EmplF01").ToString.Trim
                            End If
                        Else
                            aRow("MachID") = oledbDr("EmplF54").ToString.Trim
                        End If

                        If Not IsNumeric(aRow("MachID")) OrElse aRow("MachID").ToString.Substring(0, 1) = "0" Then
2:
                            ' Retries through label 2 until the time-based ID is unique within the
                            ' Employee table.
                            aRow("MachID") = GetRandomID_Inst()
                            Threading.Thread.Sleep(250)
                            If DataSet1.Tables("Employee").Select("MachID = '" & aRow("MachID") & "'").Count > 0 Then GoTo 2
                        End If
                        aRow("Name1") = oledbDr("EmplF02")
                        aRow("Name2") = oledbDr("EmplF03")
                        aRow("CardNumber") = oledbDr("EmplF54").ToString.Trim
                        aRow("Flags") = False
                        DataSet1.Tables("Employee").Rows.Add(aRow)

                    End While

                End If

                ' Set only after every row has been read; the outer Catch clears it on any
                ' failure.
                EmployeeDataRetrieved = True
            Catch ex As Exception
                Throw ex
            Finally
                If oledbDr IsNot Nothing Then oledbDr.Close()
                oledbCmd.Connection.Close()

            End Try
        Catch ex As Exception
            MsgBox(ex.Message)
            EmployeeDataRetrieved = False
        Finally
            Frm_Message.MyMessageBox_Close()

        End Try

    End Sub

    Private Sub BtnEmpSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEmpSelectAll.Click

        Dim drv As DataRowView

        For Each drv In BsEmpLeft
            ' Flags every row in the left employee binding source.
            drv("Flags") = True

        Next
        BsEmpLeft.EndEdit()

    End Sub

    Private Sub BtnEmpDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEmpDeselectAll.Click

        For Each drv As DataRowView In BSEmpRight

            ' Clears Flags on the right employee rows, and EndEdit then commits the last pending
            ' edit.
            drv("Flags") = False

        Next
        BSEmpRight.EndEdit()

    End Sub

End Class
