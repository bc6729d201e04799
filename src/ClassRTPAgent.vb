Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class ClassRTPAgent
    Implements IDisposable

    Private Structure BuffStruct
        Public Data As Byte()
    End Structure

    ' Variables
    Const HeaderLength As Integer = 12
    Const AudioPacketLength As Integer = 160
    Const FIFOSize As Byte = 16
    Private mDisposed As Boolean = False
    Private mDestinationIP As String
    Private mDestinationPort As Integer
    Private mLocalPort As Integer
    Private mReceptionThread As Thread
    Private mUdpClient As UdpClient
    Private mOutputBuffer As BuffStruct
    Private mSequence As UInt32
    Private mTimestamp As UInt32
    Private mInputFIFO(FIFOSize) As BuffStruct
    Private mFIFOWritePointer As Integer = -1
    Private mFIFOReadPointer As Integer = -1
    ' Packets written and not yet read; both pointers and this count change under mFIFOLock.
    Private mFIFOCount As Integer
    Private ReadOnly mFIFOLock As New Object

    Sub New(ByVal DestinationIP As String, ByVal DestinationPort As Integer, ByVal LocalPort As Integer)
        ' Sets the destination IP and port and local port
        Me.mDestinationIP = DestinationIP
        Me.mDestinationPort = DestinationPort
        Me.mLocalPort = LocalPort
        ' Creates the UDP client
        Me.mUdpClient = New UdpClient(mLocalPort)
        ' Reset of sequence and timestamp
        Me.mSequence = 0
        Me.mTimestamp = 0
        ' Initializes the output buffer
        Me.mOutputBuffer.Data = New Byte(HeaderLength + AudioPacketLength) {}
        ' Initializes the input FIFO
        For I As Integer = 0 To FIFOSize - 1 Step 1
            Me.mInputFIFO(I).Data = New Byte(HeaderLength + AudioPacketLength - 1) {}
        Next
        ' Starts the reception thread
        Me.mReceptionThread = New Thread(AddressOf PacketReception)
        Me.mReceptionThread.Start()
    End Sub

#Region "Destination IP"
    Public Property DestinationIP() As String
        Set(ByVal value As String)
            Me.mDestinationIP = value
        End Set
        Get
            Return Me.mDestinationIP
        End Get
    End Property
#End Region

#Region "Destination Port"
    Public Property DestinationPort() As Integer
        Set(ByVal value As Integer)
            Me.mDestinationPort = value
        End Set
        Get
            Return Me.mDestinationPort
        End Get
    End Property
#End Region

#Region "Local Port"
    Public Property LocalPort() As Integer
        Set(ByVal value As Integer)
            Me.mLocalPort = value
            ' The reception thread goes on with the client bound to the new port.
            Me.mUdpClient.Close()
            Me.mUdpClient = New UdpClient(mLocalPort)
        End Set
        Get
            Return Me.mLocalPort
        End Get
    End Property
#End Region

#Region "Dispose"
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.mDisposed Then
            If disposing Then
                Me.mReceptionThread.Abort()
                Me.mReceptionThread = Nothing
                Me.mUdpClient.Close()
                Me.mUdpClient = Nothing
            End If
        End If

        Me.mDisposed = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Private Sub CreateRTPHeader(ByRef RTP_Buf() As Byte, ByVal Sequence As UInt32, ByVal TimeStamp As UInt32)
        ' Creates the RTP Header
        RTP_Buf(0) = 128                 ' V, P, X, CC
        RTP_Buf(1) = 8                   ' M, PT (Payload Type = 8 -> PCMA)
        RTP_Buf(2) = CType((Sequence >> 8) And &HFF, Byte)
        RTP_Buf(3) = CType(Sequence And &HFF, Byte)
        RTP_Buf(4) = CType((TimeStamp >> 24) And &HFF, Byte)
        RTP_Buf(5) = CType((TimeStamp >> 16) And &HFF, Byte)
        RTP_Buf(6) = CType((TimeStamp >> 8) And &HFF, Byte)
        RTP_Buf(7) = CType(TimeStamp And &HFF, Byte)
        RTP_Buf(8) = 18
        RTP_Buf(9) = 52
        RTP_Buf(10) = 86
        RTP_Buf(11) = 120
    End Sub

    Private Function PCM_to_G711_A(ByVal PCMSample As Short) As Byte
        ' Classic PCM to G711 A conversion

        Dim Sign As Short
        Dim Exponent As Short
        Dim S As Short
        S = PCMSample
        If S < 0 Then
            S = CType(Not S, Short)
            Sign = 0
        Else
            Sign = 128
        End If
        S = CType(S >> 4, Short)
        If S >= 32 Then
            If S >= 256 Then
                S = CType(S >> 4, Short)
                Sign = CType(Sign + 64, Short)
            End If
            If S >= 64 Then
                S = CType(S >> 2, Short)
                Sign = CType(Sign + 32, Short)
            End If
            If S >= 32 Then
                S = CType(S >> 1, Short)
                Sign = CType(Sign + 16, Short)
            End If
        End If
        Exponent = CType(Sign + S, Short)
        Return CType(Exponent Xor 85, Byte)
    End Function

    Private Function G711_A_to_PCM(ByVal G711Sample As Byte) As Short
        ' Classic G711 A to PCM conversion

        Dim Sign As Byte
        Dim Mantissa As Short
        Dim Exponent As UShort
        G711Sample = CType(G711Sample Xor 85, Byte)
        Sign = CType(G711Sample And 128, Byte)
        Mantissa = CType(G711Sample And 31, Short)
        Mantissa = CType(Mantissa << 4, Short)
        Mantissa = CType(Mantissa + 8, Short)
        G711Sample = CType(G711Sample And 127, Byte)
        If G711Sample >= 32 Then
            Mantissa = CType(Mantissa Or 256, Short)
            Exponent = CType((G711Sample >> 4) - 1, UInt16)
            Mantissa = CType(Mantissa << (Exponent And 15), Short)
        End If
        If Sign = 0 Then
            Return CType(-Mantissa, Short)
        Else
            Return Mantissa
        End If
    End Function

    Private Sub PacketReception()
        ' Routine that runs as a separate thread waiting for incoming packets

        ' This function waits for a new UDP packet and when received stores it in the FIFO buffer
        Dim recBuffer() As Byte = New Byte(HeaderLength + AudioPacketLength - 1) {}
        Dim from As New IPEndPoint(IPAddress.Any, Me.mLocalPort)
        While True
            Try
                ' Packet reception
                recBuffer = Me.mUdpClient.Receive(from)

                ' Writes the packet to the FIFO; a packet shorter than a whole audio packet, or
                ' one that finds the FIFO full of unread packets, is dropped
                SyncLock mFIFOLock
                    If recBuffer.Length >= HeaderLength + AudioPacketLength And mFIFOCount < FIFOSize Then
                        mFIFOWritePointer = mFIFOWritePointer + 1
                        If mFIFOWritePointer = FIFOSize Then mFIFOWritePointer = 0
                        Me.mInputFIFO(mFIFOWritePointer).Data = recBuffer
                        mFIFOCount = mFIFOCount + 1

                        If mFIFOWritePointer = FIFOSize / 2 And mFIFOReadPointer = -1 Then
                            ' Sets the read pointer if it was not already set
                            mFIFOReadPointer = 0
                        End If
                    End If
                End SyncLock
            Catch ex As Exception
                Console.WriteLine("Packet reception error")
            End Try
        End While
    End Sub

    Public Sub SendAudioPacket(ByRef AudioPCM() As Short)
        ' The audio data for the packet is formatted from the PCM data 
        ' according to the G711-A conversion rule

        ' Fill the header of the packet with the current sequence and timestamp
        CreateRTPHeader(Me.mOutputBuffer.Data, Me.mSequence, Me.mTimestamp)

        ' Formats the audio packet starting from the PCM samples.
        For I As Integer = 0 To AudioPacketLength - 1 Step 1
            Me.mOutputBuffer.Data(I + HeaderLength) = PCM_to_G711_A((AudioPCM(I)))
        Next

        ' Sends the UDP packet
        Me.mUdpClient.Send(Me.mOutputBuffer.Data, HeaderLength + AudioPacketLength, Me.mDestinationIP, Me.mDestinationPort)

        ' Updates for the next packet
        Me.mTimestamp += AudioPacketLength
        Me.mSequence += 1
    End Sub

    Public Function ReceivedAudioPacket() As Short()
        ' Reads the oldest packet from the FIFO

        Dim I As Integer
        Dim LastPacketPCM() As Short = New Short(AudioPacketLength - 1) {}

        SyncLock mFIFOLock
            If Not (Me.mFIFOReadPointer = -1) And mFIFOCount > 0 Then

                ' Converts the packet from G711-A
                For I = 0 To AudioPacketLength - 1 Step 1
                    LastPacketPCM(I) = G711_A_to_PCM(Me.mInputFIFO(Me.mFIFOReadPointer).Data(I + HeaderLength))
                Next

                ' Increments the read pointer
                mFIFOReadPointer = mFIFOReadPointer + 1
                If mFIFOReadPointer = FIFOSize Then mFIFOReadPointer = 0
                mFIFOCount = mFIFOCount - 1
                Return LastPacketPCM
            Else
                ' Pads with silence if the packet reception is unavailable or every packet is read
                For I = 0 To AudioPacketLength - 1 Step 1
                    LastPacketPCM(I) = 0
                Next
                Return LastPacketPCM
            End If
        End SyncLock
    End Function

End Class
