' Stand-in for the shell library's TALMEBEX.Infrastructure.Interface.BusinessEntities base types
' (host program's library).
Imports System.ComponentModel
Imports Microsoft.Practices.EnterpriseLibrary.Validation

Namespace TALMEBEX.Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' Base of the screen objects: the change flags, the snapshot of the values as loaded, and the
    ''' insert and modify stamps with their local forms for display.
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class cWICBusinessObject

        Private ReadOnly _originalValues As New Dictionary(Of String, Object)

        Public Property isNew As Boolean
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property LocalInsertDt As Date
        Public Property ModifiedUserName As String
        Public Property ModifiedDate As String
        Public Property LocalModifiedDt As Date
        Public Property LocalModifiedDate As String

        ''' <summary>
        ''' The values as loaded, by property name; the translators fill it.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property OriginalValues() As Dictionary(Of String, Object)
            Get
                Return Me._originalValues
            End Get
        End Property

        ''' <summary>
        ''' True while any property differs from its entry in OriginalValues.
        ''' </summary>
        Public ReadOnly Property isChanged() As Boolean
            Get
                For Each entry As KeyValuePair(Of String, Object) In Me._originalValues
                    Dim prop As PropertyInfo = Me.GetType().GetProperty(entry.Key)
                    If prop IsNot Nothing AndAlso Not Object.Equals(prop.GetValue(Me, Nothing), entry.Value) Then
                        Return True
                    End If
                Next
                Return False
            End Get
        End Property

        ''' <summary>
        ''' True while the object breaks none of its validation rules.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property IsValid() As Boolean
            Get
                Return Validation.Validate(Me).IsValid
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A broken rule whose Message is the number of an error message and whose Parameters fill
    ''' that message's placeholders.
    ''' </summary>
    Public Class WICValidationResult
        Inherits ValidationResult

        Private ReadOnly _parameters As Object()

        Public Sub New(ByVal messageNumber As Integer, ByVal target As Object, ByVal ParamArray parameters As Object())
            MyBase.New(messageNumber.ToString(), target)
            Me._parameters = parameters
        End Sub

        Public ReadOnly Property Parameters() As Object()
            Get
                Return Me._parameters
            End Get
        End Property

    End Class

End Namespace
