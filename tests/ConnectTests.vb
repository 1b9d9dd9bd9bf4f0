Public Class ConnectTests
    Inherits ProgramTest

    Public Sub New(ByVal App As ProgramFixture)
        MyBase.New(App)
    End Sub

    ''' <summary>Sets the supply's stand-in, connects, and checks the window shows its settings.</summary>
    Private Sub ConnectAndRead(ByVal Kind As String, ByVal Address As String, ByVal Volt As Decimal)
        App.Device.Answer("*rcl 0")
        App.Device.Answer("sour:volt " & Volt)
        ' The reset value is 1, so NumintRate showing 2 below proves the rate was read from the
        ' supply.
        App.Device.Answer("sens:nplc 2")
        Connect(Kind, Address)
        Ui(Sub()
               Assert.Equal("PPH-1530(" & Address & ")", Main.Text)
               Assert.Equal("Connect Successful !", Main.ToolStripStatusLabel.Text)
               Assert.True(Main.ButtonOutput.Enabled)
               Assert.True(Main.NumVolt.Enabled)
               Assert.Equal(Volt, Main.NumVolt.Value)
               Assert.Equal(2D, Main.NumintRate.Value)
           End Sub)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>Over the slow link each reply's LF comes in a segment of its own.</summary>
    <Theory>
    <InlineData("127.0.0.1")>
    <InlineData(SlowLink.Address)>
    Public Sub Connect_Lan_ShowsTheSupplysSettings(ByVal Address As String)
        ConnectAndRead("LAN", Address, 4.5D)
    End Sub

    <Fact>
    Public Sub Connect_Usb_ShowsTheSupplysSettings()
        ConnectAndRead("USB", ProgramFixture.SerialLink, 3.25D)
    End Sub

    <Fact>
    Public Sub Connect_Gpib_ShowsTheSupplysSettings()
        ConnectAndRead("GPIB", "16", 2.5D)
    End Sub

    ''' <summary>Connecting again closes the link in use, which then says so when asked.</summary>
    <Theory>
    <InlineData("LAN", "127.0.0.1", "Serialport Closed")>
    <InlineData("USB", ProgramFixture.SerialLink, "Serialport Closed")>
    <InlineData("GPIB", "16", "Port Closed")>
    Public Sub Connect_AgainClosesTheLinkInUse(ByVal Kind As String, ByVal Address As String, ByVal Closed As String)
        Connect(Kind, Address)
        ' Held as Object so that GetIDN is called late-bound on the replaced link after the second
        ' Connect.
        Dim Old As Object = PPH
        Connect(Kind, Address)
        Assert.Empty(Messages)
        Assert.Equal(Closed, Assert.ThrowsAny(Of Exception)(Sub() Old.GetIDN()).Message)
    End Sub

    <Fact>
    Public Sub Connect_WrongAddressFailsWithItsMessage_ThenTheRightOneConnects()
        Connect("LAN", "127.0.0.2", "127.0.0.1")
        Assert.Contains("SocketException", Assert.Single(Messages))
        Connect("GPIB", "5", "16")
        ' Messages is cleared when each Ui call begins, so both boxes come from this GPIB Connect.
        Assert.Equal(2, Messages.Count)
        Assert.Contains("Port Closed", Messages(1))
        Ui(Sub() Assert.Equal("PPH-1530(16)", Main.Text))
    End Sub
End Class
