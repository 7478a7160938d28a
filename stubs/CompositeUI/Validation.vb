' Stand-in for Enterprise Library's validation block, Microsoft.Practices.EnterpriseLibrary.Validation
' (not served by any registry here). Rules are declared by self-validation only.
Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    ''' <summary>
    ''' One broken rule.
    ''' </summary>
    Public Class ValidationResult

        Private _message As String
        Private _target As Object

        Public Sub New(ByVal message As String, ByVal target As Object)
            Me._message = message
            Me._target = target
        End Sub

        Public ReadOnly Property Message() As String
            Get
                Return Me._message
            End Get
        End Property

        Public ReadOnly Property Target() As Object
            Get
                Return Me._target
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The broken rules of one validation run; valid while it holds none.
    ''' </summary>
    Public Class ValidationResults
        Implements IEnumerable(Of ValidationResult)

        Private ReadOnly _results As New List(Of ValidationResult)

        Public Sub AddResult(ByVal result As ValidationResult)
            Me._results.Add(result)
        End Sub

        Public ReadOnly Property IsValid() As Boolean
            Get
                Return Me._results.Count = 0
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me._results.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ValidationResult) Implements IEnumerable(Of ValidationResult).GetEnumerator
            Return Me._results.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Me._results.GetEnumerator()
        End Function

    End Class

    ''' <summary>
    ''' Validates an object by calling the methods that its class marks with SelfValidation.
    ''' </summary>
    Public NotInheritable Class Validation

        Private Sub New()
        End Sub

        Public Shared Function Validate(Of T)(ByVal target As T) As ValidationResults
            Dim results As New ValidationResults()
            If target Is Nothing Then Return results
            Dim type As Type = target.GetType()
            If Not type.IsDefined(GetType(HasSelfValidationAttribute), True) Then Return results
            For Each method As MethodInfo In type.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                If method.IsDefined(GetType(SelfValidationAttribute), True) Then
                    method.Invoke(target, New Object() {results})
                End If
            Next
            Return results
        End Function

    End Class

    ''' <summary>
    ''' Marks a class whose SelfValidation methods hold its rules.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)> _
    Public NotInheritable Class HasSelfValidationAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' Marks a method that takes ValidationResults and adds the rules it finds broken.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Method)> _
    Public NotInheritable Class SelfValidationAttribute
        Inherits Attribute
    End Class

End Namespace
