''' <summary>
''' Hides the form in the system tray while minimized and brings it back on a double-click of the
''' tray icon; closing it also closes Form1, but only once Form1's SmsThread has stopped running.
''' </summary>
Public Class Form2

    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Form1.SmsThread.IsAlive Then
            Form1.Close()
        End If
    End Sub

    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If WindowState = FormWindowState.Minimized Then
            NotifyIcon1.Visible = True
            Me.ShowInTaskbar = False
            Me.Opacity = 0
            Return
        Else
            NotifyIcon1.Visible = False
            Me.ShowInTaskbar = True
            Me.Opacity = 1
        End If
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        ' Setting Normal raises Resize, whose Else branch shows the window again and hides the
        ' tray icon.
        WindowState = FormWindowState.Normal
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
