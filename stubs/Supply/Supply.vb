' Stand-in for the programmable DC power supply, which is not here: a console program that answers
' the program's commands on 127.0.0.1 (port 1026 unless set), several connections at once over one
' shared state. Settings: --port N, --load OHMS (the load resistance, 10 unless set) and --lfr HZ
' (the line frequency, 50 or 60). Every reply ends with one LF.

Public Module Program
    Public Sub Main(ByVal args() As String)
        Dim Port As Integer = 1026, Load As Double = 10, Lfr As Integer = 50
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : Port = CInt(args(i + 1))
                Case "--load" : Load = Double.Parse(args(i + 1), CultureInfo.InvariantCulture)
                Case "--lfr" : Lfr = CInt(args(i + 1))
            End Select
        Next
        Dim Server As New Server(New Supply(Load, Lfr), Port)
        Console.WriteLine("Supply stand-in on 127.0.0.1:" & Port & ", load " & Load & " ohm, " & Lfr & " Hz")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

''' <summary>
''' Accepts connections on 127.0.0.1 and answers each line received through one Supply.
''' </summary>
Public Class Server
    Private ReadOnly Listener As TcpListener

    Public Sub New(ByVal Device As Supply, ByVal Port As Integer)
        ' A restart finds the port free though closed links of the last run still linger; under
        ' Mono that also lets a second listener share the port, so one that answers is refused.
        Using Probe As New TcpClient
            Try
                Probe.Connect(IPAddress.Loopback, Port)
            Catch ex As SocketException
            End Try
            If Probe.Connected Then Throw New InvalidOperationException("Port " & Port & " is in use")
        End Using
        Listener = New TcpListener(IPAddress.Loopback, Port)
        Listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        Listener.Start()
        Dim Accepting As New Thread(Sub()
                                        Try
                                            Do
                                                Dim Client As TcpClient = Listener.AcceptTcpClient()
                                                Dim Serving As New Thread(Sub() Serve(Device, Client))
                                                Serving.IsBackground = True
                                                Serving.Start()
                                            Loop
                                        Catch ex As SocketException
                                        End Try
                                    End Sub)
        Accepting.IsBackground = True
        Accepting.Start()
    End Sub

    Public Sub [Stop]()
        Listener.Stop()
    End Sub

    Private Shared Sub Serve(ByVal Device As Supply, ByVal Client As TcpClient)
        Dim Line As New System.Text.StringBuilder
        Dim Buffer(4095) As Byte
        Dim Count As Integer
        Using Client
            Dim Stream As NetworkStream = Client.GetStream()
            Try
                Do
                    Count = Stream.Read(Buffer, 0, Buffer.Length)
                    If Count = 0 Then Exit Do
                    For i As Integer = 0 To Count - 1
                        If Buffer(i) <> 10 Then
                            Line.Append(ChrW(Buffer(i)))
                            Continue For
                        End If
                        Dim Reply As String = Device.Answer(Line.ToString.Trim)
                        Line.Clear()
                        If Reply IsNot Nothing Then
                            Dim Bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(Reply & vbLf)
                            Stream.Write(Bytes, 0, Bytes.Length)
                        End If
                    Next
                Loop
            Catch ex As System.IO.IOException
            End Try
        End Using
        Device.Disconnected()
    End Sub
End Class

''' <summary>
''' The supply's state and its answers. Settings read back as set; measurements follow the output
''' switch, the setpoints, the current limit and the load resistance.
''' </summary>
Public Class Supply
    ''' <summary>The array of read:arr? is sampled every 1/30000 s; the load draws a burst of
    ''' 577 us every 4615 us and a tenth of that current in between.</summary>
    Public Const SamplePeriod As Double = 1 / 30000
    Public Const PulsePeriod As Double = 0.004615
    Public Const PulseWidth As Double = 0.000577

    Public ReadOnly Load As Double
    Public Lfr As Integer
    ''' <summary>Every line received, in order.</summary>
    Public ReadOnly Received As New List(Of String)
    ''' <summary>Connections that have closed.</summary>
    Public Closed As Integer
    Private Settings As Dictionary(Of String, String)
    Private ReadOnly Steps As New SortedDictionary(Of Integer, Double())
    Private RunStart As DateTime

    Public Sub New(ByVal Load As Double, ByVal Lfr As Integer)
        Me.Load = Load
        Me.Lfr = Lfr
        Settings = ResetState()
    End Sub

    Private Shared Function ResetState() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"VOLT", "0"}, {"CURR", "0.1"}, {"OUTP", "OFF"}, {"SENS:FUNC", "VOLTage"},
            {"SENS:CURR:RANG", "MAX"}, {"SENS:CURR:RANG:AUTO", "ON"}, {"SENS:NPLC", "1"}, {"SENS:AVER", "1"},
            {"CURR:TYPE", "LIMit"}, {"SYST:POS", "RST"}, {"OUTP:REL", "ZERO"}, {"OUTP:OVP:STAT", "OFF"}, {"OUTP:OVP", "15"},
            {"SENS:PCUR:MODE", "HIGH"}, {"SENS:PCUR:TIME:HIGH", "3.3E-05"}, {"SENS:PCUR:TIME:LOW", "3.3E-05"},
            {"SENS:PCUR:TIME:AVER", "3.3E-05"}, {"SENS:PCUR:SYNC", "ON"}, {"SENS:PCUR:SYNC:DELAY", "0"},
            {"SENS:PCUR:SYNC:TLEVEL", "0.1"}, {"SENS:PCUR:AVER", "1"}, {"SENS:LINT:TIME", "1"},
            {"SENS:LINT:TIMEOUT", "10"}, {"SENS:LINT:TLEVEL", "0.1"}, {"SENS:LINT:TEDG", "Rising"},
            {"TRIG:EXT:STEP:READ", "NONE"}, {"TRIG:EXT:STEP:POIN", "0"}, {"TRIG:EXT:ENAB", "OFF"}}
    End Function

    ''' <summary>A setting as the supply holds it, by its short header (SOURce left out).</summary>
    Public Function Setting(ByVal Key As String) As String
        SyncLock Me
            Return Settings(Key)
        End SyncLock
    End Function

    ''' <summary>The steps held, by number: voltage and time.</summary>
    Public Function StepList() As Double()()
        SyncLock Me
            Return Steps.Values.ToArray
        End SyncLock
    End Function

    Friend Sub Disconnected()
        SyncLock Me
            Closed += 1
        End SyncLock
    End Sub

    ''' <summary>
    ''' Takes one command line and gives its reply, or Nothing for a command that has none.
    ''' </summary>
    Public Function Answer(ByVal Line As String) As String
        Dim Header As String = Line, Value As String = ""
        Dim Space As Integer = Line.IndexOf(" "c)
        Dim Reply As String = Nothing
        Dim Wait As Double = 0
        If Space > 0 Then
            Header = Line.Substring(0, Space)
            Value = Line.Substring(Space + 1).Trim
        End If
        Dim IsQuery As Boolean = Header.EndsWith("?")
        Dim Key As String = Normalize(Header.TrimEnd("?"c))
        SyncLock Me
            Received.Add(Line)
            If IsQuery Then
                Select Case Key
                    Case "*IDN" : Reply = "STAND-IN,PPH-1503,0,1.0"
                    Case "SYST:LFR" : Reply = CStr(Lfr)
                    Case "MEAS:VOLT", "MEAS:DVM" : Reply = Num(Level(1)(0))
                    Case "MEAS:CURR" : Reply = Num(Level(1)(1))
                    Case "MEAS:PCUR" : Reply = Num(PulseCurrent(Settings("SENS:PCUR:MODE")))
                    Case "MEAS:LINT"
                        Reply = Num(PulseCurrent("AVER"))
                        Wait = Val(Settings("SENS:LINT:TIME"))
                    Case "READ:ARR"
                        Dim Samples(4999) As String
                        For i As Integer = 0 To 4999
                            Samples(i) = Num(If((i * SamplePeriod) Mod PulsePeriod < PulseWidth, Level(1)(1), Level(10)(1)))
                        Next
                        Reply = String.Join(",", Samples)
                    Case Else
                        If Settings.ContainsKey(Key) Then Reply = Settings(Key)
                End Select
            ElseIf Key = "*RCL" Then
                ' Every saved setup is the reset state, since nothing here saves one.
                Settings = ResetState()
            ElseIf Key = "TRIG:EXT:STEP" Then
                Dim Parts() As String = Value.Split(","c)
                Steps(CInt(Parts(0))) = New Double() {Val(Parts(1)), Val(Parts(2))}
                Reply = "ACK"
            ElseIf Key <> "" Then
                Settings(Key) = Canonical(Key, Value)
                If Key = "SENS:CURR:RANG" Then Settings("SENS:CURR:RANG:AUTO") = "OFF"
                If Key = "TRIG:EXT:ENAB" Then RunStart = DateTime.Now
                If Key = "TRIG:EXT:STEP:READ" Then Reply = "ACK"
            End If
        End SyncLock
        ' The integration runs for its time before the reading is given.
        If Wait > 0 Then Thread.Sleep(CInt(Math.Min(Wait, 60) * 1000))
        Return Reply
    End Function

    ''' <summary>
    ''' Short form of a header: upper case, long keywords cut to four letters, SOURce left out.
    ''' </summary>
    Private Shared Function Normalize(ByVal Header As String) As String
        Dim Nodes As New List(Of String)
        For Each Node As String In Header.ToUpperInvariant.Split(":"c)
            Select Case Node
                Case "SOURCE", "VOLTAGE", "CURRENT", "OUTPUT", "SENSE", "FUNCTION", "AVERAGE", "MEASURE", "SYSTEM"
                    Node = Node.Substring(0, 4)
            End Select
            Nodes.Add(Node)
        Next
        If Nodes(0) = "SOUR" Then Nodes.RemoveAt(0)
        Return String.Join(":", Nodes)
    End Function

    ''' <summary>The value in the form the supply reads it back.</summary>
    Private Shared Function Canonical(ByVal Key As String, ByVal Value As String) As String
        Dim Word As String = Value.ToUpperInvariant
        Select Case Key
            Case "SENS:FUNC"
                For Each Name As String In New String() {"VOLTage", "CURRent", "DVMeter", "PCURrent", "LINTegration"}
                    If Word.StartsWith(Name.Substring(0, 3).ToUpperInvariant) Then Return Name
                Next
            Case "OUTP", "OUTP:OVP:STAT", "SENS:CURR:RANG:AUTO", "SENS:PCUR:SYNC", "TRIG:EXT:ENAB"
                Return If(Word = "ON" Or Word = "1", "ON", "OFF")
            Case "SENS:CURR:RANG", "TRIG:EXT:STEP:READ"
                Return Word
        End Select
        Return Value
    End Function

    Private Shared Function Num(ByVal X As Double) As String
        Return X.ToString("0.######", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Voltage and current at the output with a load of Scale times the load resistance: the
    ''' setpoint voltage unless the current limit holds the current, zero while output is off.
    ''' While a step program runs, its step voltage is the setpoint.
    ''' </summary>
    Private Function Level(ByVal Scale As Double) As Double()
        If Settings("OUTP") <> "ON" Then Return New Double() {0, 0}
        Dim Volt As Double = Val(Settings("VOLT"))
        Dim Limit As Double = Val(Settings("CURR"))
        If Settings("TRIG:EXT:ENAB") = "ON" AndAlso Steps.Count > 0 Then
            Dim Total As Double = Steps.Values.Sum(Function(S) S(1))
            Dim At As Double = (DateTime.Now - RunStart).TotalSeconds Mod Total
            For Each S As Double() In Steps.Values
                Volt = S(0)
                If At < S(1) Then Exit For
                At -= S(1)
            Next
        End If
        Dim Curr As Double = Volt / (Load * Scale)
        If Curr > Limit Then Return New Double() {Limit * Load * Scale, Limit}
        Return New Double() {Volt, Curr}
    End Function

    ''' <summary>Current of the pulse train: the burst level, the level between, or their mean.</summary>
    Private Function PulseCurrent(ByVal Mode As String) As Double
        Dim High As Double = Level(1)(1), Low As Double = Level(10)(1)
        Select Case Mode.ToUpperInvariant.Substring(0, 3)
            Case "HIG" : Return High
            Case "LOW" : Return Low
        End Select
        Return (High * PulseWidth + Low * (PulsePeriod - PulseWidth)) / PulsePeriod
    End Function
End Class
