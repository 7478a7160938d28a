Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities
    ''' <summary>
    ''' The State FI dataset as both screens hold it: adjustments, receipts (with their shipments)
    ''' and the threshold, each with a deleted list for the save, plus the filtered lists that
    ''' the screens show. Lists are never Nothing.
    ''' </summary>
    <Serializable()> _
    Public Class cStateFIDatasetEntity

#Region "Properties"

        Public Property cFIStockStateAdjustmentList As New ClientList(Of cFIStockStateAdjustment)
        Public Property cFIStockStateAdjustmentDeletedList As New ClientList(Of cFIStockStateAdjustment)
        Public Property cFIStockStateReceiptList As New ClientList(Of cFIStockStateReceipt)
        Public Property cFIStockStateReceiptDeletedList As New ClientList(Of cFIStockStateReceipt)
        Public Property cFIStockStateThresholdList As New ClientList(Of cFIStockStateThreshold)
        Public Property cFIStockStateThresholdDeletedList As New ClientList(Of cFIStockStateThreshold)

        ''' <summary>
        ''' The adjustments within the transaction history period; the Summary presenter fills it.
        ''' </summary>
        Public Property cFilteredAdjustmentList As New ClientList(Of cFIStockStateAdjustment)

        ''' <summary>
        ''' The receipts that the current user may see within the history period; the Shipments
        ''' presenter fills it.
        ''' </summary>
        Public Property cFilteredReceiptList As New ClientList(Of cFIStockStateReceipt)

        ''' <summary>
        ''' The messages that the service returned with the data.
        ''' </summary>
        Public Property cServiceMessages As New ClientList(Of String)

#End Region

#Region "Methods"

        ''' <summary>
        ''' True while any adjustment, receipt, shipment or threshold is new or changed, or any
        ''' deleted list holds an item.
        ''' </summary>
        Public Function CheckIfSaveNeeded() As Boolean
            If Me.cFIStockStateAdjustmentDeletedList.Count > 0 OrElse _
               Me.cFIStockStateReceiptDeletedList.Count > 0 OrElse _
               Me.cFIStockStateThresholdDeletedList.Count > 0 Then
                Return True
            End If
            Return Me.cFIStockStateAdjustmentList.Exists(AddressOf IsNewOrChanged) OrElse _
                   Me.cFIStockStateReceiptList.Exists(AddressOf HasChanges) OrElse _
                   Me.cFIStockStateThresholdList.Exists(AddressOf IsNewOrChanged)
        End Function

        ''' <summary>
        ''' Drops from each list what is neither new nor changed, so that only the changes are
        ''' sent for saving. A receipt stays while any of its shipments is new, changed or
        ''' deleted; its unchanged shipments are dropped.
        ''' </summary>
        Public Sub RemoveUnchanged()
            Me.cFIStockStateAdjustmentList.RemoveAll(Function(item) Not IsNewOrChanged(item))
            Me.cFIStockStateReceiptList.RemoveAll(Function(item) Not HasChanges(item))
            For Each receipt As cFIStockStateReceipt In Me.cFIStockStateReceiptList
                receipt.cFIStockStateShipmentList.RemoveAll(Function(item) Not IsNewOrChanged(item))
            Next
            Me.cFIStockStateThresholdList.RemoveAll(Function(item) Not IsNewOrChanged(item))
        End Sub

        Private Shared Function IsNewOrChanged(ByVal item As cWICBusinessObject) As Boolean
            Return item.isNew OrElse item.isChanged
        End Function

        ''' <summary>
        ''' True while the receipt, or any of its shipments, is new or changed, or a shipment of
        ''' it was deleted.
        ''' </summary>
        Private Shared Function HasChanges(ByVal receipt As cFIStockStateReceipt) As Boolean
            Return IsNewOrChanged(receipt) OrElse _
                   receipt.cFIStockStateShipmentDeletedList.Count > 0 OrElse _
                   receipt.cFIStockStateShipmentList.Exists(AddressOf IsNewOrChanged)
        End Function

#End Region

    End Class
End Namespace
