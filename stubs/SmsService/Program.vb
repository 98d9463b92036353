' Stand-in for the SMS web service. It listens where the add-in's app.config points, answers the
' SOAP 1.1 requests for LogIn, getSenderID and sendSMS of one account given on the command line, and
' writes each message it sends to its console: batch id, sender, number and message, tab-separated.
Module Program

    Private Const Address As String = "http://localhost:8733/"
    Private ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly Service As XNamespace = "http://webservice.jalnerel.com/"

    Private userName, passWord As String
    Private senders As String()
    Private ReadOnly logIDs As New HashSet(Of String)
    Private lastBatch As Integer

    Public Sub Main(ByVal args As String())
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: mono SmsService.exe <user name> <password> <sender name>...")
            Environment.Exit(2)
        End If
        userName = args(0)
        passWord = args(1)
        senders = args.Skip(2).ToArray()
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add(Address)
        listener.Start()
        Console.WriteLine("Listening on " & Address)
        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Dim body As XElement
            Try
                Dim request As XElement = XElement.Load(context.Request.InputStream).Element(Soap + "Body").Elements().First()
                body = Answer(context.Request.Headers("SOAPAction").Trim(""""c), request)
            Catch ex As Exception
                context.Response.StatusCode = 500
                body = New XElement(Soap + "Fault", New XElement("faultcode", "soap:Client"), New XElement("faultstring", ex.Message))
            End Try
            context.Response.ContentType = "text/xml; charset=utf-8"
            Dim envelope As New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", Soap), New XElement(Soap + "Body", body))
            context.Response.Close(Text.Encoding.UTF8.GetBytes(envelope.ToString(SaveOptions.DisableFormatting)), True)
        Loop
    End Sub

    ''' <summary>The response element for the operation that action names.</summary>
    Private Function Answer(ByVal action As String, ByVal request As XElement) As XElement
        Select Case action
            Case Service.NamespaceName & "LogIn"
                Dim logID As String = String.Empty
                If request.Element(Service + "userName") = userName AndAlso request.Element(Service + "passWord") = passWord Then
                    logID = Guid.NewGuid().ToString("N")
                    logIDs.Add(logID)
                End If
                Return Result("LogIn", logID)
            Case Service.NamespaceName & "getSenderID"
                Dim known As Boolean = logIDs.Contains(request.Element(Service + "logID"))
                Return Result("getSenderID", If(known, senders, {}).Select(Function(s) New XElement(Service + "string", s)))
            Case Service.NamespaceName & "sendSMS"
                Dim batch As Integer = 0
                If logIDs.Contains(request.Element(Service + "logID")) Then
                    lastBatch += 1
                    batch = lastBatch
                    For Each number As XElement In request.Element(Service + "ReceiverNumbers").Elements()
                        If number.Value <> String.Empty Then
                            Console.WriteLine(String.Join(vbTab, batch, request.Element(Service + "getSenderID").Value, number.Value, request.Element(Service + "smsMessage").Value))
                        End If
                    Next
                End If
                Return Result("sendSMS", batch)
            Case Else
                Throw New NotSupportedException("No such operation: " & action)
        End Select
    End Function

    Private Function Result(ByVal operation As String, ByVal value As Object) As XElement
        Return New XElement(Service + (operation & "Response"), New XElement(Service + (operation & "Result"), value))
    End Function

End Module
