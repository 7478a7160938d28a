' Stand-in for the other modules' security service (TALMEBEX.SecurityController), reading the shipped data file.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.StandIns

Namespace TALMEBEX.SecurityController.Interface.Services

    ''' <summary>
    ''' The logged-in user's rights on a screen, by the screen's name.
    ''' </summary>
    Public Interface ISecurityService
        Function GetUnitPermission(ByVal viewName As String) As IUnitAccess
        Function GetViewPermissionLevel(ByVal viewName As String) As Level
        Function GetUpdatePermissionLevel(ByVal viewName As String) As Level
    End Interface

End Namespace

Namespace TALMEBEX.SecurityController.Services

    ''' <summary>
    ''' One screen's rights and levels, as the data file lists them.
    ''' </summary>
    Public Class ScreenPermission
        Implements IUnitAccess

        Public Property Name As String
        Public Property CanAdd As Boolean Implements IUnitAccess.CanAdd
        Public Property CanEdit As Boolean Implements IUnitAccess.CanEdit
        Public Property CanDelete As Boolean Implements IUnitAccess.CanDelete
        Public Property ViewLevel As Level
        Public Property UpdateLevel As Level
    End Class

    Public Class SecurityService
        Implements ISecurityService

        ''' <summary>
        ''' The screen's rights, or Nothing for an unknown screen.
        ''' </summary>
        Public Function GetUnitPermission(ByVal viewName As String) As IUnitAccess Implements ISecurityService.GetUnitPermission
            Return Find(viewName)
        End Function

        ''' <summary>
        ''' The level at which the screen's data may be seen; None for an unknown screen.
        ''' </summary>
        Public Function GetViewPermissionLevel(ByVal viewName As String) As Level Implements ISecurityService.GetViewPermissionLevel
            Dim screen As ScreenPermission = Find(viewName)
            Return If(screen Is Nothing, Level.None, screen.ViewLevel)
        End Function

        ''' <summary>
        ''' The level at which the screen's data may be updated; None for an unknown screen.
        ''' </summary>
        Public Function GetUpdatePermissionLevel(ByVal viewName As String) As Level Implements ISecurityService.GetUpdatePermissionLevel
            Dim screen As ScreenPermission = Find(viewName)
            Return If(screen Is Nothing, Level.None, screen.UpdateLevel)
        End Function

        Private Shared Function Find(ByVal viewName As String) As ScreenPermission
            Return StandInData.Screens.Find(Function(screen) screen.Name = viewName)
        End Function

    End Class

End Namespace
