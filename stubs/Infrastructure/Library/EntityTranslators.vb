' Stand-in for the shell library's entity translators: TALMEBEX.Infrastructure.Interface.Services and
' TALMEBEX.Infrastructure.Library.EntityTranslators (host program's library).
Imports TALMEBEX.Infrastructure.Interface.Services

Namespace TALMEBEX.Infrastructure.Interface.Services

    ''' <summary>
    ''' Converts one entity type into another.
    ''' </summary>
    Public Interface IEntityTranslator
        Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean
        Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object
    End Interface

    ''' <summary>
    ''' Holds the registered translators and picks one by source and target type.
    ''' </summary>
    Public Interface IEntityTranslatorService
        Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator)
        Function Translate(Of T)(ByVal source As Object) As T
        Function Translate(ByVal targetType As Type, ByVal source As Object) As Object
    End Interface

End Namespace

Namespace TALMEBEX.Infrastructure.Library.EntityTranslators

    ''' <summary>
    ''' A translator between a screen object and a service object, in both directions.
    ''' </summary>
    Public MustInherit Class EntityMapperTranslator(Of TBusiness, TService)
        Implements IEntityTranslator

        Public Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean Implements IEntityTranslator.CanTranslate
            Return (targetType Is GetType(TBusiness) AndAlso sourceType Is GetType(TService)) OrElse
                   (targetType Is GetType(TService) AndAlso sourceType Is GetType(TBusiness))
        End Function

        Public Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object Implements IEntityTranslator.Translate
            If targetType Is GetType(TBusiness) Then
                Return Me.ServiceToBusiness(service, CType(source, TService))
            End If
            Return Me.BusinessToService(service, CType(source, TBusiness))
        End Function

        Protected MustOverride Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As TBusiness) As TService

        Protected MustOverride Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TService) As TBusiness

    End Class

    ''' <summary>
    ''' The translator service that the shell registers: it finds the registered translator by
    ''' types, and translates arrays element by element.
    ''' </summary>
    Public Class EntityTranslatorService
        Implements IEntityTranslatorService

        Private ReadOnly _translators As New List(Of IEntityTranslator)

        Public Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator) Implements IEntityTranslatorService.RegisterEntityTranslator
            Me._translators.Add(translator)
        End Sub

        Public Function Translate(Of T)(ByVal source As Object) As T Implements IEntityTranslatorService.Translate
            Return CType(Me.Translate(GetType(T), source), T)
        End Function

        Public Function Translate(ByVal targetType As Type, ByVal source As Object) As Object Implements IEntityTranslatorService.Translate
            If source Is Nothing Then Return Nothing
            If targetType.IsArray AndAlso TypeOf source Is Array Then
                Dim items As Array = DirectCast(source, Array)
                Dim result As Array = Array.CreateInstance(targetType.GetElementType(), items.Length)
                For i As Integer = 0 To items.Length - 1
                    result.SetValue(Me.Translate(targetType.GetElementType(), items.GetValue(i)), i)
                Next
                Return result
            End If
            For Each translator As IEntityTranslator In Me._translators
                If translator.CanTranslate(targetType, source.GetType()) Then
                    Return translator.Translate(Me, targetType, source)
                End If
            Next
            Throw New InvalidOperationException(String.Format("No translator from {0} to {1} is registered.", source.GetType().FullName, targetType.FullName))
        End Function

    End Class

End Namespace
