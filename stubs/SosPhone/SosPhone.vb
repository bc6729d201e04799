''' <summary>
''' STAND-IN for one roadside SOS phone, a device this machine lacks. Started with a loopback
''' address, it serves the program's orders on TCP port 3000 of that address and echoes RTP audio
''' on UDP port 6666. It answers each order from the state the orders change, prints every frame
''' it receives and sends, and takes typed commands (see Help) for calls, alarms, inputs, a faulty
''' handset and closing the link.
''' </summary>
Module SosPhone

    Private Const ControlPort As Integer = 3000
    Private Const AudioPort As Integer = 6666
    Private Const Master As Integer = 0
    Private Const Slave As Integer = 1

    ''' <summary>
    ''' Per handset, index Master or Slave.
    ''' </summary>
    Private ReadOnly AudioOn(1), ToneOn(1), MessageOn(1), DoorAlarm(1), Faulty(1) As Boolean
    Private ReadOnly OutputVolume() As Byte = {4, 4}
    Private ReadOnly MicVolume() As Byte = {4, 4}
    Private LowBattery, PowerFail, EchoCanceller As Boolean
    Private Outputs, Inputs As Byte

    Private ReadOnly StateLock As New Object
    Private Client As Net.Sockets.TcpClient
    Private AudioPackets As Integer
    Private Names As Dictionary(Of Byte, String)

    Sub Main(ByVal Args() As String)
        If Args.Length <> 1 Then
            Console.WriteLine("Usage: mono SosPhone.exe <loopback address, e.g. 127.0.0.2>")
            Environment.Exit(2)
        End If
        Dim Address As Net.IPAddress = Net.IPAddress.Parse(Args(0))
        Names = GetType(MessageDefinitions).GetFields() _
            .Where(Function(F) {"ORD_", "ACK_", "RES_", "DEM_", "ENV_"}.Any(Function(P) F.Name.StartsWith(P))) _
            .ToDictionary(Function(F) CByte(F.GetValue(Nothing)), Function(F) F.Name)

        Dim Listener As New Net.Sockets.TcpListener(Address, ControlPort)
        Listener.Start()
        Dim Audio As New Net.Sockets.UdpClient(New Net.IPEndPoint(Address, AudioPort))
        StartThread(Sub() ServeControl(Listener))
        StartThread(Sub() EchoAudio(Audio))
        StartThread(AddressOf CountAudio)
        Console.WriteLine("SOS phone stand-in on " & Address.ToString & ", TCP " & ControlPort & ", UDP " & AudioPort & ". Type help for commands.")

        Dim Line As String = Console.ReadLine()
        While Line IsNot Nothing
            Try
                RunCommand(Line.Trim.ToLowerInvariant.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
            Catch ex As Exception
                Console.WriteLine("Command failed: " & ex.Message)
            End Try
            Line = Console.ReadLine()
        End While
        ' With no console (started in the background) it keeps serving until it is stopped.
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    Private Sub StartThread(ByVal Work As Threading.ThreadStart)
        Dim T As New Threading.Thread(Work)
        T.IsBackground = True
        T.Start()
    End Sub

    '' CONTROL LINK

    Private Sub ServeControl(ByVal Listener As Net.Sockets.TcpListener)
        Do
            Dim Accepted As Net.Sockets.TcpClient = Listener.AcceptTcpClient()
            Accepted.NoDelay = True
            Client = Accepted
            Console.WriteLine("Program connected from " & Accepted.Client.RemoteEndPoint.ToString)
            Try
                Dim Buffer(1023) As Byte
                Dim Count As Integer = Accepted.GetStream.Read(Buffer, 0, Buffer.Length)
                While Count > 0
                    TakeFrames(Buffer.Take(Count).ToArray)
                    Count = Accepted.GetStream.Read(Buffer, 0, Buffer.Length)
                End While
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is ObjectDisposedException
            End Try
            Console.WriteLine("Link closed")
            Accepted.Close()
        Loop
    End Sub

    ''' <summary>
    ''' One read can hold several frames: each is the shortest run whose CRC comes out 0.
    ''' </summary>
    Private Sub TakeFrames(ByVal Data() As Byte)
        Dim Start As Integer = 0
        While Start < Data.Length
            Dim Length As Integer = 4
            While Start + Length <= Data.Length AndAlso CRC(Data, Start, Length) <> 0
                Length += 1
            End While
            If Start + Length > Data.Length Then
                Console.WriteLine("<- CRC mismatch, dropped: " & Hex(Data, Start, Data.Length - Start))
                Exit Sub
            End If
            Dim Frame() As Byte = Data.Skip(Start).Take(Length).ToArray
            Console.WriteLine("<- " & Describe(Frame))
            SyncLock StateLock
                Answer(Frame)
            End SyncLock
            Start += Length
        End While
    End Sub

    ''' <summary>
    ''' Replies with what ClassSosPhone.MessageSent waits for, at the positions ParseMessage reads.
    ''' </summary>
    Private Sub Answer(ByVal Frame() As Byte)
        Dim Command As Byte = Frame(1)
        Dim Handset As Byte = If(Frame.Length > 4, Frame(2), CByte(0))
        Dim H As Integer = If(Handset = P_ESC, Slave, Master)
        Dim Data As Byte = If(Frame.Length > 5, Frame(3), CByte(0))
        Select Case Command
            Case ORD_FON_ON
                Console.WriteLine("   PC audio address " & String.Join(".", Frame.Skip(3).Take(4)) & " port " & (Frame(8) * 256 + Frame(7)))
                AudioOn(H) = True
                Send(ACK_FON_ON, Handset)
            Case ORD_FON_OFF
                Send(ACK_FON_OFF, Handset, If(AudioOn(H), FON_OFF_OK, FON_OFF_FAIL))
                AudioOn(H) = False
            Case ORD_TON_ON
                ToneOn(H) = True
                Send(ACK_TON_ON, Handset)
            Case ORD_TON_OFF
                ToneOn(H) = False
                Send(ACK_TON_OFF, Handset)
            Case ORD_VOZ_ON
                MessageOn(H) = True
                Send(ACK_VOZ_ON, Handset, Data)
            Case ORD_VOZ_OFF
                MessageOn(H) = False
                Send(ACK_VOZ_OFF, Handset)
            Case ORD_TST_FON
                Send(RES_TST_FON, Handset, If(Faulty(H), TST_FAIL, TST_OK))
            Case ORD_TST_MAN
                Send(RES_TST_MAN, 255, StatusByte(Master), StatusByte(Slave), 0, 0, OutputVolume(Master), OutputVolume(Slave))
            Case ORD_ESC_IO
                Outputs = Data
                Send(ACK_ESC_IO, Handset)
            Case ORD_LEC_IO
                Send(ACK_LEC_IO, Handset, Inputs)
            Case ORD_ADJ_VOL
                OutputVolume(H) = Data
                Send(ACK_ADJ_VOL, Handset, Data)
            Case ORD_ADJ_MIC
                MicVolume(H) = Data
                Send(ACK_ADJ_MIC, Handset, Data)
            Case ORD_ECO_ON
                EchoCanceller = True
                Send(ACK_ECO_ON, Handset)
            Case ORD_ECO_OFF
                EchoCanceller = False
                Send(ACK_ECO_OFF, Handset)
        End Select
    End Sub

    ''' <summary>
    ''' The bits that ClassSosPhone reads: 64 low battery and 8 power fail (master byte only), 32
    ''' door, 4 audio, 2 tone, 1 message.
    ''' </summary>
    Private Function StatusByte(ByVal H As Integer) As Byte
        Dim Status As Integer = If(DoorAlarm(H), 32, 0) Or If(AudioOn(H), 4, 0) Or If(ToneOn(H), 2, 0) Or If(MessageOn(H), 1, 0)
        If H = Master Then Status = Status Or If(LowBattery, 64, 0) Or If(PowerFail, 8, 0)
        Return CByte(Status)
    End Function

    ''' <summary>
    ''' Frames one message like ClassSosPhone.SendMessage: address 0, command, the handset byte
    ''' unless it is 255, data, CRC high and low; sent in one write.
    ''' </summary>
    Private Sub Send(ByVal Command As Byte, ByVal Handset As Byte, ByVal ParamArray Data() As Byte)
        Dim Frame As New List(Of Byte) From {0, Command}
        If Handset <> 255 Then Frame.Add(Handset)
        Frame.AddRange(Data)
        Dim Value As Integer = CRC(Frame.ToArray, 0, Frame.Count)
        Frame.Add(CByte(Value >> 8))
        Frame.Add(CByte(Value And &HFF))
        Dim Link As Net.Sockets.TcpClient = Client
        If Link Is Nothing OrElse Not Link.Connected Then
            Console.WriteLine("Not sent, the program is not connected: " & Describe(Frame.ToArray))
            Exit Sub
        End If
        Console.WriteLine("-> " & Describe(Frame.ToArray))
        Link.GetStream.Write(Frame.ToArray, 0, Frame.Count)
    End Sub

    ''' <summary>
    ''' CRC-16, polynomial &amp;H1021, start 0, most significant bit first.
    ''' </summary>
    Private Function CRC(ByVal Data() As Byte, ByVal Start As Integer, ByVal Length As Integer) As Integer
        Dim Value As Integer = 0
        For I As Integer = Start To Start + Length - 1
            Value = Value Xor (CInt(Data(I)) << 8)
            For Bit As Integer = 0 To 7
                Value = If((Value And &H8000) <> 0, (Value << 1) Xor &H1021, Value << 1) And &HFFFF
            Next
        Next
        Return Value
    End Function

    Private Function Describe(ByVal Frame() As Byte) As String
        Dim Name As String = Nothing
        If Not Names.TryGetValue(Frame(1), Name) Then Name = "command " & Frame(1).ToString("X2")
        Dim Text As String = Name
        ' These frames carry no handset byte.
        Dim DataStart As Integer = If({ENV_ALA, ACK_ENV_ALA, ORD_TST_MAN, RES_TST_MAN}.Contains(Frame(1)), 2, 3)
        If DataStart = 3 AndAlso Frame.Length > 4 Then Text &= " handset " & Frame(2).ToString("X2")
        If Frame.Length > DataStart + 2 Then Text &= " data " & Hex(Frame, DataStart, Frame.Length - DataStart - 2)
        If Frame(1) = ORD_ESC_IO AndAlso Frame.Length > 5 Then Text &= " outputs " & Convert.ToString(Frame(3), 2).PadLeft(8, "0"c)
        Return Text
    End Function

    Private Function Hex(ByVal Data() As Byte, ByVal Start As Integer, ByVal Length As Integer) As String
        Return String.Join(" ", Data.Skip(Start).Take(Length).Select(Function(B) B.ToString("X2")))
    End Function

    '' AUDIO

    ''' <summary>
    ''' Sends every packet back to where it came from, a loop test that only ever answers the
    ''' loopback sender.
    ''' </summary>
    Private Sub EchoAudio(ByVal Audio As Net.Sockets.UdpClient)
        Dim From As New Net.IPEndPoint(Net.IPAddress.Any, 0)
        Do
            Try
                Dim Packet() As Byte = Audio.Receive(From)
                Threading.Interlocked.Increment(AudioPackets)
                If Net.IPAddress.IsLoopback(From.Address) Then Audio.Send(Packet, Packet.Length, From)
            Catch ex As Net.Sockets.SocketException
            End Try
        Loop
    End Sub

    Private Sub CountAudio()
        Do
            Threading.Thread.Sleep(1000)
            Dim Count As Integer = Threading.Interlocked.Exchange(AudioPackets, 0)
            If Count > 0 Then Console.WriteLine("Audio: " & Count & " packets in the last second")
        Loop
    End Sub

    '' TYPED COMMANDS

    Private Sub RunCommand(ByVal Words() As String)
        If Words.Length = 0 Then Exit Sub
        Dim H As Integer = If(Words.Contains("slave"), Slave, Master)
        Dim Handset As Byte = If(H = Slave, P_ESC, P_MAS)
        Dim SetOn As Boolean = Not Words.Contains("off")
        SyncLock StateLock
            Select Case Words(0)
                Case "call"
                    Send(If(Words.Contains("service"), DEM_SER, DEM_USE), Handset)
                Case "door", "battery", "power"
                    If Words(0) = "door" Then DoorAlarm(H) = SetOn
                    If Words(0) = "battery" Then LowBattery = SetOn
                    If Words(0) = "power" Then PowerFail = SetOn
                    Send(ENV_ALA, 255, StatusByte(Master), StatusByte(Slave))
                Case "inputs"
                    Inputs = CByte(Words(1))
                    Console.WriteLine("Inputs " & Convert.ToString(Inputs, 2).PadLeft(8, "0"c))
                Case "faulty"
                    Faulty(H) = SetOn
                    Console.WriteLine(If(H = Slave, "Slave", "Master") & " handset " & If(SetOn, "faulty", "working"))
                Case "close"
                    If Client IsNot Nothing Then Client.Close()
                Case Else
                    Help()
            End Select
        End SyncLock
    End Sub

    Private Sub Help()
        Console.WriteLine("Commands:")
        Console.WriteLine("  call user|service master|slave     DEM_USE or DEM_SER from that handset")
        Console.WriteLine("  door master|slave [off]            set or clear a door alarm, then ENV_ALA")
        Console.WriteLine("  battery [off] / power [off]        low battery / power fail, then ENV_ALA")
        Console.WriteLine("  inputs N                           the eight inputs as a number, 0 to 255")
        Console.WriteLine("  faulty master|slave [off]          the audio test of that handset fails")
        Console.WriteLine("  close                              close the link to the program")
    End Sub

End Module
