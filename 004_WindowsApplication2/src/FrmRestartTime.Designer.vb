<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRestartTime
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkRestartTime1 = New System.Windows.Forms.CheckBox()
        Me.txtRestartTime1 = New System.Windows.Forms.TextBox()
        Me.chkRestartTime2 = New System.Windows.Forms.CheckBox()
        Me.txtRestartTime2 = New System.Windows.Forms.TextBox()
        Me.chkRestartTime3 = New System.Windows.Forms.CheckBox()
        Me.txtRestartTime3 = New System.Windows.Forms.TextBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkRestartTime1
        '
        Me.chkRestartTime1.Location = New System.Drawing.Point(20, 20)
        Me.chkRestartTime1.Name = "chkRestartTime1"
        Me.chkRestartTime1.Size = New System.Drawing.Size(110, 24)
        Me.chkRestartTime1.Text = "重新啟動 1"
        '
        'txtRestartTime1
        '
        Me.txtRestartTime1.Location = New System.Drawing.Point(140, 20)
        Me.txtRestartTime1.MaxLength = 5
        Me.txtRestartTime1.Name = "txtRestartTime1"
        Me.txtRestartTime1.Size = New System.Drawing.Size(80, 22)
        '
        'chkRestartTime2
        '
        Me.chkRestartTime2.Location = New System.Drawing.Point(20, 54)
        Me.chkRestartTime2.Name = "chkRestartTime2"
        Me.chkRestartTime2.Size = New System.Drawing.Size(110, 24)
        Me.chkRestartTime2.Text = "重新啟動 2"
        '
        'txtRestartTime2
        '
        Me.txtRestartTime2.Location = New System.Drawing.Point(140, 54)
        Me.txtRestartTime2.MaxLength = 5
        Me.txtRestartTime2.Name = "txtRestartTime2"
        Me.txtRestartTime2.Size = New System.Drawing.Size(80, 22)
        '
        'chkRestartTime3
        '
        Me.chkRestartTime3.Location = New System.Drawing.Point(20, 88)
        Me.chkRestartTime3.Name = "chkRestartTime3"
        Me.chkRestartTime3.Size = New System.Drawing.Size(110, 24)
        Me.chkRestartTime3.Text = "重新啟動 3"
        '
        'txtRestartTime3
        '
        Me.txtRestartTime3.Location = New System.Drawing.Point(140, 88)
        Me.txtRestartTime3.MaxLength = 5
        Me.txtRestartTime3.Name = "txtRestartTime3"
        Me.txtRestartTime3.Size = New System.Drawing.Size(80, 22)
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(140, 124)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 28)
        Me.btnSave.Text = "儲存"
        '
        'FrmRestartTime
        '
        Me.AcceptButton = Me.btnSave
        Me.ClientSize = New System.Drawing.Size(250, 170)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkRestartTime1, Me.txtRestartTime1, Me.chkRestartTime2, Me.txtRestartTime2, Me.chkRestartTime3, Me.txtRestartTime3, Me.btnSave})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRestartTime"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "重新啟動時間 (HH:mm)"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkRestartTime1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRestartTime1 As System.Windows.Forms.TextBox
    Friend WithEvents chkRestartTime2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRestartTime2 As System.Windows.Forms.TextBox
    Friend WithEvents chkRestartTime3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtRestartTime3 As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
End Class
