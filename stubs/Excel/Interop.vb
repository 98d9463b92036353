' Stand-in for Excel and the VSTO runtime: Excel's application and ranges, over the one sheet that
' the host window shows, with the host's side of them (typing, selecting, right-clicking).
Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        ''' <summary>
        ''' The sheet is fixed at 100 rows by 26 columns (A to Z), far smaller than an Excel
        ''' worksheet's 1,048,576 rows by 16,384 columns.
        ''' </summary>
        Public Const RowCount As Integer = 100
        Public Const ColumnCount As Integer = 26
        Private Const SheetName As String = "Sheet1"

        Public Event SheetBeforeRightClick(ByVal Sh As Object, ByVal Target As Range, ByRef Cancel As Boolean)
        Public Event SheetSelectionChange(ByVal Sh As Object, ByVal Target As Range)
        Friend Event TaskPanesChanged As EventHandler

        Public ReadOnly Property CommandBars As New CommandBars()
        Public ReadOnly Property TaskPanes As New List(Of CustomTaskPane)
        Public ReadOnly Property Ribbon As New RibbonHost()
        Public Property Selection As Range
        Friend ReadOnly Values(RowCount - 1, ColumnCount - 1) As Object

        Public Sub New()
            Selection = New Range(Me, 1, 1, 1, 1, 1)
            Dim clear As CommandBarButton = CommandBars.Add("Cell").Controls.Add(MsoControlType.msoControlButton)
            clear.Caption = "Clear Contents"
            AddHandler clear.Click, AddressOf ClearContents
        End Sub

        ''' <summary>A value typed into a cell; an empty text leaves the cell empty, as in Excel.</summary>
        Public Sub SetValue(ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
            ' Any other text stays a string, whereas Excel parses typed text such as 42 into a
            ' number.
            Values(row - 1, column - 1) = If(TypeOf value Is String AndAlso value = "", Nothing, value)
        End Sub

        Public Sub SelectCells(ByVal row As Integer, ByVal column As Integer, ByVal rows As Integer, ByVal columns As Integer)
            Selection = New Range(Me, row, column, rows, columns, rows * columns)
            ' Sh is the sheet's name as a string, here and in SheetBeforeRightClick, whereas Excel
            ' passes the Worksheet object.
            RaiseEvent SheetSelectionChange(SheetName, Selection)
        End Sub

        ''' <summary>Tells the add-ins of a right-click on the selection; returns whether the cell menu opens.</summary>
        Public Function RightClick() As Boolean
            Dim cancel As Boolean = False
            RaiseEvent SheetBeforeRightClick(SheetName, Selection, cancel)
            Return Not cancel
        End Function

        Friend Sub ShowTaskPanes()
            RaiseEvent TaskPanesChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub ClearContents()
            Selection.ForEachCell(Sub(r, c) Values(r, c) = Nothing)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly sheet As Application
        Private ReadOnly row, column, rowCount, columnCount, cellCount As Integer

        Friend Sub New(ByVal sheet As Application, ByVal row As Integer, ByVal column As Integer, ByVal rows As Integer, ByVal columns As Integer, ByVal count As Integer)
            Me.sheet = sheet
            Me.row = row
            Me.column = column
            rowCount = rows
            columnCount = columns
            cellCount = count
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(sheet, row, column, rowCount, columnCount, rowCount * columnCount)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(sheet, row, column, rowCount, columnCount, rowCount)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(sheet, row, column, rowCount, columnCount, columnCount)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return cellCount
            End Get
        End Property

        ''' <summary>One cell's value, or for several cells a 1-based array indexed (row, column).</summary>
        Public ReadOnly Property Value2 As Object
            Get
                If rowCount * columnCount = 1 Then Return sheet.Values(row - 1, column - 1)
                Dim data As Array = Array.CreateInstance(GetType(Object), {rowCount, columnCount}, {1, 1})
                ForEachCell(Sub(r, c) data.SetValue(sheet.Values(r, c), r - row + 2, c - column + 2))
                Return data
            End Get
        End Property

        ''' <summary>Calls action with the 0-based sheet index of each cell.</summary>
        Friend Sub ForEachCell(ByVal action As Action(Of Integer, Integer))
            For r As Integer = row - 1 To row + rowCount - 2
                For c As Integer = column - 1 To column + columnCount - 2
                    action(r, c)
                Next
            Next
        End Sub
    End Class

End Namespace
