' Checks SendEmail against a local SMTP server that Serve runs on a background thread. The server
' answers one client and records every line that client sends in a StringBuilder it shares with
' the test. It replies 220 on connect, 354 to DATA, 221 to QUIT and 250 to every other command.
' The first test reads that record only after joining the thread; the second frees a port so the
' connection is refused, then checks the failure text of both attempts.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Xunit

Public Class SendEmailTests
    ' A one-message SMTP server on 127.0.0.1: it accepts every command and keeps what the client sent.
    Public Shared Function Serve(ByVal listener As TcpListener, ByVal received As Text.StringBuilder) As Thread
        Dim server As New Thread(
            Sub()
                ' AcceptTcpClient blocks until the client connects, and only that one client is
                ' served before the thread ends.
                Using client = listener.AcceptTcpClient()
                    Dim reader As New StreamReader(client.GetStream())
                    Dim writer As New StreamWriter(client.GetStream()) With {.NewLine = vbCrLf, .AutoFlush = True}
                    writer.WriteLine("220 test")
                    Dim line = reader.ReadLine()
                    Do While line IsNot Nothing
                        received.AppendLine(line)
                        ' After DATA the message lines are recorded without replies until the lone
                        ' "." that ends the message; control then falls through to the single 250
                        ' below, which acknowledges the whole message.
                        If line = "DATA" Then
                            writer.WriteLine("354 go on")
                            Do
                                line = reader.ReadLine()
                                received.AppendLine(line)
                            Loop Until line = "." Or line Is Nothing
                        ElseIf line = "QUIT" Then
                            ' QUIT gets 221 and leaves the loop without the 250 that every other
                            ' command gets.
                            writer.WriteLine("221 bye")
                            Exit Do
                        End If
                        writer.WriteLine("250 ok")
                        line = reader.ReadLine()
                    Loop
                End Using
            End Sub)
        server.Start()
        Return server
    End Function

    <Fact>
    Public Sub SendsRecipientsSubjectBodyAndAttachmentToTheServer()
        ' Port 0 lets the system choose a free port, which LocalEndpoint then reports to
        ' SendEmail.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim received As New Text.StringBuilder
        Dim server = Serve(listener, received)
        Dim attachment = Path.Combine(Path.GetTempPath(), "ellavik-offer.txt")
        File.WriteAllText(attachment, "offer text")

        Dim reply = (New Global.EllaVik.EllaVik).SendEmail("Your documents are attached.", "buyer@example.test", "Offer documents", "agent@example.test", "Agent", attachment, "cc@example.test", "bcc@example.test", "", "127.0.0.1", CType(listener.LocalEndpoint, IPEndPoint).Port)
        ' Join caps the wait at ten seconds, so the test reaches its asserts even if QUIT never
        ' comes; reading received before Join could see a partly written record.
        server.Join(10000)
        listener.Stop()

        ' SendEmail returns an empty string on success and its error text otherwise, which becomes
        ' the assert message.
        Assert.True(String.IsNullOrEmpty(reply), reply)
        Dim sent = received.ToString()
        Assert.Contains("RCPT TO:<buyer@example.test>", sent)
        Assert.Contains("RCPT TO:<cc@example.test>", sent)
        Assert.Contains("RCPT TO:<bcc@example.test>", sent)
        Assert.Contains("Subject: Offer documents", sent)
        Assert.Contains("Your documents are attached.", sent)
        Assert.Contains("ellavik-offer.txt", sent)
        ' The attachment travels Base64-encoded, so the test looks for the encoding of its text
        ' rather than the text itself.
        Assert.Contains(Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("offer text")), sent)
    End Sub

    <Fact>
    Public Sub ASendToAPortWhereNothingListensReturnsTheErrorsOfBothAttempts()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' Starting and then stopping a listener gives a port that was free a moment ago and now
        ' has nothing listening, so each connect is refused.
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()

        Dim reply = (New Global.EllaVik.EllaVik).SendEmail("body", "buyer@example.invalid", "subject", "agent@example.test", EmailHost:="127.0.0.1", EmailPort:=port)

        ' (?s) lets .+ cross line breaks, so each attempt's message may span lines, but both
        ' labels must appear in order.
        Assert.Matches("(?s)^Attempt 1:  .+Attempt 2:  .+", reply)
    End Sub
End Class
