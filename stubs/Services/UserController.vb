' Stand-in for the other modules' user service (TALMEBEX.UserController), reading the shipped data file.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.StandIns
Imports TALMEBEX.UserController.Interface.BusinessEntities
Imports TALMEBEX.UserController.Interface.Services

Namespace TALMEBEX.UserController.Interface.BusinessEntities

    ''' <summary>
    ''' A staff person: the id that stamps rows, and the user name shown for it.
    ''' </summary>
    Public Class cStaffPerson
        Public Property ID As Guid
        Public Property UserID As String
    End Class

End Namespace

Namespace TALMEBEX.UserController.Interface.Services

    ''' <summary>
    ''' Looks up staff persons.
    ''' </summary>
    Public Interface IUserService
        Function GetUserNameByStaffPersonID(ByVal staffPersonID As Guid) As cStaffPerson
        Function GetAllUsers() As ClientList(Of cStaffPerson)
    End Interface

End Namespace

Namespace TALMEBEX.UserController.Services

    Public Class UserService
        Implements IUserService

        ''' <summary>
        ''' The staff person with the given id, or Nothing for an unknown id.
        ''' </summary>
        Public Function GetUserNameByStaffPersonID(ByVal staffPersonID As Guid) As cStaffPerson Implements IUserService.GetUserNameByStaffPersonID
            Return StandInData.Staff.Find(Function(person) person.ID = staffPersonID)
        End Function

        Public Function GetAllUsers() As ClientList(Of cStaffPerson) Implements IUserService.GetAllUsers
            Return New ClientList(Of cStaffPerson)(StandInData.Staff)
        End Function

    End Class

End Namespace
