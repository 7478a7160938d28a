' Converts stock-state shipment records between the client entity cFIStockStateShipment and the
' service object FIStockStateShipment, in both directions. ServiceToBusiness turns stored dates
' into local time and keeps the stored values in the AsSaved properties. It also records each
' field in OriginalValues and looks up the modifier's user name. BusinessToService sends an
' AsSaved date back when the user left it unchanged, and it stamps the insert and modify audit
' fields for new or changed records. The staff ID and user-name dictionary come from the
' constructor; when either is missing, a LoginService supplies it.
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
    Public Class FIStockStateShipmentTranslator
        Inherits EntityMapperTranslator(Of cFIStockStateShipment, FIStockStateShipment)

        <SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> Private _stfpId As Guid
        <SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> Private _users As Dictionary(Of Guid, String)

        ''' <summary>
        ''' Leaves both fields unset, so each audit stamp asks LoginService for the staff ID and the
        ''' first name lookup loads the dictionary.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' The dictionary is kept by reference, so translators built with the same instance share
        ''' one lookup.
        ''' </summary>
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

            ' An unset staff ID is fetched from a new LoginService on every call; the fetched
            ' value is not kept in _stfpId.
            If Me._stfpId.Equals(New Guid()) OrElse Me._stfpId.Equals(Guid.Empty) Then
                Dim loginService As ILoginService = New LoginService()
                result = loginService.GetStfpID()
            Else
                result = Me._stfpId
            End If

            Return result
        End Function

        ''' <summary>
        ''' A missing key gives an empty name rather than an exception.
        ''' </summary>
        Private Function GetUserName(id As Guid) As String
            Dim result As String = String.Empty

            'Load the dictionary if it is null
            If Me._users Is Nothing Then
                ' When this load returns Nothing, _users stays unset and the load is tried again
                ' on the next call.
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
        ''' Builds a new service object and copies most fields unchanged; only the audit stamps and
        ''' the two dates depend on isNew, isChanged and the AsSaved values kept by
        ''' ServiceToBusiness.
        ''' </summary>
        Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cFIStockStateShipment) As FIStockStateShipment

            Dim serviceValue As New FIStockStateShipment
            serviceValue.isNew = value.isNew
            serviceValue.isChanged = value.isChanged

            'ID 
            serviceValue.ID = value.ID
            'FSSR_ID 
            serviceValue.FSSR_ID = value.FSSR_ID
            'LA_ID 
            serviceValue.LA_ID = value.LA_ID
            'Cln_ID 
            serviceValue.Cln_ID = value.Cln_ID
            'BeginBoxNr 
            serviceValue.BeginBoxNr = value.BeginBoxNr
            'EndBoxNr 
            serviceValue.EndBoxNr = value.EndBoxNr
            'BoxesReceivedNr 
            serviceValue.BoxesReceivedNr = value.BoxesReceivedNr
            'BoxesNotReceivedNr 
            serviceValue.BoxesNotReceivedNr = value.BoxesNotReceivedNr
            'VerifyStfpID 
            serviceValue.VerifyStfpID = value.VerifyStfpID
            'InsertStfpID 
            If value.isNew Then
                ' Only a new record takes the current staff ID and UTC time as its insert stamp;
                ' existing records keep their stored values.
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
                ' A new record also counts as modified, so it gets the current staff ID and time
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
            'UpdateStfpID 
            serviceValue.UpdateStfpID = value.UpdateStfpID
            'ShippedDt 
            If value.ShippedDtAsSaved.ToLocalTime().Equals(value.ShippedDt) Then
                serviceValue.ShippedDt = value.ShippedDtAsSaved
            Else
                serviceValue.ShippedDt = value.ShippedDt
            End If
            'ReceivedDt 
            If (value.ReceivedDt.HasValue AndAlso value.ReceivedDtAsSaved.HasValue AndAlso value.ReceivedDtAsSaved.Value.ToLocalTime().Equals(value.ReceivedDt.Value)) OrElse (Not value.ReceivedDt.HasValue AndAlso Not value.ReceivedDtAsSaved.HasValue) Then
                serviceValue.ReceivedDt = value.ReceivedDtAsSaved
            Else
                serviceValue.ReceivedDt = value.ReceivedDt
            End If


            Return serviceValue
        End Function

        ''' <summary>
        ''' OriginalValues is cleared first, so after the fields are copied it holds only this
        ''' record's values, keyed by field name.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As FIStockStateShipment) As cFIStockStateShipment

            Dim businessValue As New cFIStockStateShipment
            businessValue.OriginalValues.Clear()

            'ID 
            businessValue.ID = value.ID
            businessValue.OriginalValues.Add("ID", value.ID)
            'FSSR_ID 
            businessValue.FSSR_ID = value.FSSR_ID
            businessValue.OriginalValues.Add("FSSR_ID", value.FSSR_ID)
            'LA_ID 
            businessValue.LA_ID = value.LA_ID
            businessValue.OriginalValues.Add("LA_ID", value.LA_ID)
            'Cln_ID 
            businessValue.Cln_ID = value.Cln_ID
            businessValue.OriginalValues.Add("Cln_ID", value.Cln_ID)
            'BeginBoxNr 
            businessValue.BeginBoxNr = value.BeginBoxNr
            businessValue.OriginalValues.Add("BeginBoxNr", value.BeginBoxNr)
            'EndBoxNr 
            businessValue.EndBoxNr = value.EndBoxNr
            businessValue.OriginalValues.Add("EndBoxNr", value.EndBoxNr)
            'BoxesReceivedNr 
            businessValue.BoxesReceivedNr = value.BoxesReceivedNr
            businessValue.OriginalValues.Add("BoxesReceivedNr", value.BoxesReceivedNr)
            'BoxesNotReceivedNr 
            businessValue.BoxesNotReceivedNr = value.BoxesNotReceivedNr
            businessValue.OriginalValues.Add("BoxesNotReceivedNr", value.BoxesNotReceivedNr)
            'VerifyStfpID 
            businessValue.VerifyStfpID = value.VerifyStfpID
            businessValue.OriginalValues.Add("VerifyStfpID", value.VerifyStfpID)
            'InsertStfpID 
            businessValue.InsertStfpID = value.InsertStfpID
            businessValue.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            'InsertDt 
            businessValue.InsertDt = value.InsertDt
            businessValue.OriginalValues.Add("InsertDt", value.InsertDt)
            businessValue.LocalInsertDt = value.InsertDt.ToLocalTime()
            'ModifyStfpID 
            businessValue.ModifyStfpID = value.ModifyStfpID
            businessValue.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            businessValue.ModifiedUserName = GetUserName(value.ModifyStfpID)
            'ModifyDt
            businessValue.ModifyDt = value.ModifyDt
            businessValue.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' Formats the stored ModifyDt, while LocalModifiedDate formats its local conversion,
            ' so the two can show different days near midnight; the slashes take the current
            ' culture's date separator.
            businessValue.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            businessValue.LocalModifiedDt = value.ModifyDt.ToLocalTime()
            businessValue.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")
            'UpdateStfpID 
            businessValue.UpdateStfpID = value.UpdateStfpID
            businessValue.OriginalValues.Add("UpdateStfpID", value.UpdateStfpID)
            'ShippedDt 
            businessValue.ShippedDt = value.ShippedDt.ToLocalTime()
            businessValue.ShippedDtAsSaved = value.ShippedDt
            businessValue.ShippedDtDate = value.ShippedDt.Date
            businessValue.OriginalValues.Add("ShippedDt", businessValue.ShippedDt)
            'ReceivedDt 
            If value.ReceivedDt.HasValue Then
                businessValue.ReceivedDt = value.ReceivedDt.Value.ToLocalTime()
                businessValue.ReceivedDtAsSaved = value.ReceivedDt
                businessValue.ReceivedDtDate = value.ReceivedDt.Value.Date
            Else
                ' With no received date, all three properties stay empty, so BusinessToService
                ' takes its both-Nothing case.
                businessValue.ReceivedDt = value.ReceivedDt
                businessValue.ReceivedDtAsSaved = value.ReceivedDt
                businessValue.ReceivedDtDate = Nothing
            End If
            businessValue.OriginalValues.Add("ReceivedDt", businessValue.ReceivedDt)
            
            Return businessValue
        End Function
    End Class
End Namespace
