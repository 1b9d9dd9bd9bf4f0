' Polls the source instrument through PPH for measured and set values, draws the plot grid, and
' edits, checks, saves, loads and uploads a stepped program of time and voltage pairs. Program
' data lives in the two-row DataAll array, with row 0 for times and row 1 for voltages, and is
' shared by the grid, the file routines, the preview and the upload. The usual order is to fill or
' load the grid, press View so that GetData validates it into DataAll and enables Send, and then
' send it. While sending, every timer is stopped so polling does not mix with the upload.
Imports System.IO
Imports System.Globalization


Partial Public Class MDIForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the present current and shows it in LabelSourceDVM with four decimals, the same label
    ''' ReadDVM writes. On any failure it stops Timer2 so the timer does not keep raising the same
    ''' error.
    ''' </summary>
    Sub ReadNpcur()
        Dim Reply As String = ""
        Try
            PPH.SendQuery("meas:pcur?", Reply)
            LabelSourceDVM.Text = Format(Math.Round(Val(Reply), 4), "0.0000") & " A"
        Catch ex As Exception
            Timer2.Enabled = False
            MsgBox("Connected Error!")
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Reads the measured current. On the 5mA range the reply is in amps and is multiplied by 1000,
    ''' so a reply of 0.0012345 shows as 1.2345mA. On a failure it stops Timer1 before showing the
    ''' message.
    ''' </summary>
    Sub ReadNrc()
        Dim Reply, Unit As String
        Reply = ""
        Unit = ""
        Try
            PPH.SendQuery("meas:curr?", Reply)
            If (cobRang.Text = "5mA") Then
                Unit = "mA"
                LabelSourceCurr.Text = Format(Math.Round(Val(Reply) * 1000, 4), "0.0000") & Unit
            Else
                Unit = " A"
                LabelSourceCurr.Text = Format(Math.Round(Val(Reply), 4), "0.0000") & Unit
            End If
        Catch ex As Exception
            Timer1.Enabled = False
            MsgBox("Connected Error!")
            Exit Sub
        End Try
    End Sub


    Sub ReadNrv()
        Dim Reply As String = ""
        ' Errors are ignored here. If Reply stays empty, Val gives 0 and the label shows 0.000 V.
        On Error Resume Next
        PPH.SendQuery("meas:volt?", Reply)
        LabelSourceVolt.Text = Format(Math.Round(Val(Reply), 3), "0.000") & " V"

    End Sub

    ''' <summary>
    ''' Reads the DVM input with three decimals and stops Timer2 on failure, the same as ReadNpcur.
    ''' </summary>
    Sub ReadDVM()
        Dim Reply As String = ""
        Try
            PPH.SendQuery("meas:dvm?", Reply)
            LabelSourceDVM.Text = Format(Math.Round(Val(Reply), 3), "0.000") & "  v"
        Catch ex As Exception
            Timer2.Enabled = False
            MsgBox("Connected Error!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current setpoint into NumCurr, then refreshes the measured current label. A
    ''' failure in either step goes to the one message.
    ''' </summary>
    Sub ReadCurrent()
        Dim Reply As String = ""
        Try
            PPH.SendQuery("sour:curr?", Reply)
            NumCurr.Value = Val(Reply)
            Call ReadNrc()
        Catch ex As Exception
            MsgBox("Connected Error!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Loads the voltage setpoint into NumVolt, then refreshes the measured voltage. Errors inside
    ''' ReadNrv are swallowed there, so only the setpoint query or the assignment can reach this
    ''' Catch.
    ''' </summary>
    Sub ReadVoltage()
        Dim Reply As String = ""
        Try
            PPH.SendQuery("sour:volt?", Reply)
            NumVolt.Value = Val(Reply)
            Call ReadNrv()
        Catch ex As Exception
            MsgBox("Connected Error!")
            Exit Sub
        End Try
    End Sub

    Sub DrawRect()
        Dim I As Integer
        Dim J As Integer
        Dim MySolidBrush As New SolidBrush(Color.Black)
        Dim StrFont As New Font("Arial", 8)

        ' Disposes the Graphics from the previous call before making a new one for the picture
        ' box.
        If pic IsNot Nothing Then pic.Dispose()
        pic = PictureBox1.CreateGraphics
        pic.Clear(Color.White)
        MYpen = New Pen(Color.Black, 1)
        MYpen.DashStyle = Drawing2D.DashStyle.Solid
        ' Moves the origin to (40, 390) and flips Y, so the 500 by 360 plot box grows up and to
        ' the right from the lower left corner.
        pic.TranslateTransform(40, 390)
        pic.ScaleTransform(1, -1)
        pic.DrawRectangle(MYpen, 0, 0, 500, 360)
        MYpen = New Pen(Color.Green, 1)
        MYpen.DashStyle = Drawing2D.DashStyle.Dash

        ' Dashed grid lines mark 10 columns of 50 units and 5 rows of 72 units.
        For I = 50 To 450 Step 50
            pic.DrawLine(MYpen, I, 0, I, 360)
        Next
        For J = 72 To 288 Step 72
            pic.DrawLine(MYpen, 0, J, 500, J)
        Next
        MYpen = New Pen(Color.Black, 1)
        MYpen.DashStyle = Drawing2D.DashStyle.Solid
        ' Flips Y back so text is not drawn mirrored. From here upward is negative Y, so the axis
        ' labels use -J and the "I(mA)" title at -380 sits just above the box.
        pic.ScaleTransform(1, -1)

        For I = 0 To 500 Step 50
            ' The label under column k reads Szoom + k * TimeDiv.
            pic.DrawString(Format(Szoom + TimeDiv * (I / 50), "0.0"), StrFont, MySolidBrush, I - 10, 5)
        Next

        For J = 0 To 360 Step 72
            ' The label at height J reads Vvalue + CurrDiv * J / NumVC, for J = 0, 72, ... 360.
            pic.DrawString(Str(Vvalue + CurrDiv * J / NumVC), StrFont, MySolidBrush, -30, 0 - J - 5)
        Next


        pic.DrawString("I(mA)", StrFont, MySolidBrush, 0, -380)
        pic.DrawString("T(" & Tms & ")", StrFont, MySolidBrush, 470, 15)

    End Sub

    ''' <summary>
    ''' Only resets the shared pen to solid black, 1 pixel wide. DrawVS does the same.
    ''' </summary>
    Sub DrawHS()
        MYpen = New Pen(Color.Black, 1)
        MYpen.DashStyle = Drawing2D.DashStyle.Solid
    End Sub

    Sub DrawVS()
        MYpen = New Pen(Color.Black, 1)
        MYpen.DashStyle = Drawing2D.DashStyle.Solid
    End Sub

    Private Sub MDIForm_PaddingChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MDIForm_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub ConnectMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click, ConnectMenu.Click
        ConnectForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Writes a program as comma-separated text: a limit current line, a steps line, a column
    ''' header, then one "index,time,voltage," row per step taken from PointArray rows 0 and 1.
    ''' ReadFile expects this layout. An existing file is overwritten, and a blank name only brings
    ''' up a prompt.
    ''' </summary>
    Private Sub WriteToFile(ByVal FileName As String, ByVal PointArray As Single(,), ByVal Current As Double, ByVal Steps As Long)
        Dim Fileinfo As StreamWriter
        Dim j As Integer

        If Not (Trim(FileName) = "") Then
            Fileinfo = New StreamWriter(FileName, False)

            Try

                With Fileinfo


                    .WriteLine("LimitCurrent(A):," & Current & ",")
                    .WriteLine("Steps:," & Steps & ",")
                    .WriteLine("Step" & "," & "Time(s)" & "," & "Voltage(v)" & "," & ",")

                    For j = 0 To Steps - 1

                        .WriteLine(j & "," & PointArray(0, j) & "," & PointArray(1, j) & ",")
                    Next

                End With

            Catch exc As Exception
                MsgBox(exc.ToString)

            Finally
                Fileinfo.Close()
            End Try

        Else
            MsgBox("Please enter filename.")
        End If


    End Sub

    ''' <summary>
    ''' Setting numStep first lets numStep_ValueChanged resize the grid to Nstep rows before the
    ''' cells are filled. Column 1 gets times and column 2 gets voltages from DataAll.
    ''' </summary>
    Private Sub WritetoDataGrid(ByVal CurrentLimit As Single, ByVal Nstep As Integer)
        Dim I As Integer
        numStep.Value = Nstep
        NumLimitCurr.Value = CurrentLimit
        For I = 0 To Nstep - 1
            ProDataGridView.CurrentCell = ProDataGridView(1, I)
            ProDataGridView.CurrentCell.Value = DataAll(0, I)
            ProDataGridView.CurrentCell = ProDataGridView(2, I)
            ProDataGridView.CurrentCell.Value = DataAll(1, I)
        Next
    End Sub

    ''' <summary>
    ''' Busy-waits for DelayNum milliseconds using the high-resolution counter. Elapsed ticks
    ''' divided by the frequency gives seconds, so with a frequency of 10,000,000 a delay of 5 ends
    ''' after 50,000 ticks. If no frequency is available, the program ends.
    ''' </summary>
    Private Sub Delay(ByVal DelayNum As Long)
        Dim Freq1 As Long
        Dim Time0 As Long
        Dim Time1 As Long
        If QueryPerformanceFrequency(Freq1) = 0 Then
            End
        Else
            QueryPerformanceCounter(Time0)

            Do
                QueryPerformanceCounter(Time1)

            Loop Until ((Time1 - Time0) / Freq1) * 1000 >= DelayNum
        End If
    End Sub

    ''' <summary>
    ''' Checks grid rows 0 to St - 1 and stores them in DataAll, which the caller must already have
    ''' sized to at least St columns. Times in column 1 must be numeric and between 0.001 and 3600.
    ''' Voltages in column 2 have only an upper bound: 15.2 when the limit current is below 3.2, and
    ''' 9.2 otherwise. The first bad cell shows a message, sets DataError and stops. DataError is
    ''' cleared only after every cell passes.
    ''' </summary>
    Private Sub GetData(ByVal Data As Single(,), ByVal St As Integer)
        Data = New Single(1, St - 1) {}
        Dim x As Integer, temp As Single, temp1 As Single

        For x = 0 To St - 1
            ProDataGridView.CurrentCell = ProDataGridView(1, x)
            If (IsNumeric(ProDataGridView.CurrentCell.Value)) Then
                temp = ProDataGridView.CurrentCell.Value
                If ((temp >= 0.001) And (temp <= 3600)) Then
                    DataAll(0, x) = temp
                Else
                    MsgBox("Data Error!")
                    DataError = True
                    Exit Sub
                End If
            Else
                MsgBox("Data Error!")
                DataError = True
                Exit Sub
            End If
        Next
        For x = 0 To St - 1
            ProDataGridView.CurrentCell = ProDataGridView(2, x)
            If (IsNumeric(ProDataGridView.CurrentCell.Value)) Then
                temp1 = ProDataGridView.CurrentCell.Value
                If (NumLimitCurr.Value < 3.2) Then
                    If (temp1 <= 15.2) Then
                        DataAll(1, x) = temp1
                    Else
                        MsgBox("Data Error!")
                        DataError = True
                        Exit Sub
                    End If
                Else
                    If (temp1 <= 9.2) Then
                        DataAll(1, x) = temp1

                    Else
                        MsgBox("Data Error!")
                        DataError = True
                        Exit Sub
                    End If
                End If
            Else
                MsgBox("Data Error!")
                DataError = True
                Exit Sub
            End If
        Next
        DataError = False
    End Sub

    ''' <summary>
    ''' Reads the file twice. The first pass looks only at the first two lines, since i counts from
    ''' -2, and accepts a step count from 1 to 20. The second pass skips three header lines, since
    ''' itmp counts from -3, then reads Tempstp data rows into DataAll.
    ''' </summary>
    Private Sub ReadFile(ByVal FileName As String)
        Dim strFileLine As String
        Dim Readsuccess As Boolean
        Dim TempCurrent As Single
        Dim itmp As Integer = -3
        Dim Tempstp As Integer
        Dim arrData As String()
        Dim i As Integer = -2
        Dim StreamReading As StreamReader
        Dim StreamHeader As StreamReader
        If (Not (Trim(FileName) = "")) And My.Computer.FileSystem.FileExists(FileName) Then

            Try
                StreamHeader = New StreamReader(FileName, False)
                ' Peek returns -1 at end of file, so a short file ends the loop early and leaves
                ' Readsuccess False.
                While StreamHeader.Peek > 0 And i < 0
                    If i < 0 Then
                        strFileLine = StreamHeader.ReadLine()

                        'Split the line 
                        arrData = Split(strFileLine, ",")

                        Select Case LCase(Trim(Replace(arrData(0), " ", "")))
                            Case "limitcurrent(a):", "limitcurrent(a)"
                                TempCurrent = Single.Parse(arrData(1), NumberStyles.AllowDecimalPoint)
                            Case "steps:", "steps"
                                ' With NumberStyles.None the count must be plain digits with no
                                ' sign or spaces.
                                Tempstp = Long.Parse(arrData(1), NumberStyles.None)
                                If (Tempstp > 0) And (Tempstp <= 20) Then
                                    Readsuccess = True
                                Else
                                    Readsuccess = False
                                End If
                        End Select

                    End If
                    i = i + 1
                End While

                StreamHeader.Close()
                If Not (Readsuccess) Then
                    MsgBox("File format error!")
                    Exit Sub
                End If
                StreamReading = New StreamReader(FileName, False)
                ' DataAll is resized to the header's step count before any data row is stored in
                ' it.
                ReDim DataAll(1, Tempstp - 1)
                While StreamReading.Peek > 0 And itmp < Tempstp

                    If itmp < 0 Then
                        strFileLine = StreamReading.ReadLine()
                        arrData = Split(strFileLine, ",")


                        Select Case LCase(Trim(Replace(arrData(0), " ", "")))
                            Case "limitcurrent(a):", "limitcurrent(a)"
                                TempCurrent = Single.Parse(arrData(1), NumberStyles.AllowDecimalPoint)
                            Case "steps:", "steps"
                                Tempstp = Long.Parse(arrData(1), NumberStyles.None)
                                If (Tempstp > 0) Then
                                    Readsuccess = True
                                Else
                                    Readsuccess = False
                                End If

                        End Select

                    ElseIf itmp >= 0 Then
                        strFileLine = StreamReading.ReadLine()
                        arrData = Split(strFileLine, ",")
                        ' Field 1 is the time and field 2 the voltage, matching the rows
                        ' WriteToFile writes.
                        DataAll(0, itmp) = Val(arrData(1))
                        DataAll(1, itmp) = Val(arrData(2))

                    End If
                    itmp = itmp + 1
                End While
                ' Pushes the loaded limit and steps into the controls and the grid.
                WritetoDataGrid(TempCurrent, Tempstp)

            Catch ex As Exception
                MsgBox(ex.ToString)
            Finally
                ' The first pass is closed here too, for a header line that does not parse.
                If (StreamHeader IsNot Nothing) Then StreamHeader.Close()
                If (StreamReading IsNot Nothing) Then
                    StreamReading.Close()
                End If

            End Try

        End If
    End Sub

    ''' <summary>
    ''' st holds the current row count. Growing adds rows and numbers column 0 with the row index.
    ''' Shrinking removes the row at the new count over and over, because each removal moves the
    ''' next row into that index. For example, going from 5 to 3 removes index 3 twice. Rows change
    ''' only after Loaded is set.
    ''' </summary>
    Private Sub numStep_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numStep.ValueChanged
        Dim I As Integer
        If (Loaded = True) Then
            If (numStep.Value > st) Then
                For I = st To numStep.Value - 1
                    ProDataGridView.Rows.Add()
                    ProDataGridView.Rows(I).Cells(0).Value = I
                Next
            ElseIf (numStep.Value < st) Then
                For I = numStep.Value To st - 1
                    ProDataGridView.Rows.RemoveAt(numStep.Value)
                Next

            End If
            st = numStep.Value
        Else
            Loaded = False

        End If
    End Sub
    Private Sub ButtonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonView.Click
        Dim K As Integer
        Dim VoltDiv As Single
        Sum = 0.0
        ' Items 4 and 5 of the scale list have fixed values. Any other item is parsed from its
        ' text.
        Select Case cobProgramVolt.SelectedIndex
            Case 4
                VoltDiv = 0.05
            Case 5
                VoltDiv = 0.01
            Case Else
                VoltDiv = Val(cobProgramVolt.Text)
        End Select
        ' GetData fills the freshly sized DataAll. Nothing is drawn or enabled when validation
        ' fails.
        If numStep.Value > 0 Then
            ReDim DataAll(1, numStep.Value - 1)
            GetData(DataAll, numStep.Value)
            If DataError = True Then Exit Sub
            For K = 0 To numStep.Value - 1
                Sum = DataAll(0, K) + Sum
            Next K
            DrawStep = numStep.Value - 1
            ReDim Tim(numStep.Value - 1)
            ReDim D(numStep.Value - 1)
            For K = 0 To numStep.Value - 1
                ' Each step's width is its share of the total time over 300 units. For example,
                ' times of 1, 2 and 3 give a total of 6 and widths of 50, 100 and 150.
                Tim(K) = (DataAll(0, K) / Sum) * 300.0F
                ' Each VoltDiv volts of the selected scale maps to 25 units of height. For example,
                ' 2 V at a scale of 0.5 gives 100.
                D(K) = (DataAll(1, K) * 25.0F) / VoltDiv
            Next K
            LastData = True
            ' Draws the preview, then enables Send and marks the data ready.
            Using G As Graphics = Pic1.CreateGraphics
                DrawProgram(G)
            End Using
            ButtonSendprogram.Enabled = True
            cobProgramVolt.Enabled = True
            DataOK = True
        End If
    End Sub
    Private Sub ButtonSendprogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSendprogram.Click
        Dim I As Integer
        Dim response As String = ""
        Dim Retry As Integer
        Dim Ansquery As String = ""
        ' Locks out other actions and stops all four polling timers so no query interleaves with
        ' the upload. The timers are not restarted here on success or on failure.
        ButtonSendprogram.Enabled = False
        ButtonSource.Enabled = False
        ButtonStopprogram.Enabled = False
        ButtonView.Enabled = False
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False
        ToolStripStatusLabel.Text = "It's sending........"

        ' Drops and reopens the connection before sending the program.
        PPH.disconnect()

        Try
            If PPH.Connect = True Then
                PPH.SendCMD("OUTPut OFF")
                PPH.SendCMD("SENSe:FUNCtion VOLTage")
                PPH.SendCMD("CURRent " & NumLimitCurr.Value)
                ' The instrument answers this query with "ACK" and a line feed. The line feed is
                ' removed before the reply is compared.
                PPH.SendQuery("TRIG:EXT:STEP:READ NONE", Ansquery)
                Ansquery = Replace(Ansquery, vbLf, "")
                If (Ansquery = "ACK") Then
                    ' Sends the point count, then each step as "trig:ext:step index,voltage,time"
                    ' with a 1-based index.
                    PPH.SendCMD("TRIG:EXT:STEP:POIN " & numStep.Value)
                    For I = 0 To numStep.Value - 1
                        Retry = 0
                        ' Lets the form repaint and handle input between steps.
                        Application.DoEvents()
                        Do
                            PPH.SendQuery("trig:ext:step " & I + 1 & "," & DataAll(1, I) & "," & DataAll(0, I), response)
                            response = Replace(response, vbLf, "")
                            If (response = "ACK") Then
                                Exit Do
                            Else
                                ' Retry is 0 on the first try, so a step is sent at most four
                                ' times before the upload is abandoned.
                                If (Retry >= 3) Then

                                    MsgBox("Error !")
                                    ' Ends in the Catch below, which gives the buttons back.
                                    Throw New Exception("Error !")
                                End If
                            End If
                            Retry = Retry + 1
                        Loop
                    Next I
                    ' The output and the external trigger are turned on only after every step has
                    ' been acknowledged.
                    PPH.SendCMD("OUTPut ON")
                    PPH.SendCMD("TRIG:EXT:ENAB ON")
                Else
                    Throw New Exception("Send Error!")
                End If
                ToolStripStatusLabel.Text = "Running"
                ButtonStopprogram.Enabled = True
                ' Overwrites "Running" at once, so the last status shown after a good upload is
                ' "Send Successful!".
                ToolStripStatusLabel.Text = "Send Successful!"
            Else
                MsgBox("Connected Error!")
                Throw New Exception("Connected Error!")
            End If
        Catch ex As Exception
            ' Gives back Send, View and Source but not Stop, which is enabled only after a good
            ' upload.
            ButtonSendprogram.Enabled = True
            ButtonView.Enabled = True
            ButtonSource.Enabled = True
            ToolStripStatusLabel.Text = "Send Error!"
            Exit Sub
        End Try


    End Sub


End Class
