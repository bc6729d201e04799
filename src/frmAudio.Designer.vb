<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAudio
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.BtnTone = New System.Windows.Forms.Button
        Me.BtnChirp = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'BtnTone
        '
        Me.BtnTone.Location = New System.Drawing.Point(12, 12)
        Me.BtnTone.Name = "BtnTone"
        Me.BtnTone.Size = New System.Drawing.Size(150, 23)
        Me.BtnTone.TabIndex = 0
        Me.BtnTone.Text = "Output tone..."
        Me.BtnTone.UseVisualStyleBackColor = True
        '
        'BtnChirp
        '
        Me.BtnChirp.Location = New System.Drawing.Point(12, 41)
        Me.BtnChirp.Name = "BtnChirp"
        Me.BtnChirp.Size = New System.Drawing.Size(150, 23)
        Me.BtnChirp.TabIndex = 1
        Me.BtnChirp.Text = "Output chirp tone..."
        Me.BtnChirp.UseVisualStyleBackColor = True
        '
        'frmAudio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 76)
        Me.Controls.Add(Me.BtnTone)
        Me.Controls.Add(Me.BtnChirp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAudio"
        Me.Text = "Audio communication"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnTone As System.Windows.Forms.Button
    Friend WithEvents BtnChirp As System.Windows.Forms.Button
End Class
