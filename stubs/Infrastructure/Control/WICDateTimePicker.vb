' Stand-in for the shell library's date picker (host program's library).
Imports System.ComponentModel
Imports System.Globalization

Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' A date box with a drop-down calendar. Value is Date.MinValue while the box is empty, and
    ''' NullableOffset is the same value, Nothing while empty, for binding. A valid date that the
    ''' user types or picks (or an emptied box where CanBeNull) is written back to the bindings, whose
    ''' designers say DataSourceUpdateMode.Never, and raises ValidDateEntered; text that is no valid
    ''' date gives way to the last value. BindType, IncompleteDate, UseUTC and UsingShortDate are kept
    ''' for the designer.
    ''' </summary>
    Public Class WICDateTimePicker
        Inherits UserControl

        Public Enum BindTypes
            [Object]
            [Date]
            NullableOffset
        End Enum

        ''' <summary>
        ''' The dates the user may enter: any, from today on, or up to today.
        ''' </summary>
        Public Enum DateTypes
            Any
            FutureOnly
            PastOnly
        End Enum

        Private WithEvents txtDate As TextBox
        Private WithEvents btnCalendar As Button
        Private WithEvents calMonth As MonthCalendar
        Private ReadOnly _dropDown As ToolStripDropDown
        Private _value As Date = Date.MinValue
        Private _customFormat As String = "MM/dd/yyyy"

        Public Event ValidDateEntered As EventHandler

        Public Sub New()
            MyBase.New()
            Me.txtDate = New TextBox()
            Me.txtDate.Dock = DockStyle.Fill
            Me.btnCalendar = New Button()
            Me.btnCalendar.Dock = DockStyle.Right
            Me.btnCalendar.Width = 20
            Me.btnCalendar.Text = ChrW(&H25BC)
            Me.btnCalendar.Font = New Font(FontFamily.GenericSansSerif, 6.0!)
            Me.btnCalendar.TabStop = False
            Me.calMonth = New MonthCalendar()
            Me.calMonth.MaxSelectionCount = 1
            Me._dropDown = New ToolStripDropDown()
            Me._dropDown.Items.Add(New ToolStripControlHost(Me.calMonth))
            Me.Controls.Add(Me.txtDate)
            Me.Controls.Add(Me.btnCalendar)
            Me.Size = New Size(100, 20)
        End Sub

#Region "Properties"

        Public Property BindType As BindTypes
        Public Property DateType As DateTypes
        Public Property CanBeNull As Boolean
        Public Property IncompleteDate As Boolean

        ''' <summary>
        ''' True lets any date in, whatever DateType says.
        ''' </summary>
        Public Property SuppressValidation As Boolean
        Public Property UseUTC As Boolean
        Public Property UsingShortDate As Boolean

        Public Property CalendarForeColor() As Color
            Get
                Return Me.calMonth.ForeColor
            End Get
            Set(ByVal value As Color)
                Me.calMonth.ForeColor = value
            End Set
        End Property

        Public Property CalendarMonthBackground() As Color
            Get
                Return Me.calMonth.BackColor
            End Get
            Set(ByVal value As Color)
                Me.calMonth.BackColor = value
            End Set
        End Property

        Public Property CustomFormat() As String
            Get
                Return Me._customFormat
            End Get
            Set(ByVal value As String)
                Me._customFormat = value
                Me.ShowValue()
            End Set
        End Property

        Public Property [ReadOnly]() As Boolean
            Get
                Return Me.txtDate.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Me.txtDate.ReadOnly = value
                Me.btnCalendar.Enabled = Not value
            End Set
        End Property

        ''' <summary>
        ''' The date shown; Date.MinValue while empty.
        ''' </summary>
        Public Property Value() As Date
            Get
                Return Me._value
            End Get
            Set(ByVal value As Date)
                Me._value = value
                Me.ShowValue()
            End Set
        End Property

        ''' <summary>
        ''' The date shown, Nothing while empty: the property that the designers bind.
        ''' </summary>
        Public Property NullableOffset() As Date?
            Get
                If Me._value = Date.MinValue Then Return Nothing
                Return Me._value
            End Get
            Set(ByVal value As Date?)
                Me.Value = value.GetValueOrDefault(Date.MinValue)
            End Set
        End Property

#End Region

#Region "Shared with the date column"

        ''' <summary>
        ''' The date in the format given; blank for Date.MinValue.
        ''' </summary>
        Friend Shared Function FormatDate(ByVal value As Date, ByVal format As String) As String
            If value = Date.MinValue Then Return String.Empty
            Return value.ToString(format, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Reads a date in the format given, or any date that the invariant culture reads.
        ''' </summary>
        Friend Shared Function TryParseDate(ByVal text As String, ByVal format As String, ByRef value As Date) As Boolean
            Return Date.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, value) _
                OrElse Date.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, value)
        End Function

#End Region

#Region "Entry"

        Private Sub ShowValue()
            Me.txtDate.Text = FormatDate(Me._value, Me._customFormat)
        End Sub

        Private Function IsAllowed(ByVal value As Date) As Boolean
            If Me.SuppressValidation Then Return True
            Select Case Me.DateType
                Case DateTypes.FutureOnly
                    Return value.Date >= Date.Today
                Case DateTypes.PastOnly
                    Return value.Date <= Date.Today
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Takes a date the user entered: shows it, writes it to the bindings, and tells.
        ''' </summary>
        Private Sub EnterDate(ByVal value As Date)
            If value = Me._value Then Return
            Me.Value = value
            For Each dateBinding As Binding In Me.DataBindings
                dateBinding.WriteValue()
            Next
            RaiseEvent ValidDateEntered(Me, EventArgs.Empty)
        End Sub

        Private Sub txtDate_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtDate.Validating
            Dim text As String = Me.txtDate.Text.Trim()
            Dim entered As Date
            If text.Length = 0 Then
                If Me.CanBeNull Then Me.EnterDate(Date.MinValue)
            ElseIf TryParseDate(text, Me._customFormat, entered) AndAlso Me.IsAllowed(entered) Then
                Me.EnterDate(entered)
            End If
            Me.ShowValue()
        End Sub

        Private Sub btnCalendar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalendar.Click
            If Me._value <> Date.MinValue Then Me.calMonth.SetDate(Me._value)
            Me._dropDown.Show(Me, 0, Me.Height)
        End Sub

        Private Sub calMonth_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles calMonth.DateSelected
            Me._dropDown.Close()
            If Me.IsAllowed(e.Start) Then Me.EnterDate(e.Start)
        End Sub

#End Region

    End Class

End Namespace
