Partial Class Frm_InsertUserToIFace302
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle10 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle11 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle12 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle13 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle14 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle15 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle16 = New System.Windows.Forms.DataGridViewCellStyle
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.BtnStuNotSetToMach = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtStudentSrch = New System.Windows.Forms.TextBox
        Me.ChkDelBeforeFill = New System.Windows.Forms.CheckBox
        Me.BtnRetrieveStudent = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtnInsertToIFace302 = New System.Windows.Forms.Button
        Me.TxtEduDataPath = New System.Windows.Forms.TextBox
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.DgvStuLeft = New System.Windows.Forms.DataGridView
        Me.FlagsDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.StuIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MachID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Name1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CardNumberDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BSStudentLeft = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataSet1 = New System.Data.DataSet
        Me.DataTable1 = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn12 = New System.Data.DataColumn
        Me.DataColumn13 = New System.Data.DataColumn
        Me.DataTable2 = New System.Data.DataTable
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
        Me.DataColumn10 = New System.Data.DataColumn
        Me.DataColumn11 = New System.Data.DataColumn
        Me.DataColumn14 = New System.Data.DataColumn
        Me.DupNames = New System.Data.DataTable
        Me.DataColumn15 = New System.Data.DataColumn
        Me.DataColumn16 = New System.Data.DataColumn
        Me.DataColumn17 = New System.Data.DataColumn
        Me.BtnDeselectAll = New System.Windows.Forms.Button
        Me.BtnSelectAll = New System.Windows.Forms.Button
        Me.DGVStuRight = New System.Windows.Forms.DataGridView
        Me.FlagsDataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.StuIDDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Name1DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CardNumberDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BSStudentRight = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer
        Me.BtnEmpNotSetToMach = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.TxtEmpSrch = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.BtnEmpInsToMach = New System.Windows.Forms.Button
        Me.BtnRetrieveEmp = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtPubDataPath = New System.Windows.Forms.TextBox
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer
        Me.DGVEmpLeft = New System.Windows.Forms.DataGridView
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.EmpID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BsEmpLeft = New System.Windows.Forms.BindingSource(Me.components)
        Me.BtnEmpDeselectAll = New System.Windows.Forms.Button
        Me.BtnEmpSelectAll = New System.Windows.Forms.Button
        Me.DGVEmpRight = New System.Windows.Forms.DataGridView
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BSEmpRight = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.SplitContainer10 = New System.Windows.Forms.SplitContainer
        Me.btnMachNoCardNumber = New System.Windows.Forms.Button
        Me.ChkReadFingerFaceTmp = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TxtUserInfo = New System.Windows.Forms.TextBox
        Me.BtnReadAllUserInfoFromMach = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer
        Me.DGVUserInfo = New System.Windows.Forms.DataGridView
        Me.UserIDDGVC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UserNameDGVC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CardNumberDGVC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IsEnabledDGVC = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.PrivilegeDGVC = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BSUserInfo = New System.Windows.Forms.BindingSource(Me.components)
        Me.DGVFingerTmp = New System.Windows.Forms.DataGridView
        Me.BSFingerTmp = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.SplitContainer11 = New System.Windows.Forms.SplitContainer
        Me.ChkRemoveBlank = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GrpRadEmpCmp = New System.Windows.Forms.GroupBox
        Me.RadEmpCmpFalse = New System.Windows.Forms.RadioButton
        Me.RadEmpCmpTrue = New System.Windows.Forms.RadioButton
        Me.RadEmpCmpAll = New System.Windows.Forms.RadioButton
        Me.GrpRadStuCmp = New System.Windows.Forms.GroupBox
        Me.RadStuCmpFalse = New System.Windows.Forms.RadioButton
        Me.RadStuCmpTrue = New System.Windows.Forms.RadioButton
        Me.RadStuCmpAll = New System.Windows.Forms.RadioButton
        Me.BtnUpdateToMach_And_System = New System.Windows.Forms.Button
        Me.BtnCmpName = New System.Windows.Forms.Button
        Me.SplitContainer12 = New System.Windows.Forms.SplitContainer
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.DataGridViewCheckBoxColumn3 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BSStudentCmp = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.DataGridViewCheckBoxColumn4 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BSEmpCmp = New System.Windows.Forms.BindingSource(Me.components)
        Me.BtnEmpManipulateCardNo = New System.Windows.Forms.Button
        Me.BtnDelAllMachUsers = New System.Windows.Forms.Button
        Me.BtnDelMachUsers = New System.Windows.Forms.Button
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer9 = New System.Windows.Forms.SplitContainer
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnConnect = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnSaveSettings = New System.Windows.Forms.Button
        Me.TxtMachNo = New System.Windows.Forms.TextBox
        Me.TxtIp = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.chkInsertCardNumber = New System.Windows.Forms.CheckBox
        Me.BtnClearCardNumber = New System.Windows.Forms.Button
        Me.BtnIndvInsert = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtIndvUserID = New System.Windows.Forms.TextBox
        Me.txtIndvName = New System.Windows.Forms.TextBox
        Me.label16 = New System.Windows.Forms.Label
        Me.label15 = New System.Windows.Forms.Label
        Me.chkIndvEnabled = New System.Windows.Forms.CheckBox
        Me.label89 = New System.Windows.Forms.Label
        Me.txtIndvCardnumber = New System.Windows.Forms.TextBox
        Me.label55 = New System.Windows.Forms.Label
        Me.BtnCloseForm = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.DgvStuLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSStudentLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DupNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVStuRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSStudentRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.SplitContainer8.Panel1.SuspendLayout()
        Me.SplitContainer8.Panel2.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        CType(Me.DGVEmpLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BsEmpLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVEmpRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSEmpRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SplitContainer10.Panel1.SuspendLayout()
        Me.SplitContainer10.Panel2.SuspendLayout()
        Me.SplitContainer10.SuspendLayout()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.DGVUserInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSUserInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGVFingerTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSFingerTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.SplitContainer11.Panel1.SuspendLayout()
        Me.SplitContainer11.Panel2.SuspendLayout()
        Me.SplitContainer11.SuspendLayout()
        Me.GrpRadEmpCmp.SuspendLayout()
        Me.GrpRadStuCmp.SuspendLayout()
        Me.SplitContainer12.Panel1.SuspendLayout()
        Me.SplitContainer12.Panel2.SuspendLayout()
        Me.SplitContainer12.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSStudentCmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSEmpCmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.SplitContainer9.Panel1.SuspendLayout()
        Me.SplitContainer9.Panel2.SuspendLayout()
        Me.SplitContainer9.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1014, 465)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1006, 440)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "學生"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnStuNotSetToMach)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TxtStudentSrch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChkDelBeforeFill)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnRetrieveStudent)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnInsertToIFace302)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TxtEduDataPath)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 434)
        Me.SplitContainer1.SplitterDistance = 61
        Me.SplitContainer1.TabIndex = 0
        '
        'BtnStuNotSetToMach
        '
        Me.BtnStuNotSetToMach.Location = New System.Drawing.Point(247, 31)
        Me.BtnStuNotSetToMach.Name = "BtnStuNotSetToMach"
        Me.BtnStuNotSetToMach.Size = New System.Drawing.Size(133, 23)
        Me.BtnStuNotSetToMach.TabIndex = 6
        Me.BtnStuNotSetToMach.Tag = "0"
        Me.BtnStuNotSetToMach.Text = "未設定到幾台的學生"
        Me.ToolTip1.SetToolTip(Me.BtnStuNotSetToMach, "會比對機臺上的 使用者編號 和 補教系統上學生卡號。")
        Me.BtnStuNotSetToMach.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(57, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "關鍵字"
        '
        'TxtStudentSrch
        '
        Me.TxtStudentSrch.Location = New System.Drawing.Point(103, 32)
        Me.TxtStudentSrch.Name = "TxtStudentSrch"
        Me.TxtStudentSrch.Size = New System.Drawing.Size(139, 22)
        Me.TxtStudentSrch.TabIndex = 4
        '
        'ChkDelBeforeFill
        '
        Me.ChkDelBeforeFill.AutoSize = True
        Me.ChkDelBeforeFill.Location = New System.Drawing.Point(736, 11)
        Me.ChkDelBeforeFill.Name = "ChkDelBeforeFill"
        Me.ChkDelBeforeFill.Size = New System.Drawing.Size(48, 16)
        Me.ChkDelBeforeFill.TabIndex = 2
        Me.ChkDelBeforeFill.Text = "覆蓋"
        Me.ChkDelBeforeFill.UseVisualStyleBackColor = True
        Me.ChkDelBeforeFill.Visible = False
        '
        'BtnRetrieveStudent
        '
        Me.BtnRetrieveStudent.Location = New System.Drawing.Point(381, 6)
        Me.BtnRetrieveStudent.Name = "BtnRetrieveStudent"
        Me.BtnRetrieveStudent.Size = New System.Drawing.Size(127, 23)
        Me.BtnRetrieveStudent.TabIndex = 3
        Me.BtnRetrieveStudent.Text = "重新 [ 讀取學生資料 ]"
        Me.ToolTip1.SetToolTip(Me.BtnRetrieveStudent, "讀取資料時，如卡號(=機台編號)未設定時（空白，不是數字，長度大於九），" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " 系統會自動填入編號 （學生編號 或 自動編號）但不會寫入到補教系統 或 機台裏。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "如確定要寫入時 請您按一下 [新增/更新 到機台]。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.BtnRetrieveStudent.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "學生資料庫路經"
        '
        'BtnInsertToIFace302
        '
        Me.BtnInsertToIFace302.ForeColor = System.Drawing.Color.Blue
        Me.BtnInsertToIFace302.Location = New System.Drawing.Point(874, 30)
        Me.BtnInsertToIFace302.Name = "BtnInsertToIFace302"
        Me.BtnInsertToIFace302.Size = New System.Drawing.Size(121, 27)
        Me.BtnInsertToIFace302.TabIndex = 0
        Me.BtnInsertToIFace302.Text = "新增/更新 到機台"
        Me.BtnInsertToIFace302.UseVisualStyleBackColor = True
        '
        'TxtEduDataPath
        '
        Me.TxtEduDataPath.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "EduDataPath", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TxtEduDataPath.Location = New System.Drawing.Point(103, 6)
        Me.TxtEduDataPath.Name = "TxtEduDataPath"
        Me.TxtEduDataPath.Size = New System.Drawing.Size(277, 22)
        Me.TxtEduDataPath.TabIndex = 1
        Me.TxtEduDataPath.Text = My.MySettings.Default.EduDataPath
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DGVStuRight)
        Me.SplitContainer2.Size = New System.Drawing.Size(1000, 369)
        Me.SplitContainer2.SplitterDistance = 544
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.DgvStuLeft)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.BtnDeselectAll)
        Me.SplitContainer3.Panel2.Controls.Add(Me.BtnSelectAll)
        Me.SplitContainer3.Size = New System.Drawing.Size(544, 369)
        Me.SplitContainer3.SplitterDistance = 479
        Me.SplitContainer3.TabIndex = 0
        '
        'DgvStuLeft
        '
        Me.DgvStuLeft.AllowUserToAddRows = False
        Me.DgvStuLeft.AllowUserToDeleteRows = False
        Me.DgvStuLeft.AutoGenerateColumns = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvStuLeft.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DgvStuLeft.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvStuLeft.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FlagsDataGridViewCheckBoxColumn, Me.StuIDDataGridViewTextBoxColumn, Me.MachID, Me.Name1DataGridViewTextBoxColumn, Me.CardNumberDataGridViewTextBoxColumn})
        Me.DgvStuLeft.DataSource = Me.BSStudentLeft
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvStuLeft.DefaultCellStyle = DataGridViewCellStyle2
        Me.DgvStuLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvStuLeft.Location = New System.Drawing.Point(0, 0)
        Me.DgvStuLeft.Name = "DgvStuLeft"
        Me.DgvStuLeft.RowTemplate.Height = 24
        Me.DgvStuLeft.Size = New System.Drawing.Size(477, 367)
        Me.DgvStuLeft.TabIndex = 0
        '
        'FlagsDataGridViewCheckBoxColumn
        '
        Me.FlagsDataGridViewCheckBoxColumn.DataPropertyName = "Flags"
        Me.FlagsDataGridViewCheckBoxColumn.HeaderText = "選"
        Me.FlagsDataGridViewCheckBoxColumn.Name = "FlagsDataGridViewCheckBoxColumn"
        Me.FlagsDataGridViewCheckBoxColumn.Width = 40
        '
        'StuIDDataGridViewTextBoxColumn
        '
        Me.StuIDDataGridViewTextBoxColumn.DataPropertyName = "StuID"
        Me.StuIDDataGridViewTextBoxColumn.HeaderText = "學生編號"
        Me.StuIDDataGridViewTextBoxColumn.Name = "StuIDDataGridViewTextBoxColumn"
        Me.StuIDDataGridViewTextBoxColumn.ReadOnly = True
        Me.StuIDDataGridViewTextBoxColumn.Width = 125
        '
        'MachID
        '
        Me.MachID.DataPropertyName = "MachID"
        Me.MachID.HeaderText = "機台編號/學生卡號"
        Me.MachID.Name = "MachID"
        Me.MachID.ReadOnly = True
        Me.MachID.Width = 125
        '
        'Name1DataGridViewTextBoxColumn
        '
        Me.Name1DataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Name1DataGridViewTextBoxColumn.DataPropertyName = "Name1"
        Me.Name1DataGridViewTextBoxColumn.HeaderText = "姓名"
        Me.Name1DataGridViewTextBoxColumn.Name = "Name1DataGridViewTextBoxColumn"
        Me.Name1DataGridViewTextBoxColumn.ReadOnly = True
        '
        'CardNumberDataGridViewTextBoxColumn
        '
        Me.CardNumberDataGridViewTextBoxColumn.DataPropertyName = "CardNumber"
        Me.CardNumberDataGridViewTextBoxColumn.HeaderText = "機台卡號"
        Me.CardNumberDataGridViewTextBoxColumn.Name = "CardNumberDataGridViewTextBoxColumn"
        Me.CardNumberDataGridViewTextBoxColumn.ReadOnly = True
        Me.CardNumberDataGridViewTextBoxColumn.Visible = False
        '
        'BSStudentLeft
        '
        Me.BSStudentLeft.DataMember = "Student"
        Me.BSStudentLeft.DataSource = Me.DataSet1
        Me.BSStudentLeft.Filter = "Flags IS Null Or Flags = False"
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Tables.AddRange(New System.Data.DataTable() {Me.DataTable1, Me.DataTable2, Me.DupNames})
        '
        'DataTable1
        '
        Me.DataTable1.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn12, Me.DataColumn13})
        Me.DataTable1.TableName = "Student"
        '
        'DataColumn1
        '
        Me.DataColumn1.Caption = "學生編號"
        Me.DataColumn1.ColumnName = "StuID"
        '
        'DataColumn2
        '
        Me.DataColumn2.Caption = "中文姓名"
        Me.DataColumn2.ColumnName = "Name1"
        '
        'DataColumn3
        '
        Me.DataColumn3.Caption = "英文姓名"
        Me.DataColumn3.ColumnName = "Name2"
        '
        'DataColumn4
        '
        Me.DataColumn4.Caption = "機台編號/卡號"
        Me.DataColumn4.ColumnName = "CardNumber"
        '
        'DataColumn5
        '
        Me.DataColumn5.Caption = "補習狀態"
        Me.DataColumn5.ColumnName = "TuiStat"
        '
        'DataColumn6
        '
        Me.DataColumn6.Caption = "選"
        Me.DataColumn6.ColumnName = "Flags"
        Me.DataColumn6.DataType = GetType(Boolean)
        Me.DataColumn6.DefaultValue = False
        '
        'DataColumn12
        '
        Me.DataColumn12.ColumnName = "InsertCard"
        '
        'DataColumn13
        '
        Me.DataColumn13.ColumnName = "MachID"
        '
        'DataTable2
        '
        Me.DataTable2.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10, Me.DataColumn11, Me.DataColumn14})
        Me.DataTable2.TableName = "Employee"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "EmpID"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "Name1"
        '
        'DataColumn9
        '
        Me.DataColumn9.ColumnName = "Name2"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "CardNumber"
        '
        'DataColumn11
        '
        Me.DataColumn11.ColumnName = "Flags"
        Me.DataColumn11.DataType = GetType(Boolean)
        Me.DataColumn11.DefaultValue = False
        '
        'DataColumn14
        '
        Me.DataColumn14.ColumnName = "MachID"
        '
        'DupNames
        '
        Me.DupNames.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn15, Me.DataColumn16, Me.DataColumn17})
        Me.DupNames.TableName = "DupNames"
        '
        'DataColumn15
        '
        Me.DataColumn15.ColumnName = "UserID"
        '
        'DataColumn16
        '
        Me.DataColumn16.ColumnName = "UserName"
        '
        'DataColumn17
        '
        Me.DataColumn17.ColumnName = "UserType"
        '
        'BtnDeselectAll
        '
        Me.BtnDeselectAll.Location = New System.Drawing.Point(10, 184)
        Me.BtnDeselectAll.Name = "BtnDeselectAll"
        Me.BtnDeselectAll.Size = New System.Drawing.Size(40, 42)
        Me.BtnDeselectAll.TabIndex = 5
        Me.BtnDeselectAll.Text = "全部移出"
        Me.BtnDeselectAll.UseVisualStyleBackColor = True
        '
        'BtnSelectAll
        '
        Me.BtnSelectAll.Location = New System.Drawing.Point(10, 86)
        Me.BtnSelectAll.Name = "BtnSelectAll"
        Me.BtnSelectAll.Size = New System.Drawing.Size(40, 44)
        Me.BtnSelectAll.TabIndex = 4
        Me.BtnSelectAll.Text = "全選"
        Me.BtnSelectAll.UseVisualStyleBackColor = True
        '
        'DGVStuRight
        '
        Me.DGVStuRight.AllowUserToAddRows = False
        Me.DGVStuRight.AllowUserToDeleteRows = False
        Me.DGVStuRight.AutoGenerateColumns = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVStuRight.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGVStuRight.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVStuRight.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FlagsDataGridViewCheckBoxColumn1, Me.StuIDDataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn4, Me.Name1DataGridViewTextBoxColumn1, Me.CardNumberDataGridViewTextBoxColumn1})
        Me.DGVStuRight.DataSource = Me.BSStudentRight
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVStuRight.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGVStuRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVStuRight.Location = New System.Drawing.Point(0, 0)
        Me.DGVStuRight.Name = "DGVStuRight"
        Me.DGVStuRight.RowTemplate.Height = 24
        Me.DGVStuRight.Size = New System.Drawing.Size(450, 367)
        Me.DGVStuRight.TabIndex = 0
        '
        'FlagsDataGridViewCheckBoxColumn1
        '
        Me.FlagsDataGridViewCheckBoxColumn1.DataPropertyName = "Flags"
        Me.FlagsDataGridViewCheckBoxColumn1.HeaderText = "選"
        Me.FlagsDataGridViewCheckBoxColumn1.Name = "FlagsDataGridViewCheckBoxColumn1"
        Me.FlagsDataGridViewCheckBoxColumn1.Width = 40
        '
        'StuIDDataGridViewTextBoxColumn1
        '
        Me.StuIDDataGridViewTextBoxColumn1.DataPropertyName = "StuID"
        Me.StuIDDataGridViewTextBoxColumn1.HeaderText = "學生編號"
        Me.StuIDDataGridViewTextBoxColumn1.Name = "StuIDDataGridViewTextBoxColumn1"
        Me.StuIDDataGridViewTextBoxColumn1.ReadOnly = True
        Me.StuIDDataGridViewTextBoxColumn1.Width = 125
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "MachID"
        Me.DataGridViewTextBoxColumn4.HeaderText = "機台編號/學生卡號"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 125
        '
        'Name1DataGridViewTextBoxColumn1
        '
        Me.Name1DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Name1DataGridViewTextBoxColumn1.DataPropertyName = "Name1"
        Me.Name1DataGridViewTextBoxColumn1.HeaderText = "姓名"
        Me.Name1DataGridViewTextBoxColumn1.Name = "Name1DataGridViewTextBoxColumn1"
        Me.Name1DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'CardNumberDataGridViewTextBoxColumn1
        '
        Me.CardNumberDataGridViewTextBoxColumn1.DataPropertyName = "CardNumber"
        Me.CardNumberDataGridViewTextBoxColumn1.HeaderText = "機台卡號"
        Me.CardNumberDataGridViewTextBoxColumn1.Name = "CardNumberDataGridViewTextBoxColumn1"
        Me.CardNumberDataGridViewTextBoxColumn1.ReadOnly = True
        Me.CardNumberDataGridViewTextBoxColumn1.Visible = False
        Me.CardNumberDataGridViewTextBoxColumn1.Width = 125
        '
        'BSStudentRight
        '
        Me.BSStudentRight.DataMember = "Student"
        Me.BSStudentRight.DataSource = Me.DataSet1
        Me.BSStudentRight.Filter = "Flags = True"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.SplitContainer6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1006, 440)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "員工"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'SplitContainer6
        '
        Me.SplitContainer6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainer6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer6.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer6.Name = "SplitContainer6"
        Me.SplitContainer6.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.BtnEmpNotSetToMach)
        Me.SplitContainer6.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer6.Panel1.Controls.Add(Me.TxtEmpSrch)
        Me.SplitContainer6.Panel1.Controls.Add(Me.CheckBox1)
        Me.SplitContainer6.Panel1.Controls.Add(Me.BtnEmpInsToMach)
        Me.SplitContainer6.Panel1.Controls.Add(Me.BtnRetrieveEmp)
        Me.SplitContainer6.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer6.Panel1.Controls.Add(Me.TxtPubDataPath)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.SplitContainer7)
        Me.SplitContainer6.Size = New System.Drawing.Size(1000, 434)
        Me.SplitContainer6.SplitterDistance = 64
        Me.SplitContainer6.TabIndex = 1
        '
        'BtnEmpNotSetToMach
        '
        Me.BtnEmpNotSetToMach.Location = New System.Drawing.Point(248, 33)
        Me.BtnEmpNotSetToMach.Name = "BtnEmpNotSetToMach"
        Me.BtnEmpNotSetToMach.Size = New System.Drawing.Size(133, 23)
        Me.BtnEmpNotSetToMach.TabIndex = 8
        Me.BtnEmpNotSetToMach.Tag = "0"
        Me.BtnEmpNotSetToMach.Text = "未設定到幾台的員工"
        Me.ToolTip1.SetToolTip(Me.BtnEmpNotSetToMach, "會比對機臺上的 使用者編號 和 補教系統上員工卡號。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.BtnEmpNotSetToMach.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(57, 39)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "關鍵字"
        '
        'TxtEmpSrch
        '
        Me.TxtEmpSrch.Location = New System.Drawing.Point(103, 34)
        Me.TxtEmpSrch.Name = "TxtEmpSrch"
        Me.TxtEmpSrch.Size = New System.Drawing.Size(139, 22)
        Me.TxtEmpSrch.TabIndex = 6
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(810, 40)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "覆蓋"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'BtnEmpInsToMach
        '
        Me.BtnEmpInsToMach.ForeColor = System.Drawing.Color.Blue
        Me.BtnEmpInsToMach.Location = New System.Drawing.Point(864, 33)
        Me.BtnEmpInsToMach.Name = "BtnEmpInsToMach"
        Me.BtnEmpInsToMach.Size = New System.Drawing.Size(131, 27)
        Me.BtnEmpInsToMach.TabIndex = 4
        Me.BtnEmpInsToMach.Text = "新增/更新 到機台"
        Me.BtnEmpInsToMach.UseVisualStyleBackColor = True
        '
        'BtnRetrieveEmp
        '
        Me.BtnRetrieveEmp.Location = New System.Drawing.Point(381, 6)
        Me.BtnRetrieveEmp.Name = "BtnRetrieveEmp"
        Me.BtnRetrieveEmp.Size = New System.Drawing.Size(151, 23)
        Me.BtnRetrieveEmp.TabIndex = 3
        Me.BtnRetrieveEmp.Text = "重新 [ 讀取員工資料資料 ]"
        Me.ToolTip1.SetToolTip(Me.BtnRetrieveEmp, "讀取資料時，如卡號(=機台編號)未設定時（空白，不是數字，長度大於九），" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " 系統會自動填入編號 （員工編號 或 自動編號）但不會寫入到補教系統 或 機台裏。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "如確定要寫入時 請您按一下 " & _
                "[新增/更新 到機台]。")
        Me.BtnRetrieveEmp.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 12)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "員工資料庫路經"
        '
        'TxtPubDataPath
        '
        Me.TxtPubDataPath.Location = New System.Drawing.Point(103, 6)
        Me.TxtPubDataPath.Name = "TxtPubDataPath"
        Me.TxtPubDataPath.Size = New System.Drawing.Size(277, 22)
        Me.TxtPubDataPath.TabIndex = 1
        Me.TxtPubDataPath.Text = "C:\vd20\education05\PubData"
        '
        'SplitContainer7
        '
        Me.SplitContainer7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer7.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer7.Name = "SplitContainer7"
        '
        'SplitContainer7.Panel1
        '
        Me.SplitContainer7.Panel1.Controls.Add(Me.SplitContainer8)
        '
        'SplitContainer7.Panel2
        '
        Me.SplitContainer7.Panel2.Controls.Add(Me.DGVEmpRight)
        Me.SplitContainer7.Size = New System.Drawing.Size(1000, 366)
        Me.SplitContainer7.SplitterDistance = 539
        Me.SplitContainer7.TabIndex = 0
        '
        'SplitContainer8
        '
        Me.SplitContainer8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer8.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer8.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer8.Name = "SplitContainer8"
        '
        'SplitContainer8.Panel1
        '
        Me.SplitContainer8.Panel1.Controls.Add(Me.DGVEmpLeft)
        '
        'SplitContainer8.Panel2
        '
        Me.SplitContainer8.Panel2.Controls.Add(Me.BtnEmpDeselectAll)
        Me.SplitContainer8.Panel2.Controls.Add(Me.BtnEmpSelectAll)
        Me.SplitContainer8.Size = New System.Drawing.Size(539, 366)
        Me.SplitContainer8.SplitterDistance = 480
        Me.SplitContainer8.TabIndex = 0
        '
        'DGVEmpLeft
        '
        Me.DGVEmpLeft.AllowUserToAddRows = False
        Me.DGVEmpLeft.AllowUserToDeleteRows = False
        Me.DGVEmpLeft.AutoGenerateColumns = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVEmpLeft.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DGVEmpLeft.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVEmpLeft.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.EmpID, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn5})
        Me.DGVEmpLeft.DataSource = Me.BsEmpLeft
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVEmpLeft.DefaultCellStyle = DataGridViewCellStyle6
        Me.DGVEmpLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVEmpLeft.Location = New System.Drawing.Point(0, 0)
        Me.DGVEmpLeft.Name = "DGVEmpLeft"
        Me.DGVEmpLeft.RowTemplate.Height = 24
        Me.DGVEmpLeft.Size = New System.Drawing.Size(478, 364)
        Me.DGVEmpLeft.TabIndex = 0
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "Flags"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "選"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 40
        '
        'EmpID
        '
        Me.EmpID.DataPropertyName = "EmpID"
        Me.EmpID.HeaderText = "員工編號"
        Me.EmpID.Name = "EmpID"
        Me.EmpID.ReadOnly = True
        Me.EmpID.Width = 125
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "MachID"
        Me.DataGridViewTextBoxColumn2.HeaderText = "機台編號/學生卡號"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 125
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Name1"
        Me.DataGridViewTextBoxColumn3.HeaderText = "姓名"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "CardNumber"
        Me.DataGridViewTextBoxColumn5.HeaderText = "機台卡號"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        '
        'BsEmpLeft
        '
        Me.BsEmpLeft.DataMember = "Employee"
        Me.BsEmpLeft.DataSource = Me.DataSet1
        Me.BsEmpLeft.Filter = "Flags IS Null Or Flags = False"
        '
        'BtnEmpDeselectAll
        '
        Me.BtnEmpDeselectAll.Location = New System.Drawing.Point(8, 184)
        Me.BtnEmpDeselectAll.Name = "BtnEmpDeselectAll"
        Me.BtnEmpDeselectAll.Size = New System.Drawing.Size(40, 42)
        Me.BtnEmpDeselectAll.TabIndex = 5
        Me.BtnEmpDeselectAll.Text = "全部移出"
        Me.BtnEmpDeselectAll.UseVisualStyleBackColor = True
        '
        'BtnEmpSelectAll
        '
        Me.BtnEmpSelectAll.Location = New System.Drawing.Point(8, 86)
        Me.BtnEmpSelectAll.Name = "BtnEmpSelectAll"
        Me.BtnEmpSelectAll.Size = New System.Drawing.Size(40, 44)
        Me.BtnEmpSelectAll.TabIndex = 4
        Me.BtnEmpSelectAll.Text = "全選"
        Me.BtnEmpSelectAll.UseVisualStyleBackColor = True
        '
        'DGVEmpRight
        '
        Me.DGVEmpRight.AllowUserToAddRows = False
        Me.DGVEmpRight.AllowUserToDeleteRows = False
        Me.DGVEmpRight.AutoGenerateColumns = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVEmpRight.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGVEmpRight.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVEmpRight.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn9})
        Me.TxtPubDataPath.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "PubDataPath", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DGVEmpRight.DataSource = Me.BSEmpRight
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVEmpRight.DefaultCellStyle = DataGridViewCellStyle8
        Me.DGVEmpRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVEmpRight.Location = New System.Drawing.Point(0, 0)
        Me.DGVEmpRight.Name = "DGVEmpRight"
        Me.DGVEmpRight.RowTemplate.Height = 24
        Me.DGVEmpRight.Size = New System.Drawing.Size(455, 364)
        Me.DGVEmpRight.TabIndex = 0
        Me.TxtPubDataPath.Text = My.MySettings.Default.PubDataPath
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.DataPropertyName = "Flags"
        Me.DataGridViewCheckBoxColumn2.HeaderText = "選"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Width = 40
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "EmpID"
        Me.DataGridViewTextBoxColumn1.HeaderText = "員工編號"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 125
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "MachID"
        Me.DataGridViewTextBoxColumn6.HeaderText = "機台編號/學生卡號"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 125
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Name1"
        Me.DataGridViewTextBoxColumn7.HeaderText = "姓名"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "CardNumber"
        Me.DataGridViewTextBoxColumn9.HeaderText = "機台卡號"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        '
        'BSEmpRight
        '
        Me.BSEmpRight.DataMember = "Employee"
        Me.BSEmpRight.DataSource = Me.DataSet1
        Me.BSEmpRight.Filter = "Flags = True"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.SplitContainer10)
        Me.TabPage3.Location = New System.Drawing.Point(4, 21)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1006, 440)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "機台資料"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'SplitContainer10
        '
        Me.SplitContainer10.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.SplitContainer10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer10.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer10.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer10.Name = "SplitContainer10"
        Me.SplitContainer10.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer10.Panel1
        '
        Me.SplitContainer10.Panel1.Controls.Add(Me.btnMachNoCardNumber)
        Me.SplitContainer10.Panel1.Controls.Add(Me.ChkReadFingerFaceTmp)
        Me.SplitContainer10.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer10.Panel1.Controls.Add(Me.TxtUserInfo)
        Me.SplitContainer10.Panel1.Controls.Add(Me.BtnReadAllUserInfoFromMach)
        Me.SplitContainer10.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer10.Panel1.Controls.Add(Me.Label4)
        '
        'SplitContainer10.Panel2
        '
        Me.SplitContainer10.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer10.Size = New System.Drawing.Size(1000, 434)
        Me.SplitContainer10.SplitterDistance = 40
        Me.SplitContainer10.TabIndex = 1
        '
        'btnMachNoCardNumber
        '
        Me.btnMachNoCardNumber.ForeColor = System.Drawing.Color.Blue
        Me.btnMachNoCardNumber.Location = New System.Drawing.Point(723, 4)
        Me.btnMachNoCardNumber.Name = "btnMachNoCardNumber"
        Me.btnMachNoCardNumber.Size = New System.Drawing.Size(110, 31)
        Me.btnMachNoCardNumber.TabIndex = 11
        Me.btnMachNoCardNumber.Tag = "1"
        Me.btnMachNoCardNumber.Text = "卡片未設定記錄"
        Me.ToolTip1.SetToolTip(Me.btnMachNoCardNumber, "找出 『  機臺上 』 未設定卡號資料")
        Me.btnMachNoCardNumber.UseVisualStyleBackColor = True
        '
        'ChkReadFingerFaceTmp
        '
        Me.ChkReadFingerFaceTmp.AutoSize = True
        Me.ChkReadFingerFaceTmp.Checked = True
        Me.ChkReadFingerFaceTmp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkReadFingerFaceTmp.Location = New System.Drawing.Point(267, 16)
        Me.ChkReadFingerFaceTmp.Name = "ChkReadFingerFaceTmp"
        Me.ChkReadFingerFaceTmp.Size = New System.Drawing.Size(120, 16)
        Me.ChkReadFingerFaceTmp.TabIndex = 10
        Me.ChkReadFingerFaceTmp.Text = "只要讀取基本資料"
        Me.ChkReadFingerFaceTmp.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(104, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 12)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "關鍵字"
        '
        'TxtUserInfo
        '
        Me.TxtUserInfo.Location = New System.Drawing.Point(150, 13)
        Me.TxtUserInfo.Name = "TxtUserInfo"
        Me.TxtUserInfo.Size = New System.Drawing.Size(94, 22)
        Me.TxtUserInfo.TabIndex = 6
        '
        'BtnReadAllUserInfoFromMach
        '
        Me.BtnReadAllUserInfoFromMach.Location = New System.Drawing.Point(389, 4)
        Me.BtnReadAllUserInfoFromMach.Name = "BtnReadAllUserInfoFromMach"
        Me.BtnReadAllUserInfoFromMach.Size = New System.Drawing.Size(96, 33)
        Me.BtnReadAllUserInfoFromMach.TabIndex = 2
        Me.BtnReadAllUserInfoFromMach.Text = "讀取機台資料"
        Me.BtnReadAllUserInfoFromMach.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(593, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "指紋資料"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(4, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "機台使用者資料"
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.DGVUserInfo)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.DGVFingerTmp)
        Me.SplitContainer5.Size = New System.Drawing.Size(1000, 390)
        Me.SplitContainer5.SplitterDistance = 591
        Me.SplitContainer5.TabIndex = 0
        '
        'DGVUserInfo
        '
        Me.DGVUserInfo.AllowUserToAddRows = False
        Me.DGVUserInfo.AllowUserToDeleteRows = False
        Me.DGVUserInfo.AutoGenerateColumns = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVUserInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DGVUserInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVUserInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.UserIDDGVC, Me.UserNameDGVC, Me.CardNumberDGVC, Me.IsEnabledDGVC, Me.PrivilegeDGVC})
        Me.DGVUserInfo.DataSource = Me.BSUserInfo
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVUserInfo.DefaultCellStyle = DataGridViewCellStyle10
        Me.DGVUserInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVUserInfo.Location = New System.Drawing.Point(0, 0)
        Me.DGVUserInfo.Name = "DGVUserInfo"
        Me.DGVUserInfo.RowTemplate.Height = 24
        Me.DGVUserInfo.Size = New System.Drawing.Size(591, 390)
        Me.DGVUserInfo.TabIndex = 0
        '
        'UserIDDGVC
        '
        Me.UserIDDGVC.DataPropertyName = "UserID"
        Me.UserIDDGVC.FillWeight = 200.0!
        Me.UserIDDGVC.HeaderText = "使用者編號"
        Me.UserIDDGVC.Name = "UserIDDGVC"
        Me.UserIDDGVC.ReadOnly = True
        Me.UserIDDGVC.Width = 150
        '
        'UserNameDGVC
        '
        Me.UserNameDGVC.DataPropertyName = "UserName"
        Me.UserNameDGVC.FillWeight = 200.0!
        Me.UserNameDGVC.HeaderText = "使用者姓名"
        Me.UserNameDGVC.Name = "UserNameDGVC"
        Me.UserNameDGVC.ReadOnly = True
        Me.UserNameDGVC.Width = 150
        '
        'CardNumberDGVC
        '
        Me.CardNumberDGVC.DataPropertyName = "CardNumber"
        Me.CardNumberDGVC.FillWeight = 200.0!
        Me.CardNumberDGVC.HeaderText = "卡號"
        Me.CardNumberDGVC.Name = "CardNumberDGVC"
        Me.CardNumberDGVC.ReadOnly = True
        Me.CardNumberDGVC.Width = 150
        '
        'IsEnabledDGVC
        '
        Me.IsEnabledDGVC.DataPropertyName = "IsEnabled"
        Me.IsEnabledDGVC.HeaderText = "啓用"
        Me.IsEnabledDGVC.Name = "IsEnabledDGVC"
        Me.IsEnabledDGVC.ReadOnly = True
        '
        'PrivilegeDGVC
        '
        Me.PrivilegeDGVC.DataPropertyName = "Privilege"
        Me.PrivilegeDGVC.HeaderText = "權限"
        Me.PrivilegeDGVC.Name = "PrivilegeDGVC"
        '
        'DGVFingerTmp
        '
        Me.DGVFingerTmp.AllowUserToAddRows = False
        Me.DGVFingerTmp.AllowUserToDeleteRows = False
        Me.DGVFingerTmp.AutoGenerateColumns = False
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVFingerTmp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DGVFingerTmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVFingerTmp.DataSource = Me.BSFingerTmp
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGVFingerTmp.DefaultCellStyle = DataGridViewCellStyle12
        Me.DGVFingerTmp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGVFingerTmp.Location = New System.Drawing.Point(0, 0)
        Me.DGVFingerTmp.Name = "DGVFingerTmp"
        Me.DGVFingerTmp.RowTemplate.Height = 24
        Me.DGVFingerTmp.Size = New System.Drawing.Size(405, 390)
        Me.DGVFingerTmp.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.SplitContainer11)
        Me.TabPage4.Location = New System.Drawing.Point(4, 21)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1006, 440)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "機台編號/系統卡號 同步"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'SplitContainer11
        '
        Me.SplitContainer11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer11.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer11.Name = "SplitContainer11"
        Me.SplitContainer11.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer11.Panel1
        '
        Me.SplitContainer11.Panel1.BackColor = System.Drawing.Color.Lavender
        Me.SplitContainer11.Panel1.Controls.Add(Me.ChkRemoveBlank)
        Me.SplitContainer11.Panel1.Controls.Add(Me.Label11)
        Me.SplitContainer11.Panel1.Controls.Add(Me.GrpRadEmpCmp)
        Me.SplitContainer11.Panel1.Controls.Add(Me.GrpRadStuCmp)
        Me.SplitContainer11.Panel1.Controls.Add(Me.BtnUpdateToMach_And_System)
        Me.SplitContainer11.Panel1.Controls.Add(Me.BtnCmpName)
        '
        'SplitContainer11.Panel2
        '
        Me.SplitContainer11.Panel2.Controls.Add(Me.SplitContainer12)
        Me.SplitContainer11.Size = New System.Drawing.Size(1000, 434)
        Me.SplitContainer11.SplitterDistance = 65
        Me.SplitContainer11.TabIndex = 0
        '
        'ChkRemoveBlank
        '
        Me.ChkRemoveBlank.AutoSize = True
        Me.ChkRemoveBlank.Location = New System.Drawing.Point(787, 8)
        Me.ChkRemoveBlank.Name = "ChkRemoveBlank"
        Me.ChkRemoveBlank.Size = New System.Drawing.Size(108, 16)
        Me.ChkRemoveBlank.TabIndex = 6
        Me.ChkRemoveBlank.Text = "刪除空白後文字"
        Me.ChkRemoveBlank.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(249, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(264, 49)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "説明 ：當機臺上 已建立了使用者 而且 使用者 卡號 、指紋 等已建立時使用。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "本功能會依補教系統裏的姓名去取機台裏的編號做同步。注意：系統會跳過所有重復的姓名。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'GrpRadEmpCmp
        '
        Me.GrpRadEmpCmp.Controls.Add(Me.RadEmpCmpFalse)
        Me.GrpRadEmpCmp.Controls.Add(Me.RadEmpCmpTrue)
        Me.GrpRadEmpCmp.Controls.Add(Me.RadEmpCmpAll)
        Me.GrpRadEmpCmp.Location = New System.Drawing.Point(519, 12)
        Me.GrpRadEmpCmp.Name = "GrpRadEmpCmp"
        Me.GrpRadEmpCmp.Size = New System.Drawing.Size(240, 37)
        Me.GrpRadEmpCmp.TabIndex = 4
        Me.GrpRadEmpCmp.TabStop = False
        Me.GrpRadEmpCmp.Tag = "EMP"
        Me.GrpRadEmpCmp.Text = "員工過濾"
        '
        'RadEmpCmpFalse
        '
        Me.RadEmpCmpFalse.AutoSize = True
        Me.RadEmpCmpFalse.Location = New System.Drawing.Point(147, 15)
        Me.RadEmpCmpFalse.Name = "RadEmpCmpFalse"
        Me.RadEmpCmpFalse.Size = New System.Drawing.Size(83, 16)
        Me.RadEmpCmpFalse.TabIndex = 3
        Me.RadEmpCmpFalse.Tag = "F"
        Me.RadEmpCmpFalse.Text = "不會被同步"
        Me.RadEmpCmpFalse.UseVisualStyleBackColor = True
        '
        'RadEmpCmpTrue
        '
        Me.RadEmpCmpTrue.AutoSize = True
        Me.RadEmpCmpTrue.Location = New System.Drawing.Point(70, 15)
        Me.RadEmpCmpTrue.Name = "RadEmpCmpTrue"
        Me.RadEmpCmpTrue.Size = New System.Drawing.Size(71, 16)
        Me.RadEmpCmpTrue.TabIndex = 3
        Me.RadEmpCmpTrue.Tag = "T"
        Me.RadEmpCmpTrue.Text = "會被同步"
        Me.RadEmpCmpTrue.UseVisualStyleBackColor = True
        '
        'RadEmpCmpAll
        '
        Me.RadEmpCmpAll.AutoSize = True
        Me.RadEmpCmpAll.Checked = True
        Me.RadEmpCmpAll.Location = New System.Drawing.Point(6, 16)
        Me.RadEmpCmpAll.Name = "RadEmpCmpAll"
        Me.RadEmpCmpAll.Size = New System.Drawing.Size(47, 16)
        Me.RadEmpCmpAll.TabIndex = 3
        Me.RadEmpCmpAll.TabStop = True
        Me.RadEmpCmpAll.Tag = "ALL"
        Me.RadEmpCmpAll.Text = "全部"
        Me.RadEmpCmpAll.UseVisualStyleBackColor = True
        '
        'GrpRadStuCmp
        '
        Me.GrpRadStuCmp.Controls.Add(Me.RadStuCmpFalse)
        Me.GrpRadStuCmp.Controls.Add(Me.RadStuCmpTrue)
        Me.GrpRadStuCmp.Controls.Add(Me.RadStuCmpAll)
        Me.GrpRadStuCmp.Location = New System.Drawing.Point(4, 12)
        Me.GrpRadStuCmp.Name = "GrpRadStuCmp"
        Me.GrpRadStuCmp.Size = New System.Drawing.Size(240, 37)
        Me.GrpRadStuCmp.TabIndex = 2
        Me.GrpRadStuCmp.TabStop = False
        Me.GrpRadStuCmp.Tag = "STU"
        Me.GrpRadStuCmp.Text = "學生過濾"
        '
        'RadStuCmpFalse
        '
        Me.RadStuCmpFalse.AutoSize = True
        Me.RadStuCmpFalse.Location = New System.Drawing.Point(147, 15)
        Me.RadStuCmpFalse.Name = "RadStuCmpFalse"
        Me.RadStuCmpFalse.Size = New System.Drawing.Size(83, 16)
        Me.RadStuCmpFalse.TabIndex = 3
        Me.RadStuCmpFalse.Tag = "F"
        Me.RadStuCmpFalse.Text = "不會被同步"
        Me.RadStuCmpFalse.UseVisualStyleBackColor = True
        '
        'RadStuCmpTrue
        '
        Me.RadStuCmpTrue.AutoSize = True
        Me.RadStuCmpTrue.Location = New System.Drawing.Point(70, 15)
        Me.RadStuCmpTrue.Name = "RadStuCmpTrue"
        Me.RadStuCmpTrue.Size = New System.Drawing.Size(71, 16)
        Me.RadStuCmpTrue.TabIndex = 3
        Me.RadStuCmpTrue.Tag = "T"
        Me.RadStuCmpTrue.Text = "會被同步"
        Me.RadStuCmpTrue.UseVisualStyleBackColor = True
        '
        'RadStuCmpAll
        '
        Me.RadStuCmpAll.AutoSize = True
        Me.RadStuCmpAll.Checked = True
        Me.RadStuCmpAll.Location = New System.Drawing.Point(6, 16)
        Me.RadStuCmpAll.Name = "RadStuCmpAll"
        Me.RadStuCmpAll.Size = New System.Drawing.Size(47, 16)
        Me.RadStuCmpAll.TabIndex = 3
        Me.RadStuCmpAll.TabStop = True
        Me.RadStuCmpAll.Tag = "ALL"
        Me.RadStuCmpAll.Text = "全部"
        Me.RadStuCmpAll.UseVisualStyleBackColor = True
        '
        'BtnUpdateToMach_And_System
        '
        Me.BtnUpdateToMach_And_System.ForeColor = System.Drawing.Color.Red
        Me.BtnUpdateToMach_And_System.Location = New System.Drawing.Point(890, 23)
        Me.BtnUpdateToMach_And_System.Name = "BtnUpdateToMach_And_System"
        Me.BtnUpdateToMach_And_System.Size = New System.Drawing.Size(103, 37)
        Me.BtnUpdateToMach_And_System.TabIndex = 1
        Me.BtnUpdateToMach_And_System.Text = "新增/更新 到機台"
        Me.BtnUpdateToMach_And_System.UseVisualStyleBackColor = True
        '
        'BtnCmpName
        '
        Me.BtnCmpName.ForeColor = System.Drawing.Color.Blue
        Me.BtnCmpName.Location = New System.Drawing.Point(784, 23)
        Me.BtnCmpName.Name = "BtnCmpName"
        Me.BtnCmpName.Size = New System.Drawing.Size(103, 37)
        Me.BtnCmpName.TabIndex = 0
        Me.BtnCmpName.Text = "預覽同步"
        Me.BtnCmpName.UseVisualStyleBackColor = True
        '
        'SplitContainer12
        '
        Me.SplitContainer12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SplitContainer12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer12.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer12.Name = "SplitContainer12"
        '
        'SplitContainer12.Panel1
        '
        Me.SplitContainer12.Panel1.Controls.Add(Me.DataGridView1)
        '
        'SplitContainer12.Panel2
        '
        Me.SplitContainer12.Panel2.Controls.Add(Me.DataGridView2)
        Me.SplitContainer12.Size = New System.Drawing.Size(1000, 365)
        Me.SplitContainer12.SplitterDistance = 515
        Me.SplitContainer12.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn3, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12})
        Me.DataGridView1.DataSource = Me.BSStudentCmp
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle14
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.Size = New System.Drawing.Size(515, 365)
        Me.DataGridView1.TabIndex = 1
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.DataPropertyName = "Flags"
        Me.DataGridViewCheckBoxColumn3.HeaderText = "選"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.ReadOnly = True
        Me.DataGridViewCheckBoxColumn3.Width = 40
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "StuID"
        Me.DataGridViewTextBoxColumn8.HeaderText = "學生編號"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 125
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "MachID"
        Me.DataGridViewTextBoxColumn10.HeaderText = "機台編號/學生卡號"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 125
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "Name1"
        Me.DataGridViewTextBoxColumn11.HeaderText = "姓名"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "CardNumber"
        Me.DataGridViewTextBoxColumn12.HeaderText = "機台卡號"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        '
        'BSStudentCmp
        '
        Me.BSStudentCmp.DataMember = "Student"
        Me.BSStudentCmp.DataSource = Me.DataSet1
        Me.BSStudentCmp.Filter = ""
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AutoGenerateColumns = False
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn4, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17})
        Me.DataGridView2.DataSource = Me.BSEmpCmp
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("PMingLiU", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Height = 24
        Me.DataGridView2.Size = New System.Drawing.Size(481, 365)
        Me.DataGridView2.TabIndex = 1
        '
        'DataGridViewCheckBoxColumn4
        '
        Me.DataGridViewCheckBoxColumn4.DataPropertyName = "Flags"
        Me.DataGridViewCheckBoxColumn4.HeaderText = "選"
        Me.DataGridViewCheckBoxColumn4.Name = "DataGridViewCheckBoxColumn4"
        Me.DataGridViewCheckBoxColumn4.ReadOnly = True
        Me.DataGridViewCheckBoxColumn4.Width = 40
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "EmpID"
        Me.DataGridViewTextBoxColumn13.HeaderText = "員工編號"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 125
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "CardNumber"
        Me.DataGridViewTextBoxColumn14.HeaderText = "原本卡號(系統)"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Visible = False
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "MachID"
        Me.DataGridViewTextBoxColumn15.HeaderText = "機台編號/員工卡號"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Width = 125
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "Name1"
        Me.DataGridViewTextBoxColumn16.HeaderText = "姓名"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "CardNumber"
        Me.DataGridViewTextBoxColumn17.HeaderText = "機台卡號"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Visible = False
        '
        'BSEmpCmp
        '
        Me.BSEmpCmp.DataMember = "Employee"
        Me.BSEmpCmp.DataSource = Me.DataSet1
        Me.BSEmpCmp.Filter = ""
        '
        'BtnEmpManipulateCardNo
        '
        Me.BtnEmpManipulateCardNo.ForeColor = System.Drawing.Color.Red
        Me.BtnEmpManipulateCardNo.Location = New System.Drawing.Point(589, 4)
        Me.BtnEmpManipulateCardNo.Name = "BtnEmpManipulateCardNo"
        Me.BtnEmpManipulateCardNo.Size = New System.Drawing.Size(134, 23)
        Me.BtnEmpManipulateCardNo.TabIndex = 10
        Me.BtnEmpManipulateCardNo.Tag = "EMPLOYEE"
        Me.BtnEmpManipulateCardNo.Text = "全部(補教)卡號重設 "
        Me.ToolTip1.SetToolTip(Me.BtnEmpManipulateCardNo, "注意 ：會刪除機台裏的所有資料包含 指紋，臉部資料。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "重新設定補教系統裏的卡號。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "規則：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
                "    員工卡號從 『 1 』 開始" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    學生卡號從 『 10001 』 開始" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "將會刪除機台裏的所有資料" & _
                " 再 重新建立。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " ")
        Me.BtnEmpManipulateCardNo.UseVisualStyleBackColor = True
        '
        'BtnDelAllMachUsers
        '
        Me.BtnDelAllMachUsers.ForeColor = System.Drawing.Color.Red
        Me.BtnDelAllMachUsers.Location = New System.Drawing.Point(490, 23)
        Me.BtnDelAllMachUsers.Name = "BtnDelAllMachUsers"
        Me.BtnDelAllMachUsers.Size = New System.Drawing.Size(80, 32)
        Me.BtnDelAllMachUsers.TabIndex = 9
        Me.BtnDelAllMachUsers.Text = "全部刪除"
        Me.ToolTip1.SetToolTip(Me.BtnDelAllMachUsers, "會刪除機臺上所有使用者資料")
        Me.BtnDelAllMachUsers.UseVisualStyleBackColor = True
        '
        'BtnDelMachUsers
        '
        Me.BtnDelMachUsers.ForeColor = System.Drawing.Color.Maroon
        Me.BtnDelMachUsers.Location = New System.Drawing.Point(410, 23)
        Me.BtnDelMachUsers.Name = "BtnDelMachUsers"
        Me.BtnDelMachUsers.Size = New System.Drawing.Size(74, 32)
        Me.BtnDelMachUsers.TabIndex = 8
        Me.BtnDelMachUsers.Text = "刪除"
        Me.ToolTip1.SetToolTip(Me.BtnDelMachUsers, "會刪除機臺上所單筆使用者資料")
        Me.BtnDelMachUsers.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.SplitContainer4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.SplitContainer9)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Label13)
        Me.SplitContainer4.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer4.Panel2.Controls.Add(Me.BtnCloseForm)
        Me.SplitContainer4.Size = New System.Drawing.Size(1016, 616)
        Me.SplitContainer4.SplitterDistance = 508
        Me.SplitContainer4.TabIndex = 1
        '
        'SplitContainer9
        '
        Me.SplitContainer9.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.SplitContainer9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer9.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer9.Name = "SplitContainer9"
        Me.SplitContainer9.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer9.Panel1
        '
        Me.SplitContainer9.Panel1.Controls.Add(Me.Label12)
        Me.SplitContainer9.Panel1.Controls.Add(Me.BtnEmpManipulateCardNo)
        Me.SplitContainer9.Panel1.Controls.Add(Me.btnConnect)
        Me.SplitContainer9.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer9.Panel1.Controls.Add(Me.btnSaveSettings)
        Me.SplitContainer9.Panel1.Controls.Add(Me.TxtMachNo)
        Me.SplitContainer9.Panel1.Controls.Add(Me.TxtIp)
        Me.SplitContainer9.Panel1.Controls.Add(Me.Label2)
        '
        'SplitContainer9.Panel2
        '
        Me.SplitContainer9.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer9.Size = New System.Drawing.Size(1014, 506)
        Me.SplitContainer9.SplitterDistance = 37
        Me.SplitContainer9.TabIndex = 1
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(729, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(196, 25)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "注意 ：卡號重設 會刪除機台裏的所有資料。 包含 指紋，臉部資料。"
        '
        'btnConnect
        '
        Me.btnConnect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnConnect.Location = New System.Drawing.Point(378, 4)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect.TabIndex = 9
        Me.btnConnect.Tag = "CONNECT"
        Me.btnConnect.Text = "連線"
        Me.ToolTip1.SetToolTip(Me.btnConnect, "連線到機台")
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(268, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "機號"
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.Location = New System.Drawing.Point(469, 4)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(70, 23)
        Me.btnSaveSettings.TabIndex = 5
        Me.btnSaveSettings.Text = "儲存設定"
        Me.ToolTip1.SetToolTip(Me.btnSaveSettings, "儲存如 IP , 機號等設定")
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'TxtMachNo
        '
        Me.TxtMachNo.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "MachNo", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TxtMachNo.Location = New System.Drawing.Point(300, 6)
        Me.TxtMachNo.Name = "TxtMachNo"
        Me.TxtMachNo.Size = New System.Drawing.Size(62, 22)
        Me.TxtMachNo.TabIndex = 7
        Me.TxtMachNo.Text = My.MySettings.Default.MachNo
        '
        'TxtIp
        '
        Me.TxtIp.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "IP", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TxtIp.Location = New System.Drawing.Point(114, 6)
        Me.TxtIp.Name = "TxtIp"
        Me.TxtIp.Size = New System.Drawing.Size(145, 22)
        Me.TxtIp.TabIndex = 4
        Me.TxtIp.Text = My.MySettings.Default.IP
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(93, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "IP"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Maroon
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(586, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(343, 98)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "請確認 『設定卡號』是否打勾 ， 再 請您點選要新增卡號的記錄（請確認卡號是空的），然後請刷卡。當卡號被填入到『卡號』位置裏後。再按  『更新到機台』 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "如需新增新的使用者到機臺上請您填入 使用者編號，姓名，卡號（刷卡方式）再按更新到機台。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.Label13, "如何設定機台卡號。")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chkInsertCardNumber)
        Me.Panel1.Controls.Add(Me.BtnDelAllMachUsers)
        Me.Panel1.Controls.Add(Me.BtnClearCardNumber)
        Me.Panel1.Controls.Add(Me.BtnDelMachUsers)
        Me.Panel1.Controls.Add(Me.BtnIndvInsert)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtIndvUserID)
        Me.Panel1.Controls.Add(Me.txtIndvName)
        Me.Panel1.Controls.Add(Me.label16)
        Me.Panel1.Controls.Add(Me.label15)
        Me.Panel1.Controls.Add(Me.chkIndvEnabled)
        Me.Panel1.Controls.Add(Me.label89)
        Me.Panel1.Controls.Add(Me.txtIndvCardnumber)
        Me.Panel1.Controls.Add(Me.label55)
        Me.Panel1.Location = New System.Drawing.Point(4, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(576, 93)
        Me.Panel1.TabIndex = 2
        '
        'chkInsertCardNumber
        '
        Me.chkInsertCardNumber.AutoSize = True
        Me.chkInsertCardNumber.BackColor = System.Drawing.Color.DarkRed
        Me.chkInsertCardNumber.Checked = True
        Me.chkInsertCardNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInsertCardNumber.ForeColor = System.Drawing.Color.White
        Me.chkInsertCardNumber.Location = New System.Drawing.Point(3, 1)
        Me.chkInsertCardNumber.Name = "chkInsertCardNumber"
        Me.chkInsertCardNumber.Size = New System.Drawing.Size(72, 16)
        Me.chkInsertCardNumber.TabIndex = 3
        Me.chkInsertCardNumber.Text = "設定卡片"
        Me.chkInsertCardNumber.UseVisualStyleBackColor = False
        '
        'BtnClearCardNumber
        '
        Me.BtnClearCardNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnClearCardNumber.ForeColor = System.Drawing.Color.White
        Me.BtnClearCardNumber.Location = New System.Drawing.Point(410, 56)
        Me.BtnClearCardNumber.Name = "BtnClearCardNumber"
        Me.BtnClearCardNumber.Size = New System.Drawing.Size(75, 32)
        Me.BtnClearCardNumber.TabIndex = 83
        Me.BtnClearCardNumber.Text = "清除卡號"
        Me.ToolTip1.SetToolTip(Me.BtnClearCardNumber, "清除目前選擇的使用者(機台上)卡號")
        Me.BtnClearCardNumber.UseVisualStyleBackColor = False
        '
        'BtnIndvInsert
        '
        Me.BtnIndvInsert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnIndvInsert.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BtnIndvInsert.Location = New System.Drawing.Point(301, 23)
        Me.BtnIndvInsert.Name = "BtnIndvInsert"
        Me.BtnIndvInsert.Size = New System.Drawing.Size(75, 32)
        Me.BtnIndvInsert.TabIndex = 82
        Me.BtnIndvInsert.Text = "更新到幾台"
        Me.BtnIndvInsert.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Teal
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(574, 19)
        Me.Label7.TabIndex = 76
        Me.Label7.Text = "新增 / 更新 / 設定卡片 (到機台)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtIndvUserID
        '
        Me.txtIndvUserID.Location = New System.Drawing.Point(81, 27)
        Me.txtIndvUserID.Name = "txtIndvUserID"
        Me.txtIndvUserID.Size = New System.Drawing.Size(76, 22)
        Me.txtIndvUserID.TabIndex = 70
        '
        'txtIndvName
        '
        Me.txtIndvName.Location = New System.Drawing.Point(205, 26)
        Me.txtIndvName.Name = "txtIndvName"
        Me.txtIndvName.Size = New System.Drawing.Size(76, 22)
        Me.txtIndvName.TabIndex = 71
        '
        'label16
        '
        Me.label16.Location = New System.Drawing.Point(13, 30)
        Me.label16.Name = "label16"
        Me.label16.Size = New System.Drawing.Size(65, 18)
        Me.label16.TabIndex = 75
        Me.label16.Text = "使用者編號"
        '
        'label15
        '
        Me.label15.Location = New System.Drawing.Point(166, 30)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(36, 17)
        Me.label15.TabIndex = 76
        Me.label15.Text = "姓名"
        '
        'chkIndvEnabled
        '
        Me.chkIndvEnabled.AutoSize = True
        Me.chkIndvEnabled.Checked = True
        Me.chkIndvEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIndvEnabled.Location = New System.Drawing.Point(208, 56)
        Me.chkIndvEnabled.Name = "chkIndvEnabled"
        Me.chkIndvEnabled.Size = New System.Drawing.Size(15, 14)
        Me.chkIndvEnabled.TabIndex = 81
        Me.chkIndvEnabled.UseVisualStyleBackColor = True
        '
        'label89
        '
        Me.label89.AutoSize = True
        Me.label89.Location = New System.Drawing.Point(173, 56)
        Me.label89.Name = "label89"
        Me.label89.Size = New System.Drawing.Size(29, 12)
        Me.label89.TabIndex = 79
        Me.label89.Text = "啓用"
        '
        'txtIndvCardnumber
        '
        Me.txtIndvCardnumber.Location = New System.Drawing.Point(81, 51)
        Me.txtIndvCardnumber.Name = "txtIndvCardnumber"
        Me.txtIndvCardnumber.Size = New System.Drawing.Size(76, 22)
        Me.txtIndvCardnumber.TabIndex = 74
        '
        'label55
        '
        Me.label55.AutoSize = True
        Me.label55.Location = New System.Drawing.Point(49, 55)
        Me.label55.Name = "label55"
        Me.label55.Size = New System.Drawing.Size(29, 12)
        Me.label55.TabIndex = 78
        Me.label55.Text = "卡號"
        '
        'BtnCloseForm
        '
        Me.BtnCloseForm.ForeColor = System.Drawing.Color.Red
        Me.BtnCloseForm.Location = New System.Drawing.Point(936, 58)
        Me.BtnCloseForm.Name = "BtnCloseForm"
        Me.BtnCloseForm.Size = New System.Drawing.Size(75, 37)
        Me.BtnCloseForm.TabIndex = 1
        Me.BtnCloseForm.Text = "關閉"
        Me.BtnCloseForm.UseVisualStyleBackColor = True
        '
        'Frm_InsertUserToIFace302
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 616)
        Me.Controls.Add(Me.SplitContainer4)
        Me.Name = "Frm_InsertUserToIFace302"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "臉部辨識機 使用者輸入界面 (Version 1.101.3.1413)"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DgvStuLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSStudentLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DupNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVStuRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSStudentRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel1.PerformLayout()
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        Me.SplitContainer6.ResumeLayout(False)
        Me.SplitContainer7.Panel1.ResumeLayout(False)
        Me.SplitContainer7.Panel2.ResumeLayout(False)
        Me.SplitContainer7.ResumeLayout(False)
        Me.SplitContainer8.Panel1.ResumeLayout(False)
        Me.SplitContainer8.Panel2.ResumeLayout(False)
        Me.SplitContainer8.ResumeLayout(False)
        CType(Me.DGVEmpLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BsEmpLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVEmpRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSEmpRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.SplitContainer10.Panel1.ResumeLayout(False)
        Me.SplitContainer10.Panel1.PerformLayout()
        Me.SplitContainer10.Panel2.ResumeLayout(False)
        Me.SplitContainer10.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.ResumeLayout(False)
        CType(Me.DGVUserInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSUserInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGVFingerTmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSFingerTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.SplitContainer11.Panel1.ResumeLayout(False)
        Me.SplitContainer11.Panel1.PerformLayout()
        Me.SplitContainer11.Panel2.ResumeLayout(False)
        Me.SplitContainer11.ResumeLayout(False)
        Me.GrpRadEmpCmp.ResumeLayout(False)
        Me.GrpRadEmpCmp.PerformLayout()
        Me.GrpRadStuCmp.ResumeLayout(False)
        Me.GrpRadStuCmp.PerformLayout()
        Me.SplitContainer12.Panel1.ResumeLayout(False)
        Me.SplitContainer12.Panel2.ResumeLayout(False)
        Me.SplitContainer12.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSStudentCmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSEmpCmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.SplitContainer9.Panel1.ResumeLayout(False)
        Me.SplitContainer9.Panel1.PerformLayout()
        Me.SplitContainer9.Panel2.ResumeLayout(False)
        Me.SplitContainer9.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
