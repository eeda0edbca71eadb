Imports System.Net.Mail

Namespace Bridedor
''' <summary>
''' Handles creating an email message.
''' </summary>
''' <remarks>Uses the builtin .NET SmtpClient to establish an email connection.</remarks>
Public Class clsEmailer
    ''' <summary>
    ''' Composes an email and sends it via an SMTP client.
    ''' </summary>
    ''' <remarks>Returns an error message if send was unsuccessful.</remarks>
    ''' <param name="strHost">SMTP email server address.
    ''' For GMail this would be 'smtp.gmail.com'.</param>
    ''' <param name="blnEnableSSL">Enable SMTP client over SSL.
    ''' Must be enabled with GMail, as basic SMTP is not allowed.</param>
    ''' <param name="strUsername">Username for email account.
    ''' This is typically the email account email address.</param>
    ''' <param name="strPassword">Password for email account.</param>
    ''' <param name="sendTo">Email address recipient.</param>
    ''' <param name="sendFrom">Sender email address.
    ''' This should typically be the same as the email account.
    ''' Otherwise it could be considered a spam or hack attempt.</param>
    ''' <param name="sendSubject">Subject or heading for the email message.</param>
    ''' <param name="sendMessage">Body of text message.</param>
    ''' <param name="toBcc">ArrayList of email addresses for Blind Copy.</param>
    ''' <param name="attachments">ArrayList of attachments.</param>
    ''' <param name="strCustomPort">Custom client port for specialty SMTP.
    ''' Generally not used and set as blank.</param>
    ''' <returns>Returns "SUCCESS" if no errors. Otherwise returns message
    ''' with exception e.Message.</returns>
    ''' <history revision="1.0.0.0">Sub first started.</history>
    ''' <history revision="1.0.0.1">OK sent from gibraltar app.</history>
    ''' <history revision="1.0.0.2">Added toBcc email addresses.</history>
    ''' <history revision="1.0.0.3">Added attachments ArrayList.</history>
    ''' <history revision="1.0.0.4">Added custom client port.</history>
    Public Shared Function SendEmailMessage(ByVal strHost As String, ByVal blnEnableSSL As Boolean, ByVal strUsername As String, ByVal strPassword As String, ByVal sendTo As String, ByVal sendFrom As String, ByVal sendSubject As String, ByVal sendMessage As String, Optional ByVal toBcc As ArrayList = Nothing, Optional ByVal attachments As System.Collections.ArrayList = Nothing, Optional ByVal strCustomPort As String = "") As String
        ' Every failure, including a bad port value, a missing attachment file or a failed send,
        ' is caught and returned as its message text instead of being thrown, so callers must
        ' compare the result with "SUCCESS".
        Try
            'Variable decs. All are disposed at End Using, which closes the attached files (the
            'attachments on their own too, as Mono's MailMessage.Dispose leaves them open).
            Using message As New MailMessage(sendFrom, sendTo, sendSubject, sendMessage), attachedFiles As AttachmentCollection = message.Attachments, client As New SmtpClient

            'Add the blind copy addresses if there are any
            If Not toBcc Is Nothing Then
                If toBcc.Count > 0 Then
                    For Each email As String In toBcc
                        ' Empty entries are skipped, but one non-empty address that fails
                        ' validation stops the whole send before any connection is made.
                        If email <> "" Then
                            'Validate the email address first
                            If Not ValidateEmailAddress(email) Then Return "Invalid Blind Copy email address: " & email
                            message.Bcc.Add(email)
                        End If
                    Next
                End If
            End If

            'Add attachments
            'Filename recieved in with complete filepath.
            If Not attachments Is Nothing Then
                ' Each entry must be a complete file path; every file goes as
                ' application/octet-stream whatever its extension, and an unreadable file ends the
                ' send with that error.
                For Each filename As String In attachments
                    'Make the attachment object.
                    Dim attachment As New System.Net.Mail.Attachment(filename, "application/octet-stream")
                    'Add it to the message.
                    message.Attachments.Add(attachment)
                Next
            End If

            'Specify the SMTP specifications
            ' This must come before Credentials is assigned, because assigning
            ' UseDefaultCredentials replaces Credentials and would drop the login if the order
            ' were reversed.
            client.UseDefaultCredentials = False
            'Credentials object containing the login for email account.
            'CANNOT send from blank username! If just blank, mail program 
            'will excpet with "Object reference not set to an instance."
            client.Credentials = New System.Net.NetworkCredential(strUsername, strPassword)
            'SMTP email server address. GMail = 'smtp.gmail.com'
            client.Host = strHost
            client.EnableSsl = blnEnableSSL
            'Assign the custom client port.
            'If nothing, only use 25.
            If strCustomPort <> "" Then client.Port = CInt(strCustomPort)
            ' Timeout is in milliseconds: 300000 ms is 300 s, or 5 minutes, after which Send
            ' throws and the error text is returned.
            client.Timeout = 300000 '5 min.

            'Send the message
            client.Send(message)

            'Return the success result.
            Return "SUCCESS"
            End Using
        Catch ex As Exception
            'Returna n error message if there was a problem.
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Validate that a proper email address syntax is being used.
    ''' Returns true if is an email address.
    ''' </summary>
    ''' <history revision="1.0.0.0">Sub first started.</history>
    ''' <history revision="1.0.0.1">Code clean up.</history>
    Public Shared Function ValidateEmailAddress(ByVal emailAddress As String) As Boolean
        Try
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Email Address Check
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Dim EmailAddressPattern As New System.Text.RegularExpressions.Regex("\w+@[a-zA-Z0-9_-]+?\.[a-zA-Z]{2,3}")

            If EmailAddressPattern.IsMatch(emailAddress) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
End Namespace
