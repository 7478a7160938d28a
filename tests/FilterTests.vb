Imports TALMEBEX.Shell
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

''' <summary>
''' The Shipments screen's filter by the user's view and update levels.
''' </summary>
Public Class FilterTests

    ''' <summary>
    ''' State sees every shipment of the recent receipts; LocalAgency with another update level
    ''' than State, and any lower view level, see no receipts.
    ''' </summary>
    <Theory()>
    <InlineData("State", "State", 2, 4)>
    <InlineData("LocalAgency", "LocalAgency", 0, 0)>
    <InlineData("Clinic", "State", 0, 0)>
    Public Sub ShipmentsFollowTheLevels(ByVal viewLevel As String, ByVal updateLevel As String, ByVal receipts As Integer, ByVal shipments As Integer)
        Using shell As ShellForm = Start(ShipmentsLevels(viewLevel, updateLevel))
            Click(shell, "Shipments")
            Dim data As cStateFIDatasetEntity = Presenter(Of StockInventoryShipmentsPresenter)(shell).Data
            Assert.Equal(receipts, data.cFilteredReceiptList.Count)
            Assert.Equal(shipments, data.cFilteredReceiptList.Sum(Function(receipt) receipt.cFilteredStockStateShipmentList.Count))
        End Using
    End Sub

End Class
