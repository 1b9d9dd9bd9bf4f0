Public Class MenuTests
    Inherits ProgramTest

    Public Sub New(ByVal App As ProgramFixture)
        MyBase.New(App)
        ' xUnit builds a new instance for every test, so this runs before each one.
        Fresh()
    End Sub

    <Fact>
    Public Sub SaveVandI_ReadsListsAndSavesThenTheWindowGoesOn()
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath, "pph-vi.csv")
        File.Delete(Path)
        App.Device.Answer("sour:curr 1")
        App.Device.Answer("sour:volt 5")
        Ui(Sub() Main.SaveVANDIToolStripMenuItem.PerformClick(),
           Sub(Dialog)
               ' The handler gets the ReadForm first and then the file dialog that its Save button
               ' opens.
               If TypeOf Dialog Is PPH1503.ReadForm Then
                   Dim R As PPH1503.ReadForm = CType(Dialog, PPH1503.ReadForm)
                   R.NumCount.Value = 3
                   R.NumInterval.Value = 100
                   R.ButtonRead.PerformClick()
                   Assert.Equal(3, R.ListView1.Items.Count)
                   R.ButtonSave.PerformClick()
                   R.Close()
               Else
                   AnswerFile(Dialog, Path)
               End If
           End Sub)
        Assert.Equal({"The Data is saved to " & Path & "."}, Messages)
        ' Time steps by NumInterval: 100 ms gives 0, 0.1 and 0.2 s for the three readings.
        Assert.Equal({"No,Time(s),Voltage(V),Current(A)", "1,0,5,0.5", "2,0.1,5,0.5", "3,0.2,5,0.5"}, File.ReadAllLines(Path))
        Assert.Equal("OFF", Setting("OUTP"))
        Ui(Sub()
               Main.NumVolt.Value = 2
               Main.ButtonOutput.PerformClick()
           End Sub)
        ' Setting waits until lines stop arriving, so both commands have reached the supply before
        ' it reads them.
        Assert.Equal({"2", "ON"}, {"VOLT", "OUTP"}.Select(AddressOf Setting))
        Assert.Empty(Messages)
        Ui(Sub() Main.ButtonOutput.PerformClick())
    End Sub

    <Fact>
    Public Sub SaveVandI_SaveWithNothingReadSaysSo()
        Ui(Sub() Main.SaveVANDIToolStripMenuItem.PerformClick(),
           Sub(Dialog)
               ' Only the ReadForm is expected here; any other dialog fails the cast, and Ui
               ' reports that failure.
               Dim R As PPH1503.ReadForm = CType(Dialog, PPH1503.ReadForm)
               R.ButtonSave.PerformClick()
               R.Close()
           End Sub)
        Assert.Equal({"No data to save !"}, Messages)
        Ui(Sub() Main.ReadNrv())
        ' A read sent after the dialog closes still goes out, so the window keeps working.
        Assert.Equal("meas:volt?", Received.Last)
    End Sub

    <Fact>
    Public Sub About_ShowsTheProgramsNameAndVersion()
        Dim Shown As String = ""
        Ui(Sub() Main.AboutToolStripMenuItem.PerformClick(),
           Sub(Dialog)
               Dim A As PPH1503.AboutBox = CType(Dialog, PPH1503.AboutBox)
               Shown = A.LabelTitle.Text & " " & A.LabelVersion.Text
               A.ButtonOK.PerformClick()
           End Sub)
        Assert.Equal("PPH1503 Version 1.0.0.0", Shown)
    End Sub

    <Fact>
    Public Sub HelpContents_OpensHelpChmInTheHelpViewer()
        ' Mono's ShowHelp runs the viewer named by MONO_HELP_VIEWER (xchm, set by test.sh as by
        ' start.sh) on Help.chm, in the folder the program runs from.
        Dim Folder As String = Path.GetDirectoryName(GetType(PPH1503.MDIForm).Assembly.Location)
        Dim Viewer As String = Environment.GetEnvironmentVariable("MONO_HELP_VIEWER")
        ' Viewers that are already running are noted, so only a viewer started by this click is
        ' taken.
        Dim Before() As Integer = Process.GetProcessesByName(Viewer).Select(Function(P) P.Id).ToArray
        Dim Here As String = Environment.CurrentDirectory
        Dim Started As Process = Nothing
        Environment.CurrentDirectory = Folder
        Try
            Ui(Sub() Main.ContentsToolStripMenuItem.PerformClick())
            ' Polls up to 100 times, 100 ms apart, for the new viewer to appear.
            For I As Integer = 1 To 100
                Started = Process.GetProcessesByName(Viewer).FirstOrDefault(Function(P) Not Before.Contains(P.Id))
                If Started IsNot Nothing Then Exit For
                Pause(100)
            Next
        Finally
            Environment.CurrentDirectory = Here
        End Try
        Assert.Empty(Messages)
        Assert.NotNull(Started)
        Try
            ' /proc cmdline separates arguments with NUL characters, so entry 1 is the first
            ' argument after the program's name.
            Assert.Equal("Help.chm", File.ReadAllText("/proc/" & Started.Id & "/cmdline").Split(vbNullChar)(1))
            Assert.True(File.Exists("/proc/" & Started.Id & "/cwd/Help.chm"))
        Finally
            Started.Kill()
        End Try
        ' The page goes in as .html, which the viewer renders as a page, not as text.
        Assert.Contains("/Help.html", File.ReadAllText(Path.Combine(Folder, "Help.chm"), Text.Encoding.ASCII))
    End Sub

    <Fact>
    Public Sub Exit_DisconnectsAsTheWindowCloses()
        Dim Closed As Integer = App.Device.Closed
        App.EndAndRestart(Sub() Main.ExitToolStripMenuItem.PerformClick())
        Pause(500)
        Assert.True(App.Device.Closed > Closed)
    End Sub
End Class
