' Presenter for the state FI stock inventory shipments screen. On view ready it takes the dataset
' cached in WorkItem state, or fetches one from the operation proxy service, and works out the
' boxes not yet shipped for each receipt. It then filters receipts and shipments by security level
' and recorded date, stamps each receipt with its latest modifier, and binds the view read-only.
' Validate leaves its message text in _strErrorMsg, and Save and CheckAndSave read that text to
' decide whether to go on. Closing the view goes through CheckAndSave, which either prompts to
' save pending changes or caches the dataset for the "State FI" node.
Imports System.Text
Imports System.Windows.Forms

Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Imports TALMEBEX.OperationProxyService.Services

Imports TALMEBEX.CodeController.Interface.Services

Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

Imports TALMEBEX.UserController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services

Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

Imports TALMEBEX.SecurityController.Interface.Services

Imports cLocalAgencyList = TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgency)
Imports cClinicLists = TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cClinicList)

Imports cStaffList = TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.UserController.Interface.BusinessEntities.cStaffPerson)

Imports cErrorList = TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage)

''' <summary>
''' Bound to an IStockInventoryShipments view; View, WorkItem and the save-task and system-message
''' helpers come from the base Presenter.
''' </summary>
Public Class StockInventoryShipmentsPresenter

    Inherits Presenter(Of IStockInventoryShipments)

#Region "Member Variables"

    Private _operationProxyService As OperationProxyService.Services.IOperationProxyService
    Private _translator As Infrastructure.Interface.Services.IEntityTranslatorService
    Private _codeService As TALMEBEX.CodeController.Interface.Services.ICodeService
    Private _localagencyService As LAClinicCountiesController.Interface.Services.ILocalAgencyService
    Private _staffService As UserController.Interface.Services.IUserService
    ''' <summary>
    ''' Dataset being shown and edited; it is replaced by a new translated instance after every save
    ''' and is shared through WorkItem.State under "StateFIDatasetEntity".
    ''' </summary>
    Private _fiStockInvShipmentEntity As StockInventorySummary.Interface.BusinessEntities.cStateFIDatasetEntity

    ''' <summary>
    ''' Message text from the last Validate; Save refuses to run while it is non-empty, and
    ''' ClearErrorMessages empties it.
    ''' </summary>
    Private _strErrorMsg As New StringBuilder()
    ''' <summary>
    ''' Reused across calls and cleared at the start of each Validate, then published as the current
    ''' error list.
    ''' </summary>
    Private _errors As New cErrorList
    ''' <summary>
    ''' Turned False only when the shipment passed to Validate produces errors; receipt errors alone
    ''' leave it True.
    ''' </summary>
    Private _isChildValid As Boolean = True
    ''' <summary>
    ''' Set by the "State FI" subscription; CheckAndSave reads it to choose between caching and
    ''' discarding the dataset, then resets it.
    ''' </summary>
    Private _stateFISelected As Boolean = False

    Private _systemParamService As ISystemParameterService
    ''' <summary>
    ''' Months of receipt history to show; stays 0 when the system parameter is missing or has no
    ''' integer, so only receipts recorded today or later pass the filter.
    ''' </summary>
    Private _pastMonths As Integer

#End Region

#Region "Events"

    ''' <summary>
    ''' Validate raises this with its errors, and ClearErrorMessages raises it with an empty list to
    ''' clear the display.
    ''' </summary>
    <EventPublication("ShowMessages", PublicationScope.Global)> _
    Public Event SendMessages As EventHandler(Of EventArgs(Of ClientList(Of cErrorMessage)))

    ''' <summary>
    ''' Carries status text: the saving notice at the start of Save and "Ready" when it finishes.
    ''' </summary>
    <EventPublication("StatusUpdate", PublicationScope.Global)> _
    Public Event ShowStatusMessage As EventHandler(Of EventArgs(Of String))

#End Region

#Region "Properties"
    Public ReadOnly Property Data As cStateFIDatasetEntity
        Get
            ' Returns the live entity reference, not a copy; it is Nothing until OnViewReady has
            ' loaded the dataset.
            Data = _fiStockInvShipmentEntity
        End Get
    End Property

    ''' <summary>
    ''' Default property returning the current user's agencies; FilterAndModifyData passes True for
    ''' activeOnly.
    ''' </summary>
    Default Public ReadOnly Property LocalAgencies(ByVal activeOnly As Boolean) As cLocalAgencyList
        Get
            LocalAgencies = _localagencyService.GetMyLocalAgencies(True, False, activeOnly)
        End Get
    End Property

    Public ReadOnly Property AllLocalAgencies(ByVal activeOnly As Boolean) As cLocalAgencyList
        Get
            AllLocalAgencies = _localagencyService.GetLocalAgencies(True, True)
        End Get
    End Property

    Public ReadOnly Property Clinics() As cClinicLists
        Get
            Clinics = _localagencyService.GetClinics(True, True)
        End Get
    End Property


    Public ReadOnly Property Staff() As cStaffList
        Get
            Staff = _staffService.GetAllUsers
        End Get
    End Property

    Public Property isChildValid() As Boolean
        Get
            Return _isChildValid
        End Get
        Set(ByVal Value As Boolean)
            _isChildValid = Value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Runs on the UI thread when "State FI" is published, so the next CheckAndSave keeps the
    ''' edited dataset in WorkItem state.
    ''' </summary>
    <EventSubscription("State FI", ThreadOption.UserInterface)> _
    Public Sub StateFINodeSelected(ByVal sender As Object, ByVal e As EventArgs)
        _stateFISelected = True
    End Sub

    ''' <summary>
    ''' The proxy and translator arrive through constructor injection; the code, agency and staff
    ''' services arrive through the write-only properties below.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal operationProxyService As OperationProxyService.Services.IOperationProxyService, <ServiceDependency()> ByVal translator As Infrastructure.Interface.Services.IEntityTranslatorService)
        _translator = translator
        _operationProxyService = operationProxyService
    End Sub


    <ServiceDependency()> _
        WriteOnly Property CodeService() As CodeController.Interface.Services.ICodeService
        Set(ByVal value As CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property
    <ServiceDependency()> _
        WriteOnly Property LocalAgencyService() As LAClinicCountiesController.Interface.Services.ILocalAgencyService
        Set(ByVal value As LAClinicCountiesController.Interface.Services.ILocalAgencyService)
            _localagencyService = value
        End Set
    End Property
    <ServiceDependency()> _
        WriteOnly Property StaffService() As UserController.Interface.Services.IUserService
        Set(ByVal value As UserController.Interface.Services.IUserService)
            _staffService = value
        End Set
    End Property

    ''' <summary>
    ''' Asks the security service for the unit permission of the given view name.
    ''' </summary>
    Public Function Setsecurity(ByVal viewName As String) As IUnitAccess

        Dim securityService As SecurityController.Interface.Services.ISecurityService = Me.WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)(True)
        Setsecurity = securityService.GetUnitPermission(viewName)
    End Function


    ''' <summary>
    ''' The order matters: the history months must be read before filtering, the dataset must be
    ''' loaded before box counts are computed, and everything must be filtered before BindData.
    ''' </summary>
    Public Overrides Sub OnViewReady()

        MyBase.OnViewReady()
        MyBase.AddSaveTask("Save", "&Save")
        _systemParamService = WorkItem.Services.Get(Of ISystemParameterService)(True)
        Dim sysParam As cSystemParameter = _systemParamService.GetSystemParameter("Operations.StockInventoryTransactionHistory")
        If sysParam IsNot Nothing AndAlso sysParam.IntegerValue.HasValue Then
            _pastMonths = sysParam.IntegerValue.Value
        End If


        ' Reuses a dataset cached by an earlier CheckAndSave; only when none is cached is a fresh
        ' one fetched and translated.
        _fiStockInvShipmentEntity = CType(Me.WorkItem.State("StateFIDatasetEntity"), cStateFIDatasetEntity)

        If _fiStockInvShipmentEntity Is Nothing Then
            Dim stateFIDataset As TALMEBEX.Services.Operations.BusinessObjects.StateFIDatasetEntity = _operationProxyService.GetStateFI()
            _fiStockInvShipmentEntity = _translator.Translate(Of cStateFIDatasetEntity)(stateFIDataset)
        End If


        ' Box ranges are inclusive: for a receipt of 20 boxes with shipments 1–10 and 15–18, the
        ' count is 10 + 4 = 14, leaving 6 not shipped.
        For Each stockReceipt As cFIStockStateReceipt In _fiStockInvShipmentEntity.cFIStockStateReceiptList
            Dim totalShippedQty As Integer = 0

            For Each shipment As cFIStockStateShipment In stockReceipt.cFIStockStateShipmentList
                totalShippedQty += shipment.EndBoxNr - shipment.BeginBoxNr + 1
            Next shipment
            stockReceipt.BoxQtyNotShipped = stockReceipt.BoxQty - totalShippedQty
        Next stockReceipt

        FilterAndModifyData()

        FindModDateandUser()
        View.BindData()
        ' The view always opens read-only, whatever the update level.
        View.MakeReadOnly(True)
        Me.ShowSystemMessage()
    End Sub

    Public Function CreateFIStockInvReceipt() As cFIStockStateReceipt
        CreateFIStockInvReceipt = New cFIStockStateReceipt(True)
    End Function

    ''' <summary>
    ''' The new shipment carries the receipt's Guid passed in as fssr.
    ''' </summary>
    Public Function CreateFIStockInvShipments(ByVal fssr As Guid) As cFIStockStateShipment
        CreateFIStockInvShipments = New cFIStockStateShipment(True, fssr)
    End Function

    Private Sub FilterAndModifyData()
        'filter data recorded date past X months and data assigned to the agency it's for
        Dim asOfDt As Date = DateAndTime.Today.Date.AddMonths(-_pastMonths)

        ' Dictionary.Add throws if the same agency ID, or the same clinic ID under two agencies,
        ' appears twice.
        Dim agencies As New Dictionary(Of Guid, cLocalAgency)
        Dim clinicsincounty As New Dictionary(Of Guid, cClinicList)

        For Each agency As cLocalAgency In Me.LocalAgencies(True)
            agencies.Add(agency.ID, agency)
            For Each clinic As cClinicList In agency.cClinicListList
                clinicsincounty.Add(clinic.ID, clinic)
            Next clinic
        Next agency

        ' Cleared first so calling this again after a save does not add receipts twice.
        _fiStockInvShipmentEntity.cFilteredReceiptList.Clear()

        ' Only LocalAgency and State view levels add anything; any other level leaves the filtered
        ' receipt list empty.
        Dim level As Infrastructure.Interface.Level = GetViewLevel()

        Select Case level
            Case Infrastructure.Interface.Level.LocalAgency

                Dim updateLevel As Infrastructure.Interface.Level = GetUpdateLevel()

                ' At LocalAgency view level, receipts and shipments are filtered in here only when
                ' the update level is State.
                If updateLevel = Infrastructure.Interface.Level.State Then
                    For Each receipt As cFIStockStateReceipt In Data.cFIStockStateReceiptList
                        ' Each receipt's filtered shipment list is rebuilt from scratch on every
                        ' pass.
                        If receipt.cFilteredStockStateShipmentList.Count > 0 Then
                            receipt.cFilteredStockStateShipmentList.Clear()
                        End If
                        For Each shipment As cFIStockStateShipment In receipt.cFIStockStateShipmentList
                            ' Staff IDs are turned into login names with one user-service call per
                            ' shipment per ID set; Nothing and Guid.Empty are skipped.
                            If shipment.VerifyStfpID.HasValue AndAlso shipment.VerifyStfpID <> Guid.Empty Then
                                shipment.VerifyUserName = _staffService.GetUserNameByStaffPersonID(shipment.VerifyStfpID.Value).UserID
                            End If
                            If shipment.UpdateStfpID.HasValue AndAlso shipment.UpdateStfpID <> Guid.Empty Then
                                shipment.UpdateUserName = _staffService.GetUserNameByStaffPersonID(shipment.UpdateStfpID.Value).UserID
                            End If
                            ' A shipment is kept when its agency is one of the user's active
                            ' agencies and it either has no clinic or its clinic belongs to one of
                            ' those agencies.
                            If agencies.ContainsKey(shipment.LA_ID) AndAlso (shipment.Cln_ID Is Nothing OrElse clinicsincounty.ContainsKey(shipment.Cln_ID.Value)) Then
                                receipt.cFilteredStockStateShipmentList.Add(shipment)
                            End If
                        Next shipment
                        ' A receipt is kept by recorded date alone, even if none of its shipments
                        ' passed the agency filter; older receipts still have their shipment lists
                        ' rebuilt.
                        If receipt.RecordedDt.Date >= asOfDt.Date Then
                            _fiStockInvShipmentEntity.cFilteredReceiptList.Add(receipt)
                        End If
                    Next receipt
                Else

                End If

            Case Infrastructure.Interface.Level.State
                For Each receipt As cFIStockStateReceipt In Data.cFIStockStateReceiptList
                    If receipt.cFilteredStockStateShipmentList.Count > 0 Then
                        receipt.cFilteredStockStateShipmentList.Clear()
                    End If
                    For Each shipment As cFIStockStateShipment In receipt.cFIStockStateShipmentList
                        If shipment.VerifyStfpID.HasValue AndAlso shipment.VerifyStfpID <> Guid.Empty Then
                            shipment.VerifyUserName = _staffService.GetUserNameByStaffPersonID(shipment.VerifyStfpID.Value).UserID
                        End If
                        If shipment.UpdateStfpID.HasValue AndAlso shipment.UpdateStfpID <> Guid.Empty Then
                            shipment.UpdateUserName = _staffService.GetUserNameByStaffPersonID(shipment.UpdateStfpID.Value).UserID
                        End If
                        ' At State level every shipment is kept; only the receipt date filter
                        ' applies.
                        receipt.cFilteredStockStateShipmentList.Add(shipment)
                    Next shipment
                    If receipt.RecordedDt.Date >= asOfDt.Date Then
                        _fiStockInvShipmentEntity.cFilteredReceiptList.Add(receipt)
                    End If
                Next receipt
        End Select
    End Sub

    ''' <summary>
    ''' Works on the full receipt list, not the filtered one. Each receipt gets the user and date
    ''' string of whichever of itself or its shipments has the latest LocalModifiedDt. The
    ''' comparison is strict, so on a tie the earlier candidate (the receipt first) wins. Example:
    ''' receipt at 10:00 and shipments at 09:00 and 11:00 give the 11:00 shipment's user. If nothing
    ''' is later than Date.MinValue, both fields become empty strings.
    ''' </summary>
    Private Sub FindModDateandUser()

        For Each stateFIRec As cFIStockStateReceipt In Data.cFIStockStateReceiptList

            Dim modUser As String = String.Empty
            Dim moddt As Date = Date.MinValue
            Dim modDate As String = String.Empty

            If stateFIRec.LocalModifiedDt > moddt Then
                moddt = stateFIRec.LocalModifiedDt
                modUser = stateFIRec.ModifiedUserName
                modDate = stateFIRec.LocalModifiedDate
            End If
            For Each stateFIShipment As cFIStockStateShipment In stateFIRec.cFIStockStateShipmentList

                If stateFIShipment.LocalModifiedDt > moddt Then
                    moddt = stateFIShipment.LocalModifiedDt
                    modUser = stateFIShipment.ModifiedUserName
                    modDate = stateFIShipment.LocalModifiedDate
                End If


            Next stateFIShipment
            stateFIRec.ModifiedDt = modDate
            stateFIRec.ModifiedUser = modUser

        Next stateFIRec

    End Sub

    ''' <summary>
    ''' Formats message 9040 with the type name and returns True only when the user answers Yes.
    ''' </summary>
    Public Function GetDeleteConfirmation(ByVal typeDisplayName As String) As Boolean
        Dim errorService As IErrorMessageService = Me.WorkItem.Services.Get(Of IErrorMessageService)()

        Dim errMsg As cErrorMessage = errorService.GetErrorMessage(9040)
        errMsg.PublicErrorDc = String.Format(errMsg.PublicErrorDc, typeDisplayName)

        Dim res As DialogResult = MessageBox.Show(errMsg.PublicErrorDc, "Delete Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        Return res.Equals(DialogResult.Yes)
    End Function

    ''' <summary>
    ''' Emptying the text lets the next Save go ahead; subscribers receive an empty list.
    ''' </summary>
    Public Sub ClearErrorMessages()
        Dim errors As New cErrorList()

        If _strErrorMsg IsNot Nothing Then
            _strErrorMsg.Length = 0
        End If

        RaiseEvent SendMessages(Me, New EventArgs(Of cErrorList)(errors))
    End Sub

    ''' <summary>
    ''' View and update levels are looked up under a fixed security unit name shared by this screen.
    ''' </summary>
    Public Function GetViewLevel() As Infrastructure.Interface.Level
        Dim securityService As SecurityController.Interface.Services.ISecurityService = Me.WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)(True)
        GetViewLevel = securityService.GetViewPermissionLevel("State FI Stock Inventory - Shipments")
    End Function

    Public Function GetUpdateLevel() As Infrastructure.Interface.Level
        Dim securityService As SecurityController.Interface.Services.ISecurityService = Me.WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)(True)
        GetUpdateLevel = securityService.GetUpdatePermissionLevel("State FI Stock Inventory - Shipments")
    End Function

    ''' <summary>
    ''' Resets the error state, validates the receipt, then validates the shipment if one is given.
    ''' Each result's Message is an error number, so non-numeric text makes Convert.ToInt32 throw.
    ''' Its Parameters fill the placeholders of the stored message. The error list is published
    ''' whether or not it is empty, and True is returned only when neither object produced errors.
    ''' </summary>
    Public Function Validate(ByVal item As cFIStockStateReceipt, ByVal shipment As cFIStockStateShipment) As Boolean
        Dim errorService As IErrorMessageService = Me.WorkItem.Services.Get(Of IErrorMessageService)()

        _strErrorMsg = New StringBuilder()
        _isChildValid = True
        _errors.Clear()

        Dim valResults As ValidationResults = Validation.Validate(Of cFIStockStateReceipt)(item)

        For Each valResult As WICValidationResult In valResults

            Dim err As cErrorMessage = errorService.GetErrorMessage(Convert.ToInt32(valResult.Message))

            err.PublicErrorDc = String.Format(err.PublicErrorDc, valResult.Parameters)
            _errors.Add(err)
            _strErrorMsg.AppendLine(err.PublicErrorDc)
        Next

        If Not shipment Is Nothing Then
            ' The parent receipt is attached before validation so the shipment rules can see it.
            shipment.Receipt = item

            valResults = Validation.Validate(Of cFIStockStateShipment)(shipment)

            For Each valResult As WICValidationResult In valResults

                Dim err As cErrorMessage = errorService.GetErrorMessage(Convert.ToInt32(valResult.Message))

                err.PublicErrorDc = String.Format(err.PublicErrorDc, valResult.Parameters)
                _errors.Add(err)
                _strErrorMsg.AppendLine(err.PublicErrorDc)
                _isChildValid = False
            Next

        End If

        RaiseEvent SendMessages(Me, New EventArgs(Of Infrastructure.Interface.BusinessEntities.ClientList(Of cErrorMessage))(_errors))

        Return _errors.Count = 0
    End Function

    ''' <summary>
    ''' Refuses to save while validation text remains: it shows that text and returns False.
    ''' Otherwise it saves only if the entity reports changes, and still returns True when there was
    ''' nothing to save. After a save the entity is a new instance, so the box counts, filtering and
    ''' modifier stamps are all computed again.
    ''' </summary>
    Protected Overrides Function Save() As Boolean
        View.SetFocus()
        Save = True

        If _strErrorMsg.Length <= 0 Then

            ' Captured before the entity is replaced; only its ID is used afterwards, to reselect
            ' the same receipt when rebinding.
            Dim currentFIStock As cFIStockStateReceipt = View.CurrentStock

            If Me._fiStockInvShipmentEntity.CheckIfSaveNeeded Then
                RaiseEvent ShowStatusMessage(Me, New EventArgs(Of String)("Saving FI Stock Inventory ..."))
                ' Lets the status text paint before the blocking service call.
                Application.DoEvents()
                View.SetCursor(Cursors.WaitCursor)
                ' Unchanged rows are pruned before translation so the service receives only
                ' changes; the local entity is then replaced by the service's reply.
                Me._fiStockInvShipmentEntity.RemoveUnchanged()


                Dim stateFIDataset As TALMEBEX.Services.Operations.BusinessObjects.StateFIDatasetEntity = _
                    _operationProxyService.SaveStateFI(_translator.Translate(Of TALMEBEX.Services.Operations.BusinessObjects.StateFIDatasetEntity)(_fiStockInvShipmentEntity))
                _fiStockInvShipmentEntity = _translator.Translate(Of cStateFIDatasetEntity)(stateFIDataset)

                ' Repeated here because the translated reply holds new receipt objects without the
                ' computed not-shipped counts.
                For Each stockReceipt As cFIStockStateReceipt In _fiStockInvShipmentEntity.cFIStockStateReceiptList
                    Dim totalShippedQty As Integer = 0

                    For Each shipment As cFIStockStateShipment In stockReceipt.cFIStockStateShipmentList
                        totalShippedQty += shipment.EndBoxNr - shipment.BeginBoxNr + 1
                    Next shipment
                    stockReceipt.BoxQtyNotShipped = stockReceipt.BoxQty - totalShippedQty
                Next stockReceipt

                FilterAndModifyData()

                FindModDateandUser()
                RaiseEvent ShowStatusMessage(Me, New EventArgs(Of String)("Ready"))
                Application.DoEvents()
                View.SetCursor(Cursors.Default)
            End If

            If currentFIStock Is Nothing Then
                View.BindData()
            Else
                View.BindData(currentFIStock.ID)
            End If

            View.MakeReadOnly(True)
        ElseIf _strErrorMsg.Length > 0 Then
            MessageBox.Show(_strErrorMsg.ToString(), "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Save = False
        End If

    End Function

    ''' <summary>
    ''' Decides whether a close may proceed. If the "State FI" node was not selected, the cached
    ''' dataset is dropped. When changes are pending, message 9041 is shown: No discards them
    ''' (True), Yes returns Save's result, and Cancel returns False. If the node was selected, the
    ''' current entity is cached in WorkItem state unsaved unless validation text remains. In that
    ''' case the text is shown and False is returned.
    ''' </summary>
    Protected Function CheckAndSave() As Boolean
        Dim blCheckandSave As Boolean = False
        Dim success As Boolean = True

        ' Read up front, but only used on the path where the node was not selected.
        blCheckandSave = Data.CheckIfSaveNeeded

        If Not _stateFISelected Then
            WorkItem.State.Remove("StateFIDatasetEntity")

            If blCheckandSave Then
                Dim errorService As IErrorMessageService = Me.WorkItem.Services.Get(Of IErrorMessageService)()

                Dim errorMessage As cErrorMessage = errorService.GetErrorMessage(9041)

                Dim resp As DialogResult = MessageBox.Show(errorMessage.PublicErrorDc, "Save Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                Select Case resp

                    Case DialogResult.No

                        success = True

                    Case DialogResult.Yes

                        success = Save()

                    Case DialogResult.Cancel
                        success = False
                End Select

            Else
                Return success
            End If

        ElseIf _stateFISelected Then

            If Not _strErrorMsg Is Nothing Then
                Select Case _strErrorMsg.Length
                    Case Is <= 0
                        WorkItem.State("StateFIDatasetEntity") = _fiStockInvShipmentEntity
                    Case Is > 0
                        MessageBox.Show(_strErrorMsg.ToString(), "Error Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        success = False
                End Select
            End If

            ' Reset here, so caching happens only for the close that follows a node selection.
            _stateFISelected = False
        End If

        Return success
    End Function

    ''' <summary>
    ''' Closes through the base, removes the save task and the system message, disposes the view if
    ''' it is disposable, then disposes the presenter itself.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()
        MyBase.RemoveSaveTask()
        RemoveSystemMessage()

        If TypeOf Me.View Is IDisposable Then
            CType(Me.View, IDisposable).Dispose()
        End If
        Dispose()
    End Sub


    ''' <summary>
    ''' Writes the verdict into e.Data so the publisher can tell whether the close was allowed; the
    ''' view is closed only when it is True.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        e.Data = CheckAndSave()
        If e.Data Then
            OnCloseView()
        End If
    End Sub

    <EventSubscription("CloseYourView", ThreadOption.UserInterface)> _
    Public Sub OnCloseMyView(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub

    ''' <summary>
    ''' The "Close" topic takes the same path as "CloseYourView".
    ''' </summary>
    <EventSubscription("Close", ThreadOption.UserInterface)> _
    Public Sub OnClose(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub

End Class
