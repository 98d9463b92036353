' Stand-in for Excel and the VSTO runtime: the add-in's base class, its task panes, and the entry
' point through which the host starts it.
Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    ''' <summary>Marks the add-in class that the host creates.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute

        Public Sub New(ByVal index As Integer)
        End Sub
    End Class

End Namespace

Namespace Microsoft.VisualStudio.Tools.Office

    ''' <summary>What the host calls on the add-in, in this order; OnShutdown when Excel closes.</summary>
    Public Interface IOfficeEntryPoint
        Sub Initialize()
        Sub InitializeDataBindings()
        Sub FinishInitialization()
        Sub OnShutdown()
    End Interface

End Namespace

Namespace Microsoft.Office.Tools

    Public MustInherit Class AddIn
        Implements IOfficeEntryPoint

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler
        Friend Host As Excel.Application

        Protected Sub New(ByVal primaryCookie As String, ByVal identifier As String)
        End Sub

        ''' <summary>Caches data in a document; an add-in has none here.</summary>
        Protected ReadOnly Property DataHost As Object

        Protected ReadOnly Property ItemProvider As Object
            Get
                Return Me
            End Get
        End Property

        Protected ReadOnly Property HostContext As Excel.Application
            Get
                Return Host
            End Get
        End Property

        ''' <summary>The host's object of that name; Excel has only its Application here.</summary>
        Protected Function GetHostItem(Of T)(ByVal type As Type, ByVal name As String) As T
            Return CType(CObj(Host), T)
        End Function

        Protected Overridable Sub Initialize() Implements IOfficeEntryPoint.Initialize
        End Sub

        Protected Overridable Sub InitializeDataBindings() Implements IOfficeEntryPoint.InitializeDataBindings
        End Sub

        Protected Overridable Sub FinishInitialization() Implements IOfficeEntryPoint.FinishInitialization
        End Sub

        Protected Overridable Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnShutdown() Implements IOfficeEntryPoint.OnShutdown
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Function CreateRibbonExtensibilityObject() As IRibbonExtensibility
            Return Nothing
        End Function

        Friend Function RequestRibbon() As IRibbonExtensibility
            Return CreateRibbonExtensibilityObject()
        End Function

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub
    End Class

    Public NotInheritable Class CustomTaskPaneCollection
        Implements IDisposable

        Private ReadOnly host As Excel.Application
        Private ReadOnly panes As New List(Of CustomTaskPane)

        Public Sub New(ByVal itemProvider As Object, ByVal hostContext As Excel.Application, ByVal primaryCookie As String, ByVal container As Object, ByVal identifier As String)
            host = hostContext
        End Sub

        ''' <summary>A new pane holding control, hidden until Visible is set.</summary>
        Public Function Add(ByVal control As UserControl, ByVal title As String) As CustomTaskPane
            Dim pane As New CustomTaskPane(host, control, title)
            panes.Add(pane)
            host.TaskPanes.Add(pane)
            Return pane
        End Function

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each pane As CustomTaskPane In panes
                host.TaskPanes.Remove(pane)
                pane.Control.Dispose()
            Next
            panes.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' This pane has only Control, Title and Visible. An Office task pane also has a dock position,
    ''' a width and a height, which here the host window fixes at the right and 300 pixels.
    ''' </summary>
    Public NotInheritable Class CustomTaskPane
        Private ReadOnly host As Excel.Application
        Private shown As Boolean

        Public Event VisibleChanged As EventHandler
        Public ReadOnly Property Control As UserControl
        Public ReadOnly Property Title As String

        Friend Sub New(ByVal host As Excel.Application, ByVal control As UserControl, ByVal title As String)
            Me.host = host
            Me.Control = control
            Me.Title = title
        End Sub

        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(ByVal value As Boolean)
                If value = shown Then Return
                shown = value
                host.ShowTaskPanes()
                RaiseEvent VisibleChanged(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

End Namespace
