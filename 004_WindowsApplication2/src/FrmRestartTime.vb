''' <summary>
''' Edits the three daily restart times ("HH:mm") and their on/off flags, saves them in My.Settings
''' and puts them into effect in form1.
''' </summary>
Public Class FrmRestartTime

    Private Sub FrmRestartTime_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        txtRestartTime1.Text = My.Settings.RestartTime1
        txtRestartTime2.Text = My.Settings.RestartTime2
        txtRestartTime3.Text = My.Settings.RestartTime3
        chkRestartTime1.Checked = My.Settings.RestartTime1Active
        chkRestartTime2.Checked = My.Settings.RestartTime2Active
        chkRestartTime3.Checked = My.Settings.RestartTime3Active
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        My.Settings.RestartTime1 = txtRestartTime1.Text.Trim
        My.Settings.RestartTime2 = txtRestartTime2.Text.Trim
        My.Settings.RestartTime3 = txtRestartTime3.Text.Trim
        My.Settings.RestartTime1Active = chkRestartTime1.Checked
        My.Settings.RestartTime2Active = chkRestartTime2.Checked
        My.Settings.RestartTime3Active = chkRestartTime3.Checked
        My.Settings.Save()
        form1.FillRestartTimeArray()
        Me.Close()
    End Sub
End Class
