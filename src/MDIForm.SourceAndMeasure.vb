' Runs the source-and-measure side of the main form. It switches the instrument output on and off,
' keeps the voltage and current settings inside a limit envelope, changes the measurement mode,
' stops a stepped program, saves the curve, and plots pulse-current captures. Instrument traffic
' goes through PPH as text commands. The IsSendOK flag decides whether a control change is
' forwarded at all: cobType_SelectedIndexChanged clears it while it rebuilds the other controls,
' so their change events stay local, and then sets it again. Timer1 polls voltage and current, and
' Timer2 serves the pulse, long-integration and meter modes; each timer disables itself when
' TimerOK is False after a tick.
Imports System.IO
Imports System.Threading
Imports NationalInstruments.VisaNS


Partial Public Class MDIForm
    Inherits System.Windows.Forms.Form

    Private Sub ButtonStopprogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStopprogram.Click
        Try
            ' Trigger stepping is stopped before the output is switched off. Any exception skips
            ' the remaining steps, leaves the buttons disabled and is shown in a message.
            PPH.SendCMD("TRIG:EXT:ENAB OFF")
            ' The reply to the sync read lands in AckOK, which ButtonSource_Click later checks for
            ' being non-empty.
            PPH.SendQuery("TRIG:EXT:STEP:READ SYNC", AckOK)
            PPH.SendCMD("OUTPut OFF")
            ToolStripStatusLabel.Text = "Stop"
            ButtonSendprogram.Enabled = True
            ButtonView.Enabled = True
            ButtonSource.Enabled = True
        Catch ex As Exception
            MsgBox("Connected Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Only the chosen path is handed to ReadFile; cancelling the dialog does nothing.
    ''' </summary>
    Private Sub ButtonLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoad.Click
        Dim OFD As New OpenFileDialog
        OFD.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OFD.Filter = "Curve File (*.CSV)|*.CSV"

        If (OFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = OFD.FileName
            Call ReadFile(FileName)
        End If
    End Sub

    Private Sub ButtonSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveAs.Click
        Dim Sfd As New SaveFileDialog
        Sfd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Sfd.Filter = "Curve File (*.csv)|*.csv"
        Sfd.RestoreDirectory = False

        If (Sfd.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = Sfd.FileName
            ' The array's first index runs 0 to 1 and the second runs over the steps, so 5 steps
            ' give indices 0 to 4.
            ReDim DataAll(1, numStep.Value - 1) '返すArray(行= step, 列=0: Step Time & 1:Step Value)
            GetData(DataAll, numStep.Value)
            ' DataError is checked right after GetData; when it is True the method returns without
            ' writing a file or showing a message.
            If DataError = True Then Exit Sub
            WriteToFile(FileName, DataAll, NumLimitCurr.Value, numStep.Value)
            MsgBox("The Data is saved to " & FileName & """.")
            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' When an acknowledgement string is present, the limit current is copied into NumCurr, which
    ''' runs NumCurr_ValueChanged and its clamping and sending.
    ''' </summary>
    Private Sub ButtonSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSource.Click
        If AckOK <> "" Then
            NumCurr.Value = NumLimitCurr.Value
        End If
        Panel1.SendToBack()
        ButtonSource.FlatStyle = FlatStyle.Flat
        ButtonProgram.FlatStyle = FlatStyle.Standard
        Panel1.Visible = False
        ButtonSource.Enabled = False
        ButtonProgram.Enabled = True
        GroupBoxPicture.Visible = True
        LabelOutput.Text = "OFF"
        LabelOutput.ForeColor = Color.Red
    End Sub

    Private Sub ButtonProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonProgram.Click
        ' Clearing TimerOK makes any polling timer that later finds it False disable itself.
        TimerOK = False
        Panel1.BringToFront()
        ButtonProgram.FlatStyle = FlatStyle.Flat
        ButtonSource.FlatStyle = FlatStyle.Standard
        Panel1.Visible = True
        ButtonProgram.Enabled = False
        ButtonSource.Enabled = True
        GroupBoxPicture.Visible = False
        ButtonStopprogram.Enabled = False
        ' The program curve is drawn straight onto Pic1 with a throwaway Graphics, so it is not
        ' retained if the control repaints.
        Using G As Graphics = Pic1.CreateGraphics
            Call DrawProgram(G)
        End Using
    End Sub

    Private Sub LabLimitCurr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabLimitCurr.Click

    End Sub

    Private Sub NumericUpDown6_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumLimitCurr.ValueChanged

    End Sub

    ''' <summary>
    ''' LabelOutput's text is the only record of the output state: "OFF" means the next click turns
    ''' it on. A failed SendCMD leaves the label, colour and timer unchanged.
    ''' </summary>
    Private Sub ButtonOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOutput.Click
        If IsSendOK = False Then Exit Sub
        If LabelOutput.Text = "OFF" Then
            If Not PPH.SendCMD("OUTP ON") Then Exit Sub
            LabelOutput.Text = "ON"
            LabelOutput.ForeColor = Color.GreenYellow
            If cobType.Text = "V AND I" Then 'Voltage & Current 
                Timer1.Enabled = True
                Timer1.Start()
            End If
            Exit Sub
        End If
        If Not PPH.SendCMD("OUTP OFF") Then Exit Sub
        LabelOutput.Text = "OFF"
        LabelOutput.ForeColor = Color.Red
        If cobType.Text = "V AND I" Then 'Voltage & Current 
            Timer1.Enabled = False
        End If
        ' The readouts are reset to zero text, because no timer refreshes them once the output is
        ' off.
        LabelSourceVolt.Text = "0.000   V"
        LabelSourceCurr.Text = "0.0000  A"

    End Sub

    ''' <summary>
    ''' Only these controls are disabled; ButtonSource, ButtonProgram and the pulse controls keep
    ''' their state.
    ''' </summary>
    Public Sub Disable()
        ButtonView.Enabled = False
        ButtonStopprogram.Enabled = False
        ButtonOutput.Enabled = False
        NumVolt.Enabled = False
        NumCurr.Enabled = False
        cobRang.Enabled = False
        cobType.Enabled = False
        cobTimediv.Enabled = False
        cobCurrdiv.Enabled = False
        ButtonDataload.Enabled = False
    End Sub

    Private Sub NumVolt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumVolt.ValueChanged
        ' Two-region envelope: with current at or below 3.2 the voltage may reach 15.2, and above
        ' 3.2 it is capped at 9.2. Example: current 4.0 and voltage typed as 12 gives a voltage of
        ' 9.2. Assigning Value raises this event again, and that pass finds the value in range.
        If (NumCurr.Value <= 3.2 And NumVolt.Value > 15.2) Then
            NumVolt.Value = 15.2
        End If
        If (NumCurr.Value > 3.2 And NumVolt.Value > 9.2) Then
            NumVolt.Value = 9.2
        End If
        If IsSendOK = False Then Exit Sub
        SendVoltage()
    End Sub

    Private Sub NumCurr_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumCurr.ValueChanged
        ' Mirror of the voltage rule: at or below 9.2 V the current may reach 5.2, and above 9.2 V
        ' it is capped at 3.2. Example: voltage 12 and current 4 gives a current of 3.2.
        If (NumVolt.Value <= 9.2 And NumCurr.Value > 5.2) Then
            NumCurr.Value = 5.2
        End If
        If (NumVolt.Value > 9.2 And NumCurr.Value > 3.2) Then
            NumCurr.Value = 3.2
        End If
        If IsSendOK = False Then Exit Sub
        SendCurrent()
    End Sub

    Private Sub LabelSourceVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSourceVolt.Click

    End Sub

    Private Sub LabelSourceVolt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSourceVolt.TextChanged

    End Sub

    Private Sub cobType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobType.SelectedIndexChanged
        Dim readstr As String = ""

        ' Pending window messages are processed before the plot area is cleared and every
        ' mode-dependent control is reset.
        Application.DoEvents()
        Using G As Graphics = PictureBox1.CreateGraphics
            G.Clear(Color.White)
        End Using

        'disable 
        SaveVANDIToolStripMenuItem.Enabled = False
        ButtonDataload.Enabled = False
        cobRang.Enabled = True
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        ButtonReload.Visible = False
        NumVolt.Enabled = False
        NumCurr.Enabled = False

        LabelSourceVolt.ForeColor = Color.Gray
        LabelSourceCurr.ForeColor = Color.Gray
        LabelSourceDVM.ForeColor = Color.Yellow
        ' The measurement function is sent only while sending is allowed. The control layout below
        ' is rebuilt either way.
        If IsSendOK = True Then
            If cobType.Text = "V AND I" Then
                Sendtype = "sens:func volt"
                SendCurrType()
                SaveVANDIToolStripMenuItem.Enabled = True
                Timer1.Enabled = True

            ElseIf cobType.Text = "DVMeter" Then
                ReadDVM()
                GroupBoxViewDVM.Text = "DVM"
                Timer2.Enabled = True

            Else
                Sendtype = "sens:func " & cobType.Text
                SendCurrType()
            End If
        End If
        If cobType.Text = "PCURrent" Then

            ' IsSendOK stays False while items, Text and ranges are set, so the handlers those
            ' changes fire send nothing. The branch ends with IsSendOK True.
            IsSendOK = False
            ButtonDataload.Enabled = True
            LabelPulseMode.Text = "Mode :"
            cobRang.Items.Clear()
            cobRang.Items.Add("5A")
            cobPulseMode.Items.Clear()
            cobPulseMode.Items.Add("HIGH")
            cobPulseMode.Items.Add("LOW")
            cobPulseMode.Items.Add("AVERage")
            cobPulseMode.Text = "HIGH"

            LabelPulseintTime.Text = "IntTime(us) :"
            NumPulseintTime.DecimalPlaces = 0
            ' The range is 33 to 833333 in steps of 34; NumPulseintTime_ValueChanged further snaps
            ' values to endings of 00, 33 or 66.
            NumPulseintTime.Maximum = 833333
            NumPulseintTime.Increment = 34
            NumPulseintTime.Minimum = 33

            LabelPulseDelay.Text = "Delay(s) :"
            NumPulseDelay.DecimalPlaces = 5
            NumPulseDelay.Maximum = 0.1
            NumPulseDelay.Minimum = 0
            NumPulseDelay.Increment = 0.00001

            GroupBoxViewDVM.Text = "PULSE"
            ReadPcur()

            Timer2.Enabled = True

            GroupBoxPulse.Visible = True
            GroupBoxVandI.Visible = False
            GroupBoxPulse.Text = "Pulse Current Setting"
            LabelPulseAver.Visible = True
            NumPulseAver.Visible = True
            IsSendOK = True

        ElseIf cobType.Text = "LINTegration" Then

            IsSendOK = False
            LabelPulseMode.Text = "TrigEdge :"
            cobRang.Items.Clear()
            cobRang.Items.Add("5A")
            cobPulseMode.Items.Clear()
            cobPulseMode.Items.Add("Rising")
            cobPulseMode.Items.Add("Neither")
            cobPulseMode.Items.Add("Falling")
            cobPulseMode.Text = "Rising"

            LabelPulseintTime.Text = "IntTime(s) :"
            ' The reply to syst:lfr? picks the step and minimum: a reply of 50 gives 0.02 and
            ' 0.84, anything else gives 0.017 and 0.85.
            PPH.SendQuery("syst:lfr?", readstr)
            If Val(readstr) = 50 Then
                NumPulseintTime.Increment = 0.02
                NumPulseintTime.Minimum = 0.84
            Else
                NumPulseintTime.Increment = 0.017
                NumPulseintTime.Minimum = 0.85
            End If
            NumPulseintTime.DecimalPlaces = 3
            NumPulseintTime.Maximum = 60

            LabelPulseDelay.Text = "TimeOut(s) :"
            NumPulseDelay.DecimalPlaces = 3
            NumPulseDelay.Maximum = 63
            NumPulseDelay.Minimum = 1
            NumPulseDelay.Increment = 0.001

            GroupBoxViewDVM.Text = "LONG INT"
            ReadLint()
            ButtonReload.Visible = True
            GroupBoxPulse.Visible = True
            GroupBoxVandI.Visible = False
            GroupBoxPulse.Text = "LONG INT Setting"
            LabelPulseAver.Visible = False
            NumPulseAver.Visible = False
            IsSendOK = True

        ElseIf cobType.Text = "V AND I" Then

            cobRang.Items.Clear()
            cobRang.Items.Add("5mA")
            cobRang.Items.Add("5A")
            cobRang.Items.Add("Auto")

            GroupBoxVandI.Enabled = True
            GroupBoxPulse.Visible = False
            GroupBoxVandI.Visible = True
            LabelSourceVolt.ForeColor = Color.Yellow
            LabelSourceCurr.ForeColor = Color.Yellow
            NumVolt.Enabled = True
            NumCurr.Enabled = True
            LabelSourceDVM.ForeColor = Color.Gray

        Else
            ' Any other mode, such as DVMeter, hides both setting groups and disables the range
            ' choice.
            cobRang.Enabled = False
            GroupBoxPulse.Visible = False
            GroupBoxVandI.Visible = False
        End If
    End Sub

    Private Sub cobRang_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobRang.SelectedIndexChanged
        ' Any text other than 5A or 5mA, including Auto, turns on auto-ranging.
        If IsSendOK = False Then Exit Sub
        If cobRang.Text = "5A" Then
            Sendrang = "sens:curr:rang max"
        ElseIf cobRang.Text = "5mA" Then
            Sendrang = "sens:curr:rang min"
        Else
            Sendrang = "sens:curr:rang:auto on"
        End If
        SendCurrRang()

    End Sub

    Private Sub cobPulseMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobPulseMode.SelectedIndexChanged
        If IsSendOK = False Then Exit Sub
        ' In long-integration mode the list holds trigger edges rather than pulse modes, so a
        ' different command is sent and the auto checkbox is cleared.
        If cobType.Text = "LINTegration" Then
            SendLintEdge()
            CheckBoxAuto.Checked = False
        Else
            SendTriMode()
        End If

    End Sub

    Private Sub NumPulseintTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumPulseintTime.ValueChanged
        Dim temp2 As String = ""
        Dim temp3 As Integer
        temp2 = Str(NumPulseintTime.Value)
        ' Str gives a leading space for positive numbers, and the last two characters are the
        ' final two digits, so 1250 gives 50.
        temp3 = Val(temp2.Substring(temp2.Length - 2))
        If IsSendOK = False Then Exit Sub
        If cobType.Text = "LINTegration" Then
            ' With the 0.017 step, a value ending in 7 is lowered by 0.001; for example 0.867
            ' becomes 0.866. The re-raised event then sees a 6 and leaves it.
            If NumPulseintTime.Minimum = 0.85 AndAlso Val(temp2.Substring(temp2.Length - 1)) = 7 Then NumPulseintTime.Value -= 0.001
            SendLintIntT()
        Else
            ' Pulse integration times are snapped by their last two digits. 1..32 become 00,
            ' 34..65 become 33, and 67..99 become 66; for example 1250 becomes 1233 and 1290
            ' becomes 1266. Values already ending in 00, 33 or 66 pass through unchanged.
            If temp3 > 0 And temp3 < 33 Then
                NumPulseintTime.Value = Val(temp2.Substring(0, temp2.Length - 2) & "00")
            ElseIf temp3 > 66 Then
                NumPulseintTime.Value = Val(temp2.Substring(0, temp2.Length - 2) & "66")
            ElseIf temp3 > 33 And temp3 < 66 Then
                NumPulseintTime.Value = Val(temp2.Substring(0, temp2.Length - 2) & "33")
            End If
            SendIntTime()
        End If
    End Sub

    Private Sub NumPulseDelay_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumPulseDelay.ValueChanged
        If IsSendOK = False Then Exit Sub
        If cobType.Text = "LINTegration" Then
            SendLintTimeO()
            ' TimeOutMs is in milliseconds, so 1.5 s becomes 1500.
            TimeOutMs = NumPulseDelay.Value * 1000
        Else
            SendTriDelay()
        End If
    End Sub

    ''' <summary>
    ''' The same level control feeds the long-integration level or the trigger level, depending on
    ''' the mode.
    ''' </summary>
    Private Sub NumPulseLevel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumPulseLevel.ValueChanged
        If IsSendOK = False Then Exit Sub
        If cobType.Text = "LINTegration" Then
            SendLintLevel()
        Else
            SendTriLevel()
        End If
    End Sub

    Private Sub MenuStrip_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip.ItemClicked

    End Sub

    Private Sub LabelSourceCurr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSourceCurr.Click

    End Sub

    Private Sub LabelSourceDVM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelSourceDVM.Click

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub VoltageToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VoltageToolStripMenuItem1.Click
        ' Both timers are stopped before reconfiguring, and only Timer1 is restarted, at 250 ms.
        ' NumVC 24 is the plot scale used for voltage.
        Timer1.Enabled = False
        Timer2.Enabled = False
        NumVC = 24
        ' The output is switched off first, and the averaging and nplc settings are sent only if
        ' that first command succeeded.
        If PPH.SendCMD("OUTP OFF") Then
            PPH.SendCMD("SENSe:AVERage 10")
            PPH.SendCMD("sens:nplc 0.01")
            PPH.SendCMD("OUTPut ON")
            LabelOutput.Text = "ON"
            LabelOutput.ForeColor = Color.GreenYellow
            Timer1.Enabled = True
            Timer1.Interval = 250
            Timer1.Start()
        Else
            MsgBox("Connect Failed!")
        End If

    End Sub

    Private Sub CurrentToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentToolStripMenuItem1.Click
        Timer1.Enabled = False
        Timer2.Enabled = False
        ' NumVC 72 scales current samples in DrawPcur.
        NumVC = 72
        If cobType.Text = "PCURrent" Then
            If PPH.SendCMD("OUTP OFF") Then
                ToolStripStatusLabel.Text = "It's reading..."
                ' Before drawing, the averaging count is set to 5000, matching the 5000 samples
                ' DrawPcur plots.
                PPH.SendCMD("sens:pcur:sync off")
                PPH.SendCMD("SENS:PCUR:AVER 5000")
                PPH.SendCMD("OUTPut ON")
                LabelOutput.Text = "ON"
                LabelOutput.ForeColor = Color.GreenYellow
                DrawPcur()
            End If
        ElseIf cobType.Text = "V AND I" Then
            If PPH.SendCMD("OUTP OFF") Then
                PPH.SendCMD("SENSe:AVERage 10")
                PPH.SendCMD("sens:nplc 0.01")
                PPH.SendCMD("OUTPut ON")
                LabelOutput.Text = "ON"
                LabelOutput.ForeColor = Color.Green
                Timer1.Enabled = True
                Timer1.Interval = 250
                Timer1.Start()
            End If
        End If
    End Sub

    Private Sub ButtonDataload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDataload.Click
        Dim readstr As String = ""
        NumVC = 72
        Timer2.Enabled = False
        Try
            If cobType.Text = "PCURrent" Then
                ' The current averaging count is saved in readstr and sent back after the
                ' 5000-sample capture and plot, so the instrument returns to its earlier setting.
                If PPH.SendQuery("SENS:PCUR:AVER?", readstr) Then
                    ToolStripStatusLabel.Text = "It's reading..."
                    PPH.SendCMD("sens:pcur:sync off")
                    PPH.SendCMD("SENS:PCUR:AVER 5000")
                    PPH.SendCMD("OUTPut ON")
                    LabelOutput.Text = "ON"
                    LabelOutput.ForeColor = Color.GreenYellow
                    DrawPcur()
                    cobTimediv.Text = "Auto"
                    cobTimediv.Enabled = True
                    cobCurrdiv.Text = "Auto"
                    cobCurrdiv.Enabled = True
                    PPH.SendCMD("SENS:PCUR:AVER " & Val(readstr))
                End If
            End If
            ' Timer2 is restarted in every mode once no exception has occurred; after an exception
            ' it stays disabled.
            Timer2.Enabled = True
            Timer2.Start()

        Catch ex As Exception
            MsgBox("Connect Error!")
        End Try

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' TimerOK is raised before the reads, so polling stops only if it is False once
            ' ReadNrv and ReadNrc have run. Any exception also stops the timer, silently.
            TimerOK = True
            ReadNrv()
            ReadNrc()
            If TimerOK = False Then Timer1.Enabled = False
        Catch ex As Exception
            Timer1.Enabled = False
        End Try
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        Try
            TimerOK = True
            If cobType.Text = "PCURrent" Then
                ReadNpcur()
            ElseIf cobType.Text = "LINTegration" Then
                ' Long-integration mode only shows a countdown, decreasing LintT by one per tick.
                LabelSourceDVM.Text = "Reading..." & LintT
                LintT -= 1
            ElseIf cobType.Text = "DVMeter" Then
                ReadDVM()
            End If
            ' Unlike Timer1, an exception here also shows a message box.
            If TimerOK = False Then Timer2.Enabled = False
        Catch ex As Exception
            Timer2.Enabled = False
            MsgBox("Connected Error!")
        End Try

    End Sub

    Sub ReadPcurData()
        Dim aa As Integer = 0
        Dim Reply As String = ""
        Dim Sample As String
        Dim Samples() As String
        Try
            ' The reply is split on commas and each piece is converted with Val, filling PD from
            ' index 0 in reply order. A non-numeric piece becomes 0.
            PPH.Send_Query("read:arr?", Reply)
            Samples = Reply.Split(","c)
            For Each Sample In Samples
                PD(aa) = Val(Sample)
                aa += 1
            Next
        Catch ex As Exception
            MessageBox.Show("Connect Error!")
        End Try
    End Sub

    Public Sub DrawPcur()
        Dim aa As Integer = 0
        Call ReadPcurData()
        PPH.connect()
        ToolStripStatusLabel.Text = "It's drawing..."
        DrawRect()
        ' X is scaled by 0.1, so 5000 samples span 500 units, and Y is negated so larger readings
        ' plot upward.
        pic.ScaleTransform(0.1, -1)
        ' The loop joins PD(0) through PD(4999) with 4999 segments, each sample multiplied by
        ' NumVC.
        For aa = 0 To 4998
            pic.DrawLine(MypenVC, aa, PD(aa) * NumVC, aa + 1, PD(aa + 1) * NumVC)
        Next
        ToolStripStatusLabel.Text = "Success !"
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

End Class
