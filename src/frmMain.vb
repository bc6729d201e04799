' Creates one phone window for each SOS line in E301_Control_Demo.ini at load, hides it, and lists
' its phone object in SosPhoneList. CreateSosPhoneWindow adds each phone to SosPhoneWindows and to
' the list in the same call, so a list position and a collection position name the same phone,
' offset by one. Each window's Log, ConnectionSuccessful and ConnectionFailed events come back to
' this form. Log text is appended to TBLogger on the UI thread, and connection changes redraw the
' list.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports SignalViewer.Logger

Public Class frmMain
    ''' <summary>
    ''' A 1-based Collection of frmSosPhone windows in the same order as SosPhoneList.Items, so list
    ''' index i is Item(i + 1).
    ''' </summary>
    Private SosPhoneWindows As New Collection()

    ''' <summary>
    ''' Matches TBLoggerUpdate's signature so that method can call itself again on the UI thread.
    ''' </summary>
    Private Delegate Sub TBLoggerUpdateCallBack(ByVal S As String)
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SosPhoneList.DisplayMember = "Name"
        Me.BtnOpenSosPhone.Enabled = False

        ' DisplayMember is set before any phone is added, so every entry shows its Name.
        ReadConfiguration()
    End Sub

    ' Refresh required to avoid funny blue lines with owner drawn lists
    Private Sub frmMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        SosPhoneList.Refresh()
    End Sub

    ''' <summary>
    ''' End stops the whole process at once, which also takes down the hidden phone windows.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Workaround to MS bug -> Ignoring e.Cancel
        End
    End Sub

    Private Sub Form_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        AboutBox.ShowDialog()

        ' Cancelling the event stops the default help-cursor mode after the about box closes.
        e.Cancel = True
    End Sub

    Private Sub SosPhoneList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SosPhoneList.Click
        ' Enable button once a phone is selected; a click on empty space leaves SelectedIndex -1
        Me.BtnOpenSosPhone.Enabled = SosPhoneList.SelectedIndex >= 0
    End Sub

    Private Sub SosPhoneList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SosPhoneList.DoubleClick
        ' SelectedIndex is 0-based and the Collection is 1-based, so list index 0 maps to Item(1).
        ' A double click on empty space with no phone selected opens nothing.
        If SosPhoneList.SelectedIndex < 0 Then Exit Sub
        SosPhoneWindows.Item(SosPhoneList.SelectedIndex + 1).Show()
        ' Activate brings a window that is already open to the front.
        SosPhoneWindows.Item(SosPhoneList.SelectedIndex + 1).Activate()
    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Close()
    End Sub

    Private Sub BtnClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClearLog.Click
        TBLogger.Clear()
    End Sub

    Private Sub BtnOpenSosPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOpenSosPhone.Click
        ' Uses the same index-plus-one mapping as the double click.
        SosPhoneWindows.Item(SosPhoneList.SelectedIndex + 1).Show()
    End Sub

    Private Sub ReadConfiguration()

        ' Each ReadFields call replaces this array, so its starting size sets no limit on fields.
        Dim strDemoFields(0 To 255) As String
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser

        ' Check that the configuration file exists
        Dim E301ControlDemo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo("E301_Control_Demo.ini")
        ' Without the file no phone can be set up, so the application ends after the message.
        If Not E301ControlDemo.Exists Then
            MsgBox("ERROR: Can't find " + E301ControlDemo.FullName + " file", MsgBoxStyle.Critical)
            End
        End If

        MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser("E301_Control_Demo.ini")
        Try
            MyReader.TextFieldType = FieldType.Delimited
            MyReader.HasFieldsEnclosedInQuotes = True
            MyReader.SetDelimiters(" ")
            While Not MyReader.EndOfData
                Try
                    strDemoFields = MyReader.ReadFields()
                    ' The keyword match ignores case, and lines with any other first field are
                    ' skipped.
                    If UCase(strDemoFields(0)) = "SOS" Then
                        ' UBound of 2 means exactly three fields: keyword, IP and description.
                        If UBound(strDemoFields) <> 2 Then
                            MsgBox("Incorrect number of fields in SOS Phone definition in ini file")
                        Else
                            CreateSosPhoneWindow(strDemoFields(1), strDemoFields(2))
                        End If
                    End If

                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    ' A line that fails to parse is reported unless it starts with "#".
                    If Not Mid(MyReader.ErrorLine, 1, 1) = "#" Then
                        MsgBox("Configuration file. Syntax error: " & ex.Message)
                    End If
                End Try
            End While
        Finally
            ' The parser is disposed even if an exception other than MalformedLineException leaves
            ' the loop.
            If Not MyReader Is Nothing Then
                MyReader.Dispose()
            End If
        End Try
    End Sub

    Private Sub CreateSosPhoneWindow(ByVal Ip As String, ByVal Description As String)
        ' Static keeps the counter between calls, so phones are numbered 1, 2, 3 in file order.
        Static PhoneNumber As Integer = 1

        Dim mSosPhone As New frmSosPhone(Ip, PhoneNumber, Description)
        ' The window is shown and hidden at once, so its handle exists while it stays invisible
        ' until opened from the list.
        mSosPhone.Show()
        mSosPhone.Hide()
        ' Handlers are attached before TryToConnect, so events from the first attempt reach this
        ' form.
        AddHandler mSosPhone.Log, AddressOf OnLog
        AddHandler mSosPhone.ConnectionSuccessful, AddressOf OnConnectionSuccessful
        AddHandler mSosPhone.ConnectionFailed, AddressOf OnConnectionFailed
        SosPhoneWindows.Add(mSosPhone)

        ' Add phone to the list of available SOS Phones
        SosPhoneList.Items.Add(mSosPhone.mSosPhone)
        PhoneNumber = PhoneNumber + 1
        mSosPhone.mSosPhone.TryToConnect()
    End Sub

    Private Sub OnConnectionFailed(ByVal sender As Object, ByVal e As EventArgs)
        ' Both connection events only redraw the list, and the sender is not checked.
        SosPhoneList.MyRefresh()
    End Sub

    Private Sub OnConnectionSuccessful(ByVal sender As Object, ByVal e As EventArgs)
        SosPhoneList.MyRefresh()
    End Sub

    Private Sub OnLog(ByVal sender As Object, ByVal e As TxtEventArgs)
        ' Each log entry becomes its own line in TBLogger.
        TBLoggerUpdate(e.TxtLog + vbCrLf)
    End Sub

    Private Sub TBLoggerUpdate(ByVal S As String)

        'InvokeRequired required compares the thread ID of the
        'calling thread to the thread ID of the creating thread.
        'If these threads are different, it returns true.
        If Me.TBLogger.InvokeRequired Then
            Dim d As New TBLoggerUpdateCallBack(AddressOf TBLoggerUpdate)
            ' Invoke blocks the calling thread while the call runs again on TBLogger's thread,
            ' where InvokeRequired is False and the text is appended.
            Me.TBLogger.Invoke(d, New Object() {(S)})
        Else
            Me.TBLogger.AppendText(S)
        End If
    End Sub

End Class
