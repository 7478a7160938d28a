Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities
    ''' <summary>
    ''' A State FI inventory adjustment: a dated quantity, positive or negative, with its
    ''' explanation. The Summary screen lists it and counts it into the current inventory.
    ''' </summary>
    <Serializable()> _
    <HasSelfValidation()> _
    Public Class cFIStockStateAdjustment
        Inherits cWICBusinessObject

        Public Sub New()

        End Sub

        ''' <summary>
        ''' With isNew True the adjustment is a new row with its own new ID.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            Me.isNew = isNew
            If isNew Then
                Me.ID = Guid.NewGuid()
            End If
        End Sub

#Region "Properties"

        Public Property ID As Guid
        Public Property AdjustmentDt As Date
        Public Property AdjustmentQty As Integer
        Public Property Explanation As String

        ''' <summary>
        ''' The user ID of the staff person who last modified the adjustment, for display only.
        ''' </summary>
        Public Property UpdatedBy As String

#End Region

#Region "Validation"

        ''' <summary>
        ''' The adjustment date is required and the quantity must not be zero.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)
            If Me.AdjustmentDt = Date.MinValue Then
                results.AddResult(New WICValidationResult(9101, Me, "Adjustment Date"))
            End If
            If Me.AdjustmentQty = 0 Then
                results.AddResult(New WICValidationResult(9103, Me, "Quantity"))
            End If
        End Sub

#End Region

    End Class
End Namespace
