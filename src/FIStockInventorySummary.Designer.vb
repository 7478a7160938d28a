<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FIStockInventorySummary
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Form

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
        Me.extBase = New TALMEBEX.Infrastructure.Control.WICExtender()
        Me.lblCurrentInventory = New System.Windows.Forms.Label()
        Me.lblPipelineInventory = New System.Windows.Forms.Label()
        Me.lblShippedLastYear = New System.Windows.Forms.Label()
        Me.lblInventoryMonths = New System.Windows.Forms.Label()
        Me.lblReplenishmentThreshold = New System.Windows.Forms.Label()
        Me.lblCurrentlyOnOrder = New System.Windows.Forms.Label()
        Me.lblCurrentOrderDate = New System.Windows.Forms.Label()
        Me.lblCurrentInventoryValue = New System.Windows.Forms.Label()
        Me.bsStateThreshold = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblPipelineInventoryValue = New System.Windows.Forms.Label()
        Me.lblShippedLastYearValue = New System.Windows.Forms.Label()
        Me.lblInventoryMonthsValue = New System.Windows.Forms.Label()
        Me.txtReplenishThreshold = New System.Windows.Forms.TextBox()
        Me.txtCurrentOnOrder = New System.Windows.Forms.TextBox()
        Me.lblWarning = New System.Windows.Forms.Label()
        Me.lblInventoryAdjustments = New System.Windows.Forms.Label()
        Me.lblCurrInv = New System.Windows.Forms.Label()
        Me.lblPipeInv = New System.Windows.Forms.Label()
        Me.lblShipped = New System.Windows.Forms.Label()
        Me.lblInvMonths = New System.Windows.Forms.Label()
        Me.lblwarn = New System.Windows.Forms.Label()
        Me.dtmCurrentOrderDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.grdInventoryAdjustment = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.colAdjustmentDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn()
        Me.colQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExplanation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUpdatedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AdjustmentDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AdjustmentQtyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExplanationDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InsertStfpIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InsertDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModifyStfpIDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModifyDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsNewDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IsChangedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.OriginalValuesDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModifiedUserNameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModifiedDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bsInvAdjustments = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnAddRow = New System.Windows.Forms.Button()
        Me.btnRemoveRow = New System.Windows.Forms.Button()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        CType(Me.bsStateThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdInventoryAdjustment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsInvAdjustments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "ModifiedDt", True))
        Me.extBase.SetRequired(Me.lblmodifiedDate, False)
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "ModifiedUser", True))
        Me.extBase.SetRequired(Me.lblModifiedUser, False)
        '
        'txtFocus
        '
        Me.extBase.SetCanBeNegative(Me.txtFocus, False)
        Me.extBase.SetIntegerLength(Me.txtFocus, CType(0, Byte))
        Me.extBase.SetValueType(Me.txtFocus, TALMEBEX.Infrastructure.Control.AcceptedType.Text)
        '
        'lblCurrentInventory
        '
        Me.lblCurrentInventory.Location = New System.Drawing.Point(211, 35)
        Me.lblCurrentInventory.Name = "lblCurrentInventory"
        Me.extBase.SetRequired(Me.lblCurrentInventory, False)
        Me.lblCurrentInventory.Size = New System.Drawing.Size(99, 13)
        Me.lblCurrentInventory.TabIndex = 2
        Me.lblCurrentInventory.Text = "Current Inventory:"
        Me.lblCurrentInventory.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPipelineInventory
        '
        Me.lblPipelineInventory.Location = New System.Drawing.Point(212, 61)
        Me.lblPipelineInventory.Name = "lblPipelineInventory"
        Me.extBase.SetRequired(Me.lblPipelineInventory, False)
        Me.lblPipelineInventory.Size = New System.Drawing.Size(98, 13)
        Me.lblPipelineInventory.TabIndex = 4
        Me.lblPipelineInventory.Text = "Pipeline Inventory:"
        Me.lblPipelineInventory.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShippedLastYear
        '
        Me.lblShippedLastYear.Location = New System.Drawing.Point(185, 87)
        Me.lblShippedLastYear.Name = "lblShippedLastYear"
        Me.extBase.SetRequired(Me.lblShippedLastYear, False)
        Me.lblShippedLastYear.Size = New System.Drawing.Size(125, 13)
        Me.lblShippedLastYear.TabIndex = 6
        Me.lblShippedLastYear.Text = "Shipped Last 12 Months:"
        Me.lblShippedLastYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblInventoryMonths
        '
        Me.lblInventoryMonths.Location = New System.Drawing.Point(213, 116)
        Me.lblInventoryMonths.Name = "lblInventoryMonths"
        Me.extBase.SetRequired(Me.lblInventoryMonths, False)
        Me.lblInventoryMonths.Size = New System.Drawing.Size(97, 13)
        Me.lblInventoryMonths.TabIndex = 8
        Me.lblInventoryMonths.Text = "Inventory Months:"
        Me.lblInventoryMonths.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReplenishmentThreshold
        '
        Me.lblReplenishmentThreshold.Location = New System.Drawing.Point(159, 148)
        Me.lblReplenishmentThreshold.Name = "lblReplenishmentThreshold"
        Me.extBase.SetRequired(Me.lblReplenishmentThreshold, False)
        Me.lblReplenishmentThreshold.Size = New System.Drawing.Size(170, 13)
        Me.lblReplenishmentThreshold.TabIndex = 10
        Me.lblReplenishmentThreshold.Text = "Replenishment Threshold"
        Me.lblReplenishmentThreshold.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrentlyOnOrder
        '
        Me.lblCurrentlyOnOrder.Location = New System.Drawing.Point(181, 177)
        Me.lblCurrentlyOnOrder.Name = "lblCurrentlyOnOrder"
        Me.extBase.SetRequired(Me.lblCurrentlyOnOrder, False)
        Me.lblCurrentlyOnOrder.Size = New System.Drawing.Size(157, 13)
        Me.lblCurrentlyOnOrder.TabIndex = 12
        Me.lblCurrentlyOnOrder.Text = "Currently On Order"
        Me.lblCurrentlyOnOrder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrentOrderDate
        '
        Me.lblCurrentOrderDate.Location = New System.Drawing.Point(181, 208)
        Me.lblCurrentOrderDate.Name = "lblCurrentOrderDate"
        Me.extBase.SetRequired(Me.lblCurrentOrderDate, False)
        Me.lblCurrentOrderDate.Size = New System.Drawing.Size(157, 13)
        Me.lblCurrentOrderDate.TabIndex = 14
        Me.lblCurrentOrderDate.Text = "Current Order Date"
        Me.lblCurrentOrderDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCurrentInventoryValue
        '
        Me.lblCurrentInventoryValue.AutoSize = True
        Me.lblCurrentInventoryValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "CurrentInventory", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "#,###,###"))
        Me.lblCurrentInventoryValue.Location = New System.Drawing.Point(314, 35)
        Me.lblCurrentInventoryValue.Name = "lblCurrentInventoryValue"
        Me.extBase.SetRequired(Me.lblCurrentInventoryValue, False)
        Me.lblCurrentInventoryValue.Size = New System.Drawing.Size(38, 13)
        Me.lblCurrentInventoryValue.TabIndex = 15
        Me.lblCurrentInventoryValue.Text = ""
        '
        'bsStateThreshold
        '
        Me.bsStateThreshold.DataMember = "cFIStockStateThresholdList"
        Me.bsStateThreshold.DataSource = New TALMEBEX.StockInventorySummary.Interface.BusinessEntities.cStateFIDatasetEntity()
        '
        'lblPipelineInventoryValue
        '
        Me.lblPipelineInventoryValue.AutoSize = True
        Me.lblPipelineInventoryValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "PipelineInventory", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "#,###,###"))
        Me.lblPipelineInventoryValue.Location = New System.Drawing.Point(315, 61)
        Me.lblPipelineInventoryValue.Name = "lblPipelineInventoryValue"
        Me.extBase.SetRequired(Me.lblPipelineInventoryValue, False)
        Me.lblPipelineInventoryValue.Size = New System.Drawing.Size(38, 13)
        Me.lblPipelineInventoryValue.TabIndex = 16
        Me.lblPipelineInventoryValue.Text = ""
        '
        'lblShippedLastYearValue
        '
        Me.lblShippedLastYearValue.AutoSize = True
        Me.lblShippedLastYearValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "ShippedLastMonths", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "#,###,###"))
        Me.lblShippedLastYearValue.Location = New System.Drawing.Point(315, 87)
        Me.lblShippedLastYearValue.Name = "lblShippedLastYearValue"
        Me.extBase.SetRequired(Me.lblShippedLastYearValue, False)
        Me.lblShippedLastYearValue.Size = New System.Drawing.Size(38, 13)
        Me.lblShippedLastYearValue.TabIndex = 17
        Me.lblShippedLastYearValue.Text = ""
        '
        'lblInventoryMonthsValue
        '
        Me.lblInventoryMonthsValue.AutoSize = True
        Me.lblInventoryMonthsValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "InventoryMonths", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "###.#"))
        Me.lblInventoryMonthsValue.Location = New System.Drawing.Point(314, 116)
        Me.lblInventoryMonthsValue.Name = "lblInventoryMonthsValue"
        Me.extBase.SetRequired(Me.lblInventoryMonthsValue, False)
        Me.lblInventoryMonthsValue.Size = New System.Drawing.Size(38, 13)
        Me.lblInventoryMonthsValue.TabIndex = 18
        Me.lblInventoryMonthsValue.Text = ""
        '
        'txtReplenishThreshold
        '
        Me.extBase.SetCanBeNegative(Me.txtReplenishThreshold, False)
        Me.txtReplenishThreshold.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "ReplenishmentQty", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "#,##0"))
        Me.extBase.SetIntegerLength(Me.txtReplenishThreshold, CType(0, Byte))
        Me.txtReplenishThreshold.Location = New System.Drawing.Point(318, 145)
        Me.txtReplenishThreshold.MaxLength = 8
        Me.txtReplenishThreshold.Name = "txtReplenishThreshold"
        Me.txtReplenishThreshold.Size = New System.Drawing.Size(100, 20)
        Me.txtReplenishThreshold.TabIndex = 19
        Me.extBase.SetValueType(Me.txtReplenishThreshold, TALMEBEX.Infrastructure.Control.AcceptedType.Int)
        '
        'txtCurrentOnOrder
        '
        Me.extBase.SetCanBeNegative(Me.txtCurrentOnOrder, False)
        Me.txtCurrentOnOrder.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "OrderQty", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "#,##0"))
        Me.extBase.SetIntegerLength(Me.txtCurrentOnOrder, CType(0, Byte))
        Me.txtCurrentOnOrder.Location = New System.Drawing.Point(318, 174)
        Me.txtCurrentOnOrder.MaxLength = 8
        Me.txtCurrentOnOrder.Name = "txtCurrentOnOrder"
        Me.txtCurrentOnOrder.Size = New System.Drawing.Size(100, 20)
        Me.txtCurrentOnOrder.TabIndex = 20
        Me.extBase.SetValueType(Me.txtCurrentOnOrder, TALMEBEX.Infrastructure.Control.AcceptedType.Int)
        '
        'lblWarning
        '
        Me.lblWarning.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsStateThreshold, "Warning", True))
        Me.lblWarning.Location = New System.Drawing.Point(144, 246)
        Me.lblWarning.Name = "lblWarning"
        Me.extBase.SetRequired(Me.lblWarning, False)
        Me.lblWarning.Size = New System.Drawing.Size(542, 13)
        Me.lblWarning.TabIndex = 25
        Me.lblWarning.Text = "Warning:"
        '
        'lblInventoryAdjustments
        '
        Me.lblInventoryAdjustments.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblInventoryAdjustments.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInventoryAdjustments.Location = New System.Drawing.Point(103, 279)
        Me.lblInventoryAdjustments.Name = "lblInventoryAdjustments"
        Me.extBase.SetRequired(Me.lblInventoryAdjustments, False)
        Me.lblInventoryAdjustments.Size = New System.Drawing.Size(687, 14)
        Me.lblInventoryAdjustments.TabIndex = 27
        Me.lblInventoryAdjustments.Text = "Inventory Adjustments Transactions"
        '
        'lblCurrInv
        '
        Me.lblCurrInv.AutoSize = True
        Me.lblCurrInv.Location = New System.Drawing.Point(314, 35)
        Me.lblCurrInv.Name = "lblCurrInv"
        Me.extBase.SetRequired(Me.lblCurrInv, False)
        Me.lblCurrInv.Size = New System.Drawing.Size(0, 13)
        Me.lblCurrInv.TabIndex = 402
        '
        'lblPipeInv
        '
        Me.lblPipeInv.AutoSize = True
        Me.lblPipeInv.Location = New System.Drawing.Point(314, 60)
        Me.lblPipeInv.Name = "lblPipeInv"
        Me.extBase.SetRequired(Me.lblPipeInv, False)
        Me.lblPipeInv.Size = New System.Drawing.Size(0, 13)
        Me.lblPipeInv.TabIndex = 403
        '
        'lblShipped
        '
        Me.lblShipped.AutoSize = True
        Me.lblShipped.Location = New System.Drawing.Point(314, 86)
        Me.lblShipped.Name = "lblShipped"
        Me.extBase.SetRequired(Me.lblShipped, False)
        Me.lblShipped.Size = New System.Drawing.Size(0, 13)
        Me.lblShipped.TabIndex = 404
        '
        'lblInvMonths
        '
        Me.lblInvMonths.AutoSize = True
        Me.lblInvMonths.Location = New System.Drawing.Point(314, 116)
        Me.lblInvMonths.Name = "lblInvMonths"
        Me.extBase.SetRequired(Me.lblInvMonths, False)
        Me.lblInvMonths.Size = New System.Drawing.Size(0, 13)
        Me.lblInvMonths.TabIndex = 405
        '
        'lblwarn
        '
        Me.lblwarn.AutoSize = True
        Me.lblwarn.Location = New System.Drawing.Point(273, 246)
        Me.lblwarn.Name = "lblwarn"
        Me.extBase.SetRequired(Me.lblwarn, False)
        Me.lblwarn.Size = New System.Drawing.Size(0, 13)
        Me.lblwarn.TabIndex = 406
        '
        'dtmCurrentOrderDate
        '
        Me.dtmCurrentOrderDate.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.dtmCurrentOrderDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.[Object]
        Me.dtmCurrentOrderDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmCurrentOrderDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmCurrentOrderDate.CanBeNull = True
        Me.dtmCurrentOrderDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmCurrentOrderDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("NullableOffset", Me.bsStateThreshold, "OrderDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmCurrentOrderDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Any
        Me.dtmCurrentOrderDate.IncompleteDate = False
        Me.dtmCurrentOrderDate.Location = New System.Drawing.Point(318, 204)
        Me.dtmCurrentOrderDate.Name = "dtmCurrentOrderDate"
        Me.dtmCurrentOrderDate.ReadOnly = False
        Me.dtmCurrentOrderDate.Size = New System.Drawing.Size(100, 20)
        Me.dtmCurrentOrderDate.SuppressValidation = False
        Me.dtmCurrentOrderDate.TabIndex = 21
        Me.dtmCurrentOrderDate.UseUTC = False
        Me.dtmCurrentOrderDate.UsingShortDate = False
        Me.dtmCurrentOrderDate.Value = New Date(CType(0, Long))
        '
        'grdInventoryAdjustment
        '
        Me.grdInventoryAdjustment.AddRowButton = Nothing
        Me.grdInventoryAdjustment.AllowUserToAddRows = False
        Me.grdInventoryAdjustment.AllowUserToDeleteRows = False
        Me.grdInventoryAdjustment.AllowUserToResizeColumns = False
        Me.grdInventoryAdjustment.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdInventoryAdjustment.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdInventoryAdjustment.AutoGenerateColumns = False
        Me.grdInventoryAdjustment.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdInventoryAdjustment.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdInventoryAdjustment.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdInventoryAdjustment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdInventoryAdjustment.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAdjustmentDate, Me.colQuantity, Me.colExplanation, Me.colUpdatedBy, Me.IDDataGridViewTextBoxColumn, Me.AdjustmentDtDataGridViewTextBoxColumn, Me.AdjustmentQtyDataGridViewTextBoxColumn, Me.ExplanationDataGridViewTextBoxColumn, Me.InsertStfpIDDataGridViewTextBoxColumn, Me.InsertDtDataGridViewTextBoxColumn, Me.ModifyStfpIDDataGridViewTextBoxColumn, Me.ModifyDtDataGridViewTextBoxColumn, Me.IsNewDataGridViewCheckBoxColumn, Me.IsChangedDataGridViewCheckBoxColumn, Me.OriginalValuesDataGridViewTextBoxColumn, Me.ModifiedUserNameDataGridViewTextBoxColumn, Me.ModifiedDateDataGridViewTextBoxColumn})
        Me.grdInventoryAdjustment.DataSource = Me.bsInvAdjustments
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdInventoryAdjustment.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdInventoryAdjustment.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdInventoryAdjustment.EnableHeadersVisualStyles = False
        Me.grdInventoryAdjustment.GridColor = System.Drawing.SystemColors.Control
        Me.grdInventoryAdjustment.Location = New System.Drawing.Point(103, 293)
        Me.grdInventoryAdjustment.MultiSelect = False
        Me.grdInventoryAdjustment.Name = "grdInventoryAdjustment"
        Me.grdInventoryAdjustment.RemoveRowButton = Nothing
        Me.grdInventoryAdjustment.RowEditing = -1
        Me.grdInventoryAdjustment.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdInventoryAdjustment.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdInventoryAdjustment.RowHeadersWidth = 21
        Me.grdInventoryAdjustment.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdInventoryAdjustment.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdInventoryAdjustment.RowValid = True
        Me.grdInventoryAdjustment.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdInventoryAdjustment.Size = New System.Drawing.Size(687, 176)
        Me.grdInventoryAdjustment.TabIndex = 22
        '
        'colAdjustmentDate
        '
        Me.colAdjustmentDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.[Object]
        Me.colAdjustmentDate.CustomFormat = "MM/dd/yyyy"
        Me.colAdjustmentDate.DataPropertyName = "AdjustmentDt"
        Me.colAdjustmentDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.Any
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colAdjustmentDate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colAdjustmentDate.FillWeight = 85.2792!
        Me.colAdjustmentDate.Frozen = True
        Me.colAdjustmentDate.HeaderText = "Adjustment Date"
        Me.colAdjustmentDate.Name = "colAdjustmentDate"
        Me.colAdjustmentDate.UseUTC = False
        Me.colAdjustmentDate.Width = 110
        '
        'colQuantity
        '
        Me.colQuantity.DataPropertyName = "AdjustmentQty"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N0"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colQuantity.DefaultCellStyle = DataGridViewCellStyle7
        Me.colQuantity.FillWeight = 104.907!
        Me.colQuantity.HeaderText = "Quantity"
        Me.colQuantity.MaxInputLength = 5
        Me.colQuantity.Name = "colQuantity"
        Me.colQuantity.Width = 60
        '
        'colExplanation
        '
        Me.colExplanation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colExplanation.DataPropertyName = "Explanation"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.colExplanation.DefaultCellStyle = DataGridViewCellStyle8
        Me.colExplanation.FillWeight = 104.907!
        Me.colExplanation.HeaderText = "Explanation"
        Me.colExplanation.MaxInputLength = 50
        Me.colExplanation.Name = "colExplanation"
        Me.colExplanation.Width = 320
        '
        'colUpdatedBy
        '
        Me.colUpdatedBy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colUpdatedBy.DataPropertyName = "UpdatedBy"
        Me.colUpdatedBy.FillWeight = 104.907!
        Me.colUpdatedBy.HeaderText = "Updated By"
        Me.colUpdatedBy.MaxInputLength = 25
        Me.colUpdatedBy.MinimumWidth = 150
        Me.colUpdatedBy.Name = "colUpdatedBy"
        Me.colUpdatedBy.ReadOnly = True
        '
        'IDDataGridViewTextBoxColumn
        '
        Me.IDDataGridViewTextBoxColumn.DataPropertyName = "ID"
        Me.IDDataGridViewTextBoxColumn.HeaderText = "ID"
        Me.IDDataGridViewTextBoxColumn.Name = "IDDataGridViewTextBoxColumn"
        Me.IDDataGridViewTextBoxColumn.Visible = False
        '
        'AdjustmentDtDataGridViewTextBoxColumn
        '
        Me.AdjustmentDtDataGridViewTextBoxColumn.DataPropertyName = "AdjustmentDt"
        Me.AdjustmentDtDataGridViewTextBoxColumn.HeaderText = "AdjustmentDt"
        Me.AdjustmentDtDataGridViewTextBoxColumn.Name = "AdjustmentDtDataGridViewTextBoxColumn"
        Me.AdjustmentDtDataGridViewTextBoxColumn.Visible = False
        '
        'AdjustmentQtyDataGridViewTextBoxColumn
        '
        Me.AdjustmentQtyDataGridViewTextBoxColumn.DataPropertyName = "AdjustmentQty"
        Me.AdjustmentQtyDataGridViewTextBoxColumn.HeaderText = "AdjustmentQty"
        Me.AdjustmentQtyDataGridViewTextBoxColumn.Name = "AdjustmentQtyDataGridViewTextBoxColumn"
        Me.AdjustmentQtyDataGridViewTextBoxColumn.Visible = False
        '
        'ExplanationDataGridViewTextBoxColumn
        '
        Me.ExplanationDataGridViewTextBoxColumn.DataPropertyName = "Explanation"
        Me.ExplanationDataGridViewTextBoxColumn.HeaderText = "Explanation"
        Me.ExplanationDataGridViewTextBoxColumn.Name = "ExplanationDataGridViewTextBoxColumn"
        Me.ExplanationDataGridViewTextBoxColumn.Visible = False
        '
        'InsertStfpIDDataGridViewTextBoxColumn
        '
        Me.InsertStfpIDDataGridViewTextBoxColumn.DataPropertyName = "InsertStfpID"
        Me.InsertStfpIDDataGridViewTextBoxColumn.HeaderText = "InsertStfpID"
        Me.InsertStfpIDDataGridViewTextBoxColumn.Name = "InsertStfpIDDataGridViewTextBoxColumn"
        Me.InsertStfpIDDataGridViewTextBoxColumn.Visible = False
        '
        'InsertDtDataGridViewTextBoxColumn
        '
        Me.InsertDtDataGridViewTextBoxColumn.DataPropertyName = "InsertDt"
        Me.InsertDtDataGridViewTextBoxColumn.HeaderText = "InsertDt"
        Me.InsertDtDataGridViewTextBoxColumn.Name = "InsertDtDataGridViewTextBoxColumn"
        Me.InsertDtDataGridViewTextBoxColumn.Visible = False
        '
        'ModifyStfpIDDataGridViewTextBoxColumn
        '
        Me.ModifyStfpIDDataGridViewTextBoxColumn.DataPropertyName = "ModifyStfpID"
        Me.ModifyStfpIDDataGridViewTextBoxColumn.HeaderText = "ModifyStfpID"
        Me.ModifyStfpIDDataGridViewTextBoxColumn.Name = "ModifyStfpIDDataGridViewTextBoxColumn"
        Me.ModifyStfpIDDataGridViewTextBoxColumn.Visible = False
        '
        'ModifyDtDataGridViewTextBoxColumn
        '
        Me.ModifyDtDataGridViewTextBoxColumn.DataPropertyName = "ModifyDt"
        Me.ModifyDtDataGridViewTextBoxColumn.HeaderText = "ModifyDt"
        Me.ModifyDtDataGridViewTextBoxColumn.Name = "ModifyDtDataGridViewTextBoxColumn"
        Me.ModifyDtDataGridViewTextBoxColumn.Visible = False
        '
        'IsNewDataGridViewCheckBoxColumn
        '
        Me.IsNewDataGridViewCheckBoxColumn.DataPropertyName = "isNew"
        Me.IsNewDataGridViewCheckBoxColumn.HeaderText = "isNew"
        Me.IsNewDataGridViewCheckBoxColumn.Name = "IsNewDataGridViewCheckBoxColumn"
        Me.IsNewDataGridViewCheckBoxColumn.ReadOnly = True
        Me.IsNewDataGridViewCheckBoxColumn.Visible = False
        '
        'IsChangedDataGridViewCheckBoxColumn
        '
        Me.IsChangedDataGridViewCheckBoxColumn.DataPropertyName = "isChanged"
        Me.IsChangedDataGridViewCheckBoxColumn.HeaderText = "isChanged"
        Me.IsChangedDataGridViewCheckBoxColumn.Name = "IsChangedDataGridViewCheckBoxColumn"
        Me.IsChangedDataGridViewCheckBoxColumn.Visible = False
        '
        'OriginalValuesDataGridViewTextBoxColumn
        '
        Me.OriginalValuesDataGridViewTextBoxColumn.DataPropertyName = "OriginalValues"
        Me.OriginalValuesDataGridViewTextBoxColumn.HeaderText = "OriginalValues"
        Me.OriginalValuesDataGridViewTextBoxColumn.Name = "OriginalValuesDataGridViewTextBoxColumn"
        Me.OriginalValuesDataGridViewTextBoxColumn.Visible = False
        '
        'ModifiedUserNameDataGridViewTextBoxColumn
        '
        Me.ModifiedUserNameDataGridViewTextBoxColumn.DataPropertyName = "ModifiedUserName"
        Me.ModifiedUserNameDataGridViewTextBoxColumn.HeaderText = "ModifiedUserName"
        Me.ModifiedUserNameDataGridViewTextBoxColumn.Name = "ModifiedUserNameDataGridViewTextBoxColumn"
        Me.ModifiedUserNameDataGridViewTextBoxColumn.Visible = False
        '
        'ModifiedDateDataGridViewTextBoxColumn
        '
        Me.ModifiedDateDataGridViewTextBoxColumn.DataPropertyName = "ModifiedDate"
        Me.ModifiedDateDataGridViewTextBoxColumn.HeaderText = "ModifiedDate"
        Me.ModifiedDateDataGridViewTextBoxColumn.Name = "ModifiedDateDataGridViewTextBoxColumn"
        Me.ModifiedDateDataGridViewTextBoxColumn.Visible = False
        '
        'bsInvAdjustments
        '
        Me.bsInvAdjustments.DataMember = "cFilteredAdjustmentList"
        Me.bsInvAdjustments.DataSource = GetType(TALMEBEX.StockInventorySummary.Interface.BusinessEntities.cStateFIDatasetEntity)
        '
        'btnAddRow
        '
        Me.btnAddRow.Location = New System.Drawing.Point(12, 279)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(85, 23)
        Me.btnAddRow.TabIndex = 23
        Me.btnAddRow.Text = "&Add Row"
        Me.btnAddRow.UseVisualStyleBackColor = True
        '
        'btnRemoveRow
        '
        Me.btnRemoveRow.Location = New System.Drawing.Point(12, 308)
        Me.btnRemoveRow.Name = "btnRemoveRow"
        Me.btnRemoveRow.Size = New System.Drawing.Size(85, 23)
        Me.btnRemoveRow.TabIndex = 24
        Me.btnRemoveRow.Text = "&Remove Row"
        Me.btnRemoveRow.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'FIStockInventorySummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblwarn)
        Me.Controls.Add(Me.lblShipped)
        Me.Controls.Add(Me.lblInvMonths)
        Me.Controls.Add(Me.lblPipeInv)
        Me.Controls.Add(Me.lblCurrInv)
        Me.Controls.Add(Me.lblInventoryAdjustments)
        Me.Controls.Add(Me.grdInventoryAdjustment)
        Me.Controls.Add(Me.lblInventoryMonthsValue)
        Me.Controls.Add(Me.btnAddRow)
        Me.Controls.Add(Me.dtmCurrentOrderDate)
        Me.Controls.Add(Me.lblWarning)
        Me.Controls.Add(Me.txtReplenishThreshold)
        Me.Controls.Add(Me.txtCurrentOnOrder)
        Me.Controls.Add(Me.lblCurrentInventoryValue)
        Me.Controls.Add(Me.lblShippedLastYearValue)
        Me.Controls.Add(Me.lblPipelineInventoryValue)
        Me.Controls.Add(Me.lblReplenishmentThreshold)
        Me.Controls.Add(Me.lblCurrentlyOnOrder)
        Me.Controls.Add(Me.lblInventoryMonths)
        Me.Controls.Add(Me.lblPipelineInventory)
        Me.Controls.Add(Me.lblCurrentInventory)
        Me.Controls.Add(Me.lblShippedLastYear)
        Me.Controls.Add(Me.lblCurrentOrderDate)
        Me.Controls.Add(Me.btnRemoveRow)
        Me.HeaderText = "Summary"
        Me.hpHelp.SetHelpKeyword(Me, "/Operations_Panels/State_FI_Stock_Inventory_Summary_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "FIStockInventorySummary"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveRow, 0)
        Me.Controls.SetChildIndex(Me.lblCurrentOrderDate, 0)
        Me.Controls.SetChildIndex(Me.lblShippedLastYear, 0)
        Me.Controls.SetChildIndex(Me.lblCurrentInventory, 0)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblPipelineInventory, 0)
        Me.Controls.SetChildIndex(Me.lblInventoryMonths, 0)
        Me.Controls.SetChildIndex(Me.lblCurrentlyOnOrder, 0)
        Me.Controls.SetChildIndex(Me.lblReplenishmentThreshold, 0)
        Me.Controls.SetChildIndex(Me.lblPipelineInventoryValue, 0)
        Me.Controls.SetChildIndex(Me.lblShippedLastYearValue, 0)
        Me.Controls.SetChildIndex(Me.lblCurrentInventoryValue, 0)
        Me.Controls.SetChildIndex(Me.txtCurrentOnOrder, 0)
        Me.Controls.SetChildIndex(Me.txtReplenishThreshold, 0)
        Me.Controls.SetChildIndex(Me.lblWarning, 0)
        Me.Controls.SetChildIndex(Me.dtmCurrentOrderDate, 0)
        Me.Controls.SetChildIndex(Me.btnAddRow, 0)
        Me.Controls.SetChildIndex(Me.lblInventoryMonthsValue, 0)
        Me.Controls.SetChildIndex(Me.grdInventoryAdjustment, 0)
        Me.Controls.SetChildIndex(Me.lblInventoryAdjustments, 0)
        Me.Controls.SetChildIndex(Me.lblCurrInv, 0)
        Me.Controls.SetChildIndex(Me.lblPipeInv, 0)
        Me.Controls.SetChildIndex(Me.lblInvMonths, 0)
        Me.Controls.SetChildIndex(Me.lblShipped, 0)
        Me.Controls.SetChildIndex(Me.lblwarn, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        CType(Me.bsStateThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdInventoryAdjustment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsInvAdjustments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents extBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents lblCurrentInventory As System.Windows.Forms.Label
    Friend WithEvents lblPipelineInventory As System.Windows.Forms.Label
    Friend WithEvents lblShippedLastYear As System.Windows.Forms.Label
    Friend WithEvents lblInventoryMonths As System.Windows.Forms.Label
    Friend WithEvents lblReplenishmentThreshold As System.Windows.Forms.Label
    Friend WithEvents lblCurrentlyOnOrder As System.Windows.Forms.Label
    Friend WithEvents lblCurrentOrderDate As System.Windows.Forms.Label
    Friend WithEvents lblCurrentInventoryValue As System.Windows.Forms.Label
    Friend WithEvents lblPipelineInventoryValue As System.Windows.Forms.Label
    Friend WithEvents lblShippedLastYearValue As System.Windows.Forms.Label
    Friend WithEvents lblInventoryMonthsValue As System.Windows.Forms.Label
    Friend WithEvents txtReplenishThreshold As System.Windows.Forms.TextBox
    Friend WithEvents txtCurrentOnOrder As System.Windows.Forms.TextBox
    Friend WithEvents dtmCurrentOrderDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents grdInventoryAdjustment As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents lblInventoryAdjustments As System.Windows.Forms.Label
    Friend WithEvents bsStateThreshold As System.Windows.Forms.BindingSource
    Friend WithEvents bsInvAdjustments As System.Windows.Forms.BindingSource
    Friend WithEvents lblCurrInv As System.Windows.Forms.Label
    Friend WithEvents lblPipeInv As System.Windows.Forms.Label
    Friend WithEvents lblShipped As System.Windows.Forms.Label
    Friend WithEvents lblInvMonths As System.Windows.Forms.Label
    Friend WithEvents lblwarn As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents colAdjustmentDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colQuantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExplanation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUpdatedBy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AdjustmentDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AdjustmentQtyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExplanationDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InsertStfpIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InsertDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifyStfpIDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifyDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsNewDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IsChangedDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents OriginalValuesDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifiedUserNameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModifiedDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
