''' <summary>
''' Drives an instrument on GPIB board 0 through the IVI VISA COM interop. Connect builds the
''' resource name "GPIB0::&lt;PortName&gt;::INSTR", opens it into a formatted IO object and accepts
''' the device only when its *IDN? reply contains "1503". bnisOpen records the result, and
''' Disconnect closes the IO. Writes go through WriteString and replies through ReadString on that
''' same object, so a successful Connect must come first. Caught errors are appended to ErrMessage,
''' and query errors are rethrown as well.
''' </summary>
Public Class PPHGPIB
    Inherits Control

    Public Declare Function timeGetTime Lib "winmm.dll" () As Integer

    Public Declare Function QueryPerformanceCounter Lib "Kernel32" (ByRef X As Long) As Short

    Public Declare Function QueryPerformanceFrequency Lib "Kernel32" (ByRef X As Long) As Short

    Private PerformFreq As Long
    Private IConnected As Boolean = False
    Private bnisOpen As Boolean = False
    ''' <summary>
    ''' Connect places this text between "GPIB0::" and "::INSTR", so it holds the device's bus
    ''' address (default 10).
    ''' </summary>
    Private strPortName As String = "10"
    Private PriAddress As Integer = 10
    Public rm As Ivi.Visa.Interop.ResourceManagerClass
    Public mbSession As Ivi.Visa.Interop.FormattedIO488Class
    Public BoardNo As Integer = 0
    Private ErrMessage As ErrorMessage
    Private WriteCompleted As Boolean = False
    Private asyncHandle As IAsyncResult
    Private Const DefaultSuffix As String = vbCr & vbLf

    Public Structure ErrorMessage
        Public Message As String
        Public Sub Clear()
            Message = ""
        End Sub

    End Structure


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

    Public Property PrimaryAddress() As Integer
        Get
            PrimaryAddress = PriAddress
        End Get
        Set(ByVal value As Integer)
            PriAddress = value
        End Set
    End Property

    Public Function Connect() As Boolean

        Dim ctrCnt As Int32 = 0
        Dim tRetry As Boolean = False
        Dim idn As String = ""

        Do
            tRetry = False
            Try
                Try

                    rm = New Ivi.Visa.Interop.ResourceManagerClass()

                    mbSession = New Ivi.Visa.Interop.FormattedIO488Class()

                    ' The open uses no lock and a 2000 ms open timeout. Casting to IMessage lets
                    ' the formatted IO object write and read strings on the session.
                    mbSession.IO = CType(rm.Open("GPIB0::" & strPortName & "::INSTR", Ivi.Visa.Interop.AccessMode.NO_LOCK, 2000, ""), Ivi.Visa.Interop.IMessage)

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
                ' If the open above failed, its error was shown and swallowed, so GetIDN throws
                ' "Port Closed" and the handler below rethrows it.
                idn = GetIDN()
                Delay(100)
            Catch ex As System.Exception
                ' Exceptions are matched by type name. UnauthorizedAccessException retries only
                ' while ctrCnt is at most 1, so there are at most two attempts. IOException leaves
                ' idn empty, so Connect returns False. Anything else closes an open IO and is
                ' rethrown.
                ctrCnt += 1
                If ex.GetType().Name = "UnauthorizedAccessException" And ctrCnt <= 1 Then
                    tRetry = True
                ElseIf ex.GetType().Name = "IOException" Then
                Else
                    If bnisOpen Then mbSession.IO.Close()
                    bnisOpen = False
                    Throw ex
                End If
            End Try
        Loop While tRetry

        ' A reply without "1503" (case ignored) closes the IO and returns False.
        If InStr(idn, "1503", CompareMethod.Text) = 0 Then
            If bnisOpen Then mbSession.IO.Close()
            bnisOpen = False
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Closes the IO after a 100 ms pause and marks it closed.
    ''' </summary>
    Public Sub Disconnect()
        Try
            If bnisOpen Then
                Delay(100)
                mbSession.IO.Close()
                bnisOpen = False
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Waits in 10 ms sleeps with DoEvents until 1000*(end-start)/frequency reaches Delay_mS. For
    ''' example, 500,000 counts at 5,000,000 per second is 100 ms.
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
    ''' The True argument to WriteString flushes the buffer and sends END with the last byte. There
    ''' is no IsOpen test here, so a missing session raises an exception that is recorded and gives
    ''' False.
    ''' </summary>
    Public Function SendCMD(ByVal CommandString As String, Optional ByVal Suffix As String = vbCrLf) As Boolean
        Try
            mbSession.WriteString(CommandString & Suffix, True)
            Return True
        Catch ex As System.Exception
            If ex.GetType().Name <> "TimeoutException" Then
                ErrMessage.Message = ErrMessage.Message & ex.Message
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marks WriteCompleted when an asynchronous write reports back. If AsyncState cannot be
    ''' converted to an integer, CInt throws, the flag stays False and the message is shown.
    ''' </summary>
    Private Sub OnWriteComplete(ByVal result As System.IAsyncResult)
        Dim asyncState As String
        Try
            asyncState = CInt(result.AsyncState).ToString
            WriteCompleted = True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Function ReadByBytes(ByRef InByte() As Byte) As Boolean
        Dim nByte As Integer
        Try
            ReDim InByte(0 To nByte - 1)
            If InByte Is Nothing Then
                Return False
            Else
                Return True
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
    ''' Byte overload: its result is whatever ReadByBytes returns.
    ''' </summary>
    Public Function ReadIncomBytes(ByRef InByte() As Byte) As Boolean
        Dim tStatus As Boolean = False
        tStatus = ReadByBytes(InByte)
        Return tStatus
    End Function

    ''' <summary>
    ''' String overload: reads one reply and returns True only if it is non-empty. inString is
    ''' cleared first, so it is empty after any failure. Errors are recorded but not rethrown.
    ''' </summary>
    Public Function ReadIncomBytes(ByRef inString As String) As Boolean

        Try
            inString = ""
            inString = mbSession.ReadString()
            If Len(inString) = 0 Then
                Return False
            Else
                Return True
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
    ''' Writes Command with CR LF and reads one string reply. It returns True only for a non-empty
    ''' reply, and errors are recorded and rethrown, leaving inString unchanged.
    ''' </summary>
    Public Function Send_Query(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 10, Optional ByVal EOFChar As Char = vbCr, Optional ByVal TimeOut_S As Integer = 1) As Boolean

        Dim tRata As Boolean = False
        Dim tStart As Long = 0
        Dim tTimeOut As Boolean = False
        Dim BuffStr As String = ""


        Try
            TimeOut_S = TimeOut_S * 7000
            tStart = timeGetTime()
            mbSession.WriteString(Command & DefaultSuffix, True)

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

    ''' <summary>
    ''' Performs the same write-then-read exchange as Send_Query; GetIDN relies on it.
    ''' </summary>
    Public Function SendQuery(ByVal Command As String, ByRef inString As String, Optional ByVal Delay_mS As Long = 10, Optional ByVal EOFChar As Char = vbCr, Optional ByVal TimeOut_S As Integer = 1) As Boolean

        Dim tRata As Boolean = False
        Dim BuffStr As String = ""
        Try
            mbSession.WriteString(Command & DefaultSuffix, True)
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

    Public Function GetIDN() As String
        Dim tRDstr As String = ""

        ' Throws before any IO when Connect has not succeeded.
        If bnisOpen = False Then
            Throw New System.Exception("Port Closed")
        End If

        SendQuery("*IDN?", tRDstr, 10, vbCr, 1)

        GetIDN = tRDstr

    End Function

End Class
