' Drives a PPH instrument over TCP on port 1026 of the IPv4 address held in PortName. Connect
' replaces the socket, connects, and keeps the link only when the *IDN? reply contains "PPH".
' IpisOpen is set there and cleared by Disconnect or a failed check, and it gates SendCMD and
' GetIDN. SendQuery and Send_Query both send through SendCMD and then receive on the same socket.
' SendQuery handles short replies ending in LF, while Send_Query handles long ones ending in a
' chosen character.
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.Net

Public Class PPHLAN
    Inherits Control

    Public Declare Function timeGetTime Lib "winmm.dll" () As Integer

    Public Declare Function QueryPerformanceCounter Lib "Kernel32" (ByRef X As Long) As Short

    Public Declare Function QueryPerformanceFrequency Lib "Kernel32" (ByRef X As Long) As Short

    ' Objects for LAN Socket programming
    Private IpisOpen As Boolean = False
    Private PerformFreq As Long
    Private IConnected As Boolean = False
    Private ErrMessage As ErrorMessage
    Public Structure ErrorMessage
        Public Message As String
        Public Sub Clear()
            Message = ""
        End Sub

    End Structure
    Private strPortName As String = "172.16.131.170"
    ''' <summary>
    ''' Created at construction, so the first Close in Connect always has a socket to close.
    ''' </summary>
    Private Sclient As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
    Private MyIp As IPAddress
    Private serverport As IPEndPoint
    Private clientport As IPEndPoint

    Public Property PortName() As String
        Get
            PortName = strPortName
        End Get
        Set(ByVal value As String)
            strPortName = value
        End Set
    End Property

    Public Sub Delay(ByVal Delay_mS As Long)
        Dim lCurValue_Start As Long
        Dim lCurValue_End As Long
        Dim lElapsed_mS As Long

        Try
            Call QueryPerformanceFrequency(PerformFreq)
            Call QueryPerformanceCounter(lCurValue_Start)
            Do While lElapsed_mS < Delay_mS
                System.Threading.Thread.Sleep(10)
                System.Windows.Forms.Application.DoEvents()
                Call QueryPerformanceCounter(lCurValue_End)
                lElapsed_mS = 1000 * (lCurValue_End - lCurValue_Start) / PerformFreq
            Loop

        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub

    Public Function Connect() As Boolean
        Dim idn As String = ""
        Dim ctrCnt As Int32 = 0
        Dim tRetry As Boolean = False

        Do
            tRetry = False
            Try
                ' Each attempt starts from a new socket; the one before it, made at field
                ' initialisation or by the last attempt, is closed first.
                Sclient.Close()
                Sclient = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                ' PortName must be a dotted IPv4 address; IPAddress.Parse throws a FormatException
                ' for anything else, which the handler below rethrows after closing the socket.
                ' Each receive then has a 102400-byte buffer and waits up to 10 s.
                MyIp = IPAddress.Parse(strPortName)
                clientport = New IPEndPoint(MyIp, 1026)
                Sclient.Connect(clientport)
                Sclient.ReceiveBufferSize = 102400
                Sclient.ReceiveTimeout = 10000
                IpisOpen = True
                idn = GetIDN()
            Catch ex As System.Exception
                ' Exceptions are matched by type name, so a SocketException from a refused
                ' connection is not the IOException case: it closes the socket and is rethrown.
                ' UnauthorizedAccessException retries while ctrCnt is at most 10.
                ctrCnt += 1
                If ex.GetType().Name = "UnauthorizedAccessException" And ctrCnt <= 10 Then
                    tRetry = True
                ElseIf ex.GetType().Name = "IOException" Then
                Else
                    Sclient.Close()
                    IpisOpen = False
                    Throw ex
                End If
            End Try

        Loop While tRetry

        ' A reply without "PPH" (case ignored) closes the socket and returns False.
        If InStr(idn, "PPH", CompareMethod.Text) = 0 Then
            If IpisOpen Then
                Sclient.Close()
                IpisOpen = False
            End If
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Disconnect(True) allows the socket to be reused, then waits 500 ms. IpisOpen becomes False.
    ''' </summary>
    Public Sub Disconnect()
        Try
            If IpisOpen Then
                Sclient.Disconnect(True)
                IpisOpen = False
                Delay(500)
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sends only when IpisOpen is set, and otherwise returns False. Non-ASCII characters are sent
    ''' as '?'.
    ''' </summary>
    Public Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = vbCrLf) As Boolean
        Dim state As Boolean
        Dim Send() As Byte

        Try
            If IpisOpen Then
                Send = System.Text.Encoding.ASCII.GetBytes(CommandString & Suffix)
                Sclient.Send(Send)
                state = True
            End If
        Catch ex As System.Exception
            If ex.GetType().Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            state = False
        End Try
        ' state stays False unless the send completed.
        Return state
    End Function


    Public Function SendQuery(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 100, Optional ByVal EOFChar As Char = vbCr, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim tRecv() As Byte
        Dim ctr As Integer
        Dim temp As Integer
        Dim tRata As Boolean = False
        Dim BuffStr As String = ""

        ' The buffer holds 102401 bytes (indices 0 to 102400), which bounds the size of one reply.
        ReDim tRecv(0 To 102400)
        ctr = 0


        Try
            If Me.SendCMD(Command) Then
                ' The reply may come in several segments: it is received until its last byte is
                ' the LF that ends it, or the link closes.
                temp = Sclient.ReceiveFrom(tRecv, clientport)
                Do While temp > 0 AndAlso tRecv(temp - 1) <> 10
                    ' Each segment is appended after the bytes already held. Once the buffer is
                    ' full the count requested is zero, Receive returns 0 and the loop stops.
                    ctr = Sclient.Receive(tRecv, temp, tRecv.Length - temp, SocketFlags.None)
                    If ctr = 0 Then Exit Do
                    temp = temp + ctr
                Loop
                BuffStr = System.Text.Encoding.ASCII.GetString(tRecv)
                ' The buffer is decoded whole, and Mid keeps the first temp-1 characters, dropping
                ' the final LF and the unused zero bytes. Example: a 9-byte reply "PPH,1.0"
                ' followed by CR and LF gives temp 9, and the result is the 8 characters up to and
                ' including the CR.
                BuffStr = Mid(Trim(BuffStr), 1, temp - 1)
                tRata = True
            Else
                tRata = False
            End If
        Catch ex As System.Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            tRata = False
            Throw ex
        End Try
        inString = BuffStr
        Return tRata
    End Function

    ''' <summary>
    ''' Sends Command and receives until EOFChar has come, so a long reply such as read:arr? arrives
    ''' whole; the reply keeps its EOFChar. Delay_mS and TimeOut_S do not affect this path: a receive
    ''' waits up to ReceiveTimeout, and errors are recorded and rethrown.
    ''' </summary>
    Public Function Send_Query(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 100, Optional ByVal EOFChar As Char = vbLf, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim tRecv(0 To 102400) As Byte
        Dim temp As Integer
        Dim BuffStr As New StringBuilder

        Try
            ' A failed send returns False at once; SendCMD has already recorded its error.
            If Not Me.SendCMD(Command) Then Return False
            Do
                temp = Sclient.Receive(tRecv)
                If temp = 0 Then Throw New System.Exception("Connection closed")
                BuffStr.Append(System.Text.Encoding.ASCII.GetString(tRecv, 0, temp))
            Loop Until InStr(BuffStr.ToString(BuffStr.Length - temp, temp), EOFChar, CompareMethod.Binary) > 0
        Catch ex As System.Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Throw ex
        End Try
        inString = BuffStr.ToString
        Return True
    End Function

    Public Function GetIDN() As String
        Dim tRDstr As String = ""

        If IpisOpen = False Then
            Throw New System.Exception("Serialport Closed")
        End If

        ' The reply comes through SendQuery, so its final LF is already removed.
        SendQuery("*IDN?", tRDstr, 100, vbCr, 1)

        GetIDN = tRDstr

    End Function

End Class
