''' <summary>
''' Jobs 11 and 12: RTP audio with G.711 A-law, the audio window's cycle and the test signals.
''' </summary>
Public Class AudioTests

    ''' <summary>
    ''' Counts adjacent pairs whose signs differ, with zero counting as positive, so a steady tone
    ''' of f Hz gives about 2f crossings per second; an empty sequence makes Enumerable.Range throw.
    ''' </summary>
    Private Shared Function Crossings(ByVal Samples As IEnumerable(Of Short)) As Integer
        Dim List As List(Of Short) = Samples.ToList
        Return Enumerable.Range(1, List.Count - 1).Count(Function(I) (List(I - 1) < 0) <> (List(I) < 0))
    End Function

    ''' <summary>
    ''' Each sample is widened to Integer first because Math.Abs of Short.MinValue overflows a
    ''' Short.
    ''' </summary>
    Private Shared Function Peak(ByVal Samples As IEnumerable(Of Short)) As Integer
        Return Samples.Max(Function(S) Math.Abs(CInt(S)))
    End Function

    <Fact>
    Public Sub G711PacketsKeepSignAndLevelOverLoopback()
        ' One 160-sample packet that repeats eight levels, from ±5 up to both full-scale extremes.
        Dim Original() As Short = Enumerable.Range(0, 160).Select(Function(I) CShort({1000, -1000, 20000, -20000, 5, -5, 32767, -32768}(I Mod 8))).ToArray
        ' The ports are crossed, so each agent sends to the port the other one binds.
        Using Sender As New ClassRTPAgent("127.0.0.1", 21901, 21900), Receiver As New ClassRTPAgent("127.0.0.1", 21900, 21901)
            ' Before any packet arrives, the receiver gives 160 zeros.
            Assert.Equal(New Short(159) {}, Receiver.ReceivedAudioPacket())
            For Packet As Integer = 1 To 10
                Sender.SendAudioPacket(Original)
                Threading.Thread.Sleep(20)
            Next
            Threading.Thread.Sleep(200)
            Dim Decoded() As Short = Receiver.ReceivedAudioPacket()
            For I As Integer = 0 To 159
                Assert.Equal(Math.Sign(Original(I)), Math.Sign(Decoded(I)))
                ' The tolerance is a sixteenth of the level plus 16, which gives 16 for ±5, 1266
                ' for ±20000 and 2063 for 32767.
                Assert.InRange(Math.Abs(CInt(Decoded(I)) - Original(I)), 0, Math.Abs(CInt(Original(I))) \ 16 + 16)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ShortPacketsAreDroppedAndTheFifoNeitherOverwritesNorReplays()
        Using Sender As New ClassRTPAgent("127.0.0.1", 21903, 21902), Receiver As New ClassRTPAgent("127.0.0.1", 21902, 21903), Raw As New Net.Sockets.UdpClient
            For Packet As Integer = 1 To 9
                ' These 100-byte datagrams, shorter than a packet, reach the receiver's port; the
                ' next assertion shows that they are dropped.
                Raw.Send(New Byte(99) {}, 100, "127.0.0.1", 21903)
            Next
            Threading.Thread.Sleep(200)
            Assert.Equal(New Short(159) {}, Receiver.ReceivedAudioPacket())
            ' Twenty packets, each at its own level, reach a FIFO of sixteen with no read between.
            For Packet As Integer = 1 To 20
                Sender.SendAudioPacket(Enumerable.Repeat(CShort(Packet * 1000), 160).ToArray)
            Next
            Threading.Thread.Sleep(200)
            Dim Levels() As Integer = Enumerable.Range(1, 17).Select(Function(I) CInt(Receiver.ReceivedAudioPacket()(0))).ToArray
            ' Rounding each read to thousands gives back its packet number. Getting 1 to 16 in
            ' order shows that packets 17 to 20 were dropped and did not overwrite the FIFO, and
            ' the final 0 shows silence rather than a replay.
            Assert.Equal(Enumerable.Range(1, 16).Concat({0}), Levels.Select(Function(Level) CInt(Math.Round(Level / 1000))))
        End Using
    End Sub

    <Fact>
    Public Sub AudioOnSendsTonePacketsThatComeBackToTheSpeakerUntilAudioOff()
        Using Fake As New FakePhone("127.0.0.41"), Echo As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse("127.0.0.41"), 6666))
            Dim Packets As Integer = 0
            Dim Echoing As New Threading.Thread(Sub()
                                                    Try
                                                        Dim From As New Net.IPEndPoint(Net.IPAddress.Any, 0)
                                                        Do
                                                            Dim Data() As Byte = Echo.Receive(From)
                                                            ' Only 172-byte datagrams with payload type 8
                                                            ' (A-law) and no marker are counted, which is a
                                                            ' 12-byte RTP header plus 160 samples. Every
                                                            ' datagram is echoed so that it comes back to the
                                                            ' program's speaker.
                                                            If Data.Length = 172 AndAlso Data(1) = 8 Then Threading.Interlocked.Increment(Packets)
                                                            Echo.Send(Data, Data.Length, From)
                                                        Loop
                                                    Catch ex As Exception
                                                    End Try
                                                End Sub) With {.IsBackground = True}
            Echoing.Start()
            Dim Main As frmMain = Connected("127.0.0.41")
            Phone(Main, 0).AudioOn(P_MAS)
            Dim Audio As frmAudio = Application.OpenForms.OfType(Of frmAudio).Single(Function(F) F.Visible)
            Audio.BtnTone.PerformClick()
            ' At -10 dB the peak is 32767 × 10^-0.5 ≈ 10362, hence the 9700 to 11000 range after
            ' the A-law round trip.
            Application.OpenForms.OfType(Of frmTone).Single.ToneGenerator.Power = -10
            ' 75 packets of 20 ms each make 1.5 s.
            WaitFor(Function() Packets >= 75, "1.5 s of packets")
            Dim Wav() As Byte = IO.File.ReadAllBytes(IO.Path.GetFullPath(SoundCard.SpeakerFile))
            ' The last 8000 bytes of the WAV are 4000 samples, or 0.5 s; 960 to 1040 crossings in
            ' that span means a tone near 1 kHz.
            Dim Heard() As Short = Enumerable.Range(0, 4000).Select(Function(I) BitConverter.ToInt16(Wav, Wav.Length - 8000 + 2 * I)).ToArray
            Assert.InRange(Peak(Heard), 9700, 11000)
            Assert.InRange(Crossings(Heard), 960, 1040)

            Phone(Main, 0).AudioOff(P_MAS)
            ' The 100 ms wait lets packets already in flight arrive before the count has to stay
            ' still.
            Threading.Thread.Sleep(100)
            Dim Stopped As Integer = Packets
            Threading.Thread.Sleep(300)
            Assert.Equal(Stopped, Packets)
            Audio.AudioStop()
            ' Binding port 21845 throws if the audio agent still holds it, so this proves that
            ' AudioStop released the port.
            Dim Freed As New Net.Sockets.UdpClient(21845)
            Freed.Close()
            Phone(Main, 0).AudioOn(P_MAS)
            WaitFor(Function() Packets > Stopped + 10, "packets after a new Audio ON")
            ' Closing the audio window is Audio OFF.
            Audio.Close()
            Assert.Equal(New Byte() {0, ORD_FON_OFF, P_MAS}, LastFrame(Fake))
            Assert.False(Audio.Visible)
            Threading.Thread.Sleep(100)
            Stopped = Packets
            Threading.Thread.Sleep(300)
            Assert.Equal(Stopped, Packets)
            Application.OpenForms.OfType(Of frmTone).Single.Close()
            Echo.Close()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub ToneHasItsFrequencyAndPeakLevelWithContinuousPhase()
        Dim Tone As New GeneradorSinusoidal.ToneGenerator
        Tone.Power = -10
        Tone.NudFrequency.Value = 440
        Dim Samples() As Short = Tone.NextSamples(4000).Concat(Tone.NextSamples(4000)).ToArray
        ' A level of -10 dB peaks at 10362, and 440 Hz over one second of 8000 samples gives 880
        ' crossings.
        Assert.InRange(Peak(Samples), 10260, 10462)
        Assert.InRange(Crossings(Samples), 878, 882)
        ' The largest step a 440 Hz sine of peak 10362 takes per sample is 10362 × 2π × 440 / 8000
        ' ≈ 3581, so a bigger jump at the seam between blocks would mean the phase restarted.
        Assert.InRange(Math.Abs(CInt(Samples(4000)) - Samples(3999)), 0, 3600)
    End Sub

    <Fact>
    Public Sub ChirpSweepsUpDecaysAndRepeats()
        Dim Chirp As New GeneradorChirp.ChirpGenerator
        Chirp.Power = 0
        Chirp.T_Decay = 1
        Chirp.NudStartFrequency.Value = 400
        Chirp.NudEndFrequency.Value = 2000
        Chirp.NudSweepTime.Value = 500
        Dim Samples() As Short = Chirp.NextSamples(8000)
        ' Each sweep is 4000 samples long. The first 400 run from 400 to 560 Hz, about 48
        ' crossings, and samples 3600 to 3999 run from 1840 to 2000 Hz, about 192.
        Assert.InRange(Crossings(Samples.Take(400)), 36, 52)
        Assert.InRange(Crossings(Samples.Skip(3600).Take(400)), 180, 200)
        Assert.InRange(Peak(Samples.Take(200)), 30000, 32767)
        ' A fall of 60 dB per second puts the gain at 10^(-3 × 0.475) ≈ 0.038 at sample 3800, so
        ' the peak is near 1230.
        Assert.InRange(Peak(Samples.Skip(3800).Take(200)), 1000, 1300)
        ' Sample 4000 starts the next sweep again at full level and 400 Hz.
        Assert.InRange(Peak(Samples.Skip(4000).Take(200)), 30000, 32767)
        Assert.InRange(Crossings(Samples.Skip(4000).Take(400)), 36, 52)
    End Sub

End Class
