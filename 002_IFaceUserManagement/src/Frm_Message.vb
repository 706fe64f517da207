' Shows short messages in one shared window that every call reuses, optionally hiding it after a
' given number of seconds. The shared constructor lays out the form and label once, and the timer
' and a user's close both end in the same hide routine.
Imports System.Windows.Forms

Public Class Frm_Message
    Private Shared WithEvents MsgForm As New Form
    Private Shared WithEvents Timer1 As New System.Windows.Forms.Timer
    Private Shared MsgLabel As New System.Windows.Forms.Label
    Shared Sub New()

        MsgForm.MinimizeBox = False
        MsgForm.MaximizeBox = False
        MsgForm.Size = New System.Drawing.Size(300, 100)
        MsgForm.StartPosition = FormStartPosition.CenterScreen
        MsgForm.AutoSize = True

        MsgLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        MsgLabel.Font = New System.Drawing.Font(MsgLabel.Font.FontFamily, 12)
        MsgLabel.Location = New System.Drawing.Point(0, 20)
        MsgLabel.Height = 20
        ' The label spans the form's starting 300-pixel width, so the centred text sits
        ' mid-window.
        MsgLabel.Width = MsgForm.Width
        MsgForm.Controls.Add(MsgLabel)
    End Sub
    Public Shared Sub MyMessageBox(ByVal Msg As String, Optional ByVal Title As String = "", Optional ByVal Sec As Integer = 0)
        MsgForm.BringToFront()
        ' Stops an earlier message's countdown so it cannot hide this one early; a Sec of zero or
        ' less leaves the window open.
        Frm_Message.Timer1.Enabled = False
        MsgForm.Text = Title
        MsgLabel.Text = Msg
        MsgForm.Show()
        If Sec > 0 Then
            ' Sec 5 gives 5000 milliseconds.
            Frm_Message.Timer1.Interval = Sec * 1000
            Frm_Message.Timer1.Enabled = True
        End If

    End Sub

    Private Shared Sub Timer1_Tick1(sender As Object, e As EventArgs) Handles Timer1.Tick
        MyMessageBox_Close()
    End Sub
    Private Shared Sub MsgForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MsgForm.FormClosing
        ' The user's close only hides the one shared form, so the next message can still show it.
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True : MyMessageBox_Close()
    End Sub
    Public Shared Sub MyMessageBox_Close()
        Frm_Message.Timer1.Enabled = False
        ' Hiding instead of disposing keeps the shared form usable.
        MsgForm.Visible = False
    End Sub
End Class
