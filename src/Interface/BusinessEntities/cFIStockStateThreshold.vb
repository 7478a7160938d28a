Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities
    ''' <summary>
    ''' The State FI replenishment threshold and current order, with the inventory figures that
    ''' the Summary presenter calculates for display.
    ''' </summary>
    <Serializable()> _
    <HasSelfValidation()> _
    Public Class cFIStockStateThreshold
        Inherits cWICBusinessObject

        Public Sub New()

        End Sub

        ''' <summary>
        ''' With isNew True the threshold is a new row with its own new ID.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            Me.isNew = isNew
            If isNew Then
                Me.ID = Guid.NewGuid()
            End If
        End Sub

#Region "Properties"

        Public Property ID As Guid
        Public Property ReplenishmentQty As Integer
        Public Property OrderQty As Integer?
        Public Property AlertIn As Boolean?
        Public Property OrderDt As Date?

        ''' <summary>
        ''' Calculated by the presenter, not stored: receipts plus adjustments less shipments.
        ''' </summary>
        Public Property CurrentInventory As Integer

        ''' <summary>
        ''' Calculated by the presenter: shipped but not yet received.
        ''' </summary>
        Public Property PipelineInventory As Integer

        ''' <summary>
        ''' Calculated by the presenter: shipped in the last 12 months.
        ''' </summary>
        Public Property ShippedLastMonths As Integer

        ''' <summary>
        ''' Calculated by the presenter: months of supply at the last 12 months' rate.
        ''' </summary>
        Public Property InventoryMonths As Decimal

        ''' <summary>
        ''' The date of the latest change to the threshold or a listed adjustment, as shown.
        ''' </summary>
        Public Property ModifiedDt As String

        ''' <summary>
        ''' The user name that made the latest change to the threshold or a listed adjustment.
        ''' </summary>
        Public Property ModifiedUser As String

        ''' <summary>
        ''' A warning text while the current inventory is below the replenishment threshold, else
        ''' empty.
        ''' </summary>
        Public ReadOnly Property Warning() As String
            Get
                If Me.CurrentInventory < Me.ReplenishmentQty Then
                    Return "Warning: Current inventory is below the replenishment threshold."
                End If
                Return String.Empty
            End Get
        End Property

#End Region

#Region "Validation"

        ''' <summary>
        ''' The replenishment threshold is required; order quantity and order date are each
        ''' required once the other is set.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)
            If Me.ReplenishmentQty = 0 Then
                results.AddResult(New WICValidationResult(9101, Me, "Replenishment Threshold"))
            End If
            If Me.OrderQty.HasValue AndAlso Not Me.OrderDt.HasValue Then
                results.AddResult(New WICValidationResult(9101, Me, "Current Order Date"))
            End If
            If Me.OrderDt.HasValue AndAlso Not Me.OrderQty.HasValue Then
                results.AddResult(New WICValidationResult(9101, Me, "Currently On Order"))
            End If
        End Sub

#End Region

    End Class
End Namespace
