' Closes this form when its close button is clicked; no other behaviour is defined.
Imports System.Threading.Timer
Imports System.IO.Ports
Imports Microsoft.DirectX.DirectSound
Imports System.Math

Public Class frmChirp

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Close()
    End Sub
End Class
