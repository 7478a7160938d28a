' Stand-in for the shell library's TALMEBEX.Infrastructure.Layout base screen (host program's library).
Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' Base of the module's screens: a header showing HeaderText, the last-modified date and user
    ''' labels that the screens bind, a hidden focus box, the user's rights and the switch that turns
    ''' validation on once the screen has loaded.
    ''' </summary>
    Public Class BaseClass_Form
        Inherits Form

        Protected _canEdit As Boolean
        Protected _canAdd As Boolean
        Protected _canDelete As Boolean

        ''' <summary>
        ''' False until the screen has loaded, so that binding the data raises no validation.
        ''' </summary>
        Protected _enableValidate As Boolean

        Private _currencyKept As Boolean

        Private ReadOnly lblHeader As Label
        Protected Friend WithEvents lblmodifiedDate As Label
        Protected Friend WithEvents lblModifiedUser As Label

        ''' <summary>
        ''' A focus sink out of sight: the screens focus it to take the focus off a bound control.
        ''' </summary>
        Protected Friend WithEvents txtFocus As TextBox

        Public Sub New()
            MyBase.New()
            ' The screens are laid out for 13-pixel labels, which Mono's default font overfills.
            Me.Font = New Font("Tahoma", 8.0!)
            Me.lblHeader = New Label()
            Me.lblHeader.BackColor = SystemColors.ActiveCaption
            Me.lblHeader.ForeColor = SystemColors.ActiveCaptionText
            Me.lblHeader.Font = New Font("Tahoma", 10.0!, FontStyle.Bold)
            Me.lblHeader.TextAlign = ContentAlignment.MiddleLeft
            Me.lblHeader.Location = New Point(0, 0)
            Me.lblHeader.Size = New Size(800, 25)
            Me.lblHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

            Dim lblModified As New Label()
            lblModified.AutoSize = True
            lblModified.Text = "Last modified:"
            lblModified.Location = New Point(4, 480)
            lblModified.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left

            Me.lblmodifiedDate = New Label()
            Me.lblmodifiedDate.AutoSize = True
            Me.lblmodifiedDate.Name = "lblmodifiedDate"
            Me.lblmodifiedDate.Location = New Point(90, 480)
            Me.lblmodifiedDate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left

            Me.lblModifiedUser = New Label()
            Me.lblModifiedUser.AutoSize = True
            Me.lblModifiedUser.Name = "lblModifiedUser"
            Me.lblModifiedUser.Location = New Point(250, 480)
            Me.lblModifiedUser.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left

            Me.txtFocus = New TextBox()
            Me.txtFocus.Name = "txtFocus"
            Me.txtFocus.Location = New Point(-100, -100)
            Me.txtFocus.Size = New Size(10, 20)
            Me.txtFocus.TabStop = False

            Me.ClientSize = New Size(800, 500)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblHeader, lblModified, Me.lblmodifiedDate, Me.lblModifiedUser, Me.txtFocus})
        End Sub

        ''' <summary>
        ''' The screen's title, shown in the header.
        ''' </summary>
        Public Property HeaderText() As String
            Get
                Return Me.lblHeader.Text
            End Get
            Set(ByVal value As String)
                Me.lblHeader.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Applies the rights once the screen has loaded, then turns validation on.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            Me.SetSecurity()
            Me._enableValidate = True
        End Sub

        ''' <summary>
        ''' Before the screen first shows, has its BindingSources keep their currency and their
        ''' lists as the framework's do (see CurrencyKeeper and ChildListKeeper).
        ''' </summary>
        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            If value AndAlso Not Me._currencyKept Then
                Me._currencyKept = True
                Dim sources As List(Of BindingSource) = Me.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).Select(Function(field) TryCast(field.GetValue(Me), BindingSource)).Where(Function(records) records IsNot Nothing).ToList()
                For Each records As BindingSource In sources
                    Dim keeper As New CurrencyKeeper(records)
                Next
                For Each records As BindingSource In sources.Where(Function(child) TypeOf child.DataSource Is BindingSource AndAlso child.DataMember <> String.Empty)
                    Dim follower As New ChildListKeeper(records)
                Next
            End If
            MyBase.SetVisibleCore(value)
        End Sub

        ''' <summary>
        ''' Locks (True) or unlocks (False) the screen's fields; each screen names its own.
        ''' </summary>
        Protected Overridable Sub MakeReadOnly(ByVal value As Boolean)
        End Sub

        ''' <summary>
        ''' Applies _canAdd, _canEdit and _canDelete to the screen's commands.
        ''' </summary>
        Protected Overridable Sub SetSecurity()
        End Sub

    End Class

End Namespace
