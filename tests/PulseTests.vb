''' <summary>
''' Drives the pulse-current and long-integration controls and checks what reaches the device
''' through Setting and Received. Where a reading is needed, the device is first given output on at
''' 1 A and 5 V, and the reading label, the PD sample array or form fields read through Field are
''' checked after the form's handlers run. Where a selection or value must be a change, the control
''' is first set to another item or value. The 60 Hz test changes the device's line frequency and
''' restores it in Finally, because the integration-time steps depend on it.
''' </summary>
Public Class PulseTests
    Inherits ProgramTest

    Public Sub New(ByVal App As ProgramFixture)
        MyBase.New(App)
        Fresh()
    End Sub

    <Fact>
    Public Sub PulseSetting_EachControlReachesTheSupplyAndPulseShowsTheReading()
        App.Device.Answer("OUTP ON")
        App.Device.Answer("sour:curr 1")
        App.Device.Answer("sour:volt 5")
        Ui(Sub()
               Main.cobType.SelectedItem = "PCURrent"
               Assert.Equal("Mode :", Main.LabelPulseMode.Text)
               Main.cobPulseMode.SelectedItem = "LOW"
               Main.NumPulseintTime.Value = 1234
               Main.NumPulseDelay.Value = 0.005D
               Main.NumPulseLevel.Value = 0.2D
               Main.NumPulseAver.Value = 10
               ' Unchecking then checking makes the check a change, which sends the auto command
               ' and disables the manual time.
               Main.CheckBoxAuto.Checked = False
               Main.CheckBoxAuto.Checked = True
               Assert.False(Main.NumPulseintTime.Enabled)
           End Sub)
        ' The typed 1234 µs is kept as 1233 µs and sent in seconds as 0.001233, under TIME:LOW
        ' because LOW mode is selected.
        Assert.Equal({"PCURrent", "LOW", "0.001233", "0.005", "0.2", "10"},
                     {"SENS:FUNC", "SENS:PCUR:MODE", "SENS:PCUR:TIME:LOW", "SENS:PCUR:SYNC:DELAY", "SENS:PCUR:SYNC:TLEVEL", "SENS:PCUR:AVER"}.Select(AddressOf Setting))
        ' The polled meas:pcur? queries are skipped, so the last other command is the one the auto
        ' checkbox sent.
        Assert.Equal("SENS:PCUR:TIME:AUTO", Received.Last(Function(L) L <> "meas:pcur?"))
        ' Timer2 shows meas:pcur? in the PULSE box: in LOW the current between bursts, a tenth
        ' of 5 V / 10 ohm, then of 3 V.
        Pause(1200)
        Ui(Sub() Assert.Equal("0.0500 A", Main.LabelSourceDVM.Text))
        App.Device.Answer("sour:volt 3")
        Pause(1200)
        Ui(Sub()
               Assert.Equal("0.0300 A", Main.LabelSourceDVM.Text)
               Main.cobType.SelectedItem = "V AND I"
           End Sub)
    End Sub

    <Theory>
    <InlineData(1234, 1233)>
    <InlineData(1270, 1266)>
    <InlineData(1210, 1200)>
    <InlineData(1266, 1266)>
    Public Sub PulseIntTime_SnapsToHundredsThirtyThreeOrSixtySix(ByVal Typed As Decimal, ByVal Kept As Decimal)
        Ui(Sub()
               Main.cobType.SelectedItem = "PCURrent"
               Main.NumPulseintTime.Value = Typed
               ' Values drop to 66, 33 or 00 within their hundred: 1234 to 1233, 1270 to 1266,
               ' 1210 to 1200, while 1266 stays.
               Assert.Equal(Kept, Main.NumPulseintTime.Value)
           End Sub)
        ' The kept value goes out in seconds, e.g. 1266 as 0.001266, here under TIME:HIGH since
        ' the test selects no mode.
        Assert.Equal(CStr(Kept / 1000000), Setting("SENS:PCUR:TIME:HIGH"))
    End Sub

    <Theory>
    <InlineData("LAN", "127.0.0.1")>
    <InlineData("USB", ProgramFixture.SerialLink)>
    <InlineData("GPIB", "16")>
    Public Sub PulseWaveform_DataLoadReadsAndPlotsTheSamples(ByVal Kind As String, ByVal Address As String)
        ' The same load is run over LAN, USB and GPIB links.
        Connect(Kind, Address)
        App.Device.Answer("sour:curr 1")
        App.Device.Answer("sour:volt 5")
        Ui(Sub()
               Main.cobType.SelectedItem = "PCURrent"
               ' Setting 1 then 7 makes 7 a change, so the averaging count is sent.
               Main.NumPulseAver.Value = 1
               Main.NumPulseAver.Value = 7
               Main.ButtonDataload.PerformClick()
               Assert.Equal("Success !", Main.ToolStripStatusLabel.Text)
               Assert.True(Main.cobTimediv.Enabled)
           End Sub)
        Assert.Empty(Messages)
        ' The stand-in's burst draws 5 V / 10 ohm, the time between a tenth of that.
        Assert.Equal(5000, PPH1503.Module1.PD.Length)
        Assert.Equal(0.5F, PPH1503.Module1.PD(0))
        Assert.Equal(0.05F, PPH1503.Module1.PD(100))
        Assert.Equal(0.5F, PPH1503.Module1.PD(4999))
        Assert.Equal("7", Setting("SENS:PCUR:AVER"))
        Assert.Equal("ON", Setting("OUTP"))
    End Sub

    <Theory>
    <InlineData("33us/div", 10, 50, 509, 33, "us")>
    <InlineData("100us/div", 30, 16.666666, 175, 100, "us")>
    <InlineData("1ms/div", 300, 1.6666666, 25, 1, "ms")>
    <InlineData("Auto", 5000, 0.1, 9, 16.7, "ms")>
    Public Sub TimeDiv_SetsTheZoomAndRedraws(ByVal Item As String, ByVal Nzoom As Integer, ByVal Zoomin As Single, ByVal Maximum As Integer, ByVal TimeDiv As Single, ByVal Tms As String)
        Ui(Sub()
               Main.cobType.SelectedItem = "PCURrent"
               ' 200us/div first makes the tested item a change.
               Main.cobTimediv.SelectedItem = "200us/div"
               Main.cobTimediv.SelectedItem = Item
               ' In every case Nzoom times Zoomin is 500, e.g. 30 × 16.67 at 100us/div; Auto spans
               ' all 5000 samples at 0.1 each, with 16.7 ms per division.
               Assert.Equal(Nzoom, Field("Nzoom"))
               Assert.Equal(Zoomin, CSng(Field("Zoomin")), 4)
               Assert.Equal(Maximum, Main.HScrollBar1.Maximum)
               Assert.Equal(TimeDiv, CSng(Field("TimeDiv")), 4)
               Assert.Equal(Tms, Field("Tms"))
               Assert.Equal("OK", Main.ToolStripStatusLabel.Text)
               ' Page 3 starts 3 pages of samples in, labelled 30 divisions in.
               Main.HScrollBar1.Value = 3
               Raise("HScrollBar1_Scroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 3))
               Assert.Equal(3 * Nzoom, Field("Hvalue"))
               ' One scroll step moves Nzoom samples and 10 divisions, so at 100us/div page 3
               ' starts at sample 90, labelled 3000 us.
               Assert.Equal(30 * TimeDiv, CSng(Field("Szoom")), 3)
           End Sub)
    End Sub

    <Theory>
    <InlineData("100mA/div", 100, 19, 4, 600)>
    <InlineData("Auto", 1000, 9, 0, 0)>
    Public Sub CurrDiv_SetsTheScaleAndTheScrollBarOffsets(ByVal Item As String, ByVal CurrDiv As Single, ByVal Maximum As Integer, ByVal Position As Integer, ByVal Bottom As Single)
        Ui(Sub()
               Main.cobType.SelectedItem = "PCURrent"
               ' 10mA/div first makes the tested item a change.
               Main.cobCurrdiv.SelectedItem = "10mA/div"
               Main.cobCurrdiv.SelectedItem = Item
               Assert.Equal(CurrDiv, Field("CurrDiv"))
               Assert.Equal(Maximum, Main.VScrollBar1.Maximum)
               ' Four steps below the top of 100mA/div, the view's bottom edge is six divisions up.
               Main.VScrollBar1.Value = Position
               Raise("VScrollBar1_Scroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, Position))
               ' Auto uses 1000 per division with 9 scroll steps, and position 0 puts the bottom
               ' at 0.
               Assert.Equal(Bottom, Field("Vvalue"))
               Assert.Equal("OK", Main.ToolStripStatusLabel.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub LongIntegration_SettingsReachTheSupplyAndReloadShowsTheReading()
        App.Device.Answer("OUTP ON")
        App.Device.Answer("sour:curr 1")
        App.Device.Answer("sour:volt 5")
        Ui(Sub()
               Main.cobType.SelectedItem = "LINTegration"
               ' With the line at 50 Hz, as the 60 Hz test leaves it, integration times run from
               ' 0.84 s in 0.02 s steps.
               Assert.Equal(0.84D, Main.NumPulseintTime.Minimum)
               Assert.Equal(0.02D, Main.NumPulseintTime.Increment)
               Assert.True(Main.ButtonReload.Visible)
               Main.cobPulseMode.SelectedItem = "Falling"
               Main.NumPulseintTime.Value = 0.9D
               Main.NumPulseDelay.Value = 5
               Main.NumPulseLevel.Value = 0.3D
               ' The 5 s timeout is kept in milliseconds, 5 × 1000.
               Assert.Equal(5000, PPH1503.Module1.TimeOutMs)
               ' Reload reads the mean once: (0.5 × 577 + 0.05 × 4038) / 4615 ≈ 0.10626 A, shown
               ' as 0.1063.
               Main.ButtonReload.PerformClick()
               ' The mean of 0.5 A bursts over 577 of 4615 us and 0.05 A between.
               Assert.Equal("0.1063 A", Main.LabelSourceDVM.Text)
               ' Checking auto last sends LINT:TIME:AUTO after the manual settings, which the
               ' Contains check below finds.
               Main.CheckBoxAuto.Checked = True
           End Sub)
        Assert.Equal({"LINTegration", "Falling", "0.9", "5", "0.3"},
                     {"SENS:FUNC", "SENS:LINT:TEDG", "SENS:LINT:TIME", "SENS:LINT:TIMEOUT", "SENS:LINT:TLEVEL"}.Select(AddressOf Setting))
        Assert.Contains("SENS:LINT:TIME:AUTO", Received)
    End Sub

    <Fact>
    Public Sub LongIntegration_At60HzStepsBy17msAndDropsATrailing7()
        ' The device reports a 60 Hz line; Finally puts back 50 so later tests get the 50 Hz
        ' steps.
        App.Device.Lfr = 60
        Try
            Ui(Sub()
                   Main.cobType.SelectedItem = "LINTegration"
                   Assert.Equal(0.85D, Main.NumPulseintTime.Minimum)
                   Assert.Equal(0.017D, Main.NumPulseintTime.Increment)
                   Main.NumPulseintTime.Value = 0.867D
                   ' The typed 0.867 is kept as 0.866, and that is the value the device receives.
                   Assert.Equal(0.866D, Main.NumPulseintTime.Value)
               End Sub)
        Finally
            App.Device.Lfr = 50
        End Try
        Assert.Equal("0.866", Setting("SENS:LINT:TIME"))
    End Sub
End Class
