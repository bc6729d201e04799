Namespace GeneradorSinusoidal

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class ToneGenerator
        Inherits System.Windows.Forms.UserControl

        'UserControl overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.LblFrequency = New System.Windows.Forms.Label
            Me.NudFrequency = New System.Windows.Forms.NumericUpDown
            Me.LblFrequencyUnit = New System.Windows.Forms.Label
            Me.LblPower = New System.Windows.Forms.Label
            Me.NudPower = New System.Windows.Forms.NumericUpDown
            Me.LblPowerUnit = New System.Windows.Forms.Label
            CType(Me.NudFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.NudPower, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'LblFrequency
            '
            Me.LblFrequency.AutoSize = True
            Me.LblFrequency.Location = New System.Drawing.Point(10, 22)
            Me.LblFrequency.Name = "LblFrequency"
            Me.LblFrequency.Text = "Frequency:"
            '
            'NudFrequency
            '
            Me.NudFrequency.Location = New System.Drawing.Point(90, 20)
            Me.NudFrequency.Maximum = New Decimal(New Integer() {4000, 0, 0, 0})
            Me.NudFrequency.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
            Me.NudFrequency.Name = "NudFrequency"
            Me.NudFrequency.Size = New System.Drawing.Size(90, 20)
            Me.NudFrequency.TabIndex = 0
            Me.NudFrequency.Value = New Decimal(New Integer() {1000, 0, 0, 0})
            '
            'LblFrequencyUnit
            '
            Me.LblFrequencyUnit.AutoSize = True
            Me.LblFrequencyUnit.Location = New System.Drawing.Point(186, 22)
            Me.LblFrequencyUnit.Name = "LblFrequencyUnit"
            Me.LblFrequencyUnit.Text = "Hz"
            '
            'LblPower
            '
            Me.LblPower.AutoSize = True
            Me.LblPower.Location = New System.Drawing.Point(10, 62)
            Me.LblPower.Name = "LblPower"
            Me.LblPower.Text = "Level:"
            '
            'NudPower
            '
            Me.NudPower.Location = New System.Drawing.Point(90, 60)
            Me.NudPower.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
            Me.NudPower.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.NudPower.Name = "NudPower"
            Me.NudPower.Size = New System.Drawing.Size(90, 20)
            Me.NudPower.TabIndex = 1
            '
            'LblPowerUnit
            '
            Me.LblPowerUnit.AutoSize = True
            Me.LblPowerUnit.Location = New System.Drawing.Point(186, 62)
            Me.LblPowerUnit.Name = "LblPowerUnit"
            Me.LblPowerUnit.Text = "dBFS"
            '
            'ToneGenerator
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.LblFrequency)
            Me.Controls.Add(Me.NudFrequency)
            Me.Controls.Add(Me.LblFrequencyUnit)
            Me.Controls.Add(Me.LblPower)
            Me.Controls.Add(Me.NudPower)
            Me.Controls.Add(Me.LblPowerUnit)
            Me.Name = "ToneGenerator"
            Me.Size = New System.Drawing.Size(266, 154)
            CType(Me.NudFrequency, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.NudPower, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents LblFrequency As System.Windows.Forms.Label
        Friend WithEvents NudFrequency As System.Windows.Forms.NumericUpDown
        Friend WithEvents LblFrequencyUnit As System.Windows.Forms.Label
        Friend WithEvents LblPower As System.Windows.Forms.Label
        Friend WithEvents NudPower As System.Windows.Forms.NumericUpDown
        Friend WithEvents LblPowerUnit As System.Windows.Forms.Label
    End Class

End Namespace
