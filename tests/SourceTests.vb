Public Class SourceTests
    Inherits ProgramTest

    Public Sub New(ByVal App As ProgramFixture)
        MyBase.New(App)
        Fresh()
    End Sub

    <Fact>
    Public Sub Source_SendsSetpointsAndShowsTheReadBack()
        Ui(Sub()
               Main.NumCurr.Value = 1
               Main.NumVolt.Value = 5
           End Sub)
        Assert.Contains("sour:curr 1", Received())
        Assert.Contains("sour:volt 5", Received())
        ' Each setpoint is followed by a voltage query, so meas:volt? comes last; with the output
        ' off it reads 0.
        Assert.Equal("meas:volt?", Received().Last)
        Ui(Sub() Assert.Equal("0.000 V", Main.LabelSourceVolt.Text))
    End Sub

    <Theory>
    <InlineData(1, 20, 1, 15.2)>
    <InlineData(4, 12, 4, 9.2)>
    <InlineData(6, 5, 5.2, 5)>
    <InlineData(4, 12, 3.2, 12)>
    Public Sub Source_KeepsTheEnvelope(ByVal Curr As Decimal, ByVal Volt As Decimal, ByVal WantCurr As Decimal, ByVal WantVolt As Decimal)
        ' The third case sets the current after the voltage, the others before it.
        Ui(Sub()
               ' Voltage is zeroed first, so a voltage left from before cannot clip the current.
               Main.NumVolt.Value = 0
               ' Cases wanting 5.2 A or 3.2 A set the voltage first, so the current is the value
               ' that gets clipped.
               If WantCurr = 5.2D Or WantCurr = 3.2D Then
                   Main.NumVolt.Value = Volt
                   Main.NumCurr.Value = Curr
               Else
                   Main.NumCurr.Value = Curr
                   Main.NumVolt.Value = Volt
               End If
               ' Limits seen: 1 A allows 15.2 V, 4 A allows 9.2 V, 5 V allows 5.2 A and 12 V
               ' allows 3.2 A.
               Assert.Equal(WantCurr, Main.NumCurr.Value)
               Assert.Equal(WantVolt, Main.NumVolt.Value)
           End Sub)
        ' The device holds the clipped values, not the typed ones.
        Assert.Equal(WantVolt, CDec(Setting("VOLT")))
        Assert.Equal(WantCurr, CDec(Setting("CURR")))
    End Sub

    <Fact>
    Public Sub Output_SwitchesOnWithPolledReadingsAndOffWithResetReadouts()
        Ui(Sub()
               Main.NumCurr.Value = 1
               Main.NumVolt.Value = 5
               Main.ButtonOutput.PerformClick()
               Assert.Equal("ON", Main.LabelOutput.Text)
           End Sub)
        Assert.Equal("ON", Setting("OUTP"))
        ' The pause lets Timer1 poll; 5 V reads back 0.5 A, and 3 V later reads 0.3 A.
        Pause(1200)
        Ui(Sub()
               Assert.Equal("5.000 V", Main.LabelSourceVolt.Text)
               Assert.Equal("0.5000 A", Main.LabelSourceCurr.Text)
               Main.NumVolt.Value = 3
           End Sub)
        Pause(1200)
        Ui(Sub()
               Assert.Equal("3.000 V", Main.LabelSourceVolt.Text)
               Assert.Equal("0.3000 A", Main.LabelSourceCurr.Text)
               Main.ButtonOutput.PerformClick()
               Assert.Equal("OFF", Main.LabelOutput.Text)
               ' Switching off stops the polling and resets the labels to padded zero strings.
               Assert.False(Main.Timer1.Enabled)
               Assert.Equal("0.000   V", Main.LabelSourceVolt.Text)
               Assert.Equal("0.0000  A", Main.LabelSourceCurr.Text)
           End Sub)
        Assert.Equal("OFF", Setting("OUTP"))
    End Sub

    <Fact>
    Public Sub ConfigureMeasurement_TypeAndRangeReachTheSupply()
        Ui(Sub()
               Main.cobType.SelectedItem = "PCURrent"
               Assert.True(Main.GroupBoxPulse.Visible)
               Assert.False(Main.GroupBoxVandI.Visible)
               Main.cobType.SelectedItem = "V AND I"
               Assert.True(Main.GroupBoxVandI.Visible)
               Main.cobRang.SelectedItem = "5mA"
           End Sub)
        Assert.Equal({"sens:func PCURrent", "sens:func volt", "sens:curr:rang min"}, Received().Where(Function(L) L.StartsWith("sens:func ") Or L.StartsWith("sens:curr:rang")))
        Assert.Equal("VOLTage", Setting("SENS:FUNC"))
        Assert.Equal("OFF", Setting("SENS:CURR:RANG:AUTO"))
        App.Device.Answer("OUTP ON")
        App.Device.Answer("sour:curr 1")
        App.Device.Answer("sour:volt 0.02")
        Ui(Sub()
               ' ReadNrc shows small currents in mA: the 0.002 A the device gives at 0.02 V
               ' appears as 2.0000mA.
               Main.ReadNrc()
               Assert.Equal("2.0000mA", Main.LabelSourceCurr.Text)
               Main.cobRang.SelectedItem = "Auto"
           End Sub)
        Assert.Equal("ON", Setting("SENS:CURR:RANG:AUTO"))
    End Sub

    <Fact>
    Public Sub VandISetting_EachControlReachesTheSupplyAndRecallReadsBack()
        Ui(Sub()
               Main.NumintRate.Value = 5
               Main.cobLimMode.SelectedItem = "TRIP"
               Main.cobPowOnSetup.SelectedItem = "SAV3"
               Main.cobRelaycon.SelectedItem = "ONE"
               Main.CheckBoxOVP.Checked = True
               ' Checking OVP offers 15 V as the level before any is typed.
               Assert.Equal(15D, Main.numOVP.Value)
               Main.numOVP.Value = 12.5D
           End Sub)
        Assert.Equal({"5", "TRIP", "SAV3", "ONE", "ON", "12.5"},
                     {"SENS:NPLC", "CURR:TYPE", "SYST:POS", "OUTP:REL", "OUTP:OVP:STAT", "OUTP:OVP"}.Select(AddressOf Setting))
        ' 7 V gives the recall a value to reset.
        Ui(Sub() Main.NumVolt.Value = 7)
        Ui(Sub()
               ' Recalling RST sends *rcl 0 and resets the controls to 0 V and 0.1 A.
               Main.cobRecallSetup.SelectedItem = "RST"
               Assert.Equal(0D, Main.NumVolt.Value)
               Assert.Equal(0.1D, Main.NumCurr.Value)
               Main.CheckBoxOVP.Checked = False
               Assert.False(Main.numOVP.Enabled)
           End Sub)
        Assert.Contains("*rcl 0", Received())
        Assert.Equal("OFF", Setting("OUTP:OVP:STAT"))
    End Sub

    <Fact>
    Public Sub Dvm_ShowsTheMeterAndFollowsIt()
        App.Device.Answer("OUTP ON")
        App.Device.Answer("sour:curr 1")
        App.Device.Answer("sour:volt 4")
        Ui(Sub()
               Main.cobType.SelectedItem = "DVMeter"
               ' Selecting DVMeter shows the meter at once and starts Timer2 for later readings.
               Assert.Equal("4.000  v", Main.LabelSourceDVM.Text)
               Assert.True(Main.Timer2.Enabled)
           End Sub)
        App.Device.Answer("sour:volt 6")
        Pause(1200)
        Ui(Sub() Assert.Equal("6.000  v", Main.LabelSourceDVM.Text))
        Ui(Sub() Main.cobType.SelectedItem = "V AND I")
    End Sub

    <Theory>
    <InlineData("OFF", "MAX", "5A")>
    <InlineData("OFF", "MIN", "5mA")>
    <InlineData("ON", "MIN", "Auto")>
    Public Sub ReadCurrRang_ParsesTheReplies(ByVal Auto As String, ByVal Range As String, ByVal Shown As String)
        App.Device.Answer("sens:curr:rang " & Range)
        App.Device.Answer("sens:curr:rang:auto " & Auto)
        Ui(Sub()
               ' Auto ON shows as Auto whatever the range reply; with auto OFF, MAX shows 5A and
               ' MIN shows 5mA.
               Main.ReadCurrRang()
               Assert.Equal(Shown, Main.cobRang.Text)
           End Sub)
    End Sub

    <Theory>
    <InlineData("curr", "V AND I")>
    <InlineData("dvm", "DVMeter")>
    <InlineData("lint", "LINTegration")>
    Public Sub ReadCurrType_ParsesTheReplies(ByVal Func As String, ByVal Shown As String)
        App.Device.Answer("sens:func " & Func)
        ' ReadCurrType sets cobType from the reply, and that change must not reach the device.
        IsSendOKOff(Sub()
                        Main.ReadCurrType()
                        Assert.Equal(Shown, Main.cobType.Text)
                    End Sub)
    End Sub

    <Theory>
    <InlineData("ON", "ON")>
    <InlineData("OFF", "OFF")>
    Public Sub ReadOUTP_ParsesTheReplies(ByVal Outp As String, ByVal Shown As String)
        App.Device.Answer("OUTP " & Outp)
        Ui(Sub()
               Main.ReadOUTP()
               Assert.Equal(Shown, Main.LabelOutput.Text)
           End Sub)
    End Sub

    ''' <summary>Runs Action with IsSendOK False, so the controls it sets send nothing.</summary>
    Private Sub IsSendOKOff(ByVal Action As Action)
        Ui(Sub()
               PPH1503.Module1.IsSendOK = False
               Try
                   Action()
               Finally
                   ' Finally sets True even when an assert inside fails, so later tests still
                   ' send; it does not restore an earlier False.
                   PPH1503.Module1.IsSendOK = True
               End Try
           End Sub)
    End Sub
End Class
