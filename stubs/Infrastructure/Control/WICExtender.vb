' Stand-in for the shell library's field extender and its value types (host program's library).
Imports System.ComponentModel

Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' What a text box accepts: any text, or digits only (the numeric and integer types).
    ''' </summary>
    Public Enum AcceptedType
        Text
        StringType = Text
        Numeric
        NumericType = Numeric
        Int
        IntegerType = Int
    End Enum

    ''' <summary>
    ''' Marks required labels and keeps numeric text boxes to digits.
    ''' </summary>
    Public Class WICExtender
        Inherits Component

        ''' <summary>
        ''' What one text box accepts.
        ''' </summary>
        Private Class TextBoxRule
            Public ValueType As AcceptedType = AcceptedType.Text
            Public CanBeNegative As Boolean
            Public IntegerLength As Byte
        End Class

        Private ReadOnly _rules As New Dictionary(Of TextBox, TextBoxRule)
        Private ReadOnly _requiredColors As New Dictionary(Of System.Windows.Forms.Control, Color)

#Region "Required"

        ''' <summary>
        ''' Marks a required field's label red, or gives it back its own colour.
        ''' </summary>
        Public Sub SetRequired(ByVal control As System.Windows.Forms.Control, ByVal value As Boolean)
            If value AndAlso Not Me._requiredColors.ContainsKey(control) Then
                Me._requiredColors.Add(control, control.ForeColor)
                control.ForeColor = Color.Red
            ElseIf Not value AndAlso Me._requiredColors.ContainsKey(control) Then
                control.ForeColor = Me._requiredColors(control)
                Me._requiredColors.Remove(control)
            End If
        End Sub

        Public Function GetRequired(ByVal control As System.Windows.Forms.Control) As Boolean
            Return Me._requiredColors.ContainsKey(control)
        End Function

#End Region

#Region "Value types"

        Public Sub SetValueType(ByVal textBox As TextBox, ByVal value As AcceptedType)
            Me.RuleOf(textBox).ValueType = value
        End Sub

        ''' <summary>
        ''' Lets a numeric box take a leading minus sign.
        ''' </summary>
        Public Sub SetCanBeNegative(ByVal textBox As TextBox, ByVal value As Boolean)
            Me.RuleOf(textBox).CanBeNegative = value
        End Sub

        ''' <summary>
        ''' The most digits a numeric box takes; 0 for no limit.
        ''' </summary>
        Public Sub SetIntegerLength(ByVal textBox As TextBox, ByVal value As Byte)
            Me.RuleOf(textBox).IntegerLength = value
        End Sub

        ''' <summary>
        ''' The box's rule; a box seen for the first time gets one, and the key filter, once.
        ''' </summary>
        Private Function RuleOf(ByVal textBox As TextBox) As TextBoxRule
            Dim rule As TextBoxRule = Nothing
            If Not Me._rules.TryGetValue(textBox, rule) Then
                rule = New TextBoxRule()
                Me._rules.Add(textBox, rule)
                AddHandler textBox.KeyPress, AddressOf Me.OnTextBoxKeyPress
            End If
            Return rule
        End Function

        ''' <summary>
        ''' Refuses in a numeric box any key but a control key, a digit (within IntegerLength) and a
        ''' leading minus sign where the box can be negative.
        ''' </summary>
        Private Sub OnTextBoxKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            Dim textBox As TextBox = DirectCast(sender, TextBox)
            Dim rule As TextBoxRule = Me._rules(textBox)
            If rule.ValueType = AcceptedType.Text OrElse Char.IsControl(e.KeyChar) Then Return

            Dim kept As String = textBox.Text.Remove(textBox.SelectionStart, textBox.SelectionLength)
            If e.KeyChar >= "0"c AndAlso e.KeyChar <= "9"c Then
                e.Handled = rule.IntegerLength > 0 AndAlso kept.Count(Function(c) c >= "0"c AndAlso c <= "9"c) >= rule.IntegerLength
            Else
                e.Handled = Not (e.KeyChar = "-"c AndAlso rule.CanBeNegative AndAlso textBox.SelectionStart = 0 AndAlso Not kept.StartsWith("-", StringComparison.Ordinal))
            End If
        End Sub

#End Region

    End Class

End Namespace
