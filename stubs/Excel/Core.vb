' Stand-in for Excel and the VSTO runtime: the Office command bars and ribbon interfaces that the
' add-in uses.
Namespace Microsoft.Office.Core

    Public Enum MsoControlType
        msoControlButton = 1
    End Enum

    Public Enum MsoButtonStyle
        msoButtonIconAndCaption = 3
    End Enum

    Public Class CommandBars
        Private ReadOnly bars As New Dictionary(Of String, CommandBar)

        Default Public ReadOnly Property Item(ByVal name As String) As CommandBar
            Get
                Return bars(name)
            End Get
        End Property

        Public Function Add(ByVal name As String) As CommandBar
            bars(name) = New CommandBar()
            Return bars(name)
        End Function
    End Class

    Public Class CommandBar
        Public ReadOnly Property Controls As New CommandBarControls()
    End Class

    Public Class CommandBarControls
        Private ReadOnly items As New List(Of CommandBarControl)

        ''' <summary>The control at a 1-based index.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As CommandBarControl
            Get
                Return items(index - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        ''' <summary>
        ''' Adds a button before the control at the 1-based index Before, or last. Nothing outlives
        ''' the host here, so every control is temporary.
        ''' </summary>
        Public Function Add(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            ' Always builds a button: Type is not read, nor are Id and Parameter, whereas Office
            ' creates the kind of control that Type names.
            Dim control As New CommandBarButton()
            items.Insert(If(Before Is Nothing, items.Count, CInt(Before) - 1), control)
            Return control
        End Function
    End Class

    Public MustInherit Class CommandBarControl
        Public Property Caption As String
        Public Property Tag As String

        Public MustOverride Sub Execute()
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)
        Public Property Style As MsoButtonStyle
        Public Property Picture As stdole.IPictureDisp

        Public Overrides Sub Execute()
            ' A handler's CancelDefault is never read here; in Office, setting it to True stops
            ' the control's built-in action.
            Dim cancelDefault As Boolean = False
            RaiseEvent Click(Me, cancelDefault)
        End Sub
    End Class

    Public Interface IRibbonExtensibility
        Function GetCustomUI(ByVal RibbonID As String) As String
    End Interface

    Public Interface IRibbonUI
        Sub InvalidateControl(ByVal ControlID As String)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
    End Interface

End Namespace
