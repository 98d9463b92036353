''' <summary>
''' Removes spaces, dashes and both kinds of slash, then every leading zero, and returns the rest
''' only if IsNumeric accepts it; "0 12-34" gives "1234", while Nothing or "000" give an empty
''' string.
''' </summary>
Public Class ReceiverNumbers

    Public Shared Function ValidateNumber(ByVal number As String) As String
        If number Is Nothing Then
            Return String.Empty
        End If
        number = number.Replace(" ", "").Replace("-", "").Replace("\", "").Replace("/", "")
        While number.IndexOf("0") = 0
            number = number.Substring(1)
        End While
        If IsNumeric(number) Then
            Return number
        End If
        Return String.Empty
    End Function

End Class
