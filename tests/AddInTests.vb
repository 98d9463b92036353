''' <summary>
''' The add-in as the stand-in Excel loads and drives it, sending through the stand-in SMS service.
''' </summary>
Public Class AddInTests
    Implements IClassFixture(Of HostFixture)

    ''' <summary>
    ''' xUnit builds one HostFixture for the whole class, so every test shares the same add-in
    ''' window and message list, and each test must read its results from the Run that it made
    ''' itself.
    ''' </summary>
    Private ReadOnly fixture As HostFixture
    Private ReadOnly excel As Microsoft.Office.Interop.Excel.Application

    Public Sub New(ByVal fixture As HostFixture)
        Me.fixture = fixture
        excel = fixture.Window.Excel
    End Sub

    ''' <summary>
    ''' Finds a control by its name on the first task pane, the one that the startup test expects to
    ''' be the only pane.
    ''' </summary>
    Private Function Field(ByVal name As String) As Control
        Return excel.TaskPanes(0).Control.Controls(name)
    End Function

    ''' <summary>
    ''' The returned list holds the message-box texts shown during the click, so an empty list means
    ''' the log-in went through without complaint.
    ''' </summary>
    Private Function LogIn(ByVal passWord As String) As List(Of String)
        Return fixture.Run(Sub()
                               Field("txtUserName").Text = HostFixture.UserName
                               Field("txtPassword").Text = passWord
                               CType(Field("btnLogIn"), Button).PerformClick()
                           End Sub)
    End Function

    ''' <summary>
    ''' Logs in, types message, types values into rows rows from (row, 1) on, column by column,
    ''' selects them, then sends through the cell menu or the pane's Send.
    ''' </summary>
    Private Function Send(ByVal message As String, ByVal cellMenu As Boolean, ByVal lines As Integer, ByVal row As Integer, ByVal rows As Integer, ParamArray values As String()) As List(Of String)
        Assert.Empty(LogIn(HostFixture.PassWord))
        Return fixture.Run(Sub()
                               Field("txtMessage").Text = message
                               For i As Integer = 0 To values.Length - 1
                                   ' Mod binds tighter than +, so this fills the cells column by
                                   ' column: with row 1 and rows 3, value 4 lands in row 1 + 1 =
                                   ' 2, column 1 + 4 \ 3 = 2.
                                   excel.SetValue(row + i Mod rows, 1 + i \ rows, values(i))
                               Next
                               ' The column count is values.Length / rows rounded up: 6 values
                               ' over 3 rows give (6 + 2) \ 3 = 2 columns.
                               excel.SelectCells(row, 1, rows, (values.Length + rows - 1) \ rows)
                               If Not cellMenu Then
                                   CType(Field("btnSend"), Button).PerformClick()
                               ElseIf excel.RightClick() Then
                                   ' Takes the first Cell-menu entry, which the startup test
                                   ' expects to be the add-in's button.
                                   excel.CommandBars("Cell").Controls(1).Execute()
                               End If
                           End Sub, lines)
    End Function

    Private Function NumbersSent() As String()
        ' Each service line is tab-separated: a number, the sender, the receiver number and the
        ' message, so field 2 is the receiver number.
        Return fixture.Sent.Select(Function(l) l.Split(ControlChars.Tab)(2)).ToArray()
    End Function

    <Fact>
    Public Sub StartupPutsSendSmsFirstInTheCellMenuAndOpensThePane()
        Dim button As Microsoft.Office.Core.CommandBarControl = excel.CommandBars("Cell").Controls(1)
        Assert.Equal("Send Sms(Jalnerel)", button.Caption)
        Assert.Equal("0", button.Tag)
        Dim pane As Microsoft.Office.Tools.CustomTaskPane = Assert.Single(excel.TaskPanes)
        Assert.Equal("Jalnerel Send Sms", pane.Title)
        Assert.True(pane.Visible)
    End Sub

    <Fact>
    Public Sub RibbonToggleHidesAndShowsThePaneAndFollowsItsCloseButton()
        Dim pane As Microsoft.Office.Tools.CustomTaskPane = excel.TaskPanes(0)
        Dim toggle As RibbonToggle = excel.Ribbon.Toggles.Single()
        ' Each Press flips the toggle, so two presses bring the pane back.
        fixture.Run(Sub() excel.Ribbon.Press(toggle.Id))
        Assert.False(pane.Visible)
        fixture.Run(Sub() excel.Ribbon.Press(toggle.Id))
        Assert.True(pane.Visible)
        Assert.True(toggle.Pressed)
        fixture.Run(Sub() pane.Visible = False)
        ' Hiding the pane directly must also release the toggle.
        Assert.False(toggle.Pressed)
        fixture.Run(Sub() excel.Ribbon.Press(toggle.Id))
        Assert.True(pane.Visible)
    End Sub

    <Fact>
    Public Sub LogInIsRefusedOnAWrongPassword()
        Assert.Equal({"Log in refused: wrong user name or password"}, LogIn("wrong"))
    End Sub

    <Fact>
    Public Sub CellMenuSendsTheCleanedNumbersColumnByColumn()
        ' In column order the cells read "00 12-34", "word", Nothing, "0 56/78\9", "000" and
        ' "3-3". The word and the all-zero cell are dropped, the empty cell is skipped, and the
        ' other three give one line each.
        Dim told As List(Of String) = Send("Hello", True, 3, 1, 3, "00 12-34", "word", Nothing, "0 56/78\9", "000", "3-3")
        Assert.Equal({"1234", "56789", "33"}, NumbersSent())
        Assert.All(fixture.Sent, Sub(l) Assert.Matches("^\d+\t" & HostFixture.Sender & "\t\d+\tHello$", l))
        ' One batch yields a single message box, whatever the count of numbers.
        Assert.StartsWith("Message sent, batch ", Assert.Single(told))
        ' One cell takes the other branch, which sends the cleaned number too.
        Send("Hello", True, 1, 5, 1, "0 77-1")
        Assert.Equal({"771"}, NumbersSent())
    End Sub

    <Fact>
    Public Sub CellMenuOnARangeWithNoNumberSendsNothing()
        ' "none" is rejected, and "0-0" cleans to nothing, so no number is left.
        Assert.Equal({"No Receiver Number selected"}, Send("Hello", True, 1, 10, 2, "none", "0-0"))
        Assert.Empty(fixture.Sent)
    End Sub

    <Fact>
    Public Sub PaneSendWithAnEmptyMessageSendsNothing()
        ' The empty message is refused before any number is read.
        Assert.Equal({"Type a message before sending"}, Send("", False, 1, 20, 2, "123", "456"))
        Assert.Empty(fixture.Sent)
    End Sub

    <Fact>
    Public Sub PaneSendReachesTheServiceWithTheSelectedNumbers()
        ' One row with two values selects two columns, and the numbers arrive in column order.
        Send("Hi", False, 2, 30, 1, "111", "222")
        Assert.Equal({"111", "222"}, NumbersSent())
    End Sub

End Class
