' A Windows Forms window that lets an operator drive one SOS phone unit held in mSosPhone. Buttons
' and sliders send audio, tone, message, volume, echo-canceller, test and auxiliary-port commands
' to the unit, and each handset command is addressed through MasterOrSlave. Handlers for the
' unit's events never touch controls directly: they pass the work through Invoke with one of the
' declared delegate types, so it runs on the form's own thread. Connection events first refresh
' which controls are enabled and then re-raise ConnectionSuccessful or ConnectionFailed. Log lines
' from the unit are prefixed with its number and passed on through Log.
Imports System.Threading
Public Class frmSosPhone

#Region "Declaraciones"

    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses in the response region bind to this unit's
    ''' events. It is created in the constructor, and assigning a different instance would move
    ''' those handlers to the new object.
    ''' </summary>
    Public WithEvents mSosPhone As ClassSosPhone

    'Delegate to write string in a control from a thread
    Public Delegate Sub ShowDataInCallBack(ByVal Value As Byte)
    ''' <summary>
    ''' ShowDataInCallBack and the delegate types below each match the signature of one private
    ''' method in the Delegates region, so an mSosPhone handler can pass that method to Invoke
    ''' together with its arguments.
    ''' </summary>
    Public Delegate Sub AlarmRefeshCallBack()
    Public Delegate Sub AudioTestLedChangeCallback(ByVal Color As String)
    Public Delegate Sub ShowAlarmsCallBack()
    Public Delegate Sub ButtonEnableRefreshCallBack()
    Public Delegate Sub SliderVolumeRefreshCallBack()
    Public Delegate Sub WindowShowCallBack()
    ''' <summary>
    ''' Carries the call kind text ("User" or "Service") and the handset byte that
    ''' IncomingCallResponse compares with P_MAS and P_ESC.
    ''' </summary>
    Public Delegate Sub IncomingCallResponseCallBack(ByVal kind As String, ByVal MasterSlave As Byte)
#End Region

#Region "Constructor"

    Sub New(ByVal Ip As String, ByVal N As Integer, ByVal Description As String)

        ' InitializeComponent has to run first because every later line here uses controls or
        ' ImageListLeds.
        Me.InitializeComponent()
        Me.mSosPhone = New ClassSosPhone(Ip, N, Description)
        Me.Text = "Sos Phone " & Me.mSosPhone.Number & "->" & Me.mSosPhone.IP & " [" & Me.mSosPhone.Description & "]"
        ' The LED starts on the "Off" image. "Off", "Verde" and "Rojo" are the ImageListLeds keys
        ' this form uses.
        Me.LedTestFon.Image = Me.ImageListLeds.Images("Off")
        Me.lblIncomingCall.Visible = False
        ' Sets the enabled state from the unit's Connected value, so the command controls start
        ' disabled unless the unit reports a connection at this point.
        Me.ButtonEnableRefresh()
    End Sub

#Region "Events"

    ''' <summary>
    ''' Raised through OnLog with the unit's log text after mSosPhone_Log has prefixed it with the
    ''' phone number.
    ''' </summary>
    Public Event Log As TxtEventHandler
    Public Event ConnectionSuccessful As EventHandler
    Public Event ConnectionFailed As EventHandler
#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' Wraps the text in a TxtEventArgs and raises Log with this form as sender, so listeners can
    ''' tell which phone window the line came from.
    ''' </summary>
    Protected Overridable Sub OnLog(ByVal Txt As String)

        Dim e As New TxtEventArgs
        e.TxtLog = Txt
        RaiseEvent Log(Me, e)
    End Sub

    Protected Overridable Sub OnConnectionSuccessful()

        RaiseEvent ConnectionSuccessful(Me, New EventArgs())
    End Sub

    Protected Overridable Sub OnConnectionFailed()

        RaiseEvent ConnectionFailed(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' The command handlers below each forward one call to mSosPhone. The handset ones read
    ''' MasterOrSlave at click time, so they follow whichever check box is set at that moment.
    ''' </summary>
    Private Sub BtnWaitingMessage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnWaitingMessage.Click
        Me.mSosPhone.AudioMessageOn(ClassSosPhone.AudioMessageType.ReceivedCall, Me.MasterOrSlave)
    End Sub

    Private Sub BtnOutOfServiceMessage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOutOfServiceMessage.Click
        Me.mSosPhone.AudioMessageOn(ClassSosPhone.AudioMessageType.OutOfService, Me.MasterOrSlave)
    End Sub

    Private Sub BtnMessageOff_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMessageOff.Click
        Me.mSosPhone.AudioMessageOff(Me.MasterOrSlave)
    End Sub

    Private Sub BtnCallToneON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCallToneON.Click
        Me.mSosPhone.ToneOn(Me.MasterOrSlave, ClassSosPhone.ToneType.Ringing)
    End Sub

    Private Sub BtnOccupiedToneON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOccupiedToneON.Click
        Me.mSosPhone.ToneOn(Me.MasterOrSlave, ClassSosPhone.ToneType.Occupied)
    End Sub

    Private Sub BtnToneOFF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnToneOFF.Click
        Me.mSosPhone.ToneOff(Me.MasterOrSlave)
    End Sub

    Private Sub BtnAudioOn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAudioOn.Click
        ' Answering stops the incoming-call blink. TimerFlashLabel is disabled here as well as the
        ' label hidden, so a pending tick cannot make the label visible again.
        Me.mSosPhone.AudioOn(Me.MasterOrSlave)
        Me.lblIncomingCall.Visible = False
        Me.TimerFlashLabel.Enabled = False
        ' Only the slider and its label are reset to 7. No ChangeMicVolume call is made here, so
        ' the value is shown without being sent to the unit.
        Me.SliderVolMic.Value = 7
        Me.LblVolMic.Text = "7"
    End Sub

    Private Sub BtnAudioOff_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAudioOff.Click
        Me.mSosPhone.AudioOff(Me.MasterOrSlave)
    End Sub

    Private Sub BtnMaitenanceTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnMaitenanceTest.Click
        Me.mSosPhone.MaitenanceTest()
    End Sub

    Private Sub BtnAudioTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnAudioTest.Click
        ' The LED goes back to "Off" before the test starts, so an earlier green or red result
        ' does not stay on screen. The new result arrives later through AudioTestCompleted.
        Me.LedAudioTestChange("Off")
        Me.mSosPhone.AudioTest(Me.MasterOrSlave)
    End Sub

    Private Sub BtnReadIO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnReadIO.Click
        ' The port value comes back through the AuxilaryPortRead event, which ShowDataIn displays.
        Me.mSosPhone.ReadAuxiliaryPort()
    End Sub

    Private Sub BtnWriteIO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnWriteIO.Click
        ' Each output button shows "0" or "1", and Bt_Out_n sets bit n. For example, Bt_Out_0 and
        ' Bt_Out_3 at "1" give 1 Or 8 = 9. Any text other than "1" counts as 0.
        Dim OutByte As Byte = 0
        If Bt_Out_0.Text = "1" Then OutByte = OutByte Or CByte(1)
        If Bt_Out_1.Text = "1" Then OutByte = OutByte Or CByte(2)
        If Bt_Out_2.Text = "1" Then OutByte = OutByte Or CByte(4)
        If Bt_Out_3.Text = "1" Then OutByte = OutByte Or CByte(8)
        If Bt_Out_4.Text = "1" Then OutByte = OutByte Or CByte(16)
        If Bt_Out_5.Text = "1" Then OutByte = OutByte Or CByte(32)
        If Bt_Out_6.Text = "1" Then OutByte = OutByte Or CByte(64)
        If Bt_Out_7.Text = "1" Then OutByte = OutByte Or CByte(128)
        Me.mSosPhone.WriteAuxiliaryPort(OutByte)
    End Sub

    Private Sub SliderVolOut_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SliderVolOut.MouseUp
        ' The volume is sent only when the left button is released, so dragging the slider sends
        ' no commands. The Scroll handler only updates the label.
        If e.Button = MouseButtons.Left Then
            Me.mSosPhone.ChangeOutputVolume(Me.MasterOrSlave, CByte(Me.SliderVolOut.Value))
        End If
    End Sub

    Private Sub Btn_ECO_ON_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ECO_ON.Click
        Me.mSosPhone.EchoCancellerOn()
    End Sub

    Private Sub Btn_ECO_OFF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_ECO_OFF.Click
        Me.mSosPhone.EchoCancellerOff()
    End Sub

    ''' <summary>
    ''' Same pattern as the output slider: the value is sent once on left-button release, and
    ''' SliderVolMic_Scroll keeps LblVolMic in step while dragging.
    ''' </summary>
    Private Sub SliderVolMic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SliderVolMic.MouseUp
        If e.Button = MouseButtons.Left Then
            Me.mSosPhone.ChangeMicVolume(Me.MasterOrSlave, CByte(Me.SliderVolMic.Value))
        End If
    End Sub

    Private Sub SliderVolMic_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles SliderVolMic.Scroll
        Me.LblVolMic.Text = Format(Me.SliderVolMic.Value, "0")
    End Sub

    Private Sub SliderVolOut_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles SliderVolOut.Scroll
        Me.LblVolOut.Text = Me.SliderVolOut.Value.ToString
    End Sub

    Private Sub Bt_Out_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Bt_Out_7.Click, Bt_Out_6.Click, Bt_Out_5.Click, Bt_Out_4.Click, Bt_Out_3.Click, Bt_Out_2.Click, Bt_Out_1.Click, Bt_Out_0.Click
        ' The sender is typed as Object, so .text is resolved by late binding at run time, which
        ' needs Option Strict off. "0" becomes "1", and any other text becomes "0".
        If sender.text = "0" Then sender.text = "1" Else sender.text = "0"
    End Sub

    ''' <summary>
    ''' Closing by the user only hides the window and cancels the close, so this form and its
    ''' mSosPhone stay alive. Incoming calls and alarms later bring it back with Show. Any other
    ''' close, such as the application's exit, goes ahead.
    ''' </summary>
    Private Sub frmSosPhone_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Hide()
        e.Cancel = e.CloseReason = CloseReason.UserClosing

    End Sub

    ''' <summary>
    ''' With AutoCheck off, clicking never toggles the box by itself. Clicking the handset that is
    ''' already selected does nothing. Clicking the other one selects it and clears this one, so
    ''' exactly one of the pair stays checked.
    ''' </summary>
    Private Sub ChkMaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChkMaster.Click
        If Not Me.ChkMaster.Checked Then
            Me.ChkMaster.Checked = True
            Me.ChkSlave.Checked = Not Me.ChkMaster.Checked
            ' The output slider shows the volume of the selected handset, so it is reloaded
            ' whenever the selection changes.
            Me.SliderVolumeRefresh()
        End If
    End Sub

    Private Sub ChkSlave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChkSlave.Click
        If Not Me.ChkSlave.Checked Then
            Me.ChkSlave.Checked = True
            Me.ChkMaster.Checked = Not Me.ChkSlave.Checked
            ' Mirrors ChkMaster_Click with the roles swapped.
            Me.SliderVolumeRefresh()
        End If
    End Sub

    Private Sub TimerFlashLabel_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerFlashLabel.Tick
        ' Each tick flips visibility, which makes the label blink until BtnAudioOn_Click disables
        ' the timer.
        Me.lblIncomingCall.Visible = Not Me.lblIncomingCall.Visible
    End Sub

#Region "Respuesta a mSosPhone"

    Private Sub mSosPhone_Log(ByVal sender As Object, ByVal e As TxtEventArgs) Handles mSosPhone.Log
        Dim Output As String
        ' With Number 3 and log text "x", listeners receive "P3-> x".
        Output = "P" & Me.mSosPhone.Number & "-> " & e.TxtLog
        Me.OnLog(Output)
    End Sub

    Private Sub mSosPhone_IncomingUserCall(ByVal sender As Object, ByVal e As ByteEventArgs) Handles mSosPhone.IncomingUserCall
        ' Invoke is synchronous, so this handler waits until IncomingCallResponse has finished on
        ' the form's thread.
        Dim mDelegate As New IncomingCallResponseCallBack(AddressOf Me.IncomingCallResponse)
        Me.Invoke(mDelegate, "User", e.Data)
    End Sub

    Private Sub mSosPhone_IncomingServiceCall(ByVal sender As Object, ByVal e As ByteEventArgs) Handles mSosPhone.IncomingServiceCall
        Dim mDelegate As New IncomingCallResponseCallBack(AddressOf Me.IncomingCallResponse)
        Me.Invoke(mDelegate, "Service", e.Data)
    End Sub

    Private Sub mSosPhone_AudioTestResult(ByVal sender As Object, ByVal e As ByteEventArgs) Handles mSosPhone.AudioTestCompleted
        Dim mDelegate As New AudioTestLedChangeCallback(AddressOf Me.LedAudioTestChange)
        Dim LedColor As String
        ' Only the exact byte TST_OK shows the green LED. Any other result shows red.
        If e.Data = TST_OK Then
            LedColor = "Verde"
        Else : LedColor = "Rojo"
        End If
        Me.Invoke(mDelegate, LedColor)
    End Sub

    Private Sub mSosPhone_LecturaIO(ByVal sender As Object, ByVal e As ByteEventArgs) Handles mSosPhone.AuxilaryPortRead
        Dim mDelegate As New ShowDataInCallBack(AddressOf Me.ShowDataIn)
        ' The raw port byte is passed unchanged. ShowDataIn splits it into its eight bits.
        Me.Invoke(mDelegate, e.Data)
    End Sub

    Private Sub mSosPhone_MaintenanceTestResponse(ByVal sender As Object, ByVal e As EventArgs) Handles mSosPhone.MaitenanceTestCompleted
        Dim mdelegate As New AlarmRefeshCallBack(AddressOf Me.AlarmRefresh)
        Dim mdelegate2 As New SliderVolumeRefreshCallBack(AddressOf Me.SliderVolumeRefresh)
        ' Alarms are refreshed before the volume slider. Both read values that mSosPhone exposes
        ' once the maintenance test has completed.
        Me.Invoke(mdelegate)
        Me.Invoke(mdelegate2)
    End Sub

    Private Sub mSosPhone_Alarm(ByVal sender As Object, ByVal e As EventArgs) Handles mSosPhone.AlarmsReceived
        Dim mDelegate As New ShowAlarmsCallBack(AddressOf Me.ShowAlarms)
        Me.Invoke(mDelegate)
    End Sub

    Private Sub mSosPhone_ConnectionSuccesfull(ByVal sender As Object, ByVal e As EventArgs) Handles mSosPhone.ConnectionSuccesful
        Dim mDelegate As New ButtonEnableRefreshCallBack(AddressOf Me.ButtonEnableRefresh)
        ' The enabled state is refreshed synchronously before the event is re-raised, so listeners
        ' already see the updated buttons.
        Me.Invoke(mDelegate)
        Me.OnConnectionSuccessful()
    End Sub

    Private Sub mSosPhone_OnConnectionFailed(ByVal sender As Object, ByVal e As EventArgs) Handles mSosPhone.ConnectionFailed
        Dim mDelegate As New ButtonEnableRefreshCallBack(AddressOf Me.ButtonEnableRefresh)
        Me.Invoke(mDelegate)
        Me.OnConnectionFailed()
    End Sub

#End Region

#Region "Delegates"

    Private Sub AlarmRefresh()

        ' With UpdatedAlarms true, each box mirrors one status flag of the unit. Otherwise all
        ' eight boxes are set to Indeterminate, which shows the status as unknown rather than as
        ' alarms cleared.
        If Me.mSosPhone.UpdatedAlarms Then
            Me.ChkBx_DM.Checked = Me.mSosPhone.MasterDoorAlarm
            Me.ChkBx_DS.Checked = Me.mSosPhone.SlaveDoorAlarm
            Me.ChkBx_AM.Checked = Me.mSosPhone.MasterAudioOn
            Me.ChkBx_AS.Checked = Me.mSosPhone.SlaveAudioOn
            Me.ChkBx_TM.Checked = Me.mSosPhone.MasterToneOn
            Me.ChkBx_TS.Checked = Me.mSosPhone.SlaveToneOn
            Me.ChkBx_LB.Checked = Me.mSosPhone.LowBattery
            Me.ChkBx_PF.Checked = Me.mSosPhone.PowerFail
        Else
            Me.ChkBx_DM.Checked = False
            Me.ChkBx_DS.Checked = False
            Me.ChkBx_AM.Checked = False
            Me.ChkBx_AS.Checked = False
            Me.ChkBx_TM.Checked = False
            Me.ChkBx_TS.Checked = False
            Me.ChkBx_LB.Checked = False
            Me.ChkBx_PF.Checked = False

            Me.ChkBx_DM.CheckState = CheckState.Indeterminate
            Me.ChkBx_DS.CheckState = CheckState.Indeterminate
            Me.ChkBx_AM.CheckState = CheckState.Indeterminate
            Me.ChkBx_AS.CheckState = CheckState.Indeterminate
            Me.ChkBx_TM.CheckState = CheckState.Indeterminate
            Me.ChkBx_TS.CheckState = CheckState.Indeterminate
            Me.ChkBx_LB.CheckState = CheckState.Indeterminate
            Me.ChkBx_PF.CheckState = CheckState.Indeterminate
        End If
    End Sub

    Private Sub ShowDataIn(ByVal Value As Byte)
        ' Bit n of Value drives RB_Input_n, in the same bit order BtnWriteIO_Click uses for
        ' outputs. For example, Value 9 checks inputs 0 and 3 and clears the rest.
        Me.RB_Input_0.Checked = If((Value And CByte(1)) = 0, False, True)
        Me.RB_Input_1.Checked = If((Value And CByte(2)) = 0, False, True)
        Me.RB_Input_2.Checked = If((Value And CByte(4)) = 0, False, True)
        Me.RB_Input_3.Checked = If((Value And CByte(8)) = 0, False, True)
        Me.RB_Input_4.Checked = If((Value And CByte(16)) = 0, False, True)
        Me.RB_Input_5.Checked = If((Value And CByte(32)) = 0, False, True)
        Me.RB_Input_6.Checked = If((Value And CByte(64)) = 0, False, True)
        Me.RB_Input_7.Checked = If((Value And CByte(128)) = 0, False, True)
    End Sub

    Private Sub IncomingCallResponse(ByVal Kind As String, ByVal MasterSlave As Byte)

            ' Show brings the window back if the user had hidden it, and the phone-commands tab is
            ' selected so the answer buttons are in view.
            Me.Show()
            Me.TabOrdenes.SelectedTab = Me.TabOrdenesFonia
            ' A MasterSlave byte that is neither P_MAS nor P_ESC leaves both boxes unchecked. Later
            ' commands then go to the slave.
            Me.ChkMaster.Checked = MasterSlave = P_MAS
            Me.ChkSlave.Checked = MasterSlave = P_ESC
            Me.lblIncomingCall.Text = Kind & " incoming Call !"
            Me.lblIncomingCall.Visible = True
            ' The label keeps blinking until BtnAudioOn_Click hides it and stops the timer.
            Me.TimerFlashLabel.Enabled = True

    End Sub

    Private Sub ShowAlarms()
        ' The check boxes are refreshed before the window is shown, so it never appears with stale
        ' alarm values, and the status tab is selected.
        Me.AlarmRefresh()
        Me.TabOrdenes.SelectedTab = Me.TabEstado
        Me.Show()
    End Sub

    Private Sub ButtonEnableRefresh()
        ' Every command button, slider, I/O group box, volume label and handset check box follows
        ' Connected. Nothing can be sent while the unit reports no connection. Controls not listed
        ' here keep their state.
        Me.Btn_ECO_OFF.Enabled = Me.mSosPhone.Connected
        Me.Btn_ECO_ON.Enabled = Me.mSosPhone.Connected
        Me.BtnAudioOff.Enabled = Me.mSosPhone.Connected
        Me.BtnAudioOn.Enabled = Me.mSosPhone.Connected
        Me.SliderVolMic.Enabled = Me.mSosPhone.Connected
        Me.SliderVolOut.Enabled = Me.mSosPhone.Connected
        Me.BtnOccupiedToneON.Enabled = Me.mSosPhone.Connected
        Me.BtnToneOFF.Enabled = Me.mSosPhone.Connected
        Me.BtnCallToneON.Enabled = Me.mSosPhone.Connected
        Me.BtnMessageOff.Enabled = Me.mSosPhone.Connected
        Me.BtnOutOfServiceMessage.Enabled = Me.mSosPhone.Connected
        Me.BtnWaitingMessage.Enabled = Me.mSosPhone.Connected
        Me.BtnAudioTest.Enabled = Me.mSosPhone.Connected
        Me.BtnMaitenanceTest.Enabled = Me.mSosPhone.Connected
        Me.GB_Outputs.Enabled = Me.mSosPhone.Connected
        Me.GB_Inputs.Enabled = Me.mSosPhone.Connected
        Me.BtnWriteIO.Enabled = Me.mSosPhone.Connected
        Me.BtnReadIO.Enabled = Me.mSosPhone.Connected
        Me.Label1.Enabled = Me.mSosPhone.Connected
        Me.Label3.Enabled = Me.mSosPhone.Connected
        Me.Label4.Enabled = Me.mSosPhone.Connected
        Me.Label5.Enabled = Me.mSosPhone.Connected
        Me.Label6.Enabled = Me.mSosPhone.Connected
        Me.Label7.Enabled = Me.mSosPhone.Connected
        Me.LblVolOut.Enabled = Me.mSosPhone.Connected
        Me.LblVolMic.Enabled = Me.mSosPhone.Connected
        Me.ChkMaster.Enabled = Me.mSosPhone.Connected
        Me.ChkSlave.Enabled = Me.mSosPhone.Connected
    End Sub

    Private Sub SliderVolumeRefresh()

        ' The slider is assumed to span 1 to 7. A stored volume outside that range puts the slider
        ' at 1 and shows the raw value in the label, so MasterVolume 0 shows "¿0?".
        If Me.MasterOrSlave = P_MAS Then
            If Me.mSosPhone.MasterVolume >= 1 And Me.mSosPhone.MasterVolume <= 7 Then
                Me.SliderVolOut.Value = Me.mSosPhone.MasterVolume
                Me.LblVolOut.Text = Me.mSosPhone.MasterVolume.ToString
            Else
                Me.SliderVolOut.Value = 1
                Me.LblVolOut.Text = "¿" & Me.mSosPhone.MasterVolume.ToString & "?"
            End If
        Else
            ' Any selection other than P_MAS, including neither box checked, shows the slave
            ' volume, which matches how MasterOrSlave addresses commands.
            If Me.mSosPhone.SlaveVolume >= 1 And Me.mSosPhone.SlaveVolume <= 7 Then

                Me.SliderVolOut.Value = Me.mSosPhone.SlaveVolume
                Me.LblVolOut.Text = Me.mSosPhone.SlaveVolume.ToString

            Else
                Me.SliderVolOut.Value = 1
                Me.LblVolOut.Text = "¿" & Me.mSosPhone.SlaveVolume.ToString & "?"
            End If
        End If

    End Sub

    Private Sub LedAudioTestChange(ByVal color As String)

        ' The color text is used as an ImageListLeds key, so callers must pass one of the keys the
        ' list holds, such as "Off", "Verde" or "Rojo".
        Me.LedTestFon.Image = Me.ImageListLeds.Images.Item(color)

    End Sub

#End Region

    ''' <summary>
    ''' Every command gets its handset from here. P_MAS means the master is checked and P_ESC
    ''' means anything else, so with neither box checked the slave is addressed.
    ''' IncomingCallResponse and SliderVolumeRefresh compare against the same two codes.
    ''' </summary>
    Private Function MasterOrSlave() As Byte
        If Me.ChkMaster.Checked Then
            Return P_MAS
        Else
            Return P_ESC
        End If
    End Function

#End Region

End Class
