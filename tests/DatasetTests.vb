Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Shell
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

''' <summary>
''' What the screens' dataset counts as a change, and what it keeps for the save.
''' </summary>
Public Class DatasetTests

    ''' <summary>
    ''' The fresh data needs no save, so each true result below comes from the change just applied.
    ''' Three of the changes reach only a receipt or the shipments under one.
    ''' </summary>
    <Fact()>
    Public Sub SaveIsNeededForEachKindOfChange()
        Using shell As ShellForm = Start()
            Assert.False(ScreenDataset(shell).CheckIfSaveNeeded())
            ' The deleted-list changes add a row without taking it from its main list, so a
            ' non-empty deleted list alone must count as a change.
            Dim changes As Action(Of cStateFIDatasetEntity)() = {
                Sub(data) data.cFIStockStateAdjustmentList(0).Explanation = "Recounted",
                Sub(data) data.cFIStockStateThresholdList.Add(New cFIStockStateThreshold(True)),
                Sub(data) data.cFIStockStateReceiptDeletedList.Add(data.cFIStockStateReceiptList(0)),
                Sub(data) data.cFIStockStateReceiptList(1).cFIStockStateShipmentList(0).EndBoxNr = 109,
                Sub(data) data.cFIStockStateReceiptList(1).cFIStockStateShipmentDeletedList.Add(data.cFIStockStateReceiptList(1).cFIStockStateShipmentList(1))}
            For Each change As Action(Of cStateFIDatasetEntity) In changes
                ' The dataset is fetched again for each change and checked right after it.
                Dim data As cStateFIDatasetEntity = ScreenDataset(shell)
                change(data)
                Assert.True(data.CheckIfSaveNeeded())
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A receipt stays for a changed or a deleted shipment, with only its changed shipments.
    ''' </summary>
    <Fact()>
    Public Sub RemoveUnchangedKeepsOnlyTheChanges()
        Using shell As ShellForm = Start()
            ' The shipped data holds three adjustments and three receipts with 2, 3 and 1
            ' shipments.
            Dim data As cStateFIDatasetEntity = ScreenDataset(shell)
            Dim receipts As ClientList(Of cFIStockStateReceipt) = data.cFIStockStateReceiptList
            data.cFIStockStateAdjustmentList(1).AdjustmentQty = 60
            receipts(1).cFIStockStateShipmentList(1).EndBoxNr = 119
            receipts(2).cFIStockStateShipmentDeletedList.Add(receipts(2).cFIStockStateShipmentList(0))
            ' A deleted shipment goes to its receipt's deleted list and leaves the main one, as
            ' the view removes a row.
            receipts(2).cFIStockStateShipmentList.RemoveAt(0)
            ' These are captured before the call, because the indexes shift afterwards:
            ' receipts(1) becomes receipts(0), and receipts(2) becomes receipts(1).
            Dim kept As Object() = {data.cFIStockStateAdjustmentList(1), receipts(1), receipts(2), receipts(1).cFIStockStateShipmentList(1)}

            data.RemoveUnchanged()
            ' receipts is the list taken before the call, so RemoveUnchanged must remove from the
            ' same lists in place. Receipt 0, the other shipments and the other adjustments go.
            Assert.Equal(kept, {data.cFIStockStateAdjustmentList.Single(), receipts(0), receipts(1), receipts(0).cFIStockStateShipmentList.Single()})
            Assert.Equal(2, receipts.Count)
            ' The last receipt stays only for its deleted shipment, and its one shipment is gone
            ' from the main list.
            Assert.Empty(receipts(1).cFIStockStateShipmentList)
            ' The one threshold was not changed.
            Assert.Empty(data.cFIStockStateThresholdList)
        End Using
    End Sub

End Class
