Namespace GeneradorSinusoidal

    ''' <summary>
    ''' Sine tone at 8 kHz. The frequency (Hz) and the peak level Power (dB of full scale) are set
    ''' on the control; the phase runs on from one block of samples to the next.
    ''' </summary>
    Public Class ToneGenerator

        Private Const SampleRate As Double = 8000

        Private mPhase As Double

        Public Property Power() As Integer
            Get
                Return CInt(Me.NudPower.Value)
            End Get
            Set(ByVal Value As Integer)
                Me.NudPower.Value = Value
            End Set
        End Property

        ''' <summary>
        ''' The next Count samples of the tone.
        ''' </summary>
        Public Function NextSamples(ByVal Count As Integer) As Short()
            Dim Samples(Count - 1) As Short
            Dim Frequency As Double = Me.NudFrequency.Value
            Dim Amplitude As Double = Short.MaxValue * 10 ^ (Me.NudPower.Value / 20)
            For I As Integer = 0 To Count - 1
                Samples(I) = CShort(Amplitude * Math.Sin(Me.mPhase))
                Me.mPhase = (Me.mPhase + 2 * Math.PI * Frequency / SampleRate) Mod (2 * Math.PI)
            Next
            Return Samples
        End Function

    End Class

End Namespace
