' Stand-in for the shell library's TALMEBEX.Infrastructure.Layout base screen with a record navigator
' (host program's library).
Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' A screen of one record at a time: the record navigator under the header lists the records of
    ''' its BindingSource, and its Add, Edit and Delete buttons call OnAddNewItemClick,
    ''' OnEditItemClick and DeleteItem.
    ''' </summary>
    Public Class BaseClass_Navigator_Form
        Inherits BaseClass_Form

        Protected Friend WithEvents baseNavigatorUserControl As NavigatorUserControl

        Public Sub New()
            MyBase.New()
            Me.baseNavigatorUserControl = New NavigatorUserControl()
            Me.baseNavigatorUserControl.Name = "baseNavigatorUserControl"
            Me.baseNavigatorUserControl.Location = New Point(0, 27)
            Me.baseNavigatorUserControl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Controls.Add(Me.baseNavigatorUserControl)
        End Sub

        Public ReadOnly Property NavigatorControl() As NavigatorUserControl
            Get
                Return Me.baseNavigatorUserControl
            End Get
        End Property

        ''' <summary>
        ''' Shows the navigator's pen mark.
        ''' </summary>
        Public Property PenVisible() As Boolean
            Get
                Return Me.baseNavigatorUserControl.PenVisible
            End Get
            Set(ByVal value As Boolean)
                Me.baseNavigatorUserControl.PenVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Adds a record to the navigator's BindingSource and opens the fields for it.
        ''' </summary>
        Protected Overridable Sub OnAddNewItemClick()
            Me.baseNavigatorUserControl.BindingSource.AddNew()
            Me.MakeReadOnly(False)
        End Sub

        ''' <summary>
        ''' Opens the fields of the current record.
        ''' </summary>
        Protected Overridable Sub OnEditItemClick()
            Me.MakeReadOnly(False)
        End Sub

        ''' <summary>
        ''' Deletes the current record; True when it was deleted. The base deletes nothing.
        ''' </summary>
        Protected Overridable Function DeleteItem() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Enables each navigator button the screen uses by the matching right; Edit and Delete
        ''' also need a current record.
        ''' </summary>
        Protected Overrides Sub SetSecurity()
            Dim records As BindingSource = Me.baseNavigatorUserControl.BindingSource
            Dim hasRecord As Boolean = records IsNot Nothing AndAlso records.Position >= 0 AndAlso records.Position < records.Count
            With Me.baseNavigatorUserControl
                .NavigatorAddIsEnabled = .NavigatorAddIsUsed AndAlso Me._canAdd
                .NavigatorEditIsEnabled = .NavigatorEditIsUsed AndAlso Me._canEdit AndAlso hasRecord
                .NavigatorDeleteIsEnabled = .NavigatorDeleteIsUsed AndAlso Me._canDelete AndAlso hasRecord
            End With
        End Sub

        Private Sub baseNavigatorUserControl_AddNewItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.AddNewItemClick
            Me.OnAddNewItemClick()
        End Sub

        Private Sub baseNavigatorUserControl_EditItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.EditItemClick
            Me.OnEditItemClick()
        End Sub

        ''' <summary>
        ''' Once a record is deleted, the record now shown is read-only, the list is free again and the
        ''' buttons follow the rights for that record.
        ''' </summary>
        Private Sub baseNavigatorUserControl_DeleteItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles baseNavigatorUserControl.DeleteItemClick
            If Me.DeleteItem() Then
                Me.baseNavigatorUserControl.EnableNavigation = True
                Me.MakeReadOnly(True)
                Me.SetSecurity()
            End If
        End Sub

    End Class

End Namespace
