' Stand-in for the other modules' login service (TALMEBEX.LoginController), reading the shipped data file.
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.StandIns

Namespace TALMEBEX.LoginController.Interface.Services

    ''' <summary>
    ''' The logged-in staff person and the session.
    ''' </summary>
    Public Interface ILoginService
        Function GetStfpID() As Guid
        Function GetSessionID() As Guid
        Function GetUserNames() As Dictionary(Of Guid, String)
        Function GetUserID() As String
    End Interface

End Namespace

Namespace TALMEBEX.LoginController.Services

    ''' <summary>
    ''' Answers from the loaded data, so that every instance (the translators create their own with
    ''' New) sees the same logged-in person.
    ''' </summary>
    Public Class LoginService
        Implements ILoginService

        Public Sub New()
        End Sub

        Public Function GetStfpID() As Guid Implements ILoginService.GetStfpID
            Return StandInData.StfpID
        End Function

        Public Function GetSessionID() As Guid Implements ILoginService.GetSessionID
            Return StandInData.SessionID
        End Function

        ''' <summary>
        ''' The user name (login id) of every staff person, by staff person id.
        ''' </summary>
        Public Function GetUserNames() As Dictionary(Of Guid, String) Implements ILoginService.GetUserNames
            Return StandInData.Staff.ToDictionary(Function(person) person.ID, Function(person) person.UserID)
        End Function

        ''' <summary>
        ''' The logged-in person's user name, or Nothing when the id is not among the staff.
        ''' </summary>
        Public Function GetUserID() As String Implements ILoginService.GetUserID
            Dim names As Dictionary(Of Guid, String) = Me.GetUserNames()
            Return If(names.ContainsKey(StandInData.StfpID), names(StandInData.StfpID), Nothing)
        End Function

    End Class

End Namespace
