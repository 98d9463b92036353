Namespace SMSSend

    ''' <summary>
    ''' Client of the SMS web service, through the endpoint whose contract is SMSSend.ServiceSoap in
    ''' the application configuration. It has only the operations that the task pane calls.
    ''' </summary>
    Partial Public Class ServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of SMSSend.ServiceSoap)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Function LogIn(ByVal userName As String, ByVal passWord As String) As String
            Return MyBase.Channel.LogIn(userName, passWord)
        End Function

        Public Function getSenderID(ByVal logID As String) As String()
            Return MyBase.Channel.getSenderID(logID)
        End Function

        Public Function sendSMS(ByVal logID As String, ByVal smsMessage As String, ByVal Lang As String, ByVal sendDate As Date, ByVal ReceiverNumbers() As String, ByVal MessageType As Integer, ByVal getSenderID As String) As Integer
            Return MyBase.Channel.sendSMS(logID, smsMessage, Lang, sendDate, ReceiverNumbers, MessageType, getSenderID)
        End Function
    End Class
End Namespace
