''' <summary>
''' Audio with one phone over RTP: every 20 ms one packet of 160 samples at 8 kHz goes out with the
''' microphone and the open test signals, and one packet taken back goes to the speaker.
''' </summary>
Public Class frmAudio

    Private Const PacketLength As Integer = 160
    Private Const PacketTime As Integer = 20

    Public Event Log(ByVal Text As String)

    Private mMasterOrSlave As Byte
    Private mRTPAgent As ClassRTPAgent
    Private mToneWindow As frmTone
    Private mChirpWindow As frmChirp
    Private ReadOnly mAgentLock As New Object
    Private WithEvents AudioTimer As New System.Timers.Timer(PacketTime)

    ''' <summary>
    ''' The handset given to AudioStart.
    ''' </summary>
    Public ReadOnly Property MasterOrSlave() As Byte
        Get
            Return mMasterOrSlave
        End Get
    End Property

    Public Sub AudioStart(ByVal Ip As String, ByVal RemotePort As Integer, ByVal LocalPort As Integer, ByVal MasterOrSlave As Byte)
        ' A running cycle holds LocalPort, so it is stopped before a new agent binds it.
        Me.AudioStop()
        mMasterOrSlave = MasterOrSlave
        SyncLock mAgentLock
            mRTPAgent = New ClassRTPAgent(Ip, RemotePort, LocalPort)
        End SyncLock
        AudioTimer.Start()
        RaiseEvent Log("Audio started with " & Ip & ":" & RemotePort & " from port " & LocalPort)
    End Sub

    ''' <summary>
    ''' Stops the cycle and frees the local port; does nothing when audio is not running.
    ''' </summary>
    Public Sub AudioStop()
        AudioTimer.Stop()
        SyncLock mAgentLock
            If mRTPAgent Is Nothing Then Exit Sub
            mRTPAgent.Dispose()
            mRTPAgent = Nothing
        End SyncLock
        RaiseEvent Log("Audio stopped")
    End Sub

    ''' <summary>
    ''' Runs on a thread pool thread.
    ''' </summary>
    Private Sub AudioTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles AudioTimer.Elapsed
        Dim Signals As New List(Of Short())
        Dim Packet(PacketLength - 1) As Short
        Dim Tone As frmTone = mToneWindow
        Dim Chirp As frmChirp = mChirpWindow
        Signals.Add(SoundCard.Microphone(PacketLength))
        If Tone IsNot Nothing Then Signals.Add(Tone.ToneGenerator.NextSamples(PacketLength))
        If Chirp IsNot Nothing Then Signals.Add(Chirp.ChirpGenerator.NextSamples(PacketLength))
        For I As Integer = 0 To PacketLength - 1
            Dim Sum As Integer = 0
            For Each Signal As Short() In Signals
                Sum += Signal(I)
            Next
            Packet(I) = CShort(Math.Max(Short.MinValue, Math.Min(Short.MaxValue, Sum)))
        Next
        SyncLock mAgentLock
            If mRTPAgent Is Nothing Then Exit Sub
            mRTPAgent.SendAudioPacket(Packet)
            SoundCard.Speaker(mRTPAgent.ReceivedAudioPacket(), PacketLength)
        End SyncLock
    End Sub

    Private Sub BtnTone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnTone.Click
        If mToneWindow Is Nothing Then
            mToneWindow = New frmTone
            AddHandler mToneWindow.FormClosed, Sub() mToneWindow = Nothing
        End If
        mToneWindow.Show()
    End Sub

    Private Sub BtnChirp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnChirp.Click
        If mChirpWindow Is Nothing Then
            mChirpWindow = New frmChirp
            AddHandler mChirpWindow.FormClosed, Sub() mChirpWindow = Nothing
        End If
        mChirpWindow.Show()
    End Sub

End Class
