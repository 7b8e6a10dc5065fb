Imports System.Net.Mail

''' <summary>
''' Sends the reader's notices through the SMTP server and from the address set under
''' system.net/mailSettings/smtp in the exe's .config. Recipients and CC are comma-separated lists.
''' </summary>
Public Class DOTEmail

    Public Sub Send(ByVal Body As String, ByVal Subject As String, ByVal Recipients As String, ByVal CC As String)
        Using message As New MailMessage()
            message.To.Add(Recipients)
            If Not String.IsNullOrEmpty(CC) Then message.CC.Add(CC)
            message.Subject = Subject
            message.Body = Body
            Using client As New SmtpClient()
                client.Send(message)
            End Using
        End Using
    End Sub

End Class
