''' <summary>
''' The add-in, loaded once as Excel.exe loads it, its window run on a thread of its own, beside the
''' SMS service stand-in. Message boxes are closed as they open; their texts and the service's
''' console lines are kept.
''' </summary>
Public Class HostFixture
    Implements IDisposable

    Public Const UserName As String = "user"
    Public Const PassWord As String = "secret"
    Public Const Sender As String = "Jalnerel"
    Public Window As HostWindow
    ''' <summary>The lines that the service wrote during the last Run.</summary>
    Public Sent As List(Of String)
    Private ReadOnly messages As New List(Of String)
    Private ReadOnly serviceLines As New List(Of String)
    Private ReadOnly service As Process

    Public Sub New()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        service = Process.Start(New ProcessStartInfo("mono", String.Join(" ", IO.Path.Combine(folder, "SmsService.exe"), UserName, PassWord, Sender)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        If service.StandardOutput.ReadLine() Is Nothing Then
            Throw New InvalidOperationException("The SMS service stand-in did not start: is port 8733 taken?")
        End If
        Call New Threading.Thread(AddressOf ReadService) With {.IsBackground = True}.Start()
        Dim shown As New Threading.ManualResetEvent(False)
        Dim ui As New Threading.Thread(Sub()
                                           Dim closer As New Timer() With {.Interval = 50, .Enabled = True}
                                           AddHandler closer.Tick, AddressOf CloseMessageBoxes
                                           Window = HostWindow.Start(IO.Path.Combine(folder, "ForecastAddin.dll"))
                                           AddHandler Window.Shown, Sub() shown.Set()
                                           Application.Run(Window)
                                       End Sub) With {.IsBackground = True}
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
        shown.WaitOne()
    End Sub

    Private Sub ReadService()
        Dim line As String = service.StandardOutput.ReadLine()
        While line IsNot Nothing
            SyncLock serviceLines
                serviceLines.Add(line)
            End SyncLock
            line = service.StandardOutput.ReadLine()
        End While
    End Sub

    ' Mono's MessageBox is a form that keeps its text in msgbox_text.
    Private Sub CloseMessageBoxes()
        For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            messages.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
            box.Close()
        Next
    End Sub

    ''' <summary>
    ''' Runs action on the window's thread, then waits up to a second for lines lines from the
    ''' service. Returns the messages that it showed.
    ''' </summary>
    Public Function Run(ByVal action As Action, Optional ByVal lines As Integer = 0) As List(Of String)
        Dim told As Integer = messages.Count
        Dim before As Integer = serviceLines.Count
        Window.Invoke(action)
        Dim waited As Stopwatch = Stopwatch.StartNew()
        While serviceLines.Count - before < lines AndAlso waited.ElapsedMilliseconds < 1000
            Threading.Thread.Sleep(20)
        End While
        SyncLock serviceLines
            Sent = serviceLines.Skip(before).ToList()
        End SyncLock
        Return messages.Skip(told).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Window.Invoke(New Action(AddressOf Window.Close))
        service.Kill()
    End Sub
End Class
