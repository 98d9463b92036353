' Stand-in for Excel and the VSTO runtime: the host program. It loads the add-in as the VSTO runtime
' does and shows one window: the ribbon's toggle buttons, the sheet and the visible task panes.
Module Program

    ''' <summary>mono Excel.exe path/to/AddIn.dll</summary>
    <STAThread>
    Public Sub Main(ByVal args As String())
        If args.Length <> 1 Then
            Console.Error.WriteLine("usage: mono Excel.exe <path of the add-in's dll>")
            Environment.Exit(2)
        End If
        Dim addInPath As String = IO.Path.GetFullPath(args(0))
        ' The add-in's own domain, configured by its dll.config. Its folder holds a copy of this
        ' assembly, from which that domain loads the host, so both see one copy of these types.
        Dim setup As New AppDomainSetup() With {.ApplicationBase = IO.Path.GetDirectoryName(addInPath), .ConfigurationFile = addInPath & ".config"}
        Dim domain As AppDomain = AppDomain.CreateDomain("AddIn", Nothing, setup)
        domain.SetData("AddInPath", addInPath)
        domain.DoCallBack(AddressOf Run)
    End Sub

    Private Sub Run()
        System.Windows.Forms.Application.Run(HostWindow.Start(AppDomain.CurrentDomain.GetData("AddInPath")))
    End Sub

End Module

Public Class HostWindow
    Inherits Form

    Public ReadOnly Property Excel As Excel.Application
    Private ReadOnly addIn As IOfficeEntryPoint
    Private WithEvents grid As New SheetGrid()
    Private ReadOnly ribbonBar As New FlowLayoutPanel() With {.Dock = DockStyle.Top, .AutoSize = True}
    Private ReadOnly panes As New Dictionary(Of CustomTaskPane, Panel)

    ''' <summary>
    ''' Creates the add-in's class marked StartupObject, initializes it, asks for its ribbon, starts it,
    ''' then loads the ribbon. Returns the window, not yet shown.
    ''' </summary>
    Public Shared Function Start(ByVal addInPath As String) As HostWindow
        ' Under Mono, a synchronous WCF call on a thread whose context is a window's may wait for a
        ' continuation posted to that blocked thread, until it times out. Excel's thread has none here.
        WindowsFormsSynchronizationContext.AutoInstall = False
        Dim excel As New Excel.Application()
        Dim type As Type = Reflection.Assembly.LoadFrom(addInPath).GetTypes().First(Function(t) t.IsDefined(GetType(Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute), False))
        Dim addIn As AddIn = Activator.CreateInstance(type)
        addIn.Host = excel
        Dim entry As IOfficeEntryPoint = addIn
        entry.Initialize()
        entry.InitializeDataBindings()
        Dim ribbon As IRibbonExtensibility = addIn.RequestRibbon()
        entry.FinishInitialization()
        excel.Ribbon.Load(ribbon)
        Return New HostWindow(excel, entry)
    End Function

    Private Sub New(ByVal excel As Excel.Application, ByVal addIn As IOfficeEntryPoint)
        Me.Excel = excel
        Me.addIn = addIn
        Text = "Excel"
        Size = New Size(1000, 600)
        grid.Dock = DockStyle.Fill
        grid.VirtualMode = True
        grid.AllowUserToAddRows = False
        For c As Integer = 0 To Global.Microsoft.Office.Interop.Excel.Application.ColumnCount - 1
            grid.Columns.Add(ChrW(AscW("A") + c), ChrW(AscW("A") + c))
        Next
        grid.RowCount = Global.Microsoft.Office.Interop.Excel.Application.RowCount
        Controls.Add(grid)
        For Each toggle As RibbonToggle In excel.Ribbon.Toggles
            Dim box As New CheckBox() With {.Appearance = Appearance.Button, .AutoCheck = False, .AutoSize = True, .Text = toggle.Label, .Tag = toggle}
            AddHandler box.Click, Sub() excel.Ribbon.Press(toggle.Id)
            ribbonBar.Controls.Add(box)
        Next
        Controls.Add(ribbonBar)
        AddHandler excel.Ribbon.Invalidated, AddressOf ShowRibbon
        AddHandler excel.TaskPanesChanged, AddressOf ShowTaskPanes
        ShowRibbon()
        ShowTaskPanes()
    End Sub

    Private Sub ShowRibbon()
        For Each box As CheckBox In ribbonBar.Controls
            box.Checked = CType(box.Tag, RibbonToggle).Pressed
        Next
    End Sub

    ''' <summary>Each visible pane at the right, under its title and a close button.</summary>
    Private Sub ShowTaskPanes()
        For Each pane As CustomTaskPane In Excel.TaskPanes
            If Not panes.ContainsKey(pane) Then
                Dim panel As New Panel() With {.Dock = DockStyle.Right, .Width = 300}
                Dim header As New Panel() With {.Dock = DockStyle.Top, .Height = 24}
                Dim close As New Button() With {.Text = "X", .Dock = DockStyle.Right, .Width = 24}
                AddHandler close.Click, Sub() pane.Visible = False
                header.Controls.Add(New Label() With {.Text = pane.Title, .Dock = DockStyle.Fill})
                header.Controls.Add(close)
                pane.Control.Dock = DockStyle.Fill
                panel.Controls.Add(pane.Control)
                panel.Controls.Add(header)
                Controls.Add(panel)
                panes(pane) = panel
            End If
            panes(pane).Visible = pane.Visible
        Next
    End Sub

    Private Sub grid_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs) Handles grid.CellValueNeeded
        e.Value = Excel.Values(e.RowIndex, e.ColumnIndex)
    End Sub

    Private Sub grid_CellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs) Handles grid.CellValuePushed
        Excel.SetValue(e.RowIndex + 1, e.ColumnIndex + 1, e.Value)
    End Sub

    ''' <summary>The selection as Excel has it: the rectangle around the selected cells.</summary>
    Private Sub grid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grid.SelectionChanged
        Dim cells As List(Of DataGridViewCell) = grid.SelectedCells.Cast(Of DataGridViewCell)().ToList()
        If cells.Count = 0 Then Return
        Dim top As Integer = cells.Min(Function(c) c.RowIndex)
        Dim left As Integer = cells.Min(Function(c) c.ColumnIndex)
        Excel.SelectCells(top + 1, left + 1, cells.Max(Function(c) c.RowIndex) - top + 1, cells.Max(Function(c) c.ColumnIndex) - left + 1)
    End Sub

    ''' <summary>A right-click selects the cell unless it is selected, then opens the "Cell" bar as a menu.</summary>
    Private Sub grid_RightClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles grid.RightClick
        Dim hit As DataGridView.HitTestInfo = grid.HitTest(e.X, e.Y)
        If hit.RowIndex < 0 OrElse hit.ColumnIndex < 0 Then Return
        If Not grid(hit.ColumnIndex, hit.RowIndex).Selected Then grid.CurrentCell = grid(hit.ColumnIndex, hit.RowIndex)
        If Not Excel.RightClick() Then Return
        Dim menu As New ContextMenuStrip()
        Dim controls As CommandBarControls = Excel.CommandBars("Cell").Controls
        For i As Integer = 1 To controls.Count
            Dim control As CommandBarControl = controls(i)
            menu.Items.Add(control.Caption, Nothing, Sub()
                                                         control.Execute()
                                                         grid.Invalidate()
                                                     End Sub)
        Next
        menu.Show(grid, e.Location)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        addIn.OnShutdown()
        MyBase.OnFormClosed(e)
    End Sub

End Class

''' <summary>The sheet. Mono's grid selects the cell under a right-click; Excel keeps the selection.</summary>
Public Class SheetGrid
    Inherits DataGridView

    Public Event RightClick As MouseEventHandler

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            RaiseEvent RightClick(Me, e)
        Else
            MyBase.OnMouseDown(e)
        End If
    End Sub
End Class

''' <summary>
''' The ribbon as Office shows it from the add-in's XML: its toggle buttons, whose callbacks are called
''' by the names that the XML gives.
''' </summary>
Public Class RibbonHost
    Implements IRibbonUI

    Private extensibility As IRibbonExtensibility
    Public ReadOnly Property Toggles As New List(Of RibbonToggle)
    Friend Event Invalidated As EventHandler

    Friend Sub Load(ByVal extensibility As IRibbonExtensibility)
        If extensibility Is Nothing Then Return
        Me.extensibility = extensibility
        Dim ui As XElement = XElement.Parse(extensibility.GetCustomUI("Microsoft.Excel.Workbook"))
        For Each toggle As XElement In ui.Descendants(ui.Name.Namespace + "toggleButton")
            Toggles.Add(New RibbonToggle() With {.Id = toggle.@id, .Label = toggle.@label, .OnAction = toggle.@onAction, .GetPressed = toggle.@getPressed})
        Next
        If ui.@onLoad IsNot Nothing Then CallByName(extensibility, ui.@onLoad, CallType.Method, Me)
        InvalidateControl(Nothing)
    End Sub

    ''' <summary>A click on a toggle: it flips, then its onAction is told the new state.</summary>
    Public Sub Press(ByVal id As String)
        Dim toggle As RibbonToggle = Toggles.Find(Function(t) t.Id = id)
        toggle.Pressed = Not toggle.Pressed
        If toggle.OnAction IsNot Nothing Then CallByName(extensibility, toggle.OnAction, CallType.Method, toggle, toggle.Pressed)
        RaiseEvent Invalidated(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Asks getPressed again, of one control or of all when ControlID is Nothing.</summary>
    Public Sub InvalidateControl(ByVal ControlID As String) Implements IRibbonUI.InvalidateControl
        For Each toggle As RibbonToggle In Toggles
            If (ControlID Is Nothing OrElse toggle.Id = ControlID) AndAlso toggle.GetPressed IsNot Nothing Then
                toggle.Pressed = CallByName(extensibility, toggle.GetPressed, CallType.Method, toggle)
            End If
        Next
        RaiseEvent Invalidated(Me, EventArgs.Empty)
    End Sub
End Class

Public Class RibbonToggle
    Implements IRibbonControl

    Public Property Id As String Implements IRibbonControl.Id
    Public Label, OnAction, GetPressed As String
    Public Pressed As Boolean
End Class
