Namespace GeneradorChirp

    ''' <summary>
    ''' Repeated linear chirp at 8 kHz: each sweep goes from the start to the end frequency in the
    ''' sweep time, starting at the peak level Power (dB of full scale) and falling 60 dB every
    ''' T_Decay seconds.
    ''' </summary>
    Public Class ChirpGenerator

        Private Const SampleRate As Double = 8000

        Private mSample As Integer
        Private mPhase As Double

        Public Property Power() As Integer
            Get
                Return CInt(Me.NudPower.Value)
            End Get
            Set(ByVal Value As Integer)
                Me.NudPower.Value = Value
            End Set
        End Property

        Public Property T_Decay() As Integer
            Get
                Return CInt(Me.NudDecay.Value)
            End Get
            Set(ByVal Value As Integer)
                Me.NudDecay.Value = Value
            End Set
        End Property

        ''' <summary>
        ''' The next Count samples of the chirp.
        ''' </summary>
        Public Function NextSamples(ByVal Count As Integer) As Short()
            Dim Samples(Count - 1) As Short
            Dim StartFrequency As Double = Me.NudStartFrequency.Value
            Dim EndFrequency As Double = Me.NudEndFrequency.Value
            Dim SweepSamples As Integer = CInt(Me.NudSweepTime.Value * SampleRate / 1000)
            Dim Amplitude As Double = Short.MaxValue * 10 ^ (Me.NudPower.Value / 20)
            Dim Time As Double
            For I As Integer = 0 To Count - 1
                If Me.mSample >= SweepSamples Then Me.mSample = 0
                Time = Me.mSample / SampleRate
                Samples(I) = CShort(Amplitude * 10 ^ (-3 * Time / Me.NudDecay.Value) * Math.Sin(Me.mPhase))
                Me.mPhase = (Me.mPhase + 2 * Math.PI * (StartFrequency + (EndFrequency - StartFrequency) * Me.mSample / SweepSamples) / SampleRate) Mod (2 * Math.PI)
                Me.mSample += 1
            Next
            Return Samples
        End Function

    End Class

End Namespace
