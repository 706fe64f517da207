<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請勿使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.DataSet1 = New System.Data.DataSet()
        Me.DataTable1 = New System.Data.DataTable()
        Me.DataColumn1 = New System.Data.DataColumn()
        Me.DataColumn2 = New System.Data.DataColumn()
        Me.DataColumn3 = New System.Data.DataColumn()
        Me.DataColumn4 = New System.Data.DataColumn()
        Me.DataColumn5 = New System.Data.DataColumn()
        Me.DataColumn6 = New System.Data.DataColumn()
        Me.DataColumn7 = New System.Data.DataColumn()
        Me.DataColumn8 = New System.Data.DataColumn()
        Me.DataColumn9 = New System.Data.DataColumn()
        Me.DataColumn10 = New System.Data.DataColumn()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.SnoDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RecNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SendStatusDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mobileNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.smsMsg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.smsSucc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SmsTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SmsDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.smsSNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WrittenToDBF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.lblDBError = New System.Windows.Forms.Label()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10})
        Me.DataTable1.TableName = "SmsSendStatus"
        '
        'DataColumn1
        '
        Me.DataColumn1.AutoIncrement = True
        Me.DataColumn1.AutoIncrementSeed = CType(1, Long)
        Me.DataColumn1.Caption = "序號"
        Me.DataColumn1.ColumnName = "Sno"
        Me.DataColumn1.DataType = GetType(Short)
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = "收件者"
        Me.DataColumn2.ColumnName = "recName"
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "發送失敗原因"
        Me.DataColumn3.ColumnName = "SendStatus"
        '
        'DataColumn4
        '
        Me.DataColumn4.Caption = "日期"
        Me.DataColumn4.ColumnName = "smsDate"
        '
        'DataColumn5
        '
        Me.DataColumn5.Caption = "時間"
        Me.DataColumn5.ColumnName = "smsTime"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "smsSno"
        '
        'DataColumn7
        '
        Me.DataColumn7.Caption = "訊息"
        Me.DataColumn7.ColumnName = "smsMsg"
        '
        'DataColumn8
        '
        Me.DataColumn8.Caption = "成功Flag"
        Me.DataColumn8.ColumnName = "smsSucc"
        '
        'DataColumn9
        '
        Me.DataColumn9.Caption = "手機號碼"
        Me.DataColumn9.ColumnName = "mobileNo"
        '
        'DataColumn10
        '
        Me.DataColumn10.Caption = "是否寫入資料表"
        Me.DataColumn10.ColumnName = "WrittenToDBF"
        Me.DataColumn10.DefaultValue = "0"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SnoDataGridViewTextBoxColumn, Me.RecNameDataGridViewTextBoxColumn, Me.SendStatusDataGridViewTextBoxColumn, Me.mobileNo, Me.smsMsg, Me.smsSucc, Me.SmsTime, Me.SmsDate, Me.smsSNo, Me.WrittenToDBF})
        Me.DataGridView1.DataMember = "SmsSendStatus"
        Me.DataGridView1.DataSource = Me.DataSet1
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(1, 2)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(650, 407)
        Me.DataGridView1.TabIndex = 0
        '
        'SnoDataGridViewTextBoxColumn
        '
        Me.SnoDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.SnoDataGridViewTextBoxColumn.DataPropertyName = "Sno"
        Me.SnoDataGridViewTextBoxColumn.HeaderText = "序號"
        Me.SnoDataGridViewTextBoxColumn.Name = "SnoDataGridViewTextBoxColumn"
        Me.SnoDataGridViewTextBoxColumn.ReadOnly = True
        Me.SnoDataGridViewTextBoxColumn.Width = 54
        '
        'RecNameDataGridViewTextBoxColumn
        '
        Me.RecNameDataGridViewTextBoxColumn.DataPropertyName = "recName"
        Me.RecNameDataGridViewTextBoxColumn.HeaderText = "收件者"
        Me.RecNameDataGridViewTextBoxColumn.Name = "RecNameDataGridViewTextBoxColumn"
        Me.RecNameDataGridViewTextBoxColumn.ReadOnly = True
        '
        'SendStatusDataGridViewTextBoxColumn
        '
        Me.SendStatusDataGridViewTextBoxColumn.DataPropertyName = "SendStatus"
        Me.SendStatusDataGridViewTextBoxColumn.HeaderText = "發送結果"
        Me.SendStatusDataGridViewTextBoxColumn.Name = "SendStatusDataGridViewTextBoxColumn"
        Me.SendStatusDataGridViewTextBoxColumn.ReadOnly = True
        Me.SendStatusDataGridViewTextBoxColumn.Width = 250
        '
        'mobileNo
        '
        Me.mobileNo.DataPropertyName = "mobileNo"
        Me.mobileNo.HeaderText = "手機號碼"
        Me.mobileNo.Name = "mobileNo"
        Me.mobileNo.ReadOnly = True
        '
        'smsMsg
        '
        Me.smsMsg.DataPropertyName = "smsMsg"
        Me.smsMsg.HeaderText = "傳送訊息"
        Me.smsMsg.Name = "smsMsg"
        Me.smsMsg.ReadOnly = True
        '
        'smsSucc
        '
        Me.smsSucc.DataPropertyName = "smsSucc"
        Me.smsSucc.HeaderText = "SendSuccessful"
        Me.smsSucc.Name = "smsSucc"
        Me.smsSucc.ReadOnly = True
        Me.smsSucc.Visible = False
        '
        'SmsTime
        '
        Me.SmsTime.DataPropertyName = "smsTime"
        Me.SmsTime.HeaderText = "發送時間"
        Me.SmsTime.Name = "SmsTime"
        Me.SmsTime.ReadOnly = True
        '
        'SmsDate
        '
        Me.SmsDate.DataPropertyName = "smsDate"
        Me.SmsDate.HeaderText = "發送日期"
        Me.SmsDate.Name = "SmsDate"
        Me.SmsDate.ReadOnly = True
        '
        'smsSNo
        '
        Me.smsSNo.DataPropertyName = "smsSno"
        Me.smsSNo.HeaderText = "簡訊SNo"
        Me.smsSNo.Name = "smsSNo"
        Me.smsSNo.ReadOnly = True
        Me.smsSNo.Visible = False
        '
        'WrittenToDBF
        '
        Me.WrittenToDBF.DataPropertyName = "WrittenToDBF"
        Me.WrittenToDBF.HeaderText = "WrittenToDBF"
        Me.WrittenToDBF.Name = "WrittenToDBF"
        Me.WrittenToDBF.Visible = False
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "SmsClient"
        Me.NotifyIcon1.Visible = True
        '
        'lblDBError
        '
        Me.lblDBError.AutoSize = True
        Me.lblDBError.ForeColor = System.Drawing.Color.Red
        Me.lblDBError.Location = New System.Drawing.Point(275, 9)
        Me.lblDBError.Name = "lblDBError"
        Me.lblDBError.Size = New System.Drawing.Size(0, 12)
        Me.lblDBError.TabIndex = 1
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(654, 412)
        Me.Controls.Add(Me.lblDBError)
        Me.Controls.Add(Me.DataGridView1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form2"
        Me.ShowInTaskbar = False
        Me.Text = "補教大掌櫃(SmsClient X86 X64) Ver 2.101.05.2515"
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents DataTable1 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents SnoDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RecNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SendStatusDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mobileNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents smsMsg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents smsSucc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SmsTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SmsDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents smsSNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WrittenToDBF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblDBError As System.Windows.Forms.Label
End Class
