' Stand-in for the shell library's date column of its data grid (host program's library).
Imports System.ComponentModel

Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' A text column of dates: its cells show the date in CustomFormat, an empty date
    ''' (Date.MinValue or Nothing) as blank, and read typed dates back. BindType, DateType, UseUTC
    ''' and CanBeNull are kept for the designer; the entities' validation judges the dates.
    ''' </summary>
    Public Class DataGridViewDatePickerColumn
        Inherits DataGridViewTextBoxColumn

        Public Sub New()
            MyBase.New()
            Me.CellTemplate = New DataGridViewDatePickerCell()
        End Sub

        Public Property CustomFormat As String = "MM/dd/yyyy"
        Public Property BindType As WICDateTimePicker.BindTypes
        Public Property DateType As WICDateTimePicker.DateTypes
        Public Property UseUTC As Boolean
        Public Property CanBeNull As Boolean

    End Class

    ''' <summary>
    ''' A cell of DataGridViewDatePickerColumn.
    ''' </summary>
    Public Class DataGridViewDatePickerCell
        Inherits DataGridViewTextBoxCell

        Private ReadOnly Property CustomFormat() As String
            Get
                Return DirectCast(Me.OwningColumn, DataGridViewDatePickerColumn).CustomFormat
            End Get
        End Property

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            If TypeOf value Is Date Then Return WICDateTimePicker.FormatDate(CDate(value), Me.CustomFormat)
            Return String.Empty
        End Function

        ''' <summary>
        ''' Blank gives Nothing (Date.MinValue for a Date value); otherwise the date in CustomFormat,
        ''' or any date the invariant culture reads. Text that is no date keeps the cell's value.
        ''' </summary>
        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            Dim text As String = Convert.ToString(formattedValue).Trim()
            If text.Length = 0 Then
                If Me.ValueType Is GetType(Date) Then Return Date.MinValue
                Return Nothing
            End If
            Dim d As Date
            If WICDateTimePicker.TryParseDate(text, Me.CustomFormat, d) Then Return d
            Return Me.GetValue(Me.RowIndex)
        End Function

    End Class

End Namespace
