' Sends one email through the AOSMTPEXLib MailClass component and returns any error text, with an
' empty or Nothing result meaning the message went out. SendEmail builds a fresh mail object,
' fills in sender, body, optional authentication, recipients and attachments, then sends. If that
' send fails and trydnslookupiffail is set, it clears the host, port and credentials and sends
' once more. The m_oSmtp field holds the component only for the duration of one call.
Imports AOSMTPEXLib


Public Class EllaVik
    Private m_oSmtp As MailClass

    Public Function SendEmail(ByVal message As String, ByVal addresses As String, ByVal subject As String, _
                                    ByVal fromaddress As String, Optional ByVal fromname As String = "", _
                                    Optional ByVal attachments As String = "", Optional ByVal CC As String = "", Optional ByVal BCC As String = "", _
                                    Optional ByVal ReplyTo As String = "", Optional ByVal EmailHost As String = "", Optional ByVal EmailPort As Integer = 25, _
                                    Optional ByVal authUserName As String = "", Optional ByVal authPassword As String = "", Optional ByVal ntlm As Boolean = False, Optional ByVal trydnslookupiffail As Boolean = True) As String
        Dim attachmentarray() As String
        Dim lastErrDescriptionAttempt1 As String
        Dim lastErrDescriptionAttempt2 As String
        Dim returnValue As String
        Dim returnfail As Long

        ' A new component is created on every call, and Reset clears its settings before the
        ' fields are filled in.
        m_oSmtp = New AOSMTPEXLib.MailClass
        m_oSmtp.Reset()
        m_oSmtp.RegisterKey = "YOUR-REGISTER-KEY"
        m_oSmtp.BodyFormat = 0
        m_oSmtp.ServerAddr = EmailHost
        m_oSmtp.ServerPort = EmailPort
        m_oSmtp.From = fromname
        ' An empty sender address or reply-to falls back to a fixed address.
        m_oSmtp.FromAddr = IIf(fromaddress = "", "notification@sender.example", fromaddress)
        m_oSmtp.ReplyTo = IIf(ReplyTo = "", "notification@sender.example", ReplyTo)
        m_oSmtp.Subject = subject
        m_oSmtp.BodyText = message

        ' Authentication is set only when both name and password are non-empty; ntlm picks
        ' AuthType 1, otherwise 0.
        If authUserName <> "" And authPassword <> "" Then
            m_oSmtp.AuthType = IIf(ntlm, 1, 0)
            m_oSmtp.UserName = authUserName
            m_oSmtp.Password = authPassword
        End If

        If addresses <> "" Then
            ' The second argument sets the recipient kind: 0 for addresses, 1 for CC and 2 for
            ' BCC.
            m_oSmtp.AddRecipientEx(addresses, 0)
        End If

        If CC <> "" Then
            m_oSmtp.AddRecipientEx(CC, 1)
        End If

        If BCC <> "" Then
            m_oSmtp.AddRecipientEx(BCC, 2)
        End If

        If attachments <> "" Then
            ' Paths are split on commas without trimming, so "a.txt, b.txt" looks up " b.txt" with
            ' a leading space. Dir returns an empty string for a missing file, so that entry is
            ' skipped.
            attachmentarray = Split(attachments, ",")
            Dim i As Integer
            For i = 0 To UBound(attachmentarray)
                If Dir(attachmentarray(i)) <> "" And attachmentarray(i) <> "" Then
                    m_oSmtp.AddAttachment(attachmentarray(i))
                End If
            Next
        End If

        returnfail = m_oSmtp.SendMail
        ' Any nonzero result from SendMail counts as a failure.
        If returnfail Then
            'the send mail failed, try without any host settings supplied

            If trydnslookupiffail Then
                'get the description of the error
                lastErrDescriptionAttempt1 = lastErrDescriptionAttempt1 & IIf(lastErrDescriptionAttempt1 = "", "", vbCrLf) & m_oSmtp.GetLastErrDescription
                m_oSmtp.ServerAddr = ""
                m_oSmtp.ServerPort = 25
                m_oSmtp.UserName = ""
                m_oSmtp.Password = ""
                returnfail = m_oSmtp.SendMail
                If returnfail Then
                    'get the description of the error
                    lastErrDescriptionAttempt2 = m_oSmtp.GetLastErrDescription
                End If

                ' If the retry succeeds, no error text is kept, so the result is an empty string
                ' even though the first attempt failed.
                If lastErrDescriptionAttempt2 <> "" Then
                    returnValue = "Attempt 1:  " & lastErrDescriptionAttempt1 & "Attempt 2:  " & lastErrDescriptionAttempt2
                Else
                    returnValue = ""
                End If
            Else
                'get the description of the error
                returnValue = lastErrDescriptionAttempt1 & IIf(lastErrDescriptionAttempt1 = "", "", vbCrLf) & m_oSmtp.GetLastErrDescription

            End If
        End If

        m_oSmtp = Nothing

        ' The result is Nothing when the first send succeeds.
        Return returnValue

    End Function


End Class
