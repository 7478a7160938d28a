' Stand-in for the other modules' system parameter service (TALMEBEX.SystemParameterController), reading the shipped data file.
Imports TALMEBEX.StandIns
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace TALMEBEX.SystemParameterController.Interface.BusinessEntities

    ''' <summary>
    ''' A named system parameter.
    ''' </summary>
    Public Class cSystemParameter
        Public Property Name As String
        Public Property IntegerValue As Integer?
    End Class

End Namespace

Namespace TALMEBEX.SystemParameterController.Interface.Services

    Public Interface ISystemParameterService
        Function GetSystemParameter(ByVal name As String) As cSystemParameter
    End Interface

End Namespace

Namespace TALMEBEX.SystemParameterController.Services

    Public Class SystemParameterService
        Implements ISystemParameterService

        ''' <summary>
        ''' The parameter with the given name, or Nothing for an unknown name.
        ''' </summary>
        Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
            Return StandInData.SystemParameters.Find(Function(parameter) parameter.Name = name)
        End Function

    End Class

End Namespace
