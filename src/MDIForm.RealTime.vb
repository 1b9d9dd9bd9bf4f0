' Runs the real-time current test for the main form. ButRun_Click polls the PPH object for one
' current reading per RealCycleTime milliseconds, paced by the Windows performance counter, and
' stores each reading in the shared RealCurr array while RealCount counts them. While that loop
' yields with DoEvents, Timer4 fires and calls DrawRealTime, which redraws the whole trace into an
' off-screen MyCanvas bitmap and copies it to PictureBox1. ButStop and the pulse-current menu
' clear RealtimeStart, which ends both the sampling loop and the redraws. After sampling ends,
' ZoomOK lets DrawZoomPix replot just the LeftX to RightX time window of the stored data.
Imports System.Threading
Imports NationalInstruments.VisaNS

Partial Public Class MDIForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ticks per second from QueryPerformanceFrequency, refreshed on every sampling pass and used
    ''' to turn tick differences into milliseconds.
    ''' </summary>
    Private PerformFreq As Long '用于保存当前系统的运行的频率
    ''' <summary>
    ''' DrawRealTime and DrawZoomPix set this pen's colour and dash style, so it must already hold a
    ''' Pen before either runs; otherwise their Try blocks catch the failure and show its message.
    ''' </summary>
    Private MYpen As System.Drawing.Pen '定义画笔
    ''' <summary>
    ''' Replaced by a new canvas sized to PictureBox1 on every redraw, so each frame starts from a
    ''' blank bitmap.
    ''' </summary>
    Private MP As MyCanvas '缓冲区
    ''' <summary>
    ''' Set by ButRun_Click before sampling; clearing it elsewhere makes the sampling loop return at
    ''' its next pass and makes Timer4 skip its redraws.
    ''' </summary>
    Private RealtimeStart As Boolean '定义一个标识变量用于指示实时电流测量是否开始
    ''' <summary>
    ''' Largest and smallest stored reading, found by DrawRealTime over the first RealCount
    ''' readings; DrawZoomPix prints them without recomputing, so they reflect the last live redraw.
    ''' </summary>
    Private Maxvalue As Single
    Private Minvalue As Single
    Private pic As Graphics '脉冲电流波形的画布
    Private MypenVC As New Pen(Color.Red, 1)
    Private PoX As Integer, PoY As Integer
    '缩放与滚动
    Private Szoom As Single
    Private TimeDiv As Single = 16.7
    Private Nzoom As Integer = 5000
    Private Zoomin As Single = 0.1
    Private Tms As String = "ms"
    Private Hvalue As Integer
    Private Vvalue As Single
    Private CurrDiv As Single = 1000
    Private NumVC As Integer = 72
    '程序功能
    Private DataAll As Single(,)
    Private DataError As Boolean
    Private st As Integer = 10
    Private Sum As Single
    Private DrawStep As Integer
    Private Tim() As Single
    Private D() As Single
    Private LastData As Boolean
    Private DataOK As Boolean
    Private AckOK As String = ""
    Private TimerOK As Boolean
    Private LintT As Integer
    ''' <summary>
    ''' ButRun_Click reads this before and after each query; the tick difference divided by
    ''' PerformFreq gives the elapsed time.
    ''' </summary>
    Private Declare Function QueryPerformanceCounter Lib "kernel32" (ByRef lpPerformanceCount As Long) As Long '获取时钟周期数
    Private Declare Function QueryPerformanceFrequency Lib "kernel32" (ByRef lpFrequency As Long) As Long '获取时钟频率

    ''' <summary>
    ''' Shuts everything down before the read dialog: stops all four timers, sends the output-off
    ''' command, resets the output and source labels, disconnects PPH and only then opens ReadForm
    ''' modally.
    ''' </summary>
    Private Sub SaveVANDIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveVANDIToolStripMenuItem.Click
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False
        PPH.SendCMD("outp off")
        LabelOutput.Text = "OFF"
        LabelOutput.ForeColor = Color.Red
        If cobType.Text = "V AND I" Then Timer1.Enabled = False
        Me.LabelSourceVolt.Text = "0.000   V"
        Me.LabelSourceCurr.Text = "0.0000  A"
        PPH.disconnect()
        ReadForm.ShowDialog(Me)
    End Sub

    Private Sub Panel1_Paint_1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub HelpMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenu.Click

    End Sub

    ''' <summary>
    ''' Switches the picture area to the live-current view: stops Timer1 to Timer3, shows Panel3 and
    ''' paints the plot background black; Timer4 is left for ButRun_Click to start.
    ''' </summary>
    Private Sub RealTimeCurrentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RealTimeCurrentToolStripMenuItem.Click
        Me.Timer1.Enabled = False
        Me.Timer2.Enabled = False
        Me.Timer3.Enabled = False
        Me.GroupBoxPicture.Text = "Real Time Current"
        Me.Panel3.Visible = True
        Me.PictureBox1.BackColor = Color.Black
    End Sub

    ''' <summary>
    ''' Clears RealtimeStart first, so a running sampling loop ends at its next pass, then hides
    ''' Panel3, stops Timer4 and turns the background white.
    ''' </summary>
    Private Sub PulseCurrentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PulseCurrentToolStripMenuItem.Click
        RealtimeStart = False
        Me.Panel3.Visible = False
        Me.Timer4.Enabled = False
        Me.GroupBoxPicture.Text = "Pulse Current Waveform"
        Me.PictureBox1.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Samples current for RealTestTime seconds at one reading per RealCycleTime milliseconds; the
    ''' buttons and the Action menu stay disabled for the run and are re-enabled on a normal end or
    ''' on any exception.
    ''' </summary>
    Private Sub ButRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButRun.Click

        Dim i As Integer
        Dim curr As String = ""
        Dim Clock1 As Long, Clock2 As Long
        Dim dbtime As Long

        Try
            ' ReDim clears the previous run's readings; 60001 slots are available, and with the
            ' default settings only 3333 of them are used.
            ReDim RealCurr(60000)
            Me.ButRun.Enabled = False
            Me.ButSetting.Enabled = False
            Me.ButData.Enabled = False
            Me.ActionToolStripMenuItem.Enabled = False
            ' Number of readings is test time in seconds over cycle time in milliseconds, e.g. 100
            ' s * 1000 / 30 ms = 3333.3, which Int truncates to 3333.
            i = Int(RealTestTime * 1000 / RealCycleTime)

            Me.Timer1.Stop()
            Me.Timer1.Enabled = False
            Me.Timer2.Stop()
            Me.Timer2.Enabled = False
            Me.Timer3.Stop()
            Me.Timer3.Enabled = False

            ' Timer4 redraws the live trace; its ticks are only handled during the DoEvents call
            ' inside the loop below.
            Me.Timer4.Enabled = True
            Me.Timer4.Start()

            RealtimeStart = True

            ' RealCount serves both as the next write index and as the count the drawing code
            ' reads.
            RealCount = 0


            Do While (RealCount < i)
                ' Clock1 is taken before the query, so the time the instrument takes to answer
                ' counts toward the cycle.
                QueryPerformanceFrequency(PerformFreq)
                QueryPerformanceCounter(Clock1)

                ' Lets ButStop or the pulse-current menu end the run midway; this return skips the
                ' cleanup after the loop, and ButStop re-enables the buttons itself.
                If RealtimeStart = False Then Exit Sub
                PPH.SendQuery("meas:curr?", curr)
                ' Val reads the leading numeric part of the reply text; a reply with no number
                ' gives 0.
                RealCurr(RealCount) = Val(curr)
                RealCount = RealCount + 1
                QueryPerformanceCounter(Clock2)
                ' Pumps the message queue so Timer4 ticks and button clicks run while this loop
                ' holds the UI thread.
                System.Windows.Forms.Application.DoEvents()
                ' Elapsed ms = 1000 * ticks / ticks per second, e.g. 30,000 ticks at 10,000,000
                ' per second gives 3 ms.
                dbtime = (1000 * (Clock2 - Clock1)) / PerformFreq
                ' Busy-waits the rest of the cycle; if the query alone took longer than
                ' RealCycleTime, no wait happens and the next reading starts at once.
                Do While dbtime < RealCycleTime
                    QueryPerformanceCounter(Clock2)
                    dbtime = (1000 * (Clock2 - Clock1)) / PerformFreq
                Loop
            Loop

            ' Normal end: stops the live redraw and sets ZoomOK so DrawZoomPix will plot the
            ' stored trace.
            Me.Timer4.Stop()
            Me.Timer4.Enabled = False
            RealtimeStart = False
            ZoomOK = True
            Me.ButRun.Enabled = True
            Me.ButSetting.Enabled = True
            Me.ButData.Enabled = True
            Me.ActionToolStripMenuItem.Enabled = True
            MessageBox.Show("Read End!")
        Catch ex As Exception
            ' ZoomOK is cleared so DrawZoomPix does not plot a run that ended with an exception.
            ZoomOK = False
            RealtimeStart = False
            Me.ButRun.Enabled = True
            Me.ButSetting.Enabled = True
            Me.ButData.Enabled = True
            Me.ActionToolStripMenuItem.Enabled = True
            MessageBox.Show("Connection Error!")
        End Try
    End Sub
    ''' <summary>
    ''' Redraws the whole stored run onto Pic: fixed axes and grid, labels from LeftX/RightX and
    ''' RealMinY/RealMaxY, then a red line through every recorded reading spread across the full
    ''' test time.
    ''' </summary>
    Public Sub DrawRealTime(ByVal Pic As System.Drawing.Graphics)

        Dim I As Integer
        Dim MyPenBack As New System.Drawing.Pen(System.Drawing.Color.White, 2)
        Dim MyBrush As SolidBrush
        MyBrush = New SolidBrush(Color.Yellow)
        Dim MyFont As System.Drawing.Font
        MyFont = New Font("Arial", 10)
        Dim a As Single, b As Single, c As Single, d As Single
        Try

            MP = New MyCanvas(PictureBox1.Width, PictureBox1.Height, PictureBox1.BackColor)
            MP.MyGraphic.Clear(PictureBox1.BackColor)
            Me.MYpen.Color = System.Drawing.Color.Green
            Me.MYpen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            MyPenBack.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            ' Both bounds start from the first element, so with RealCount 0 they are simply
            ' RealCurr(0).
            Maxvalue = RealCurr(0)
            Minvalue = RealCurr(0)

            For I = 0 To RealCount - 1
                If Maxvalue < RealCurr(I) Then
                    Maxvalue = RealCurr(I)
                End If
                If Minvalue > RealCurr(I) Then
                    Minvalue = RealCurr(I)
                End If
            Next
            '绘制X坐标
            MP.MyGraphic.RotateTransform(-90)
            ' The vertical label is drawn in a frame rotated by -90 degrees, so (-195, 1) is
            ' measured along the rotated axes; the rotation is undone right after.
            If RealCycleTime > 1000 Then
                MP.MyGraphic.DrawString("I(A)", MyFont, MyBrush, -195, 1)       '绘制Y坐标
            Else
                MP.MyGraphic.DrawString("I(mA)", MyFont, MyBrush, -195, 1)       '绘制Y坐标
            End If
            MP.MyGraphic.RotateTransform(90)
            MP.MyGraphic.DrawString("Time(S)", MyFont, MyBrush, 270, 395)
            '绘制X坐标数字
            MyBrush = New SolidBrush(Color.GreenYellow)
            MyFont = New Font("Arial", 7)
            ' Eleven labels at x = 50..550 pixels, each LeftX plus a tenth of the window per step,
            ' e.g. LeftX 0 and RightX 100 give 0.0 at x 50, 10.0 at x 100 and 100.0 at x 550.
            For I = 50 To 550 Step 50 '绘制X坐标数字，每50CWidth像素点绘制一个标点
                MP.MyGraphic.DrawString(Format(Math.Round(((RightX - LeftX) / 10) * ((I / 50) - 1.0) + LeftX, 1), "0.0"), MyFont, MyBrush, I - 10, 375)
            Next

            MP.MyGraphic.DrawString(Format(Math.Round(RealMaxY, 1), "0.0"), MyFont, MyBrush, 20, 15)
            ' The loop stops at 315, giving nine labels of RealMinY plus tenths of the range, e.g.
            ' 0..100 gives 10.0 at y 330 and 90.0 at y 50; the bounds themselves are drawn
            ' separately at y 15 and y 365.
            For I = 35 To 330 Step 35 '绘制Y坐标数字，每35CHeight像素点绘制一个标点
                MP.MyGraphic.DrawString(Format(Math.Round(((RealMaxY - RealMinY) / 10) * ((I / 35)) + RealMinY, 1), "0.0"), MyFont, MyBrush, 20, 365 - I)
            Next

            MP.MyGraphic.DrawString(Format(Math.Round(RealMinY, 1), "0.0"), MyFont, MyBrush, 20, 365)

            MyBrush = New SolidBrush(Color.Yellow)
            MyFont = New Font("Arial", 8)
            ' Readings are multiplied by 1000 wherever they are shown or compared with RealMaxY
            ' and RealMinY.
            MP.MyGraphic.DrawString("MAX: " & Str(Maxvalue * 1000), MyFont, MyBrush, 400, 400)
            MP.MyGraphic.DrawString("MIN: " & Str(Minvalue * 1000), MyFont, MyBrush, 500, 400)
            ' From here on plot units apply: origin at pixel (50, 370), y grows upward, 5000
            ' x-units span 500 pixels and 350 y-units span 350 pixels; the text above is drawn
            ' first so it is not mirrored.
            MP.MyGraphic.TranslateTransform(50, 370)
            MP.MyGraphic.ScaleTransform(0.1, -1)
            MP.MyGraphic.DrawRectangle(MyPenBack, 0, 0, 5000, 350)
            MyPenBack = New Pen(Color.Gray, 0.5)
            MyPenBack.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            '绘制横向虚线
            For I = 500 To 4500 Step 500
                MP.MyGraphic.DrawLine(MyPenBack, I, -8, I, 350)
            Next
            '绘制纵向虚线
            For I = 250 To 4750 Step 500
                MP.MyGraphic.DrawLine(MyPenBack, I, 0, I, -8)
            Next
            '绘制刻度　X轴
            For I = 50 To 4950 Step 50
                MP.MyGraphic.DrawLine(MyPenBack, I, 0, I, -3)
            Next
            '绘制刻度　Y轴
            For I = 35 To 325 Step 35
                MP.MyGraphic.DrawLine(MyPenBack, 0, I, 5000, I)
            Next

            If RealCount > 2 Then
                MyPenBack.Color = System.Drawing.Color.Red
                MyPenBack.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                For I = 0 To RealCount - 2
                    ' Readings above RealMaxY are pinned to the top edge; otherwise the mapping is
                    ' linear, e.g. range 0..100 and a reading of 0.05 gives 50, drawn at y 175.
                    If RealCurr(I) * 1000 > RealMaxY Then
                        d = 350
                    Else
                        d = (((RealCurr(I) * 1000) - RealMinY) / (RealMaxY - RealMinY)) * 350
                    End If
                    If RealCurr(I + 1) * 1000 > RealMaxY Then
                        b = 350
                    Else
                        b = (((RealCurr(I + 1) * 1000) - RealMinY) / (RealMaxY - RealMinY)) * 350
                    End If
                    ' X spreads the expected reading count over 5000 units whatever LeftX and
                    ' RightX are, e.g. the defaults give 3333.3 readings, so reading 1000 lands at
                    ' 1500 units (150 pixels).
                    a = ((I * 5000) / ((RealTestTime * 1000) / RealCycleTime))
                    c = (((I + 1) * 5000) / ((RealTestTime * 1000) / RealCycleTime))
                    MP.MyGraphic.DrawLine(MyPenBack, a, d, c, b)
                Next
            End If
            ' The finished bitmap is copied in a single call, so the target never shows a
            ' half-drawn frame.
            Pic.DrawImage(MP.Mybmp, 0, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same frame and labels as DrawRealTime, but the trace covers only LeftX to RightX seconds
    ''' stretched over the full width, and only when ZoomOK is set; MAX and MIN come from the last
    ''' DrawRealTime.
    ''' </summary>
    Public Sub DrawZoomPix(ByVal Pic As System.Drawing.Graphics)
        Dim I As Integer, J As Integer, K As Integer
        Dim MyPenBack As New System.Drawing.Pen(System.Drawing.Color.White, 2)
        Dim MyBrush As SolidBrush
        MyBrush = New SolidBrush(Color.Yellow)
        Dim MyFont As System.Drawing.Font
        MyFont = New Font("Arial", 10)
        Dim a As Single, b As Single, c As Single, d As Single
        Try

            MP = New MyCanvas(PictureBox1.Width, PictureBox1.Height, PictureBox1.BackColor)
            MP.MyGraphic.Clear(PictureBox1.BackColor)
            Me.MYpen.Color = System.Drawing.Color.Green
            Me.MYpen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            MyPenBack.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            '绘制X坐标
            MP.MyGraphic.RotateTransform(-90)
            If RealCycleTime > 1000 Then
                MP.MyGraphic.DrawString("I(A)", MyFont, MyBrush, -195, 1)       '绘制Y坐标
            Else
                MP.MyGraphic.DrawString("I(mA)", MyFont, MyBrush, -195, 1)       '绘制Y坐标
            End If
            MP.MyGraphic.RotateTransform(90)
            MP.MyGraphic.DrawString("Time(S)", MyFont, MyBrush, 270, 395)
            '绘制X坐标数字
            MyBrush = New SolidBrush(Color.GreenYellow)
            MyFont = New Font("Arial", 7)
            For I = 50 To 550 Step 50 '绘制X坐标数字，每50CWidth像素点绘制一个标点
                MP.MyGraphic.DrawString(Format(Math.Round(((RightX - LeftX) / 10) * ((I / 50) - 1.0) + LeftX, 1), "0.0"), MyFont, MyBrush, I - 10, 375)
            Next

            MP.MyGraphic.DrawString(Format(Math.Round(RealMaxY, 1), "0.0"), MyFont, MyBrush, 20, 15)
            For I = 35 To 330 Step 35 '绘制Y坐标数字，每35CHeight像素点绘制一个标点
                MP.MyGraphic.DrawString(Format(Math.Round(((RealMaxY - RealMinY) / 10) * ((I / 35)) + RealMinY, 1), "0.0"), MyFont, MyBrush, 20, 365 - I)
            Next
            MP.MyGraphic.DrawString(Format(Math.Round(RealMinY, 1), "0.0"), MyFont, MyBrush, 20, 365)

            MyBrush = New SolidBrush(Color.Yellow)
            MyFont = New Font("Arial", 8)
            MP.MyGraphic.DrawString("MAX: " & Str(Maxvalue * 1000), MyFont, MyBrush, 400, 400)
            MP.MyGraphic.DrawString("MIN: " & Str(Minvalue * 1000), MyFont, MyBrush, 500, 400)
            MP.MyGraphic.TranslateTransform(50, 370)
            MP.MyGraphic.ScaleTransform(0.1, -1)
            MP.MyGraphic.DrawRectangle(MyPenBack, 0, 0, 5000, 350)
            MyPenBack = New Pen(Color.Gray, 0.5)
            MyPenBack.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
            '绘制横向虚线
            For I = 500 To 4500 Step 500
                MP.MyGraphic.DrawLine(MyPenBack, I, -8, I, 350)
            Next
            '绘制纵向虚线
            For I = 250 To 4750 Step 500
                MP.MyGraphic.DrawLine(MyPenBack, I, 0, I, -8)
            Next
            '绘制刻度　X轴
            For I = 50 To 4950 Step 50
                MP.MyGraphic.DrawLine(MyPenBack, I, 0, I, -3)
            Next
            '绘制刻度　Y轴
            For I = 35 To 325 Step 35
                MP.MyGraphic.DrawLine(MyPenBack, 0, I, 5000, I)
            Next

            If ZoomOK = True Then
                MyPenBack.Color = System.Drawing.Color.Red
                MyPenBack.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                ' First and last reading index of the window, rounded on Integer assignment, e.g.
                ' LeftX 10, RightX 20 and 30 ms give J = 333.33 → 333 and K = 666.67 - 2 → 665,
                ' then K is capped at RealCount - 2.
                J = (LeftX - 0) * 1000 / RealCycleTime
                K = ((RightX * 1000) / RealCycleTime) - 2
                If K > RealCount - 2 Then K = RealCount - 2
                ' Reads RealCurr(I + 1), so LeftX must not be negative; K + 1 goes no further than
                ' the last sample recorded, RealCount - 1.
                For I = J To K
                    ' Maps the window onto 0..5000: with the numbers above, reading 500 gives (500
                    ' - 333.33) * 5000 / 333.33 = 2500, the middle, and reading 333 lands 5 units
                    ' left of the frame.
                    a = (I - LeftX * 1000 / RealCycleTime) * 5000 / ((RightX - LeftX) * 1000 / RealCycleTime)
                    c = ((I + 1) - LeftX * 1000 / RealCycleTime) * 5000 / ((RightX - LeftX) * 1000 / RealCycleTime)
                    ' Same vertical mapping and top clamp as DrawRealTime.
                    If RealCurr(I) * 1000 > RealMaxY Then
                        d = 350
                    Else
                        d = (((RealCurr(I) * 1000) - RealMinY) / (RealMaxY - RealMinY)) * 350
                    End If
                    If RealCurr(I + 1) * 1000 > RealMaxY Then
                        b = 350
                    Else
                        b = (((RealCurr(I + 1) * 1000) - RealMinY) / (RealMaxY - RealMinY)) * 350
                    End If
                    MP.MyGraphic.DrawLine(MyPenBack, a, d, c, b)
                Next
            End If
            Pic.DrawImage(MP.Mybmp, 0, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Opens SettingForm modally with this form as owner.
    ''' </summary>
    Private Sub ButSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSetting.Click
        SettingForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Draws through a temporary Graphics from PictureBox1 that Using disposes after each tick; any
    ''' drawing error stops the timer, so its message appears once instead of on every tick.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Try
            If RealtimeStart = True Then
                Using G As Graphics = Me.PictureBox1.CreateGraphics
                    Me.DrawRealTime(G)
                End Using
            End If
        Catch ex As Exception
            Timer4.Stop()
            Timer4.Enabled = False
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing RealtimeStart ends the ButRun_Click loop at its next pass and stops live redraws;
    ''' ZoomOK lets the readings gathered so far be zoomed.
    ''' </summary>
    Private Sub ButStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButStop.Click
        RealtimeStart = False
        ButRun.Enabled = True
        ButSetting.Enabled = True
        Me.ButData.Enabled = True
        ZoomOK = True
        Me.ActionToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens DataForm modally with this form as owner.
    ''' </summary>
    Private Sub ButData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButData.Click
        DataForm.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Sends two setup commands to PPH, enables the two division combo boxes and calls DrawPcur;
    ''' the status label shows the reading text during the call and "OK" after it returns.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.ToolStripStatusLabel.Text = "Reading........."
        PPH.SendCMD("sens:pcur:sync off") '必须
        PPH.SendCMD("SENS:PCUR:AVER 5000")
        Me.cobCurrdiv.Enabled = True
        Me.cobTimediv.Enabled = True
        DrawPcur()

        Me.ToolStripStatusLabel.Text = "OK"
    End Sub

End Class
