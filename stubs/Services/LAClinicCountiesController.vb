' Stand-in for the other modules' local agency and clinic service (TALMEBEX.LAClinicCountiesController), reading the shipped data file.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.StandIns

Namespace TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

    ''' <summary>
    ''' A clinic; InventoryPointIn tells whether it keeps stock of its own.
    ''' </summary>
    Public Class cClinicList
        Public Property ID As Guid
        Public Property ClinicFFID_ClinicName As String
        Public Property InventoryPointIn As Boolean?
    End Class

    ''' <summary>
    ''' A local agency with its clinics.
    ''' </summary>
    Public Class cLocalAgency
        Public Property ID As Guid
        Public Property LocalAgency_FFID_Name As String
        Public Property Active As Boolean
        Public Property cClinicListList As New ClientList(Of cClinicList)
    End Class

    ''' <summary>
    ''' A list of local agencies (a designer binds to it as a design-time type).
    ''' </summary>
    Public Class cLocalAgenciesEntity
        Public Property cLocalAgencyList As New ClientList(Of cLocalAgency)
    End Class

End Namespace

Namespace TALMEBEX.LAClinicCountiesController.Interface.Services

    ''' <summary>
    ''' Local agencies and clinics. The callers' first two flags have no meaning that this module
    ''' relies on; the stand-in ignores them.
    ''' </summary>
    Public Interface ILocalAgencyService
        Function GetMyLocalAgencies(ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cLocalAgency)
        Function GetLocalAgencies(ByVal flag1 As Boolean, ByVal flag2 As Boolean) As ClientList(Of cLocalAgency)
        Function GetClinics(ByVal flag1 As Boolean, ByVal flag2 As Boolean) As ClientList(Of cClinicList)
    End Interface

End Namespace

Namespace TALMEBEX.LAClinicCountiesController.Services

    Public Class LocalAgencyService
        Implements ILocalAgencyService

        ''' <summary>
        ''' The logged-in person's agencies; with activeOnly, only the active ones.
        ''' </summary>
        Public Function GetMyLocalAgencies(ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetMyLocalAgencies
            Return New ClientList(Of cLocalAgency)(StandInData.LocalAgencies.Where( _
                Function(agency) StandInData.MyLocalAgencyIDs.Contains(agency.ID) AndAlso (agency.Active OrElse Not activeOnly)))
        End Function

        ''' <summary>
        ''' Every agency, inactive ones included.
        ''' </summary>
        Public Function GetLocalAgencies(ByVal flag1 As Boolean, ByVal flag2 As Boolean) As ClientList(Of cLocalAgency) Implements ILocalAgencyService.GetLocalAgencies
            Return New ClientList(Of cLocalAgency)(StandInData.LocalAgencies)
        End Function

        ''' <summary>
        ''' Every agency's clinics.
        ''' </summary>
        Public Function GetClinics(ByVal flag1 As Boolean, ByVal flag2 As Boolean) As ClientList(Of cClinicList) Implements ILocalAgencyService.GetClinics
            Return New ClientList(Of cClinicList)(StandInData.LocalAgencies.SelectMany(Function(agency) agency.cClinicListList))
        End Function

    End Class

End Namespace
