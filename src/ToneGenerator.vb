Namespace GeneradorSinusoidal

    ''' <summary>
    ''' Sine tone at 8 kHz. The frequency (Hz) and the peak level Power (dB of full scale) are set
    ''' on the control; the phase runs on from one block of samples to the next.
    ''' </summary>
    Public Class ToneGenerator

        Private Const SampleRate As Double = 8000

        Private mFrequency As Double = 1000
        ''' <summary>
        ''' Peak amplitude for the control's starting level of 0 dBFS.
        ''' </summary>
        Private mAmplitude As Double = Short.MaxValue
        Private mPhase As Double

        Public Property Power() As Integer
            Get
                Return CInt(Me.NudPower.Value)
            End Get
            Set(ByVal Value As Integer)
                Me.NudPower.Value = Value
            End Set
        End Property

        Private Sub NudFrequency_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NudFrequency.ValueChanged
            Me.mFrequency = Me.NudFrequency.Value
        End Sub

        Private Sub NudPower_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NudPower.ValueChanged
            Me.mAmplitude = Short.MaxValue * 10 ^ (Me.NudPower.Value / 20)
        End Sub

        ''' <summary>
        ''' The next Count samples of the tone.
        ''' </summary>
        Public Function NextSamples(ByVal Count As Integer) As Short()
            Dim Samples(Count - 1) As Short
            For I As Integer = 0 To Count - 1
                Samples(I) = CShort(Me.mAmplitude * Math.Sin(Me.mPhase))
                Me.mPhase = (Me.mPhase + 2 * Math.PI * Me.mFrequency / SampleRate) Mod (2 * Math.PI)
            Next
            Return Samples
        End Function

    End Class

End Namespace
