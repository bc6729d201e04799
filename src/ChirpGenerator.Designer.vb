Namespace GeneradorChirp

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class ChirpGenerator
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
            Me.LblStartFrequency = New System.Windows.Forms.Label
            Me.NudStartFrequency = New System.Windows.Forms.NumericUpDown
            Me.LblStartFrequencyUnit = New System.Windows.Forms.Label
            Me.LblEndFrequency = New System.Windows.Forms.Label
            Me.NudEndFrequency = New System.Windows.Forms.NumericUpDown
            Me.LblEndFrequencyUnit = New System.Windows.Forms.Label
            Me.LblSweepTime = New System.Windows.Forms.Label
            Me.NudSweepTime = New System.Windows.Forms.NumericUpDown
            Me.LblSweepTimeUnit = New System.Windows.Forms.Label
            Me.LblPower = New System.Windows.Forms.Label
            Me.NudPower = New System.Windows.Forms.NumericUpDown
            Me.LblPowerUnit = New System.Windows.Forms.Label
            Me.LblDecay = New System.Windows.Forms.Label
            Me.NudDecay = New System.Windows.Forms.NumericUpDown
            Me.LblDecayUnit = New System.Windows.Forms.Label
            CType(Me.NudStartFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.NudEndFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.NudSweepTime, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.NudPower, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.NudDecay, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'LblStartFrequency
            '
            Me.LblStartFrequency.AutoSize = True
            Me.LblStartFrequency.Location = New System.Drawing.Point(10, 22)
            Me.LblStartFrequency.Name = "LblStartFrequency"
            Me.LblStartFrequency.Text = "Start frequency:"
            '
            'NudStartFrequency
            '
            Me.NudStartFrequency.Location = New System.Drawing.Point(100, 20)
            Me.NudStartFrequency.Maximum = New Decimal(New Integer() {4000, 0, 0, 0})
            Me.NudStartFrequency.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
            Me.NudStartFrequency.Name = "NudStartFrequency"
            Me.NudStartFrequency.Size = New System.Drawing.Size(70, 20)
            Me.NudStartFrequency.TabIndex = 0
            Me.NudStartFrequency.Value = New Decimal(New Integer() {300, 0, 0, 0})
            '
            'LblStartFrequencyUnit
            '
            Me.LblStartFrequencyUnit.AutoSize = True
            Me.LblStartFrequencyUnit.Location = New System.Drawing.Point(176, 22)
            Me.LblStartFrequencyUnit.Name = "LblStartFrequencyUnit"
            Me.LblStartFrequencyUnit.Text = "Hz"
            '
            'LblEndFrequency
            '
            Me.LblEndFrequency.AutoSize = True
            Me.LblEndFrequency.Location = New System.Drawing.Point(10, 62)
            Me.LblEndFrequency.Name = "LblEndFrequency"
            Me.LblEndFrequency.Text = "End frequency:"
            '
            'NudEndFrequency
            '
            Me.NudEndFrequency.Location = New System.Drawing.Point(100, 60)
            Me.NudEndFrequency.Maximum = New Decimal(New Integer() {4000, 0, 0, 0})
            Me.NudEndFrequency.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
            Me.NudEndFrequency.Name = "NudEndFrequency"
            Me.NudEndFrequency.Size = New System.Drawing.Size(70, 20)
            Me.NudEndFrequency.TabIndex = 1
            Me.NudEndFrequency.Value = New Decimal(New Integer() {3400, 0, 0, 0})
            '
            'LblEndFrequencyUnit
            '
            Me.LblEndFrequencyUnit.AutoSize = True
            Me.LblEndFrequencyUnit.Location = New System.Drawing.Point(176, 62)
            Me.LblEndFrequencyUnit.Name = "LblEndFrequencyUnit"
            Me.LblEndFrequencyUnit.Text = "Hz"
            '
            'LblSweepTime
            '
            Me.LblSweepTime.AutoSize = True
            Me.LblSweepTime.Location = New System.Drawing.Point(10, 102)
            Me.LblSweepTime.Name = "LblSweepTime"
            Me.LblSweepTime.Text = "Sweep time:"
            '
            'NudSweepTime
            '
            Me.NudSweepTime.Location = New System.Drawing.Point(100, 100)
            Me.NudSweepTime.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
            Me.NudSweepTime.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
            Me.NudSweepTime.Name = "NudSweepTime"
            Me.NudSweepTime.Size = New System.Drawing.Size(70, 20)
            Me.NudSweepTime.TabIndex = 2
            Me.NudSweepTime.Value = New Decimal(New Integer() {1000, 0, 0, 0})
            '
            'LblSweepTimeUnit
            '
            Me.LblSweepTimeUnit.AutoSize = True
            Me.LblSweepTimeUnit.Location = New System.Drawing.Point(176, 102)
            Me.LblSweepTimeUnit.Name = "LblSweepTimeUnit"
            Me.LblSweepTimeUnit.Text = "ms"
            '
            'LblPower
            '
            Me.LblPower.AutoSize = True
            Me.LblPower.Location = New System.Drawing.Point(10, 142)
            Me.LblPower.Name = "LblPower"
            Me.LblPower.Text = "Level:"
            '
            'NudPower
            '
            Me.NudPower.Location = New System.Drawing.Point(100, 140)
            Me.NudPower.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
            Me.NudPower.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
            Me.NudPower.Name = "NudPower"
            Me.NudPower.Size = New System.Drawing.Size(70, 20)
            Me.NudPower.TabIndex = 3
            '
            'LblPowerUnit
            '
            Me.LblPowerUnit.AutoSize = True
            Me.LblPowerUnit.Location = New System.Drawing.Point(176, 142)
            Me.LblPowerUnit.Name = "LblPowerUnit"
            Me.LblPowerUnit.Text = "dBFS"
            '
            'LblDecay
            '
            Me.LblDecay.AutoSize = True
            Me.LblDecay.Location = New System.Drawing.Point(10, 182)
            Me.LblDecay.Name = "LblDecay"
            Me.LblDecay.Text = "Decay time:"
            '
            'NudDecay
            '
            Me.NudDecay.Location = New System.Drawing.Point(100, 180)
            Me.NudDecay.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
            Me.NudDecay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
            Me.NudDecay.Name = "NudDecay"
            Me.NudDecay.Size = New System.Drawing.Size(70, 20)
            Me.NudDecay.TabIndex = 4
            '
            'LblDecayUnit
            '
            Me.LblDecayUnit.AutoSize = True
            Me.LblDecayUnit.Location = New System.Drawing.Point(176, 182)
            Me.LblDecayUnit.Name = "LblDecayUnit"
            Me.LblDecayUnit.Text = "s (-60 dB)"
            '
            'ChirpGenerator
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.LblStartFrequency)
            Me.Controls.Add(Me.NudStartFrequency)
            Me.Controls.Add(Me.LblStartFrequencyUnit)
            Me.Controls.Add(Me.LblEndFrequency)
            Me.Controls.Add(Me.NudEndFrequency)
            Me.Controls.Add(Me.LblEndFrequencyUnit)
            Me.Controls.Add(Me.LblSweepTime)
            Me.Controls.Add(Me.NudSweepTime)
            Me.Controls.Add(Me.LblSweepTimeUnit)
            Me.Controls.Add(Me.LblPower)
            Me.Controls.Add(Me.NudPower)
            Me.Controls.Add(Me.LblPowerUnit)
            Me.Controls.Add(Me.LblDecay)
            Me.Controls.Add(Me.NudDecay)
            Me.Controls.Add(Me.LblDecayUnit)
            Me.Name = "ChirpGenerator"
            Me.Size = New System.Drawing.Size(268, 316)
            CType(Me.NudStartFrequency, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.NudEndFrequency, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.NudSweepTime, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.NudPower, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.NudDecay, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents LblStartFrequency As System.Windows.Forms.Label
        Friend WithEvents NudStartFrequency As System.Windows.Forms.NumericUpDown
        Friend WithEvents LblStartFrequencyUnit As System.Windows.Forms.Label
        Friend WithEvents LblEndFrequency As System.Windows.Forms.Label
        Friend WithEvents NudEndFrequency As System.Windows.Forms.NumericUpDown
        Friend WithEvents LblEndFrequencyUnit As System.Windows.Forms.Label
        Friend WithEvents LblSweepTime As System.Windows.Forms.Label
        Friend WithEvents NudSweepTime As System.Windows.Forms.NumericUpDown
        Friend WithEvents LblSweepTimeUnit As System.Windows.Forms.Label
        Friend WithEvents LblPower As System.Windows.Forms.Label
        Friend WithEvents NudPower As System.Windows.Forms.NumericUpDown
        Friend WithEvents LblPowerUnit As System.Windows.Forms.Label
        Friend WithEvents LblDecay As System.Windows.Forms.Label
        Friend WithEvents NudDecay As System.Windows.Forms.NumericUpDown
        Friend WithEvents LblDecayUnit As System.Windows.Forms.Label
    End Class

End Namespace
