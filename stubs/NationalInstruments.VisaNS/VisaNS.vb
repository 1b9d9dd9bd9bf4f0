' Stand-in for NI-VISA's NationalInstruments.VisaNS, which cannot be had here. It holds only the
' members PPHCOM calls: a message-based session on the serial port named in Open, 115200 8N1,
' done with System.IO.Ports. Reads end at LF (kept in the reply) or after Timeout ms; they look for
' what has come, since Mono's serial reads do not wait on the serial wire (stubs/pty.config).

Namespace NationalInstruments.VisaNS

    Public Class ResourceManager
        Public Shared Function GetLocalManager() As ResourceManager
            Return New ResourceManager
        End Function

        ''' <summary>
        ''' Opens the serial port of that name; a port that cannot be opened throws.
        ''' </summary>
        Public Function Open(ByVal resourceName As String) As Object
            Return New MessageBasedSession(resourceName)
        End Function
    End Class

    Public Class MessageBasedSession
        Implements IDisposable

        Private Port As SerialPort

        Public Sub New(ByVal PortName As String)
            Port = New SerialPort(PortName, 115200, Parity.None, 8, StopBits.One)
            Port.Handshake = Handshake.None
            Port.Open()
        End Sub

        ''' <summary>
        ''' Milliseconds a read may wait.
        ''' </summary>
        Public Property Timeout() As Integer = 2000

        Public Sub Write(ByVal data As String)
            Port.Write(data)
        End Sub

        ''' <summary>
        ''' Reads up to and with the LF; throws TimeoutException when none comes in time.
        ''' </summary>
        Public Function ReadString() As String
            Dim Reply As String = ""
            Dim Deadline As DateTime = DateTime.Now.AddMilliseconds(Timeout)
            Do Until Reply.EndsWith(vbLf)
                If Port.BytesToRead > 0 Then
                    Reply &= Port.ReadExisting()
                ElseIf DateTime.Now > Deadline Then
                    Throw New TimeoutException("VISA: no reply within " & Timeout & " ms")
                Else
                    System.Threading.Thread.Sleep(1)
                End If
            Loop
            Return Reply
        End Function

        Public Function ReadByteArray() As Byte()
            Return System.Text.Encoding.ASCII.GetBytes(ReadString())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Port.Close()
        End Sub
    End Class

End Namespace
