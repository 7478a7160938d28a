' Keeps an editor for state stock receipts and the shipments distributed from each receipt, with a
' navigator over the receipts and a grid over the current receipt's shipments. Two binding sources
' carry the data: bsStockInvShipmentsReceipt walks the receipts held in the presenter's Data, and
' bsStockInvShipments feeds the grid with the shipments of the current receipt. Clicks, grid edits
' and binding-source events all call _presenter.Validate with the current receipt and shipment,
' then copy its result into the navigator's EnableNavigation and presenter.isChildValid into the
' grid's RowValid. The presenter must be injected through the Presenter property before the form
' loads, and BindData must run before editing.
Imports System.ComponentModel
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.StockInventorySummary.Interface
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities
Imports System.Windows.Forms
Imports System.Linq
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Control
Imports System.Collections

<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Friend Class FIStockInventoryShipments
    Implements IStockInventoryShipments

#Region "Class Level Variables / Properties"

    ''' <summary>
    ''' Injected through the Presenter property; every handler that reaches it unguarded assumes it
    ''' is already set.
    ''' </summary>
    Private _presenter As StockInventoryShipmentsPresenter
    ''' <summary>
    ''' False while BindData rebinds the sources and True afterwards; OnEditingControlShowing skips
    ''' validation while it is False.
    ''' </summary>
    Private _dataBind As Boolean = False
    ''' <summary>
    ''' Set True by the add and edit clicks, and reset to False by BindData and by a confirmed
    ''' Remove Row.
    ''' </summary>
    Private _editOrNew As Boolean = False
    ''' <summary>
    ''' Permissions returned by the presenter in BindData; while it is Nothing, SetSecurity denies
    ''' edit, add and delete.
    ''' </summary>
    Private _unitaccess As IUnitAccess
    ''' <summary>
    ''' Clinic ID chosen by onSelectionChangeCommitted when a local agency is picked, and written
    ''' into the row's clinic cell by CellValueChanged; Guid.Empty leaves that cell blank.
    ''' </summary>
    Private _clinicId As Guid = Guid.Empty

#End Region

#Region "Constructors"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.grdDistributionLocalAgencyClinic.AddRowButton = btnAddRow
        ' A form that is not top level can be placed as a child inside another container control.
        Me.TopLevel = False
    End Sub
#End Region

#Region "Overridden methods"

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        ' The presenter is told the view is ready before the base load runs, and the grid style is
        ' applied after it.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        grdDistributionLocalAgencyClinic.SetGridStyle()

    End Sub

    Protected Overrides Sub OnAddNewItemClick()

        MyBase.OnAddNewItemClick()
        txtBeginBoxNumber.Focus()
        FormatGrdInventoryItem()
        ' Remove Row stays disabled for a new receipt until a shipment row is entered or added.
        btnRemoveRow.Enabled = False
        _editOrNew = True

    End Sub

    Protected Overrides Sub OnEditItemClick()

        MyBase.OnEditItemClick()
        txtBeginBoxNumber.Focus()
        NavigatorControl.NavigatorEditIsEnabled = False
        FormatGrdInventoryItem()
        ' Remove Row is enabled only when there is a current shipment whose ReceivedDt is empty or
        ' equal to DateTime.MinValue, so received shipments cannot be removed.
        btnRemoveRow.Enabled = Not (Me.CurrentShipment Is Nothing OrElse (Me.CurrentShipment.ReceivedDt.HasValue AndAlso Me.CurrentShipment.ReceivedDt.Value <> DateTime.MinValue))
        _editOrNew = True

    End Sub

    Protected Overrides Function DeleteItem() As Boolean

        ' The returned value is the user's answer alone, so a confirmed delete with no current
        ' receipt still returns True.
        Dim returnVal As Boolean = _presenter.GetDeleteConfirmation("FI Stock Inventory Shipment record")
        If returnVal Then
            If Not Me.CurrentStock Is Nothing Then
                'If the current item is a new item, do not keep track for the delete
                If Not Me.CurrentStock.isNew Then
                    ' Saved receipts go into the deleted list as well as leaving the main list;
                    ' new ones were never stored, so they are simply dropped.
                    _presenter.Data.cFIStockStateReceiptDeletedList.Add(Me.CurrentStock)
                End If
                _presenter.Data.cFIStockStateReceiptList.Remove(Me.CurrentStock)
                ' The receipt is taken out of both the presenter's list and the binding source, so
                ' the navigator no longer shows it.
                bsStockInvShipmentsReceipt.RemoveCurrent()
                _presenter.ClearErrorMessages()
            End If
        End If

        Return returnVal

    End Function

    Protected Overrides Sub SetSecurity()

        If Not _unitaccess Is Nothing Then
            Me._canEdit = _unitaccess.CanEdit
            Me._canAdd = _unitaccess.CanAdd
            Dim receipt As cFIStockStateReceipt = Me.CurrentStock
            If Not receipt Is Nothing Then
                ' A receipt can only be deleted while it has no shipments; one shipment in its
                ' list is enough to block delete even with CanDelete granted.
                Me._canDelete = _unitaccess.CanDelete AndAlso receipt.cFIStockStateShipmentList.Count = 0
            Else
                Me._canDelete = _unitaccess.CanDelete
            End If
        Else
            Me._canEdit = False
            Me._canAdd = False
            Me._canDelete = False
        End If

        ' The base call runs after the three flags are set, so it always sees the values just
        ' computed.
        MyBase.SetSecurity()

    End Sub

#End Region

#Region "IChildPresenter Related Properties/Methods - Public"

    Public Sub SetCursor(ByVal theCursor As System.Windows.Forms.Cursor) Implements IStockInventoryShipments.SetCursor
        Me.Cursor = theCursor
    End Sub

    Public ReadOnly Property CurrentStock() As cFIStockStateReceipt Implements IStockInventoryShipments.CurrentStock
        Get
            ' BindingSource.Current is Nothing when the list is empty, so callers get Nothing when
            ' there is no receipt.
            Return CType(bsStockInvShipmentsReceipt.Current, cFIStockStateReceipt)
        End Get
    End Property

    Public ReadOnly Property CurrentShipment() As cFIStockStateShipment Implements IStockInventoryShipments.CurrentShipment
        Get
            ' Nothing when the current receipt has no shipment rows.
            Return CType(bsStockInvShipments.Current, cFIStockStateShipment)
        End Get
    End Property

    Public Sub SetFocus() Implements IStockInventoryShipments.SetFocus
        ' Moves focus to txtFocus, away from the grid; btnAddRow_Click calls this before it
        ' validates the row.
        Me.txtFocus.Focus()
    End Sub

    Public Sub PrepareToSave() Implements IStockInventoryShipments.PrepareToSave
        ' The grid stays unbound from bsStockInvShipments until BindData binds it again.
        Me.grdDistributionLocalAgencyClinic.DataSource = Nothing
    End Sub

    Public Sub BindData() Implements IStockInventoryShipments.BindData
        _dataBind = False
        ' The unit name passed here selects the permissions that SetSecurity reads.
        Me._unitaccess = _presenter.Setsecurity("State FI Stock Inventory - Shipments")
        bsStockInvShipmentsReceipt.DataSource = _presenter.Data
        ' The navigator lists receipts by ShortDate and uses RecordedDt as the value of each
        ' entry.
        NavigatorControl.DisplayMember = "ShortDate"
        NavigatorControl.ValueMember = "RecordedDt"
        NavigatorControl.BindingSource = bsStockInvShipmentsReceipt
        bsLocalAgency.DataSource = _presenter.AllLocalAgencies(False)
        bsClinic.DataSource = _presenter.Clinics
        ' Binds the grid again where PrepareToSave detached it.
        grdDistributionLocalAgencyClinic.DataSource = bsStockInvShipments
        ' Set only after all sources are bound, so editing controls shown during binding do not
        ' trigger validation.
        _dataBind = True
        _editOrNew = False

    End Sub

    Public Sub BindData(ByVal guid As Guid) Implements IStockInventoryShipments.BindData

        BindData()
        ' Every receipt with the matching ID moves Position, so the last match wins; with no match
        ' the position stays where BindData left it.
        For i As Integer = 0 To bsStockInvShipmentsReceipt.Count - 1
            If CType(bsStockInvShipmentsReceipt.Item(i), cFIStockStateReceipt).ID = guid Then
                bsStockInvShipmentsReceipt.Position = i
            End If
        Next

    End Sub

    ''' <summary>
    ''' Locks or unlocks the header fields, the grid and both row buttons together, and shows the
    ''' required markers only while the form is editable.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IStockInventoryShipments.MakeReadOnly

        Me.txtBeginBoxNumber.ReadOnly = value
        Me.txtEndBoxNumber.ReadOnly = value
        Me.txtQtyPerBox.ReadOnly = value
        Me.dtmReceivedDate.ReadOnly = value
        Me.txtComments.ReadOnly = value
        Me.grdDistributionLocalAgencyClinic.ReadOnly = value
        Me.btnAddRow.Enabled = Not value
        Me.btnRemoveRow.Enabled = Not value
        Me.extBase.SetRequired(lblBeginBoxNumber, Not value)
        Me.extBase.SetRequired(lblEndBoxNumber, Not value)
        Me.extBase.SetRequired(lblQtyPerBox, Not value)

    End Sub

#End Region

#Region "Grid Event Handlers"

    Private Sub btnAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRow.Click

        SetFocus()

        'Validate the row being added if there is a new row being added
        'We  catch the case where we may have called AddNew on the binding source
        'We need to wait until the data-bound rows have been created and the RowEditing property has been set on the grid.
        'Otherwise we will be validating a new row (thus triggering errors in the UI, even though the 
        'underlying object may not be touched)
        Dim ent As cFIStockStateShipment = Me.CurrentShipment
        ' Validation happens only while a grid row is in edit (RowEditing above -1), so a row just
        ' created by AddNew is not flagged with errors before the user has typed into it.
        If Not ent Is Nothing AndAlso grdDistributionLocalAgencyClinic.RowEditing > -1 Then
            'Update the validity status
            NavigatorControl.EnableNavigation = _presenter.Validate(Me.CurrentStock, ent)
            grdDistributionLocalAgencyClinic.RowValid = _presenter.isChildValid
        End If

        ' RowValid gates the add: an invalid row being edited blocks a second new row.
        If grdDistributionLocalAgencyClinic.RowValid Then
            ' AddNew raises bsStockInvShipments_AddingNew, which creates the shipment for the
            ' current receipt and adds it to that receipt's list.
            bsStockInvShipments.AddNew()

            'Set current cell to first editable cell and begin editing on focus
            grdDistributionLocalAgencyClinic.CurrentCell = grdDistributionLocalAgencyClinic(LAIDDataGridViewComboBoxColumn.Name, grdDistributionLocalAgencyClinic.CurrentRow.Index)
            grdDistributionLocalAgencyClinic.BeginEdit(True)

            FormatGrdInventoryItem()

            SetSecurity()
        End If
    End Sub

    Private Sub grdDistributionLocalAgencyClinic_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdDistributionLocalAgencyClinic.RowEnter

        ' Remove Row is updated only when the inherited _enableValidate flag is on, the row index
        ' is real and the grid's row state is valid.
        If _enableValidate AndAlso Not e.RowIndex < 0 AndAlso grdDistributionLocalAgencyClinic.RowValid Then
            Dim grdRow As cFIStockStateShipment = Me.CurrentShipment
            If Not grdRow Is Nothing Then
                ' The button follows the entered row's read-only state, which
                ' FormatGrdInventoryItem sets from the shipment's received date.
                btnRemoveRow.Enabled = Not (grdDistributionLocalAgencyClinic.Rows(e.RowIndex).ReadOnly OrElse grdDistributionLocalAgencyClinic.ReadOnly)
            End If
        End If
    End Sub

    Private Sub grdDistributionLocalAgencyClinic_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdDistributionLocalAgencyClinic.CellValueChanged

        Dim grdRow As cFIStockStateShipment = Me.CurrentShipment
        ' When the agency changes, the clinic cell takes the ID chosen in
        ' onSelectionChangeCommitted, or Guid.Empty when that agency's clinics are not all
        ' inventory points.
        If Not grdRow Is Nothing AndAlso grdDistributionLocalAgencyClinic.Columns(e.ColumnIndex).Name = Me.LAIDDataGridViewComboBoxColumn.Name Then
            grdDistributionLocalAgencyClinic.Rows(e.RowIndex).Cells(ClnIDDataGridViewTextBoxColumn.Name).Value = _clinicId
        End If

        ' An edit of a shipment's begin or end box refreshes the receipt's box counts.
        If e.RowIndex >= 0 AndAlso (e.ColumnIndex = Me.colBeginBox.Index OrElse e.ColumnIndex = Me.colEnd.Index) Then
            bsStockInvShipmentsReceipt.CurrencyManager.Refresh()
        End If

    End Sub

    Protected Sub onSelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If TypeOf sender Is System.Windows.Forms.ComboBox Then
            Dim cmb As ComboBox = DirectCast(sender, ComboBox)
            ' Looks up, in the list _presenter(True) returns, the agency whose ID equals the
            ' combo's selected value.
            Dim la As IEnumerable(Of cLocalAgency) = (From Item In _presenter(True) Where Item.ID = CType(cmb.SelectedValue, Guid))
            ' Cleared first so that an agency with no clinic to preselect leaves the clinic cell
            ' empty.
            _clinicId = Guid.Empty
            If Not la Is Nothing AndAlso la.Count >= 0 AndAlso Not la(0) Is Nothing Then
                Dim clinics As ClientList(Of cClinicList) = New ClientList(Of cClinicList)()
                ' Keeps only the agency's clinics whose InventoryPointIn is True.
                clinics.AddRange(la(0).cClinicListList.FindAll(Function(item) item.InventoryPointIn = True And item.InventoryPointIn IsNot Nothing))
                ' A clinic is preselected only when every clinic of the agency is an inventory
                ' point; for example 3 of 3 gives the first clinic's ID, while 2 of 3 leaves
                ' Guid.Empty.
                If Not clinics Is Nothing AndAlso clinics.Count > 0 AndAlso clinics.Count = la(0).cClinicListList.Count Then
                    _clinicId = clinics(0).ID
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the grid shows an editing control: it revalidates, then prepares the combo or
    ''' text box for the column being edited.
    ''' </summary>
    Private Sub OnEditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles grdDistributionLocalAgencyClinic.EditingControlShowing

        If _dataBind Then
            'Update the validity status
            NavigatorControl.EnableNavigation = _presenter.Validate(Me.CurrentStock, Me.CurrentShipment)
            grdDistributionLocalAgencyClinic.RowValid = _presenter.isChildValid
        End If

        'set combo box columns
        If TypeOf grdDistributionLocalAgencyClinic.EditingControl Is System.Windows.Forms.ComboBox AndAlso grdDistributionLocalAgencyClinic.CurrentCell.ColumnIndex = Me.LAIDDataGridViewComboBoxColumn.Index Then
            Dim cbo As ComboBox = DirectCast(grdDistributionLocalAgencyClinic.EditingControl, ComboBox)
            cbo.DisplayMember = "LocalAgency_FFID_Name"
            cbo.ValueMember = "ID"
            cbo.DataSource = _presenter(True)
            Dim iRow As Integer = grdDistributionLocalAgencyClinic.CurrentRow.Index
            Dim laid As Guid = grdDistributionLocalAgencyClinic.Rows(iRow).Cells(Me.LAIDDataGridViewComboBoxColumn.Name).Value
            cbo.SelectedValue = laid
            ' The grid reuses its editing combo, so the handler is attached once, and only while
            ' the local agency is edited.
            RemoveHandler cbo.SelectionChangeCommitted, AddressOf onSelectionChangeCommitted
            AddHandler cbo.SelectionChangeCommitted, AddressOf onSelectionChangeCommitted
        End If

        If TypeOf grdDistributionLocalAgencyClinic.EditingControl Is System.Windows.Forms.ComboBox AndAlso grdDistributionLocalAgencyClinic.CurrentCell.ColumnIndex = Me.ClnIDDataGridViewTextBoxColumn.Index Then
            Dim cbo As ComboBox = DirectCast(grdDistributionLocalAgencyClinic.EditingControl, ComboBox)
            ' The agency handler attached while the agency column was edited is detached here, so
            ' a pick of a clinic does not reset _clinicId.
            RemoveHandler cbo.SelectionChangeCommitted, AddressOf onSelectionChangeCommitted
            cbo.DisplayMember = "ClinicFFID_ClinicName"

            cbo.ValueMember = "ID"

            'get the la
            Dim iRow As Integer = grdDistributionLocalAgencyClinic.CurrentRow.Index

            Dim laid As Guid = grdDistributionLocalAgencyClinic.Rows(iRow).Cells(Me.LAIDDataGridViewComboBoxColumn.Name).Value

            ' The agency is looked up by a single "ID" key in the list _presenter(True) returns;
            ' if none is found, the combo's data source is left as it was.
            Dim htLaHash As Hashtable = New Hashtable()
            htLaHash.Add("ID", laid)

            Dim la As cLocalAgency = _presenter(True).FindFirstInTheList(htLaHash)

            If Not la Is Nothing Then
                Dim clinicid As Guid = grdDistributionLocalAgencyClinic.Rows(iRow).Cells(Me.ClnIDDataGridViewTextBoxColumn.Name).Value
                Dim clinics As ClientList(Of cClinicList) = New ClientList(Of cClinicList)()
                ' The clinic choices are the agency's clinics with InventoryPointIn True.
                clinics.AddRange(la.cClinicListList.FindAll(Function(item) item.InventoryPointIn = True And item.InventoryPointIn IsNot Nothing))
                ' When some clinics were filtered out, a blank cClinicList is put first so the
                ' user can leave the clinic empty; for example 3 of 4 clinics qualifying gives a
                ' blank entry plus those 3.
                If Not clinics.Count = la.cClinicListList.Count Then
                    clinics.Insert(0, New cClinicList())
                End If
                ' When every clinic qualifies and the cell holds Guid.Empty, the first clinic is
                ' preselected; with 4 of 4 the first of the 4 is chosen.
                If clinics.Count = la.cClinicListList.Count AndAlso clinicid = Guid.Empty Then
                    clinicid = clinics(0).ID
                End If
                cbo.DataSource = clinics
                cbo.SelectedValue = clinicid
            End If
        End If

        'if the current cell is a box number column, 
        'enable box number validation
        If TypeOf grdDistributionLocalAgencyClinic.EditingControl Is System.Windows.Forms.TextBox AndAlso _
          grdDistributionLocalAgencyClinic.CurrentCell.ColumnIndex = Me.colBeginBox.Index Then
            ' The Begin, End and Box Qnty editing text boxes accept numbers only.
            extBase.SetValueType(CType(grdDistributionLocalAgencyClinic.EditingControl, TextBox), AcceptedType.NumericType)
        End If

        If TypeOf grdDistributionLocalAgencyClinic.EditingControl Is System.Windows.Forms.TextBox AndAlso _
         grdDistributionLocalAgencyClinic.CurrentCell.ColumnIndex = Me.colEnd.Index Then
            extBase.SetValueType(CType(grdDistributionLocalAgencyClinic.EditingControl, TextBox), AcceptedType.NumericType)
        End If

        If TypeOf grdDistributionLocalAgencyClinic.EditingControl Is System.Windows.Forms.TextBox AndAlso _
         grdDistributionLocalAgencyClinic.CurrentCell.ColumnIndex = Me.ColBoxQnty.Index Then
            extBase.SetValueType(CType(grdDistributionLocalAgencyClinic.EditingControl, TextBox), AcceptedType.NumericType)
        End If

    End Sub

    Private Sub btnRemoveRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveRow.Click

        ' Nothing changes unless the user confirms; on cancel the focus goes back to the grid.
        Dim returnVal As Boolean = _presenter.GetDeleteConfirmation("FI Stock Inventory Shipment Distribution record")

        If returnVal Then

            Dim currentReceipt As cFIStockStateReceipt = Me.CurrentStock

            Dim grdRow As cFIStockStateShipment = Me.CurrentShipment
            ' Only a shipment with no received date, or one equal to DateTime.MinValue, is
            ' removed; the box count below is recomputed in either case.
            If grdRow Is Nothing OrElse grdRow.ReceivedDt.HasValue = False OrElse grdRow.ReceivedDt.Value = DateTime.MinValue Then

                If Not grdRow Is Nothing Then
                    'If the current item is a new item, do not keep track for the delete
                    If Not grdRow.isNew Then currentReceipt.cFIStockStateShipmentDeletedList.Add(grdRow)
                    ' The row leaves the binding source first and then the receipt's list, so the
                    ' grid no longer holds it when the rows are summed below.
                    bsStockInvShipments.RemoveCurrent()
                    currentReceipt.cFIStockStateShipmentList.Remove(grdRow)
                End If

                'Iterate each Quantity Not Shipped from grid and sum it up, grid already excluded deleted row
                Dim returnSum As Integer = 0

                If Me.grdDistributionLocalAgencyClinic.RowCount >= 0 Then

                    For Each aRow As DataGridViewRow In grdDistributionLocalAgencyClinic.Rows

                        'Caculate the total number of boxes in shipments grid as Qnty
                        Dim beginValue As String = aRow.Cells(Me.colBeginBox.Name).Value
                        Dim endValue As String = aRow.Cells(Me.colEnd.Name).Value
                        Dim beginNumber As Integer = 0
                        Dim endNumber As Integer = 0
                        ' An empty Begin cell counts as 0.
                        If Not String.IsNullOrEmpty(beginValue) Then beginNumber = Convert.ToInt32(beginValue)
                        If Not String.IsNullOrEmpty(endValue) Then endNumber = Convert.ToInt32(endValue)

                        ' Rows with an empty or zero End are skipped; any other row adds End minus
                        ' Begin plus one boxes, e.g. 101 to 110 adds 10, and 120 to 124 adds 5.
                        If endNumber <> 0 Then
                            returnSum = returnSum + (endNumber - beginNumber) + 1
                        End If

                    Next

                    'Update Quantity not Shipped
                    currentReceipt.BoxQtyNotShipped = currentReceipt.BoxQty - returnSum
                    ' With a BoxQty of 50 and the two rows above, BoxQtyNotShipped becomes 50 - 15
                    ' = 35; ResetBindings lets the receipt's bound controls show the new value.
                    bsStockInvShipmentsReceipt.ResetBindings(False)
                    ' The receipt is validated without a shipment, and RowValid is forced True so
                    ' that Add Row works again.
                    NavigatorControl.EnableNavigation = _presenter.Validate(Me.CurrentStock, Nothing)

                    grdDistributionLocalAgencyClinic.RowValid = True
                    ' The shipment count may have dropped to zero, which can enable Delete for the
                    ' receipt again.
                    SetSecurity()

                End If

            End If

            FormatGrdInventoryItem()

            Dim ent As cFIStockStateShipment = Me.CurrentShipment

            ' Same rule as in OnEditItemClick, now applied to whichever shipment became current
            ' after the removal.
            btnRemoveRow.Enabled = Not (ent Is Nothing OrElse (ent.ReceivedDt.HasValue AndAlso ent.ReceivedDt.Value <> DateTime.MinValue))
            _editOrNew = False
        Else
            grdDistributionLocalAgencyClinic.Focus()
        End If

    End Sub

#End Region

#Region "BindingSource Event Handlers"

    Private Sub OnAddingNew(ByVal sender As Object, ByVal e As AddingNewEventArgs) Handles bsStockInvShipmentsReceipt.AddingNew

        ' The presenter builds the new receipt, and it is also put into Data's receipt list so
        ' DeleteItem and saving can find it.
        e.NewObject = _presenter.CreateFIStockInvReceipt()
        _presenter.Data.cFIStockStateReceiptList.Add(CType(e.NewObject, cFIStockStateReceipt))
        txtBeginBoxNumber.Focus()

    End Sub

    Private Sub bsStockInvShipments_AddingNew(ByVal sender As Object, ByVal e As AddingNewEventArgs) Handles bsStockInvShipments.AddingNew

        Dim iParent As cFIStockStateReceipt = Me.CurrentStock
        ' Requires a current receipt: the new shipment is created with the receipt's ID and
        ' appended to that receipt's shipment list.
        e.NewObject = _presenter.CreateFIStockInvShipments(iParent.ID)
        iParent.cFIStockStateShipmentList.Add(CType(e.NewObject, cFIStockStateShipment))

    End Sub

    Private Sub bsStockInvShipmentsReceipt_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsStockInvShipmentsReceipt.CurrentChanged

        Dim iReceipt As cFIStockStateReceipt = Me.CurrentStock

        ' Only a newly added receipt is revalidated when it becomes current; existing receipts
        ' keep their state.
        If Not _presenter Is Nothing AndAlso _enableValidate Then
            If Not iReceipt Is Nothing AndAlso iReceipt.isNew Then
                'update the validity status
                NavigatorControl.EnableNavigation = _presenter.Validate(iReceipt, Me.CurrentShipment)
                grdDistributionLocalAgencyClinic.RowValid = _presenter.isChildValid
            End If
        End If

    End Sub

    Private Sub bsStockInvShipmentsReceipt_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs) Handles bsStockInvShipmentsReceipt.ListChanged

        If Not _presenter Is Nothing AndAlso _enableValidate Then
            ' Only edits to a receipt's values revalidate; adding, removing or resetting the list
            ' does not.
            If e.ListChangedType = ListChangedType.ItemChanged Then
                NavigatorControl.EnableNavigation = _presenter.Validate(Me.CurrentStock, Me.CurrentShipment)
            End If
        End If

    End Sub

    Private Sub bsStockInvShipmentsReceipt_PositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsStockInvShipmentsReceipt.PositionChanged

        ' Delete permission depends on the current receipt's shipment count, so it is recomputed
        ' on every move of the navigator.
        SetSecurity()

    End Sub

    Private Sub bsStockInvShipments_CurrentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsStockInvShipments.CurrentChanged

        If Not _presenter Is Nothing AndAlso _enableValidate Then

            Dim iChild As cFIStockStateShipment = Me.CurrentShipment

            ' A new shipment is validated here only when no row is in edit; during an edit
            ' btnAddRow_Click and OnEditingControlShowing validate instead.
            If Not iChild Is Nothing AndAlso iChild.isNew AndAlso grdDistributionLocalAgencyClinic.RowEditing <= -1 Then
                'update the validity status
                NavigatorControl.EnableNavigation = _presenter.Validate(Me.CurrentStock, iChild)
                grdDistributionLocalAgencyClinic.RowValid = _presenter.isChildValid
                'non-smart way to make the view refreshed properly.
                FormatGrdInventoryItem(True)
            End If

        End If

    End Sub


    Private Sub bsStockInvShipments_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs) Handles bsStockInvShipments.ListChanged

        If Not _presenter Is Nothing AndAlso _enableValidate Then
            ' Only value changes of a shipment revalidate and reformat the grid; add, delete and
            ' reset events do not.
            If e.ListChangedType = ListChangedType.ItemChanged Then
                'update the validity status
                NavigatorControl.EnableNavigation = _presenter.Validate(Me.CurrentStock, Me.CurrentShipment)
                grdDistributionLocalAgencyClinic.RowValid = _presenter.isChildValid
                'non-smart way to make the view refreshed properly.
                FormatGrdInventoryItem(True)
            End If
        End If

    End Sub

    Private Sub bsStockInvShipments_PositionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles bsStockInvShipments.PositionChanged

        Dim ent As cFIStockStateShipment = Me.CurrentShipment
        If Not ent Is Nothing Then
            ' A received date later than DateTime.MinValue disables Remove Row. It is also disabled
            ' while the grid is read-only or while a row other than the current position is being
            ' edited.
            btnRemoveRow.Enabled = Not ((ent.ReceivedDt.HasValue AndAlso ent.ReceivedDt.Value > DateTime.MinValue) OrElse Me.grdDistributionLocalAgencyClinic.ReadOnly OrElse _
                                        (Me.grdDistributionLocalAgencyClinic.RowEditing <> -1 AndAlso Me.grdDistributionLocalAgencyClinic.RowEditing <> Me.bsStockInvShipments.Position))
        End If

    End Sub

#End Region

#Region "Populate Grid Methods"

    ''' <summary>
    ''' Sets the agency column to show LocalAgency_FFID_Name, store ID and list
    ''' AllLocalAgencies(False).
    ''' </summary>
    Private Sub BindLocalAgency()
        'populate the local agency combo
        LAIDDataGridViewComboBoxColumn.DisplayMember = "LocalAgency_FFID_Name"
        LAIDDataGridViewComboBoxColumn.ValueMember = "ID"
        LAIDDataGridViewComboBoxColumn.DataSource = _presenter.AllLocalAgencies(False)
    End Sub

    ''' <summary>
    ''' Sets the clinic column to show ClinicFFID_ClinicName, store ID and list the presenter's
    ''' Clinics.
    ''' </summary>
    Private Sub BindClinics()
        ClnIDDataGridViewTextBoxColumn.DisplayMember = "ClinicFFID_ClinicName"
        ClnIDDataGridViewTextBoxColumn.ValueMember = "ID"
        ClnIDDataGridViewTextBoxColumn.DataSource = _presenter.Clinics
    End Sub

    ''' <summary>
    ''' Only runs when the grid has rows; it locks the computed columns and then sets each row's
    ''' read-only state from its shipment.
    ''' </summary>
    Private Sub FormatGrdInventoryItem(ByVal ignoreTheRowInEditing As Boolean)

        'set the box quantity, receipt and user columns to readonly
        If Me.grdDistributionLocalAgencyClinic.Rows.Count > 0 Then
            ' Box Qnty through Verify By are locked.
            For i As Integer = Me.ColBoxQnty.Index To Me.colVerifyBy.Index
                grdDistributionLocalAgencyClinic.Columns.Item(i).ReadOnly = True
            Next
            For Each row As DataGridViewRow In grdDistributionLocalAgencyClinic.Rows
                'check if the row is the current row, if it is, ignore it.
                If ignoreTheRowInEditing = False OrElse row.Index <> Me.grdDistributionLocalAgencyClinic.CurrentRow.Index Then
                    ' Grid row N is matched to item N of the current receipt's
                    ' cFilteredStockStateShipmentList, so both must hold the same shipments in the
                    ' same order.
                    Dim shipment As cFIStockStateShipment = Me.CurrentStock.cFilteredStockStateShipmentList(row.Index)
                    ' A shipment with a received date after DateTime.MinValue is locked; an empty
                    ' date or DateTime.MinValue leaves the row editable.
                    row.ReadOnly = shipment.ReceivedDt.HasValue AndAlso shipment.ReceivedDt.Value > DateTime.MinValue
                End If
            Next
        End If

    End Sub

    Private Sub FormatGrdInventoryItem()
        'overload method provided to allow called by both event handlers and RefreshView methods
        FormatGrdInventoryItem(False)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Marked CreateNew for ObjectBuilder injection; the setter also gives the presenter a
    ''' reference back to this view, which it must have before OnLoad calls OnViewReady.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As StockInventoryShipmentsPresenter
        Set(ByVal Value As StockInventoryShipmentsPresenter)
            _presenter = Value
            _presenter.View = Me
        End Set
    End Property

#End Region

End Class
