Partial Public Class Frm_InsertUserToIFace302
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mono's BindingSource forgets its DataMember when a DataSource is set after it, the order in
    ''' which InitializeComponent sets them; each DataMember is kept here and set again.
    ''' </summary>
    Private ReadOnly DataMembers As New Dictionary(Of BindingSource, String)

    Private Sub BindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BSStudentLeft.DataMemberChanged, BSStudentRight.DataMemberChanged, BsEmpLeft.DataMemberChanged, BSEmpRight.DataMemberChanged, BSStudentCmp.DataMemberChanged, BSEmpCmp.DataMemberChanged
        Dim source As BindingSource = CType(sender, BindingSource)
        If source.DataMember <> "" Then DataMembers(source) = source.DataMember
    End Sub

    Private Sub BindingSource_DataSourceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BSStudentLeft.DataSourceChanged, BSStudentRight.DataSourceChanged, BsEmpLeft.DataSourceChanged, BSEmpRight.DataSourceChanged, BSStudentCmp.DataSourceChanged, BSEmpCmp.DataSourceChanged
        Dim source As BindingSource = CType(sender, BindingSource)
        If source.DataMember = "" AndAlso DataMembers.ContainsKey(source) Then source.DataMember = DataMembers(source)
    End Sub

    ''' <summary>
    ''' Mono's BindingSource can't sort before the DataSet's tables are in place, so the sort of the
    ''' comparison lists moved here from InitializeComponent.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        BSStudentCmp.Sort = "Flags"
        BSEmpCmp.Sort = "Flags"
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Mono's DataGridView does not put the bound row into edit when a cell begins its edit, so a
    ''' committed tick takes the row out of the filtered list at once, while the grid is still
    ''' committing: it then commits the tick again into each row that moves up. The row begins its
    ''' edit here, and leaves the list at the binding source's EndEdit, as it does on Windows.
    ''' </summary>
    Private Sub ChooseGrid_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles DgvStuLeft.CellBeginEdit, DGVStuRight.CellBeginEdit, DGVEmpLeft.CellBeginEdit, DGVEmpRight.CellBeginEdit
        CType(CType(sender, DataGridView).Rows(e.RowIndex).DataBoundItem, DataRowView).BeginEdit()
    End Sub

    ''' <summary>
    ''' When the current row leaves the list, Mono's DataGridView makes the next row current but hands
    ''' the binding source that row's index from before the removal, one past it; the binding source's
    ''' EndEdit then ended another row's edit, and the next tick stayed. The binding source follows the
    ''' grid's current row again here, as on Windows.
    ''' </summary>
    Private Sub ChooseGrid_RowsRemoved(ByVal sender As Object, ByVal e As DataGridViewRowsRemovedEventArgs) Handles DgvStuLeft.RowsRemoved, DGVStuRight.RowsRemoved, DGVEmpLeft.RowsRemoved, DGVEmpRight.RowsRemoved
        Dim grid As DataGridView = CType(sender, DataGridView)
        If grid.CurrentCell IsNot Nothing Then CType(grid.DataSource, BindingSource).Position = grid.CurrentCell.RowIndex
    End Sub
End Class
