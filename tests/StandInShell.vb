Imports System.IO
Imports System.Xml.Linq
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.OperationProxyService.Services
Imports TALMEBEX.Services.Operations.BusinessObjects
Imports TALMEBEX.Shell
Imports TALMEBEX.StockInventorySummary.Interface.BusinessEntities

' The screens share one message loop and the stand-ins share one store: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the stand-in shell on the shipped data and reaches into it as the tests need: controls by
''' name, presenters from the root WorkItem, the shell's commands and its message list.
''' </summary>
Friend Module StandInShell

    ''' <summary>
    ''' Starts and shows the shell on a copy of the shipped data file, changed first by edit when
    ''' given. Disposing the shell does not raise FormClosing, so it asks nothing. A message box
    ''' would wait for a user: one that shows is closed and fails the test when the shell is
    ''' disposed, unless the test is confirming.
    ''' </summary>
    Public Function Start(Optional ByVal edit As Action(Of XElement) = Nothing) As ShellForm
        Dim data As XElement = XElement.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.xml"))
        If edit IsNot Nothing Then edit(data)
        Dim file As String = Path.GetTempFileName()
        Try
            data.Save(file)
            Dim shell As ShellForm = ShellForm.Start(file)
            Dim asked As New List(Of String)
            Dim guard As New Timer() With {.Interval = 500, .Enabled = True}
            AddHandler guard.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(form) form.Modal).ToList()
                                           If Confirming Then
                                               box.DialogResult = DialogResult.Yes
                                           Else
                                               asked.Add(box.Text)
                                               box.Close()
                                           End If
                                       Next
                                   End Sub
            AddHandler shell.Disposed, Sub()
                                           guard.Dispose()
                                           If asked.Count > 0 Then Throw New Xunit.Sdk.XunitException("A message box was shown: " & String.Join(", ", asked))
                                       End Sub
            shell.Show()
            Application.DoEvents()
            Return shell
        Finally
            IO.File.Delete(file)
        End Try
    End Function

    ''' <summary>
    ''' While set, a message box that shows is answered Yes, as the user confirming, and fails nothing.
    ''' </summary>
    Public Confirming As Boolean

    ''' <summary>
    ''' A data edit that gives the Shipments screen these view and update levels.
    ''' </summary>
    Public Function ShipmentsLevels(ByVal viewLevel As String, ByVal updateLevel As String) As Action(Of XElement)
        Return Sub(data)
                   Dim screen As XElement = data.Elements("screen").Single(Function(e) e.Attribute("Name").Value = ShellForm.ShipmentsTopic)
                   screen.SetAttributeValue("ViewLevel", viewLevel)
                   screen.SetAttributeValue("UpdateLevel", updateLevel)
               End Sub
    End Function

    ''' <summary>
    ''' Clicks the shell's command with this text (Summary, Shipments, Save or Close).
    ''' </summary>
    Public Sub Click(ByVal shell As ShellForm, ByVal command As String)
        shell.Controls.OfType(Of ToolStrip)().SelectMany(Function(bar) bar.Items.Cast(Of ToolStripItem)()).First(Function(item) item.Text = command).PerformClick()
        Application.DoEvents()
    End Sub

    Public Function Find(Of T As Control)(ByVal shell As ShellForm, ByVal name As String) As T
        Return DirectCast(shell.Controls.Find(name, True).Single(), T)
    End Function

    Public Function Presenter(Of T)(ByVal shell As ShellForm) As T
        Return shell.RootWorkItem.Items.OfType(Of T)().Single()
    End Function

    ''' <summary>
    ''' The messages that the shell's message list shows.
    ''' </summary>
    Public Function Messages(ByVal shell As ShellForm) As String()
        Return shell.Controls.OfType(Of ListBox)().Single().Items.Cast(Of Object)().Select(Function(item) item.ToString()).ToArray()
    End Function

    ''' <summary>
    ''' Types into a text box and leaves it: the binding writes the text to its item.
    ''' </summary>
    Public Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        box.DataBindings(0).WriteValue()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Edits a grid cell as the user does: puts it in edit, enters the value (a text, or the value
    ''' picked in a combo box, which commits the pick) and ends the edit.
    ''' </summary>
    Public Sub EditCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal column As String, ByVal value As Object)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.BeginEdit(True)
        If TypeOf grid.EditingControl Is ComboBox Then
            DirectCast(grid.EditingControl, ComboBox).SelectedValue = value
            GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid.EditingControl, {EventArgs.Empty})
        Else
            grid.EditingControl.Text = CStr(value)
        End If
        grid.EndEdit()
        Application.DoEvents()
    End Sub

    Public Function Translator(ByVal shell As ShellForm) As IEntityTranslatorService
        Return shell.RootWorkItem.Services.Get(Of IEntityTranslatorService)()
    End Function

    ''' <summary>
    ''' The stored dataset as the screens hold it, through the translators that the module registered.
    ''' </summary>
    Public Function ScreenDataset(ByVal shell As ShellForm) As cStateFIDatasetEntity
        Return Translator(shell).Translate(Of cStateFIDatasetEntity)(New Global.TALMEBEX.OperationProxyService.Services.OperationProxyService().GetStateFI())
    End Function

End Module

''' <summary>
''' The shell's operation proxy, keeping the dataset that SaveStateFI was last sent.
''' </summary>
Friend Class SaveRecorder
    Implements IOperationProxyService

    Private ReadOnly _proxy As New Global.TALMEBEX.OperationProxyService.Services.OperationProxyService()

    Public Property Sent As StateFIDatasetEntity

    Public Function GetStateFI() As StateFIDatasetEntity Implements IOperationProxyService.GetStateFI
        Return Me._proxy.GetStateFI()
    End Function

    Public Function SaveStateFI(ByVal dataset As StateFIDatasetEntity) As StateFIDatasetEntity Implements IOperationProxyService.SaveStateFI
        Me.Sent = dataset
        Return Me._proxy.SaveStateFI(dataset)
    End Function

End Class
