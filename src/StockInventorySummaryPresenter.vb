Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX

''' <summary>
''' Presenter for the stock inventory summary screen. It derives the threshold figures from the
''' dataset, validates edits, and decides whether a close saves, discards or keeps unsaved data in
''' WorkItem.State.
''' </summary>
Public Class StockInventorySummaryPresenter
    Inherits TALMEBEX.Infrastructure.Interface.Presenter(Of IStockInventorySummary)

    Private _operationProxyService As OperationProxyService.Services.IOperationProxyService
    Private _translator As Infrastructure.Interface.Services.IEntityTranslatorService
    Private _codeService As CodeController.Interface.Services.ICodeService
    Private _staffService As UserController.Interface.Services.IUserService
    Private _loginService As LoginController.Interface.Services.ILoginService
    Private _sysParamService As SystemParameterController.Interface.Services.ISystemParameterService
    Private _fiStockInvSummaryEntity As [Interface].BusinessEntities.cStateFIDatasetEntity

    ''' <summary>
    ''' Holds the text of the last ValidateAdjustment run. Save and CheckAndSave refuse to proceed
    ''' while it is non-empty.
    ''' </summary>
    Dim _strErrorMsg As New Text.StringBuilder

    Dim _isChildValid As Boolean = True
    ''' <summary>
    ''' True only between a State FI node selection and the next CheckAndSave, which resets it.
    ''' </summary>
    Dim _stateFISelected As Boolean = False


#Region "Events, shared methods, shared properties"
    '
    'Events
    '

    'Event that package all error messages when validation fail.
    <EventPublication("ShowMessages", PublicationScope.Global)> _
    Public Event SendMessages As  _
       EventHandler(Of TALMEBEX.Infrastructure.Interface.EventArgs(Of Infrastructure.Interface.BusinessEntities.ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)))

    'Event that send status message(s) to the user
    <EventPublication("StatusUpdate", PublicationScope.Global)> _
    Public  _
        Event ShowStatusMessage As EventHandler(Of Infrastructure.Interface.EventArgs(Of String))

#End Region

#Region "Public Properties, nonscalar only"
    Public ReadOnly Property Data() As [Interface].BusinessEntities.cStateFIDatasetEntity
        Get
            Return _fiStockInvSummaryEntity
        End Get
    End Property

    Private ReadOnly Property requiredShippedDt() As DateTime
        Get
            ' Cutoff for ShippedLastMonths: midnight today minus 12 months.
            Return DateTime.Today.AddMonths(-12)
        End Get
    End Property

    Private ReadOnly Property requiredDate() As Date
        Get
            ' With no integer parameter value the cutoff stays at Date.MinValue, so every
            ' adjustment passes the filter in CalculateInv.
            Dim requiredDt As Date = Date.MinValue
            Dim sysParam As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            sysParam = _sysParamService.GetSystemParameter("Operations.StockInventoryTransactionHistory")

            If sysParam.IntegerValue.HasValue Then
                ' For example, a parameter of 6 keeps adjustments dated within the six months
                ' before today.
                requiredDt = DateTime.Today.AddMonths(-sysParam.IntegerValue.Value)
            End If
            Return requiredDt
        End Get
    End Property

    'TO KEEP TRACK OF CHILD FORMS IF EVER ANY
    Public Property isChildValid() As Boolean
        Get
            Return _isChildValid
        End Get
        Set(ByVal value As Boolean)
            _isChildValid = value
        End Set
    End Property

#End Region

#Region "Public Methods"
    'To store boolean state when ever State FI node is selected
    <EventSubscription("State FI", _
       Thread:=ThreadOption.UserInterface)> _
    Public Sub StateFINodeSelected(ByVal sender As Object, ByVal e As EventArgs)
        _stateFISelected = True
    End Sub


    'Constructor gets translator and op proxy service injected into object
    Public Sub New(<ServiceDependency()> ByVal operationProxyService As OperationProxyService.Services.IOperationProxyService, _
                        <ServiceDependency()> ByVal translator As Infrastructure.Interface.Services.IEntityTranslatorService)
        _translator = translator
        _operationProxyService = operationProxyService
    End Sub

    'Set codeService dependency (injected)
    <ServiceDependency()> _
   Public WriteOnly Property CodeService() As CodeController.Interface.Services.ICodeService
        Set(ByVal value As CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property

    'Set StaffService dependency (injected)
    <ServiceDependency()> _
   Public WriteOnly Property StaffService() As UserController.Interface.Services.IUserService
        Set(ByVal value As UserController.Interface.Services.IUserService)
            _staffService = value
        End Set
    End Property

    'Set LoginService service dependency (injected)
    <ServiceDependency()> _
    Public WriteOnly Property LoginService() As LoginController.Interface.Services.ILoginService
        Set(ByVal value As LoginController.Interface.Services.ILoginService)
            _loginService = value
        End Set
    End Property

    'Set SystemParameterService dependency (injected)
    <ServiceDependency()> _
   Public WriteOnly Property sysParamService() As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService
        Set(ByVal value As TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService)
            _sysParamService = value
        End Set
    End Property

    'Calls Security Service to get User's access level
    '     Parameter: view name - Name of the View requesting access level.
    '/////////////////////////////////////////////////////////////////////
    Public Function Setsecurity(ByVal viewName As String) As Infrastructure.Interface.IUnitAccess
        Dim securityService As SecurityController.Interface.Services.ISecurityService

        securityService = WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)(True)
        Return securityService.GetUnitPermission(viewName)

    End Function
    '
    ' OnViewReady:   This method displays data to the view when it is ready with the given data
    '
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        AddSaveTask("Save", "&Save")
        Dim stateFIDataset As TALMEBEX.Services.Operations.BusinessObjects.StateFIDatasetEntity

        ' CheckAndSave stores the unsaved entity here when the State FI node is selected, so edits
        ' survive returning to this screen; a normal close removes it.
        _fiStockInvSummaryEntity = CType(WorkItem.State("StateFIDatasetEntity"), [Interface].BusinessEntities.cStateFIDatasetEntity)

        ' if it wasn't in workitem last time see if it is in database
        If _fiStockInvSummaryEntity Is Nothing Then

            stateFIDataset = _operationProxyService.GetStateFI()

            ' Translate stateFIDatasetEntity from Operation Proxy Service to  stateFIDatasetEntity object used within view.
            _fiStockInvSummaryEntity = _translator.Translate(Of [Interface].BusinessEntities.cStateFIDatasetEntity)(stateFIDataset)

        End If

        ' Order matters: GetNewFIStockState rebuilds cFilteredAdjustmentList, which
        ' FindModDateandUser reads, and both must finish before BindData.
        GetNewFIStockState()
        FindModDateandUser()
        View.BindData()
        'Calling ShowSystemMessage() from base class.
        'Display any pending system messages to user
        ShowSystemMessage()
    End Sub

    'Create new State FI Stock inventory Adjustment
    '//////////////////////////////////////////////
    Public Function CreateFIStockStateAdj() As [Interface].BusinessEntities.cFIStockStateAdjustment

        Dim stockStateAdj As New [Interface].BusinessEntities.cFIStockStateAdjustment(True)
        ' A new adjustment is stamped with the logged-in staff ID as both inserter and modifier.
        stockStateAdj.ModifyStfpID = _loginService.GetStfpID
        stockStateAdj.InsertStfpID = _loginService.GetStfpID
        stockStateAdj.UpdatedBy = _loginService.GetUserID
        Return stockStateAdj

    End Function

    ' Gets the lone instance of the Stock Inventory Summary threshold
    '//////////////////////////////////////////////////////////////////
    Private Sub GetNewFIStockState()

        Dim stockStateThreshold As [Interface].BusinessEntities.cFIStockStateThreshold

        ' Only the first threshold is ever used. A newly created one skips CalculateInv and keeps
        ' its initial figures.
        If _fiStockInvSummaryEntity.cFIStockStateThresholdList.Count = 0 Then   ' if nothing there, create one and put it into the list
            stockStateThreshold = New [Interface].BusinessEntities.cFIStockStateThreshold(True)
            _fiStockInvSummaryEntity.cFIStockStateThresholdList.Add(stockStateThreshold)
        Else
            stockStateThreshold = _fiStockInvSummaryEntity.cFIStockStateThresholdList(0)
            Call CalculateInv()
        End If

    End Sub

    ' Private helper method to calculate current inventory for Threshold object
    '/////////////////////////////////////////////////////////////////////////
    Private Sub CalculateInv()
        Dim inventoryStockIn As Integer = 0
        Dim inventoryStockOut As Integer = 0
        Dim shippedLastMonths As Integer = 0
        Dim pipelineShipped As Integer = 0
        Dim pipelineReceived As Integer = 0
        Dim receiptQuantity As Integer
        Dim boxQuantity As Integer
        Dim userService As UserController.Interface.Services.IUserService

        userService = WorkItem.Services.Get(Of UserController.Interface.Services.IUserService)(True)
        ' Cleared first so repeated calls, such as the one after Save, do not add the same
        ' adjustments twice.
        _fiStockInvSummaryEntity.cFilteredAdjustmentList.Clear()
        For Each _adjIterator As [Interface].BusinessEntities.cFIStockStateAdjustment In _fiStockInvSummaryEntity.cFIStockStateAdjustmentList
            Dim staffPerson As UserController.Interface.BusinessEntities.cStaffPerson = userService.GetUserNameByStaffPersonID(_adjIterator.ModifyStfpID)
            ' Staff IDs with no matching user show a blank UpdatedBy.
            If Not staffPerson Is Nothing Then
                _adjIterator.UpdatedBy = staffPerson.UserID
            Else
                _adjIterator.UpdatedBy = String.Empty
            End If

            ' Every adjustment counts toward inventory whatever its date; the date filter only
            ' limits which ones are listed.
            inventoryStockOut += _adjIterator.AdjustmentQty
            If _adjIterator.AdjustmentDt >= requiredDate Then
                _fiStockInvSummaryEntity.cFilteredAdjustmentList.Add(_adjIterator)

            End If
        Next


        For Each _receiptIterator As _
        [Interface].BusinessEntities.cFIStockStateReceipt In _
        _fiStockInvSummaryEntity.cFIStockStateReceiptList

            ' Go though the list of shipments for this receipt,
            '      making sure the receipt totals are correct
            For Each _shipmentIterator As _
            [Interface].BusinessEntities.cFIStockStateShipment In _
                 _receiptIterator.cFIStockStateShipmentList

                ' Box numbers are inclusive. For example, boxes 5 to 14 at 50 per box give 10 x 50
                ' = 500.
                boxQuantity = (_shipmentIterator.EndBoxNr - _shipmentIterator.BeginBoxNr + 1) _
                              * _receiptIterator.QuantityPerBoxNr
                ' A date equal to DateTime.MinValue counts as not set.
                If _shipmentIterator.ShippedDt.ToLocalTime > DateTime.MinValue _
                AndAlso _shipmentIterator.ReceivedDt.HasValue _
                AndAlso _shipmentIterator.ReceivedDt.Value.ToLocalTime > DateTime.MinValue Then
                    '
                    ' if it has been received, add to inventory
                    ' only if it has been shipped
                    '
                    pipelineReceived += boxQuantity
                Else
                    If _shipmentIterator.ShippedDt.ToLocalTime > DateTime.MinValue AndAlso
                        (_shipmentIterator.ReceivedDt Is Nothing OrElse
                        _shipmentIterator.ReceivedDt.Value.ToLocalTime = DateTime.MinValue) Then
                        '
                        ' if it has BeenShipped, but not Received, 
                        '   it goes into pipeline inventory
                        '
                        pipelineShipped += boxQuantity
                    End If
                End If

                ' A shipment without a ship date falls before this cutoff and is not counted.
                If _shipmentIterator.ShippedDt.ToLocalTime >= requiredShippedDt Then
                    shippedLastMonths += boxQuantity
                End If
            Next

            ' Receipt totals use the receipt's own box range, independent of how many boxes its
            ' shipments list.
            receiptQuantity = ((_receiptIterator.EndBoxNr - _receiptIterator.BeginBoxNr + 1) _
                          * _receiptIterator.QuantityPerBoxNr)
            inventoryStockIn += receiptQuantity
        Next

        '
        ' Add pipeline back into out inventory, since its been shipped but is not here yet
        pipelineReceived += pipelineShipped

        'Calculate current inventory
        '////////////////////////////////////////////////////
        If inventoryStockIn > 0 Then
            ' pipelineReceived now holds every shipped box, received or in transit, so all of it
            ' is deducted. For example, receipts 1000, adjustments -50 and shipped 600 (200 in
            ' transit) give 1000 + (-50 - 600) = 350.
            inventoryStockIn += (inventoryStockOut - pipelineReceived)
        Else
            ' When receipts total zero or less, only adjustments and shipments count; a negative
            ' receipt total is dropped.
            inventoryStockIn = inventoryStockOut - pipelineReceived
        End If

        '
        ' write calculated values into state fi object
        _fiStockInvSummaryEntity.cFIStockStateThresholdList(0).CurrentInventory = inventoryStockIn
        ' Pipeline shows only stock shipped but not yet received, which is 200 in the example
        ' above.
        _fiStockInvSummaryEntity.cFIStockStateThresholdList(0).PipelineInventory = pipelineShipped
        _fiStockInvSummaryEntity.cFIStockStateThresholdList(0).ShippedLastMonths = shippedLastMonths
        If shippedLastMonths <> 0 Then
            ' Months of supply = inventory x 12 / shipments in the last 12 months, for example 350
            ' x 12 / 600 = 7. With no shipments the previous value is kept.
            _fiStockInvSummaryEntity.cFIStockStateThresholdList(0).InventoryMonths = CDec((inventoryStockIn * 12) / shippedLastMonths)
        End If

    End Sub

    ' Finds mostly recently used and date of last update.
    '////////////////////////////////////////////////////////////////////////////
    Private Sub FindModDateandUser()
        Dim latestDateByModDt As Date = Date.MinValue
        Dim latestUserByModDt As String = String.Empty
        Dim latestDateStringByModDt As String = String.Empty

        ' Reads the filtered list, so adjustments older than the history cutoff never supply the
        ' last-modified user or date.
        For Each _adj As [Interface].BusinessEntities.cFIStockStateAdjustment In Data.cFilteredAdjustmentList
            If _adj.LocalModifiedDt > latestDateByModDt Then
                latestDateByModDt = _adj.LocalModifiedDt
                latestUserByModDt = _adj.ModifiedUserName
                latestDateStringByModDt = _adj.LocalModifiedDate
            End If
        Next

        If Data.cFIStockStateThresholdList.Count > 0 Then
            With Data.cFIStockStateThresholdList(0)
                ' The comparison is strict, so on equal timestamps the adjustment found first wins
                ' over the threshold. If nothing is newer than Date.MinValue, the user and date
                ' become empty strings.
                If .LocalModifiedDt > latestDateByModDt Then
                    latestDateByModDt = .LocalModifiedDt
                    latestUserByModDt = .ModifiedUserName
                    latestDateStringByModDt = .LocalModifiedDate
                End If

                Data.cFIStockStateThresholdList(0).ModifiedUser = latestUserByModDt
                Data.cFIStockStateThresholdList(0).ModifiedDt = latestDateStringByModDt
            End With
        End If

    End Sub

    ' GetDeleteConfirmation:   Public method to get the Delete confirmation before deleting a record
    ' ////////////////////////////////////////////////////////////////////////
    ' ///   BL: all modal dialog boxes are handled in the presenters, not views
    '   INPUT: The type of deletion such as single shipment, stock state shipment
    '   OUTPUT: Returns TRUE or FALSE based on user confirmation
    '
    Public Function GetDeleteConfirmation(ByVal typeDisplayName As String) As Boolean
        Dim errorService As TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService = WorkItem.Services.Get(Of TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService)()
        Dim err As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
        ' Message 9040 is a format string whose {0} receives typeDisplayName.
        err = errorService.GetErrorMessage(9040)
        'Format error message text
        err.PublicErrorDc = String.Format(err.PublicErrorDc, typeDisplayName)
        Dim result As DialogResult = MessageBox.Show(err.PublicErrorDc, "Delete Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Return result.Equals(DialogResult.Yes)
    End Function

    ' ValidateAdjustment:   This method validates the threshold and the adjustment objects. 
    ''///////////////////////////////////////////////////////////////////////////////////////////////////
    Public Function ValidateAdjustment(ByVal adjustmentList As Infrastructure.Interface.BusinessEntities.ClientList(Of [Interface].BusinessEntities.cFIStockStateAdjustment), ByVal Item As TALMEBEX.StockInventorySummary.Interface.BusinessEntities.cFIStockStateThreshold) As Boolean

        Dim errorService As TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService = WorkItem.Services.Get(Of TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService)(True)
        ' A new list on each call, so each call starts with no errors.
        Dim _errors As New Infrastructure.Interface.BusinessEntities.ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)
        _strErrorMsg = New System.Text.StringBuilder

        ' Only adjustment failures clear isChildValid; threshold failures still make the function
        ' return False.
        _isChildValid = True
        Dim wicResults As Infrastructure.Interface.BusinessEntities.WICValidationResult
        Dim err As ErrorMessageController.Interface.BusinessEntities.cErrorMessage

        ' Validate Threshold
        '///////////////////////////
        Dim thresholdResults As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults
        thresholdResults = Global.Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(Item)
        For Each wicResults In thresholdResults
            ' Validation messages hold numeric error-message IDs; a non-numeric message makes
            ' Convert.ToInt32 throw.
            err = errorService.GetErrorMessage(Convert.ToInt32(wicResults.Message))
            err.PublicErrorDc = String.Format(err.PublicErrorDc, wicResults.Parameters)
            _strErrorMsg.AppendLine(err.PublicErrorDc)
            _errors.Add(err)

        Next

        ' Validate Adjustments
        '/////////////////////////
        For Each _adjustmentIterator As [Interface].BusinessEntities.cFIStockStateAdjustment In adjustmentList
            Dim results As Microsoft.Practices.EnterpriseLibrary.Validation.ValidationResults
            results = Global.Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(_adjustmentIterator)
            For Each wicResults In results
                err = errorService.GetErrorMessage(Convert.ToInt32(wicResults.Message))
                err.PublicErrorDc = String.Format(err.PublicErrorDc, wicResults.Parameters)
                _strErrorMsg.AppendLine(err.PublicErrorDc)
                _errors.Add(err)
                _isChildValid = False
            Next
        Next

        ' Raised even when the list is empty.
        RaiseEvent SendMessages(Me, New Infrastructure.Interface.EventArgs(Of Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage))(_errors))   'throws the error array to the error service.

        'Returns TRUE or FALSE based on the validation results.
        Return _errors.Count = 0
    End Function

#End Region

#Region "WorkItem Overrides"
    '
    ' Save:   Override inherited Save() to save View information to appropriate object and then store
    '         Object in WorkItem.Items.
    '
    Protected Overrides Function Save() As Boolean
        Dim success As Boolean = True
        Dim stateFIDataset As TALMEBEX.Services.Operations.BusinessObjects.StateFIDatasetEntity
        View.SetFocus()

        ' Failed validation blocks the save until ValidateAdjustment runs again and passes.
        If Not _strErrorMsg.Length > 0 Then

            ' When nothing has changed, no service call is made and True is returned.
            If _fiStockInvSummaryEntity.CheckIfSaveNeeded Then

                ' fire async event to publish a busy message to view
                RaiseEvent ShowStatusMessage(Me, New Infrastructure.Interface.EventArgs(Of String)("Saving FI Stock Inventory ..."))

                ' Lets the status message paint before the blocking service call.
                Application.DoEvents()
                View.SetCursor(Cursors.WaitCursor)

                'Removes the unchanged data from dataset entity
                '/////////////////////////////////////////////////

                _fiStockInvSummaryEntity.RemoveUnchanged()

                ' Translate FI Stock Inventory Summary from  object used in workitem to 
                '   stateFIDatasetEntity to send to the Op Proxy Service
                stateFIDataset = _operationProxyService.SaveStateFI _
                    (_translator.Translate(Of TALMEBEX.Services.Operations.BusinessObjects.StateFIDatasetEntity)(_fiStockInvSummaryEntity))

                ' Translate stateFIDatasetEntity from  Service call to FI Stock Inventory Summary object 
                '   used by this screen.
                _fiStockInvSummaryEntity = _translator.Translate(Of [Interface].BusinessEntities.cStateFIDatasetEntity)(stateFIDataset)

                ' The entity was replaced by the service's result, so the figures, the filtered
                ' list and the modified stamp are recomputed from saved data.
                GetNewFIStockState()

                FindModDateandUser()

                View.BindData()

                ' fire async event to publish a busy message to view
                RaiseEvent ShowStatusMessage(Me, New Infrastructure.Interface.EventArgs(Of String)("Ready"))

                Application.DoEvents()

                View.SetCursor(Cursors.Default)

            End If
        ElseIf _strErrorMsg.Length > 0 Then
            'display error message
            MessageBox.Show(_strErrorMsg.ToString(), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If

        Return success
    End Function

    '
    ' CheckAndSave:  Checks if child form is valid or if object in dataset is no longer referenced.
    '                To indicate Dispose when the last reference is removed.
    ''//////////////////////////////////////////////////////////////////////////////////
    Protected Function CheckAndSave() As Boolean
        Dim checkIfSaveStateFI As Boolean = False
        Dim success As Boolean = True
        ' when the command event is raised, look for any dirty component. saveneeded comes from the component
        checkIfSaveStateFI = Data.CheckIfSaveNeeded()
        Dim errorService As TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService
        Dim err As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
        Dim result As DialogResult
        Select Case _stateFISelected

            Case False
                ' A real close discards any entity stashed for node navigation.
                WorkItem.State.Remove("StateFIDatasetEntity")
                ' Yes saves and closes only if Save succeeds; No discards the edits; Cancel keeps
                ' the screen open.
                If checkIfSaveStateFI Then
                    errorService = WorkItem.Services.Get(Of TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService)()
                    err = errorService.GetErrorMessage(9041)
                    result = MessageBox.Show(err.PublicErrorDc, "Save Confirmation", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Select Case result
                        'Yes will return true and trigger save
                        Case DialogResult.Yes
                            success = Save()

                            'No will return true
                        Case DialogResult.No
                            success = True

                            'Cancel will stays on the screen
                        Case DialogResult.Cancel
                            success = False

                    End Select
                Else
                    ' Nothing changed, so close without prompting.
                    Return success
                End If

            Case True
                Dim ErrLength As Integer
                If Not _strErrorMsg Is Nothing Then
                    'Get Error length
                    ErrLength = _strErrorMsg.Length
                    'Handles the Event
                    If ErrLength <= 0 Then
                        ' Node selection with no validation errors keeps the entity, saved or not,
                        ' for OnViewReady to reuse.
                        WorkItem.State("StateFIDatasetEntity") = _fiStockInvSummaryEntity
                    ElseIf ErrLength > 0 Then
                        'Display error message
                        MessageBox.Show(_strErrorMsg.ToString(), "Error Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        success = False
                    End If
                End If
                ' Reset so the next close counts as a real close unless another node selection
                ' comes first.
                _stateFISelected = False
        End Select
        Return success
    End Function
    Public Sub OnCloseView()
        'Call the base class to do the default closing functionality
        MyBase.CloseView()

        ' only child views are closeable, so it is OK to 
        ' remove the save task here
        RemoveSaveTask()
        'Call the base class to remove the Primary System Message.
        '/////////////////////////////////////////////////////////
        RemoveSystemMessage()
        ' The view is disposed before the presenter, which must not be used afterward.
        If TypeOf View Is IDisposable Then
            DirectCast(View, IDisposable).Dispose()
        End If
        Dispose()
    End Sub
    '
    ' CloseMyView:   Close View if valid and data saved
    '
    Private Sub CloseMyView(ByVal e As Infrastructure.Interface.EventArgs(Of Boolean))
        ' The result goes back to the publisher in e.Data; the view closes only when it is True.
        e.Data = CheckAndSave()

        If e.Data Then
            OnCloseView()
        End If
    End Sub
    ' CloseViewEvent:   Triggering event to execute save and close views.
    '/////////////////////////////////////////////////////////////////////
    <EventSubscription("CloseYourView", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnCloseMyView(ByVal sender As Object, ByVal e As Infrastructure.Interface.EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub

    '
    ' OnClose:   Alternatively can use EventSubscriptions with indirect callbacks to
    '            CloseMyView and OnCloseView.
    '
    <EventSubscription("Close", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnClose(ByVal sender As Object, ByVal e As Infrastructure.Interface.EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub
#End Region

End Class
