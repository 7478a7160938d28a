' Stand-in for the shell library's data grid (host program's library).
Imports System.ComponentModel

Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' A DataGridView with the screens' Add Row and Remove Row buttons, the index of the row being
    ''' edited and the screen's verdict on that row.
    ''' </summary>
    Public Class WICDataGridView
        Inherits DataGridView

        Public Property AddRowButton As Button
        Public Property RemoveRowButton As Button

        ''' <summary>
        ''' The index of the row whose cell was last put in edit, until the row is left; -1 for none.
        ''' </summary>
        Public Property RowEditing As Integer = -1

        ''' <summary>
        ''' Whether the current row passed the screen's validation; the screen sets it.
        ''' </summary>
        Public Property RowValid As Boolean = True

        Private _records As BindingSource
        Private _recordType As Type
        Private _canDelete As Boolean = True
        Private _columnOfRemovedRow As Integer = -1

        ''' <summary>
        ''' The shared look; the columns do not sort, as the bound lists cannot.
        ''' </summary>
        Public Sub SetGridStyle()
            For Each column As DataGridViewColumn In Me.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End Sub

        ''' <summary>
        ''' Enables the row buttons by the rights to add and delete, Remove Row only while there is a
        ''' row to remove; the cells are read-only without the right to edit.
        ''' </summary>
        Public Sub SetSecurity(ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean)
            If Me.AddRowButton IsNot Nothing Then Me.AddRowButton.Enabled = canAdd
            Me._canDelete = canDelete
            Me.EnableRemoveRow()
            Me.ReadOnly = Not canEdit
        End Sub

        Private Sub EnableRemoveRow()
            If Me.RemoveRowButton IsNot Nothing Then Me.RemoveRowButton.Enabled = Me._canDelete AndAlso Me._records IsNot Nothing AndAlso Me._records.Count > 0
        End Sub

        ''' <summary>
        ''' Follows the BindingSource that the grid shows, so that the columns bind again when its
        ''' items change type, an added first row becomes the current row, a removed row's edit
        ''' ends and Remove Row follows the rows; Mono's grid, unlike the framework's, finds each
        ''' column's property only when it binds.
        ''' </summary>
        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            If Me._records IsNot Nothing Then RemoveHandler Me._records.ListChanged, AddressOf Me.OnRecordsChanged
            Me._records = TryCast(Me.DataSource, BindingSource)
            If Me._records IsNot Nothing Then AddHandler Me._records.ListChanged, AddressOf Me.OnRecordsChanged
            MyBase.OnDataSourceChanged(e)
        End Sub

        Private Sub OnRecordsChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.PropertyDescriptorChanged AndAlso ListBindingHelper.GetListItemType(Me._records.List) IsNot Me._recordType Then
                Me._recordType = ListBindingHelper.GetListItemType(Me._records.List)
                Me.CancelEdit()
                Me.OnBindingContextChanged(EventArgs.Empty)
            ElseIf e.ListChangedType = ListChangedType.ItemAdded AndAlso Me.CurrentCell Is Nothing AndAlso e.NewIndex < Me.RowCount Then
                ' The first row was made current before the grid showed it.
                Me.CurrentCell = Me.Rows(e.NewIndex).Cells(Me.FirstDisplayedScrollingColumnIndex)
            ElseIf e.ListChangedType = ListChangedType.ItemDeleted Then
                ' The edit of a removed row would otherwise be written into the row after it.
                Me.CancelEdit()
            End If
            Me.EnableRemoveRow()
        End Sub

        ''' <summary>
        ''' A read-only grid holds no edit, as in the framework; Mono's grid keeps the edit that its
        ''' current cell began on entry.
        ''' </summary>
        Protected Overrides Sub OnReadOnlyChanged(ByVal e As EventArgs)
            If Me.ReadOnly Then Me.CancelEdit()
            MyBase.OnReadOnlyChanged(e)
        End Sub

        ''' <summary>
        ''' Mono's grid keeps its current cell when its rows are reset, and then leaves that cell,
        ''' which has no column any more; there is nothing to leave.
        ''' </summary>
        Protected Overrides Sub OnCellLeave(ByVal e As DataGridViewCellEventArgs)
            If e.ColumnIndex >= 0 Then MyBase.OnCellLeave(e)
        End Sub

        ''' <summary>
        ''' Shows a combo column's display member for the cell's value, or nothing for a value not in
        ''' its list, as the framework's combo cell does and Mono's does not.
        ''' </summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            Dim column As DataGridViewComboBoxColumn = TryCast(Me.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
            If column IsNot Nothing AndAlso e.Value IsNot Nothing AndAlso TypeOf column.DataSource Is IList Then
                Dim value As Object = e.Value
                e.Value = Nothing
                e.FormattingApplied = True
                For Each item As Object In DirectCast(column.DataSource, IList)
                    Dim properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(item)
                    If Object.Equals(properties(column.ValueMember).GetValue(item), value) Then
                        e.Value = properties(column.DisplayMember).GetValue(item)
                        Exit For
                    End If
                Next
            End If
            MyBase.OnCellFormatting(e)
        End Sub

        ''' <summary>
        ''' A combo cell takes the value of the item that the user picks in its list, as the
        ''' framework's combo cell does; Mono's would read the picked item's text back as the value,
        ''' and fail. So the picked value is taken when the item is picked, and an edit without a
        ''' pick is cancelled before the cell is left. An item whose display member is Nothing shows
        ''' nothing, as in the framework; Mono's list shows the item's type name.
        ''' </summary>
        Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            Dim picker As ComboBox = TryCast(e.Control, ComboBox)
            If picker IsNot Nothing Then
                RemoveHandler picker.SelectionChangeCommitted, AddressOf Me.OnItemPicked
                AddHandler picker.SelectionChangeCommitted, AddressOf Me.OnItemPicked
                RemoveHandler picker.Format, AddressOf Me.OnItemFormat
                AddHandler picker.Format, AddressOf Me.OnItemFormat
                picker.FormattingEnabled = True
            End If
        End Sub

        Private Sub OnItemFormat(ByVal sender As Object, ByVal e As ListControlConvertEventArgs)
            If e.Value Is e.ListItem Then e.Value = String.Empty
        End Sub

        Private Sub OnItemPicked(ByVal sender As Object, ByVal e As EventArgs)
            Me.TakePickedItem(True)
        End Sub

        ''' <summary>
        ''' While the grid still holds the current row that its list has let go, Mono's grid moves to
        ''' the row after it and sets the list's position to that row's old index, a row too far. As
        ''' in the framework, the grid then only leaves its current cell, and takes the current row
        ''' from the list's position once the row is gone (OnRowsRemoved).
        ''' </summary>
        Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
            Me.TakePickedItem(False)
            If rowIndex >= 0 AndAlso Me._records IsNot Nothing AndAlso Me.Rows.Count > Me._records.Count Then
                Me._columnOfRemovedRow = columnIndex
                MyBase.SetCurrentCellAddressCore(-1, -1, setAnchorCellAddress, False, throughMouseClick)
                Return False
            End If
            Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
        End Function

        Protected Overrides Sub OnRowsRemoved(ByVal e As DataGridViewRowsRemovedEventArgs)
            MyBase.OnRowsRemoved(e)
            Dim column As Integer = Me._columnOfRemovedRow
            Me._columnOfRemovedRow = -1
            If column >= 0 AndAlso Me._records.Position >= 0 AndAlso Me._records.Position < Me.RowCount Then Me.CurrentCell = Me.Rows(Me._records.Position).Cells(column)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Me.TakePickedItem(False)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            Me.TakePickedItem(False)
            MyBase.OnLeave(e)
        End Sub

        Private Sub TakePickedItem(ByVal userPicked As Boolean)
            Dim picker As ComboBox = TryCast(Me.EditingControl, ComboBox)
            If picker IsNot Nothing AndAlso Me.IsCurrentCellInEditMode Then
                Dim cell As DataGridViewCell = Me.CurrentCell
                Dim picked As Object = picker.SelectedValue
                Me.CancelEdit()
                If userPicked AndAlso picked IsNot Nothing AndAlso Not Object.Equals(cell.Value, picked) Then cell.Value = picked
            End If
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            If Not e.Cancel Then Me.RowEditing = e.RowIndex
        End Sub

        Protected Overrides Sub OnRowLeave(ByVal e As DataGridViewCellEventArgs)
            Me.RowEditing = -1
            MyBase.OnRowLeave(e)
        End Sub

    End Class

End Namespace
