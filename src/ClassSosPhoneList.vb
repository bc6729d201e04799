' An owner-drawn ListBox that shows ClassSosPhone items by name and colours each row by the
' phone's connection state. MeasureItem sizes each row to the measured height of the name, and
' DrawItem paints the background, focus rectangle, black border and name. Connected phones are
' drawn in bold green, or light green when selected, and disconnected phones in gray. MyRefresh
' lets code on other threads ask for a repaint.
Imports System

Public Class ClassSosPhoneList
    Inherits ListBox

    ''' <summary>
    ''' Matches MyRefresh's signature so Invoke can call MyRefresh again on the UI thread.
    ''' </summary>
    Public Delegate Sub RefreshCallBack()
    Private Sub myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Refresh()
    End Sub


    Private Sub myDrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MyBase.DrawItem
        Dim FontItem As Font
        Dim brushText As Brush
        ' The list passes index -1 when there is nothing to draw, and the count check skips an
        ' index past the end after items are removed.
        If e.Index >= 0 AndAlso Me.Items.Count >= (e.Index + 1) Then
            ' Every item must be a ClassSosPhone, or the cast throws.
            Dim SosPhone As ClassSosPhone = CType(Me.Items(e.Index), ClassSosPhone)
            e.DrawBackground()
            e.DrawFocusRectangle()


            If e.Index = Me.SelectedIndex Then
                If SosPhone.Connected = True Then
                    brushText = New SolidBrush(Color.LightGreen)
                Else
                    brushText = New SolidBrush(Color.Gray)
                End If
            Else
                If SosPhone.Connected = True Then
                    brushText = New SolidBrush(Color.Green)
                Else
                    brushText = New SolidBrush(Color.Gray)
                End If
            End If
            e.Graphics.DrawRectangle(Pens.Black, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)

            If SosPhone.Connected = True Then
                FontItem = New Font(Me.Font, FontStyle.Bold)
            Else
                FontItem = Me.Font
            End If

            e.Graphics.DrawString(SosPhone.Name, FontItem, brushText, e.Bounds.X, e.Bounds.Y)
            brushText.Dispose()
            ' Only the bold font built above is disposed, because Me.Font still belongs to the
            ' control.
            If FontItem IsNot Me.Font Then FontItem.Dispose()
        End If

    End Sub
    Private Sub myMeasureItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles MyBase.MeasureItem
        Dim g As Graphics
        Dim Sf As StringFormat
        Dim h As Single
        Dim pTexta As String
        Dim FontItem As Font
        g = Graphics.FromHwnd(Me.Handle)
        Sf = New StringFormat(StringFormat.GenericTypographic)
        h = 0
        If Me.Items.Count >= (e.Index + 1) Then
            FontItem = Me.Font
            Dim SosPhone As ClassSosPhone = CType(Me.Items(e.Index), ClassSosPhone)
            pTexta = SosPhone.Name
            ' The 500-pixel width lets long names wrap, so the height grows with the line count: a
            ' one-line name measuring 15.4 gives 20.4, which CInt rounds to 20.
            h = g.MeasureString(pTexta, FontItem, 500, Sf).Height + 5
            e.ItemHeight = CInt(h)
        End If
        Sf.Dispose()
        g.Dispose()
    End Sub
    Public Sub MyRefresh()
        ' Refresh must run on the UI thread, so a call from another thread re-enters this method
        ' through Invoke and then takes the Else branch.
        If Me.InvokeRequired = True Then
            Dim d As New RefreshCallBack(AddressOf MyRefresh)
            Me.Invoke(d)
        Else
            Me.Refresh()
        End If
    End Sub

End Class
