''' <summary>
''' The task pane: logs in to the SMS service, then sends the typed message from the chosen sender to
''' the numbers of the selected cells.
''' </summary>
Public Class JalnerelSendSms

    ''' <summary>
    ''' The language and message type that every message is sent with; the pane offers no choice.
    ''' </summary>
    Private Const Lang As String = "en"
    Private Const MessageType As Integer = 0

    Private addIn As ThisAddIn
    ''' <summary>
    ''' The log ID of the last accepted log-in; empty while not logged in.
    ''' </summary>
    Private logID As String = String.Empty

    Public Sub SetParentContain(ByVal parent As ThisAddIn)
        addIn = parent
    End Sub

    ''' <summary>
    ''' Logs in and lists the account's sender names. An empty log ID means the log-in was refused.
    ''' </summary>
    Private Sub btnLogIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogIn.Click
        logID = String.Empty
        cmbSender.Items.Clear()
        Dim client As New SMSSend.ServiceSoapClient()
        Try
            Dim id As String = client.LogIn(txtUserName.Text, txtPassword.Text)
            If String.IsNullOrEmpty(id) Then
                MessageBox.Show("Log in refused: wrong user name or password", "Jalnerel Addin")
                Return
            End If
            Dim senders As String() = client.getSenderID(id)
            If senders IsNot Nothing AndAlso senders.Length > 0 Then
                cmbSender.Items.AddRange(senders)
                cmbSender.SelectedIndex = 0
            End If
            logID = id
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Jalnerel Addin")
        Finally
            client.Abort()
        End Try
    End Sub

    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim numbers As String() = addIn.GetExcelSelectedRange()
        If numbers IsNot Nothing Then
            SendSms(numbers)
        End If
    End Sub

    ''' <summary>
    ''' Sends the message to numbers; entries left Nothing are the unused end of the array. The
    ''' service answers with the batch id, or 0 when it did not send.
    ''' </summary>
    Public Sub SendSms(ByVal numbers As String())
        If logID = String.Empty Then
            MessageBox.Show("Log in before sending", "Jalnerel Addin")
        ElseIf txtMessage.Text = String.Empty Then
            MessageBox.Show("Type a message before sending", "Jalnerel Addin")
        Else
            Dim client As New SMSSend.ServiceSoapClient()
            Try
                Dim batch As Integer = client.sendSMS(logID, txtMessage.Text, Lang, Now, numbers, MessageType, cmbSender.Text)
                If batch > 0 Then
                    MessageBox.Show("Message sent, batch " & batch, "Jalnerel Addin")
                Else
                    MessageBox.Show("Message not sent", "Jalnerel Addin")
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Jalnerel Addin")
            Finally
                client.Abort()
            End Try
        End If
    End Sub

End Class
