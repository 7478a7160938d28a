Imports System.Globalization
Imports TALMEBEX.OperationProxyService.Services
Imports TALMEBEX.Services.Operations.BusinessObjects
Imports TALMEBEX.Shell
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

''' <summary>
''' One test a job, through the module as the shell starts it, with the stand-in services on the
''' shipped data (its top comment gives the figures).
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Ids of two local agencies and a clinic in the shipped data. The saved shipments' LA_ID and
    ''' Cln_ID are compared with them.
    ''' </summary>
    Private Shared ReadOnly Northfield As New Guid("00000002-0000-0000-0000-000000000001")
    Private Shared ReadOnly Riverside As New Guid("00000002-0000-0000-0000-000000000002")
    Private Shared ReadOnly NorthfieldMain As New Guid("00000003-0000-0000-0000-000000000001")

    ''' <summary>
    ''' Every stored row, with the stamps that an unchanged row must keep through the translators.
    ''' </summary>
    Private Shared Function Stamps(ByVal dataset As StateFIDatasetEntity) As Object()()
        ' The rows are taken in a fixed order: adjustments, thresholds, receipts, then each
        ' receipt's shipments in turn. Cast to StateFIRow lets the four arrays of different row
        ' types be joined into one sequence.
        Dim rows As IEnumerable(Of StateFIRow) = dataset.FIStockStateAdjustmentList.Cast(Of StateFIRow)() _
            .Concat(dataset.FIStockStateThresholdList).Concat(dataset.FIStockStateReceiptList) _
            .Concat(dataset.FIStockStateReceiptList.SelectMany(Function(receipt) receipt.FIStockStateShipmentList))
        ' Assert.Equal compares these arrays item by item, so the rows must come back in the same
        ' order with the same ID, insert stamps and modify stamps.
        Return rows.Select(Function(row) New Object() {row.ID, row.InsertStfpID, row.InsertDt, row.ModifyStfpID, row.ModifyDt}).ToArray()
    End Function

    <Fact()>
    Public Sub ModuleStartRegistersTranslatorsBothWays()
        Using shell As ShellForm = Start()
            ' The stored dataset is taken straight from a new proxy, not through a screen, and is
            ' then translated both ways.
            Dim stored As StateFIDatasetEntity = New Global.TALMEBEX.OperationProxyService.Services.OperationProxyService().GetStateFI()
            Dim screen As cStateFIDatasetEntity = Translator(shell).Translate(Of cStateFIDatasetEntity)(stored)
            Assert.Equal(3, screen.cFIStockStateAdjustmentList.Count)
            Assert.Equal(500, screen.cFIStockStateThresholdList.Single().ReplenishmentQty)
            ' The three receipts carry 2, 3 and 1 shipments. The dataset tests and the Shipments
            ' tests build on these counts.
            Assert.Equal({2, 3, 1}, screen.cFIStockStateReceiptList.Select(Function(receipt) receipt.cFIStockStateShipmentList.Count))

            Dim back As StateFIDatasetEntity = Translator(shell).Translate(Of StateFIDatasetEntity)(screen)
            ' The translation back is expected to carry this session id.
            Assert.Equal(New Guid("00000009-0000-0000-0000-000000000001"), back.SessionID)
            ' An unchanged row must keep its id and stamps through the round trip. A translator
            ' that restamps rows fails here.
            Assert.Equal(Stamps(stored), Stamps(back))
        End Using
    End Sub

    <Fact()>
    Public Sub SummaryOpensWithFiguresAndRecentAdjustments()
        Using shell As ShellForm = Start()
            Click(shell, "Summary")
            Assert.Equal("1,050", Find(Of Label)(shell, "lblCurrentInventoryValue").Text)
            Assert.Equal("700", Find(Of Label)(shell, "lblPipelineInventoryValue").Text)
            Assert.Equal("1,400", Find(Of Label)(shell, "lblShippedLastYearValue").Text)
            Assert.Equal("9", Find(Of Label)(shell, "lblInventoryMonthsValue").Text)
            Assert.Equal("kbrown", Find(Of Label)(shell, "lblModifiedUser").Text)
            Dim grid As DataGridView = Find(Of DataGridView)(shell, "grdInventoryAdjustment")
            ' The grid lists two of the three stored adjustments, the recent ones.
            Assert.Equal({"Damaged boxes", "Boxes found at count"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells("colExplanation").Value))
        End Using
    End Sub

    <Fact()>
    Public Sub AdjustmentAddedAndEditedMovesCurrentInventory()
        Using shell As ShellForm = Start()
            Click(shell, "Summary")
            Dim grid As DataGridView = Find(Of DataGridView)(shell, "grdInventoryAdjustment")
            Find(Of Button)(shell, "btnAddRow").PerformClick()
            ' The new row is the third grid row, index 2. Its date is typed as text in
            ' month/day/year form.
            EditCell(grid, 2, "colAdjustmentDate", Date.Today.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture))
            EditCell(grid, 2, "colQuantity", "25")
            ' Adding an adjustment of 25 raises current inventory from 1,050 to 1,075.
            Assert.Equal("1,075", Find(Of Label)(shell, "lblCurrentInventoryValue").Text)

            EditCell(grid, 0, "colQuantity", "-40")
            ' Current inventory moves by the new quantity minus the old one. 1,075 + (−40 − old) =
            ' 1,135 gives an old quantity of −100 for the first row.
            Assert.Equal("1,135", Find(Of Label)(shell, "lblCurrentInventoryValue").Text)
            ' 1,135 / (1,400 / 12) = 9.73, shown as 9.7.
            Assert.Equal("9.7", Find(Of Label)(shell, "lblInventoryMonthsValue").Text)
            Dim added As cFIStockStateAdjustment = Presenter(Of StockInventorySummaryPresenter)(shell).Data.cFIStockStateAdjustmentList.Last()
            Assert.True(added.isNew)
            Assert.Equal(Date.Today, added.AdjustmentDt)
            Assert.Equal(25, added.AdjustmentQty)
            ' A new row is shown as updated by the logged-in user.
            Assert.Equal("jsmith", grid.Rows(2).Cells("colUpdatedBy").Value)
        End Using
    End Sub

    ''' <summary>
    ''' The order date is typed into the date picker's box and the box is left: the picker writes
    ''' the date to its binding.
    ''' </summary>
    <Fact()>
    Public Sub OrderQuantityWithoutOrderDateIsReported()
        Using shell As ShellForm = Start()
            Dim recorder As New SaveRecorder()
            shell.RootWorkItem.Services.Add(Of IOperationProxyService)(recorder)
            Click(shell, "Summary")
            Type(Find(Of TextBox)(shell, "txtCurrentOnOrder"), "300")
            ' An order quantity with no order date gives this one message as soon as the box is
            ' left.
            Assert.Equal({"Current Order Date is required."}, Messages(shell))

            ' The picker's own text box is typed into. Moving the focus to another box and running
            ' DoEvents lets the picker write the date to its binding before the messages are read.
            Dim dateBox As TextBox = Find(Of Control)(shell, "dtmCurrentOrderDate").Controls.OfType(Of TextBox)().Single()
            dateBox.Focus()
            dateBox.Text = Date.Today.AddDays(5).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
            Find(Of TextBox)(shell, "txtReplenishThreshold").Focus()
            Application.DoEvents()
            Assert.Empty(Messages(shell))
            Click(shell, "Save")
            Assert.Equal(300, recorder.Sent.FIStockStateThresholdList.Single().OrderQty)
            ' Both the quantity and the date reach the saved threshold.
            Assert.Equal(Date.Today.AddDays(5), recorder.Sent.FIStockStateThresholdList.Single().OrderDt.Value)
        End Using
    End Sub

    ''' <summary>
    ''' The threshold is changed and an adjustment removed: the click on Remove Row takes the focus
    ''' off the grid, and the row goes as the view removes it once the user confirms (the
    ''' confirmation itself is a message box).
    ''' </summary>
    <Fact()>
    Public Sub SummarySaveSendsOnlyTheChanges()
        Using shell As ShellForm = Start()
            Dim recorder As New SaveRecorder()
            shell.RootWorkItem.Services.Add(Of IOperationProxyService)(recorder)
            Click(shell, "Summary")
            ' The text "1,200" with its thousands separator must be read as 1200, as the saved
            ' value at 687 shows.
            Type(Find(Of TextBox)(shell, "txtReplenishThreshold"), "1,200")
            Dim data As cStateFIDatasetEntity = Presenter(Of StockInventorySummaryPresenter)(shell).Data
            ' The focus leaves the grid first, so no cell is in edit while its row is removed.
            Find(Of Button)(shell, "btnRemoveRow").Focus()
            Dim rows As BindingSource = DirectCast(Find(Of DataGridView)(shell, "grdInventoryAdjustment").DataSource, BindingSource)
            Dim removed As cFIStockStateAdjustment = CType(rows.Current, cFIStockStateAdjustment)
            ' The row goes first to the deleted list and then out of the main list, as the view
            ' does once the user confirms.
            data.cFIStockStateAdjustmentDeletedList.Add(removed)
            data.cFIStockStateAdjustmentList.Remove(removed)
            rows.RemoveCurrent()
            Assert.Empty(Messages(shell))

            Click(shell, "Save")
            Assert.Equal(1200, recorder.Sent.FIStockStateThresholdList.Single().ReplenishmentQty)
            ' The remaining adjustments were not changed, so none is sent. Only the deleted one
            ' goes, in its own list, and no receipt goes.
            Assert.Empty(recorder.Sent.FIStockStateAdjustmentList)
            Assert.Equal(removed.ID, recorder.Sent.FIStockStateAdjustmentDeletedList.Single().ID)
            Assert.Empty(recorder.Sent.FIStockStateReceiptList)

            ' After the save the screen's data needs no save, so Close closes without asking.
            Assert.False(Presenter(Of StockInventorySummaryPresenter)(shell).Data.CheckIfSaveNeeded())
            Click(shell, "Close")
            Click(shell, "Summary")
            Assert.Equal("1,200", Find(Of TextBox)(shell, "txtReplenishThreshold").Text)
            ' Removing the adjustment raised current inventory from 1,050 to 1,150, so its
            ' quantity was −100.
            Assert.Equal("1,150", Find(Of Label)(shell, "lblCurrentInventoryValue").Text)
            Assert.Equal(1, Find(Of DataGridView)(shell, "grdInventoryAdjustment").RowCount)
            ' The current inventory of 1,150 is now below the threshold of 1,200.
            Assert.NotEmpty(Find(Of Label)(shell, "lblWarning").Text)

            ' With no row left, there is nothing for Remove Row to remove, until a row is added.
            DirectCast(Find(Of DataGridView)(shell, "grdInventoryAdjustment").DataSource, BindingSource).RemoveCurrent()
            ' Remove Row must follow the grid's row count, both down to zero and back up to one.
            Assert.False(Find(Of Button)(shell, "btnRemoveRow").Enabled)
            Find(Of Button)(shell, "btnAddRow").PerformClick()
            Assert.True(Find(Of Button)(shell, "btnRemoveRow").Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' At the LocalAgency view level with the State update level, the user sees the shipments to
    ''' the own agencies (not the one to Lakeview) of the receipts within the history period.
    ''' </summary>
    <Fact()>
    Public Sub ShipmentsOpenFilteredWithBoxesNotShipped()
        Using shell As ShellForm = Start(ShipmentsLevels("LocalAgency", "State"))
            Click(shell, "Shipments")
            Dim data As cStateFIDatasetEntity = Presenter(Of StockInventoryShipmentsPresenter)(shell).Data
            Assert.Equal({0, 16, 16}, data.cFIStockStateReceiptList.Select(Function(receipt) receipt.BoxQtyNotShipped))
            Assert.Equal({Date.Today.AddDays(-100), Date.Today.AddDays(-20)}, data.cFilteredReceiptList.Select(Function(receipt) receipt.RecordedDt))
            ' The first filtered receipt is shown, with 16 boxes not shipped.
            Assert.Equal("16", Find(Of Label)(shell, "lblQtyNotShippedValue").Text)
            Assert.Equal("jsmith", Find(Of Label)(shell, "lblModifiedUser").Text)
            Dim grid As DataGridView = Find(Of DataGridView)(shell, "grdDistributionLocalAgencyClinic")
            ' Only the shipments to the user's own agencies show.
            Assert.Equal({"01 - Northfield", "02 - Riverside"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells(0).FormattedValue))

            ' Viewing the second receipt through Record Date changes nothing.
            Find(Of Control)(shell, "baseNavigatorUserControl").Controls.OfType(Of ComboBox)().Single().SelectedIndex = 1
            Application.DoEvents()
            ' The second receipt's first shipment goes to Riverside's clinic.
            Assert.Equal({"02 - Riverside", "021 - Riverside Central"}, grid.Rows(0).Cells.Cast(Of DataGridViewCell)().Take(2).Select(Function(cell) cell.FormattedValue))
            ' Moving to another receipt must not mark the data as changed.
            Assert.False(data.CheckIfSaveNeeded())
            Click(shell, "Close")

            ' A row added in Edit is open for entry, whatever shipments the filter left out.
            Click(shell, "Shipments")
            Find(Of Control)(shell, "baseNavigatorUserControl").Controls.OfType(Of Button)().Single(Function(button) button.Text = "&Edit").PerformClick()
            Find(Of Button)(shell, "btnAddRow").PerformClick()
            ' The new row is the third one, after the two filtered shipments.
            Assert.False(Find(Of DataGridView)(shell, "grdDistributionLocalAgencyClinic").Rows(2).ReadOnly)
        End Using
    End Sub

    ''' <summary>
    ''' In Edit the grid's current combo cell is in edit on each receipt shown; moving between
    ''' receipts takes no value from it.
    ''' </summary>
    <Fact()>
    Public Sub ReceiptsLeftInEditKeepTheirRows()
        Using shell As ShellForm = Start()
            Click(shell, "Shipments")
            Dim navigator As Control = Find(Of Control)(shell, "baseNavigatorUserControl")
            navigator.Controls.OfType(Of Button)().Single(Function(button) button.Text = "&Edit").PerformClick()
            ' In Edit the test moves to the second receipt and back to the first, where the stale
            ' combo cell could carry a value over.
            For Each index As Integer In {1, 0}
                navigator.Controls.OfType(Of ComboBox)().Single().SelectedIndex = index
                Application.DoEvents()
            Next
            Dim grid As DataGridView = Find(Of DataGridView)(shell, "grdDistributionLocalAgencyClinic")
            ' With no levels given, all three agencies' shipments show.
            Assert.Equal({"01 - Northfield", "02 - Riverside", "03 - Lakeview"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells(0).FormattedValue))
            Assert.False(Presenter(Of StockInventoryShipmentsPresenter)(shell).Data.CheckIfSaveNeeded())

            ' Riverside's row, removed while a new row is pending, gives its boxes back.
            Find(Of Button)(shell, "btnAddRow").PerformClick()
            grid.CurrentCell = grid.Rows(1).Cells(0)
            ' Confirming is set only around the click that asks for confirmation, and is reset at
            ' once.
            Confirming = True
            Find(Of Button)(shell, "btnRemoveRow").PerformClick()
            Confirming = False
            ' Riverside's row is gone, and the pending new row, with no agency, stays last.
            Assert.Equal({"01 - Northfield", "03 - Lakeview", Nothing}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells(0).FormattedValue))
            ' The removed row's boxes count as not shipped again.
            Assert.Equal("26", Find(Of Label)(shell, "lblQtyNotShippedValue").Text)
        End Using
    End Sub

    <Fact()>
    Public Sub ReceiptWithShipmentIsValidatedSavedAndShownReadOnly()
        Using shell As ShellForm = Start()
            Click(shell, "Shipments")
            Find(Of Control)(shell, "baseNavigatorUserControl").Controls.OfType(Of Button)().Single(Function(button) button.Text = "&Add").PerformClick()
            Dim txtBegin As TextBox = Find(Of TextBox)(shell, "txtBeginBoxNumber")
            Dim receipt As cFIStockStateReceipt = CType(DirectCast(txtBegin.DataBindings(0).DataSource, BindingSource).Current, cFIStockStateReceipt)
            Type(txtBegin, "301")
            Type(Find(Of TextBox)(shell, "txtEndBoxNumber"), "320")
            Type(Find(Of TextBox)(shell, "txtQtyPerBox"), "50")

            Dim grid As DataGridView = Find(Of DataGridView)(shell, "grdDistributionLocalAgencyClinic")
            Find(Of Button)(shell, "btnAddRow").PerformClick()
            EditCell(grid, 0, "LAIDDataGridViewComboBoxColumn", Northfield)
            EditCell(grid, 0, "ShippedDtDataGridViewTextBoxColumn", Date.Today.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture))
            EditCell(grid, 0, "colBeginBox", "301")
            EditCell(grid, 0, "colEnd", "330")
            ' Boxes 301 to 330 lie outside 301 to 320, so the message names both ranges. Ending at
            ' 310 clears it.
            Assert.Equal({"Boxes 301 to 330 must lie within the receipt's boxes 301 to 320."}, Messages(shell))
            EditCell(grid, 0, "colEnd", "310")
            Assert.Empty(Messages(shell))

            ' Riverside has a clinic that is no inventory point: no default, and a blank first choice.
            Find(Of Button)(shell, "btnAddRow").PerformClick()
            EditCell(grid, 1, "LAIDDataGridViewComboBoxColumn", Riverside)
            EditCell(grid, 1, "ShippedDtDataGridViewTextBoxColumn", Date.Today.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture))
            EditCell(grid, 1, "colBeginBox", "311")
            EditCell(grid, 1, "colEnd", "315")
            grid.CurrentCell = grid.Rows(1).Cells("ClnIDDataGridViewTextBoxColumn")
            grid.BeginEdit(True)
            Dim clinics As ComboBox = DirectCast(grid.EditingControl, ComboBox)
            ' The clinic choices for Riverside begin with a blank entry and offer no default.
            Assert.Equal({"", "021 - Riverside Central"}, clinics.Items.Cast(Of Object)().Select(Function(item) clinics.GetItemText(item)))

            Click(shell, "Save")
            Dim shown As cFIStockStateReceipt = CType(DirectCast(txtBegin.DataBindings(0).DataSource, BindingSource).Current, cFIStockStateReceipt)
            ' After the save the same receipt is shown, with the same id, and it is no longer new.
            Assert.Equal(receipt.ID, shown.ID)
            Assert.False(shown.isNew)
            Assert.Equal({Northfield, Riverside}, shown.cFIStockStateShipmentList.Select(Function(shipment) shipment.LA_ID))
            ' Northfield's shipment took Northfield Main as its default clinic. Riverside's clinic
            ' was left unset, and GetValueOrDefault turns that Nothing into Guid.Empty.
            Assert.Equal({NorthfieldMain, Guid.Empty}, shown.cFIStockStateShipmentList.Select(Function(shipment) shipment.Cln_ID.GetValueOrDefault()))
            ' 20 boxes − 10 (301 to 310) − 5 (311 to 315) = 5 not shipped.
            Assert.Equal("5", Find(Of Label)(shell, "lblQtyNotShippedValue").Text)
            Assert.True(txtBegin.ReadOnly)
            ' Once saved, the receipt and its shipments are shown read-only.
            Assert.True(grid.ReadOnly)
        End Using
    End Sub

    <Fact()>
    Public Sub SwitchingScreensKeepsEditsAndPlainCloseClosesQuietly()
        Using shell As ShellForm = Start()
            Click(shell, "Summary")
            Click(shell, "Close")
            ' An unchanged screen closes without a prompt and leaves the window.
            Assert.Empty(shell.Controls.Find("FIStockInventorySummary", True))

            Click(shell, "Summary")
            Type(Find(Of TextBox)(shell, "txtReplenishThreshold"), "800")
            ' The shell's Shipments command publishes "State FI" before closing the open screen.
            ' The threshold typed on Summary therefore reaches the Shipments screen's data, and
            ' comes back when Summary is opened again.
            Click(shell, "Shipments")
            Assert.Equal(800, Presenter(Of StockInventoryShipmentsPresenter)(shell).Data.cFIStockStateThresholdList(0).ReplenishmentQty)
            Click(shell, "Summary")
            Assert.Equal("800", Find(Of TextBox)(shell, "txtReplenishThreshold").Text)
        End Using
    End Sub

End Class
