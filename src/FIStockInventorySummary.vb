' A form-based view edits one state stock threshold record and the grid of inventory adjustments
' under it, and hands data, security and validation to a presenter. The injected presenter gets
' this form as its View, is told the view is ready in OnLoad, and supplies the objects that
' BindData attaches to two binding sources: the threshold itself and its filtered adjustment list.
' Quantity edits in the grid change the threshold's current inventory by the difference from the
' value held when editing began, and inventory months is recomputed from it. Adding and removing
' rows keep the presenter's full adjustment list and deleted list in step with the grid.
' PrepareToSave detaches the grid and BindData attaches it again.
Imports TALMEBEX.StockInventorySummary.Interface
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Library

<Microsoft.Practices.CompositeUI.SmartParts.SmartPartAttribute()> _
Friend Class FIStockInventorySummary
    Inherits BaseClass_Form
    Implements IStockInventorySummary

    Private _presenter As StockInventorySummaryPresenter
    ''' <summary>
    ''' Quantity the cell held when its edit began. CellValueChanged applies only the change from
    ''' this value to current inventory, then resets it to zero.
    ''' </summary>
    Private _intAdjQuantity As Integer
    ''' <summary>
    ''' Stays False until BindData has set both data sources, so OnEditingControlShowing does not
    ''' validate against half-bound data.
    ''' </summary>
    Private _dataBind As Boolean

    Public Sub New()
        MyBase.New()

        _dataBind = False

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.grdInventoryAdjustment.AddRowButton = Me.btnAddRow
        Me.grdInventoryAdjustment.RemoveRowButton = Me.btnRemoveRow
        'Add any initialization after the InitializeComponent() call.
        Me.TopLevel = False
    End Sub

    ''' <summary>
    ''' ObjectBuilder builds a fresh presenter for this view. The setter points the presenter's View
    ''' back at this form, so it must run before OnLoad uses _presenter.
    ''' </summary>
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As StockInventorySummaryPresenter
        Set(ByVal value As StockInventorySummaryPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter's OnViewReady runs before the base OnLoad. The grid style is applied after
        ' it.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        Me.grdInventoryAdjustment.SetGridStyle()
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)

        ' Rights are looked up by a fixed screen name. When Nothing comes back, the form keeps its
        ' current editable state and required marks.
        Dim unitAccess As Infrastructure.Interface.IUnitAccess = _presenter.Setsecurity("State FI Stock Inventory - Summary")
        If unitAccess IsNot Nothing Then
            _canEdit = unitAccess.CanEdit
            MakeReadOnly(Not _canEdit)
            Me.grdInventoryAdjustment.SetSecurity(unitAccess.CanAdd, unitAccess.CanEdit, unitAccess.CanDelete)

            ' Order quantity and order date require each other: having either value marks the
            ' other's label required. Nothing is marked required without edit rights.
            Me.extBase.SetRequired(Me.lblCurrentOrderDate, (Me.currentBoundItem IsNot Nothing AndAlso Me.currentBoundItem.OrderQty.HasValue AndAlso _canEdit))
            Me.extBase.SetRequired(Me.lblCurrentlyOnOrder, (Me.currentBoundItem IsNot Nothing AndAlso Me.currentBoundItem.OrderDt.HasValue AndAlso _canEdit))

        End If

    End Sub

    Public Sub SetCursor(ByVal theCursor As System.Windows.Forms.Cursor) Implements IStockInventorySummary.SetCursor
        Me.Cursor = theCursor
    End Sub

    Public ReadOnly Property CurrentAdjustment() As cFIStockStateAdjustment Implements IStockInventorySummary.CurrentAdjustment
        Get
            ' BindingSource.Current is Nothing when the adjustment list is empty, so callers must
            ' check for it.
            Return CType(Me.bsInvAdjustments.Current, cFIStockStateAdjustment)
        End Get
    End Property

    Private ReadOnly Property currentBoundItem() As cFIStockStateThreshold
        Get
            Return CType(Me.bsStateThreshold.Current, cFIStockStateThreshold)
        End Get
    End Property

#Region "IView"
    Public Sub SetFocus() Implements IStockInventorySummary.SetFocus
        ' btnAddRow_Click calls this first, before it checks the row being edited.
        txtFocus.Focus()
    End Sub

    Public Sub BindData() Implements IStockInventorySummary.BindData
        ' Kept False during the swap so editing events raised while rebinding skip validation.
        _dataBind = False
        Me.bsStateThreshold.DataSource = _presenter.Data
        Me.bsInvAdjustments.DataSource = _presenter.Data.cFilteredAdjustmentList
        ' Binds the grid again where PrepareToSave detached it.
        Me.grdInventoryAdjustment.DataSource = Me.bsInvAdjustments
        _dataBind = True
    End Sub

    ''' <summary>
    ''' The Guid is ignored. The whole record is rebound.
    ''' </summary>
    Public Sub BindData(ByVal guid As Guid) Implements IStockInventorySummary.BindData
        BindData()
    End Sub

    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IStockInventorySummary.MakeReadOnly
        Me.txtReplenishThreshold.ReadOnly = value
        Me.txtCurrentOnOrder.ReadOnly = value
        Me.dtmCurrentOrderDate.ReadOnly = value

        Me.grdInventoryAdjustment.ReadOnly = value

        ' The updated-by column stays read-only even when the rest of the form is editable.
        Me.colUpdatedBy.ReadOnly = True

        ' The replenishment threshold is marked required only while the form is editable.
        Me.extBase.SetRequired(Me.lblReplenishmentThreshold, Not value)

    End Sub

    Public Sub PrepareToSave() Implements IStockInventorySummary.PrepareToSave
        ' With no DataSource, both ListChanged handlers skip validation until BindData reattaches
        ' the grid.
        Me.grdInventoryAdjustment.DataSource = Nothing
    End Sub

#End Region

#Region "EventHandlers"

    ''' <summary>
    ''' Clearing the order date (a value of Date.MinValue) on a valid threshold also clears its
    ''' order quantity and drops the date's required mark. Any real date marks the on-order quantity
    ''' required.
    ''' </summary>
    Private Sub CheckAndSetCurrentOnOrder()
        If _canEdit Then
            If dtmCurrentOrderDate.Value = Date.MinValue AndAlso currentBoundItem IsNot Nothing AndAlso currentBoundItem.IsValid Then
                currentBoundItem.OrderQty = Nothing
                extBase.SetRequired(lblCurrentOrderDate, False)
            End If
            extBase.SetRequired(lblCurrentlyOnOrder, dtmCurrentOrderDate.Value > Date.MinValue)
        End If
    End Sub

    Private Sub dtmCurrentOrderDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmCurrentOrderDate.Validated
        CheckAndSetCurrentOnOrder()
    End Sub

    Private Sub dtmCurrentOrderDate_ValidDateEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmCurrentOrderDate.ValidDateEntered
        CheckAndSetCurrentOnOrder()
    End Sub

    ''' <summary>
    ''' Mirrors CheckAndSetCurrentOnOrder. An empty on-order box clears the order date, and any text
    ''' makes the date required.
    ''' </summary>
    Private Sub txtCurrentOnOrder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCurrentOnOrder.Leave
        If _canEdit Then
            If String.IsNullOrEmpty(txtCurrentOnOrder.Text) AndAlso currentBoundItem IsNot Nothing AndAlso currentBoundItem.IsValid Then
                currentBoundItem.OrderDt = Nothing
                extBase.SetRequired(lblCurrentlyOnOrder, False)
            End If
            extBase.SetRequired(lblCurrentOrderDate, Not String.IsNullOrEmpty(txtCurrentOnOrder.Text))
        End If
    End Sub

    Private Sub btnAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRow.Click

        SetFocus()
        ' A row being edited (RowEditing above -1) is validated with the whole list first, and its
        ' result decides whether another row may be added.
        If Me.CurrentAdjustment IsNot Nothing AndAlso Me.grdInventoryAdjustment.RowEditing > -1 Then
            Me._presenter.ValidateAdjustment(Me.bsInvAdjustments.List, Me.currentBoundItem)
            Me.grdInventoryAdjustment.RowValid = Me._presenter.isChildValid
        End If
        If grdInventoryAdjustment.RowValid Then

            ' AddNew raises AddingNew, which builds the object. The new last row's first cell is
            ' then put into edit mode.
            bsInvAdjustments.AddNew()
            Me.grdInventoryAdjustment.CurrentCell = Me.grdInventoryAdjustment.Item(0, Me.grdInventoryAdjustment.RowCount - 1)
            Me.grdInventoryAdjustment.BeginEdit(True)
        End If
    End Sub

    Private Sub btnRemoveRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveRow.Click

        ' Removing a row takes its quantity back out of current inventory. For example, inventory
        ' 120 and adjustment 20 with 60 shipped gives 100, and inventory months 100 * 12 / 60 =
        ' 20.
        If _presenter.GetDeleteConfirmation("Current Adjustment") Then
            Dim CurrentAdjustment As cFIStockStateAdjustment = CType(bsInvAdjustments.Current, cFIStockStateAdjustment)

            currentBoundItem.CurrentInventory = currentBoundItem.CurrentInventory - CurrentAdjustment.AdjustmentQty

            ' With nothing shipped, inventory months keeps its old value, which avoids dividing by
            ' zero.
            If currentBoundItem.ShippedLastMonths <> 0 Then
                currentBoundItem.InventoryMonths = (currentBoundItem.CurrentInventory * 12 / currentBoundItem.ShippedLastMonths)
            End If
            ' Saved rows go to the deleted list. New rows were never stored and are just dropped.
            If Not CurrentAdjustment.isNew Then
                _presenter.Data.cFIStockStateAdjustmentDeletedList.Add(CurrentAdjustment)
            End If
            _presenter.Data.cFIStockStateAdjustmentList.Remove(CurrentAdjustment)
            Me.bsInvAdjustments.RemoveCurrent()
            ' The refresh pushes the recomputed inventory and months to the bound threshold
            ' controls.
            Me.bsStateThreshold.CurrencyManager.Refresh()

            ' RowValid is reset so the removed row cannot keep blocking Add. The remaining list is
            ' then validated again.
            Me.grdInventoryAdjustment.RowValid = True
            Me._presenter.ValidateAdjustment(Me.bsInvAdjustments.List, Me.currentBoundItem)
        Else
            Me.grdInventoryAdjustment.Focus()
        End If
    End Sub

    Private Sub grdInventoryAdjustment_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdInventoryAdjustment.CellBeginEdit
        ' An edit cancelled without a change leaves no quantity behind for the next one.
        _intAdjQuantity = 0
        ' Commas are stripped before conversion, so a cell showing "1,250" is captured as 1250.
        If Me.grdInventoryAdjustment.Columns(e.ColumnIndex).Name = Me.colQuantity.Name AndAlso Not String.IsNullOrEmpty(Me.grdInventoryAdjustment.Rows(e.RowIndex).Cells(Me.colQuantity.Name).Value) Then
            Dim strQty As String = CType(Me.grdInventoryAdjustment.Rows(e.RowIndex).Cells(Me.colQuantity.Name).Value, String)
            _intAdjQuantity = CType(strQty.Replace(",", ""), Int32)

        End If
    End Sub
    Private Sub grdInventoryAdjustment_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInventoryAdjustment.CellValueChanged
        ' Header rows (index -1) and other columns are ignored.
        If e.RowIndex >= 0 AndAlso Me.grdInventoryAdjustment.Columns(e.ColumnIndex).Name = Me.colQuantity.Name Then
            Dim strQty As String
            Dim intQty As Integer

            If Not String.IsNullOrEmpty(Me.grdInventoryAdjustment.Rows(e.RowIndex).Cells(Me.colQuantity.Name).Value) Then
                strQty = CType(Me.grdInventoryAdjustment.Rows(e.RowIndex).Cells(Me.colQuantity.Name).Value, String)
                intQty = CType(strQty.Replace(",", ""), Int32)
            Else
                ' An empty cell counts as zero, so clearing a quantity removes its whole earlier
                ' amount from inventory.
                intQty = 0
            End If
            ' Only the difference is applied. If the edit began at 1,250 and ended at 1,000,
            ' inventory drops by 250. From 3,000 with 600 shipped that gives 2,750 and months
            ' 2,750 * 12 / 600 = 55.
            currentBoundItem.CurrentInventory = currentBoundItem.CurrentInventory + (intQty - _intAdjQuantity)
            If currentBoundItem.ShippedLastMonths <> 0 Then
                currentBoundItem.InventoryMonths = (currentBoundItem.CurrentInventory * 12) / currentBoundItem.ShippedLastMonths
            End If
            Me.bsStateThreshold.CurrencyManager.Refresh()
            ' Reset so that a later change raised without a new CellBeginEdit adds the full value
            ' instead of a stale difference.
            _intAdjQuantity = 0
        End If
    End Sub

    Private Sub OnEditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grdInventoryAdjustment.EditingControlShowing

        ' Each time a cell editor opens after binding, the whole list is revalidated and the
        ' grid's row validity updated.
        If _dataBind Then
            _presenter.ValidateAdjustment(Me.bsInvAdjustments.List, Me.currentBoundItem)
            Me.grdInventoryAdjustment.RowValid = Me._presenter.isChildValid
        End If
        ' In the quantity column, commas are stripped for numeric entry, and negatives are
        ' allowed because an adjustment can lower inventory.
        If TypeOf (Me.grdInventoryAdjustment.EditingControl) Is TextBox AndAlso Me.grdInventoryAdjustment.CurrentCell.ColumnIndex = Me.colQuantity.Index _
                Then
            Dim aTextBox As TextBox = DirectCast(Me.grdInventoryAdjustment.EditingControl, TextBox)

            aTextBox.Text = aTextBox.Text.Replace(",", String.Empty)
            Me.extBase.SetValueType(aTextBox, TALMEBEX.Infrastructure.Control.AcceptedType.Numeric)
            Me.extBase.SetCanBeNegative(aTextBox, True)
        End If
        ' The explanation column takes free text.
        If TypeOf (Me.grdInventoryAdjustment.EditingControl) Is TextBox AndAlso Me.grdInventoryAdjustment.CurrentCell.ColumnIndex = Me.colExplanation.Index _
            Then
            Me.extBase.SetValueType(DirectCast(Me.grdInventoryAdjustment.EditingControl, TextBox), TALMEBEX.Infrastructure.Control.AcceptedType.Text)
        End If
    End Sub

    Private Sub bsInvAdjustments_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsInvAdjustments.AddingNew
        ' The presenter creates the object. The binding source adds it to the filtered list, and
        ' this line also adds it to the full list the presenter keeps.
        e.NewObject = _presenter.CreateFIStockStateAdj()
        _presenter.Data.cFIStockStateAdjustmentList.Add(CType(e.NewObject, cFIStockStateAdjustment))
    End Sub

    Private Sub bsInvAdjustments_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsInvAdjustments.ListChanged
        If _presenter IsNot Nothing AndAlso Me.grdInventoryAdjustment.DataSource IsNot Nothing Then
            ' Only item edits trigger validation. Adds, removes and resets do not, and nothing is
            ' validated while the grid is detached.
            If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                _presenter.ValidateAdjustment(Me.bsInvAdjustments.List, Me.currentBoundItem)
                Me.grdInventoryAdjustment.RowValid = Me._presenter.isChildValid
            End If
        End If
    End Sub

    Private Sub bsStateThreshold_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsStateThreshold.ListChanged
        If _presenter IsNot Nothing AndAlso Me.grdInventoryAdjustment.DataSource IsNot Nothing Then
            ' Edits to the threshold revalidate the adjustments against it, but they leave the
            ' grid's RowValid unchanged.
            If currentBoundItem IsNot Nothing AndAlso e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                _presenter.ValidateAdjustment(Me.bsInvAdjustments.List, Me.currentBoundItem)
            End If
        End If
    End Sub

#End Region

End Class
