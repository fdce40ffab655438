' Sends one ICMP echo request over a raw IPv4 socket and waits for the matching reply, returning
' an empty string on success or an error text otherwise. pingHostName resolves the target and
' builds the 40-byte request once through buildPacket, which caches it in mSendBuf for later
' calls. buildPacket serializes the header twice via Serialize, so CheckSum can be computed over
' the zero-checksum form and then written in. Incoming datagrams are filtered by isEchoReply,
' which compares identifier bytes against that cached buffer, and the outcome is also exposed
' through Successful. getHeader only formats the banner line shown before pinging.
Imports System.Net.Sockets
Imports System.Net
Namespace Classes
Public Class Ping
    ''' <summary>
    ''' Fields in wire order for an ICMP header; Serialize writes Type and SubCode as one byte each,
    ''' the three Short fields as two bytes each, then Data.
    ''' </summary>
    Private Structure IcmpPacket
        Dim Type As Byte
        Dim SubCode As Byte
        Dim CheckSum As Short
        Dim Identifier As Short
        Dim SequenceNumber As Short
        Dim Data() As Byte
    End Structure

    ''' <summary>
    ''' Holds the reason buildPacket last returned Nothing; pingHostName reports its own generic
    ''' text instead.
    ''' </summary>
    Private mErr As String = ""
    ''' <summary>
    ''' The serialized request, built on the first pingHostName call and reused on every later call
    ''' of this instance; isEchoReply reads the identifier at offsets 4 and 5 from it, so it must be
    ''' set before replies are checked.
    ''' </summary>
    Private mSendBuf() As Byte
    Private pTimeOut As Integer
    Private pSuccessful As Boolean
    Private pDataLength As Integer

    ''' <summary>
    ''' Milliseconds to keep polling for a reply; zero or a negative value falls back to about one
    ''' second in pingHostName.
    ''' </summary>
    Public Property TimeOut() As Integer
        Get
            Return pTimeOut
        End Get
        Set(ByVal value As Integer)
            pTimeOut = value
        End Set
    End Property

    ''' <summary>
    ''' Reset to False at the start of each pingHostName call and set True when the receive loop
    ''' stops on a reply or a receive error.
    ''' </summary>
    Public Property Successful() As Boolean
        Get
            Return pSuccessful
        End Get
        Set(ByVal value As Boolean)
            pSuccessful = value
        End Set
    End Property

    Public Property DataLength() As Integer
        Get
            Return pDataLength
        End Get
        Set(ByVal value As Integer)
            pDataLength = value
        End Set
    End Property

    Public Function getHeader(ByVal sHostname As String) As String
        getHeader = ""

        Dim lpHostEntry As IPHostEntry
        Dim sConvert As String

        'Validate hostname and obtain IP address...
        sConvert = sHostname.Replace(".", "")

        If (IsNumeric(sConvert)) Then
            getHeader = "Pinging " & sHostname & " with 32 bytes of data:"
        Else
            Try
                lpHostEntry = Dns.GetHostByName(sHostname)
                getHeader = "Pinging " & sHostname
                getHeader &= " [" + lpHostEntry.AddressList(0).ToString()
                getHeader &= "] with 32 bytes of data:"
            Catch ex As Exception
                getHeader = "Cannot resolve " & sHostname
            Finally
                lpHostEntry = Nothing
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns an empty string when a matching reply arrives and an error text otherwise;
    ''' resolution failures return the exception message directly.
    ''' </summary>
    Public Function pingHostName(ByVal sHostname As String) As String
        Dim DestHostEntry, SourceHostEntry As IPHostEntry
        Dim DestIPEndPoint, SourceIPEndPoint As IPEndPoint
        Dim DestEndPoint, SourceEndPoint As EndPoint
        Dim lReturnCode As Integer

        Dim mSocket As Socket = Nothing
        Dim mRecvBuf(256) As Byte
        Dim i, mStartTick, mStopTick As Integer

        'Validate hostname and obtain IP address...
        Dim IPAddress As System.Net.IPAddress
        Dim sConvert As String = ""
        pSuccessful = False

        ' sConvert first serves the digits-only test and is then reused to hold the target address
        ' text for the timeout message.
        sConvert = sHostname.Replace(".", "")

        Try
            If (IsNumeric(sConvert)) Then
                IPAddress = System.Net.IPAddress.Parse(sHostname)
                DestIPEndPoint = New IPEndPoint(IPAddress, 0)
                DestEndPoint = DestIPEndPoint
                sConvert = sHostname
            Else
                DestHostEntry = Dns.GetHostByName(sHostname)
                DestIPEndPoint = New IPEndPoint(DestHostEntry.AddressList(0), 0)
                DestEndPoint = DestIPEndPoint
                sConvert = DestHostEntry.AddressList(0).ToString()
            End If
        Catch ex As Exception
            pingHostName = ex.Message
            Exit Function
        End Try

        'Obtain IPEndPoint for source machine...
        Try
            ' The local host's first address only seeds SourceEndPoint; ReceiveFrom overwrites it
            ' with each sender's address, which is then compared to the destination.
            SourceHostEntry = Dns.GetHostByName(Dns.GetHostName)
            SourceIPEndPoint = New IPEndPoint(SourceHostEntry.AddressList(0), 0)
            SourceEndPoint = SourceIPEndPoint
        Catch ex As Exception
            pingHostName = ex.Message
            Exit Function
        End Try

        'Build data packet... 
        Try

            ' The packet is built once per instance; a Nothing result means buildPacket failed and
            ' recorded why in mErr.
            If (mSendBuf Is Nothing) Then mSendBuf = buildPacket()
            If (mSendBuf Is Nothing) Then
                Return "Error serializing data packet"
            End If

            'Create the socket...
            mSocket = New Socket(AddressFamily.InterNetwork, SocketType.Raw, ProtocolType.Icmp)
            ' Exactly 40 bytes are sent: the 8-byte header plus the 32 data bytes laid out by
            ' buildPacket.
            lReturnCode = mSocket.SendTo(mSendBuf, 40, SocketFlags.None, DestEndPoint)
            ' Timing starts after the send, so the limit covers only the wait for a reply.
            mStartTick = Environment.TickCount

            If (lReturnCode = -1) Then
                Return "Error sending data packet"
            End If

            lReturnCode = 0

            'Try to receive a ping back from the destination host for 1 second.
            'NOTE: Try to do this a minimum of 4 times, because the socket
            'may initially have data that is not the ping reply.
            Do
                ' Each pass polls Available without blocking. The loop continues while nothing has
                ' matched and either the time limit is not reached or fewer than four passes were
                ' made. With TimeOut 500 it stops once 501 ms have elapsed, and with TimeOut 0
                ' after 1001 ms, but never before four passes.
                If (mSocket.Available > 0) Then
                    mStopTick = Environment.TickCount
                    ' Only an echo reply from the destination carrying our identifier counts as a reply.
                    lReturnCode = mSocket.ReceiveFrom(mRecvBuf, 256, SocketFlags.None, SourceEndPoint)

                    ' Both this branch and a matching reply set Successful, so either ends the
                    ' loop.
                    If (lReturnCode = -1) Then
                        pingHostName &= "Error receiving data"
                        Successful = True
                    ElseIf (lReturnCode > 0) AndAlso isEchoReply(mRecvBuf, lReturnCode) AndAlso _
                        CType(SourceEndPoint, IPEndPoint).Address.Equals(DestIPEndPoint.Address) Then
                        pingHostName = ""
                        Successful = True
                    End If
                End If
                i += 1
            Loop While Not Successful And ((Environment.TickCount - mStartTick) < If(pTimeOut > 0, pTimeOut + 1, 1001) Or i < 4)

            ' The implicit return value may still be Nothing here, and appending to it yields just
            ' the timeout text.
            If (Not Successful) Then
                pingHostName &= "Error: Reply from " & sConvert & " timed out"
            End If

        Catch ex As Exception
            Return "Error sending data packet: " & ex.Message

        Finally
            ' The socket is closed on every path out of the Try, including the early Returns.
            If (mSocket IsNot Nothing) Then
                mSocket.Close()
                mSocket = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Raw ICMP receives include the IP header, whose length is the low nibble of the first byte
    ''' times four, e.g. &amp;H45 gives 20. The reply must hold that header plus 8 ICMP bytes, carry
    ''' type 0 (echo reply) and repeat the identifier bytes found at offsets 4 and 5 of mSendBuf.
    ''' </summary>
    Private Function isEchoReply(ByVal buf() As Byte, ByVal length As Integer) As Boolean
        Dim ihl As Integer = (buf(0) And &HF) * 4
        If (length < ihl + 8) Then Return False
        Return buf(ihl) = 0 AndAlso buf(ihl + 4) = mSendBuf(4) AndAlso buf(ihl + 5) = mSendBuf(5)
    End Function

    ''' <summary>
    ''' Builds the request in two passes. It serializes with CheckSum 0, reads the 40 bytes back as
    ''' Ceiling(40 / 2) = 20 Short words, computes the checksum, then serializes again with it in
    ''' place. Returns Nothing and sets mErr on failure.
    ''' </summary>
    Private Function buildPacket() As Byte()
        Const C_DATASIZE As Integer = 32
        Dim IcmpHeader As IcmpPacket
        Dim i As Integer
        Dim ArraySize As Integer
        Dim intBuffer() As Short
        Dim temp As Double
        Dim buffLen, Index As Integer
        Dim SerialisedPacket() As Byte
        Dim tempBuffer() As Byte
        Dim PacketSize As Integer
        Dim PingData As Integer = C_DATASIZE

        buffLen = 0
        Index = 0

        'Create the ICMP packet header...
        IcmpHeader.Type = 8                 'ICMP_ECHO = 8
        IcmpHeader.SubCode = 0
        IcmpHeader.CheckSum = Short.Parse("0")
        ' isEchoReply matches replies by the bytes this identifier serializes to.
        IcmpHeader.Identifier = Short.Parse("45")
        IcmpHeader.SequenceNumber = Short.Parse("0")
        ReDim IcmpHeader.Data(PingData - 1)  'Ping data is minimum of 32 bytes

        For i = 0 To PingData - 1
            ' Every one of the 32 payload bytes gets the same filler value.
            IcmpHeader.Data(i) = 35
        Next

        'The total packet size for the ping is 8 bytes higher than the
        'initial data size (32 bytes) - the header is 8 bytes long
        PacketSize = PingData + 8
        ReDim tempBuffer(PacketSize - 1)

        Try
            'Serialize the structure into a byte array...
            buffLen = Serialize(IcmpHeader, tempBuffer, PacketSize, PingData)
            temp = Convert.ToDouble(buffLen)

            'Determine the number of 16 bit integers with the size of the
            'packet and round to the next highest integer.
            temp = Math.Ceiling(temp / 2)

            ArraySize = Convert.ToInt32(temp)
            ReDim intBuffer(ArraySize - 1)
            For i = 0 To ArraySize - 1
                intBuffer(i) = BitConverter.ToInt16(tempBuffer, Index)
                Index += 2
            Next

            'Calculate the CheckSum using the count of 16 bit integers
            IcmpHeader.CheckSum = CheckSum(intBuffer, ArraySize)

        Catch ex As Exception
            mErr = "An error occurred building the data packet: " & ex.Message
            Return Nothing
        End Try

        ReDim SerialisedPacket(PacketSize - 1)

        'Serialize the data packet in preparation...
        buffLen = Serialize(IcmpHeader, SerialisedPacket, PacketSize, PingData)

        If (buffLen = -1) Then
            mErr = "An error serialising data packet"
            Return Nothing
        End If

        Return SerialisedPacket
    End Function

    ''' <summary>
    ''' Adds the first size words as signed values into an Integer, folds the part above 16 bits
    ''' back into the low 16, and complements the result with the XOR.
    ''' </summary>
    Private Function CheckSum(ByVal buffer() As Short, _
        ByVal size As Integer) As Short
        Dim ChkSum As Integer = 0
        Dim Index As Integer = 0

        While size > 0
            ChkSum += Convert.ToInt32(buffer(Index))
            Index += 1
            size -= 1
        End While

        ChkSum = (ChkSum \ &HFFFF) + (ChkSum And &HFFFF)

        ChkSum += (ChkSum \ &HFFFF)
        ChkSum = &HFFFF Xor ChkSum

        ' Maps the 16-bit result into Short range so CShort does not overflow, e.g. 40000 becomes
        ' -25536 with the same bit pattern.
        If (ChkSum > 32767) Then ChkSum -= 65536

        Return CShort(ChkSum)
    End Function

    ''' <summary>
    ''' Lays the packet into buffer from offset 0 and returns the byte count. For the values from
    ''' buildPacket that is 1+1+2+2+2+32 = 40; it is -1 when the count differs from PacketSize.
    ''' buffer must already hold PacketSize bytes or Array.Copy throws.
    ''' </summary>
    Private Function Serialize(ByVal packet As IcmpPacket, _
        ByRef buffer() As Byte, _
        ByVal PacketSize As Integer, _
        ByVal PingData As Integer) As Integer
        Dim BufferLen As Integer = 0
        Dim shortByteLen() As Byte
        Dim bytByteLen() As Byte
        Dim CheckSum() As Byte
        Dim Ident() As Byte
        Dim SeqNo() As Byte

        ReDim bytByteLen(0)
        ReDim shortByteLen(0)

        ' Multi-byte fields use BitConverter's machine byte order, the same order buildPacket uses
        ' to read words back for the checksum.
        CheckSum = BitConverter.GetBytes(packet.CheckSum)
        Ident = BitConverter.GetBytes(packet.Identifier)
        SeqNo = BitConverter.GetBytes(packet.SequenceNumber)

        bytByteLen(0) = packet.Type
        shortByteLen(0) = packet.SubCode

        'Consolidate the structure into a byte array...
        Array.Copy(bytByteLen, 0, buffer, BufferLen, bytByteLen.Length)
        BufferLen += bytByteLen.Length

        Array.Copy(shortByteLen, 0, buffer, BufferLen, shortByteLen.Length)
        BufferLen += shortByteLen.Length

        Array.Copy(CheckSum, 0, buffer, BufferLen, CheckSum.Length)
        BufferLen += CheckSum.Length

        Array.Copy(Ident, 0, buffer, BufferLen, Ident.Length)
        BufferLen += Ident.Length

        Array.Copy(SeqNo, 0, buffer, BufferLen, SeqNo.Length)
        BufferLen += SeqNo.Length

        Array.Copy(packet.Data, 0, buffer, BufferLen, PingData)
        BufferLen += PingData

        If (BufferLen <> PacketSize) Then Return -1

        Return BufferLen
    End Function

End Class
End Namespace
