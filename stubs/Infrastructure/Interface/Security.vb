' Stand-in for the shell library's TALMEBEX.Infrastructure.Interface security types (host program's library).
Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' The rights a user holds on one screen (unit).
    ''' </summary>
    Public Interface IUnitAccess
        ReadOnly Property CanAdd() As Boolean
        ReadOnly Property CanEdit() As Boolean
        ReadOnly Property CanDelete() As Boolean
    End Interface

    ''' <summary>
    ''' The organisational level at which a user may view or update a screen's data.
    ''' </summary>
    Public Enum Level
        None = 0
        Clinic = 1
        LocalAgency = 2
        State = 3
    End Enum

End Namespace
