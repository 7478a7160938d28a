Imports TALMEBEX.Services.Operations.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Shell
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

''' <summary>
''' The translators' stamps and local dates. The tests run in a zone six hours west of UTC all
''' year, so that a stored UTC time and its local form differ.
''' </summary>
Public Class TranslatorTests
    Implements IDisposable

    ''' <summary>
    ''' The user ID that the translators put into the insert and modify stamps of new and changed
    ''' rows in these tests, as the asserts below expect.
    ''' </summary>
    Private Shared ReadOnly JSmith As New Guid("00000001-0000-0000-0000-000000000001")
    ''' <summary>
    ''' Written into stored rows as their modifier so that the translated rows must show "kbrown" as
    ''' the modified user name.
    ''' </summary>
    Private Shared ReadOnly KBrown As New Guid("00000001-0000-0000-0000-000000000003")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test runs in the fixed zone and Dispose
    ''' restores the default afterwards.
    ''' </summary>
    Public Sub New()
        SetZone("Etc/GMT+6")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SetZone(Nothing)
    End Sub

    ''' <summary>
    ''' TimeZoneInfo caches the local zone, so the cache is cleared after TZ changes. Otherwise
    ''' later conversions would keep the zone that was read before. Nothing passed as the zone
    ''' unsets the variable.
    ''' </summary>
    Private Shared Sub SetZone(ByVal zone As String)
        Environment.SetEnvironmentVariable("TZ", zone)
        TimeZoneInfo.ClearCachedData()
    End Sub

    ''' <summary>
    ''' Only the kind changes, not the clock value: 10:00 Unspecified becomes 10:00 UTC, which a
    ''' local view in this zone shows as 04:00.
    ''' </summary>
    Private Shared Function Utc(ByVal value As Date) As Date
        Return Date.SpecifyKind(value, DateTimeKind.Utc)
    End Function

    ''' <summary>
    ''' A changed row of each kind keeps its insert stamps and takes the user and the UTC time as
    ''' its modify stamps; a new row takes them as both.
    ''' </summary>
    <Fact()>
    Public Sub NewAndChangedRowsAreStamped()
        ' The shell supplies the translator service from its root WorkItem.
        Using shell As ShellForm = Start()
            ' A fresh proxy reads the stored dataset, which is the baseline for the insert stamps
            ' that a changed row must keep.
            Dim stored As StateFIDatasetEntity = New Global.TALMEBEX.OperationProxyService.Services.OperationProxyService().GetStateFI()
            Dim screen As cStateFIDatasetEntity = Translator(shell).Translate(Of cStateFIDatasetEntity)(stored)
            ' One row of each kind is changed: the second adjustment, the first threshold, the
            ' second receipt and the first shipment of the first receipt.
            screen.cFIStockStateAdjustmentList(1).AdjustmentQty = 60
            screen.cFIStockStateThresholdList(0).ReplenishmentQty = 600
            screen.cFIStockStateReceiptList(1).Comments = "Recounted"
            screen.cFIStockStateReceiptList(0).cFIStockStateShipmentList(0).BoxesReceivedNr = 9
            screen.cFIStockStateAdjustmentList.Add(New cFIStockStateAdjustment(True))
            screen.cFIStockStateThresholdList.Add(New cFIStockStateThreshold(True))
            Dim receipt As New cFIStockStateReceipt(True)
            ' The shipment gets its receipt's ID, so it is translated as a child of that receipt.
            receipt.cFIStockStateShipmentList.Add(New cFIStockStateShipment(True, receipt.ID))
            screen.cFIStockStateReceiptList.Add(receipt)

            ' Taken before translating, so every fresh stamp must fall between this time and the
            ' time the assert runs, both in UTC.
            Dim since As Date = Date.UtcNow
            Dim sent As StateFIDatasetEntity = Translator(shell).Translate(Of StateFIDatasetEntity)(screen)
            Dim original As StateFIRow() = {stored.FIStockStateAdjustmentList(1), stored.FIStockStateThresholdList(0), stored.FIStockStateReceiptList(1), stored.FIStockStateReceiptList(0).FIStockStateShipmentList(0)}
            Dim changed As StateFIRow() = {sent.FIStockStateAdjustmentList(1), sent.FIStockStateThresholdList(0), sent.FIStockStateReceiptList(1), sent.FIStockStateReceiptList(0).FIStockStateShipmentList(0)}
            ' Added rows are appended, so these indices expect the shipped data to hold three
            ' adjustments, one threshold and three receipts.
            Dim added As StateFIRow() = {sent.FIStockStateAdjustmentList(3), sent.FIStockStateThresholdList(1), sent.FIStockStateReceiptList(3), sent.FIStockStateReceiptList(3).FIStockStateShipmentList(0)}
            For i As Integer = 0 To 3
                Assert.True(changed(i).isChanged)
                ' The two arrays are compared element by element: the insert ID must stay the
                ' stored one and the modify ID must become JSmith.
                Assert.Equal({original(i).InsertStfpID, JSmith}, {changed(i).InsertStfpID, changed(i).ModifyStfpID})
                Assert.Equal(original(i).InsertDt, changed(i).InsertDt)
                Assert.InRange(changed(i).ModifyDt, since, Date.UtcNow)
                Assert.True(added(i).isNew)
                Assert.Equal({JSmith, JSmith}, {added(i).InsertStfpID, added(i).ModifyStfpID})
                Assert.InRange(added(i).InsertDt, since, Date.UtcNow)
                Assert.InRange(added(i).ModifyDt, since, Date.UtcNow)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Each kind shows its stamps, stored in UTC, in local time with the modifier's user name; a
    ''' shipment shows its dates in local time and sends the stored value back while the shown
    ''' one is unchanged.
    ''' </summary>
    <Fact()>
    Public Sub StampsAndShipmentDatesAreShownLocal()
        Using shell As ShellForm = Start()
            Dim stored As StateFIDatasetEntity = New Global.TALMEBEX.OperationProxyService.Services.OperationProxyService().GetStateFI()
            Dim receipt As FIStockStateReceipt = stored.FIStockStateReceiptList(1)
            Dim received As FIStockStateShipment = receipt.FIStockStateShipmentList(0)
            Dim rows As StateFIRow() = {stored.FIStockStateAdjustmentList(0), stored.FIStockStateThresholdList(0), receipt, received}
            For Each row As StateFIRow In rows
                ' Relabelling the stored stamps as UTC lets the translation shift them into the
                ' local zone.
                row.InsertDt = Utc(row.InsertDt)
                row.ModifyDt = Utc(row.ModifyDt)
                row.ModifyStfpID = KBrown
            Next
            received.ShippedDt = Utc(received.ShippedDt)
            ' ReceivedDt is nullable, so this stored shipment must already have been received.
            received.ReceivedDt = Utc(received.ReceivedDt.Value)

            Dim screen As cStateFIDatasetEntity = Translator(shell).Translate(Of cStateFIDatasetEntity)(stored)
            Dim shownReceipt As cFIStockStateReceipt = screen.cFIStockStateReceiptList(1)
            ' These are the same four rows as in rows, in the same order, so the loop below pairs
            ' each stored row with its shown form.
            Dim shown As cWICBusinessObject() = {screen.cFIStockStateAdjustmentList(0), screen.cFIStockStateThresholdList(0), shownReceipt, shownReceipt.cFIStockStateShipmentList(0)}
            For i As Integer = 0 To 3
                ' The zone is six hours behind UTC, so 14:00 UTC shows as 08:00 local.
                Assert.Equal(rows(i).InsertDt.AddHours(-6), shown(i).LocalInsertDt)
                Assert.Equal(rows(i).ModifyDt.AddHours(-6), shown(i).LocalModifiedDt)
                ' The date text comes from the local time, so 02:00 UTC on the 5th shows as the
                ' 4th.
                Assert.Equal(rows(i).ModifyDt.AddHours(-6).ToString("MM/dd/yyyy"), shown(i).LocalModifiedDate)
                Assert.Equal("kbrown", shown(i).ModifiedUserName)
            Next
            Assert.Equal(received.ShippedDt.AddHours(-6), shownReceipt.cFIStockStateShipmentList(0).ShippedDt)
            Assert.Equal(received.ReceivedDt.Value.AddHours(-6), shownReceipt.cFIStockStateShipmentList(0).ReceivedDt.Value)

            ' The second shipment of this receipt has no received date yet.
            Dim inTransit As cFIStockStateShipment = shownReceipt.cFIStockStateShipmentList(1)
            Assert.Null(inTransit.ReceivedDt)
            inTransit.ReceivedDt = Date.Today
            ' Only the shown receipt is translated back, together with its shipments.
            Dim sent As FIStockStateShipment() = Translator(shell).Translate(Of FIStockStateReceipt)(shownReceipt).FIStockStateShipmentList
            ' The untouched shipment sends its stored UTC dates back unchanged. The edited one
            ' sends Date.Today exactly as it was set.
            Assert.Equal(New Date() {received.ShippedDt, received.ReceivedDt.Value, Date.Today}, New Date() {sent(0).ShippedDt, sent(0).ReceivedDt.Value, sent(1).ReceivedDt.Value})
        End Using
    End Sub

End Class
