' Stand-in for NI-VISA's NationalInstruments.VisaNS, which cannot be had here. It holds only the
' members PPHCOM calls: a message-based session on the serial port named in Open, 115200 8N1,
' done with System.IO.Ports. Reads end at LF (kept in the reply) or after Timeout ms.
Imports System.IO.Ports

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
            Port.NewLine = vbLf
            Port.Open()
            Timeout = 2000
        End Sub

        ''' <summary>
        ''' Milliseconds a read or write may take.
        ''' </summary>
        Public Property Timeout() As Integer
            Get
                Return Port.ReadTimeout
            End Get
            Set(ByVal value As Integer)
                Port.ReadTimeout = value
                Port.WriteTimeout = value
            End Set
        End Property

        Public Sub Write(ByVal data As String)
            Port.Write(data)
        End Sub

        ''' <summary>
        ''' Reads up to and with the LF; throws TimeoutException when none comes in time.
        ''' </summary>
        Public Function ReadString() As String
            Return Port.ReadTo(vbLf) & vbLf
        End Function

        Public Function ReadByteArray() As Byte()
            Return System.Text.Encoding.ASCII.GetBytes(ReadString())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Port.Close()
        End Sub
    End Class

End Namespace
