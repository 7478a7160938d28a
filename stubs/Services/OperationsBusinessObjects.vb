' Stand-in for the server's service objects, TALMEBEX.Services.Operations.BusinessObjects, as the
' operation proxy hands them to the client (the server itself is not part of this module).
Imports TALMEBEX.Services.Base.BusinessObjects

Namespace TALMEBEX.Services.Base.BusinessObjects

    ''' <summary>
    ''' The insert and modify stamps and the change flags that every stored row carries.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class StateFIRow
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property ID As Guid
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

End Namespace

Namespace TALMEBEX.Services.Operations.BusinessObjects

    ''' <summary>
    ''' The State FI dataset as the service sends and takes it: each list with its deleted list.
    ''' </summary>
    <Serializable()> _
    Public Class StateFIDatasetEntity
        Public Property SessionID As Guid
        Public Property ServiceMessages As String() = New String() {}
        Public Property FIStockStateAdjustmentList As FIStockStateAdjustment() = New FIStockStateAdjustment() {}
        Public Property FIStockStateAdjustmentDeletedList As FIStockStateAdjustment() = New FIStockStateAdjustment() {}
        Public Property FIStockStateReceiptList As FIStockStateReceipt() = New FIStockStateReceipt() {}
        Public Property FIStockStateReceiptDeletedList As FIStockStateReceipt() = New FIStockStateReceipt() {}
        Public Property FIStockStateThresholdList As FIStockStateThreshold() = New FIStockStateThreshold() {}
        Public Property FIStockStateThresholdDeletedList As FIStockStateThreshold() = New FIStockStateThreshold() {}
    End Class

    <Serializable()> _
    Public Class FIStockStateAdjustment
        Inherits StateFIRow
        Public Property AdjustmentDt As Date
        Public Property AdjustmentQty As Integer
        Public Property Explanation As String
    End Class

    <Serializable()> _
    Public Class FIStockStateThreshold
        Inherits StateFIRow
        Public Property ReplenishmentQty As Integer
        Public Property OrderQty As Integer?
        Public Property AlertIn As Boolean?
        Public Property OrderDt As Date?
    End Class

    <Serializable()> _
    Public Class FIStockStateReceipt
        Inherits StateFIRow
        Public Property RecordedDt As Date
        Public Property BeginBoxNr As Integer
        Public Property EndBoxNr As Integer
        Public Property QuantityPerBoxNr As Integer
        Public Property ReceivedDt As Date?
        Public Property Comments As String
        Public Property FIStockStateShipmentList As FIStockStateShipment() = New FIStockStateShipment() {}
        Public Property FIStockStateShipmentDeletedList As FIStockStateShipment() = New FIStockStateShipment() {}
    End Class

    <Serializable()> _
    Public Class FIStockStateShipment
        Inherits StateFIRow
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
        Public Property ReceivedDt As Date?
    End Class

End Namespace
