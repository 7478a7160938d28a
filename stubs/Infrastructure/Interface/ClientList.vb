' Stand-in for the shell library's TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList (host program's library).
Namespace TALMEBEX.Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' A list of screen objects, as the shell's entities hand them to views and services.
    ''' </summary>
    <Serializable()> _
    Public Class ClientList(Of T)
        Inherits List(Of T)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal items As IEnumerable(Of T))
            MyBase.New(If(items, New T() {}))
        End Sub

        ''' <summary>
        ''' Returns the first item whose properties named by the keys hold the given values, or Nothing.
        ''' </summary>
        Public Function FindFirstInTheList(ByVal criteria As Hashtable) As T
            For Each item As T In Me
                Dim matches As Boolean = True
                For Each key As DictionaryEntry In criteria
                    Dim prop As PropertyInfo = item.GetType().GetProperty(CStr(key.Key))
                    If prop Is Nothing OrElse Not Object.Equals(prop.GetValue(item, Nothing), key.Value) Then
                        matches = False
                        Exit For
                    End If
                Next
                If matches Then Return item
            Next
            Return Nothing
        End Function

    End Class

End Namespace
