Imports System.Net
Imports System.Text
Imports System.Net.Mail

Public Class eMail
    ' The file chosen with btnAddAttachment; btnSend attaches it.
    Private sAnhang As String = ""

    Private Sub eMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        ' Erstellt einen SMTP-Client, der zum Versenden von eMail-Nachrichten erforderlich ist. Hier als Beispiel ein Web-Server.
        ' Der Servername steht in der App.config (appSettings, SmtpServer).
        Dim mySmtpClient As New SmtpClient(System.Configuration.ConfigurationManager.AppSettings("SmtpServer"), 25)
        ' Definieren der eMail-Nachricht für den Empfänger
        Dim mailMessage As New MailMessage
        ' Als Anmeldedaten können eine Kombination aus Benutzername und Kennwort für den Server angegeben werden.
        mySmtpClient.Credentials = New System.Net.NetworkCredential("YOUR_SMTP_USER", "YOUR_SMTP_PASSWORD")
        ' Festlegen der Versandart auf netzwerkbasiertes Versenden von eMail-Nachrichten.
        mySmtpClient.DeliveryMethod = SmtpDeliveryMethod.Network
        ' eMail-Nachricht erstellen
        With mailMessage
            .From = New MailAddress("info@sender.example") ' FROM-Adresse angeben
            ' UTF-8 keeps non-ASCII body text intact.
            .BodyEncoding = Encoding.UTF8
            .To.Add("info@recipient.example") ' TO-Adresse angeben
            .Subject = "test"
            .IsBodyHtml = False
            .Body = "Ich bin eine kleine Email"
            If sAnhang <> "" Then .Attachments.Add(New Attachment(sAnhang))
        End With

        ' Send blocks the form until the server answers or the client times out; any failure,
        ' including rejected credentials, ends up in the message box below.
        Try
            ' eMail-Nachricht senden
            mySmtpClient.Send(mailMessage)
            ' Reached only when the server accepted the message, which does not prove delivery to
            ' the recipient.
            MessageBox.Show("Your mail has been successfully sent!")
        Catch excep As Exception
            'Error Handling
            MessageBox.Show("The following problem occurred when attempting to send your mail: " + excep.Message)
        End Try

    End Sub

    Private Sub btnAddAttachment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAttachment.Click

        Dim thefiledialog As New OpenFileDialog
        ' With both checks set, OK only comes back for a file that existed when it was chosen.
        thefiledialog.CheckFileExists = True
        thefiledialog.CheckPathExists = True

        If thefiledialog.ShowDialog(Me) = DialogResult.OK Then
            sAnhang = thefiledialog.FileName
        End If


    End Sub
End Class
