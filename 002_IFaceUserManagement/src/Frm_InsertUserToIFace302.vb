' Designer half of a Windows Forms form. It holds the shared OLE DB connection, command and reader
' fields, several status flags, the component-disposal override, and the grid columns, binding
' sources, radio-button groups and other controls the form's members work with. The flags start
' False and the card number starts as Nothing.
Imports System.Data.OleDb
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_InsertUserToIFace302
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created once with the form, so every use of OledbCn inside the form goes through this one
    ''' connection instance.
    ''' </summary>
    Dim OledbCn As New OleDbConnection
    Dim oledbCmd As New OleDbCommand
    ''' <summary>
    ''' Has no instance of its own. It stays Nothing until a command's ExecuteReader result is
    ''' assigned to it.
    ''' </summary>
    Dim oledbDr As OleDbDataReader
    Dim IsSettingCard_Set As Boolean = False
    Dim GlbCardNumber As String = Nothing
    Dim StudentDataRetrieved As Boolean = False
    Dim EmployeeDataRetrieved As Boolean = False
    Dim IsConnected As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' The container is disposed only on explicit disposal. When disposing is False, no
            ' managed objects are touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BSStudentCmp As System.Windows.Forms.BindingSource
    Friend WithEvents BSEmpCmp As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' The three radio buttons in this GroupBox share one container, so checking one unchecks the
    ''' other two.
    ''' </summary>
    Friend WithEvents GrpRadEmpCmp As System.Windows.Forms.GroupBox
    Friend WithEvents RadEmpCmpFalse As System.Windows.Forms.RadioButton
    Friend WithEvents RadEmpCmpTrue As System.Windows.Forms.RadioButton
    Friend WithEvents RadEmpCmpAll As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Grouped like GrpRadEmpCmp, so only one of its three buttons stays checked at a time.
    ''' </summary>
    Friend WithEvents GrpRadStuCmp As System.Windows.Forms.GroupBox
    Friend WithEvents RadStuCmpFalse As System.Windows.Forms.RadioButton
    Friend WithEvents RadStuCmpTrue As System.Windows.Forms.RadioButton
    Friend WithEvents RadStuCmpAll As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridViewCheckBoxColumn4 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn17 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChkRemoveBlank As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These five columns make up one grid row per user: ID, name, card number, enabled check box
    ''' and privilege.
    ''' </summary>
    Friend WithEvents UserIDDGVC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserNameDGVC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardNumberDGVC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsEnabledDGVC As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PrivilegeDGVC As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
