' Sends a technical support message by SMTP with up to three attached files and reports success as
' a Boolean. SendMail builds the message, attaches the files and sends it. On any exception it
' shows the error in a critical message box and returns False instead of throwing.
Imports System.Net.Mail
Public Class clsGBMail

    Private Logged As Boolean

    Public Function SendMail(ByVal F As Windows.Forms.Form, ByVal File1 As String, ByVal File2 As String, ByVal File3 As String) As Boolean

        ' Declared outside the Try so the Finally block can dispose it whatever step fails.
        Dim mMessage As New MailMessage
        Try

            mMessage.From = New MailAddress("support@company.example")
            mMessage.To.Add(New MailAddress("support-to@company.example"))
            mMessage.Subject = "Support technique MagMax"
            mMessage.Body = "Test de message via SMTP"
            ' Each file named by the caller goes with the message; an empty name adds nothing.
            For Each FileName As String In New String() {File1, File2, File3}
                If FileName <> "" Then mMessage.Attachments.Add(New Attachment(FileName))
            Next

            ' The server is a setting: system.net/mailSettings/smtp/network in the program's .config.
            Using SMTP As New SmtpClient

                SMTP.Send(mMessage)
            End Using
            ' Set only when building and sending both finished without an exception.
            SendMail = True

        Catch ex As Exception
            ' A missing or unreadable attachment path also ends here, before anything is sent.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Send Mail")
            SendMail = False

        Finally
            ' Releases the attachments' files as well.
            mMessage.Dispose()
        End Try

    End Function

    Public Function SendMail_MAPI(ByVal F As Windows.Forms.Form, ByVal File1 As String, ByVal File2 As String, ByVal File3 As String) As Boolean

        Try

        Catch ex As Exception
        End Try
    End Function

    Private Sub SendMail_File(ByVal F As Windows.Forms.Form, ByVal File1 As String, ByVal File2 As String, ByVal File3 As String)

    End Sub

    Private Sub SendMail_LogOff(ByVal F As Windows.Forms.Form)

    End Sub

End Class
