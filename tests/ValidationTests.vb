Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

''' <summary>
''' Each entity's rules: the number of each broken rule's message with the values that fill it.
''' </summary>
Public Class ValidationTests

    ''' <summary>
    ''' The results are cast to WICValidationResult and formatted as the message number, a space,
    ''' and the parameters joined with commas. Assert.Equal compares the arrays in order, so the
    ''' order in which the rules run matters.
    ''' </summary>
    Private Shared Function Broken(ByVal item As Object) As String()
        Return Validation.Validate(item).Cast(Of WICValidationResult)().Select(Function(result) result.Message & " " & String.Join(", ", result.Parameters)).ToArray()
    End Function

    ''' <summary>
    ''' A new adjustment has neither a date nor a quantity, so both rules break. A quantity of -1
    ''' then passes, so an adjustment may be negative.
    ''' </summary>
    <Fact()>
    Public Sub AdjustmentNeedsDateAndQuantity()
        Assert.Equal({"9101 Adjustment Date", "9103 Quantity"}, Broken(New cFIStockStateAdjustment()))
        Assert.Empty(Broken(New cFIStockStateAdjustment() With {.AdjustmentDt = Date.Today, .AdjustmentQty = -1}))
    End Sub

    <Fact()>
    Public Sub ThresholdNeedsReplenishmentAndOrderPairs()
        ' An order date on its own breaks both the replenishment rule and the on-order rule.
        Assert.Equal({"9101 Replenishment Threshold", "9101 Currently On Order"}, Broken(New cFIStockStateThreshold() With {.OrderDt = Date.Today}))
        Assert.Empty(Broken(New cFIStockStateThreshold() With {.ReplenishmentQty = 500, .OrderQty = 300, .OrderDt = Date.Today}))
    End Sub

    <Fact()>
    Public Sub ReceiptNeedsBoxesInOrder()
        Assert.Equal({"9101 Begin Box Number", "9101 End Box Number", "9101 Quantity per Box"}, Broken(New cFIStockStateReceipt()))
        ' An end box of 19 before a begin box of 20 breaks only the order rule (9102), whose
        ' parameters name end first.
        Assert.Equal({"9102 End Box Number, Begin Box Number"}, Broken(New cFIStockStateReceipt() With {.BeginBoxNr = 20, .EndBoxNr = 19, .QuantityPerBoxNr = 50}))
        ' An equal begin and end box passes, so a receipt of a single box is valid.
        Assert.Empty(Broken(New cFIStockStateReceipt() With {.BeginBoxNr = 20, .EndBoxNr = 20, .QuantityPerBoxNr = 50}))
    End Sub

    ''' <summary>
    ''' Boxes 101-140 are the receipt's; a shipment may take them all, but not one box before.
    ''' </summary>
    <Fact()>
    Public Sub ShipmentNeedsAgencyDateAndBoxesOfItsReceipt()
        Dim receipt As New cFIStockStateReceipt() With {.BeginBoxNr = 101, .EndBoxNr = 140}
        Assert.Equal({"9101 Local Agency", "9101 Distribution Date"}, Broken(New cFIStockStateShipment()))
        Dim shipment As New cFIStockStateShipment() With {.LA_ID = Guid.NewGuid(), .ShippedDt = Date.Today, .BeginBoxNr = 110, .EndBoxNr = 109, .Receipt = receipt}
        ' Box 109 before box 110 breaks the order rule. The range check against the receipt does
        ' not report here.
        Assert.Equal({"9102 End, Begin"}, Broken(shipment))
        shipment.BeginBoxNr = 100
        shipment.EndBoxNr = 140
        ' Box 100 falls before the receipt's first box. The message lists the shipment's begin and
        ' end, then the receipt's begin and end.
        Assert.Equal({"9104 100, 140, 101, 140"}, Broken(shipment))
        shipment.BeginBoxNr = 101
        ' The bounds are inclusive: boxes 101 to 140 pass.
        Assert.Empty(Broken(shipment))
    End Sub

End Class
