Imports System.ComponentModel
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities
    ''' <summary>
    ''' A shipment of part of a receipt's boxes to a local agency, or one of its clinics. Shipped
    ''' and received dates are held as local time; the AsSaved fields keep the values as stored.
    ''' </summary>
    <Serializable()> _
    <HasSelfValidation()> _
    Public Class cFIStockStateShipment
        Inherits cWICBusinessObject

        Public Sub New()

        End Sub

        ''' <summary>
        ''' With isNew True the shipment is a new row with its own new ID, belonging to the
        ''' receipt whose ID is fssr.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal fssr As Guid)
            Me.isNew = isNew
            If isNew Then
                Me.ID = Guid.NewGuid()
            End If
            Me.FSSR_ID = fssr
        End Sub

#Region "Properties"

        Public Property ID As Guid
        Public Property FSSR_ID As Guid
        Public Property LA_ID As Guid
        Public Property Cln_ID As Guid?
        Public Property BeginBoxNr As Integer
        Public Property EndBoxNr As Integer
        Public Property BoxesReceivedNr As Integer?
        Public Property BoxesNotReceivedNr As Integer?
        Public Property VerifyStfpID As Guid?
        Public Property UpdateStfpID As Guid?
        Public Property ShippedDt As Date
        Public Property ShippedDtAsSaved As Date
        Public Property ShippedDtDate As Date
        Public Property ReceivedDt As Date?
        Public Property ReceivedDtAsSaved As Date?
        Public Property ReceivedDtDate As Date?

        ''' <summary>
        ''' The user ID of the staff person who verified the shipment, for display only.
        ''' </summary>
        Public Property VerifyUserName As String

        ''' <summary>
        ''' The user ID of the staff person who updated the shipment, for display only.
        ''' </summary>
        Public Property UpdateUserName As String

        ''' <summary>
        ''' The receipt the shipment belongs to; the presenter sets it before validating, so
        ''' the box range can be checked against the receipt's.
        ''' </summary>
        <Browsable(False)> _
        Public Property Receipt As cFIStockStateReceipt

        ''' <summary>
        ''' The number of boxes shipped; the box numbers are inclusive.
        ''' </summary>
        Public ReadOnly Property BoxQnty() As Integer
            Get
                Return Me.EndBoxNr - Me.BeginBoxNr + 1
            End Get
        End Property

#End Region

#Region "Validation"

        ''' <summary>
        ''' The local agency and the distribution date are required; the end box must not come
        ''' before the begin box, and the boxes must lie within the receipt's boxes once the
        ''' receipt has them.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)
            If Me.LA_ID = Guid.Empty Then
                results.AddResult(New WICValidationResult(9101, Me, "Local Agency"))
            End If
            If Me.ShippedDt = Date.MinValue Then
                results.AddResult(New WICValidationResult(9101, Me, "Distribution Date"))
            End If
            If Me.EndBoxNr < Me.BeginBoxNr Then
                results.AddResult(New WICValidationResult(9102, Me, "End", "Begin"))
            ElseIf Me.Receipt IsNot Nothing AndAlso Me.Receipt.EndBoxNr > 0 AndAlso (Me.BeginBoxNr < Me.Receipt.BeginBoxNr OrElse Me.EndBoxNr > Me.Receipt.EndBoxNr) Then
                results.AddResult(New WICValidationResult(9104, Me, Me.BeginBoxNr, Me.EndBoxNr, Me.Receipt.BeginBoxNr, Me.Receipt.EndBoxNr))
            End If
        End Sub

#End Region

    End Class
End Namespace
