' Stand-in for the shell library's data binding (host program's library).
Imports System.Globalization

Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' The binding that the screens' designers use: a plain Binding that, where Mono's falls short,
    ''' keeps its formattingEnabled (so that the format string applies) and reads back an empty
    ''' value into a Nullable property and a number shown with group separators (e.g. "1,200").
    ''' </summary>
    Public Class WicBinding
        Inherits Binding

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled)
            Me.FormattingEnabled = formattingEnabled
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, ByVal dataSourceUpdateMode As DataSourceUpdateMode)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode)
            Me.FormattingEnabled = formattingEnabled
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, ByVal dataSourceUpdateMode As DataSourceUpdateMode, ByVal nullValue As Object, ByVal formatString As String)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode, nullValue, formatString)
            Me.FormattingEnabled = formattingEnabled
        End Sub

        Protected Overrides Sub OnParse(ByVal cevent As ConvertEventArgs)
            MyBase.OnParse(cevent)
            If cevent.DesiredType.IsInstanceOfType(cevent.Value) Then Return
            Dim target As Type = If(Nullable.GetUnderlyingType(cevent.DesiredType), cevent.DesiredType)
            Dim text As String = Convert.ToString(cevent.Value).Trim()
            Dim number As Decimal
            If text.Length = 0 Then
                If target IsNot cevent.DesiredType Then cevent.Value = Nothing
            ElseIf Type.GetTypeCode(target) >= TypeCode.SByte AndAlso Type.GetTypeCode(target) <= TypeCode.Decimal _
                    AndAlso Decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, number) Then
                cevent.Value = Convert.ChangeType(number, target)
            End If
        End Sub

    End Class

End Namespace
