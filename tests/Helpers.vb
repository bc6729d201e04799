Imports System.Net.Sockets

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A phone peer on a loopback address, port 3000, that records each frame the program writes and
''' answers it through Reply; Reply returning Nothing leaves the frame unanswered.
''' </summary>
Public Class FakePhone
    Implements IDisposable

    Public Shared ReadOnly Replies As New Dictionary(Of Byte, Byte) From {
        {ORD_FON_ON, ACK_FON_ON}, {ORD_FON_OFF, ACK_FON_OFF}, {ORD_TON_ON, ACK_TON_ON},
        {ORD_TON_OFF, ACK_TON_OFF}, {ORD_TST_FON, RES_TST_FON}, {ORD_TST_MAN, RES_TST_MAN},
        {ORD_ESC_IO, ACK_ESC_IO}, {ORD_LEC_IO, ACK_LEC_IO}, {ORD_VOZ_ON, ACK_VOZ_ON},
        {ORD_VOZ_OFF, ACK_VOZ_OFF}, {ORD_ADJ_VOL, ACK_ADJ_VOL}, {ORD_ECO_ON, ACK_ECO_ON},
        {ORD_ECO_OFF, ACK_ECO_OFF}, {ORD_ADJ_MIC, ACK_ADJ_MIC}}

    Public ReadOnly Frames As New Concurrent.ConcurrentQueue(Of Byte())
    ''' <summary>
    ''' By default the paired reply, echoing the order's handset and data.
    ''' </summary>
    Public Reply As Func(Of Byte(), Byte()) =
        Function(F) If(Replies.ContainsKey(F(1)), {CByte(0), Replies(F(1))}.Concat(F.Skip(2).Take(F.Length - 4)).ToArray, Nothing)
    Private ReadOnly mListener As TcpListener
    Private mClient As TcpClient

    Public Sub New(ByVal Address As String)
        mListener = New TcpListener(Net.IPAddress.Parse(Address), 3000)
        mListener.Start()
        Dim Reader As New Threading.Thread(AddressOf Serve)
        Reader.IsBackground = True
        Reader.Start()
    End Sub

    Private Sub Serve()
        Try
            mClient = mListener.AcceptTcpClient()
            Dim Buffer(255) As Byte
            Dim Count As Integer = mClient.GetStream.Read(Buffer, 0, Buffer.Length)
            While Count > 0
                Dim Frame() As Byte = Buffer.Take(Count).ToArray
                Frames.Enqueue(Frame)
                Dim Answer() As Byte = Reply(Frame)
                If Answer IsNot Nothing Then Send(Answer)
                Count = mClient.GetStream.Read(Buffer, 0, Buffer.Length)
            End While
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is IO.IOException OrElse TypeOf ex Is ObjectDisposedException
        End Try
    End Sub

    ''' <summary>
    ''' Writes the frame with its CRC-16 (&amp;H1021, start 0) appended, high byte first.
    ''' </summary>
    Public Sub Send(ByVal Frame() As Byte, Optional ByVal GoodCRC As Boolean = True)
        Dim Value As Integer = 0
        For Each B As Byte In Frame
            Value = Value Xor (CInt(B) << 8)
            For Bit As Integer = 0 To 7
                Value = If((Value And &H8000) <> 0, (Value << 1) Xor &H1021, Value << 1) And &HFFFF
            Next
        Next
        If Not GoodCRC Then Value = Value Xor 1
        Dim Whole() As Byte = Frame.Concat({CByte(Value >> 8), CByte(Value And &HFF)}).ToArray
        mClient.GetStream.Write(Whole, 0, Whole.Length)
    End Sub

    Public Sub Close()
        mClient.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mListener.Stop()
        If mClient IsNot Nothing Then mClient.Close()
    End Sub
End Class

Public Module Program

    ''' <summary>
    ''' Starts the main window as the program does, in a new folder holding an ini of these lines.
    ''' </summary>
    Public Function Start(ByVal ParamArray IniLines() As String) As frmMain
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllLines(IO.Path.Combine(Folder, "E301_Control_Demo.ini"), IniLines)
        Environment.CurrentDirectory = Folder
        Dim Main As New frmMain
        Main.Show()
        Return Main
    End Function

    ''' <summary>
    ''' Pumps this thread's messages until the condition holds, at most ten seconds.
    ''' </summary>
    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal What As String = "condition")
        Dim Watch As Stopwatch = Stopwatch.StartNew
        While Not Condition()
            If Watch.ElapsedMilliseconds > 10000 Then Throw New TimeoutException("Waited for " & What)
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Sub WaitForLog(ByVal Main As frmMain, ByVal Text As String)
        WaitFor(Function() Main.TBLogger.Text.Contains(Text), Text)
    End Sub

    Public Function Phone(ByVal Main As frmMain, ByVal Index As Integer) As ClassSosPhone
        Return CType(Main.SosPhoneList.Items(Index), ClassSosPhone)
    End Function

    ''' <summary>
    ''' The window of a phone, opened as the operator does: a click in the list, then Open Sos Phone.
    ''' </summary>
    Public Function OpenWindow(ByVal Main As frmMain, ByVal Index As Integer) As frmSosPhone
        Main.SosPhoneList.SelectedIndex = Index
        Raise(Main.SosPhoneList, "OnClick")
        Main.BtnOpenSosPhone.PerformClick()
        Return Application.OpenForms.OfType(Of frmSosPhone).Single(Function(F) F.mSosPhone Is Phone(Main, Index))
    End Function

    ''' <summary>
    ''' Raises a control's event as a mouse would, or another object's, through its protected On method.
    ''' </summary>
    Public Sub Raise(ByVal Target As Object, ByVal OnMethod As String, Optional ByVal Args As EventArgs = Nothing)
        Dim Method As Reflection.MethodInfo = GetType(Control).GetMethod(OnMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If Method Is Nothing Then Method = Target.GetType.GetMethod(OnMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Method.Invoke(Target, {If(Args, EventArgs.Empty)})
    End Sub

    ''' <summary>
    ''' The main window with one phone on Address, connected to a fake phone there.
    ''' </summary>
    Public Function Connected(ByVal Address As String) As frmMain
        Dim Main As frmMain = Start("SOS " & Address & " ""Test phone""")
        WaitForLog(Main, "Connected to IP " & Address)
        Return Main
    End Function

    ''' <summary>
    ''' The last frame the program wrote, without its CRC.
    ''' </summary>
    Public Function LastFrame(ByVal Fake As FakePhone) As Byte()
        Dim Frame() As Byte = Fake.Frames.Last
        Return Frame.Take(Frame.Length - 2).ToArray
    End Function

End Module
