' Stand-in for the shell library's data grid (host program's library).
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

        ''' <summary>
        ''' The shared look; the columns do not sort, as the bound lists cannot.
        ''' </summary>
        Public Sub SetGridStyle()
            For Each column As DataGridViewColumn In Me.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End Sub

        ''' <summary>
        ''' Enables the row buttons by the rights to add and delete; the cells are read-only without
        ''' the right to edit.
        ''' </summary>
        Public Sub SetSecurity(ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean)
            If Me.AddRowButton IsNot Nothing Then Me.AddRowButton.Enabled = canAdd
            If Me.RemoveRowButton IsNot Nothing Then Me.RemoveRowButton.Enabled = canDelete
            Me.ReadOnly = Not canEdit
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
