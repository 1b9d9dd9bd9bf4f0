' Stand-in for the VISA COM library Ivi.Visa.Interop, which cannot be had here, and for the GPIB
' bus. It holds only the members PPHGPIB calls. The bus has one instrument: the supply at primary
' address PPH_GPIB_ADDRESS (16 unless set), reached over TCP at PPH_GPIB_HOST (127.0.0.1:1026
' unless set), which is where the supply's stand-in listens. Reads end at LF, kept in the reply.

Namespace Ivi.Visa.Interop

    Public Enum AccessMode
        NO_LOCK = 0
    End Enum

    Public Interface IMessage
        Sub Close()
    End Interface

    Public Class ResourceManagerClass
        ''' <summary>
        ''' Opens GPIB0::n::INSTR; any other resource, or an address with no instrument, throws.
        ''' </summary>
        Public Function Open(ByVal ResourceName As String, ByVal Mode As AccessMode, ByVal OpenTimeout As Integer, ByVal OptionString As String) As IMessage
            Dim Parts() As String = ResourceName.Split(New String() {"::"}, StringSplitOptions.None)
            Dim Address As String = If(Environment.GetEnvironmentVariable("PPH_GPIB_ADDRESS"), "16")
            If Parts.Length <> 3 OrElse Parts(0).ToUpper <> "GPIB0" OrElse Parts(2).ToUpper <> "INSTR" OrElse Val(Parts(1)) <> Val(Address) Then
                Throw New ArgumentException("VISA: resource not found: " & ResourceName)
            End If
            Dim Host() As String = If(Environment.GetEnvironmentVariable("PPH_GPIB_HOST"), "127.0.0.1:1026").Split(":"c)
            Dim Client As New TcpClient
            If Not Client.ConnectAsync(Host(0), CInt(Host(1))).Wait(OpenTimeout) Then
                Client.Close()
                Throw New TimeoutException("VISA: no answer from " & ResourceName)
            End If
            Return New GpibSession(Client)
        End Function
    End Class

    Public Class GpibSession
        Implements IMessage

        Friend Client As TcpClient

        Public Sub New(ByVal Client As TcpClient)
            Me.Client = Client
            Client.ReceiveTimeout = 10000
        End Sub

        Public Sub Close() Implements IMessage.Close
            Client.Close()
        End Sub
    End Class

    Public Class FormattedIO488Class
        Public Property IO() As IMessage

        ''' <summary>
        ''' Sends the text; the message always ends, whatever flushAndEND says.
        ''' </summary>
        Public Sub WriteString(ByVal data As String, Optional ByVal flushAndEND As Boolean = True)
            Dim Bytes() As Byte = Encoding.ASCII.GetBytes(data)
            CType(IO, GpibSession).Client.GetStream().Write(Bytes, 0, Bytes.Length)
        End Sub

        ''' <summary>
        ''' Reads up to and with the LF.
        ''' </summary>
        Public Function ReadString() As String
            Dim Stream As NetworkStream = CType(IO, GpibSession).Client.GetStream()
            Dim Reply As New StringBuilder
            Dim B As Integer
            Do
                B = Stream.ReadByte()
                If B < 0 Then Throw New System.IO.EndOfStreamException("VISA: the instrument closed the link")
                Reply.Append(ChrW(B))
            Loop Until B = 10
            Return Reply.ToString
        End Function
    End Class

End Namespace
