''' <summary>
''' Jobs 4 to 10: the phone window's tabs, incoming calls, alarms, no answer and bad frames.
''' </summary>
Public Class PhoneWindowTests

    ''' <summary>
    ''' PerformClick exists only on Button and RadioButton and does nothing unless the control can
    ''' be selected. Raising OnClick works the same for buttons and check boxes.
    ''' </summary>
    Private Shared Sub Click(ByVal Target As Control)
        Raise(Target, "OnClick")
    End Sub

    ''' <summary>
    ''' Reads the green channel of the pixel at (16, 16) of the LED image. The tests take above 150
    ''' as lit green and below 50 as not green.
    ''' </summary>
    Private Shared Function LedGreen(ByVal Window As frmSosPhone) As Integer
        Return CType(Window.LedTestFon.Image, Bitmap).GetPixel(16, 16).G
    End Function

    <Fact>
    Public Sub AudioOnSendsThisPcAndPortThenAudioOffReportsTheResult()
        Using Fake As New FakePhone("127.0.0.31")
            Dim Main As frmMain = Connected("127.0.0.31")
            Dim Window As frmSosPhone = OpenWindow(Main, 0)
            Click(Window.BtnAudioOn)
            Dim Sent() As Byte = LastFrame(Fake)
            ' The first three bytes are zero, the order code and the chosen handset, which is
            ' master when none has been picked.
            Assert.Equal(New Byte() {0, ORD_FON_ON, P_MAS}, Sent.Take(3).ToArray)
            ' The frame is nine bytes long and ends in two bytes of 85; bytes 3 to 6 are not
            ' checked here.
            Assert.Equal(New Byte() {85, 85}, Sent.Skip(7).ToArray)
            Dim Audio As frmAudio = Application.OpenForms.OfType(Of frmAudio).Single(Function(F) F.Visible)
            ' The audio window's title names the phone's number and its description.
            Assert.Equal("Audio communication with sos Phone 001 [Test phone]", Audio.Text)
            ' The reply echoes byte 2 of the order, so the acknowledgment names the handset the
            ' order went to. Its last byte carries the result.
            Fake.Reply = Function(F) New Byte() {0, ACK_FON_OFF, F(2), FON_OFF_OK}
            Click(Window.BtnAudioOff)
            Assert.Equal(New Byte() {0, ORD_FON_OFF, P_MAS}, LastFrame(Fake))
            ' The audio window closes on the click itself, before any acknowledgment is logged.
            Assert.False(Audio.Visible)
            WaitForLog(Main, "P001-> Received ACK_FON_OFF Audio closed")
            ' The same order gets a failure code this time, and only the log line is checked.
            Fake.Reply = Function(F) New Byte() {0, ACK_FON_OFF, F(2), FON_OFF_FAIL}
            Click(Window.BtnAudioOff)
            WaitForLog(Main, "Received ACK_FON_OFF Audio NOT closed")
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub AudioReactivationIsResentOnTheWindowsThread()
        Using Fake As New FakePhone("127.0.0.43")
            Dim Main As frmMain = Connected("127.0.0.43")
            Dim Window As frmSosPhone = OpenWindow(Main, 0)
            Dim Threads As New Concurrent.ConcurrentQueue(Of Integer)
            ' Records the thread of each "Audio reactivation" log event. A System.Timers.Timer
            ' raises Elapsed on pool threads unless given a synchronizing object, hence the
            ' concurrent queue.
            AddHandler Window.mSosPhone.Log, Sub(S, E) If E.TxtLog = "Audio reactivation" Then Threads.Enqueue(Threading.Thread.CurrentThread.ManagedThreadId)
            Click(Window.BtnAudioOn)
            ' Shortens the private reactivation timer to 300 ms, so the resends arrive within the
            ' wait.
            CType(GetType(ClassSosPhone).GetField("_ReactivationTimer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Window.mSosPhone), Timers.Timer).Interval = 300
            ' At least three ORD_FON_ON frames are expected: the click's own and two resent by the
            ' timer.
            WaitFor(Function() Fake.Frames.Where(Function(F) F(1) = ORD_FON_ON).Count() >= 3, "two resent ORD_FON_ON")
            ' Every reactivation log must have come on the test's thread, the one that owns the
            ' window.
            Assert.Equal({Threading.Thread.CurrentThread.ManagedThreadId}, Threads.Distinct)
            ' Audio is turned off directly on the phone object before the window is hidden.
            Window.mSosPhone.AudioOff(P_MAS)
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub HandsetChoiceKeepsExactlyOneCheckedAndAddressesTheOrders()
        Using Fake As New FakePhone("127.0.0.32")
            Dim Main As frmMain = Connected("127.0.0.32")
            Dim Window As frmSosPhone = OpenWindow(Main, 0)
            ' Clicking the slave box twice leaves it checked, because the second click does not
            ' clear it. The master box stays cleared.
            Click(Window.ChkSlave)
            Click(Window.ChkSlave)
            Assert.True(Window.ChkSlave.Checked)
            Assert.False(Window.ChkMaster.Checked)
            Click(Window.Btn_ECO_ON)
            ' With the slave handset chosen, the handset byte of the ECO orders is 0.
            Assert.Equal(New Byte() {0, ORD_ECO_ON, 0}, LastFrame(Fake))
            Click(Window.Btn_ECO_OFF)
            Assert.Equal(New Byte() {0, ORD_ECO_OFF, 0}, LastFrame(Fake))
            WaitForLog(Main, "Received ACK_ECO_ON")
            WaitForLog(Main, "Received ACK_ECO_OFF")
            Window.SliderVolOut.Value = 5
            ' Releasing the right button sends nothing, so the last frame is still ECO_OFF.
            Raise(Window.SliderVolOut, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
            Assert.Equal(New Byte() {0, ORD_ECO_OFF, 0}, LastFrame(Fake))
            Raise(Window.SliderVolOut, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            ' Releasing the left button sends the slider value, 5, with the handset byte P_ESC.
            Assert.Equal(New Byte() {0, ORD_ADJ_VOL, P_ESC, 5}, LastFrame(Fake))
            Window.SliderVolMic.Value = 2
            ' Scrolling updates the label; the order is checked only after the release below.
            Raise(Window.SliderVolMic, "OnScroll")
            Assert.Equal("2", Window.LblVolMic.Text)
            Raise(Window.SliderVolMic, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.Equal(New Byte() {0, ORD_ADJ_MIC, P_ESC, 2}, LastFrame(Fake))
            ' Checking master clears slave.
            Click(Window.ChkMaster)
            Assert.False(Window.ChkSlave.Checked)
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub AudioTestLedIsGreyThenGreenOnOkAndRedOtherwise()
        Using Fake As New FakePhone("127.0.0.33")
            Dim Main As frmMain = Connected("127.0.0.33")
            Dim Window As frmSosPhone = OpenWindow(Main, 0)
            ' The pixel starts grey: its three channels are equal and not black.
            Dim Grey As Color = CType(Window.LedTestFon.Image, Bitmap).GetPixel(16, 16)
            Assert.True(Grey.R = Grey.G AndAlso Grey.G = Grey.B AndAlso Grey.G > 0, "grey at start")
            ' Each reply echoes the handset and gives the test result in byte 3.
            Fake.Reply = Function(F) New Byte() {0, RES_TST_FON, F(2), TST_OK}
            Click(Window.BtnAudioTest)
            WaitFor(Function() LedGreen(Window) > 150, "green LED")
            ' Only the first three bytes of the test order are checked.
            Assert.Equal(New Byte() {0, ORD_TST_FON, P_MAS}, Fake.Frames.Last.Take(3).ToArray)
            Assert.Equal("OK", Window.mSosPhone.AudioTestResult)
            Fake.Reply = Function(F) New Byte() {0, RES_TST_FON, F(2), TST_FAIL}
            Click(Window.BtnAudioTest)
            ' A failed test turns the LED red: green falls below 50 while red rises above 150.
            WaitFor(Function() LedGreen(Window) < 50, "red LED")
            Assert.True(CType(Window.LedTestFon.Image, Bitmap).GetPixel(16, 16).R > 150)
            Assert.Equal("FAIL", Window.mSosPhone.AudioTestResult)
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub MessageAndToneButtonsSendTheirCodes()
        Using Fake As New FakePhone("127.0.0.34")
            Dim Main As frmMain = Connected("127.0.0.34")
            Dim Window As frmSosPhone = OpenWindow(Main, 0)
            Click(Window.BtnWaitingMessage)
            Assert.Equal(New Byte() {0, ORD_VOZ_ON, P_MAS, MEN_LLA_ESP}, LastFrame(Fake))
            Click(Window.BtnOutOfServiceMessage)
            Assert.Equal(New Byte() {0, ORD_VOZ_ON, P_MAS, MEN_FUE_SER}, LastFrame(Fake))
            Click(Window.BtnMessageOff)
            Assert.Equal(New Byte() {0, ORD_VOZ_OFF, P_MAS}, LastFrame(Fake))
            Click(Window.BtnCallToneON)
            Assert.Equal(New Byte() {0, ORD_TON_ON, P_MAS, T_LLA}, LastFrame(Fake))
            Click(Window.BtnOccupiedToneON)
            Assert.Equal(New Byte() {0, ORD_TON_ON, P_MAS, T_COM}, LastFrame(Fake))
            Click(Window.BtnToneOFF)
            Assert.Equal(New Byte() {0, ORD_TON_OFF, P_MAS}, LastFrame(Fake))
            ' Every order must be acknowledged. The waits run after all the clicks, and no failure
            ' line may appear.
            For Each Line As String In {"Received ACK_VOZ_ON", "Received ACK_VOZ_OFF", "Received ACK_TON_ON", "Received ACK_TON_OFF"}
                WaitForLog(Main, Line)
            Next
            Assert.DoesNotContain("failed", Main.TBLogger.Text)
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub OutputBitsAreWrittenAsOneByteAndInputsAreShown()
        Using Fake As New FakePhone("127.0.0.35")
            Dim Main As frmMain = Connected("127.0.0.35")
            Dim Window As frmSosPhone = OpenWindow(Main, 0)
            ' Out_0 and Out_3 are set once; Out_5 is set and then cleared by its second click.
            Click(Window.Bt_Out_0)
            Click(Window.Bt_Out_3)
            Click(Window.Bt_Out_5)
            Click(Window.Bt_Out_5)
            Click(Window.BtnWriteIO)
            ' The outputs go out as one byte, with bit n for output n. Bits 0 and 3 give 1 + 8 =
            ' 9, and the handset byte is 0 here.
            Assert.Equal(New Byte() {0, ORD_ESC_IO, 0, 9}, LastFrame(Fake))
            ' The read reply 5 is bits 0 and 2, so inputs 0 and 2 are expected checked and the
            ' rest cleared.
            Fake.Reply = Function(F) New Byte() {0, ACK_LEC_IO, 0, 5}
            Click(Window.BtnReadIO)
            Assert.Equal(New Byte() {0, ORD_LEC_IO, 0}, LastFrame(Fake))
            ' The inputs are filled when the reply arrives, hence the wait.
            WaitFor(Function() Window.RB_Input_2.Checked, "input 2")
            Assert.Equal({True, False, True, False, False, False, False, False},
                         {Window.RB_Input_0, Window.RB_Input_1, Window.RB_Input_2, Window.RB_Input_3, Window.RB_Input_4, Window.RB_Input_5, Window.RB_Input_6, Window.RB_Input_7}.Select(Function(B) B.Checked))
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub MaintenanceTestFillsAlarmsAndTheChosenHandsetsVolume()
        Using Fake As New FakePhone("127.0.0.36")
            Dim Main As frmMain = Connected("127.0.0.36")
            Dim Window As frmSosPhone = OpenWindow(Main, 0)
            ' Bytes 2 and 3 of the reply (64 Or 32 Or 4, which is 100, and then 2) should set four
            ' of the eight alarm boxes. Byte 6 gives the master volume 5 and byte 7 the slave
            ' volume 9.
            Fake.Reply = Function(F) New Byte() {0, RES_TST_MAN, 64 Or 32 Or 4, 2, 0, 0, 5, 9}
            Click(Window.BtnMaitenanceTest)
            ' The maintenance order carries no handset byte.
            Assert.Equal(New Byte() {0, ORD_TST_MAN}, LastFrame(Fake))
            ' The volume label is written when the reply arrives, so the test waits on it.
            WaitFor(Function() Window.LblVolOut.Text = "5", "master volume")
            Assert.Equal(5, Window.SliderVolOut.Value)
            Assert.Equal({True, False, True, False, False, True, True, False},
                         {Window.ChkBx_DM, Window.ChkBx_DS, Window.ChkBx_AM, Window.ChkBx_AS, Window.ChkBx_TM, Window.ChkBx_TS, Window.ChkBx_LB, Window.ChkBx_PF}.Select(Function(B) B.Checked))
            Click(Window.ChkSlave)
            ' For the slave handset, 9 is shown between ¿ and ? while the slider is set to 1.
            Assert.Equal("¿9?", Window.LblVolOut.Text)
            Assert.Equal(1, Window.SliderVolOut.Value)
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub IncomingCallsAreAcknowledgedAndBringUpTheAudioTab()
        Using Fake As New FakePhone("127.0.0.37")
            Dim Main As frmMain = Connected("127.0.0.37")
            ' The fake sends a request on its own, and the application must answer it without any
            ' click.
            Fake.Send(New Byte() {0, DEM_USE, P_ESC})
            WaitFor(Function() Fake.Frames.Count = 1, "ACK_DEM_USE")
            ' The acknowledgment echoes the handset byte and ends in 0.
            Assert.Equal(New Byte() {0, ACK_DEM_USE, P_ESC, 0}, LastFrame(Fake))
            ' The request itself brings up the phone's window; the test does not open it.
            Dim Window As frmSosPhone = Application.OpenForms.OfType(Of frmSosPhone).Single(Function(F) F.mSosPhone Is Phone(Main, 0))
            WaitFor(Function() Window.Visible, "the phone window")
            Assert.Same(Window.TabOrdenesFonia, Window.TabOrdenes.SelectedTab)
            ' The handset that called, the slave here, becomes the chosen one.
            Assert.True(Window.ChkSlave.Checked)
            Assert.False(Window.ChkMaster.Checked)
            Assert.Equal("User incoming Call !", Window.lblIncomingCall.Text)
            ' The label keeps flashing on a timer until the call is taken.
            Assert.True(Window.TimerFlashLabel.Enabled)
            Assert.Contains("User call from slave phone", Main.TBLogger.Text)
            ' A service request from the master moves the choice to master and changes the label.
            Fake.Send(New Byte() {0, DEM_SER, P_MAS})
            WaitFor(Function() Window.lblIncomingCall.Text = "Service incoming Call !", "service call")
            WaitFor(Function() Fake.Frames.Count = 2, "ACK_DEM_SER")
            Assert.Equal(New Byte() {0, ACK_DEM_SER, P_MAS, 0}, LastFrame(Fake))
            Assert.True(Window.ChkMaster.Checked)
            Click(Window.BtnAudioOn)
            ' Turning audio on stops the flashing and hides the label.
            Assert.False(Window.TimerFlashLabel.Enabled)
            Assert.False(Window.lblIncomingCall.Visible)
            Window.mSosPhone.AudioOff(P_MAS)
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub AlarmIsAcknowledgedAndShownOnTheStatusTab()
        Using Fake As New FakePhone("127.0.0.38")
            Dim Main As frmMain = Connected("127.0.0.38")
            ' The alarm frame carries 72 (64 Or 8) and 32. DS, LB and PF are expected checked and
            ' DM cleared.
            Fake.Send(New Byte() {0, ENV_ALA, 64 Or 8, 32})
            WaitFor(Function() Fake.Frames.Count = 1, "ACK_ENV_ALA")
            ' The alarm acknowledgment is just two bytes, with no handset or status.
            Assert.Equal(New Byte() {0, ACK_ENV_ALA}, LastFrame(Fake))
            Dim Window As frmSosPhone = Application.OpenForms.OfType(Of frmSosPhone).Single(Function(F) F.mSosPhone Is Phone(Main, 0))
            WaitFor(Function() Window.Visible, "the phone window")
            ' An alarm selects the status tab rather than the audio tab.
            Assert.Same(Window.TabEstado, Window.TabOrdenes.SelectedTab)
            Assert.Equal({False, True, True, True},
                         {Window.ChkBx_DM, Window.ChkBx_DS, Window.ChkBx_LB, Window.ChkBx_PF}.Select(Function(B) B.Checked))
            Window.Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub OrderWithoutReplyIsSentThreeTimesThenFails()
        Using Fake As New FakePhone("127.0.0.39")
            Dim Main As frmMain = Connected("127.0.0.39")
            ' A reply of Nothing leaves every order unanswered.
            Fake.Reply = Function(F) Nothing
            Assert.Equal("¿?", Phone(Main, 0).AudioTestResult)
            ' AudioTest runs on the test thread and returns only after its attempts are spent, so
            ' the counts below need no wait.
            Phone(Main, 0).AudioTest(P_MAS)
            Assert.Equal(3, Fake.Frames.Count)
            ' Splitting on the timeout text gives one more piece than occurrences, and one timeout
            ' is logged per attempt.
            Assert.Equal(3, Main.TBLogger.Text.Split({"Timeout waiting RES_TST_FON"}, StringSplitOptions.None).Length - 1)
            ' The final failure line comes right after the third timeout, followed directly by the
            ' Audio Test failure line.
            Assert.Contains("No response to ORD_TST_FON after 3 attepmpts." & vbCrLf & "P001-> Audio Test failed!", Main.TBLogger.Text)
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub BadOrShortFramesAreDropped()
        Using Fake As New FakePhone("127.0.0.40")
            Dim Main As frmMain = Connected("127.0.0.40")
            ' This has the same shape as a user call but a wrong CRC, so it must be dropped with a
            ' log line and no acknowledgment.
            Fake.Send(New Byte() {0, DEM_USE, P_MAS}, GoodCRC:=False)
            WaitForLog(Main, "P001-> CRC Mismatch!!")
            ' This RES_TST_MAN has only two data bytes, far fewer than the eight-byte reply in the
            ' maintenance test.
            Fake.Send(New Byte() {0, RES_TST_MAN, 32, 0})
            WaitForLog(Main, "P001-> Message too short")
            ' Neither dropped frame is answered.
            Assert.Empty(Fake.Frames)
            ' The short reply must not mark the alarms as updated.
            Assert.False(Phone(Main, 0).UpdatedAlarms)
            Main.Hide()
        End Using
    End Sub

End Class
