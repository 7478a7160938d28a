' Stand-in for the host program (the smart client's shell): it loads the data file, builds the root
' WorkItem with the stand-in services, runs the module's ModuleController and shows a main window with
' the MainWorkspace, a status line, a message list and the commands that open, save and close the
' module's screens.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.WinForms
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.StockInventorySummary

Public Module Program

    ''' <summary>
    ''' Starts the shell with the data file named as the first argument, else the shipped one.
    ''' </summary>
    <STAThread()> _
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Dim dataFile As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.xml"))
        Application.Run(ShellForm.Start(dataFile))
    End Sub

End Module

''' <summary>
''' The shell's main window.
''' </summary>
Public Class ShellForm
    Inherits Form

    Public Const SummaryTopic As String = "State FI Stock Inventory - Summary"
    Public Const ShipmentsTopic As String = "State FI Stock Inventory - Shipments"

    Private ReadOnly _workItem As WorkItem
    Private ReadOnly _workspace As New DeckWorkspace()
    Private ReadOnly _messages As New ListBox()
    Private ReadOnly _status As New ToolStripStatusLabel("Ready")

    ''' <summary>
    ''' Loads the data, builds the root WorkItem with the services and runs the module.
    ''' </summary>
    Public Shared Function Start(ByVal dataFile As String) As ShellForm
        TALMEBEX.StandIns.StandInData.Load(dataFile)
        Dim workItem As New WorkItem()
        workItem.Services.Add(Of LoginController.Interface.Services.ILoginService)(New LoginController.Services.LoginService())
        workItem.Services.Add(Of UserController.Interface.Services.IUserService)(New UserController.Services.UserService())
        workItem.Services.Add(Of CodeController.Interface.Services.ICodeService)(New CodeController.Services.CodeService())
        workItem.Services.Add(Of SystemParameterController.Interface.Services.ISystemParameterService)(New SystemParameterController.Services.SystemParameterService())
        workItem.Services.Add(Of ErrorMessageController.Interface.Services.IErrorMessageService)(New ErrorMessageController.Services.ErrorMessageService())
        workItem.Services.Add(Of SecurityController.Interface.Services.ISecurityService)(New SecurityController.Services.SecurityService())
        workItem.Services.Add(Of LAClinicCountiesController.Interface.Services.ILocalAgencyService)(New LAClinicCountiesController.Services.LocalAgencyService())
        workItem.Services.Add(Of OperationProxyService.Services.IOperationProxyService)(New OperationProxyService.Services.OperationProxyService())
        workItem.Services.Add(Of IEntityTranslatorService)(New EntityTranslatorService())

        Dim shell As New ShellForm(workItem)
        workItem.Items.Add(shell)
        workItem.Items.AddNew(Of ModuleController)().Run()
        Return shell
    End Function

    Private Sub New(ByVal workItem As WorkItem)
        Me._workItem = workItem
        Me.Text = "State FI Stock Inventory"
        Me.ClientSize = New Size(820, 660)
        Me._workspace.Dock = DockStyle.Fill
        Me._messages.Dock = DockStyle.Bottom
        Me._messages.Height = 60
        Me._messages.ForeColor = Color.DarkRed
        Dim commands As New ToolStrip()
        commands.Items.Add("Summary", Nothing, Sub() Me.OpenScreen(SummaryTopic))
        commands.Items.Add("Shipments", Nothing, Sub() Me.OpenScreen(ShipmentsTopic))
        commands.Items.Add("Save", Nothing, Sub() Me._workItem.Commands("Save").Execute())
        commands.Items.Add("Close", Nothing, Sub() Me.Publish("CloseYourView", New EventArgs(Of Boolean)(True)))
        Dim statusLine As New StatusStrip()
        statusLine.Items.Add(Me._status)
        Me.Controls.Add(Me._workspace)
        Me.Controls.Add(Me._messages)
        Me.Controls.Add(commands)
        Me.Controls.Add(statusLine)
        workItem.Workspaces.Add(Me._workspace, "MainWorkspace")
    End Sub

    Public ReadOnly Property RootWorkItem() As WorkItem
        Get
            Return Me._workItem
        End Get
    End Property

    ''' <summary>
    ''' Hands the open screen's data on, closes it, and opens the other screen only if it closed.
    ''' </summary>
    Public Sub OpenScreen(ByVal topic As String)
        Me.Publish("State FI", EventArgs.Empty)
        Dim closing As New EventArgs(Of Boolean)(True)
        Me.Publish("CloseYourView", closing)
        If closing.Data Then Me.Publish(topic, EventArgs.Empty)
    End Sub

    Public Sub Publish(ByVal topic As String, ByVal e As EventArgs)
        Me._workItem.EventTopics(topic).Fire(Me, e)
    End Sub

    <EventSubscription("StatusUpdate", ThreadOption.UserInterface)> _
    Public Sub OnStatusUpdate(ByVal sender As Object, ByVal e As EventArgs(Of String))
        Me._status.Text = e.Data
    End Sub

    <EventSubscription("ShowMessages", ThreadOption.UserInterface)> _
    Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)))
        Me._messages.Items.Clear()
        For Each message As ErrorMessageController.Interface.BusinessEntities.cErrorMessage In e.Data
            Me._messages.Items.Add(message.PublicErrorDc)
        Next
    End Sub

    ''' <summary>
    ''' Closing the shell asks the open screen first, and stays open if it refuses.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        Dim closing As New EventArgs(Of Boolean)(True)
        Me.Publish("Close", closing)
        e.Cancel = Not closing.Data
        MyBase.OnFormClosing(e)
    End Sub

End Class
