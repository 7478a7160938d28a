' Stand-in for the shell library's record navigator (host program's library).
Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' A record navigator: a list of the records of a BindingSource (picking one moves the
    ''' BindingSource to it) and the Add, Edit and Delete buttons, which raise the events that
    ''' BaseClass_Navigator_Form handles.
    ''' </summary>
    Public Class NavigatorUserControl
        Inherits UserControl

        Private ReadOnly lblNavigator As Label
        Private ReadOnly cboRecords As ComboBox
        Private WithEvents btnAdd As Button
        Private WithEvents btnEdit As Button
        Private WithEvents btnDelete As Button
        Private ReadOnly lblPen As Label
        Private WithEvents _records As BindingSource
        Private _addIsUsed As Boolean = True
        Private _editIsUsed As Boolean = True
        Private _deleteIsUsed As Boolean = True
        Private _enableNavigation As Boolean = True
        Private _penVisible As Boolean

        Public Event AddNewItemClick As EventHandler
        Public Event EditItemClick As EventHandler
        Public Event DeleteItemClick As EventHandler

        Public Sub New()
            MyBase.New()
            Me.lblNavigator = New Label()
            Me.lblNavigator.Location = New Point(4, 2)
            Me.lblNavigator.Size = New Size(110, 21)
            Me.lblNavigator.TextAlign = ContentAlignment.MiddleRight

            Me.cboRecords = New ComboBox()
            Me.cboRecords.DropDownStyle = ComboBoxStyle.DropDownList
            Me.cboRecords.Location = New Point(118, 2)
            Me.cboRecords.Size = New Size(150, 21)

            Me.btnAdd = Me.NewButton("&Add", 280)
            Me.btnEdit = Me.NewButton("&Edit", 360)
            Me.btnDelete = Me.NewButton("&Delete", 440)

            Me.lblPen = New Label()
            Me.lblPen.Text = ChrW(&H270E)
            Me.lblPen.Font = New Font(FontFamily.GenericSansSerif, 12.0!)
            Me.lblPen.Location = New Point(522, 1)
            Me.lblPen.Size = New Size(24, 23)
            Me.lblPen.Visible = False

            Me.Size = New Size(796, 25)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblNavigator, Me.cboRecords, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.lblPen})
        End Sub

        Private Function NewButton(ByVal text As String, ByVal left As Integer) As Button
            Dim btn As New Button()
            btn.Text = text
            btn.Location = New Point(left, 1)
            btn.Size = New Size(75, 23)
            btn.Enabled = False
            Return btn
        End Function

#Region "Record list"

        Public Property NavigatorLabelText() As String
            Get
                Return Me.lblNavigator.Text
            End Get
            Set(ByVal value As String)
                Me.lblNavigator.Text = value
            End Set
        End Property

        Public Property DisplayMember() As String
            Get
                Return Me.cboRecords.DisplayMember
            End Get
            Set(ByVal value As String)
                Me.cboRecords.DisplayMember = value
            End Set
        End Property

        Public Property ValueMember() As String
            Get
                Return Me.cboRecords.ValueMember
            End Get
            Set(ByVal value As String)
                Me.cboRecords.ValueMember = value
            End Set
        End Property

        ''' <summary>
        ''' The records listed; the list shares its position, so picking a record makes it Current.
        ''' </summary>
        Public Property BindingSource() As BindingSource
            Get
                Return Me._records
            End Get
            Set(ByVal value As BindingSource)
                Me._records = value
                Me.cboRecords.DataSource = value
            End Set
        End Property

        ''' <summary>
        ''' Keeps the list on the current record once records are added or removed, as Mono's list
        ''' then loses its selection.
        ''' </summary>
        Private Sub _records_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles _records.ListChanged
            If Me.cboRecords.SelectedIndex <> Me._records.Position Then Me.cboRecords.SelectedIndex = Me._records.Position
        End Sub

        ''' <summary>
        ''' False locks the record list, so that the user cannot leave an invalid record.
        ''' </summary>
        Public Property EnableNavigation() As Boolean
            Get
                Return Me._enableNavigation
            End Get
            Set(ByVal value As Boolean)
                Me._enableNavigation = value
                Me.cboRecords.Enabled = value
            End Set
        End Property

#End Region

#Region "Buttons"

        Public Property NavigatorAddIsEnabled() As Boolean
            Get
                Return Me.btnAdd.Enabled
            End Get
            Set(ByVal value As Boolean)
                Me.btnAdd.Enabled = value
            End Set
        End Property

        Public Property NavigatorEditIsEnabled() As Boolean
            Get
                Return Me.btnEdit.Enabled
            End Get
            Set(ByVal value As Boolean)
                Me.btnEdit.Enabled = value
            End Set
        End Property

        Public Property NavigatorDeleteIsEnabled() As Boolean
            Get
                Return Me.btnDelete.Enabled
            End Get
            Set(ByVal value As Boolean)
                Me.btnDelete.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the screen offers Add at all; an unused button is hidden.
        ''' </summary>
        Public Property NavigatorAddIsUsed() As Boolean
            Get
                Return Me._addIsUsed
            End Get
            Set(ByVal value As Boolean)
                Me._addIsUsed = value
                Me.btnAdd.Visible = value
            End Set
        End Property

        Public Property NavigatorEditIsUsed() As Boolean
            Get
                Return Me._editIsUsed
            End Get
            Set(ByVal value As Boolean)
                Me._editIsUsed = value
                Me.btnEdit.Visible = value
            End Set
        End Property

        Public Property NavigatorDeleteIsUsed() As Boolean
            Get
                Return Me._deleteIsUsed
            End Get
            Set(ByVal value As Boolean)
                Me._deleteIsUsed = value
                Me.btnDelete.Visible = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the pen mark beside the buttons, telling that the records can be edited here.
        ''' </summary>
        Public Property PenVisible() As Boolean
            Get
                Return Me._penVisible
            End Get
            Set(ByVal value As Boolean)
                Me._penVisible = value
                Me.lblPen.Visible = value
            End Set
        End Property

        Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
            RaiseEvent AddNewItemClick(Me, EventArgs.Empty)
        End Sub

        Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
            RaiseEvent EditItemClick(Me, EventArgs.Empty)
        End Sub

        Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
            RaiseEvent DeleteItemClick(Me, EventArgs.Empty)
        End Sub

#End Region

    End Class

End Namespace
