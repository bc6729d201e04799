''' <summary>
''' A form whose BtnClose click handler just closes the form.
''' </summary>
Public Class frmTone

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub
End Class
