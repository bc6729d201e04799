''' <summary>
''' STAND-IN for the PC's sound card, which this machine lacks; compiled into the program. The
''' microphone gives silence. The speaker appends what it gets to speaker.wav (8 kHz, 16-bit,
''' mono) in the working folder, started anew by the program's first sound or when it is missing.
''' </summary>
Public Module SoundCard

    Public Const SpeakerFile As String = "speaker.wav"
    Private Const SampleRate As Integer = 8000
    Private Const HeaderLength As Integer = 44

    Private ReadOnly mSpeakerLock As New Object
    Private mSpeakerStarted As Boolean

    Public Function Microphone(ByVal Count As Integer) As Short()
        Return New Short(Count - 1) {}
    End Function

    ''' <summary>
    ''' Appends the first Count samples and updates the sizes in the WAV header.
    ''' </summary>
    Public Sub Speaker(ByVal Samples() As Short, ByVal Count As Integer)
        SyncLock mSpeakerLock
            Using File As New IO.FileStream(SpeakerFile, If(mSpeakerStarted AndAlso IO.File.Exists(SpeakerFile), IO.FileMode.Open, IO.FileMode.Create))
                Dim Writer As New IO.BinaryWriter(File)
                If File.Length = 0 Then
                    Writer.Write(Text.Encoding.ASCII.GetBytes("RIFF"))
                    Writer.Write(0)
                    Writer.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
                    Writer.Write(16)
                    Writer.Write(CShort(1))
                    Writer.Write(CShort(1))
                    Writer.Write(SampleRate)
                    Writer.Write(SampleRate * 2)
                    Writer.Write(CShort(2))
                    Writer.Write(CShort(16))
                    Writer.Write(Text.Encoding.ASCII.GetBytes("data"))
                    Writer.Write(0)
                    mSpeakerStarted = True
                End If
                File.Seek(0, IO.SeekOrigin.End)
                For I As Integer = 0 To Count - 1
                    Writer.Write(Samples(I))
                Next
                Dim DataLength As Integer = CInt(File.Length) - HeaderLength
                File.Seek(4, IO.SeekOrigin.Begin)
                Writer.Write(DataLength + HeaderLength - 8)
                File.Seek(HeaderLength - 4, IO.SeekOrigin.Begin)
                Writer.Write(DataLength)
                Writer.Flush()
            End Using
        End SyncLock
    End Sub

End Module
