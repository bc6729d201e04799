<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChirp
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BtnClose = New System.Windows.Forms.Button
        Me.ChirpGenerator = New GeneradorChirp.ChirpGenerator
        Me.SuspendLayout()
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(209, 329)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(62, 24)
        Me.BtnClose.TabIndex = 1
        Me.BtnClose.Text = "Close"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'GeneradorChirp1
        '
        Me.ChirpGenerator.Location = New System.Drawing.Point(3, 7)
        Me.ChirpGenerator.Name = "GeneradorChirp1"
        Me.ChirpGenerator.Power = -100
        Me.ChirpGenerator.Size = New System.Drawing.Size(268, 316)
        Me.ChirpGenerator.T_Decay = 10
        Me.ChirpGenerator.TabIndex = 0
        '
        'frmChirp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(276, 359)
        Me.ControlBox = False
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.ChirpGenerator)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmChirp"
        Me.Text = "Output Chirp Tone"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChirpGenerator As GeneradorChirp.ChirpGenerator
    Friend WithEvents BtnClose As System.Windows.Forms.Button
End Class
