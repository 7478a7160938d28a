Imports System
Imports System.Diagnostics.CodeAnalysis
Imports System.Linq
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
    ''' Converts the combined state dataset: adjustment, receipt and threshold lists, each with a
    ''' separate deleted list. Each element goes through the translator registered for its own type.
    ''' </summary>
    Public Class StateFIDatasetTranslator
        Inherits EntityMapperTranslator(Of cStateFIDatasetEntity, StateFIDatasetEntity)

        ''' <summary>
        ''' Backing store for the session id; while it holds the default Guid value, GetSessionID
        ''' asks the login service for the current session instead of using it.
        ''' </summary>
        <SuppressMessage("Microsoft.Design", "CA1034:NestedTypesShouldNotBeVisible")> Private _sessionId As Guid

        ''' <summary>
        ''' Leaves the session id at its default, so every outgoing translation looks up the session
        ''' through a fresh LoginService.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Fixes the session id that BusinessToService stamps on every outgoing dataset, so the
        ''' login service is not consulted.
        ''' </summary>
        Public Sub New(sessionId As Guid)
            Me._sessionId = sessionId
        End Sub

        ''' <summary>
        ''' GetSessionID reads the backing field directly, so overriding this getter in a subclass
        ''' does not change the id sent to the service; only the setter path reaches the field.
        ''' </summary>
        Public Overridable Property SessionID() As Guid
            Get
                Return Me._sessionId
            End Get
            Set(value As Guid)
                Me._sessionId = value
            End Set
        End Property

        ''' <summary>
        ''' Chooses between the stored id and the login service's current id, based on whether the
        ''' stored id has been set.
        ''' </summary>
        Private Function GetSessionID() As Guid
            Dim result As Guid = Guid.Empty

            ' An unset session id (the all-zero Guid) falls back to the login service each time.
            ' The result is not stored.
            If Me._sessionId.Equals(New Guid()) OrElse Me._sessionId.Equals(Guid.Empty) Then
                ' A new LoginService is created on each call; nothing is cached between
                ' translations.
                Dim loginService As ILoginService = New LoginService()
                result = loginService.GetSessionID()
            Else
                result = Me._sessionId
            End If

            Return result
        End Function

        ''' <summary>
        ''' Outgoing direction: the session id is set first, then each of the six client lists is
        ''' converted with ToArray and handed to the translator service, which picks the element
        ''' translator by the target array type.
        ''' </summary>
        Protected Overrides Function BusinessToService(service As IEntityTranslatorService, value As cStateFIDatasetEntity) As StateFIDatasetEntity

            ' Service messages are not copied in this direction, only the session id and the six
            ' lists.
            Dim serviceValue As New StateFIDatasetEntity

            'SessionID 
            serviceValue.SessionID = GetSessionID()
            'FIStockStateAdjustmentList 
            serviceValue.FIStockStateAdjustmentList = service.Translate(Of FIStockStateAdjustment())(value.cFIStockStateAdjustmentList.ToArray())
            'FIStockStateAdjustmentDeletedList 
            serviceValue.FIStockStateAdjustmentDeletedList = service.Translate(Of FIStockStateAdjustment())(value.cFIStockStateAdjustmentDeletedList.ToArray())
            'FIStockStateReceiptList 
            serviceValue.FIStockStateReceiptList = service.Translate(Of FIStockStateReceipt())(value.cFIStockStateReceiptList.ToArray())
            'FIStockStateReceiptDeletedList 
            serviceValue.FIStockStateReceiptDeletedList = service.Translate(Of FIStockStateReceipt())(value.cFIStockStateReceiptDeletedList.ToArray())
            'FIStockStateThresholdList 
            serviceValue.FIStockStateThresholdList = service.Translate(Of FIStockStateThreshold())(value.cFIStockStateThresholdList.ToArray())
            'FIStockStateThresholdDeletedList 
            serviceValue.FIStockStateThresholdDeletedList = service.Translate(Of FIStockStateThreshold())(value.cFIStockStateThresholdDeletedList.ToArray())

            ' The returned entity holds the translated arrays, not the client lists themselves.
            Return serviceValue
        End Function

        ''' <summary>
        ''' Incoming direction: no session id is read back; each service array is translated to its
        ''' client element type and wrapped in a new ClientList.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(service As IEntityTranslatorService, value As StateFIDatasetEntity) As cStateFIDatasetEntity

            Dim businessValue As New cStateFIDatasetEntity

            ' Messages returned by the service are carried back to the screen with the data.
            businessValue.cServiceMessages = New ClientList(Of String)(value.ServiceMessages)

            'FIStockStateAdjustmentList 
            Dim cFIStockStateAdjustmentList = service.Translate(Of cFIStockStateAdjustment())(value.FIStockStateAdjustmentList)
            ' The same translate-then-wrap step repeats for the other five lists, keeping deleted
            ' rows apart from live ones as on the way out.
            businessValue.cFIStockStateAdjustmentList = New ClientList(Of cFIStockStateAdjustment)(cFIStockStateAdjustmentList)
            'FIStockStateAdjustmentDeletedList 
            Dim cFIStockStateAdjustmentDeletedList = service.Translate(Of cFIStockStateAdjustment())(value.FIStockStateAdjustmentDeletedList)
            businessValue.cFIStockStateAdjustmentDeletedList = New ClientList(Of cFIStockStateAdjustment)(cFIStockStateAdjustmentDeletedList)
            'FIStockStateReceiptList 
            Dim cFIStockStateReceiptList = service.Translate(Of cFIStockStateReceipt())(value.FIStockStateReceiptList)
            businessValue.cFIStockStateReceiptList = New ClientList(Of cFIStockStateReceipt)(cFIStockStateReceiptList)
            'FIStockStateReceiptDeletedList 
            Dim cFIStockStateReceiptDeletedList = service.Translate(Of cFIStockStateReceipt())(value.FIStockStateReceiptDeletedList)
            businessValue.cFIStockStateReceiptDeletedList = New ClientList(Of cFIStockStateReceipt)(cFIStockStateReceiptDeletedList)
            'FIStockStateThresholdList 
            Dim cFIStockStateThresholdList = service.Translate(Of cFIStockStateThreshold())(value.FIStockStateThresholdList)
            businessValue.cFIStockStateThresholdList = New ClientList(Of cFIStockStateThreshold)(cFIStockStateThresholdList)
            'FIStockStateThresholdDeletedList 
            Dim cFIStockStateThresholdDeletedList = service.Translate(Of cFIStockStateThreshold())(value.FIStockStateThresholdDeletedList)
            businessValue.cFIStockStateThresholdDeletedList = New ClientList(Of cFIStockStateThreshold)(cFIStockStateThresholdDeletedList)

            ' The returned entity holds new ClientList instances built from the translated arrays,
            ' alongside the service messages.
            Return businessValue
        End Function
    End Class
End Namespace
