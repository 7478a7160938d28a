' Defines the view contract a presenter drives for a stock shipment screen, exposing the selected
' receipt and shipment alongside binding, focus, cursor and read-only controls.
Imports System.Windows.Forms
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities


Public Interface IStockInventoryShipments

    Sub BindData()

    Sub BindData(ByVal guid As System.Guid)

    Sub SetFocus()

    ReadOnly Property CurrentStock() As cFIStockStateReceipt

    ReadOnly Property CurrentShipment() As cFIStockStateShipment

    Sub MakeReadOnly(ByVal value As Boolean)

    Sub SetCursor(ByVal theCursor As Cursor)

    Sub PrepareToSave()

End Interface
