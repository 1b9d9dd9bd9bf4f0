' Drives a PPH instrument over a serial link, mostly through a VISA message-based session. Connect
' opens the resource named by PortName and checks its *IDN? reply. bnisOpen is set by Connect and
' cleared by Disconnect, and it gates SendCMD and GetIDN. Send_Query instead disconnects the
' session and uses a raw SerialPort, so Connect must run again before any session call. Failures
' are appended to ErrMessage, and query failures are also rethrown.
Imports System.IO.Ports
Imports NationalInstruments.VisaNS

Public Class PPHCOM
    Inherits Control


    Public Declare Function timeGetTime Lib "winmm.dll" () As Integer

    Public Declare Function QueryPerformanceCounter Lib "Kernel32" (ByRef X As Long) As Short

    Public Declare Function QueryPerformanceFrequency Lib "Kernel32" (ByRef X As Long) As Short


    Public Structure ErrorMessage
        Public Message As String
        Public Sub Clear()
            Message = ""
        End Sub

    End Structure

    Private PerformFreq As Long
    Public mbSession As MessageBasedSession
    Private strPortName As String = "ASRL3::INSTR"
    Private IConnected As Boolean = False
    Private bnisOpen As Boolean = False
    Private ErrMessage As ErrorMessage
    Private Const DefaultSuffix As String = vbCr & vbLf


    Public ReadOnly Property IsOpen() As Boolean
        Get
            IsOpen = bnisOpen
        End Get
    End Property

    Public Property PortName() As String
        Get
            PortName = strPortName
        End Get
        Set(ByVal value As String)
            strPortName = value
        End Set
    End Property


    Public Function Connect() As Boolean
        Dim ctrCnt As Int32 = 0
        Dim tRetry As Boolean = False
        Dim idn As String = ""

        Do
            tRetry = False
            Try
                ' Open failures are shown in a message box and swallowed, leaving bnisOpen False.
                ' GetIDN below then throws "Serialport Closed" into the outer handler, which
                ' rethrows it.
                Try

                    mbSession = CType(ResourceManager.GetLocalManager().Open(strPortName), MessageBasedSession)
                    mbSession.Timeout = TimeOutMs
                    bnisOpen = True
                Catch ex As InvalidCastException
                    MsgBox(ex.ToString)
                Catch ex As System.Reflection.TargetInvocationException
                    System.Windows.Forms.MessageBox.Show(ex.ToString)
                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(ex.ToString)
                Finally
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                End Try
                idn = GetIDN()
                Delay(100)
            Catch ex As System.Exception
                ' Exceptions are matched by type name, so subclasses such as FileNotFoundException
                ' fall to the rethrow. UnauthorizedAccessException retries while ctrCnt is at most
                ' 10, which allows up to 11 attempts. IOException ends the loop with idn empty, so
                ' Connect returns False.
                ctrCnt += 1
                If ex.GetType().Name = "UnauthorizedAccessException" And ctrCnt <= 10 Then
                    tRetry = True
                ElseIf ex.GetType().Name = "IOException" Then
                Else
                    Throw ex
                End If
            End Try
        Loop While tRetry

        ' Any reply lacking "PPH" (case ignored) disposes the session, and so does an empty reply.
        If InStr(idn, "PPH", CompareMethod.Text) = 0 Then
            If bnisOpen Then
                mbSession.Dispose()
                bnisOpen = False
            End If
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Pauses 100 ms, then disposes the session and marks it closed.
    ''' </summary>
    Public Sub Disconnect()
        Try
            If bnisOpen Then
                Delay(100)
                mbSession.Dispose()
                bnisOpen = False
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Polls the performance counter every 10 ms, pumping messages with DoEvents, until Delay_mS ms
    ''' have passed; a zero or negative value returns at once. Example: at 10,000,000 counts per
    ''' second, a gap of 1,000,000 counts gives 1000*1,000,000/10,000,000 = 100 ms.
    ''' </summary>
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


    ''' <summary>
    ''' When the session is closed the Try ends without a Return, so the result is the default
    ''' False. Timeouts also give False, but they are not recorded.
    ''' </summary>
    Public Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = vbCrLf) As Boolean
        Try
            If Me.IsOpen() Then
                mbSession.Write(CommandString & Suffix)
                Return True
            End If
        Catch ex As System.Exception
            If ex.GetType().Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            Return False
        End Try
    End Function

    Public Function ReadByBytes(ByRef InByte() As Byte) As Boolean
        Try
            InByte = mbSession.ReadByteArray()
            If InByte.Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As TimeoutException
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        Catch ex As System.Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only for a non-empty reply. On error the message is recorded and the exception
    ''' rethrown, so inString keeps its old value.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 50, Optional ByVal EOFChar As Char = vbCr, Optional ByVal TimeOut_S As Integer = 1) As Boolean

        Dim tRata As Boolean = False
        Dim BuffStr As String = ""

        Try
            mbSession.Timeout = TimeOutMs
            mbSession.Write(Command & DefaultSuffix)
            BuffStr = mbSession.ReadString()
            If Len(BuffStr) > 0 Then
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

    Public Function Send_Query(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 50, Optional ByVal EOFChar As Char = vbCr, Optional ByVal TimeOut_S As Integer = 1) As Boolean
        Dim SerialPort As SerialPort
        ' Releases the VISA session; bnisOpen stays False afterwards.
        Disconnect()
        Dim tRata As Boolean
        Dim tStart As Long
        Dim tTimeOut As Boolean = False
        Dim BuffStr As String = ""


        SerialPort = New SerialPort
        SerialPort.PortName = strPortName
        SerialPort.BaudRate = 115200
        SerialPort.DataBits = 8
        SerialPort.StopBits = StopBits.One
        SerialPort.Parity = Parity.None
        SerialPort.Handshake = Handshake.None
        SerialPort.ReadBufferSize = 1024 * 1024
        Delay(Delay_mS)
        SerialPort.Open()


        tRata = False
        Try
            ' The limit is TimeOut_S times 7000 ms, so the default of 1 allows 7000 ms as measured
            ' by timeGetTime.
            TimeOut_S = TimeOut_S * 7000
            tStart = timeGetTime()

            If SerialPort.IsOpen Then
                SerialPort.Write(Command & DefaultSuffix)
                BuffStr = SerialPort.ReadExisting

                ' Reads until EOFChar appears or time runs out. The timeout flag is set inside the
                ' loop, so one more read is appended before the test ends it. The result is True
                ' whenever the port was open, whether the loop ended on EOFChar or on timeout.
                Do While (InStr(BuffStr, EOFChar, CompareMethod.Binary) > 0 Or tTimeOut) = False
                    If (timeGetTime() - tStart) >= TimeOut_S Then
                        tTimeOut = True
                    Else
                        tTimeOut = False
                    End If
                    BuffStr = BuffStr & SerialPort.ReadExisting()
                Loop
                BuffStr = BuffStr & SerialPort.ReadExisting
                tRata = True
                SerialPort.Close()
            Else
                tRata = False
            End If

        Catch ex As System.Exception
            ErrMessage.Message = ErrMessage.Message & ex.Message
            tRata = False
            SerialPort.Close()
            Throw ex
        End Try


        inString = BuffStr
        Return tRata
    End Function

    ''' <summary>
    ''' Throws when no session is open; otherwise returns the raw reply, which may be empty.
    ''' </summary>
    Public Function GetIDN() As String
        Dim tRDstr As String = ""

        If bnisOpen = False Then
            Throw New System.Exception("Serialport Closed")
        End If

        SendQuery("*IDN?", tRDstr, 50, vbCr, 1)

        GetIDN = tRDstr

    End Function

End Class
