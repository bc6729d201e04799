''' <summary>
''' Jobs 1 to 3: start and configuration, connection, main window.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub EachSosLineMakesOnePhoneInFileOrder()
        ' Each FakePhone is disposed when the Using block ends. That comes only after the asserts
        ' and after the wait for the second phone's connection line.
        Using First As New FakePhone("127.0.0.21"), Second As New FakePhone("127.0.0.22")
            ' Of the four lines, the comment line and the line starting with OTHER give no phone.
            ' The two SOS lines give phones 001 and 002, in the order they appear.
            Dim Main As frmMain = Start("# comment line", "SOS 127.0.0.21 ""First phone""", "OTHER 1 2", "SOS 127.0.0.22 ""Second phone""")
            Assert.Equal(2, Main.SosPhoneList.Items.Count)
            ' The list entry starts with the prefixed three-digit number, an arrow and the
            ' address. The description follows on its own line, indented by three spaces and
            ' without its quotes.
            Assert.StartsWith("P_001 -> 127.0.0.21" & vbCrLf & "   First phone" & vbCrLf, Phone(Main, 0).Name)
            ' The number is a zero-padded three-digit string, so the second SOS line gives "002",
            ' not "2".
            Assert.Equal("002", Phone(Main, 1).Number)
            Assert.Equal("127.0.0.22", Phone(Main, 1).IP)
            ' Log lines use a P prefix with no underscore, unlike the list entry. The second phone
            ' connects from its own thread, so its line is waited for.
            WaitForLog(Main, "P002-> Connected to IP 127.0.0.22")
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub LineWithWrongFieldCountGivesMessageAndNoPhone()
        ' Holds the text of each box the timer closes, so the test can count how many messages the
        ' bad line raised.
        Dim Messages As New List(Of String)
        ' The box stays up long enough for the first phone's log line to arrive from its thread.
        Dim Closer As New Timer With {.Interval = 1000}
        AddHandler Closer.Tick, Sub()
                                    ' Any visible form that is neither the main window nor a phone
                                    ' window counts as a message box. Its controls' text and its
                                    ' title are joined into one entry, and then it is closed.
                                    For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) Not TypeOf F Is frmMain AndAlso Not TypeOf F Is frmSosPhone AndAlso F.Visible).ToList
                                        Messages.Add(String.Join(" ", Box.Controls.Cast(Of Control).Select(Function(C) C.Text)) & Box.Text)
                                        Box.Close()
                                    Next
                                End Sub
        ' The timer is started before Start, so boxes shown while the configuration loads are
        ' found.
        Closer.Start()
        Using Good As New FakePhone("127.0.0.24"), Last As New FakePhone("127.0.0.30")
            ' The middle line has two fields and lacks the quoted description, so it is the one
            ' expected to raise a message.
            Dim Main As frmMain = Start("SOS 127.0.0.24 ""Good phone""", "SOS 127.0.0.23", "SOS 127.0.0.30 ""Last phone""")
            Closer.Stop()
            ' Exactly one message is expected, because the two good lines raise none.
            Assert.Equal(1, Messages.Count)
            ' The bad line is skipped without using up a number, so the last phone sits at index 1
            ' and gets P002 in the log.
            Assert.Equal({"127.0.0.24", "127.0.0.30"}, {Phone(Main, 0).IP, Phone(Main, 1).IP})
            Assert.Contains("P001-> Connected to IP 127.0.0.24", Main.TBLogger.Text)
            WaitForLog(Main, "P002-> Connected to IP 127.0.0.30")
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub PhoneConnectsAndIsListedConnected()
        Using Fake As New FakePhone("127.0.0.25")
            Dim Main As frmMain = Connected("127.0.0.25")
            Assert.True(Phone(Main, 0).Connected)
            ' The last line of the list entry shows the link state.
            Assert.EndsWith("   Connected", Phone(Main, 0).Name)
            Assert.Contains("P001-> Connected to IP 127.0.0.25", Main.TBLogger.Text)
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub PhoneNotAnsweringIsRetried()
        Dim Main As frmMain = Start("SOS 127.0.0.26 ""Absent phone""")
        ' A refused attempt logs its failure and the retry notice on consecutive lines.
        WaitForLog(Main, "P001-> Can't connect" & vbCrLf & "P001-> Trying to connect again")
        ' Splitting on the failure text gives one more piece than there are failures, so more than
        ' 2 pieces means at least two failed attempts.
        WaitFor(Function() Main.TBLogger.Text.Split({"Can't connect"}, StringSplitOptions.None).Length > 2, "a second attempt")
        Assert.False(Phone(Main, 0).Connected)
        ' Each failed attempt closes its socket.
        Dim Files As Integer = IO.Directory.GetFiles("/proc/self/fd").Length
        ' More than 42 pieces means at least 42 failures, about forty after the baseline.
        WaitFor(Function() Main.TBLogger.Text.Split({"Can't connect"}, StringSplitOptions.None).Length > 42, "forty more attempts")
        ' After some forty failures the descriptor count may differ from the baseline by at most
        ' 10. One socket kept per attempt would add about forty.
        Assert.InRange(IO.Directory.GetFiles("/proc/self/fd").Length - Files, -10, 10)
        ' The fake phone comes up: the retries reach it.
        Using Fake As New FakePhone("127.0.0.26")
            WaitForLog(Main, "Connected to IP 127.0.0.26")
        End Using
        Main.Hide()
    End Sub

    <Fact>
    Public Sub FailedPingReconnects()
        Using Fake As New FakePhone("127.0.0.42")
            Dim Main As frmMain = Connected("127.0.0.42")
            ' Reflection reaches the phone's private link object and, inside it, the private ping
            ' client, since neither is exposed.
            Dim Link As Object = GetType(ClassSosPhone).GetField("_mTCPClient", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Phone(Main, 0))
            Dim Pinger As Object = GetType(ClassTCPClient).GetField("_mPingClient", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Link)
            ' PingCompletedEventArgs has no public constructor, so it is built through a
            ' non-public one, with a PingException as the error.
            Dim Failed As EventArgs = Activator.CreateInstance(GetType(Net.NetworkInformation.PingCompletedEventArgs), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {New Net.NetworkInformation.PingException("No reply"), False, Nothing, Nothing}, Nothing)
            ' Raising OnPingCompleted runs the link's handlers as if a ping had just failed.
            Raise(Pinger, "OnPingCompleted", Failed)
            ' The failed ping should produce the same failure, retry and connection lines as a
            ' refused connection, in that order.
            WaitForLog(Main, "P001-> Can't connect" & vbCrLf & "P001-> Trying to connect again" & vbCrLf & "P001-> Connected to IP 127.0.0.42")
            ' The pause gives any late disconnect time to show up before the connection state and
            ' the log are checked.
            Threading.Thread.Sleep(500)
            Assert.True(Phone(Main, 0).Connected)
            Assert.DoesNotContain("terminated", Main.TBLogger.Text)
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub DisconnectedLinkWritesNothing()
        Using Fake As New FakePhone("127.0.0.44")
            ' The link is built directly, without the main window, so its send path can be tested
            ' on its own.
            Dim Link As New ClassTCPClient("127.0.0.44", 3000)
            Dim Up As Boolean
            AddHandler Link.ConnectionSuccesful, Sub() Up = True
            Link.TryInitConnection()
            ' Up is set by the ConnectionSuccesful handler, and the wait holds until the
            ' connection is made.
            WaitFor(Function() Up, "the connection")
            Link.Disconnect()
            ' A frame sent after Disconnect must not reach the phone.
            Link.SendData(New Byte() {0, ORD_TON_OFF, P_MAS})
            ' The pause lets any frame that was written reach the fake before Frames is checked.
            Threading.Thread.Sleep(200)
            Assert.Empty(Fake.Frames)
        End Using
    End Sub

    <Fact>
    Public Sub LinkClosedByPhoneStopsCommands()
        Using Fake As New FakePhone("127.0.0.27")
            Dim Main As frmMain = Connected("127.0.0.27")
            ' Closing the fake drops the link from the phone's end.
            Fake.Close()
            WaitForLog(Main, "P001-> Connection terminated by Sos Phone")
            Assert.False(Phone(Main, 0).Connected)
            ' A tone-off click on an unconnected phone is expected to log both the send refusal
            ' and the order failure.
            Raise(OpenWindow(Main, 0).BtnToneOFF, "OnClick")
            Assert.Contains("Can't send message. Sos phone not connected", Main.TBLogger.Text)
            Assert.Contains("ToneOff failed!", Main.TBLogger.Text)
            OpenWindow(Main, 0).Hide()
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub OpenSosPhoneShowsTheChosenPhoneAndClearLogEmptiesTheLog()
        Using One As New FakePhone("127.0.0.28"), Two As New FakePhone("127.0.0.29")
            Dim Main As frmMain = Start("SOS 127.0.0.28 ""One""", "SOS 127.0.0.29 ""Two""")
            ' The open button stays disabled while nothing is selected.
            Assert.False(Main.BtnOpenSosPhone.Enabled)
            ' A click or a double click on empty space, with no phone selected, opens nothing.
            Raise(Main.SosPhoneList, "OnClick")
            Assert.False(Main.BtnOpenSosPhone.Enabled)
            Raise(Main.SosPhoneList, "OnDoubleClick")
            ' Neither event may leave a visible phone window.
            Assert.DoesNotContain(Application.OpenForms.OfType(Of frmSosPhone), Function(F) F.Visible)
            Dim Window As frmSosPhone = OpenWindow(Main, 1)
            Assert.True(Window.Visible)
            ' The title joins the number, the address and the description in brackets.
            Assert.Equal("Sos Phone 002->127.0.0.29 [Two]", Window.Text)
            Window.Hide()
            Main.SosPhoneList.SelectedIndex = 0
            Raise(Main.SosPhoneList, "OnDoubleClick")
            ' Single also proves that only one window exists for the first phone.
            Window = Application.OpenForms.OfType(Of frmSosPhone).Single(Function(F) F.mSosPhone Is Phone(Main, 0))
            Assert.True(Window.Visible)
            Window.Hide()
            ' Both connection lines are waited for first, so no late line lands after the clear.
            WaitForLog(Main, "P001-> Connected to IP 127.0.0.28")
            WaitForLog(Main, "P002-> Connected to IP 127.0.0.29")
            Main.BtnClearLog.PerformClick()
            Assert.Equal("", Main.TBLogger.Text)
            Main.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub HelpButtonShowsTheAboutBox()
        ' Each About box the timer finds is kept and then closed with its OK button.
        Dim Shown As New List(Of AboutBox)
        Dim Closer As New Timer With {.Interval = 100}
        AddHandler Closer.Tick, Sub()
                                    For Each About As AboutBox In Application.OpenForms.OfType(Of AboutBox).Where(Function(F) F.Visible).ToList
                                        Shown.Add(About)
                                        About.BtnOK.PerformClick()
                                    Next
                                End Sub
        Closer.Start()
        Dim Main As frmMain = Start()
        Dim Help As New ComponentModel.CancelEventArgs
        ' The About box must be shown and closed by the time Raise returns, since the timer is
        ' stopped right after.
        Raise(Main, "OnHelpButtonClicked", Help)
        Closer.Stop()
        Assert.Single(Shown)
        Assert.StartsWith("Version ", Shown(0).LblVersion.Text)
        ' The handler sets Cancel, so the form's default help handling does not follow.
        Assert.True(Help.Cancel)
        Main.Hide()
    End Sub

End Class
