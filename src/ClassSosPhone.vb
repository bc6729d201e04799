' Controls one SOS phone over a TCP control link and, while a call is open, an audio window.
' Outgoing commands go through MessageSent, which frames them in SendMessage with a CRC-16 trailer
' and then polls mStatus until the receive path (DataReceived, ParseMessage, a Process_ handler)
' writes the matching Received_ state, resending if none arrives. Messages the phone starts
' itself, such as user and service calls and alarm reports, take the same receive path, are
' acknowledged at once and surface as events. mStatus is thus the handshake shared by the blocking
' senders and the receive handlers, while alarm, volume, port and test results are cached in
' fields read through the properties. AudioOn starts a timer that resends the audio-on command
' every minute until AudioOff or closing the audio window stops it.
Imports SignalViewer.SignalLib.Configuration
Imports SignalViewer.SignalLib.GeneralClasses


Public Class ClassSosPhone


    ''' <summary>
    ''' Chooses which recorded message AudioMessageOn asks the phone to play; OutOfService maps to
    ''' MEN_FUE_SER and ReceivedCall to MEN_LLA_ESP as the single data byte.
    ''' </summary>
    Public Enum AudioMessageType
        ReceivedCall
        OutOfService
    End Enum
    ''' <summary>
    ''' Chooses the tone code ToneOn sends: Occupied maps to T_COM and Ringing to T_LLA.
    ''' </summary>
    Public Enum ToneType
        Ringing
        Occupied
    End Enum

    ''' <summary>
    ''' Handshake state held in mStatus. MessageSent writes a Sent_ value before sending and then
    ''' waits for the Received_ value that the matching Process_ handler writes, so a new Sent_
    ''' value also wipes any Received_ value left by an earlier exchange.
    ''' </summary>
    Public Enum Status

        Standby  ' Applies to the master phone AND the slave phone

        'Master Phone
        AudioOn
        ToneOn
        MessageOn

        'ORDENES
        Sent_ORD_FON_ON
        Sent_ORD_FON_OFF
        Sent_ORD_VOZ_ON
        Sent_ORD_VOZ_OFF
        Sent_ORD_TON_ON
        Sent_ORD_TON_OFF
        Sent_ORD_ESC_IO
        Sent_ORD_LEC_IO
        Sent_ORD_ADJ_VOL
        Sent_ORD_TST_MAN
        Sent_ORD_TST_FON
        Sent_ORD_ECO_ON
        Sent_ORD_ECO_OFF
        Sent_ORD_ECO_ACT_ON
        Sent_ORD_ECO_ACT_OFF
        Sent_ORD_ADJ_MIC
        Sent_ORD_TST_WD

        'Respuestas
        Received_DEM_USE
        Received_DEM_SER
        Received_ENV_ALA
        Received_ACK_VOZ_ON
        Received_ACK_VOZ_OFF
        Received_ACK_TON_ON
        Received_ACK_TON_OFF
        Received_ACK_FON_ON
        Received_ACK_FON_OFF
        Received_ACK_ESC_IO
        Received_ACK_LEC_IO
        Received_ACK_ADJ_VOL
        Received_RES_TST_MAN
        Received_RES_TST_FON
        Received_ACK_ECO_ON
        Received_ACK_ECO_OFF
        Received_ACK_ECO_ACT_ON
        Received_ACK_ECO_ACT_OFF
        Received_ACK_ADJ_MIC
        Received_ACK_TST_WD

    End Enum

    '' PRIVATE CONSTANTS
    Private Const mRTPPort As Integer = 6666
    ''' <summary>
    ''' Control port of the TCP link; TryToConnect hands it to the client as a string. mRTPPort,
    ''' above, is passed to AudioStart together with the phone's IP.
    ''' </summary>
    Private Const mCTRLPort As Integer = 3000
    ''' <summary>
    ''' Seconds, because it is compared with the seconds elapsed on the Stopwatch timestamp.
    ''' </summary>
    Private Const mAttemptsTime As Integer = 5
    ''' <summary>
    ''' Counts the first send as well, so a command goes out at most three times.
    ''' </summary>
    Private Const MaxAttemptsNumber As Byte = 3
    ''' <summary>
    ''' Timer interval in milliseconds, as System.Timers.Timer expects, so ORD_FON_ON is resent
    ''' every 60 s while audio is on.
    ''' </summary>
    Private Const mAudioReactivationTime As Long = 60000

    '' PRIVATE FIELDS
    Private mIp As String
    Private mNumber As Integer
    Private mDescription As String
    ''' <summary>
    ''' Besides the constructor, written only by the TCP client's success, failure and termination
    ''' handlers and by Disconnect; SendMessage drops every frame while it is False.
    ''' </summary>
    Private mConnected As Boolean
    Private mTryingToConnect As Boolean
    ''' <summary>
    ''' Shared between MessageSent, which writes Sent_ values and polls, and the Process_ handlers,
    ''' which write Received_ values.
    ''' </summary>
    Private mStatus As Status
    ''' <summary>
    ''' Becomes True on the first ENV_ALA or RES_TST_MAN and is not cleared afterwards, so it tells
    ''' callers the alarm bytes have been filled at least once.
    ''' </summary>
    Private mUpdatedAlarms As Boolean
    ''' <summary>
    ''' Alarm bitmaps from ENV_ALA or RES_TST_MAN, decoded bit by bit by the alarm properties below.
    ''' </summary>
    Private mMasterPhoneStatus As Byte
    Private mSlavePhoneStatus As Byte
    Private mMasterPhoneVolume As Byte
    Private mSlavePhoneVolume As Byte
    ''' <summary>
    ''' Last RES_TST_FON result byte; it stays 0 until the first test reply.
    ''' </summary>
    Private mAudioTestResult As Byte
    ''' <summary>
    ''' Last input byte reported by ACK_LEC_IO.
    ''' </summary>
    Private mAuxiliaryPort As Byte

    ''' <summary>
    ''' WithEvents lets the Handles clauses below receive these objects' events. The audio window
    ''' and the timer are created once with this object and reused for every call.
    ''' </summary>
    Private WithEvents mTCPClient As ClassTCPClient
    Private WithEvents AudioWindow As New frmAudio
    Private WithEvents ReactivationTimer As New ClassReactivationTimer

    '' PROPERTIES
    Public ReadOnly Property IP() As String
        Get
            Return mIp
        End Get
    End Property

    Public ReadOnly Property Number() As String
        Get
            ' Zero-padded to three digits, so 7 becomes "007"; a value of 1000 or more keeps all
            ' its digits.
            Return Format(mNumber, "000")
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return mDescription
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Dim Text As String
            ' Builds three lines, for example "P_007 -> " plus the IP, then the indented
            ' description, then the connection state.
            Text = "P_" & Format(mNumber, "000") & " -> " & mIp & vbCrLf
            Text = Text & "   " & mDescription & vbCrLf
            If mConnected Then
                Text &= "   Connected"
            Else
                Text &= "   Not connected"
            End If
            Return Text
        End Get
    End Property

    Public ReadOnly Property LowBattery() As Boolean
        Get
            ' Bit masks on the master byte: 1 message, 2 tone, 4 audio, 8 power fail, 32 door, 64
            ' low battery. A byte of 68 (64 + 4) reads as low battery with audio on and every
            ' other flag False.
            Return (mMasterPhoneStatus And 64) <> 0
        End Get
    End Property

    Public ReadOnly Property PowerFail() As Boolean
        Get
            Return (mMasterPhoneStatus And 8) <> 0
        End Get
    End Property

    Public ReadOnly Property MasterDoorAlarm() As Boolean
        Get
            Return (mMasterPhoneStatus And 32) <> 0
        End Get
    End Property

    Public ReadOnly Property MasterAudioOn() As Boolean
        Get
            Return (mMasterPhoneStatus And 4) <> 0
        End Get
    End Property

    Public ReadOnly Property MasterToneOn() As Boolean
        Get
            Return (mMasterPhoneStatus And 2) <> 0
        End Get
    End Property

    Public ReadOnly Property MasterAudioMessageOn() As Boolean
        Get
            Return (mMasterPhoneStatus And 1) <> 0
        End Get
    End Property

    Public ReadOnly Property SlaveDoorAlarm() As Boolean
        Get
            ' The slave byte uses the same bit positions as the master byte for door, audio, tone
            ' and message; power fail and low battery are read from the master byte alone.
            Return (mSlavePhoneStatus And 32) <> 0
        End Get
    End Property

    Public ReadOnly Property SlaveAudioOn() As Boolean
        Get
            Return (mSlavePhoneStatus And 4) <> 0
        End Get
    End Property

    Public ReadOnly Property SlaveToneOn() As Boolean
        Get
            Return (mSlavePhoneStatus And 2) <> 0
        End Get
    End Property

    Public ReadOnly Property SlaveAudioMessageOn() As Boolean
        Get
            Return (mSlavePhoneStatus And 1) <> 0
        End Get
    End Property

    Public ReadOnly Property Connected() As Boolean
        Get
            Return mConnected
        End Get
    End Property

    Public ReadOnly Property AudioTestResult() As String
        Get
            ' TST_OK maps to OK and TST_FAIL to FAIL. Any other value, including 0 before a test
            ' completes, shows ¿?.
            Select Case mAudioTestResult
                Case TST_OK
                    Return "OK"
                Case TST_FAIL
                    Return "FAIL"
                Case Else
                    Return "¿?"
            End Select
        End Get
    End Property

    Public ReadOnly Property MasterVolume() As Byte
        Get
            Return mMasterPhoneVolume
        End Get
    End Property

    Public ReadOnly Property SlaveVolume() As Byte
        Get
            Return mSlavePhoneVolume
        End Get
    End Property

    Public ReadOnly Property AuxiliaryPort() As Byte
        Get
            Return mAuxiliaryPort
        End Get
    End Property

    Public ReadOnly Property UpdatedAlarms() As Boolean
        Get
            Return mUpdatedAlarms
        End Get
    End Property

    '' EVENTS
    Public Event Log As TxtEventHandler
    Public Event ConnectionSuccesful As EventHandler
    Public Event ConnectionFailed As EventHandler
    Public Event AlarmsReceived As EventHandler
    Public Event AuxilaryPortRead As ByteEventHandler
    Public Event AudioTestCompleted As ByteEventHandler
    Public Event MaitenanceTestCompleted As EventHandler
    ''' <summary>
    ''' IncomingUserCall and IncomingServiceCall carry the request's MasterOrSlave byte, so a
    ''' handler can answer the phone that called.
    ''' </summary>
    Public Event IncomingUserCall As ByteEventHandler
    Public Event IncomingServiceCall As ByteEventHandler

    ''' <summary>
    ''' Each On method wraps its value in the matching event-args type and raises the event with
    ''' this object as sender; being Overridable, a subclass can intercept them.
    ''' </summary>
    Protected Overridable Sub OnLog(ByVal Txt As String)
        Dim e As New TxtEventArgs
        e.TxtLog = Txt
        RaiseEvent Log(Me, e)
    End Sub

    Protected Overridable Sub OnConnectionSuccesful()
        RaiseEvent ConnectionSuccesful(Me, New EventArgs())
    End Sub

    Protected Overridable Sub OnConnectionFailed()
        RaiseEvent ConnectionFailed(Me, New EventArgs())
    End Sub

    Protected Overridable Sub OnAlarmsReceived()
        RaiseEvent AlarmsReceived(Me, New EventArgs())
    End Sub

    Protected Overridable Sub OnAuxiliaryPortRead(ByVal B As Byte)
        Dim e As New ByteEventArgs
        e.Data = B
        RaiseEvent AuxilaryPortRead(Me, e)
    End Sub

    Protected Overridable Sub OnAudioTestCompleted(ByVal B As Byte)
        Dim e As New ByteEventArgs
        e.Data = B
        RaiseEvent AudioTestCompleted(Me, e)
    End Sub

    Protected Overridable Sub OnMaintenanceTestCompleted()
        RaiseEvent MaitenanceTestCompleted(Me, New EventArgs())
    End Sub

    Protected Overridable Sub OnIncomingUserCall(ByVal B As Byte)
        Dim e As New ByteEventArgs
        e.Data = B
        RaiseEvent IncomingUserCall(Me, e)
    End Sub

    Protected Overridable Sub OnIncomingServiceCall(ByVal B As Byte)
        Dim e As New ByteEventArgs
        e.Data = B
        RaiseEvent IncomingServiceCall(Me, e)
    End Sub

    '' CONSTRUCTOR
    Public Sub New(ByVal Ip As String, ByVal Number As Integer, ByVal Description As String)
        ' The TCP client is built once here with the phone's IP and control port. The reactivation
        ' timer is prepared but left disabled until AudioOn starts it.
        mIp = Ip
        mNumber = Number
        mDescription = Description
        mConnected = False
        mTryingToConnect = False
        mStatus = Status.Standby
        ReactivationTimer.Interval = mAudioReactivationTime
        ReactivationTimer.Enabled = False
        ReactivationTimer.AutoReset = True
        ReactivationTimer.SynchronizingObject = AudioWindow
        mUpdatedAlarms = False
        mTCPClient = New ClassTCPClient(mIp, mCTRLPort)
    End Sub

    '' CONNECTION
    Public Sub TryToConnect()
        ' Does nothing while connected. Host and port are set again before each attempt, and the
        ' outcome arrives later through the ConnectionSuccesful or ConnectionFailed handler.
        If Not mConnected Then
            mTCPClient.HostIP = mIp
            mTCPClient.HostPort = CStr(mCTRLPort)
            mTryingToConnect = True
            mTCPClient.TryInitConnection()
        End If
    End Sub

    Private Sub mTCPclient_OnConnectionSuccesfull(ByVal sender As Object, ByVal e As EventArgs) Handles mTCPClient.ConnectionSuccesful
        ' The flag is set before the event is raised, so a ConnectionSuccesful handler can send
        ' commands at once.
        mConnected = True
        OnConnectionSuccesful()
        OnLog("Connected to IP " & mIp)
    End Sub

    Private Sub mTCPclient_ConnectionFailed(ByVal sender As Object, ByVal e As EventArgs) Handles mTCPClient.ConnectionFailed
        ' Only records the failure and raises the event; this method starts no new attempt itself.
        mConnected = False
        OnConnectionFailed()
        OnLog("Can't connect")
        OnLog("Trying to connect again")
    End Sub

    Public Sub Disconnect()
        ' Only acts while connected, so a second call does nothing.
        If mConnected Then
            mTCPClient.Disconnect()
            OnLog("Disconnected")
            mConnected = False
        End If
    End Sub

    Private Sub mTCPClient_ConnectionTerminated(ByVal sender As Object, ByVal e As EventArgs) Handles mTCPClient.ConnectionTerminated
        mConnected = False
        OnLog("Connection terminated by Sos Phone")
    End Sub

    Private Sub mTCPClient_DataReceived(ByVal sender As Object, ByVal e As TCPDataReceivedEventArgs) Handles mTCPClient.DataReceived
        ' Rejects frames too short for the address and command bytes, longer than the Byte size
        ' that CRC accepts, or claiming more bytes than the buffer holds, before anything indexes
        ' the array.
        If e.Data Is Nothing OrElse e.Lenght < 2 OrElse e.Lenght > Byte.MaxValue OrElse e.Lenght > e.Data.Length Then
            OnLog("Invalid message length")
            Exit Sub
        End If
        ' The CRC runs over the whole frame, including its two trailing CRC bytes. Because the
        ' sender appends the CRC high byte first, an intact frame leaves a remainder of 0, so any
        ' other value means the frame changed.
        Dim CRCResult As UShort = CRC(e.Data, CByte(e.Lenght))
        If CRCResult = 0 Then
            ParseMessage(e.Data, e.Lenght)
        Else
            OnLog("CRC Mismatch!!")
        End If
    End Sub

    '' MESSAGES
    Private Sub SendMessage(ByVal Command As Byte, ByVal MasterOrSlave As Byte, ByVal ParamArray Data() As Byte)
        Dim Buffer() As Byte
        Dim CRCValue As UShort
        Dim CRCHigh, CRCLow, Size, Index As Integer

        If mConnected Then
            ' A frame holds 2 header bytes, the optional MasterOrSlave byte, the data and 2 CRC
            ' bytes. UBound is one less than the count, so with three data bytes and a
            ' MasterOrSlave byte the size is 2 + 2 + 3 + 1 = 8. An empty ParamArray gives UBound
            ' -1 and a 4-byte frame.
            Size = 2 + UBound(Data, 1) + 3
            ' 255 means no MasterOrSlave byte; the ENV_ALA acknowledgement and ORD_TST_MAN use it.
            If MasterOrSlave <> 255 Then Size = Size + 1
            ReDim Buffer(Size - 1)
            ' Byte 0 is always sent as 0, followed by the command byte.
            Buffer(0) = 0
            Buffer(1) = Command
            Index = 2
            If MasterOrSlave <> 255 Then
                Buffer(2) = MasterOrSlave
                Index = 3
            End If
            ' Size is reused here as the loop index, since the buffer is already sized.
            For Size = 0 To UBound(Data, 1)
                Buffer(Index) = Data(Size)
                Index = Index + 1
            Next
            ' The CRC covers every byte before it. CByte caps that span at 255 bytes, the same
            ' ceiling DataReceived applies to incoming frames.
            CRCValue = CRC(Buffer, CByte(Index))
            ' High byte first, the order that makes the receiver's CRC over the whole frame come
            ' out as 0.
            CRCHigh = (CRCValue And &HFF00) >> 8
            Buffer(Index) = CByte(CRCHigh)
            CRCLow = CRCValue And &HFF
            Buffer(Index + 1) = CByte(CRCLow)
            mTCPClient.SendData(Buffer)
        Else
            OnLog("Can't send message. Sos phone not connected")
        End If
    End Sub

    Private Sub ParseMessage(ByVal Message() As Byte, ByVal Length As Integer)
        Dim Command As Byte
        Dim MasterOrSlave As Byte
        ' Repeated here so this method holds its own precondition for the direct indexing below.
        If Message Is Nothing OrElse Length < 2 OrElse Length > Message.Length Then
            OnLog("Invalid message length")
            Exit Sub
        End If
        Dim Address As Byte = Message(0)
        Command = Message(1)
        ' RequiredLength guarantees every index read in the Select below exists. Commands reading
        ' byte 3 need 4 bytes, and RES_TST_MAN reads byte 7 so it needs 8.
        If Length < RequiredLength(Command) Then
            OnLog("Message too short")
            Exit Sub
        End If
        ' MasterOrSlave stays 0 when the array has no third element; this test uses the array
        ' bound, not Length.
        If UBound(Message, 1) > 1 Then MasterOrSlave = Message(2)
        ' Commands not listed here fall through the Select with no action and no log entry.
        Select Case Command
            Case DEM_USE
                Process_DEM_USE(MasterOrSlave)
            Case DEM_SER
                Process_DEM_SER(MasterOrSlave)
            Case ENV_ALA
                ' ENV_ALA carries the master alarm byte at index 2 and the slave alarm byte at
                ' index 3.
                Process_ENV_ALA(Message(2), Message(3))
            Case ACK_VOZ_ON
                Process_ACK_VOZ_ON(MasterOrSlave, Message(3))
            Case ACK_VOZ_OFF
                Process_ACK_VOZ_OFF(MasterOrSlave)
            Case ACK_TON_ON
                Process_ACK_TON_ON(MasterOrSlave)
            Case ACK_TON_OFF
                Process_ACK_TON_OFF(MasterOrSlave)
            Case ACK_FON_ON
                Process_ACK_FON_ON(MasterOrSlave)
            Case ACK_FON_OFF
                Process_ACK_FON_OFF(MasterOrSlave, Message(3))
            Case ACK_ESC_IO
                Process_ACK_ESC_IO()
            Case ACK_LEC_IO
                Process_ACK_LEC_IO(Message(3))
            Case ACK_ADJ_VOL
                Process_ACK_ADJ_VOL(Message(3))
            Case RES_TST_MAN
                ' Bytes 2 and 3 are the master and slave status, 6 and 7 the master and slave
                ' volumes; bytes 4 and 5 are not read.
                Process_RES_TST_MAN(Message(2), Message(3), Message(6), Message(7))
            Case RES_TST_FON
                Process_RES_TST_FON(MasterOrSlave, Message(3))
            Case ACK_ECO_ON
                Process_ACK_ECO_ON()
            Case ACK_ECO_OFF
                Process_ACK_ECO_OFF()
            Case ACK_ADJ_MIC
                Process_ACK_ADJ_MIC(Message(3))
        End Select
    End Sub

    ''' <summary>
    ''' Commands absent from both lists need only the address and command bytes.
    ''' </summary>
    Private Function RequiredLength(ByVal Command As Byte) As Integer
        Select Case Command
            Case RES_TST_MAN
                Return 8
            Case ENV_ALA, ACK_VOZ_ON, ACK_FON_OFF, ACK_LEC_IO, ACK_ADJ_VOL, RES_TST_FON, ACK_ADJ_MIC
                Return 4
            Case Else
                Return 2
        End Select
    End Function

    ''' <summary>
    ''' The acknowledgement goes through SendMessage directly, so nothing waits for a reply. It
    ''' echoes the caller's MasterOrSlave byte with a 0 data byte and is sent before the event, so
    ''' the phone is answered whatever the handlers then do.
    ''' </summary>
    Private Sub Process_DEM_USE(ByVal MasterOrSlave As Byte)
        mStatus = Status.Received_DEM_USE
        Dim Phone As String
        SendMessage(ACK_DEM_USE, MasterOrSlave, 0)
        ' P_ESC identifies the slave phone; any other value is reported as master.
        If MasterOrSlave = P_ESC Then
            Phone = "slave"
        Else
            Phone = "master"
        End If
        OnLog("User call from " & Phone & " phone")
        OnIncomingUserCall(MasterOrSlave)
    End Sub

    Private Sub Process_DEM_SER(ByVal MasterOrSlave As Byte)
        ' Same flow as Process_DEM_USE, with the service-call acknowledgement and event.
        mStatus = Status.Received_DEM_SER
        Dim Phone As String
        SendMessage(ACK_DEM_SER, MasterOrSlave, 0)
        If MasterOrSlave = P_ESC Then
            Phone = "slave"
        Else
            Phone = "master"
        End If
        OnLog("Service call from " & Phone & " phone")
        OnIncomingServiceCall(MasterOrSlave)
    End Sub

    Private Sub Process_ENV_ALA(ByVal AL_M As Byte, ByVal AL_E As Byte)
        ' 255 sends the acknowledgement without a MasterOrSlave byte, so the frame holds only the
        ' two header bytes and the CRC.
        SendMessage(ACK_ENV_ALA, 255)
        OnLog("Alarms received")
        ' The cached bytes are replaced before AlarmsReceived is raised, so handlers read the new
        ' values through the alarm properties.
        mMasterPhoneStatus = AL_M
        mSlavePhoneStatus = AL_E
        mUpdatedAlarms = True
        OnAlarmsReceived()
    End Sub

    ''' <summary>
    ''' Handlers that only set a Received_ state and log exist to end MessageSent's wait for the
    ''' matching command.
    ''' </summary>
    Private Sub Process_ACK_FON_ON(ByVal MasterOrSlave As Byte)
        mStatus = Status.Received_ACK_FON_ON
        OnLog("Received ACK_FON_ON")
    End Sub

    Private Sub Process_ACK_FON_OFF(ByVal MasterOrSlave As Byte, ByVal Success As Byte)
        mStatus = Status.Received_ACK_FON_OFF
        Dim Result As String
        ' Both outcomes set Received_ACK_FON_OFF, so MessageSent reports success either way; only
        ' the log tells a refused close from a completed one.
        If Success = FON_OFF_OK Then
            Result = " Audio closed"
        Else
            Result = " Audio NOT closed"
        End If
        OnLog("Received ACK_FON_OFF" & Result)
    End Sub

    Private Sub Process_ACK_VOZ_ON(ByVal MasterOrSlave As Byte, ByVal TM As Byte)
        mStatus = Status.Received_ACK_VOZ_ON
        OnLog("Received ACK_VOZ_ON")
    End Sub

    Private Sub Process_ACK_VOZ_OFF(ByVal MasterOrSlave As Byte)
        mStatus = Status.Received_ACK_VOZ_OFF
        OnLog("Received ACK_VOZ_OFF")
    End Sub

    Private Sub Process_ACK_TON_ON(ByVal MasterOrSlave As Byte)
        mStatus = Status.Received_ACK_TON_ON
        OnLog("Received ACK_TON_ON")
    End Sub

    Private Sub Process_ACK_TON_OFF(ByVal MasterOrSlave As Byte)
        mStatus = Status.Received_ACK_TON_OFF
        OnLog("Received ACK_TON_OFF")
    End Sub

    Private Sub Process_ACK_ESC_IO()
        mStatus = Status.Received_ACK_ESC_IO
        OnLog("Received ACK_ESC_IO")
    End Sub

    Private Sub Process_ACK_LEC_IO(ByVal Inputs As Byte)
        OnLog("Received ACK_LEC_IO")
        ' The input byte is cached before AuxilaryPortRead is raised, so AuxiliaryPort already
        ' returns it inside the handler.
        mStatus = Status.Received_ACK_LEC_IO
        mAuxiliaryPort = Inputs
        OnAuxiliaryPortRead(Inputs)
    End Sub

    Private Sub Process_ACK_ADJ_VOL(ByVal Volume As Byte)
        OnLog("Received ACK_ADJ_VOL")
        mStatus = Status.Received_ACK_ADJ_VOL
    End Sub

    Private Sub Process_RES_TST_MAN(ByVal MasterStatus As Byte, ByVal SlaveStatus As Byte, ByVal MasterVolume As Byte, ByVal SlaveVolume As Byte)
        OnLog("Received RES_TST_MAN")
        ' All four fields and mUpdatedAlarms are written before MaitenanceTestCompleted is raised,
        ' so handlers read a complete set through the properties.
        mStatus = Status.Received_RES_TST_MAN
        mMasterPhoneStatus = MasterStatus
        mSlavePhoneStatus = SlaveStatus
        mMasterPhoneVolume = MasterVolume
        mSlavePhoneVolume = SlaveVolume
        mUpdatedAlarms = True
        OnMaintenanceTestCompleted()
    End Sub

    Private Sub Process_RES_TST_FON(ByVal MasterOrSlave As Byte, ByVal Result As Byte)
        OnLog("Received RES_TST_FON")
        mStatus = Status.Received_RES_TST_FON
        ' Cached for AudioTestResult and also passed raw with the event.
        mAudioTestResult = Result
        OnAudioTestCompleted(Result)
    End Sub

    Private Sub Process_ACK_ECO_ON()
        mStatus = Status.Received_ACK_ECO_ON
        OnLog("Received ACK_ECO_ON")
    End Sub

    Private Sub Process_ACK_ECO_OFF()
        mStatus = Status.Received_ACK_ECO_OFF
        OnLog("Received ACK_ECO_OFF")
    End Sub

    Private Sub Process_ACK_ADJ_MIC(ByVal Volume As Byte)
        mStatus = Status.Received_ACK_ADJ_MIC
        OnLog("Received ACK_ADJ_MIC")
    End Sub

    '' COMMANDS
    Public Sub AudioMessageOn(ByVal Type As AudioMessageType, ByVal MasterOrSlave As Byte)
        Dim MessageCode As Byte
        ' A Type outside the two listed values leaves MessageCode at its default of 0.
        If Type = AudioMessageType.OutOfService Then MessageCode = MEN_FUE_SER
        If Type = AudioMessageType.ReceivedCall Then MessageCode = MEN_LLA_ESP
        If Not MessageSent(ORD_VOZ_ON, MasterOrSlave, MessageCode) Then OnLog("Audio message on failed!")
    End Sub

    Public Sub AudioMessageOff(ByVal MasterOrSlave As Byte)
        If Not MessageSent(ORD_VOZ_OFF, MasterOrSlave) Then OnLog("Audio message off failed!")
    End Sub

    Public Sub ToneOn(ByVal MasterOrSlave As Byte, ByVal Type As ToneType)
        Dim ToneCode As Byte
        If Type = ToneType.Occupied Then ToneCode = T_COM
        If Type = ToneType.Ringing Then ToneCode = T_LLA
        If Not MessageSent(ORD_TON_ON, MasterOrSlave, ToneCode) Then OnLog("ToneOn failed!")
    End Sub

    Public Sub ToneOff(ByVal MasterOrSlave As Byte)
        If Not MessageSent(ORD_TON_OFF, MasterOrSlave) Then OnLog("ToneOff failed!")
    End Sub

    ''' <summary>
    ''' The phone is told to open audio first; only when it acknowledges are the resend timer, the
    ''' window and local audio started.
    ''' </summary>
    Public Sub AudioOn(ByVal MasterOrSlave As Byte)
        Dim LocalIP As System.Net.IPAddress
        Dim IPBytes(3) As Byte
        ' Only the first IPv4 address of the local host entry is used, since the phone takes four
        ' address bytes.
        LocalIP = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName()).AddressList.First(Function(A) A.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork)
        IPBytes = LocalIP.GetAddressBytes()
        ' The port is sent as two bytes of 85, that is 85 × 256 + 85 = 21845, the same value
        ' passed to AudioStart below.
        Dim PortHigh As Byte = 85
        Dim PortLow As Byte = 85
        If MessageSent(ORD_FON_ON, MasterOrSlave, IPBytes(0), IPBytes(1), IPBytes(2), IPBytes(3), PortLow, PortHigh) Then
            mStatus = Status.AudioOn
            ReactivationTimer.Configure(ORD_FON_ON, MasterOrSlave, IPBytes(0), IPBytes(1), IPBytes(2), IPBytes(3), PortHigh, PortLow)
            ReactivationTimer.TxtLog = "Audio reactivation"
            ReactivationTimer.Start()
            ' The same window object is shown again on every call, since closing it by the user
            ' only hides it.
            AudioWindow.Show()
            AudioWindow.Text = "Audio communication with sos Phone " & Format(mNumber, "000") & " [" & mDescription & "]"
            AudioWindow.AudioStart(mIp, mRTPPort, 21845, MasterOrSlave)
        Else
            OnLog("AudioOn Failed!")
        End If
    End Sub

    Public Sub AudioOff(ByVal MasterOrSlave As Byte)
        ' Local audio, the window and the resend timer stop before ORD_FON_OFF is sent, so they
        ' stop even when the phone never acknowledges.
        AudioWindow.AudioStop()
        AudioWindow.Hide()
        ReactivationTimer.Stop()
        If Not MessageSent(ORD_FON_OFF, MasterOrSlave) Then OnLog("AudioOff failed!")
    End Sub

    Public Sub MaitenanceTest()
        ' 255 omits the MasterOrSlave byte; the single RES_TST_MAN reply carries both master and
        ' slave status.
        If Not MessageSent(ORD_TST_MAN, 255) Then OnLog("MaitenanceTest failed!")
    End Sub

    Public Sub AudioTest(ByVal MasterOrSlave As Byte)
        If Not MessageSent(ORD_TST_FON, MasterOrSlave) Then OnLog("Audio Test failed!")
    End Sub

    Public Sub WriteAuxiliaryPort(ByVal Data As Byte)
        ' The auxiliary-port and echo-canceller commands pass 0 as MasterOrSlave, so their frames
        ' still carry that byte.
        If Not MessageSent(ORD_ESC_IO, 0, Data) Then OnLog("Write to Auxiliary Port failed")
    End Sub

    Public Sub ReadAuxiliaryPort()
        If Not MessageSent(ORD_LEC_IO, 0) Then OnLog("Read from auxilary port failed")
    End Sub

    Public Sub ChangeOutputVolume(ByVal MasterOrSlave As Byte, ByVal Volume As Byte)
        If Not MessageSent(ORD_ADJ_VOL, MasterOrSlave, Volume) Then OnLog("Cahnge output volume failed!")
    End Sub

    Public Sub EchoCancellerOn()
        If Not MessageSent(ORD_ECO_ON, 0) Then OnLog("Echo canceller on failed!")
    End Sub

    Public Sub EchoCancellerOff()
        If Not MessageSent(ORD_ECO_OFF, 0) Then OnLog("Echo canceller off failed")
    End Sub

    Public Sub ChangeMicVolume(ByVal MasterOrSlave As Byte, ByVal Volume As Byte)
        If Not MessageSent(ORD_ADJ_MIC, MasterOrSlave, Volume) Then OnLog("Change mic volume failed!")
    End Sub

    ''' <summary>
    ''' Sends a command and blocks until the receive handlers set mStatus to the matching Received_
    ''' state, resending up to MaxAttemptsNumber times. Worst case is about 3 x 5 = 15 s before
    ''' returning False. A command with no case below leaves ExpectedStatus at Standby and SentName
    ''' empty.
    ''' </summary>
    Private Function MessageSent(ByVal Command As Byte, ByVal MasterOrSlave As Byte, ByVal ParamArray Data() As Byte) As Boolean
        Dim ExpectedStatus As Status
        Dim Attempt As Byte
        Dim Success As Boolean
        Dim StartTime As Long
        Dim ExpectedName As String
        Dim SentName As String = ""
        ExpectedName = ""

        ' Setting the Sent_ state first overwrites any Received_ state left from an earlier reply,
        ' so only a reply that arrives after this point can end the wait.
        Select Case Command
            Case ORD_FON_OFF
                mStatus = Status.Sent_ORD_FON_OFF
                ExpectedStatus = Status.Received_ACK_FON_OFF
                SentName = "ORD_FON_OFF"
                ExpectedName = "ACK_FON_OFF"
            Case ORD_FON_ON
                mStatus = Status.Sent_ORD_FON_ON
                ExpectedStatus = Status.Received_ACK_FON_ON
                SentName = "ORD_FON_ON"
                ExpectedName = "ACK_FON_ON"
            Case ORD_TON_OFF
                mStatus = Status.Sent_ORD_TON_OFF
                ExpectedStatus = Status.Received_ACK_TON_OFF
                SentName = "ORD_TON_OFF"
                ExpectedName = "ACK_tON_OFF"
            Case ORD_TON_ON
                mStatus = Status.Sent_ORD_TON_ON
                ExpectedStatus = Status.Received_ACK_TON_ON
                SentName = "ORD_TON_ON"
                ExpectedName = "ACK_TON_ON"
            Case ORD_TST_FON
                mStatus = Status.Sent_ORD_TST_FON
                ExpectedStatus = Status.Received_RES_TST_FON
                SentName = "ORD_TST_FON"
                ExpectedName = "RES_TST_FON"
            Case ORD_VOZ_OFF
                mStatus = Status.Sent_ORD_VOZ_OFF
                ExpectedStatus = Status.Received_ACK_VOZ_OFF
                SentName = "ORD_VOZ_OFF"
                ExpectedName = "ACK_VOZ_OFF"
            Case ORD_VOZ_ON
                mStatus = Status.Sent_ORD_VOZ_ON
                ExpectedStatus = Status.Received_ACK_VOZ_ON
                SentName = "ORD_VOZ_ON"
                ExpectedName = "ACK_VOZ_ON"
            Case ORD_ADJ_VOL
                mStatus = Status.Sent_ORD_ADJ_VOL
                ExpectedStatus = Status.Received_ACK_ADJ_VOL
                SentName = "ORD_ADJ_VOL"
                ExpectedName = "ACK_ADJ_VOL"
            Case ORD_ESC_IO
                mStatus = Status.Sent_ORD_ESC_IO
                ExpectedStatus = Status.Received_ACK_ESC_IO
                SentName = "ORD_ESC_IO"
                ExpectedName = "ACK_ESC_IO"
            Case ORD_LEC_IO
                mStatus = Status.Sent_ORD_LEC_IO
                ExpectedStatus = Status.Received_ACK_LEC_IO
                SentName = "ORD_LEC_IO"
                ExpectedName = "ACK_LEC_IO"
            Case ORD_TST_MAN
                mStatus = Status.Sent_ORD_TST_MAN
                ExpectedStatus = Status.Received_RES_TST_MAN
                SentName = "ORD_TST_MAN"
                ExpectedName = "RES_TST_MAN"
            Case ORD_ECO_ON
                mStatus = Status.Sent_ORD_ECO_ON
                ExpectedStatus = Status.Received_ACK_ECO_ON
                SentName = "ORD_ECO_ON"
                ExpectedName = "ACK_ECO_ON"
            Case ORD_ECO_OFF
                mStatus = Status.Sent_ORD_ECO_OFF
                ExpectedStatus = Status.Received_ACK_ECO_OFF
                SentName = "ORD_ECO_OFF"
                ExpectedName = "ACK_ECO_OFF"
            Case ORD_ADJ_MIC
                mStatus = Status.Sent_ORD_ADJ_MIC
                ExpectedStatus = Status.Received_ACK_ADJ_MIC
                SentName = "ORD_ADJ_MIC"
                ExpectedName = "ACK_ADJ_MIC"
        End Select

        Success = False
        Attempt = 1
        Do
            ' Data is forwarded as the ParamArray array itself, so every resend carries the same
            ' bytes.
            SendMessage(Command, MasterOrSlave, Data)
            OnLog("Sent " & SentName)
            StartTime = Stopwatch.GetTimestamp()
            ' The Stopwatch timestamp does not restart at midnight as the VB Timer does, so each
            ' wait lasts mAttemptsTime seconds. DoEvents keeps the form message loop running while
            ' polling.
            Do While (Stopwatch.GetTimestamp() - StartTime) / Stopwatch.Frequency < mAttemptsTime And Not Success
                ' VB's / is floating-point division, so the wait compares fractional seconds: with
                ' a 10 MHz Frequency, 25,000,000 ticks is 2.5 s, still inside the 5 s window.
                If mStatus = ExpectedStatus Then Success = True
                Application.DoEvents()
            Loop
            If Success Then Exit Do
            OnLog("Timeout waiting " & ExpectedName)
            ' Attempt runs 1, 2, 3; after the third timeout it becomes 4 and the loop ends.
            Attempt = CByte(Attempt + 1)
        Loop While Attempt <= MaxAttemptsNumber

        If Not Success Then
            OnLog("No response to " & SentName & " after " & MaxAttemptsNumber.ToString() & " attepmpts.")
        End If
        Return Success
    End Function

    ''' <summary>
    ''' Elapsed runs on the audio window's thread, the one that sends every other command, through
    ''' the timer's SynchronizingObject. A successful resend restores the previous mStatus, so the
    ''' periodic FON_ON does not leave it at Received_ACK_FON_ON.
    ''' </summary>
    Private Sub ReactivationTimer_Elapsed(ByVal Sender As Object, ByVal E As System.Timers.ElapsedEventArgs) Handles ReactivationTimer.Elapsed
        Dim SavedStatus As Status
        Dim RTimer As ClassReactivationTimer = CType(Sender, ClassReactivationTimer)
        SavedStatus = mStatus
        OnLog(RTimer.TxtLog)
        If MessageSent(RTimer.mCommand, RTimer.mMasterOrSlave, RTimer.mData) Then mStatus = SavedStatus
    End Sub

    Private Sub AudioWindow_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles AudioWindow.FormClosing
        ' Closing the window first ends the call with the phone, using the MasterOrSlave value the
        ' window holds.
        AudioOff(AudioWindow.MasterOrSlave)
        AudioWindow.AudioStop()
        AudioWindow.Hide()
        ' The user's close is cancelled and the form only hidden, so the single frmAudio created
        ' with this object is not disposed and can be shown again by AudioOn. Any other close,
        ' such as the application's exit, goes ahead.
        e.Cancel = e.CloseReason = CloseReason.UserClosing
    End Sub

    Private Sub AudioWindow_Log(ByVal Text As String) Handles AudioWindow.Log
        ' Forwards the audio window's log text into this object's Log event, so one handler sees
        ' both.
        OnLog(Text)
    End Sub

    ''' <summary>
    ''' Bitwise CRC-16 in the XMODEM form: polynomial 4129 (0x1021), initial value 0, most
    ''' significant bit first, no final XOR. Each byte is moved into the high half of Data so its
    ''' bits line up with bit 15 of CRCValue; when their XOR has bit 15 set, the shifted CRC is
    ''' XORed with the polynomial. Only the first Size bytes are read, and Size 0 returns 0.
    ''' </summary>
    Private Function CRC(ByVal Datagram() As Byte, ByVal Size As Byte) As UShort
        Dim CRCValue As UShort
        Dim i, j As Integer
        Dim Data, Test As UShort
        For i = 0 To Size - 1
            Data = Datagram(i)
            ' Shifts on UShort drop bits past 16 without an overflow check, so no masking is
            ' needed.
            Data <<= 8
            For j = 0 To 7
                Test = Data Xor CRCValue
                CRCValue <<= 1
                ' Xor with the Integer literal yields an Integer, so CUShort brings the value back
                ' to 16 bits.
                If (Test And 32768) = 32768 Then CRCValue = CUShort(CRCValue Xor 4129)
                Data <<= 1
            Next
        Next
        Return CRCValue
    End Function

    ''' <summary>
    ''' A System.Timers.Timer that also stores the command, MasterOrSlave byte, data and log text
    ''' that ReactivationTimer_Elapsed reads to resend.
    ''' </summary>
    Private Class ClassReactivationTimer
        Inherits System.Timers.Timer

        Public mData() As Byte
        Public mCommand As Byte
        Public mMasterOrSlave As Byte
        Public TxtLog As String

        Public Sub Configure(ByVal Command As Byte, ByVal MasterOrSlave As Byte, ByVal ParamArray Data() As Byte)
            mCommand = Command
            mMasterOrSlave = MasterOrSlave
            ' The array is stored as given, and Elapsed passes it back to MessageSent unchanged.
            mData = Data
        End Sub
    End Class

End Class
