' Stand-in for the other modules' operation proxy (TALMEBEX.OperationProxyService) and the server
' behind it: the State FI dataset kept in memory, loaded from the shipped data file.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports TALMEBEX.OperationProxyService.Services
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.Operations.BusinessObjects
Imports TALMEBEX.StandIns

Namespace TALMEBEX.OperationProxyService.Services

    ''' <summary>
    ''' Reads and saves the State FI dataset.
    ''' </summary>
    Public Interface IOperationProxyService
        Function GetStateFI() As StateFIDatasetEntity
        Function SaveStateFI(ByVal dataset As StateFIDatasetEntity) As StateFIDatasetEntity
    End Interface

    Public Class OperationProxyService
        Implements IOperationProxyService

        ''' <summary>
        ''' A copy of the whole stored dataset, so that callers never hold the store's rows.
        ''' </summary>
        Public Function GetStateFI() As StateFIDatasetEntity Implements IOperationProxyService.GetStateFI
            Return Copy(StandInData.StateFI)
        End Function

        ''' <summary>
        ''' Stores the changes sent: new rows are added, changed ones replace the stored row of the
        ''' same ID, deleted ones are removed. A receipt's shipments are applied one by one to the
        ''' stored receipt's shipments, whether or not the receipt itself changed. Returns the whole
        ''' stored dataset as GetStateFI does.
        ''' </summary>
        Public Function SaveStateFI(ByVal dataset As StateFIDatasetEntity) As StateFIDatasetEntity Implements IOperationProxyService.SaveStateFI
            Dim sent As StateFIDatasetEntity = Copy(dataset)
            Dim store As StateFIDatasetEntity = StandInData.StateFI

            store.FIStockStateAdjustmentList = Apply(store.FIStockStateAdjustmentList, sent.FIStockStateAdjustmentList, sent.FIStockStateAdjustmentDeletedList)
            store.FIStockStateThresholdList = Apply(store.FIStockStateThresholdList, sent.FIStockStateThresholdList, sent.FIStockStateThresholdDeletedList)

            For Each receipt As FIStockStateReceipt In sent.FIStockStateReceiptList
                Dim stored As FIStockStateReceipt = store.FIStockStateReceiptList.FirstOrDefault(Function(item) item.ID = receipt.ID)
                Dim shipments As FIStockStateShipment() = If(stored Is Nothing, New FIStockStateShipment() {}, stored.FIStockStateShipmentList)
                receipt.FIStockStateShipmentList = Apply(shipments, receipt.FIStockStateShipmentList, receipt.FIStockStateShipmentDeletedList)
                receipt.FIStockStateShipmentDeletedList = New FIStockStateShipment() {}
                ' An unchanged receipt stays stored and only takes its shipments' changes.
                If stored IsNot Nothing Then
                    stored.FIStockStateShipmentList = receipt.FIStockStateShipmentList
                End If
            Next
            store.FIStockStateReceiptList = Apply(store.FIStockStateReceiptList, sent.FIStockStateReceiptList, sent.FIStockStateReceiptDeletedList)

            Return Me.GetStateFI()
        End Function

        ''' <summary>
        ''' The stored rows with the sent new and changed rows put in (flags cleared) and the
        ''' deleted rows taken out, all by ID. Unchanged sent rows are ignored.
        ''' </summary>
        Private Shared Function Apply(Of T As StateFIRow)(ByVal stored As T(), ByVal sent As T(), ByVal deleted As T()) As T()
            Dim rows As New List(Of T)(stored)
            For Each row As T In sent
                If row.isNew OrElse row.isChanged Then
                    Dim index As Integer = rows.FindIndex(Function(item) item.ID = row.ID)
                    row.isNew = False
                    row.isChanged = False
                    If index < 0 Then
                        rows.Add(row)
                    Else
                        rows(index) = row
                    End If
                End If
            Next
            For Each row As T In deleted
                rows.RemoveAll(Function(item) item.ID = row.ID)
            Next
            Return rows.ToArray()
        End Function

        ''' <summary>
        ''' A deep copy, as if the dataset had travelled to or from the server.
        ''' </summary>
        Private Shared Function Copy(ByVal dataset As StateFIDatasetEntity) As StateFIDatasetEntity
            Dim formatter As New BinaryFormatter()
            Using stream As New MemoryStream()
                formatter.Serialize(stream, dataset)
                stream.Position = 0
                Return CType(formatter.Deserialize(stream), StateFIDatasetEntity)
            End Using
        End Function

    End Class

End Namespace
