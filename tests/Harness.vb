' Runs the program as it starts (its own Main, on a UI thread of its own) beside the supply's
' stand-in and the serial wire, and lets each test act on the UI thread. Modal dialogs that an
' action opens are handed to the test's handler; a message box is recorded and closed.

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

Public Class ProgramFixture
    Implements IDisposable

    Public Const SerialLink As String = "/tmp/ttyPPHtest"
    Public ReadOnly Device As New Supply.Supply(10, 50)
    Private ReadOnly Server As New Supply.Server(Device, 1026)
    Public ReadOnly Link As New SlowLink(Device)
    Private ReadOnly Wire As Process
    Private UiThread As Thread
    Public MainForm As Form
    ''' <summary>What the window showed once the program had started, before any test acted.</summary>
    Public Started As String

    Public Sub New()
        Wire = Process.Start(New ProcessStartInfo("socat", "PTY,link=" & SerialLink & ",raw,echo=0 TCP:127.0.0.1:1026") With {.UseShellExecute = False})
        Start()
        Dim F As PPH1503.MDIForm = CType(MainForm, PPH1503.MDIForm)
        Started = CStr(MainForm.Invoke(New Func(Of String)(Function() String.Join("; ", {
            "rows " & String.Join(",", F.ProDataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(0).Value)),
            "status " & F.ToolStripStatusLabel.Text,
            "source shown " & (Not F.ButtonSource.Enabled And Not F.Panel1.Visible And F.GroupBoxPicture.Visible),
            "drives disabled " & Not (F.ButtonOutput.Enabled Or F.NumVolt.Enabled Or F.NumCurr.Enabled Or F.cobType.Enabled)}))))
    End Sub

    ''' <summary>Runs the program's Main on a UI thread of its own and waits for its Load to end.</summary>
    Private Sub Start()
        Dim Failure As Exception = Nothing
        UiThread = New Thread(Sub()
                                  Try
                                      PPH1503.My.MyApplication.Main(New String() {})
                                  Catch ex As Exception
                                      Failure = ex
                                  End Try
                              End Sub)
        UiThread.SetApartmentState(ApartmentState.STA)
        UiThread.Start()
        Dim Until As DateTime = DateTime.Now.AddSeconds(30)
        MainForm = Nothing
        Do While MainForm Is Nothing Or Not IO.File.Exists(SerialLink)
            If DateTime.Now > Until Or Failure IsNot Nothing Then Throw New TimeoutException("the main window did not open", Failure)
            Thread.Sleep(100)
            MainForm = Application.OpenForms("MDIForm")
            If MainForm IsNot Nothing AndAlso Not MainForm.IsHandleCreated Then MainForm = Nothing
        Loop
        ' MDIForm_Load sets Loaded last; the window is as the program started it once Loaded is True.
        Do Until CBool(MainForm.Invoke(New Func(Of Object)(Function() GetType(PPH1503.MDIForm).GetField("Loaded", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(MainForm))))
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Runs Action on the UI thread, waits for the program to end, and starts it again.</summary>
    Public Sub EndAndRestart(ByVal Action As Action)
        MainForm.BeginInvoke(Action)
        If Not UiThread.Join(20000) Then Throw New TimeoutException("the program did not end")
        ' A new process starts with Module1 as declared.
        PPH1503.Module1.PPH = Nothing
        PPH1503.Module1.IsSendOK = False
        Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        MainForm.Invoke(New Action(AddressOf MainForm.Close))
        UiThread.Join(10000)
        Wire.Kill()
        Server.Stop()
        Link.Cut()
    End Sub
End Class

''' <summary>
''' Base of the tests: Ui runs code on the program's UI thread and answers the dialogs it opens.
''' </summary>
<Collection("Program")>
Public MustInherit Class ProgramTest
    Protected ReadOnly App As ProgramFixture
    ''' <summary>Texts of the message boxes closed during the last Ui call.</summary>
    Protected ReadOnly Messages As New List(Of String)

    Protected Sub New(ByVal App As ProgramFixture)
        Me.App = App
    End Sub

    Protected ReadOnly Property Main As PPH1503.MDIForm
        Get
            Return PPH1503.My.MyProject.Forms.MDIForm
        End Get
    End Property

    ''' <summary>
    ''' Runs Action on the UI thread and waits for it; each dialog it opens goes to OnDialog (on the
    ''' UI thread too), and a message box that OnDialog leaves open is recorded and closed.
    ''' </summary>
    Protected Sub Ui(ByVal Action As Action, Optional ByVal OnDialog As Action(Of Form) = Nothing, Optional ByVal Seconds As Integer = 60)
        Dim Failure As Exception = Nothing
        Dim Handled As New HashSet(Of Form)
        Messages.Clear()
        Dim Done As IAsyncResult = App.MainForm.BeginInvoke(New Action(Sub()
                                                                           Try
                                                                               Action()
                                                                           Catch ex As Exception
                                                                               Failure = ex
                                                                           End Try
                                                                       End Sub))
        Dim Until As DateTime = DateTime.Now.AddSeconds(Seconds)
        Do Until Done.IsCompleted
            If DateTime.Now > Until Then Throw New TimeoutException("the UI did not finish: " & String.Join(" | ", Messages))
            Thread.Sleep(50)
            App.MainForm.Invoke(New Action(Sub()
                                               For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToArray
                                                   If Dialog Is App.MainForm OrElse Not Dialog.Visible OrElse Not Handled.Add(Dialog) Then Continue For
                                                   If Dialog.GetType.Name = "MessageBoxForm" Then
                                                       Messages.Add(CStr(Dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog)))
                                                       Dialog.Close()
                                                   ElseIf OnDialog IsNot Nothing Then
                                                       ' Posted, so a message box it opens finds this loop free to close it.
                                                       Dialog.BeginInvoke(New Action(Sub()
                                                                                         Try
                                                                                             OnDialog(Dialog)
                                                                                         Catch ex As Exception
                                                                                             Failure = ex
                                                                                             Dialog.Close()
                                                                                         End Try
                                                                                     End Sub))
                                                   End If
                                               Next
                                           End Sub))
        Loop
        App.MainForm.EndInvoke(Done)
        If Failure IsNot Nothing Then Throw New Exception("on the UI thread", Failure)
    End Sub

    ''' <summary>Lets the program run on its own for a while (timers, polling).</summary>
    Protected Shared Sub Pause(ByVal Milliseconds As Integer)
        Thread.Sleep(Milliseconds)
    End Sub

    ''' <summary>A private field of the main window.</summary>
    Protected Function Field(ByVal Name As String) As Object
        Return GetType(PPH1503.MDIForm).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main)
    End Function

    ''' <summary>
    ''' Connects the way a user does: Connect, the kind, the address, OK.
    ''' </summary>
    Protected Sub Connect(ByVal Kind As String, ByVal ParamArray Addresses() As String)
        Ui(Sub() Main.ConnectMenu.PerformClick(),
           Sub(Dialog)
               Dim C As PPH1503.ConnectForm = PPH1503.My.MyProject.Forms.ConnectForm
               For Each Address As String In Addresses
                   Select Case Kind
                       Case "LAN" : C.lanRB.Checked = True : C.TextBoxIP.Text = Address
                       Case "USB" : C.usbRB.Checked = True : C.cobAddress.Text = Address
                       Case "GPIB" : C.gpibRB.Checked = True : C.cobAddress.Text = Address
                   End Select
                   C.ButtonOK.PerformClick()
               Next
           End Sub)
    End Sub

    ''' <summary>
    ''' The supply reset and connected over LAN, the window back on Source Measurement.
    ''' </summary>
    Protected Sub Fresh()
        App.Device.Answer("*rcl 0")
        Ui(Sub()
               If Main.Panel1.Visible Then Main.ButtonSource.PerformClick()
               If Main.Panel3.Visible Then Main.PulseCurrentToolStripMenuItem.PerformClick()
           End Sub)
        Connect("LAN", "127.0.0.1")
        Settle()
        SyncLock App.Device
            App.Device.Received.Clear()
        End SyncLock
    End Sub

    ''' <summary>The lines the supply has received, once the last one sent has come.</summary>
    Protected Function Received() As String()
        Settle()
        SyncLock App.Device
            Return App.Device.Received.ToArray
        End SyncLock
    End Function

    ''' <summary>A setting of the supply, once the last line sent has come.</summary>
    Protected Function Setting(ByVal Key As String) As String
        Settle()
        Return App.Device.Setting(Key)
    End Function

    ''' <summary>Waits until no more lines come in: commands have no reply to wait for.</summary>
    Private Sub Settle()
        Dim Count As Integer = -1
        Do
            Dim Last As Integer = Count
            SyncLock App.Device
                Count = App.Device.Received.Count
            End SyncLock
            If Count = Last Then Exit Sub
            Thread.Sleep(150)
        Loop
    End Sub

    ''' <summary>Raises a handler of the main window that only a mouse or a scroll bar raises.</summary>
    Protected Sub Raise(ByVal Handler As String, ByVal Args As EventArgs)
        GetType(PPH1503.MDIForm).GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main, New Object() {Main, Args})
    End Sub

    ''' <summary>Answers a file dialog with a path, as typing it and pressing Save or Open does.</summary>
    Protected Shared Sub AnswerFile(ByVal Dialog As Form, ByVal Path As String)
        Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Owner As Object = GetType(CommonDialog).GetNestedType("DialogForm", Flags Or BindingFlags.NonPublic).GetField("owner", Flags).GetValue(Dialog)
        CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Owner), ComboBox).Text = Path
        CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Owner), Button).PerformClick()
    End Sub
End Class

''' <summary>
''' A second way to the supply's stand-in, at 127.0.0.3 on PPHLAN's port: it answers through the
''' same Supply, but sends each reply's LF a moment after the rest, as a reply that comes in two
''' TCP segments. A line that starts with Refused is answered NAK; Cut closes the links.
''' </summary>
Public Class SlowLink
    Public Const Address As String = "127.0.0.3"
    Public Refused As String
    Private ReadOnly Listener As New TcpListener(IPAddress.Parse(Address), 1026)
    Private ReadOnly Clients As New List(Of TcpClient)

    Public Sub New(ByVal Device As Supply.Supply)
        Listener.Start()
        Dim Accepting As New Thread(Sub()
                                        Try
                                            Do
                                                Dim Client As TcpClient = Listener.AcceptTcpClient()
                                                SyncLock Clients
                                                    Clients.Add(Client)
                                                End SyncLock
                                                Dim Serving As New Thread(Sub() Serve(Device, Client)) With {.IsBackground = True}
                                                Serving.Start()
                                            Loop
                                        Catch ex As SocketException
                                        End Try
                                    End Sub) With {.IsBackground = True}
        Accepting.Start()
    End Sub

    Private Sub Serve(ByVal Device As Supply.Supply, ByVal Client As TcpClient)
        Try
            Dim Stream As NetworkStream = Client.GetStream()
            Dim Reader As New StreamReader(Stream, Text.Encoding.ASCII)
            Dim Line As String = Reader.ReadLine()
            Do Until Line Is Nothing
                Dim Reply As String = Device.Answer(Line.Trim)
                If Reply IsNot Nothing Then
                    If Refused IsNot Nothing AndAlso Line.StartsWith(Refused) Then Reply = "NAK"
                    Stream.Write(Text.Encoding.ASCII.GetBytes(Reply), 0, Reply.Length)
                    Thread.Sleep(50)
                    Stream.WriteByte(10)
                End If
                Line = Reader.ReadLine()
            Loop
        Catch ex As Exception
            ' The link was cut.
        End Try
    End Sub

    ''' <summary>Closes every link, as a supply that goes away does.</summary>
    Public Sub Cut()
        SyncLock Clients
            For Each Client As TcpClient In Clients
                Client.Close()
            Next
            Clients.Clear()
        End SyncLock
    End Sub
End Class
