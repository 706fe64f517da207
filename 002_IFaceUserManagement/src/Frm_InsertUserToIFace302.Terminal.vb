' Lets an operator move people from local student and employee records onto a face and card
' terminal, and edit the users stored on it. Every terminal action goes through zKinst and follows
' one pattern: check IsConnected, disable the terminal by machine number, do the work, and
' re-enable it in a Finally block. After a terminal change, the user and finger-template tables
' that zKinst keeps in memory are bound again to BSUserInfo and BSFingerTmp. A card swipe on the
' terminal can fill the single-user panel once its number is checked against those tables.
Imports zkemkeeper


Partial Public Class Frm_InsertUserToIFace302
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sends each employee row in BSEmpRight to the terminal. A row is written back to the database
    ''' only if the terminal accepted it.
    ''' </summary>
    Private Sub BtnEmpInsToMach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEmpInsToMach.Click
        Dim strctUsers As IFace302.Struct_Iface302Users
        Dim faceTmp As Nullable(Of IFace302.Struct_IFace302FaceTmp) = Nothing
        If IsConnected = False Then MsgBox("未連接", MsgBoxStyle.OkOnly) : Exit Sub
        ' AndAlso stops the check early, so "> 0" only runs on numeric text. Empty text or "0" is
        ' rejected before the terminal is touched.
        If Not (IsNumeric(TxtMachNo.Text) AndAlso TxtMachNo.Text > 0) Then MsgBox("機號必須是大於 0 的整數", MsgBoxStyle.OkOnly) : Exit Sub

        Try

            ' The inner Finally re-enables the terminal whether the loop finishes or throws. The
            ' outer Catch shows the message, and the outer Finally closes the progress box.
            zKinst.DisAbleIFace302(TxtMachNo.Text)

            Try
                Dim drv As DataRowView
                For Each drv In BSEmpRight
                    ' A row with an empty EmpID is reported and skipped, and the remaining rows
                    ' are still sent.
                    If drv.Item("EmpID").length <= 0 Then MsgBox("學生編號不能為空白 (" & drv("Name1") & ")") : Continue For
                    Frm_Message.MyMessageBox("員工（" & drv("Name1") & "）資料讀取中。。。", "", 0)
                    ' Lets the progress message repaint during this long loop on the UI thread.
                    Application.DoEvents()

                    ' Setting the structure to Nothing zeroes every field, so fields not set
                    ' below, such as UPassword, do not carry values over from the previous row.
                    strctUsers = Nothing
                    strctUsers.UserID = drv.Item("MachID").ToString
                    strctUsers.UserName = drv.Item("Name1").ToString
                    strctUsers.Privilege = 0
                    strctUsers.isEnabled = True
                    strctUsers.CardNumber = drv.Item("CardNumber").ToString


                    ' faceTmp stays Nothing, so no face template is sent with the user.
                    If zKinst.Iface302InsertUser(CType(TxtMachNo.Text, Int16), strctUsers, faceTmp, Nothing, True, False) = False Then
                        MsgBox("可能新增失敗 ， 錯誤碼 = " & zKinst.LastErrorCode & ")", MsgBoxStyle.Information)
                    Else
                        ' Writes MachID into the matching employee record through the employee
                        ' database path.
                        UpdateCardNumberToDatabase(drv.Row, Enum_StuEmp.employee)
                    End If
                Next


                ' Rebinds once after the loop so the grids show the terminal tables as they now
                ' stand.
                Set_BSUser_FingerTmp_DataSource()

            Catch ex As Exception
                Throw ex
            Finally
                zKinst.EnableIFace302(TxtMachNo.Text)
            End Try

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Frm_Message.MyMessageBox_Close()
        End Try
    End Sub

    Private Sub ChooseGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgvStuLeft.CellContentClick, DGVStuRight.CellContentClick, DGVEmpLeft.CellContentClick, DGVEmpRight.CellContentClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        ' Only clicks in the column bound to "Flags" are handled. EndEdit on the grid and then on
        ' its data source commits the toggled checkbox at once, instead of when the cell loses
        ' focus.
        If CType(sender, DataGridView).Columns(e.ColumnIndex).DataPropertyName.ToUpper = "FLAGS" Then
            CType(sender, DataGridView).EndEdit()
            CType(sender, DataGridView).DataSource.endEdit()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub BtnCloseForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCloseForm.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Inserts or overwrites one user from the panel fields. On success it also updates the
    ''' in-memory user table.
    ''' </summary>
    Private Sub BtnIndvInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIndvInsert.Click
        Dim strctUsers As IFace302.Struct_Iface302Users
        Dim faceTmp As Nullable(Of IFace302.Struct_IFace302FaceTmp) = Nothing
        If IsConnected = False Then MsgBox("未連接", MsgBoxStyle.OkOnly) : Exit Sub
        Dim answer As DialogResult

        Try
            zKinst.DisAbleIFace302(TxtMachNo.Text)

            ' These checks run after the terminal is disabled. Exit Sub inside the Try still runs
            ' the Finally, which re-enables it.
            If txtIndvUserID.Text.Trim.Length <= 0 Then MsgBox("使用者編號不能為空白") : Exit Sub
            If Not IsNumeric(txtIndvCardnumber.Text) Then MsgBox("卡號必須是數字") : Exit Sub
            ' The text is compared as a number, so "2147483648" is rejected while "2147483647"
            ' passes.
            If txtIndvCardnumber.Text > 2147483647 Then MsgBox("卡號號碼不能大於 2147483647") : Exit Sub
            If Me.chkIndvEnabled.Checked = False Then
                ' Yes enables the user, No keeps the user disabled, and Cancel leaves without
                ' inserting.
                answer = MsgBox("未啓動，您要啓動嗎？？？", MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel)

                If answer = Windows.Forms.DialogResult.Yes Then
                    chkIndvEnabled.Checked = True
                ElseIf answer = Windows.Forms.DialogResult.No Then
                Else
                    Exit Sub
                End If
            End If

            strctUsers = Nothing
            strctUsers.UserID = txtIndvUserID.Text.Trim
            strctUsers.UserName = txtIndvName.Text.Trim
            strctUsers.CardNumber = txtIndvCardnumber.Text.Trim
            strctUsers.UPassword = ""
            strctUsers.Privilege = 0
            strctUsers.isEnabled = chkIndvEnabled.Checked

            If zKinst.Iface302InsertUser(CType(TxtMachNo.Text, Int16), strctUsers, faceTmp, Nothing, True, True) = False Then
                Throw New Exception("新增使用者失敗")
            End If

            ' Keeps the in-memory table in step with the terminal without reading everything back.
            zKinst.Insert_EditUserDT(strctUsers, faceTmp)

            Set_BSUser_FingerTmp_DataSource()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            zKinst.EnableIFace302(TxtMachNo.Text)
        End Try
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        ' The button's Tag string switches it between connect mode and disconnect mode.
        If btnConnect.Tag = "CONNECT" Then
            Try


                ' An empty address or a failed ping throws before any connection is tried. The
                ' outer Catch then shows the message.
                If TxtIp.Text.Trim.Length <= 0 OrElse Not My.Computer.Network.Ping(TxtIp.Text.Trim) Then Throw New Exception("呼叫 IP: " & TxtIp.Text.Trim & " 失敗")
                If zKinst.connectToMach(TxtIp.Text.Trim, CType(TxtMachNo.Text, Int16)) = True Then
                    IsConnected = True
                    btnConnect.Tag = "DISCONNECT"
                    btnConnect.Text = "離線"
                    btnConnect.ForeColor = Color.Red

                    ' The first read of user data happens with the terminal disabled. If the read
                    ' fails, the message is shown but the connection and the button state are
                    ' kept.
                    zKinst.DisAbleIFace302(TxtMachNo.Text)

                    Try
                        zKinst.ReadAllUserInfoToMemory(CType(TxtMachNo.Text, Integer), False, False)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    Finally
                        zKinst.EnableIFace302(TxtMachNo.Text)
                    End Try


                    Set_BSUser_FingerTmp_DataSource()

                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Else
            Try
                zKinst.DisConnect()
                IsConnected = False
                btnConnect.Tag = "CONNECT"
                btnConnect.Text = "連線"
                btnConnect.ForeColor = Color.Blue

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        End If
    End Sub

    Private Sub BtnReadAllUserInfoFromMach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReadAllUserInfoFromMach.Click
        If IsConnected = False Then MsgBox("未連接", MsgBoxStyle.OkOnly) : Exit Sub
        zKinst.DisAbleIFace302(TxtMachNo.Text)
        Frm_Message.MyMessageBox("機台（使用者）資料讀取中。。", "", 0) : My.Application.DoEvents()

        Try

            ' The third argument is the inverse of ChkReadFingerFaceTmp, so a checked box passes
            ' False.
            zKinst.ReadAllUserInfoToMemory(CType(TxtMachNo.Text.Trim, Integer), True, Not ChkReadFingerFaceTmp.Checked)
            Set_BSUser_FingerTmp_DataSource()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            zKinst.EnableIFace302(TxtMachNo.Text)
            Frm_Message.MyMessageBox_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds both grids to whatever tables zKinst currently returns. Every terminal action calls
    ''' this afterwards.
    ''' </summary>
    Private Sub Set_BSUser_FingerTmp_DataSource()
        BSUserInfo.DataSource = zKinst.GetUserInfoDatatable
        BSFingerTmp.DataSource = zKinst.GetUserFingerTmpDatatable
    End Sub


    Private Sub LeftGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgvStuLeft.DoubleClick, DGVEmpLeft.DoubleClick
        Dim drv As DataRowView
        ' Each left grid's Tag holds its BindingSource. The current row fills the panel, and the
        ' user is always marked enabled.
        If CType(sender.tag, BindingSource).Current Is Nothing Then Exit Sub
        drv = CType(CType(sender.tag, BindingSource).Current, DataRowView)
        txtIndvUserID.Text = drv("MachID").ToString
        txtIndvName.Text = drv("Name1").ToString
        txtIndvCardnumber.Text = drv("CardNumber").ToString
        chkIndvEnabled.Checked = True
    End Sub

    ''' <summary>
    ''' Handles a card swipe reported by the terminal. Nothing happens unless both student and
    ''' employee data have been loaded and chkInsertCardNumber is checked.
    ''' </summary>
    Private Sub ZKinst_CardSwiped(ByVal CardNumber As String) Handles zKinst.CardSwiped
        GlbCardNumber = Nothing

        If StudentDataRetrieved = False Then
            MsgBox("請您按 重新 [ 讀取學生資料 ]")
            Exit Sub
        End If

        If EmployeeDataRetrieved = False Then
            MsgBox("請您按 重新 [ 讀取員工資料資料 ]")
            Exit Sub
        End If

        If chkInsertCardNumber.Checked Then
            Me.verifyCardNumberNotDuplicate(CardNumber)
        End If
    End Sub

    Private Sub verifyCardNumberNotDuplicate(ByVal Cardnumber As String)
        ' The swipe event may arrive off the UI thread. In that case this method calls itself
        ' again through Invoke on the form's thread before touching controls.
        If Me.InvokeRequired Then
            Dim MyDelgate As DelegVerifyCardNumberNotDuplicate = AddressOf verifyCardNumberNotDuplicate
            Invoke(MyDelgate, New Object() {Cardnumber})
            Exit Sub
        End If

        If BSUserInfo.Current Is Nothing Then MsgBox("機台沒有資料 或 機台資料未讀取") : Exit Sub
        ' A negative numeric card number has zKinst.GetFourBytesLength added to it. Both the
        ' lookup and the text box then use the shifted value.
        If IsNumeric(Cardnumber) AndAlso Cardnumber < 0 Then Cardnumber = zKinst.GetFourBytesLength + Cardnumber

        Dim dtr As DataRow()
        ' Looks for an exact text match in the CardNumber column of the terminal user table. If a
        ' user already has the card, that user is reported and the box is left unchanged.
        dtr = zKinst.GetUserInfoDatatable.Select("CardNumber = '" & Cardnumber & "'")


        If dtr.length > 0 Then
            MsgBox("機台上 卡號已設定給使用者 (" & dtr(0).Item("UserID") & " , " & dtr(0).Item("UserName").ToString & ")")
            Exit Sub
        End If

        txtIndvCardnumber.Text = Cardnumber

    End Sub
    Private Sub chkInsertCardNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInsertCardNumber.Click
        IsSettingCard_Set = chkInsertCardNumber.Checked
    End Sub

    Private Sub TxtStudentSrch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStudentSrch.TextChanged
        If Me.TxtStudentSrch.Text.Trim.Length > 0 Then
            ' Doubling single quotes keeps the text valid inside the filter's quoted literal. For
            ' example, "O'Neil" becomes "O''Neil". The filter matches the text anywhere in the ID,
            ' the name or the card number.
            Dim srch As String = Me.TxtStudentSrch.Text.Replace("'", "''")
            BSStudentLeft.Filter = "StuId like '%" & srch & "%' Or Name1 like '%" & srch & "%' or CardNumber Like '%" & srch & "%'"
        Else
            Me.BSStudentLeft.RemoveFilter()
        End If

    End Sub

    Private Sub TxtEmpSrch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEmpSrch.TextChanged
        If Me.TxtEmpSrch.Text.Trim.Length > 0 Then
            Dim srch As String = Me.TxtEmpSrch.Text.Replace("'", "''")
            BsEmpLeft.Filter = "EmpId like '%" & srch & "%' Or Name1 like '%" & srch & "%' or CardNumber Like '%" & srch & "%'"
        Else
            Me.BsEmpLeft.RemoveFilter()
        End If
    End Sub

    ''' <summary>
    ''' Writes the row's MachID into the student or employee table, chosen by Enum_StuEmp. It
    ''' returns the number of affected rows, or 0 after showing an error.
    ''' </summary>
    Private Function UpdateCardNumberToDatabase(ByVal DRow As DataRow, ByVal Enum_StuEmp As Enum_StuEmp) As Integer
        If DRow Is Nothing Then Throw New Exception("Argument DRow is nothing")
        Try
            If Enum_StuEmp = Enum_StuEmp.student Then
                ' Each kind of record lives under its own data path, so the shared connection's
                ' string is reset on every call.
                OledbCn.ConnectionString = locdbf_cnstr(Me.TxtEduDataPath.Text.Trim)
            Else
                OledbCn.ConnectionString = locdbf_cnstr(Me.TxtPubDataPath.Text.Trim)
            End If
            oledbCmd.Connection = OledbCn
            oledbCmd.Connection.Open()
            ' OleDb binds the "?" placeholders by position, not by name. Clearing the parameters
            ' and adding them in order keeps the value first and the key second.
            oledbCmd.Parameters.Clear()
            If Enum_StuEmp = Enum_StuEmp.student Then
                oledbCmd.CommandText = "Update Student Set StudF44 = ? Where StudF01 = ?"
                oledbCmd.Parameters.AddWithValue("StudF44", DRow("MachID").ToString.Trim)
                oledbCmd.Parameters.AddWithValue("StudF01", DRow.Item("StuID").ToString)
            Else
                oledbCmd.CommandText = "Update Employee Set EmplF54 = ? Where EmplF01 = ?"
                oledbCmd.Parameters.AddWithValue("EmplF54", DRow("MachID").ToString.Trim)
                oledbCmd.Parameters.AddWithValue("EmplF01", DRow.Item("EmpID").ToString)
            End If
            Return oledbCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        Finally
            ' Closes the shared connection on every path, so the next call can set a new
            ' connection string.
            If oledbCmd.Connection.State <> ConnectionState.Closed Then oledbCmd.Connection.Close()
        End Try
    End Function

    Private Sub BtnDelMachUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelMachUsers.Click
        If IsConnected = False Then MsgBox("未連接", MsgBoxStyle.OkOnly) : Exit Sub
        If Me.BSUserInfo.Current Is Nothing Then MsgBox("機台沒有使用者資料。") : Exit Sub

        If Not MsgBox("您確定要刪除 機台上 的使用者資料嗎 ？？？？ ", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then Exit Sub

        zKinst.DisAbleIFace302(TxtMachNo.Text)
        Try
            ' The row is removed from the in-memory table only after the terminal delete returns
            ' without error.
            zKinst.DeleteUserInfo(TxtMachNo.Text, BSUserInfo.Current.item("UserID"))
            CType(BSUserInfo.Current, DataRowView).Row.Delete()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            zKinst.EnableIFace302(TxtMachNo.Text)
        End Try


    End Sub

    Private Sub BtnDelAllMachUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelAllMachUsers.Click
        If IsConnected = False Then MsgBox("未連接", MsgBoxStyle.OkOnly) : Exit Sub
        ' Two separate confirmations are needed before every user on the terminal is erased.
        If MsgBox("您確定要 清除 機臺 上的 全部使用者嗎 ？？？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        If MsgBox("如果您繼續的話， 機臺上 的全部使用者資料會被清除。" & vbNewLine & "您確定要繼續嗎 ？？？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        zKinst.DisAbleIFace302(TxtMachNo.Text)
        Try

            zKinst.DeleteAllUserInfo(TxtMachNo.Text)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            zKinst.EnableIFace302(TxtMachNo.Text)
        End Try
    End Sub

    Private Sub TxtUserInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtUserInfo.TextChanged
        ' With empty text the filter is removed. Otherwise quotes are doubled as in the other
        ' search boxes.
        If Me.TxtUserInfo.Text.Trim.Length <= 0 Then Me.BSUserInfo.RemoveFilter() : Exit Sub
        Dim srch As String = TxtUserInfo.Text.Trim.Replace("'", "''")
        BSUserInfo.Filter = "UserID Like '%" & srch & "%' Or Username like '%" & srch & "%' Or CardNumber like '%" & srch & "%'"
    End Sub

    Private Sub DGVUserInfo_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVUserInfo.CellContentClick
    End Sub

    Private Sub DGVUserInfo_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGVUserInfo.CellValueChanged
    End Sub

    ''' <summary>
    ''' Copies the current terminal user into the panel, so an edit followed by the insert button
    ''' overwrites that user.
    ''' </summary>
    Private Sub DGVUserInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGVUserInfo.Click
        If Me.BSUserInfo.Current Is Nothing Then Exit Sub
        txtIndvUserID.Text = BSUserInfo.Current.item("UserID").ToString
        Me.txtIndvName.Text = BSUserInfo.Current.item("UserName").ToString
        txtIndvCardnumber.Text = BSUserInfo.Current.item("CardNumber").ToString
        Me.chkIndvEnabled.Checked = BSUserInfo.Current.item("IsEnabled")
    End Sub

    Private Sub BtnClearCardNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClearCardNumber.Click
        If IsConnected = False Then MsgBox("未連接", MsgBoxStyle.OkOnly) : Exit Sub
        If MsgBox("您確定要清除卡號碼 ？？？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        ' The terminal takes card number 0 as no card; an empty box would fail the insert's number check.
        txtIndvCardnumber.Text = "0"
        ' Reuses the single-user insert, so the user currently in the panel is written back with
        ' only the card number changed.
        Me.BtnIndvInsert_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Keeps the panel in step with the selection, and empties it when no row is current.
    ''' </summary>
    Private Sub DGVUserInfo_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGVUserInfo.SelectionChanged
        If BSUserInfo.Current Is Nothing Then
            Me.ClearPnlIndv()
        Else
            Me.DGVUserInfo_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Only the three text boxes are cleared. chkIndvEnabled keeps its last state.
    ''' </summary>
    Private Sub ClearPnlIndv()
        txtIndvCardnumber.Clear()
        txtIndvName.Clear()
        txtIndvUserID.Clear()
    End Sub
End Class
