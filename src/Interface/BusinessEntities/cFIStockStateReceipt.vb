Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace [Interface].BusinessEntities
    ''' <summary>
    ''' A State FI stock receipt: a numbered range of boxes of a given size, with the shipments
    ''' that distribute its boxes to local agencies and clinics.
    ''' </summary>
    <Serializable()> _
    <HasSelfValidation()> _
    Public Class cFIStockStateReceipt
        Inherits cWICBusinessObject

        Public Sub New()

        End Sub

        ''' <summary>
        ''' With isNew True the receipt is a new row with its own new ID, recorded today.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            Me.isNew = isNew
            If isNew Then
                Me.ID = Guid.NewGuid()
                Me.RecordedDt = Date.Today
            End If
        End Sub

#Region "Properties"

        Public Property ID As Guid
        Public Property RecordedDt As Date
        Public Property BeginBoxNr As Integer
        Public Property EndBoxNr As Integer
        Public Property QuantityPerBoxNr As Integer
        Public Property ReceivedDt As Date?
        Public Property Comments As String

        Public Property cFIStockStateShipmentList As New ClientList(Of cFIStockStateShipment)
        Public Property cFIStockStateShipmentDeletedList As New ClientList(Of cFIStockStateShipment)

        ''' <summary>
        ''' The shipments that the current user may see; the presenter fills it from
        ''' cFIStockStateShipmentList.
        ''' </summary>
        Public Property cFilteredStockStateShipmentList As New ClientList(Of cFIStockStateShipment)

        ''' <summary>
        ''' Calculated by the presenter: the receipt's boxes less the boxes of its shipments.
        ''' </summary>
        Public Property BoxQtyNotShipped As Integer

        ''' <summary>
        ''' The date of the latest change to the receipt or its shipments, as shown.
        ''' </summary>
        Public Property ModifiedDt As String

        ''' <summary>
        ''' The user name that made the latest change to the receipt or its shipments.
        ''' </summary>
        Public Property ModifiedUser As String

        ''' <summary>
        ''' The number of boxes received; the box numbers are inclusive.
        ''' </summary>
        Public ReadOnly Property BoxQty() As Integer
            Get
                Return Me.EndBoxNr - Me.BeginBoxNr + 1
            End Get
        End Property

        ''' <summary>
        ''' The recorded date as a short date, as the record navigator lists it.
        ''' </summary>
        Public ReadOnly Property ShortDate() As String
            Get
                Return Me.RecordedDt.ToShortDateString()
            End Get
        End Property

#End Region

#Region "Validation"

        ''' <summary>
        ''' Begin and end box numbers and quantity per box are required (zero counts as empty),
        ''' and the end box must not come before the begin box.
        ''' </summary>
        <SelfValidation()> _
        Public Sub Validate(ByVal results As ValidationResults)
            If Me.BeginBoxNr = 0 Then
                results.AddResult(New WICValidationResult(9101, Me, "Begin Box Number"))
            End If
            If Me.EndBoxNr = 0 Then
                results.AddResult(New WICValidationResult(9101, Me, "End Box Number"))
            End If
            If Me.QuantityPerBoxNr = 0 Then
                results.AddResult(New WICValidationResult(9101, Me, "Quantity per Box"))
            End If
            If Me.BeginBoxNr <> 0 AndAlso Me.EndBoxNr <> 0 AndAlso Me.EndBoxNr < Me.BeginBoxNr Then
                results.AddResult(New WICValidationResult(9102, Me, "End Box Number", "Begin Box Number"))
            End If
        End Sub

#End Region

    End Class
End Namespace
