Imports FastFinderCommons
Imports FastFinderCommons.Configuration

''' <summary>
''' Notification after a document went to review or back to its editor. The recipient is the
''' reviewer while the document is in review, otherwise its last editor; the address is the
''' user's configured e-mail. Sent through the configured SMTP server ("host" or "host:port",
''' with SMTP login and password when a login is set).
''' </summary>
Friend Class E_Mail
    Public Sub New(ByVal doc As FFDocument, ByVal text As String)
        MyBase.New()
        InitializeComponent()
        Me.Text = DB.trans.late(480, "E-Mail")
        lblAn.Text = DB.trans.late(1103, "An") & ":"
        lblBetreff.Text = DB.trans.late(1104, "Betreff") & ":"
        ButtonSenden.Text = DB.trans.late(1105, "Senden")
        ButtonCancel.Text = DB.trans.late(192, "Abbrechen")

        Dim empfaenger As String
        If doc.SEDocument.Status = SolidEdgeFramework.DocumentStatus.igStatusInReview Then
            empfaenger = doc(DLM.FieldIDs.Pruefer).asString
            tbBetreff.Text = String.Format(DB.trans.late(1106, "{0} zur Prüfung"), doc.GetFileNameInternal)
        Else
            empfaenger = doc(DLM.FieldIDs.Letzte_Aenderung_von).asString
            If empfaenger.Length = 0 Then empfaenger = doc(DLM.FieldIDs.CreatorName).asString
            tbBetreff.Text = String.Format(DB.trans.late(1107, "{0} an Bearbeiter zurückgegeben"), doc.GetFileNameInternal)
        End If
        tbAn.Text = EMailOf(empfaenger)
        tbText.Text = text & Configuration.neueZeile & doc.getPathAndNameInternal & Configuration.neueZeile & _
            doc(DLM.FieldIDs.Bezeichnung).asString & Configuration.neueZeile & DB.GlobalDLM.UserName
    End Sub

    ''' <summary>
    ''' The configured e-mail of a user given by account name, with or without domain; "" if unknown.
    ''' </summary>
    Private Shared Function EMailOf(ByVal name As String) As String
        If name.Length = 0 Then Return ""
        Dim alle As New ConfigClass
        alle.Load()
        For Each key As String In alle.LoadedUsers
            If key.Length > 0 AndAlso (String.Equals(key, name, StringComparison.OrdinalIgnoreCase) OrElse _
                    key.EndsWith("\" & name, StringComparison.OrdinalIgnoreCase)) Then
                Return alle.AsString(ConfigItem.UserEMail, key)
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Sends the message as shown. The sender is MailFromAddress, or else the user's own e-mail.
    ''' </summary>
    Friend Sub Senden()
        Dim server() As String = DB.Config.AsString(ConfigItem.SMTPServer).Split(":"c)
        Dim absender As String = DB.Config.AsString(ConfigItem.MailFromAddress)
        If absender.Length = 0 Then absender = DB.Config.AsString(ConfigItem.UserEMail)
        Using mail As New System.Net.Mail.MailMessage(absender, tbAn.Text, tbBetreff.Text, tbText.Text)
            Using smtp As New System.Net.Mail.SmtpClient(server(0))
                If server.Length > 1 Then smtp.Port = CInt(server(1))
                Dim login As String = DB.Config.AsString(ConfigItem.SMTPUser)
                If login.Length > 0 Then
                    smtp.Credentials = New System.Net.NetworkCredential(login, DB.Config.AsString(ConfigItem.SMTPPass))
                End If
                smtp.Send(mail)
            End Using
        End Using
    End Sub

    Private Sub ButtonSenden_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonSenden.Click
        Try
            Senden()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Utils.ExceptionBox(DB.trans.late(1108, "Fehler beim Senden der E-Mail"), ex)
        End Try
    End Sub
End Class
