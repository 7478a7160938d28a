' Stand-in for the shell library's TALMEBEX.Infrastructure.Interface presenters and controllers (host
' program's library).
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Event data whose Data a subscriber may set, so that an answer travels back to the publisher.
    ''' </summary>
    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        Public Sub New(ByVal data As T)
            Me.Data = data
        End Sub

        Public Property Data As T
    End Class

    ''' <summary>
    ''' Base of the module's presenters: its view, its WorkItem, the shell's Save command and the
    ''' closing of the view.
    ''' </summary>
    Public MustInherit Class Presenter(Of TView)
        Implements IDisposable

        Private _saveCommand As Command

        <ServiceDependency()> _
        Public Property WorkItem As WorkItem

        Public Property View As TView

        ''' <summary>
        ''' Called by the view once it is loaded.
        ''' </summary>
        Public Overridable Sub OnViewReady()
        End Sub

        Protected Overridable Function Save() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Makes the shell's command of this name call Save while the view is open.
        ''' </summary>
        Protected Sub AddSaveTask(ByVal name As String, ByVal text As String)
            Me.RemoveSaveTask()
            Me._saveCommand = Me.WorkItem.Commands(name)
            Me._saveCommand.Text = text
            AddHandler Me._saveCommand.ExecuteAction, AddressOf Me.OnSaveTask
        End Sub

        Protected Sub RemoveSaveTask()
            If Me._saveCommand IsNot Nothing Then
                RemoveHandler Me._saveCommand.ExecuteAction, AddressOf Me.OnSaveTask
                Me._saveCommand = Nothing
            End If
        End Sub

        Private Sub OnSaveTask(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.Save()
        End Sub

        ''' <summary>
        ''' Takes the view out of the workspace that shows it.
        ''' </summary>
        Protected Sub CloseView()
            For Each workspace As IWorkspace In Me.WorkItem.Workspaces
                workspace.Close(Me.View)
            Next
        End Sub

        ''' <summary>
        ''' Shows the shell's pending system messages; the stand-in shell keeps none.
        ''' </summary>
        Protected Sub ShowSystemMessage()
        End Sub

        ''' <summary>
        ''' Removes the shell's primary system message; the stand-in shell keeps none.
        ''' </summary>
        Protected Sub RemoveSystemMessage()
        End Sub

        ''' <summary>
        ''' Takes the presenter out of its WorkItem, which ends its subscriptions.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Me.WorkItem.Items.Remove(Me)
        End Sub

    End Class

    ''' <summary>
    ''' Base of a module's controller, which the shell builds in its WorkItem and runs.
    ''' </summary>
    Public MustInherit Class WorkItemController

        <ServiceDependency()> _
        Public Property WorkItem As WorkItem

        Public Overridable Sub Run()
        End Sub

        ''' <summary>
        ''' Builds the view in the WorkItem and shows it in the named workspace.
        ''' </summary>
        Protected Function ShowViewInWorkspace(Of TView)(ByVal workspaceName As String) As TView
            Dim view As TView = Me.WorkItem.SmartParts.AddNew(Of TView)()
            Me.WorkItem.Workspaces(workspaceName).Show(view)
            Return view
        End Function

    End Class

End Namespace
