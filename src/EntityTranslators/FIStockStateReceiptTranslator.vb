' Converts a stock receipt, together with its live and deleted shipment lists, between the client
' entity and the service entity. In both directions the scalar fields are copied directly, and
' each shipment array is handed to the translator service that the method receives. Going to the
' service, the isNew and isChanged flags decide whether the audit fields get the current staff ID
' and UTC time or keep their earlier values. Coming back, the stored scalar fields are recorded in
' OriginalValues, the modifier's name is looked up, and local-time and text forms of the audit
' dates are derived. The staff ID and the user map are either passed in or fetched through
' LoginService when first needed.
Imports System
Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.LoginController.Services
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.Operations.BusinessObjects
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

Namespace EntityTranslators
    ''' <summary>
    ''' Converts a stock receipt, with its shipments and deleted shipments, between the screen
    ''' object and the service object. Each shipment goes through the shipment translator. When
    ''' sending to the service, it also stamps who inserted or modified the row and when.
    ''' </summary>
    Public Class FIStockStateReceiptTranslator
        Inherits EntityMapperTranslator(Of cFIStockStateReceipt, FIStockStateReceipt)

        ''' <summary>
        ''' Staff ID used for the receipt's audit fields; while it is an empty GUID, GetStfpID asks
        ''' LoginService instead.
        ''' </summary>
        <SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> Private _stfpId As Guid
        ''' <summary>
        ''' Maps user IDs to display names; it stays Nothing until the first name lookup unless it
        ''' is passed to the constructor.
        ''' </summary>
        <SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> Private _users As Dictionary(Of Guid, String)

        ''' <summary>
        ''' Leaves the staff ID empty and the user map Nothing, so each is fetched through
        ''' LoginService when first needed.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Passing a preloaded user map spares the LoginService call in GetUserName.
        ''' </summary>
        Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
            Me._stfpId = stfpId
            Me._users = users
        End Sub

        ''' <summary>
        ''' Setting a non-empty ID here makes GetStfpID use it instead of asking LoginService.
        ''' </summary>
        Public Overridable Property StfpID() As Guid
            Get
                Return Me._stfpId
            End Get
            Set(value As Guid)
                Me._stfpId = value
            End Set
        End Property

        ''' <summary>
        ''' When no staff ID was supplied, a new LoginService is created and asked on every call, so
        ''' a new receipt causes two lookups; otherwise the supplied ID is returned.
        ''' </summary>
        Private Function GetStfpID() As Guid
            Dim result As Guid = Guid.Empty

            If Me._stfpId.Equals(New Guid()) OrElse Me._stfpId.Equals(Guid.Empty) Then
                Dim loginService As ILoginService = New LoginService()
                result = loginService.GetStfpID()
            Else
                result = Me._stfpId
            End If

            Return result
        End Function

        ''' <summary>
        ''' The map is loaded on first use; if GetUserNames returns Nothing the map stays Nothing
        ''' and the next call tries again. An unknown ID, or a map that could not be loaded, yields
        ''' an empty string.
        ''' </summary>
        Private Function GetUserName(id As Guid) As String
            Dim result As String = String.Empty

            'Load the dictionary if it is null
            If Me._users Is Nothing Then
                Dim loginService As ILoginService = New LoginService()
                Me._users = loginService.GetUserNames()
            End If

            'Get the user name if available
            If Me._users IsNot Nothing AndAlso Me._users.ContainsKey(id) Then
                result = Me._users(id)
            End If

            Return result
        End Function

        ''' <summary>
        ''' Both shipment lists are copied with ToArray and passed to service.Translate, and this
        ''' method sets no shipment audit fields itself. Deleted shipments travel in their own
        ''' array, apart from the live ones. For the receipt, a new row gets both insert and modify
        ''' fields, a changed row gets only the modify fields, and an unchanged row keeps all four.
        ''' Example: isNew False and isChanged True keep InsertStfpID and InsertDt but put the
        ''' current staff ID and Date.UtcNow in the modify fields.
        ''' </summary>
        Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cFIStockStateReceipt) As FIStockStateReceipt

            Dim serviceValue As New FIStockStateReceipt
            serviceValue.isNew = value.isNew
            serviceValue.isChanged = value.isChanged

            'ID 
            serviceValue.ID = value.ID
            'RecordedDt 
            serviceValue.RecordedDt = value.RecordedDt
            'BeginBoxNr 
            serviceValue.BeginBoxNr = value.BeginBoxNr
            'EndBoxNr 
            serviceValue.EndBoxNr = value.EndBoxNr
            'QuantityPerBoxNr 
            serviceValue.QuantityPerBoxNr = value.QuantityPerBoxNr
            'ReceivedDt 
            serviceValue.ReceivedDt = value.ReceivedDt
            'Comments 
            serviceValue.Comments = value.Comments
            'FIStockStateShipmentList 
            serviceValue.FIStockStateShipmentList = service.Translate(Of FIStockStateShipment())(value.cFIStockStateShipmentList.ToArray())
            'FIStockStateShipmentDeletedList 
            serviceValue.FIStockStateShipmentDeletedList = service.Translate(Of FIStockStateShipment())(value.cFIStockStateShipmentDeletedList.ToArray())
            'InsertStfpID 
            If value.isNew Then
                serviceValue.InsertStfpID = GetStfpID()
            Else
                serviceValue.InsertStfpID = value.InsertStfpID
            End If
            'InsertDt 
            If value.isNew Then
                ' Date.UtcNow is read separately for InsertDt and ModifyDt, so on a new receipt
                ' the two can differ by a few ticks.
                serviceValue.InsertDt = Date.UtcNow
            Else
                serviceValue.InsertDt = value.InsertDt
            End If
            'ModifyStfpID 
            If value.isChanged Or value.isNew Then
                serviceValue.ModifyStfpID = GetStfpID()
            Else
                serviceValue.ModifyStfpID = value.ModifyStfpID
            End If
            'ModifyDt
            If value.isChanged Or value.isNew Then
                serviceValue.ModifyDt = Date.UtcNow
            Else
                serviceValue.ModifyDt = value.ModifyDt
            End If


            Return serviceValue
        End Function

        Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As FIStockStateReceipt) As cFIStockStateReceipt

            Dim businessValue As New cFIStockStateReceipt
            ' Cleared so that OriginalValues holds only the stored values recorded below, keyed by
            ' property name.
            businessValue.OriginalValues.Clear()

            'ID 
            businessValue.ID = value.ID
            businessValue.OriginalValues.Add("ID", value.ID)
            'RecordedDt 
            businessValue.RecordedDt = value.RecordedDt
            businessValue.OriginalValues.Add("RecordedDt", value.RecordedDt)
            'BeginBoxNr 
            businessValue.BeginBoxNr = value.BeginBoxNr
            businessValue.OriginalValues.Add("BeginBoxNr", value.BeginBoxNr)
            'EndBoxNr 
            businessValue.EndBoxNr = value.EndBoxNr
            businessValue.OriginalValues.Add("EndBoxNr", value.EndBoxNr)
            'QuantityPerBoxNr 
            businessValue.QuantityPerBoxNr = value.QuantityPerBoxNr
            businessValue.OriginalValues.Add("QuantityPerBoxNr", value.QuantityPerBoxNr)
            'ReceivedDt 
            businessValue.ReceivedDt = value.ReceivedDt
            businessValue.OriginalValues.Add("ReceivedDt", value.ReceivedDt)
            'Comments 
            businessValue.Comments = value.Comments
            businessValue.OriginalValues.Add("Comments", value.Comments)
            'FIStockStateShipmentList 
            Dim cFIStockStateShipmentList = service.Translate(Of cFIStockStateShipment())(value.FIStockStateShipmentList)
            ' The translated array is wrapped in a new ClientList, which replaces the empty list
            ' that the receipt's property initializer creates; the shipment lists are not entered
            ' in OriginalValues, only the scalar fields are.
            businessValue.cFIStockStateShipmentList = New ClientList(Of cFIStockStateShipment)(cFIStockStateShipmentList)
            'FIStockStateShipmentDeletedList 
            Dim cFIStockStateShipmentDeletedList = service.Translate(Of cFIStockStateShipment())(value.FIStockStateShipmentDeletedList)
            ' Any shipment returned in this list counts as a pending change, because HasChanges in
            ' cStateFIDatasetEntity checks the count of this list.
            businessValue.cFIStockStateShipmentDeletedList = New ClientList(Of cFIStockStateShipment)(cFIStockStateShipmentDeletedList)
            'InsertStfpID 
            businessValue.InsertStfpID = value.InsertStfpID
            businessValue.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            'InsertDt 
            businessValue.InsertDt = value.InsertDt
            businessValue.OriginalValues.Add("InsertDt", value.InsertDt)
            ' ToLocalTime converts from UTC using the machine's time zone, and it treats a value
            ' whose Kind is Unspecified as UTC.
            businessValue.LocalInsertDt = value.InsertDt.ToLocalTime()
            'ModifyStfpID 
            businessValue.ModifyStfpID = value.ModifyStfpID
            businessValue.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' Only the modifier is resolved to a name; InsertStfpID stays an ID.
            businessValue.ModifiedUserName = GetUserName(value.ModifyStfpID)
            'ModifyDt
            businessValue.ModifyDt = value.ModifyDt
            businessValue.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' ModifiedDate formats the UTC value while LocalModifiedDate formats the local one, so
            ' near midnight the two can show different days; the slash becomes the current
            ' culture's date separator.
            businessValue.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            businessValue.LocalModifiedDt = value.ModifyDt.ToLocalTime()
            businessValue.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")

            Return businessValue
        End Function
    End Class
End Namespace
