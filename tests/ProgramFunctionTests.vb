''' <summary>
''' Exercises the step program page, which the constructor opens with ButtonProgram after Fresh().
''' Steps fills the grid, and Grid reads it back as a "limit:step,time,volt;..." string, so each
''' test can compare the whole grid in one assert. The tests save the grid to a CSV file and load it
''' back, check that Load takes only 1 to 20 steps, and check how View validates steps against the
''' limit current and scales its drawing. They also check what a send puts on the device, and that a
''' send the supply refuses ends with the buttons restored and the output off.
''' </summary>
Public Class ProgramFunctionTests
    Inherits ProgramTest

    ''' <summary>
    ''' Every test begins from a reset form with the program page already showing.
    ''' </summary>
    Public Sub New(ByVal App As ProgramFixture)
        MyBase.New(App)
        Fresh()
        Ui(Sub() Main.ButtonProgram.PerformClick())
    End Sub

    ''' <summary>Fills the grid with steps of time and voltage under a limit current.</summary>
    Private Sub Steps(ByVal Limit As Decimal, ByVal ParamArray TimeVolt()() As String)
        Ui(Sub()
               ' numStep is set before the cells are written, so the grid has a row for each pair;
               ' column 0 is left to the form, which Grid shows as 0, 1, 2.
               Main.numStep.Value = TimeVolt.Length
               Main.NumLimitCurr.Value = Limit
               For I As Integer = 0 To TimeVolt.Length - 1
                   Main.ProDataGridView(1, I).Value = TimeVolt(I)(0)
                   Main.ProDataGridView(2, I).Value = TimeVolt(I)(1)
               Next
           End Sub)
    End Sub

    Private Function Grid() As String
        Dim Rows As String = ""
        ' The limit comes first, then one index,time,voltage triple per row, e.g.
        ' "1.5:0,1,2;1,0.5,5;2,2,3.3" for three steps; the string is built inside Ui and returned
        ' after it.
        Ui(Sub() Rows = Main.NumLimitCurr.Value & ":" & String.Join(";", Main.ProDataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(R) R.Cells(0).Value & "," & R.Cells(1).Value & "," & R.Cells(2).Value)))
        Return Rows
    End Function

    <Fact>
    Public Sub ProgramFunction_SaveAsThenLoadGivesTheSameGrid()
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath, "pph-steps.csv")
        ' Deleting first means the check after loading can only pass on what this save wrote.
        File.Delete(Path)
        Steps(1.5D, {"1", "2"}, {"0.5", "5"}, {"2", "3.3"})
        Ui(Sub() Main.ButtonSaveAs.PerformClick(), Sub(Dialog) AnswerFile(Dialog, Path))
        Assert.Equal("The Data is saved to " & Path & """.", Assert.Single(Messages))
        ' A one-step grid under 0.2 A overwrites the saved values, so the final assert passes only
        ' if Load restores them.
        Steps(0.2D, {"9", "9"})
        Ui(Sub() Main.ButtonLoad.PerformClick(), Sub(Dialog) AnswerFile(Dialog, Path))
        Assert.Equal("1.5:0,1,2;1,0.5,5;2,2,3.3", Grid())
    End Sub

    <Theory>
    <InlineData(25, "File format error!")>
    <InlineData(0, "File format error!")>
    <InlineData(20, Nothing)>
    Public Sub Load_TakesOneToTwentySteps(ByVal Count As Integer, ByVal Message As String)
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath, "pph-" & Count & ".csv")
        ' Three header lines then Count rows "I,I+1,1,"; with Count 20 the last row is "19,20,1,".
        File.WriteAllLines(Path, {"LimitCurrent(A):,1,", "Steps:," & Count & ",", "Step,Time(s),Voltage(v),,"}.Concat(Enumerable.Range(0, Count).Select(Function(I) I & "," & (I + 1) & ",1,")))
        Steps(0.2D, {"9", "9"})
        Ui(Sub() Main.ButtonLoad.PerformClick(), Sub(Dialog) AnswerFile(Dialog, Path))
        If Message Is Nothing Then
            Assert.Empty(Messages)
            Assert.EndsWith(";19,20,1", Grid())
        Else
            Assert.Equal(Message, Assert.Single(Messages))
            ' A refused file leaves the one-step 0.2 A grid as it was.
            Assert.Equal("0.2:0,9,9", Grid())
        End If
    End Sub

    <Theory>
    <InlineData("0", "1", 1, False)>
    <InlineData("x", "1", 1, False)>
    <InlineData("1", "15.3", 1, False)>
    <InlineData("1", "9.3", 3.2, False)>
    <InlineData("0.001", "15.2", 1, True)>
    Public Sub ViewAndLoad_ChecksStepTimeAndVoltageByLimit(ByVal Time As String, ByVal Volt As String, ByVal Limit As Decimal, ByVal Taken As Boolean)
        Steps(Limit, {Time, Volt})
        Ui(Sub()
               ' Send is disabled first, so after the click its state comes from View alone:
               ' enabled only when the step passes.
               Main.ButtonSendprogram.Enabled = False
               Main.ButtonView.PerformClick()
               Assert.Equal(Taken, Main.ButtonSendprogram.Enabled)
           End Sub)
        ' Time 0, a non-number, 15.3 V under 1 A and 9.3 V under 3.2 A are refused; 0.001 s at
        ' 15.2 V under 1 A is taken.
        Assert.Equal(If(Taken, {}, {"Data Error!"}), Messages)
    End Sub

    <Fact>
    Public Sub ProgramFunction_ViewDrawsSendRunsStopEndsAndSourceReturns()
        Steps(1D, {"1", "2"}, {"0.5", "5"}, {"2", "3.3"})
        Ui(Sub()
               Main.ButtonView.PerformClick()
               ' Three steps over 3.5 s fill 300 units; 2 V/div puts 25 units on 2 V.
               Assert.Equal({85.714, 42.857, 171.429}, CType(Field("Tim"), Single()).Select(Function(X) Math.Round(X, 3)))
               Assert.Equal({25.0F, 62.5F, 41.25F}, CType(Field("D"), Single()))
               Main.cobProgramVolt.SelectedItem = "1V/div"
               ' At 1V/div each volt is 25 units, so every height doubles, e.g. 3.3 V goes from
               ' 41.25 to 82.5.
               Assert.Equal({50.0F, 125.0F, 82.5F}, CType(Field("D"), Single()))
               Main.ButtonSendprogram.PerformClick()
               Assert.Equal("Send Successful!", Main.ToolStripStatusLabel.Text)
           End Sub)
        Assert.Empty(Messages)
        ' The device holds each step as voltage then time, so the first step, 1 s at 2 V, arrives
        ' as "2,1".
        Assert.Equal({"2,1", "5,0.5", "3.3,2"}, App.Device.StepList.Select(Function(S) S(0) & "," & S(1)))
        ' Sending switches the output and the external trigger on and sets the current to the 1 A
        ' limit.
        Assert.Equal({"ON", "ON", "1"}, {"OUTP", "TRIG:EXT:ENAB", "CURR"}.Select(AddressOf Setting))
        Ui(Sub()
               Main.ButtonStopprogram.PerformClick()
               Assert.Equal("Stop", Main.ToolStripStatusLabel.Text)
               Main.ButtonSource.PerformClick()
               Assert.False(Main.Panel1.Visible)
               ' Returning to the source page carries the 1 A limit into the source current.
               Assert.Equal(1D, Main.NumCurr.Value)
           End Sub)
        Assert.Equal({"OFF", "OFF"}, {"OUTP", "TRIG:EXT:ENAB"}.Select(AddressOf Setting))
    End Sub

    ''' <summary>A step the supply refuses four times, or a refused step read setup, ends the send.</summary>
    <Theory>
    <InlineData("trig:ext:step ", "Error !", 4)>
    <InlineData("TRIG:EXT:STEP:READ NONE", Nothing, 0)>
    Public Sub Send_RefusedBySupplyFailsAndGivesTheButtonsBack(ByVal Refused As String, ByVal Message As String, ByVal Tries As Integer)
        Connect("LAN", SlowLink.Address)
        Steps(1D, {"1", "2"})
        ' Refused names a command the linked supply rejects; Finally clears it so the refusal does
        ' not carry into later tests.
        App.Link.Refused = Refused
        Try
            Ui(Sub()
                   Main.ButtonView.PerformClick()
                   Main.ButtonSendprogram.PerformClick()
                   Assert.Equal("Send Error!", Main.ToolStripStatusLabel.Text)
                   Assert.True(Main.ButtonSendprogram.Enabled And Main.ButtonView.Enabled And Main.ButtonSource.Enabled)
                   Assert.False(Main.ButtonStopprogram.Enabled)
               End Sub)
        Finally
            App.Link.Refused = Nothing
        End Try
        Assert.Equal(If(Message Is Nothing, {}, {Message}), Messages)
        ' Counts the commands for step 1: four when each try of the step is refused, none when the
        ' read setup fails before any step.
        Assert.Equal(Tries, Received.Count(Function(L) L.StartsWith("trig:ext:step 1,")))
        ' A failed send leaves the output off.
        Assert.Equal("OFF", Setting("OUTP"))
    End Sub
End Class
