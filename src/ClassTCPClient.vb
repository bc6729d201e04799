' Keeps a TCP connection to a host, reads its data on a background thread, and watches the host
' with ICMP pings. TryInitConnection builds a fresh TcpClient and starts an asynchronous connect.
' If the connect succeeds, the callback opens the stream, starts the reader and the ping timer,
' and raises ConnectionSuccesful. If it fails, the callback closes the socket, raises
' ConnectionFailed and tries again. ReadData raises DataReceived for each chunk and
' ConnectionTerminated when the stream ends or fails. A timed-out or failed ping raises
' ConnectionFailed, tears down with Disconnect and reconnects.
Imports System.Threading
Imports System.Net.Sockets
Imports System.IO
Public Class ClassTCPClient
    ''' <summary>
    ''' Ping period in milliseconds, set as the timer interval on every connection attempt.
    ''' </summary>
    Const CheckingTime As Integer = 3000

    Dim mStream As Stream
    ''' <summary>
    ''' The port is kept as text, and TryInitConnection converts it with CInt, so a non-numeric port
    ''' throws there.
    ''' </summary>
    Dim mHostIP, mHostPort As String
    Dim mReceivingThread As Threading.Thread
    Dim mTcpClient As Net.Sockets.TcpClient

    ''' <summary>
    ''' A single Ping is reused for every check, and its PingCompleted is handled by
    ''' OnPingClientResponse.
    ''' </summary>
    Dim WithEvents mPingClient As System.Net.NetworkInformation.Ping = New System.Net.NetworkInformation.Ping()
    Dim WithEvents mTimerPing As New Timers.Timer


    Public Event ConnectionTerminated As EventHandler
    Public Event DataReceived As TCPDataReceivedEventHandler
    Public Event ConnectionSuccesful As EventHandler
    Public Event ConnectionFailed As EventHandler
    Public Event ConnectionLost As EventHandler


    'Events
    Protected Overridable Sub OnConnectionTerminated()
        RaiseEvent ConnectionTerminated(Me, New EventArgs)
    End Sub
    Protected Overridable Sub OnConnectionSuccessful()
        RaiseEvent ConnectionSuccesful(Me, New EventArgs)
    End Sub
    Protected Overridable Sub OnConnectionFailed()
        RaiseEvent ConnectionFailed(Me, New EventArgs)
    End Sub
    Protected Overridable Sub OnConnectionLost()
        RaiseEvent ConnectionLost(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Data is the whole read buffer, and only its first Size bytes are valid.
    ''' </summary>
    Protected Overridable Sub OnDataReceived(ByVal Data() As Byte, ByVal Size As Integer)
        Dim Evargs As New TCPDataReceivedEventArgs

        Evargs.Data = Data
        Evargs.Lenght = Size
        RaiseEvent DataReceived(Me, Evargs)
    End Sub

    Public Property HostIP() As String
        Get
            Return mHostIP
        End Get
        Set(ByVal Value As String)
            mHostIP = Value
        End Set
    End Property

    Public Property HostPort() As String
        Get
            Return mHostPort
        End Get
        Set(ByVal Value As String)
            mHostPort = Value
        End Set
    End Property

    Public ReadOnly Property Connected() As Boolean
        Get
            ' This is valid only after TryInitConnection has created the client.
            Return mTcpClient.Connected
        End Get
    End Property

    ''' <summary>
    ''' Connecting waits for TryInitConnection, so the handlers attached after New see the first
    ''' ConnectionSuccesful or ConnectionFailed.
    ''' </summary>
    Public Sub New(ByVal Ip As String, ByVal ControlPort As Integer)
        mHostIP = Ip
        mHostPort = ControlPort.ToString()
    End Sub

    Private Sub OnEndTryingConnection(ByVal Ar As IAsyncResult)
        If Ar.IsCompleted Then
            If mTcpClient.Connected Then

                mStream = mTcpClient.GetStream()
                mReceivingThread = New Threading.Thread(AddressOf ReadData)
                ' The stream and reader exist before ConnectionSuccesful is raised, so handlers
                ' may call SendData at once.
                mReceivingThread.Start()
                mTimerPing.Start()

                OnConnectionSuccessful()


            Else
                mTimerPing.Stop()
                ' The failed attempt's socket is ended and closed before the next one is built.
                Try
                    mTcpClient.EndConnect(Ar)
                Catch ex As SocketException
                End Try
                mTcpClient.Close()
                OnConnectionFailed()
                ' A failed attempt starts the next one immediately with no delay, so an
                ' unreachable host gives repeated ConnectionFailed events.
                TryInitConnection()

            End If
        End If
    End Sub
    Public Sub TryInitConnection()
        ' Each attempt gets a new client because the previous one has been closed.
        mTcpClient = New Net.Sockets.TcpClient
        ' With a zero timeout Read blocks with no time limit, so a dead host is noticed through
        ' the ping timer, not the reader.
        mTcpClient.ReceiveTimeout = 0
        mTimerPing.Interval = CheckingTime
        Dim myCallback As AsyncCallback = New AsyncCallback(AddressOf Me.OnEndTryingConnection)

        mTcpClient.BeginConnect(HostIP, CInt(HostPort), myCallback, New Object)
    End Sub
    Public Sub Disconnect()

        ' Reader, timer, stream and socket are stopped in that order, and all four must exist from
        ' a successful connection.
        mReceivingThread.Abort()
        mTimerPing.Stop()
        mStream.Close()
        ' SendData writes nothing until a new connection brings a new stream.
        mStream = Nothing
        mTcpClient.Close()

    End Sub
    Public Sub SendData(ByVal Data() As Byte)
        If mStream IsNot Nothing Then
            ' The write is synchronous on the caller's thread, and an IOException from a broken
            ' connection reaches the caller.
            mStream.Write(Data, 0, Data.Length)
        End If
    End Sub

    Private Sub ReadData()
        Dim Contador As Integer
        Dim SocketException As Net.Sockets.SocketException

        Do While True
            Try
                ' The array declared with upper bound 100 holds 101 bytes, and each read gets a
                ' new buffer, so a handler may keep the array it received.
                Dim Temp(100) As Byte
                Contador = mStream.Read(Temp, 0, Temp.Length)
                ' A zero-byte read means the host closed the connection.
                If Contador = 0 Then
                    OnConnectionTerminated()
                    Exit Do
                End If
                OnDataReceived(Temp, Contador)
                Application.DoEvents()
            Catch ioException As IOException When TypeOf ioException.InnerException Is Threading.ThreadAbortException
                ' Disconnect aborted this thread during Read: the program's own end, not the phone's.
                Exit Do
            Catch ioException As IOException

                ' The inner exception is not always a socket error, and may be missing.
                SocketException = TryCast(ioException.InnerException, Net.Sockets.SocketException)

                If SocketException IsNot Nothing Then Console.WriteLine("ErrorCode: " + SocketException.ErrorCode.ToString)
                Console.WriteLine("ERROR: " + ioException.ToString)

                OnConnectionTerminated()
                Exit Do

            End Try
        Loop
    End Sub
    Private Sub OnTimerPingFired(ByVal Sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mTimerPing.Elapsed
        'Si hay conexion, la keepalive del mismo lo desconecta
        'Nosotros necesitamos saber si este cliente esta vivo
        'Entonces mandamos un ping
        Dim Timeout As Integer = 2000
        If Timeout > 10000 Then
            Timeout = 10000
        End If

        Try
            ' The 2000 ms timeout is shorter than the 3000 ms period. The empty Catch also
            ' swallows the error Ping throws when a previous send is still pending.
            mPingClient.SendAsync(mHostIP, Timeout, Nothing)
        Catch
        End Try

    End Sub
    Private Sub OnPingClientResponse(ByVal Sender As Object, ByVal e As System.Net.NetworkInformation.PingCompletedEventArgs) Handles mPingClient.PingCompleted
        Dim HostUnavailable As Boolean = False
        ' Only a TimedOut status or a ping error counts as unavailable, and any other reply status
        ' leaves the connection alone.
        If (e.Error Is Nothing) Then
            If (e.Reply.Status = System.Net.NetworkInformation.IPStatus.TimedOut) Then
                HostUnavailable = True
            End If
        Else
            HostUnavailable = True
        End If

        If (HostUnavailable = True) Then
            ' Listeners hear ConnectionFailed first, then the connection is torn down and a new
            ' attempt replaces mTcpClient.
            OnConnectionFailed()
            Disconnect()
            TryInitConnection()
        End If

    End Sub


End Class
Public Class TxtEventArgs
    Inherits EventArgs
    Public TxtLog As String
End Class
Public Class ByteEventArgs
    Inherits EventArgs
    Public Data As Byte
End Class
Public Class TCPDataReceivedEventArgs
    Inherits EventArgs

    Public Data() As Byte
    ''' <summary>
    ''' Number of valid bytes at the start of Data.
    ''' </summary>
    Public Lenght As Integer

End Class
