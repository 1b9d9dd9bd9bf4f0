''' <summary>
''' Tests the real-time current page, opened from its menu after the device is given output on at 1
''' A and 5 V, which reads back as 0.5 A. Settings drives the SettingForm dialog, and a run then
''' fills RealCurr and RealCount and sets ZoomOK. Runs are checked through the drawn plots, the data
''' dialog and a saved CSV. Other tests set the shared RealTestTime, RealCycleTime, LeftX and RightX
''' directly, then check how the Setting dialog and the mouse wheel change them.
''' </summary>
Public Class RealTimeTests
    Inherits ProgramTest

    Public Sub New(ByVal App As ProgramFixture)
        MyBase.New(App)
        Fresh()
        App.Device.Answer("OUTP ON")
        App.Device.Answer("sour:curr 1")
        App.Device.Answer("sour:volt 5")
        Ui(Sub() Main.RealTimeCurrentToolStripMenuItem.PerformClick())
    End Sub

    ''' <summary>Opens Setting, enters the values and presses OK; gives the messages shown.</summary>
    Private Sub Settings(ByVal TestTime As Decimal, ByVal Cycle As Decimal, ByVal MaxY As Decimal, ByVal MinY As Decimal, Optional ByVal Cancel As Boolean = False)
        ' The second lambda gets the SettingForm the click opens and fills it before OK or Cancel.
        Ui(Sub() Main.ButSetting.PerformClick(),
           Sub(Dialog)
               Dim S As PPH1503.SettingForm = CType(Dialog, PPH1503.SettingForm)
               S.NumTestTime.Value = TestTime
               S.NumCycleTime.Value = Cycle
               S.NumMaxY.Value = MaxY
               S.NumMinY.Value = MinY
               If Cancel Then S.ButtonCancel.PerformClick() Else S.ButtonOK.PerformClick()
               ' A refused setting leaves the dialog open.
               If S.Visible Then S.ButtonCancel.PerformClick()
           End Sub)
    End Sub

    ''' <summary>Fails on a red pixel of the plot from column FromX and row FromY to its bottom right corner.</summary>
    Private Shared Sub NoRedIn(ByVal Plot As System.Drawing.Bitmap, ByVal FromX As Integer, ByVal FromY As Integer)
        ' The bounds are fixed, so the bitmap must reach column 555 and row 372; GetPixel throws
        ' outside it.
        For X As Integer = FromX To 555
            For Y As Integer = FromY To 372
                Assert.False(Plot.GetPixel(X, Y).R > 150 And Plot.GetPixel(X, Y).G < 100, "red at " & X & "," & Y)
            Next
        Next
    End Sub

    <Fact>
    Public Sub RealTime_RunRecordsTheTestTimeAndDataListsAndSavesIt()
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath, "pph-real.csv")
        File.Delete(Path)
        ' 2 s at 30 ms: 66 samples of the 66.7 that the plot spans.
        Settings(2, 30, 600, 0)
        Ui(Sub()
               Assert.True(Main.Panel3.Visible)
               Main.ButRun.PerformClick()
           End Sub)
        Assert.Equal("Read End!", Assert.Single(Messages))
        ' Equal bounds demand exactly 66 samples.
        Assert.InRange(RealCount, 66, 66)
        ' Each sample is 0.5 A, the reading the constructor's 1 A, 5 V setup gives.
        Assert.All(RealCurr.Take(66), Sub(I) Assert.Equal(0.5F, I))
        ' A completed run enables zooming; the lost-link test shows a failed run does not.
        Assert.True(ZoomOK)
        ' MAX and MIN are those of the samples recorded, and the trace, live and zoomed, stops at
        ' the last of them (at 537 of the 50 to 550 pixels) instead of falling to 0 after it.
        Dim Trace As New System.Drawing.Bitmap(600, 420)
        Dim Zoom As New System.Drawing.Bitmap(600, 420)
        Ui(Sub()
               Main.DrawRealTime(System.Drawing.Graphics.FromImage(Trace))
               Assert.Equal(RealCurr.Take(66).Max, CSng(Field("Maxvalue")))
               Assert.Equal(RealCurr.Take(66).Min, CSng(Field("Minvalue")))
               Main.DrawZoomPix(System.Drawing.Graphics.FromImage(Zoom))
           End Sub)
        ' No trace may appear from column 540, row 100 down, past the last sample.
        NoRedIn(Trace, 540, 100)
        NoRedIn(Zoom, 540, 100)
        Ui(Sub() Main.ButData.PerformClick(),
           Sub(Dialog)
               ' ButData opens the DataForm first; its Save opens a file dialog, which the Else
               ' branch answers with Path.
               If TypeOf Dialog Is PPH1503.DataForm Then
                   Dim D As PPH1503.DataForm = CType(Dialog, PPH1503.DataForm)
                   Assert.Equal(66, D.ListView1.Items.Count)
                   D.ButtonSave.PerformClick()
                   D.Close()
               Else
                   AnswerFile(Dialog, Path)
               End If
           End Sub)
        Assert.Equal({"The Data is saved to " & Path & "."}, Messages)
        ' Samples are numbered from 1 and timed in 30 ms steps from 0.
        Assert.Equal({"No,Time(s),Current(A)", "1,0,0.5", "2,0.03,0.5"}, File.ReadLines(Path).Take(3))
        ' A header and 66 rows make 67 lines.
        Assert.Equal(67, File.ReadLines(Path).Count)
    End Sub

    <Fact>
    Public Sub RealTime_StopEndsARunEarlyAndPulseCurrentReturns()
        Settings(100, 30, 600, 0)
        Ui(Sub()
               ' The form Timer ticks 500 ms after the start, about 16 samples at 30 ms, and
               ' clicks Stop.
               Dim Later As New System.Windows.Forms.Timer With {.Interval = 500}
               AddHandler Later.Tick, Sub()
                                          Later.Stop()
                                          Main.ButStop.PerformClick()
                                      End Sub
               Later.Start()
               Main.ButRun.PerformClick()
               Assert.True(Main.ButRun.Enabled)
           End Sub)
        Assert.Empty(Messages)
        ' The range allows for timing, well short of the 3333 samples planned for 100 s.
        Assert.InRange(RealCount, 2, 100)
        ' The zoom view of the stopped run ends at its last sample, 0.15 pixel a sample of the
        ' 3333 planned.
        Dim Zoom As New System.Drawing.Bitmap(600, 420)
        Ui(Sub() Main.DrawZoomPix(System.Drawing.Graphics.FromImage(Zoom)))
        ' The check starts 2 pixels beyond the last sample, measured from the 50-pixel left edge:
        ' with 16 samples, CInt(52 + 2.4) = 54.
        NoRedIn(Zoom, CInt(52 + RealCount * 0.15), 0)
        Ui(Sub()
               Main.PulseCurrentToolStripMenuItem.PerformClick()
               Assert.False(Main.Panel3.Visible)
               ' Pulse Current hides the real-time panel and renames the picture group.
               Assert.Equal("Pulse Current Waveform", Main.GroupBoxPicture.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub RealTime_LostLinkEndsTheRunWithItsMessageAndTheButtonsBack()
        Connect("LAN", SlowLink.Address)
        Settings(2, 50, 600, 0)
        ' The link is cut after Settings, so only the run meets the failure.
        App.Link.Cut()
        Ui(Sub()
               Main.ButRun.PerformClick()
               Assert.True(Main.ButRun.Enabled And Main.ButSetting.Enabled And Main.ButData.Enabled And Main.ActionToolStripMenuItem.Enabled)
           End Sub)
        Assert.Equal({"Connection Error!"}, Messages)
        Assert.False(ZoomOK)
    End Sub

    <Theory>
    <InlineData(2, 50, 0, 0, 10, 1)>
    <InlineData(2, 50, 600, 0, 2, 0)>
    <InlineData(3601, 60, 100, 0, 10, 1)>
    Public Sub Setting_TakesValidValuesAndRefusesTheRest(ByVal TestTime As Decimal, ByVal Cycle As Decimal, ByVal MaxY As Decimal, ByVal MinY As Decimal, ByVal KeptTime As Single, ByVal Refusals As Integer)
        ' Known values before the dialog let a refusal show as no change.
        RealTestTime = 10
        RealCycleTime = 50
        RightX = 10
        Settings(TestTime, Math.Max(Cycle, 1), MaxY, MinY)
        ' MaxY 0 with MinY 0, and 3601 s at 60 ms, are each refused once and keep the time at 10;
        ' 2 s at 50 ms with 600 and 0 is taken.
        Assert.Equal(Refusals, Messages.Count)
        Assert.Equal(KeptTime, RealTestTime)
        ' An accepted time also becomes RightX, the right edge of the view.
        Assert.Equal(KeptTime, RightX)
    End Sub

    <Fact>
    Public Sub Setting_CancelChangesNothing()
        RealTestTime = 10
        RealCycleTime = 50
        Settings(20, 100, 50, 10, Cancel:=True)
        ' Cancel leaves both times as they were.
        Assert.Equal(10.0F, RealTestTime)
        Assert.Equal(50.0F, RealCycleTime)
    End Sub

    <Theory>
    <InlineData(0, 10, 10, -120, 2, 8)>
    <InlineData(2, 8, 10, 120, 0.8, 9.2)>
    <InlineData(0, 1.5, 10, -120, 0, 1)>
    <InlineData(0, 10, 20, 120, 0, 20)>
    Public Sub MouseWheel_ZoomsAboutTheCursor(ByVal Left As Single, ByVal Right As Single, ByVal TestTime As Single, ByVal Delta As Integer, ByVal WantLeft As Single, ByVal WantRight As Single)
        ' ZoomOK is set as a completed run leaves it, and the view runs from Left to Right
        ' seconds.
        ZoomOK = True
        RealCycleTime = 100
        RealTestTime = TestTime
        LeftX = Left
        RightX = Right
        Ui(Sub()
               ' The cursor at the middle of the 50 to 550 plot.
               Raise("PictureBox1_MouseMove", New MouseEventArgs(MouseButtons.None, 0, 300, 100, 0))
               ' At mid-plot each notch moves both edges by a fifth of the span: 0–10 zoomed in
               ' gives 2–8, and 2–8 zoomed out gives 0.8–9.2. A 1.5 s span ends at 0–1 instead,
               ' and zooming out of 0–10 in a 20 s test gives the whole 0–20.
               Raise("PictureBox1_MouseWheel", New MouseEventArgs(MouseButtons.None, 0, 300, 100, Delta))
           End Sub)
        Assert.Equal(WantLeft, LeftX, 3)
        Assert.Equal(WantRight, RightX, 3)
    End Sub
End Class
