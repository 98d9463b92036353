' Connects the SMS task pane to Excel. Startup puts a temporary button at the top of the cell
' right-click menu, subscribes to selection changes and opens the pane. Right-clicks and selection
' changes both overwrite selectedCells, so the button and GetExcelSelectedRange act on the last
' range touched. Both paths keep only cell values that ReceiverNumbers.ValidateNumber accepts,
' then either pass them to the pane control's SendSms or return them.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Office = Microsoft.Office.Core
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms

''' <summary>
''' Holds the cell-menu button, the task pane and the range last selected or right-clicked, which the
''' send commands read.
''' </summary>
Public Class ThisAddIn

    Private WithEvents sendSmsButton As Office.CommandBarButton
    Private WithEvents sendSmsControl As JalnerelSendSms
    Friend WithEvents taskPane As Microsoft.Office.Tools.CustomTaskPane
    Private ribbon As ForecastRibbon
    Private selectedCells As Excel.Range

    ''' <summary>
    ''' ribbon is used without a check, so it must already exist when the pane's visibility first
    ''' changes; CreateRibbonExtensibilityObject assigns it.
    ''' </summary>
    Private Sub taskPane_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles taskPane.VisibleChanged
        ribbon.UpdateState(taskPane.Visible)
    End Sub

    Protected Overrides Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        ribbon = New ForecastRibbon()
        Return ribbon
    End Function

    Private Sub ThisAddIn_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' After the control type come Id and Parameter, both omitted, then Before:=1 to put the
        ' button first and Temporary:=True so it is not saved with the menu.
        sendSmsButton = CType(Application.CommandBars("Cell").Controls.Add(Office.MsoControlType.msoControlButton, , , 1, True), Office.CommandBarButton)
        sendSmsButton.Style = Office.MsoButtonStyle.msoButtonIconAndCaption
        sendSmsButton.Caption = "Send Sms(Jalnerel)"
        sendSmsButton.Tag = "0"
        sendSmsButton.Picture = getImage()
        AddHandler Application.SheetSelectionChange, AddressOf OnChangeSelection
        ShowTaskPane(True)
    End Sub

    ''' <summary>
    ''' If loading or converting the resource throws, the error is shown and Nothing is returned, so
    ''' the button gets no picture.
    ''' </summary>
    Private Function getImage() As stdole.IPictureDisp
        Dim bm As stdole.IPictureDisp = Nothing
        Try
            Dim ims As New ImageList()
            ims.Images.Add(My.Resources.jalnerel)
            bm = ConvertImage.Convert(ims.Images(0))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return bm
    End Function

    Private Sub ThisAddIn_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown

    End Sub


    ''' <summary>
    ''' The control and pane are created only on the first call, with the control linked back to
    ''' this add-in before the pane hosts it. Every call then sets Visible.
    ''' </summary>
    Friend Sub ShowTaskPane(ByVal display As Boolean)
        If sendSmsControl Is Nothing Then
            sendSmsControl = New JalnerelSendSms()
            sendSmsControl.SetParentContain(Me)
            taskPane = CustomTaskPanes.Add(sendSmsControl, My.Settings.addinTitle)
        End If
        If taskPane IsNot Nothing Then
            taskPane.Visible = display
        End If
    End Sub

    ''' <summary>
    ''' Cancel is left False, so the menu still opens and its button acts on the range that was
    ''' right-clicked.
    ''' </summary>
    Private Sub Application_SheetBeforeRightClick(ByVal Sh As Object, ByVal Target As Excel.Range, ByRef Cancel As Boolean) Handles Application.SheetBeforeRightClick
        selectedCells = Target
    End Sub
   
    Private Sub sendSmsButton_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles sendSmsButton.Click
        ShowTaskPane(True)

        Dim selection As Excel.Range = selectedCells.Cells
        ' Value2 gives a 1-based array indexed (row, column), and columns form the outer loop, so
        ' A1:B2 yields A1, A2, B1, B2. numbers is sized to the cell count, so with 3 valid cells
        ' out of 4 the last slot stays Nothing when sent.
        If selection.Count > 1 Then
            Dim data As Array = selection.Value2
            Dim goodIndex As Integer = 0
            Dim numbers(selection.Count - 1) As String
            For i As Integer = 1 To selection.Columns.Count
                For j As Integer = 1 To selection.Rows.Count
                    If data(j, i) IsNot Nothing Then
                        Dim val As String = ReceiverNumbers.ValidateNumber(data(j, i))
                        If val <> String.Empty Then
                            numbers(goodIndex) = val
                            goodIndex = goodIndex + 1
                        End If
                    End If
                Next
            Next
            If goodIndex > 0 Then
                sendSmsControl.SendSms(numbers)
            Else
                MessageBox.Show("No Receiver Number selected", "Jalnerel Addin")
            End If

        Else
            ' A single cell's Value2 is a scalar, not an array, so it is read directly.
            If selection.Count = 1 Then
                Dim val(0) As String
                val(0) = selection.Value2
                Dim num As String = ReceiverNumbers.ValidateNumber(val(0))
                If num <> String.Empty Then
                    val(0) = num
                    sendSmsControl.SendSms(val)
                Else
                    MessageBox.Show("No Receiver Number selected", "Jalnerel Addin")
                End If
            End If
        End If
    End Sub

    Public Sub OnChangeSelection(ByVal Sh As Object, ByVal Target As Excel.Range)
        selectedCells = Target
    End Sub

    ''' <summary>
    ''' Returns the numbers only for a multi-cell range with at least one valid entry. A single
    ''' valid cell is sent straight to the pane, and every other case returns Nothing.
    ''' </summary>
    Public Function GetExcelSelectedRange() As String()
        ShowTaskPane(True)
        Dim selection As Excel.Range
        If Not selectedCells Is Nothing Then
            selection = selectedCells.Cells
        Else
            MessageBox.Show("No Receiver Number selected", "Jalnerel Addin")
            Return Nothing
        End If
        If selection.Count > 1 Then
            Try
                Dim data As Array = selection.Value2
                Dim goodIndex As Integer = 0
                Dim numbers(selection.Count - 1) As String
                For i As Integer = 1 To selection.Columns.Count
                    For j As Integer = 1 To selection.Rows.Count
                        If data(j, i) IsNot Nothing Then
                            Dim val As String = ReceiverNumbers.ValidateNumber(data(j, i))
                            If val <> String.Empty Then
                                numbers(goodIndex) = val
                                goodIndex += 1
                            End If
                        End If
                    Next
                Next
                If goodIndex > 0 Then
                    Return numbers
                Else
                    MessageBox.Show("No Receiver Number selected", "Jalnerel Addin")
                End If
            Catch ex As Exception
                MessageBox.Show("Error when sending message", "Jalnerel add in")
                Return Nothing
            End Try
        Else
            If selection.Count = 1 Then
                Dim val(0) As String
                val(0) = selection.Value2
                Dim num As String = ReceiverNumbers.ValidateNumber(val(0))
                If num <> String.Empty Then
                    val(0) = num
                    sendSmsControl.SendSms(val)
                Else
                    MessageBox.Show("No Receiver Number selected", "Jalnerel Addin")
                End If
            End If
        End If
        Return Nothing
    End Function

End Class
