' Keeps an instrument's settings controls and two plots in step with the device reached through
' PPH. ReadVI queries each setting and writes the replies into the controls. Each control's change
' handler calls one Send routine, which forwards the new value as a command only while IsSendOK is
' True, so that flag separates loading values from user edits. ReDrawPcur draws the current trace
' from PD through the window held in Nzoom, Zoomin, Hvalue, Vvalue and CurrDiv, which the time,
' current and scroll handlers set before redrawing. DrawProgram renders the stepped program
' waveform from D and Tim, and the mouse wheel rescales LeftX and RightX for the zoom view.
Imports System.Threading

Partial Public Class MDIForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Queries the settings one at a time and copies each reply into its control. Setting a control
    ''' raises its change handler, which sends the same value back unless IsSendOK is False.
    ''' </summary>
    Public Sub ReadVI()
        Dim Inp As String
        Dim Inp0 As String
        Dim Inp1 As String
        Dim Inp2 As String
        Dim Inp3 As String

        Inp = ""
        Inp0 = ""
        Inp1 = ""
        Inp2 = ""
        Inp3 = ""
        PPH.SendQuery("sens:nplc?", Inp0)
        ' Val reads the leading number and gives 0 for an empty or non-numeric reply; a
        ' NumericUpDown throws if the value falls outside its Minimum..Maximum.
        NumintRate.Value = Val(Inp0)
        PPH.SendQuery("curr:type?", Inp1)
        cobLimMode.Text = Trim(Inp1)

        PPH.SendQuery("syst:pos?", Inp2)
        cobPowOnSetup.Text = Trim(Inp2)

        PPH.SendQuery("outp:rel?", Inp3)
        cobRelaycon.Text = Trim(Inp3)

        PPH.SendQuery("outp:ovp:stat?", Inp)

        ' InStr returns a 1-based position, so any reply containing "OFF" counts as off, and every
        ' other reply, empty included, counts as on; only the on case reads the limit into numOVP.
        If InStr(Inp, "OFF") Then
            CheckBoxOVP.Checked = False
            CheckBoxOVP.Text = "OFF"
            CheckBoxOVP.ForeColor = Color.Red
            numOVP.Enabled = False
        Else
            CheckBoxOVP.Checked = True
            CheckBoxOVP.Text = "ON"
            CheckBoxOVP.ForeColor = Color.Green
            PPH.SendQuery("outp:ovp?", Inp)
            numOVP.Value = Val(Inp)
            numOVP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Like the Send routines after it, this does nothing while IsSendOK is False and shows a
    ''' message when SendCMD reports failure; the control keeps its new value either way.
    ''' </summary>
    Public Sub SendPLC()
        If IsSendOK Then
            If Not PPH.SendCMD("sens:nplc " & NumintRate.Value) Then
                MsgBox("Connect Error!")
                Exit Sub
            End If
        End If
    End Sub

    Public Sub Sendlimmode()
        If IsSendOK Then
            If Not PPH.SendCMD("curr:type " & cobLimMode.Text) Then
                MsgBox("Connect Error!")
                Exit Sub
            End If
        End If
    End Sub

    Public Sub Sendpos()
        If IsSendOK Then
            If Not PPH.SendCMD("syst:pos " & cobPowOnSetup.Text) Then
                MsgBox("Connect Error!")
                Exit Sub
            End If
        End If
    End Sub

    Public Sub Sendrel()
        If IsSendOK Then
            If Not PPH.SendCMD("outp:rel " & cobRelaycon.Text) Then
                MsgBox("Connect Error!")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the checkbox state. The label, colour and numOVP change only after the command
    ''' succeeds. Turning it on reads the device's limit into numOVP, which raises
    ''' numOVP.ValueChanged and so calls Sendovp.
    ''' </summary>
    Public Sub SendovpOK()
        Dim Inp As String
        Inp = ""
        If IsSendOK Then
            If CheckBoxOVP.Checked = True Then
                If Not PPH.SendCMD("outp:ovp:stat on") Then
                    MsgBox("Connect Error!")
                    Exit Sub
                End If
                CheckBoxOVP.Text = "ON"
                CheckBoxOVP.ForeColor = Color.Green
                PPH.SendQuery("outp:ovp?", Inp)
                numOVP.Value = Val(Inp)
                numOVP.Enabled = True
            Else
                If Not PPH.SendCMD("outp:ovp:stat off") Then
                    MsgBox("Connect Error!")
                    Exit Sub
                End If
                CheckBoxOVP.Text = "OFF"
                CheckBoxOVP.ForeColor = Color.Red
                numOVP.Enabled = False
            End If
        End If
    End Sub

    Public Sub Sendovp()
        If IsSendOK Then
            If Not PPH.SendCMD("outp:ovp " & numOVP.Value) Then
                MsgBox("Connect Error!")
                Exit Sub
            End If
        End If
    End Sub

    Public Sub Sendrcl()
        If IsSendOK Then
            ' The list position, not the item text, picks the slot: the third item sends "*rcl 2".
            If Not PPH.SendCMD("*rcl " & cobRecallSetup.SelectedIndex) Then
                MsgBox("Connect Error!")
                Exit Sub
            End If
            ' The output label is set to OFF without asking the device, and current and voltage
            ' are read again after the recall.
            LabelOutput.Text = "OFF"
            LabelOutput.ForeColor = Color.Red
            ReadCurrent()
            ReadVoltage()
        End If
    End Sub

    Private Sub NumintRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumintRate.ValueChanged
        SendPLC()

    End Sub

    Private Sub cobLimMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobLimMode.SelectedIndexChanged
        Sendlimmode()

    End Sub

    Private Sub cobPowOnSetup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobPowOnSetup.SelectedIndexChanged
        Sendpos()

    End Sub

    Private Sub cobRelaycon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobRelaycon.SelectedIndexChanged
        Sendrel()

    End Sub


    Private Sub CheckBoxOVP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxOVP.CheckedChanged
        SendovpOK()

    End Sub

    Private Sub numOVP_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numOVP.ValueChanged
        Sendovp()
    End Sub

    Private Sub cobRecallSetup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobRecallSetup.SelectedIndexChanged
        Sendrcl()

    End Sub

    ''' <summary>
    ''' Val takes the leading number of the item, so "50us" gives TC 50. Every branch keeps Nzoom ×
    ''' Zoomin at 500, so one page always spans 500 drawing units and holds Nzoom samples. The "+ 9"
    ''' matches the cobCurrdiv note: the last reachable scroll value is Maximum - 9.
    ''' </summary>
    Private Sub cobTimediv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobTimediv.SelectedIndexChanged
        Dim TC As Integer
        TC = Val(cobTimediv.Text)
        TimeDiv = TC

        If InStr(cobTimediv.Text, "us") Then

            ' Example: 50 us gives Nzoom 15, Zoomin 33.3 and Maximum Fix(333.3) + 9 = 342, so the
            ' last page is 333. At 33 us or less the page is fixed at 10 samples with Zoomin 50.
            If TC > 33 Then
                Nzoom = TC / 100 * 30
                Zoomin = 500 / Nzoom
                HScrollBar1.Maximum = Fix(5000 / Nzoom) + 9
            Else
                Zoomin = 50
                Nzoom = 10
                HScrollBar1.Maximum = 500 + 9
            End If
            Tms = "us"
        ElseIf InStr(cobTimediv.Text, "ms") Then
            ' Example: 1 ms gives Nzoom 300, Zoomin 1.67 and Maximum 16 + 9 = 25.
            Nzoom = TC * 300
            Zoomin = 500 / Nzoom
            HScrollBar1.Maximum = Fix(5000 / Nzoom) + 9
            Tms = "ms"
        Else
            ' Any other item puts the whole 5000-sample record on one page and leaves the scroll
            ' bar at 0.
            TimeDiv = 16.7
            Nzoom = 5000
            Zoomin = 0.1
            HScrollBar1.Maximum = 9
            Tms = "ms"
        End If
        ReDrawPcur()

    End Sub


    ''' <summary>
    ''' DoEvents lets pending UI work run before drawing. After DrawRect, the transform stretches x
    ''' by Zoomin and flips y so that larger currents plot higher.
    ''' </summary>
    Public Sub ReDrawPcur()
        Dim i As Integer
        Dim Pia As Single
        Dim Pia1 As Single
        i = 0
        System.Windows.Forms.Application.DoEvents()
        ToolStripStatusLabel.Text = "It's drawing..."
        DrawRect()
        pic.ScaleTransform(Zoomin, -1)

        ' Segment i joins samples Hvalue + i and Hvalue + i + 1. The test stops before the next
        ' index read would pass 4999.
        For i = 0 To Nzoom - 2

            If Hvalue + i > 4998 Then
                Exit For
            End If
            ' Current in A times 1000 gives mA, minus the vertical offset, over five divisions.
            ' For example, 0.25 A with Vvalue 0 and CurrDiv 100 gives 250 / 500 = 0.5, which is y =
            ' 180.
            Pia = (PD(Hvalue + i) * 1000 - Vvalue) / (CurrDiv * 5)
            Pia1 = (PD(Hvalue + i + 1) * 1000 - Vvalue) / (CurrDiv * 5)
            ' Clamping keeps the trace inside the 0 to 360 band.
            If Pia < 0 Then
                Pia = 0
            End If
            If Pia > 1 Then
                Pia = 1
            End If
            If Pia1 < 0 Then
                Pia1 = 0
            End If

            If Pia1 > 1 Then

                Pia1 = 1

            End If
            pic.DrawLine(MypenVC, i, Pia * 360, i + 1, Pia1 * 360)
        Next
        ' When the loop runs to the end, i is left at Nzoom - 1, so this draws the page's last
        ' segment. The page then has Nzoom segments spanning x 0 to Nzoom. After an early Exit For
        ' the test fails and nothing more is drawn.
        If Hvalue + i <= 4998 Then
            Pia = (PD(Hvalue + i) * 1000 - Vvalue) / (CurrDiv * 5)
            Pia1 = (PD(Hvalue + i + 1) * 1000 - Vvalue) / (CurrDiv * 5)
            If Pia < 0 Then
                Pia = 0
            End If
            If Pia > 1 Then
                Pia = 1
            End If
            If Pia1 < 0 Then
                Pia1 = 0
            End If
            If Pia1 > 1 Then

                Pia1 = 1

            End If
            pic.DrawLine(MypenVC, i, Pia * 360, i + 1, Pia1 * 360)

        End If

        ToolStripStatusLabel.Text = "OK"

    End Sub


    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll

        ' Each scroll step moves by one full page. For example, value 3 at 50 us/div gives Hvalue
        ' 45 and Szoom 3 × 10 × 50 = 1500.
        Szoom = HScrollBar1.Value * 10 * TimeDiv
        Hvalue = HScrollBar1.Value * Nzoom
        ReDrawPcur()

    End Sub


    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

    End Sub

    ''' <summary>
    ''' The box takes focus only while Panel3 shows, so wheel events reach it. PoX and PoY keep the
    ''' last cursor position for the wheel handler.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If Panel3.Visible = True Then
            PictureBox1.Focus()
            PoX = e.X
            PoY = e.Y
        End If
    End Sub


    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp

    End Sub

    ''' <summary>
    ''' Only a cursor inside the 500-pixel band from x = 50 to 550 changes the view. i is the span
    ''' in cycles, j is the cycle under the cursor and k is the cursor time in thousandths of the
    ''' LeftX unit. The span is rescaled about k. For example, LeftX 0, RightX 10, RealCycleTime 100
    ''' and PoX 300 give i 100, j 50 and k 5000.
    ''' </summary>
    Private Sub PictureBox1_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Try
            If ZoomOK Then
                If e.Delta > 0 Then
                    If (PoX >= 50) And (PoX <= 550) Then
                        i = Int((RightX - LeftX) * 1000 / RealCycleTime)
                        k = Int((PoX - 50) / 500 * i) * RealCycleTime + LeftX * 1000
                        j = Int((PoX - 50) / 500 * i)
                        ' A positive delta scales the span by 1.4, but only while it is narrower
                        ' than RealTestTime. In the example, RightX becomes 12 and LeftX becomes
                        ' -2. An overshoot on either side resets the view to the full
                        ' 0..RealTestTime.
                        If (RightX - LeftX) < RealTestTime Then
                            RightX = ((i - j) * 1.4 * RealCycleTime + k) / 1000
                            LeftX = (k - (j) * 1.4 * RealCycleTime) / 1000

                            If RightX > RealTestTime Then
                                RightX = RealTestTime
                                LeftX = 0
                            ElseIf LeftX < 0 Then
                                RightX = RealTestTime
                                LeftX = 0
                            End If

                        End If
                    End If
                Else
                    If (PoX >= 50) And (PoX <= 550) Then
                        ' These are the same figures without Int, so assigning to Integer rounds
                        ' instead of truncating.
                        i = (RightX - LeftX) * 1000 / RealCycleTime
                        k = (PoX - 50) / 500 * i * RealCycleTime + LeftX * 1000
                        j = (PoX - 50) / 500 * i

                        ' A negative delta scales the span by 0.6 while it is wider than 1, so the
                        ' example becomes 2 to 8. If the result is narrower than 1, it snaps to
                        ' the one-unit interval holding the cursor; k 5300 gives 5 to 6.
                        If (RightX - LeftX) > 1 Then
                            RightX = ((i - (j)) * 0.6 * RealCycleTime + k) / 1000
                            LeftX = (k - (j) * 0.6 * RealCycleTime) / 1000

                            If RightX - LeftX < 1 Then
                                LeftX = Fix(k / 1000)
                                RightX = LeftX + 1

                            End If
                        End If
                    End If
                End If
                ' Redraws at once on the box's surface instead of waiting for Paint.
                Using G As Graphics = PictureBox1.CreateGraphics()
                    DrawZoomPix(G)
                End Using
            End If
        Catch exp As Exception
            MessageBox.Show(exp.ToString())
            Exit Sub
        End Try

    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Nothing is drawn while Panel3 is hidden. The zoom view is drawn only when real-time
        ' capture is stopped and ZoomOK is set; otherwise the real-time view is drawn.
        If Panel3.Visible = True Then
            If RealtimeStart = False And ZoomOK = True Then

                DrawZoomPix(e.Graphics)

            Else
                DrawRealTime(e.Graphics)

            End If
        End If
    End Sub

    Private Sub cobCurrdiv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobCurrdiv.SelectedIndexChanged
        Dim vc As Integer
        vc = Val(cobCurrdiv.Text)
        CurrDiv = vc
        If InStr(cobCurrdiv.Text, "mA") Then
            ' The reachable values run from 0 to 1000 / vc. Value is set to the top one, where
            ' Vvalue works out to 0. Setting Value in code does not raise Scroll, so Vvalue is
            ' set to 0 below.
            VScrollBar1.Maximum = 1000 / vc + 9
            VScrollBar1.Value = 1000 / vc
        Else
            VScrollBar1.Maximum = 9
            CurrDiv = 1000
        End If
        Vvalue = 0
        ReDrawPcur()

    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        ' Example: for vc 100 the Maximum is 19. The top position, value 0, gives Vvalue (19 - 0 -
        ' 9) × 100 = 1000 mA, and value 10 gives 0.
        Vvalue = (VScrollBar1.Maximum - VScrollBar1.Value - 9) * CurrDiv
        ReDrawPcur()

    End Sub


    Private Sub ButtonReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReload.Click
        Dim Inp1 As String
        Inp1 = ""
        ' The label is reset and DoEvents runs first so the reset shows before the query blocks.
        System.Windows.Forms.Application.DoEvents()
        LabelSourceDVM.Text = "0.0000 A"
        Try
            ' TimeOutMs is set to NumPulseDelay.Value × 1000 before the query. Any exception
            ' raised while querying leaves "TimeOUT" on the label.
            TimeOutMs = NumPulseDelay.Value * 1000

            PPH.SendQuery("meas:lint?", Inp1)
            LabelSourceDVM.Text = Format(Math.Round(Val(Inp1), 4), "0.0000") & " A"
        Catch ex As Exception
            LabelSourceDVM.Text = "TimeOUT"
        End Try

    End Sub

    Private Sub Pic1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pic1.Click

    End Sub

    Private Sub NumPulseAver_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumPulseAver.ValueChanged
        If IsSendOK = True Then
            SendAverRead()
        End If
    End Sub


    Private Sub Pic1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Pic1.Paint
        DrawProgram(e.Graphics)
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAuto.CheckedChanged


        ' Choosing auto disables the manual time and sends the auto command for the selected type.
        If CheckBoxAuto.Checked Then
            If IsSendOK Then
                NumPulseintTime.Enabled = False
                If cobType.Text = "LINTegration" Then
                    PPH.SendCMD("SENS:LINT:TIME:AUTO")
                    ' IsSendOK is cleared around the cobPulseMode change so that its handler sends
                    ' nothing. It is then set back to True.
                    IsSendOK = False
                    cobPulseMode.SelectedIndex = 0
                    IsSendOK = True
                Else
                    PPH.SendCMD("SENS:PCUR:TIME:AUTO")
                End If
            ElseIf NumPulseintTime.Enabled Then
                ' Only a change the supply has not taken is reverted; the revert itself raises
                ' this handler again and then stops here.
                CheckBoxAuto.Checked = False
            End If
        Else
            ' Leaving auto enables the manual time again and sends it with the routine for the
            ' current type.
            If IsSendOK Then
                NumPulseintTime.Enabled = True
                If cobType.Text = "LINTegration" Then
                    SendLintIntT()
                Else
                    SendIntTime()
                End If
            ElseIf Not NumPulseintTime.Enabled Then
                CheckBoxAuto.Checked = True
            End If
        End If
    End Sub

    Private Sub GroupBoxPicture_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBoxPicture.Paint

    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' ReDrawPcur calls DoEvents, so other handlers can run during the redraw. If one of them
        ' clears TimerOK, the check below stops the timer. Any type other than PCURrent stops the
        ' timer at once.
        TimerOK = True
        If cobType.Text = "PCURrent" Then

            ReDrawPcur()
        Else

            Timer3.Enabled = False
        End If

        If Not TimerOK Then
            Timer3.Enabled = False
        End If

    End Sub


    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub


    Private Sub ProDataGridView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ProDataGridView.CellContentClick

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Draws into a new off-screen MyCanvas bitmap, then copies it to Pic in one call. Axis labels
    ''' and the trace appear only when LastData is set; the frame and grid are always drawn.
    ''' </summary>
    Public Sub DrawProgram(ByVal Pic As System.Drawing.Graphics)
        Dim i As Integer
        Dim j As Integer
        Dim K As Integer
        Dim MyPenP As System.Drawing.Pen
        MyPenP = New System.Drawing.Pen(Color.White, 1)
        Dim ss As String
        ss = ""

        MP = New MyCanvas(Pic1.Width, Pic1.Height, Color.Black)
        MP.MyGraphic.Clear(Color.Black)
        MYpen.Color = Color.White
        MYpen.DashStyle = Drawing2D.DashStyle.Solid
        MyPenP.DashStyle = Drawing2D.DashStyle.Solid
        If LastData Then
            Dim SR As String
            ' The ten 30-pixel divisions share the total time Sum. If Sum is above 1, labels are
            ' in seconds: Sum 5 gives 0.50 per division and labels 0 to 5. Otherwise labels are in
            ' ms: Sum 0.2 gives 20.0 per division and labels 0 to 200.
            If Sum > 1 Then
                SR = FormatNumber(Sum / 10, 2, , , False)

            Else
                SR = FormatNumber(Sum * 100, 1, , , False)

            End If
            Dim MyBrush As SolidBrush = New SolidBrush(Color.White)
            Dim myfont As New Font("Arial", 8)
            For i = 0 To 300 Step 30
                MP.MyGraphic.DrawString(i / 30 * Val(SR), myfont, MyBrush, i + 30, 225)
            Next i
            If Sum > 1 Then
                ss = "T(s)"

            Else
                ss = "T(ms)"

            End If
            MP.MyGraphic.DrawString(ss, myfont, MyBrush, 330, 245)
            For i = 0 To 200 Step 25

                ' Eight 25-pixel divisions each carry the selected value of cobProgramVolt, so
                ' item text "2" labels them 0 to 16.
                MP.MyGraphic.DrawString(Val(cobProgramVolt.Text) * i / 25, myfont, MyBrush, 20, 200 - i + 20)

            Next
            If Val(cobProgramVolt.Text) > 5 Then
                ss = "V(mv)"
            Else
                ss = "V(v)"
            End If
            MP.MyGraphic.DrawString(ss, myfont, MyBrush, 10, 5)

        End If
        ' Puts the origin at the bottom-left of the 300 × 200 plot and flips y so heights grow
        ' upward.
        MP.MyGraphic.TranslateTransform(40, 220)
        MP.MyGraphic.ScaleTransform(1, -1)

        MP.MyGraphic.DrawRectangle(MyPenP, 0, 0, 300, 200)
        MyPenP = New System.Drawing.Pen(Color.Yellow, 0.1)
        MyPenP.DashStyle = Drawing2D.DashStyle.Dash

        For i = 30 To 270 Step 30

            MP.MyGraphic.DrawLine(MyPenP, i, 0, i, 200)

        Next

        For j = 25 To 175 Step 25

            MP.MyGraphic.DrawLine(MyPenP, 0, j, 300, j)

        Next

        If LastData Then

            MyPenP.Color = Color.Red
            MyPenP.DashStyle = Drawing2D.DashStyle.Solid

            K = 0

            For i = 0 To DrawStep

                ' Clamping writes into D itself, so values above the 200-pixel top stay clipped
                ' until cobProgramVolt recomputes them.
                If D(i) > 200 Then D(i) = 200
            Next

            ' Each step draws a flat line of width Tim(i) at height D(i), then a riser to D(i +
            ' 1). K adds up the widths, and the last step's riser has zero length.
            For i = 0 To DrawStep

                MP.MyGraphic.DrawLine(MyPenP, K, D(i), K + Tim(i), D(i))
                If i < DrawStep Then
                    MP.MyGraphic.DrawLine(MyPenP, K + Tim(i), D(i), K + Tim(i), D(i + 1))
                Else
                    MP.MyGraphic.DrawLine(MyPenP, K + Tim(i), D(i), K + Tim(i), D(i))
                End If
                K = K + Tim(i)
            Next
        End If
        Pic.DrawImage(MP.Mybmp, 0, 0)
    End Sub


    Private Sub cobProgramVolt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cobProgramVolt.SelectedIndexChanged
        Dim i As Integer
        Dim VoltDiv As Single
        Select Case cobProgramVolt.SelectedIndex

            Case 4
                VoltDiv = 0.05

            Case 5
                VoltDiv = 0.01

            Case Else
                VoltDiv = Val(cobProgramVolt.Text)

        End Select

        ' ReDim discards the old values. DrawProgram reads D up to DrawStep, so DrawStep has to
        ' stay below numStep.Value.
        ReDim D(0 To numStep.Value - 1)

        For i = 0 To numStep.Value - 1

            ' VoltDiv volts map to one 25 px division. For example, 3 V with VoltDiv 1 gives 75 px.
            ' Indexes 4 and 5 use fixed scales instead of the item text.
            D(i) = DataAll(1, i) * 25 / VoltDiv

        Next
        ' Redraws at once through a temporary Graphics, which Using disposes.
        Using G As Graphics = Pic1.CreateGraphics()
            DrawProgram(G)
        End Using
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        Help.ShowHelp(Me, "Help.chm")

    End Sub

    Private Sub ReadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' All four timers are stopped and PPH is disconnected before ReadForm opens as a modal
        ' dialog. Nothing here restarts them afterwards.
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False
        PPH.disconnect()
        ReadForm.ShowDialog(Me)

    End Sub
End Class
