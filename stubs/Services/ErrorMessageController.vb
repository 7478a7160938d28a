' Stand-in for the other modules' error message service (TALMEBEX.ErrorMessageController), reading the shipped data file.
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.StandIns

Namespace TALMEBEX.ErrorMessageController.Interface.BusinessEntities

    ''' <summary>
    ''' A numbered message; its text may hold {0}-style placeholders that the caller fills.
    ''' </summary>
    Public Class cErrorMessage
        Public Property ErrorNumber As Integer
        Public Property PublicErrorDc As String

        ''' <summary>
        ''' The text, as the shell's message list shows it.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.PublicErrorDc
        End Function
    End Class

End Namespace

Namespace TALMEBEX.ErrorMessageController.Interface.Services

    Public Interface IErrorMessageService
        Function GetErrorMessage(ByVal number As Integer) As cErrorMessage
    End Interface

End Namespace

Namespace TALMEBEX.ErrorMessageController.Services

    Public Class ErrorMessageService
        Implements IErrorMessageService

        ''' <summary>
        ''' A fresh copy of the message with the given number (callers overwrite its text with the
        ''' formatted one), or Nothing for an unknown number.
        ''' </summary>
        Public Function GetErrorMessage(ByVal number As Integer) As cErrorMessage Implements IErrorMessageService.GetErrorMessage
            Dim message As cErrorMessage = StandInData.ErrorMessages.Find(Function(item) item.ErrorNumber = number)
            If message Is Nothing Then
                Return Nothing
            End If
            Return New cErrorMessage With {.ErrorNumber = message.ErrorNumber, .PublicErrorDc = message.PublicErrorDc}
        End Function

    End Class

End Namespace
