' Converts stock-state threshold records between the client entity cFIStockStateThreshold and the
' service object FIStockStateThreshold. Replenishment and order quantities, the alert value and
' the order date are copied unchanged both ways. Going to the service, insert and modify audit
' fields are stamped for new or changed records. Coming back, each field is recorded in
' OriginalValues, and local-time and formatted companions of the audit dates are added along with
' the modifier's user name. Staff ID and user names come from the constructor, with a LoginService
' as fallback.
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
    Public Class FIStockStateThresholdTranslator
        Inherits EntityMapperTranslator(Of cFIStockStateThreshold, FIStockStateThreshold)

        ''' <summary>
        ''' Staff ID for audit stamps; when it is empty, GetStfpID asks a new LoginService instead.
        ''' </summary>
        <SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> Private _stfpId As Guid
        ''' <summary>
        ''' User names keyed by staff ID, loaded on first use when Nothing.
        ''' </summary>
        <SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> Private _users As Dictionary(Of Guid, String)

        ''' <summary>
        ''' With no arguments, every stamp falls back to LoginService and names load on first
        ''' lookup.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(stfpId As Guid, users As Dictionary(Of Guid, String))
            Me._stfpId = stfpId
            Me._users = users
        End Sub

        Public Overridable Property StfpID() As Guid
            Get
                Return Me._stfpId
            End Get
            Set(value As Guid)
                Me._stfpId = value
            End Set
        End Property

        Private Function GetStfpID() As Guid
            Dim result As Guid = Guid.Empty

            ' The staff ID is not cached, so an unset value means a new LoginService call for each
            ' stamp.
            If Me._stfpId.Equals(New Guid()) OrElse Me._stfpId.Equals(Guid.Empty) Then
                Dim loginService As ILoginService = New LoginService()
                result = loginService.GetStfpID()
            Else
                result = Me._stfpId
            End If

            Return result
        End Function

        ''' <summary>
        ''' Returns String.Empty when the ID has no entry or the dictionary could not be loaded.
        ''' </summary>
        Private Function GetUserName(id As Guid) As String
            Dim result As String = String.Empty

            'Load the dictionary if it is null
            If Me._users Is Nothing Then
                Dim loginService As ILoginService = New LoginService()
                ' When this returns Nothing, _users stays unset and later calls try again.
                Me._users = loginService.GetUserNames()
            End If

            'Get the user name if available
            If Me._users IsNot Nothing AndAlso Me._users.ContainsKey(id) Then
                result = Me._users(id)
            End If

            Return result
        End Function

        ''' <summary>
        ''' Copies fields unchanged except the audit stamps, which depend on isNew and isChanged.
        ''' </summary>
        Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cFIStockStateThreshold) As FIStockStateThreshold

            Dim serviceValue As New FIStockStateThreshold
            serviceValue.isNew = value.isNew
            serviceValue.isChanged = value.isChanged

            'ID 
            serviceValue.ID = value.ID
            'ReplenishmentQty 
            serviceValue.ReplenishmentQty = value.ReplenishmentQty
            'OrderQty 
            serviceValue.OrderQty = value.OrderQty
            'AlertIn 
            serviceValue.AlertIn = value.AlertIn
            'OrderDt 
            serviceValue.OrderDt = value.OrderDt
            'InsertStfpID 
            If value.isNew Then
                ' Only new records get the current staff ID and UTC time as their insert stamp;
                ' others keep stored values.
                serviceValue.InsertStfpID = GetStfpID()
            Else
                serviceValue.InsertStfpID = value.InsertStfpID
            End If
            'InsertDt 
            If value.isNew Then
                serviceValue.InsertDt = Date.UtcNow
            Else
                serviceValue.InsertDt = value.InsertDt
            End If
            'ModifyStfpID 
            If value.isChanged Or value.isNew Then
                ' Or evaluates both flags; a new record also takes the current staff ID and time
                ' as its modify stamp.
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

        ''' <summary>
        ''' OriginalValues is cleared first and then filled by field name, so it matches the values
        ''' just loaded.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As FIStockStateThreshold) As cFIStockStateThreshold

            Dim businessValue As New cFIStockStateThreshold
            businessValue.OriginalValues.Clear()

            'ID 
            businessValue.ID = value.ID
            businessValue.OriginalValues.Add("ID", value.ID)
            'ReplenishmentQty 
            businessValue.ReplenishmentQty = value.ReplenishmentQty
            businessValue.OriginalValues.Add("ReplenishmentQty", value.ReplenishmentQty)
            'OrderQty 
            businessValue.OrderQty = value.OrderQty
            businessValue.OriginalValues.Add("OrderQty", value.OrderQty)
            'AlertIn 
            businessValue.AlertIn = value.AlertIn
            businessValue.OriginalValues.Add("AlertIn", value.AlertIn)
            'OrderDt 
            businessValue.OrderDt = value.OrderDt
            businessValue.OriginalValues.Add("OrderDt", value.OrderDt)
            'InsertStfpID 
            businessValue.InsertStfpID = value.InsertStfpID
            businessValue.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            'InsertDt 
            businessValue.InsertDt = value.InsertDt
            businessValue.OriginalValues.Add("InsertDt", value.InsertDt)
            ' LocalInsertDt and LocalModifiedDt are local-time conversions of the stored audit
            ' dates, kept alongside the stored values.
            businessValue.LocalInsertDt = value.InsertDt.ToLocalTime()
            'ModifyStfpID 
            businessValue.ModifyStfpID = value.ModifyStfpID
            businessValue.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            businessValue.ModifiedUserName = GetUserName(value.ModifyStfpID)
            'ModifyDt
            businessValue.ModifyDt = value.ModifyDt
            businessValue.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' ModifiedDate formats the stored ModifyDt and LocalModifiedDate its local form, so
            ' near midnight they may differ by a day.
            businessValue.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            businessValue.LocalModifiedDt = value.ModifyDt.ToLocalTime()
            businessValue.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")
            Return businessValue
        End Function
    End Class
End Namespace
