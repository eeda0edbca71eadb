Imports System.Net
Imports System.Net.Sockets
Imports Bridedor

Public Class EmailTests

    <Fact>
    Public Sub SendEmailMessage_sends_to_the_recipient_and_the_blind_copies_with_the_attachment()
        ' The temporary file becomes the attachment. At the end the test reopens it with
        ' FileShare.None, which succeeds only once SendEmailMessage has let go of it.
        Dim attachment As String = Path.GetTempFileName()
        File.WriteAllText(attachment, "log lines")
        ' Port 0 lets the system pick a free loopback port. It is read back from LocalEndpoint and
        ' passed to SendEmailMessage as its last argument, as a string.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' Receive runs on a worker thread so the listener can accept while SendEmailMessage blocks
        ' this one. The task's result is the whole transcript of what the client sent.
        Dim received As Task(Of String) = Task.Run(Function() Receive(listener))

        ' The blind-copy list holds an empty entry between two addresses, and the call must still
        ' return SUCCESS, so a blank entry is not refused as an invalid address.
        Dim result As String = clsEmailer.SendEmailMessage("127.0.0.1", False, "user", "secret", "support@vendor.example", "user@mail.example", "Debug files", "See attached.",
                                                           New ArrayList From {"copy@mail.example", "", "copy@my-mail1.example"}, New ArrayList From {attachment},
                                                           CStr(CType(listener.LocalEndpoint, IPEndPoint).Port))

        Assert.Equal("SUCCESS", result)
        ' Result waits until Receive has seen QUIT or the connection closed, so every line the
        ' client sent is in the transcript.
        Dim session As String = received.Result
        Assert.Contains("RCPT TO:<support@vendor.example>", session)
        Assert.Contains("RCPT TO:<copy@mail.example>", session)
        Assert.Contains("RCPT TO:<copy@my-mail1.example>", session)
        ' Blind copies may reach the server only as RCPT commands. A Bcc header in the message
        ' data would show the copy list to every recipient.
        Assert.DoesNotContain("Bcc:", session)
        Assert.Contains("Subject: Debug files", session)
        ' Only the bare file name is looked for, not the full temporary path.
        Assert.Contains(Path.GetFileName(attachment), session)
        listener.Stop()
        ' The attached file is closed once the message is sent.
        File.Open(attachment, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
    End Sub

    <Fact>
    Public Sub An_invalid_blind_copy_address_is_refused_before_sending()
        Assert.True(clsEmailer.ValidateEmailAddress("copy@mail.example"))
        ' The second address checks that a domain starting with a digit is accepted.
        Assert.True(clsEmailer.ValidateEmailAddress("copy@1mail.example"))
        ' No attachments are passed and the port "1" has nothing to talk to, so this result shows
        ' the refusal comes before any connection is tried.
        Assert.Equal("Invalid Blind Copy email address: not-an-address",
                     clsEmailer.SendEmailMessage("127.0.0.1", False, "user", "secret", "support@vendor.example", "user@mail.example", "Debug files", "See attached.",
                                                 New ArrayList From {"not-an-address"}, Nothing, "1"))
    End Sub

    ''' <summary>
    ''' Plays the server's side of one SMTP session and answers everything the client sent.
    ''' </summary>
    Private Shared Function Receive(ByVal listener As TcpListener) As String
        Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream)
            ' SMTP lines end in CRLF, and AutoFlush sends each reply at once so the client never
            ' waits on a buffered answer.
            Dim writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
            Dim session As New Text.StringBuilder
            ' The greeting has to come before anything else, since the client waits for it before
            ' sending EHLO.
            writer.WriteLine("220 localhost")
            Do
                Dim line As String = reader.ReadLine()
                ' Nothing means the client closed the connection without QUIT; the transcript
                ' gathered so far is still returned.
                If line Is Nothing Then Exit Do
                session.AppendLine(line)
                If line.StartsWith("EHLO") OrElse line.StartsWith("HELO") Then
                    writer.WriteLine("250 localhost")
                ElseIf line = "DATA" Then
                    ' After 354 the message headers and body are recorded line by line, up to and
                    ' including the lone "." that ends the data.
                    writer.WriteLine("354 go on")
                    Do
                        line = reader.ReadLine()
                        session.AppendLine(line)
                    Loop Until line = "."
                    writer.WriteLine("250 queued")
                ElseIf line = "QUIT" Then
                    writer.WriteLine("221 bye")
                    Exit Do
                Else
                    ' MAIL FROM, RCPT TO and any other command get a plain 250, so the client is
                    ' never refused.
                    writer.WriteLine("250 ok")
                End If
            Loop
            Return session.ToString()
        End Using
    End Function

End Class
