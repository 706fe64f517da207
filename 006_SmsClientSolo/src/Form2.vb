''' <summary>
''' Lets a user change the saved root folder where the SMS database is looked for, and hides the
''' window into a tray icon while minimized. After a password prompt, it keeps asking for a folder
''' until the user cancels or sms.mdb is found under that folder's fixed subpath, which is then
''' saved to settings.
''' </summary>
Public Class Form2

    Private Sub Form2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        ' Any other input, including Cancel's empty string, returns before the folder prompt.
        If InputBox("更改儲存簡訊發送記錄的根資料夾. 請您輸入密碼" & vbCrLf & vbCrLf & "(hint: 2-----11) ") <> "23057711" Then
            MsgBox("密碼錯誤")
            Exit Sub
        End If

        Dim newFolder As String
        Do While True
            ' The Cancel button returns an empty string; it, CANCEL or 取消 leaves the loop.
            newFolder = InputBox("請您輸入新路徑 (Cancel = '取消')" & vbCrLf & vbCrLf & "eg: C: Or \\ServerName Or \\192.168.0.1", , My.Settings.AccessDBRoot.Trim)
            If newFolder.Trim = "" OrElse newFolder.Trim.ToUpper = "CANCEL" OrElse newFolder.Trim = "取消" Then Exit Do
            ' The root is accepted only if the fixed relative path exists under it; entering C:
            ' checks C:\VD20\Education05\EduData\sms.mdb.
            If My.Computer.FileSystem.FileExists(newFolder.Trim & "\VD20\Education05\EduData\sms.mdb") Then
                My.Settings.AccessDBRoot = newFolder.Trim
                My.Settings.Save()
                MsgBox("更新成功")
                Exit Do
            End If
            ' On a missing file, the full checked path is shown and the loop asks again.
            MsgBox("Path '" & newFolder.Trim & "\VD20\Education05\EduData\sms.mdb' Not Found")
        Loop
    End Sub

    ''' <summary>
    ''' Closing this form ends the whole process.
    ''' </summary>
    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Minimizing leaves only the tray icon visible; restoring reverses all three settings.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.NotifyIcon1.Visible = True
            Me.ShowInTaskbar = False
            Me.Opacity = 0
        Else
            Me.NotifyIcon1.Visible = False
            Me.ShowInTaskbar = True
            Me.Opacity = 1
        End If
    End Sub

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text &= " (" & My.Settings.WebAddress & ")"
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        Me.WindowState = FormWindowState.Normal
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' Double-clicking the grid leads to the same password prompt as double-clicking the form.
        Form2_DoubleClick(DataGridView1, e)
    End Sub
End Class
