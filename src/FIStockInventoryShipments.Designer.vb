Imports TALMEBEX.Infrastructure.Control
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FIStockInventoryShipments
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Navigator_Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblBeginBoxNumber = New System.Windows.Forms.Label()
        Me.txtBeginBoxNumber = New System.Windows.Forms.TextBox()
        Me.bsStockInvShipmentsReceipt = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtEndBoxNumber = New System.Windows.Forms.TextBox()
        Me.lblEndBoxNumber = New System.Windows.Forms.Label()
        Me.lblQtyOfBoxes = New System.Windows.Forms.Label()
        Me.lblQtyOfBoxesValue = New System.Windows.Forms.Label()
        Me.lblQtyNotShippedValue = New System.Windows.Forms.Label()
        Me.bsStockInvShipments = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblQtyNotShipped = New System.Windows.Forms.Label()
        Me.lblQtyPerBox = New System.Windows.Forms.Label()
        Me.lblReceivedDate = New System.Windows.Forms.Label()
        Me.dtmReceivedDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.grdDistributionLocalAgencyClinic = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.LAIDDataGridViewComboBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.bsLocalAgency = New System.Windows.Forms.BindingSource(Me.components)
        Me.ClnIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.bsClinic = New System.Windows.Forms.BindingSource(Me.components)
        Me.ShippedDtDataGridViewTextBoxColumn = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.colBeginBox = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColBoxQnty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColReceivedDt = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.colBoxReceived = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBoxNotReceived = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUpdatedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVerifyBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblDistributionLocalAgencyClinic = New System.Windows.Forms.Label()
        Me.btnAddRow = New System.Windows.Forms.Button()
        Me.btnRemoveRow = New System.Windows.Forms.Button()
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender()
        Me.lblQntyOfBoxes = New System.Windows.Forms.Label()
        Me.lblQntyNotShipped = New System.Windows.Forms.Label()
        Me.txtQtyPerBox = New System.Windows.Forms.TextBox()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        CType(Me.bsStockInvShipmentsReceipt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsStockInvShipments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdDistributionLocalAgencyClinic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocalAgency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsClinic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'baseNavigatorUserControl
        '
        Me.baseNavigatorUserControl.MinimumSize = New System.Drawing.Size(796, 25)
        Me.baseNavigatorUserControl.NavigatorAddIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorAddIsUsed = True
        Me.baseNavigatorUserControl.NavigatorDeleteIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorDeleteIsUsed = True
        Me.baseNavigatorUserControl.NavigatorEditIsEnabled = False
        Me.baseNavigatorUserControl.NavigatorEditIsUsed = True
        Me.baseNavigatorUserControl.NavigatorLabelText = "Record Date"
        Me.baseNavigatorUserControl.PenVisible = True
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "ModifiedDt", True))
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "ModifiedUser", True))
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.StringType)
        '
        'lblBeginBoxNumber
        '
        Me.lblBeginBoxNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBeginBoxNumber.Location = New System.Drawing.Point(202, 61)
        Me.lblBeginBoxNumber.Name = "lblBeginBoxNumber"
        Me.extBase.SetRequired(Me.lblBeginBoxNumber, False)
        Me.lblBeginBoxNumber.Size = New System.Drawing.Size(103, 13)
        Me.lblBeginBoxNumber.TabIndex = 3
        Me.lblBeginBoxNumber.Text = "Begin Box Number"
        Me.lblBeginBoxNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBeginBoxNumber
        '
        Me.extBase.SetCanBeNegative(Me.txtBeginBoxNumber, False)
        Me.txtBeginBoxNumber.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "BeginBoxNr", True))
        Me.extBase.SetIntegerLength(Me.txtBeginBoxNumber, CType(0, Byte))
        Me.txtBeginBoxNumber.Location = New System.Drawing.Point(307, 59)
        Me.txtBeginBoxNumber.MaxLength = 8
        Me.txtBeginBoxNumber.Name = "txtBeginBoxNumber"
        Me.txtBeginBoxNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtBeginBoxNumber.TabIndex = 1
        Me.extBase.SetValueType(Me.txtBeginBoxNumber, TALMEBEX.Infrastructure.Control.AcceptedType.NumericType)
        '
        'bsStockInvShipmentsReceipt
        '
        Me.bsStockInvShipmentsReceipt.DataMember = "cFilteredReceiptList"
        Me.bsStockInvShipmentsReceipt.DataSource = New TALMEBEX.StockInventorySummary.Interface.BusinessEntities.cStateFIDatasetEntity()
        '
        'txtEndBoxNumber
        '
        Me.extBase.SetCanBeNegative(Me.txtEndBoxNumber, False)
        Me.txtEndBoxNumber.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "EndBoxNr", True))
        Me.extBase.SetIntegerLength(Me.txtEndBoxNumber, CType(0, Byte))
        Me.txtEndBoxNumber.Location = New System.Drawing.Point(307, 82)
        Me.txtEndBoxNumber.MaxLength = 8
        Me.txtEndBoxNumber.Name = "txtEndBoxNumber"
        Me.txtEndBoxNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtEndBoxNumber.TabIndex = 2
        Me.extBase.SetValueType(Me.txtEndBoxNumber, TALMEBEX.Infrastructure.Control.AcceptedType.NumericType)
        '
        'lblEndBoxNumber
        '
        Me.lblEndBoxNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEndBoxNumber.Location = New System.Drawing.Point(200, 85)
        Me.lblEndBoxNumber.Name = "lblEndBoxNumber"
        Me.extBase.SetRequired(Me.lblEndBoxNumber, False)
        Me.lblEndBoxNumber.Size = New System.Drawing.Size(113, 13)
        Me.lblEndBoxNumber.TabIndex = 5
        Me.lblEndBoxNumber.Text = "End Box Number"
        Me.lblEndBoxNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQtyOfBoxes
        '
        Me.lblQtyOfBoxes.Location = New System.Drawing.Point(202, 108)
        Me.lblQtyOfBoxes.Name = "lblQtyOfBoxes"
        Me.extBase.SetRequired(Me.lblQtyOfBoxes, False)
        Me.lblQtyOfBoxes.Size = New System.Drawing.Size(98, 13)
        Me.lblQtyOfBoxes.TabIndex = 7
        Me.lblQtyOfBoxes.Text = "Quantity of Boxes:"
        Me.lblQtyOfBoxes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQtyOfBoxesValue
        '
        Me.lblQtyOfBoxesValue.AutoSize = True
        Me.lblQtyOfBoxesValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "BoxQty", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "#,###,##0"))
        Me.lblQtyOfBoxesValue.Location = New System.Drawing.Point(305, 108)
        Me.lblQtyOfBoxesValue.Name = "lblQtyOfBoxesValue"
        Me.extBase.SetRequired(Me.lblQtyOfBoxesValue, False)
        Me.lblQtyOfBoxesValue.Size = New System.Drawing.Size(38, 13)
        Me.lblQtyOfBoxesValue.TabIndex = 3
        Me.lblQtyOfBoxesValue.Text = ""
        '
        'lblQtyNotShippedValue
        '
        Me.lblQtyNotShippedValue.AutoSize = True
        Me.lblQtyNotShippedValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "BoxQtyNotShipped", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "#,###,##0"))
        Me.lblQtyNotShippedValue.Location = New System.Drawing.Point(307, 131)
        Me.lblQtyNotShippedValue.Name = "lblQtyNotShippedValue"
        Me.extBase.SetRequired(Me.lblQtyNotShippedValue, False)
        Me.lblQtyNotShippedValue.Size = New System.Drawing.Size(0, 13)
        Me.lblQtyNotShippedValue.TabIndex = 4
        '
        'bsStockInvShipments
        '
        Me.bsStockInvShipments.DataSource = Me.bsStockInvShipmentsReceipt
        Me.bsStockInvShipments.DataMember = "cFilteredStockStateShipmentList"
        '
        'lblQtyNotShipped
        '
        Me.lblQtyNotShipped.Location = New System.Drawing.Point(186, 131)
        Me.lblQtyNotShipped.Name = "lblQtyNotShipped"
        Me.extBase.SetRequired(Me.lblQtyNotShipped, False)
        Me.lblQtyNotShipped.Size = New System.Drawing.Size(114, 13)
        Me.lblQtyNotShipped.TabIndex = 9
        Me.lblQtyNotShipped.Text = "Quantity Not Shipped:"
        Me.lblQtyNotShipped.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQtyPerBox
        '
        Me.lblQtyPerBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQtyPerBox.Location = New System.Drawing.Point(204, 153)
        Me.lblQtyPerBox.Name = "lblQtyPerBox"
        Me.extBase.SetRequired(Me.lblQtyPerBox, False)
        Me.lblQtyPerBox.Size = New System.Drawing.Size(99, 13)
        Me.lblQtyPerBox.TabIndex = 11
        Me.lblQtyPerBox.Text = "Quantity per Box"
        Me.lblQtyPerBox.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReceivedDate
        '
        Me.lblReceivedDate.Location = New System.Drawing.Point(209, 176)
        Me.lblReceivedDate.Name = "lblReceivedDate"
        Me.extBase.SetRequired(Me.lblReceivedDate, False)
        Me.lblReceivedDate.Size = New System.Drawing.Size(100, 13)
        Me.lblReceivedDate.TabIndex = 13
        Me.lblReceivedDate.Text = "Received Date"
        Me.lblReceivedDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtmReceivedDate
        '
        Me.dtmReceivedDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.NullableOffset
        Me.dtmReceivedDate.CalendarForeColor = System.Drawing.Color.Black
        Me.dtmReceivedDate.CalendarMonthBackground = System.Drawing.Color.FloralWhite
        Me.dtmReceivedDate.CanBeNull = True
        Me.dtmReceivedDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmReceivedDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("NullableOffset", Me.bsStockInvShipmentsReceipt, "ReceivedDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmReceivedDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.FutureOnly
        Me.dtmReceivedDate.IncompleteDate = False
        Me.dtmReceivedDate.Location = New System.Drawing.Point(307, 173)
        Me.dtmReceivedDate.Name = "dtmReceivedDate"
        Me.dtmReceivedDate.ReadOnly = False
        Me.dtmReceivedDate.Size = New System.Drawing.Size(100, 20)
        Me.dtmReceivedDate.SuppressValidation = False
        Me.dtmReceivedDate.TabIndex = 4
        Me.dtmReceivedDate.UseUTC = False
        Me.dtmReceivedDate.UsingShortDate = False
        Me.dtmReceivedDate.Value = New Date(CType(0, Long))
        '
        'lblComments
        '
        Me.lblComments.Location = New System.Drawing.Point(240, 203)
        Me.lblComments.Name = "lblComments"
        Me.extBase.SetRequired(Me.lblComments, False)
        Me.lblComments.Size = New System.Drawing.Size(57, 13)
        Me.lblComments.TabIndex = 15
        Me.lblComments.Text = "Comments"
        Me.lblComments.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtComments
        '
        Me.extBase.SetCanBeNegative(Me.txtComments, False)
        Me.txtComments.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "Comments", True))
        Me.extBase.SetIntegerLength(Me.txtComments, CType(0, Byte))
        Me.txtComments.Location = New System.Drawing.Point(307, 200)
        Me.txtComments.MaxLength = 300
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtComments.Size = New System.Drawing.Size(317, 63)
        Me.txtComments.TabIndex = 5
        Me.extBase.SetValueType(Me.txtComments, TALMEBEX.Infrastructure.Control.AcceptedType.StringType)
        '
        'grdDistributionLocalAgencyClinic
        '
        Me.grdDistributionLocalAgencyClinic.AddRowButton = Nothing
        Me.grdDistributionLocalAgencyClinic.AllowUserToAddRows = False
        Me.grdDistributionLocalAgencyClinic.AllowUserToDeleteRows = False
        Me.grdDistributionLocalAgencyClinic.AllowUserToResizeColumns = False
        Me.grdDistributionLocalAgencyClinic.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdDistributionLocalAgencyClinic.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdDistributionLocalAgencyClinic.AutoGenerateColumns = False
        Me.grdDistributionLocalAgencyClinic.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdDistributionLocalAgencyClinic.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdDistributionLocalAgencyClinic.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdDistributionLocalAgencyClinic.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdDistributionLocalAgencyClinic.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LAIDDataGridViewComboBoxColumn, Me.ClnIDDataGridViewTextBoxColumn, Me.ShippedDtDataGridViewTextBoxColumn, Me.colBeginBox, Me.colEnd, Me.ColBoxQnty, Me.ColReceivedDt, Me.colBoxReceived, Me.colBoxNotReceived, Me.colUpdatedBy, Me.colVerifyBy})
        Me.grdDistributionLocalAgencyClinic.DataSource = Me.bsStockInvShipments
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdDistributionLocalAgencyClinic.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdDistributionLocalAgencyClinic.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdDistributionLocalAgencyClinic.EnableHeadersVisualStyles = False
        Me.grdDistributionLocalAgencyClinic.GridColor = System.Drawing.SystemColors.Control
        Me.grdDistributionLocalAgencyClinic.Location = New System.Drawing.Point(4, 288)
        Me.grdDistributionLocalAgencyClinic.MultiSelect = False
        Me.grdDistributionLocalAgencyClinic.Name = "grdDistributionLocalAgencyClinic"
        Me.grdDistributionLocalAgencyClinic.RemoveRowButton = Nothing
        Me.grdDistributionLocalAgencyClinic.RowEditing = -1
        Me.grdDistributionLocalAgencyClinic.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdDistributionLocalAgencyClinic.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdDistributionLocalAgencyClinic.RowHeadersWidth = 21
        Me.grdDistributionLocalAgencyClinic.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdDistributionLocalAgencyClinic.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdDistributionLocalAgencyClinic.RowValid = True
        Me.grdDistributionLocalAgencyClinic.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdDistributionLocalAgencyClinic.Size = New System.Drawing.Size(766, 156)
        Me.grdDistributionLocalAgencyClinic.TabIndex = 8
        '
        'LAIDDataGridViewComboBoxColumn
        '
        Me.LAIDDataGridViewComboBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.LAIDDataGridViewComboBoxColumn.DataPropertyName = "LA_ID"
        Me.LAIDDataGridViewComboBoxColumn.DataSource = Me.bsLocalAgency
        Me.LAIDDataGridViewComboBoxColumn.DisplayMember = "LocalAgency_FFID_Name"
        Me.LAIDDataGridViewComboBoxColumn.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.LAIDDataGridViewComboBoxColumn.FillWeight = 35.17766!
        Me.LAIDDataGridViewComboBoxColumn.Frozen = True
        Me.LAIDDataGridViewComboBoxColumn.HeaderText = "LA"
        Me.LAIDDataGridViewComboBoxColumn.Name = "LAIDDataGridViewComboBoxColumn"
        Me.LAIDDataGridViewComboBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LAIDDataGridViewComboBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.LAIDDataGridViewComboBoxColumn.ValueMember = "ID"
        Me.LAIDDataGridViewComboBoxColumn.Width = 130
        '
        'bsLocalAgency
        '
        Me.bsLocalAgency.DataMember = "cLocalAgencyList"
        Me.bsLocalAgency.DataSource = GetType(TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities.cLocalAgenciesEntity)
        '
        'ClnIDDataGridViewTextBoxColumn
        '
        Me.ClnIDDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ClnIDDataGridViewTextBoxColumn.DataPropertyName = "Cln_ID"
        Me.ClnIDDataGridViewTextBoxColumn.DataSource = Me.bsClinic
        Me.ClnIDDataGridViewTextBoxColumn.DisplayMember = "ClinicFFID_ClinicName"
        Me.ClnIDDataGridViewTextBoxColumn.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.ClnIDDataGridViewTextBoxColumn.FillWeight = 4.995009!
        Me.ClnIDDataGridViewTextBoxColumn.HeaderText = "Clinic"
        Me.ClnIDDataGridViewTextBoxColumn.Name = "ClnIDDataGridViewTextBoxColumn"
        Me.ClnIDDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ClnIDDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ClnIDDataGridViewTextBoxColumn.ValueMember = "ID"
        Me.ClnIDDataGridViewTextBoxColumn.Width = 130
        '
        'bsClinic
        '
        Me.bsClinic.DataMember = "cClinicListList"
        Me.bsClinic.DataSource = Me.bsLocalAgency
        '
        'ShippedDtDataGridViewTextBoxColumn
        '
        Me.ShippedDtDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ShippedDtDataGridViewTextBoxColumn.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.NullableOffset
        Me.ShippedDtDataGridViewTextBoxColumn.CustomFormat = "MM/dd/yyyy"
        Me.ShippedDtDataGridViewTextBoxColumn.DataPropertyName = "ShippedDt"
        Me.ShippedDtDataGridViewTextBoxColumn.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.FutureOnly
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = " "
        Me.ShippedDtDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.ShippedDtDataGridViewTextBoxColumn.FillWeight = 3.647631!
        Me.ShippedDtDataGridViewTextBoxColumn.HeaderText = "Dist Date"
        Me.ShippedDtDataGridViewTextBoxColumn.Name = "ShippedDtDataGridViewTextBoxColumn"
        Me.ShippedDtDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ShippedDtDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ShippedDtDataGridViewTextBoxColumn.UseUTC = False
        Me.ShippedDtDataGridViewTextBoxColumn.Width = 85
        '
        'colBeginBox
        '
        Me.colBeginBox.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colBeginBox.DataPropertyName = "BeginBoxNr"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colBeginBox.DefaultCellStyle = DataGridViewCellStyle7
        Me.colBeginBox.FillWeight = 2.597385!
        Me.colBeginBox.HeaderText = "Begin"
        Me.colBeginBox.MaxInputLength = 8
        Me.colBeginBox.Name = "colBeginBox"
        Me.colBeginBox.Width = 70
        '
        'colEnd
        '
        Me.colEnd.DataPropertyName = "EndBoxNr"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colEnd.DefaultCellStyle = DataGridViewCellStyle8
        Me.colEnd.HeaderText = "End"
        Me.colEnd.MaxInputLength = 8
        Me.colEnd.Name = "colEnd"
        Me.colEnd.Width = 70
        '
        'ColBoxQnty
        '
        Me.ColBoxQnty.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColBoxQnty.DataPropertyName = "BoxQnty"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ColBoxQnty.DefaultCellStyle = DataGridViewCellStyle9
        Me.ColBoxQnty.FillWeight = 3.169571!
        Me.ColBoxQnty.HeaderText = "Box Qnty"
        Me.ColBoxQnty.MaxInputLength = 4
        Me.ColBoxQnty.Name = "ColBoxQnty"
        Me.ColBoxQnty.ReadOnly = True
        Me.ColBoxQnty.Width = 80
        '
        'ColReceivedDt
        '
        Me.ColReceivedDt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColReceivedDt.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.NullableOffset
        Me.ColReceivedDt.CanBeNull = True
        Me.ColReceivedDt.CustomFormat = "MM/dd/yyyy"
        Me.ColReceivedDt.DataPropertyName = "ReceivedDt"
        Me.ColReceivedDt.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.FutureOnly
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ColReceivedDt.DefaultCellStyle = DataGridViewCellStyle10
        Me.ColReceivedDt.FillWeight = 4.265404!
        Me.ColReceivedDt.HeaderText = "Rec'd Date"
        Me.ColReceivedDt.Name = "ColReceivedDt"
        Me.ColReceivedDt.ReadOnly = True
        Me.ColReceivedDt.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColReceivedDt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColReceivedDt.UseUTC = False
        Me.ColReceivedDt.Width = 80
        '
        'colBoxReceived
        '
        Me.colBoxReceived.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colBoxReceived.DataPropertyName = "BoxesReceivedNr"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colBoxReceived.DefaultCellStyle = DataGridViewCellStyle11
        Me.colBoxReceived.FillWeight = 2.597385!
        Me.colBoxReceived.HeaderText = "Rec'd"
        Me.colBoxReceived.Name = "colBoxReceived"
        Me.colBoxReceived.ReadOnly = True
        Me.colBoxReceived.Width = 70
        '
        'colBoxNotReceived
        '
        Me.colBoxNotReceived.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colBoxNotReceived.DataPropertyName = "BoxesNotReceivedNr"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colBoxNotReceived.DefaultCellStyle = DataGridViewCellStyle12
        Me.colBoxNotReceived.FillWeight = 3.913413!
        Me.colBoxNotReceived.HeaderText = "Not Rec'd"
        Me.colBoxNotReceived.Name = "colBoxNotReceived"
        Me.colBoxNotReceived.ReadOnly = True
        Me.colBoxNotReceived.Width = 80
        '
        'colUpdatedBy
        '
        Me.colUpdatedBy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colUpdatedBy.DataPropertyName = "UpdateUserName"
        Me.colUpdatedBy.FillWeight = 3.741757!
        Me.colUpdatedBy.HeaderText = "Update By"
        Me.colUpdatedBy.Name = "colUpdatedBy"
        Me.colUpdatedBy.ReadOnly = True
        '
        'colVerifyBy
        '
        Me.colVerifyBy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colVerifyBy.DataPropertyName = "VerifyUserName"
        Me.colVerifyBy.FillWeight = 3.169571!
        Me.colVerifyBy.HeaderText = "Verify By"
        Me.colVerifyBy.MinimumWidth = 100
        Me.colVerifyBy.Name = "colVerifyBy"
        Me.colVerifyBy.ReadOnly = True
        '
        'lblDistributionLocalAgencyClinic
        '
        Me.lblDistributionLocalAgencyClinic.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblDistributionLocalAgencyClinic.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDistributionLocalAgencyClinic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDistributionLocalAgencyClinic.Location = New System.Drawing.Point(4, 276)
        Me.lblDistributionLocalAgencyClinic.Name = "lblDistributionLocalAgencyClinic"
        Me.extBase.SetRequired(Me.lblDistributionLocalAgencyClinic, False)
        Me.lblDistributionLocalAgencyClinic.Size = New System.Drawing.Size(766, 13)
        Me.lblDistributionLocalAgencyClinic.TabIndex = 18
        Me.lblDistributionLocalAgencyClinic.Text = "Distribution to Local Agency or Clinic"
        '
        'btnAddRow
        '
        Me.btnAddRow.Location = New System.Drawing.Point(12, 224)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(83, 23)
        Me.btnAddRow.TabIndex = 6
        Me.btnAddRow.Text = "&Add Row"
        Me.btnAddRow.UseVisualStyleBackColor = True
        '
        'btnRemoveRow
        '
        Me.btnRemoveRow.Location = New System.Drawing.Point(12, 250)
        Me.btnRemoveRow.Name = "btnRemoveRow"
        Me.btnRemoveRow.Size = New System.Drawing.Size(83, 23)
        Me.btnRemoveRow.TabIndex = 7
        Me.btnRemoveRow.Text = "&Remove Row"
        Me.btnRemoveRow.UseVisualStyleBackColor = True
        '
        'lblQntyOfBoxes
        '
        Me.lblQntyOfBoxes.AutoSize = True
        Me.lblQntyOfBoxes.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "BoxQty", True))
        Me.lblQntyOfBoxes.Location = New System.Drawing.Point(307, 108)
        Me.lblQntyOfBoxes.Name = "lblQntyOfBoxes"
        Me.extBase.SetRequired(Me.lblQntyOfBoxes, False)
        Me.lblQntyOfBoxes.Size = New System.Drawing.Size(0, 13)
        Me.lblQntyOfBoxes.TabIndex = 402
        '
        'lblQntyNotShipped
        '
        Me.lblQntyNotShipped.AutoSize = True
        Me.lblQntyNotShipped.Location = New System.Drawing.Point(307, 131)
        Me.lblQntyNotShipped.Name = "lblQntyNotShipped"
        Me.extBase.SetRequired(Me.lblQntyNotShipped, False)
        Me.lblQntyNotShipped.Size = New System.Drawing.Size(0, 13)
        Me.lblQntyNotShipped.TabIndex = 403
        '
        'txtQtyPerBox
        '
        Me.extBase.SetCanBeNegative(Me.txtQtyPerBox, True)
        Me.txtQtyPerBox.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStockInvShipmentsReceipt, "QuantityPerBoxNr", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, Nothing, "#,##0"))
        Me.extBase.SetIntegerLength(Me.txtQtyPerBox, CType(0, Byte))
        Me.txtQtyPerBox.Location = New System.Drawing.Point(308, 150)
        Me.txtQtyPerBox.MaxLength = 5
        Me.txtQtyPerBox.Name = "txtQtyPerBox"
        Me.txtQtyPerBox.Size = New System.Drawing.Size(100, 20)
        Me.txtQtyPerBox.TabIndex = 3
        Me.extBase.SetValueType(Me.txtQtyPerBox, TALMEBEX.Infrastructure.Control.AcceptedType.IntegerType)
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'FIStockInventoryShipments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblQntyNotShipped)
        Me.Controls.Add(Me.lblQntyOfBoxes)
        Me.Controls.Add(Me.btnRemoveRow)
        Me.Controls.Add(Me.txtQtyPerBox)
        Me.Controls.Add(Me.btnAddRow)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.dtmReceivedDate)
        Me.Controls.Add(Me.lblReceivedDate)
        Me.Controls.Add(Me.lblDistributionLocalAgencyClinic)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.lblQtyNotShippedValue)
        Me.Controls.Add(Me.lblQtyNotShipped)
        Me.Controls.Add(Me.grdDistributionLocalAgencyClinic)
        Me.Controls.Add(Me.lblQtyOfBoxesValue)
        Me.Controls.Add(Me.lblQtyPerBox)
        Me.Controls.Add(Me.txtBeginBoxNumber)
        Me.Controls.Add(Me.lblQtyOfBoxes)
        Me.Controls.Add(Me.txtEndBoxNumber)
        Me.Controls.Add(Me.lblBeginBoxNumber)
        Me.Controls.Add(Me.lblEndBoxNumber)
        Me.HeaderText = "Shipments"
        Me.hpHelp.SetHelpKeyword(Me, "/Operations_Panels/State_FI_Stock_Inventory_Shipments_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "FIStockInventoryShipments"
        Me.PenVisible = True
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.lblEndBoxNumber, 0)
        Me.Controls.SetChildIndex(Me.lblBeginBoxNumber, 0)
        Me.Controls.SetChildIndex(Me.txtEndBoxNumber, 0)
        Me.Controls.SetChildIndex(Me.lblQtyOfBoxes, 0)
        Me.Controls.SetChildIndex(Me.txtBeginBoxNumber, 0)
        Me.Controls.SetChildIndex(Me.lblQtyPerBox, 0)
        Me.Controls.SetChildIndex(Me.lblQtyOfBoxesValue, 0)
        Me.Controls.SetChildIndex(Me.grdDistributionLocalAgencyClinic, 0)
        Me.Controls.SetChildIndex(Me.lblQtyNotShipped, 0)
        Me.Controls.SetChildIndex(Me.lblQtyNotShippedValue, 0)
        Me.Controls.SetChildIndex(Me.lblComments, 0)
        Me.Controls.SetChildIndex(Me.lblDistributionLocalAgencyClinic, 0)
        Me.Controls.SetChildIndex(Me.lblReceivedDate, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.dtmReceivedDate, 0)
        Me.Controls.SetChildIndex(Me.txtComments, 0)
        Me.Controls.SetChildIndex(Me.btnAddRow, 0)
        Me.Controls.SetChildIndex(Me.txtQtyPerBox, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveRow, 0)
        Me.Controls.SetChildIndex(Me.lblQntyOfBoxes, 0)
        Me.Controls.SetChildIndex(Me.lblQntyNotShipped, 0)
        Me.Controls.SetChildIndex(Me.baseNavigatorUserControl, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        CType(Me.bsStockInvShipmentsReceipt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsStockInvShipments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdDistributionLocalAgencyClinic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocalAgency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsClinic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBeginBoxNumber As System.Windows.Forms.Label
    Friend WithEvents txtBeginBoxNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblEndBoxNumber As System.Windows.Forms.Label
    Friend WithEvents lblQtyOfBoxes As System.Windows.Forms.Label
    Friend WithEvents txtEndBoxNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblQtyOfBoxesValue As System.Windows.Forms.Label
    Friend WithEvents lblQtyNotShippedValue As System.Windows.Forms.Label
    Friend WithEvents lblQtyNotShipped As System.Windows.Forms.Label
    Friend WithEvents lblQtyPerBox As System.Windows.Forms.Label
    Friend WithEvents lblReceivedDate As System.Windows.Forms.Label
    Friend WithEvents dtmReceivedDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents grdDistributionLocalAgencyClinic As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents lblDistributionLocalAgencyClinic As System.Windows.Forms.Label
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents bsStockInvShipments As System.Windows.Forms.BindingSource
    Friend WithEvents bsStockInvShipmentsReceipt As System.Windows.Forms.BindingSource
    Friend WithEvents lblQntyOfBoxes As System.Windows.Forms.Label
    Friend WithEvents lblQntyNotShipped As System.Windows.Forms.Label
    Friend WithEvents txtQtyPerBox As System.Windows.Forms.TextBox
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents LAIDDataGridViewComboBoxColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ClnIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ShippedDtDataGridViewTextBoxColumn As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colBeginBox As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEnd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColBoxQnty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColReceivedDt As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colBoxReceived As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBoxNotReceived As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUpdatedBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVerifyBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bsLocalAgency As System.Windows.Forms.BindingSource
    Friend WithEvents bsClinic As System.Windows.Forms.BindingSource
End Class
