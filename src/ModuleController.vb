' Starts the stock inventory module by first registering the entity translators it needs with the
' work item's translator service. It then runs the setup steps in a fixed order. Two event
' subscriptions show the summary and shipments views in the main workspace on the UI thread. The
' login service's staff ID, session ID and user names are read once and handed to the translators.
Imports TALMEBEX.Infrastructure.Interface
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.StockInventorySummary.EntityTranslators
Imports System.Diagnostics.CodeAnalysis

Public Class ModuleController
    Inherits WorkItemController

#Region "  Methods  "

    ''' <summary>
    ''' Translators are registered before the views can be shown, so their conversions can find
    ''' them.
    ''' </summary>
    Public Overrides Sub Run()

        'Register the EntityTranslators
        RegisterEntityTranslators()

        'Add services
        AddServices()

        'Extend (or Add New) Menu Items
        ExtendMenu()

        'Extend toolstrip
        ExtendToolStrip()

        'Add Views
        AddViews()

    End Sub


    Private Sub AddServices()

    End Sub

    Private Sub ExtendMenu()

    End Sub


    Private Sub ExtendToolStrip()


    End Sub


    Private Sub AddViews()


    End Sub

#End Region

#Region "  Events  "

    ''' <summary>
    ''' Runs on the UI thread because it creates and shows a view.
    ''' </summary>
    <EventSubscription("State FI Stock Inventory - Summary", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowStockInventorySummary(sender As Object, e As EventArgs)

        'Add the view to the workspace passed into the Event 
        Dim MySmartPart As FIStockInventorySummary = Me.ShowViewInWorkspace(Of FIStockInventorySummary)("MainWorkspace")
        'Remove the view from the work item's smart parts list
        WorkItem.SmartParts.Remove(MySmartPart)

    End Sub

    <EventSubscription("State FI Stock Inventory - Shipments", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowStockInventoryShipment(sender As Object, e As EventArgs)

        'Add the view to the workspace passed into the Event 
        Dim MySmartPart As FIStockInventoryShipments = Me.ShowViewInWorkspace(Of FIStockInventoryShipments)("MainWorkspace")
        'Remove the view from the work item's smart parts list
        WorkItem.SmartParts.Remove(MySmartPart)

    End Sub

#End Region

#Region "EntityTranslators"
    Private Sub RegisterEntityTranslators()
        ' The True argument requires the service to be registered for the lookup.
        Dim loginService As ILoginService = WorkItem.Services.[Get](Of ILoginService)(True)
        Dim stfpId As Guid = loginService.GetStfpID()
        Dim sessionId As Guid = loginService.GetSessionID()
        ' One dictionary instance is passed to every translator below, so they share it instead of
        ' each loading names.
        Dim users As Dictionary(Of Guid, String) = loginService.GetUserNames()

        Dim entityTranslatorService As IEntityTranslatorService = WorkItem.Services.[Get](Of IEntityTranslatorService)(True)

        entityTranslatorService.RegisterEntityTranslator(New FIStockStateShipmentTranslator(stfpId, users))
        entityTranslatorService.RegisterEntityTranslator(New StateFIDatasetTranslator(sessionId))
        entityTranslatorService.RegisterEntityTranslator(New FIStockStateAdjustmentTranslator(stfpId, users))
        entityTranslatorService.RegisterEntityTranslator(New FIStockStateReceiptTranslator(stfpId, users))
        entityTranslatorService.RegisterEntityTranslator(New FIStockStateThresholdTranslator(stfpId, users))
    End Sub
#End Region
End Class
