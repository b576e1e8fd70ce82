' Sends one mail through the SMTP host named in appSettings, taking the sender and recipient from
' the keys mail_from and mail_to; send failures are rethrown to the caller.
Imports System
Imports System.Web.Mail
Imports System.Text

Public Class SmtpUtil

    Public Shared Sub Send_MailSmtp(ByVal s_hd As String, ByVal s_body As String)

        Try
            Dim objMail As New MailMessage
            objMail.From = ConFunc.GetConfig_FW("mail_from")
            objMail.To = ConFunc.GetConfig_FW("mail_to")
            objMail.Subject = s_hd
            objMail.Body = s_body
            objMail.BodyEncoding = Encoding.GetEncoding(50220)
            SmtpMail.SmtpServer = ConFunc.GetConfig_FW("mail_host")
            SmtpMail.Send(objMail)
        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
