' Part of the stand-in for the shell library's TALMEBEX.Infrastructure.Layout base screens (host
' program's library): what the framework's BindingSource does and Mono's does not.
Imports System.ComponentModel

Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' Keeps the currency of one of a screen's BindingSources as the framework keeps it: a list
    ''' that gets items through a metadata change has a current item before anyone hears of the
    ''' change, an added item becomes the current one, and a value set on the current item through
    ''' a binding or a grid cell is announced as a change of that item and shown by the other
    ''' controls bound to it.
    ''' </summary>
    Friend Class CurrencyKeeper

        Private ReadOnly _records As BindingSource
        Private _watched As Object

        Public Sub New(ByVal records As BindingSource)
            Me._records = records
            AddHandler records.CurrencyManager.MetaDataChanged, AddressOf Me.OnMetaDataChanged
            AddHandler records.ListChanged, AddressOf Me.OnListChanged
            AddHandler records.CurrentChanged, AddressOf Me.OnCurrentChanged
            AddHandler records.PositionChanged, AddressOf Me.OnCurrentChanged
        End Sub

        Private Sub OnMetaDataChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Me._records.Position = -1 AndAlso Me._records.Count > 0 Then Me._records.Position = 0
        End Sub

        Private Sub OnListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemAdded Then Me._records.Position = e.NewIndex
        End Sub

        Private Sub OnCurrentChanged(ByVal sender As Object, ByVal e As EventArgs)
            Me.Watch(False)
            Me._watched = If(Me._records.Position >= 0 AndAlso Me._records.Position < Me._records.Count, Me._records.List(Me._records.Position), Nothing)
            Me.Watch(True)
        End Sub

        Private Sub Watch(ByVal value As Boolean)
            If Me._watched Is Nothing Then Return
            For Each field As PropertyDescriptor In TypeDescriptor.GetProperties(Me._watched)
                If value Then
                    field.AddValueChanged(Me._watched, AddressOf Me.OnItemChanged)
                Else
                    field.RemoveValueChanged(Me._watched, AddressOf Me.OnItemChanged)
                End If
            Next
        End Sub

        Private Sub OnItemChanged(ByVal sender As Object, ByVal e As EventArgs)
            Me._records.ResetCurrentItem()
            For Each shown As Binding In Me._records.CurrencyManager.Bindings
                If Not shown.Control.ContainsFocus Then shown.ReadValue()
            Next
        End Sub

    End Class

End Namespace

Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' Shows, in a BindingSource that the designer bound to a list of another BindingSource's
    ''' current item, that item's list, and changes it only when the current item's list is
    ''' another list, as the framework does; Mono's would take its list anew, and reset the grid
    ''' showing it, whenever the other BindingSource is refreshed.
    ''' </summary>
    Friend Class ChildListKeeper

        Private ReadOnly _records As BindingSource
        Private ReadOnly _parent As BindingSource
        Private ReadOnly _member As String
        Private _items As Object

        Public Sub New(ByVal records As BindingSource)
            Me._records = records
            Me._parent = DirectCast(records.DataSource, BindingSource)
            Me._member = records.DataMember
            records.DataSource = Nothing
            Me.OnParentChanged(Me._parent, EventArgs.Empty)
            AddHandler Me._parent.CurrentChanged, AddressOf Me.OnParentChanged
            AddHandler Me._parent.PositionChanged, AddressOf Me.OnParentChanged
        End Sub

        ''' <summary>
        ''' Follows the other BindingSource's current item until the screen binds a list of its own.
        ''' </summary>
        Private Sub OnParentChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Me._records.DataSource IsNot Me._items Then Return
            Dim current As Object = Me._parent.Current
            Dim items As Object = If(current Is Nothing, Nothing, TypeDescriptor.GetProperties(current).Find(Me._member, True).GetValue(current))
            If items IsNot Me._items Then
                Me._items = items
                Me._records.DataSource = items
            End If
        End Sub

    End Class

End Namespace
