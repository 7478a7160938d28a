' Stand-in for the data that the other modules' services and the server behind them hold: one XML
' data file (stubs/data.xml), loaded once at start.
Imports System.Globalization
Imports System.Xml.Linq
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.SecurityController.Services
Imports TALMEBEX.Services.Operations.BusinessObjects
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.UserController.Interface.BusinessEntities

Namespace TALMEBEX.StandIns

    ''' <summary>
    ''' The loaded data file, shared by all stand-in services. Each Load replaces everything, the
    ''' operation store included.
    ''' </summary>
    Public NotInheritable Class StandInData

        Private Sub New()
        End Sub

        Friend Shared Property Staff As New List(Of cStaffPerson)
        Friend Shared Property StfpID As Guid
        Friend Shared Property SessionID As Guid
        ''' <summary>
        ''' The ids of the logged-in person's local agencies.
        ''' </summary>
        Friend Shared Property MyLocalAgencyIDs As New List(Of Guid)
        Friend Shared Property LocalAgencies As New List(Of cLocalAgency)
        Friend Shared Property Screens As New List(Of ScreenPermission)
        Friend Shared Property SystemParameters As New List(Of cSystemParameter)
        Friend Shared Property ErrorMessages As New List(Of cErrorMessage)
        ''' <summary>
        ''' The operation store: the State FI dataset as the server holds it.
        ''' </summary>
        Friend Shared Property StateFI As New StateFIDatasetEntity

        ''' <summary>
        ''' Reads the data file at the given path, replacing whatever was loaded before.
        ''' </summary>
        Public Shared Sub Load(ByVal path As String)
            Dim root As XElement = XDocument.Load(path).Root
            Dim login As XElement = root.Element("login")
            Dim dataset As XElement = root.Element("stateFI")

            Staff = root.Elements("staffPerson").Select(Function(e) Read(Of cStaffPerson)(e)).ToList()
            StfpID = New Guid(login.Attribute("StfpID").Value)
            SessionID = New Guid(login.Attribute("SessionID").Value)
            MyLocalAgencyIDs = login.Elements("localAgency").Select(Function(e) New Guid(e.Attribute("ID").Value)).ToList()
            LocalAgencies = root.Elements("localAgency").Select(AddressOf ReadLocalAgency).ToList()
            Screens = root.Elements("screen").Select(Function(e) Read(Of ScreenPermission)(e)).ToList()
            SystemParameters = root.Elements("systemParameter").Select(Function(e) Read(Of cSystemParameter)(e)).ToList()
            ErrorMessages = root.Elements("errorMessage").Select(Function(e) Read(Of cErrorMessage)(e)).ToList()

            StateFI = New StateFIDatasetEntity()
            StateFI.FIStockStateThresholdList = dataset.Elements("threshold").Select(Function(e) Read(Of FIStockStateThreshold)(e)).ToArray()
            StateFI.FIStockStateAdjustmentList = dataset.Elements("adjustment").Select(Function(e) Read(Of FIStockStateAdjustment)(e)).ToArray()
            StateFI.FIStockStateReceiptList = dataset.Elements("receipt").Select(AddressOf ReadReceipt).ToArray()
        End Sub

        Private Shared Function ReadLocalAgency(ByVal element As XElement) As cLocalAgency
            Dim agency As cLocalAgency = Read(Of cLocalAgency)(element)
            agency.cClinicListList.AddRange(element.Elements("clinic").Select(Function(e) Read(Of cClinicList)(e)))
            Return agency
        End Function

        ''' <summary>
        ''' A receipt with its shipments, which take the receipt's id as FSSR_ID.
        ''' </summary>
        Private Shared Function ReadReceipt(ByVal element As XElement) As FIStockStateReceipt
            Dim receipt As FIStockStateReceipt = Read(Of FIStockStateReceipt)(element)
            receipt.FIStockStateShipmentList = element.Elements("shipment").Select(Function(e) Read(Of FIStockStateShipment)(e)).ToArray()
            For Each shipment As FIStockStateShipment In receipt.FIStockStateShipmentList
                shipment.FSSR_ID = receipt.ID
            Next
            Return receipt
        End Function

        ''' <summary>
        ''' Makes an object from an element whose attributes are named as its properties. A date is
        ''' written as a day offset from today ("-40" is Today.AddDays(-40)); a missing attribute
        ''' leaves the property at its default (Nothing for a Nullable).
        ''' </summary>
        Private Shared Function Read(Of T As New)(ByVal element As XElement) As T
            Dim item As New T()
            For Each attribute As XAttribute In element.Attributes()
                Dim prop As PropertyInfo = GetType(T).GetProperty(attribute.Name.LocalName)
                Dim valueType As Type = If(Nullable.GetUnderlyingType(prop.PropertyType), prop.PropertyType)
                Dim value As Object
                If valueType Is GetType(Date) Then
                    value = Date.Today.AddDays(Integer.Parse(attribute.Value, CultureInfo.InvariantCulture))
                ElseIf valueType Is GetType(Guid) Then
                    value = New Guid(attribute.Value)
                ElseIf valueType.IsEnum Then
                    value = [Enum].Parse(valueType, attribute.Value)
                Else
                    value = Convert.ChangeType(attribute.Value, valueType, CultureInfo.InvariantCulture)
                End If
                prop.SetValue(item, value, Nothing)
            Next
            Return item
        End Function

    End Class

End Namespace
