' Runs the main MDI window of a program that drives an instrument over a link object named PPH,
' sending text commands and reading replies back into form controls. The Send* routines each build
' one command from a control's current value and pass it to PPH.SendCMD, showing a message box
' when the call reports failure. The Read* routines query PPH.SendQuery and write the parsed reply
' back into the same controls, so one set of controls serves both pulse-current and integration
' settings. Load puts the controls into a disabled start state, and closing stops the timers and
' disconnects when IsSendOK is set.
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Threading
Imports Ivi.Visa.Interop
Imports NationalInstruments.VisaNS
Partial Public Class MDIForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButRun As System.Windows.Forms.Button
    Friend WithEvents Timer4 As System.Windows.Forms.Timer

    Friend WithEvents Button1 As System.Windows.Forms.Button

    Private Loaded As Boolean
    ''' <summary>
    ''' Holds command text that SendCurrRang passes to the link unchanged.
    ''' </summary>
    Private Sendrang As String
    ''' <summary>
    ''' Holds command text that SendCurrType passes to the link unchanged.
    ''' </summary>
    Private Sendtype As String

    ''' <summary>
    ''' Counts child windows for their titles; it only grows, so closing windows does not reuse
    ''' numbers.
    ''' </summary>
    Private m_ChildFormNumber As Integer

    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs)
        ' Create a new instance of the form and make it the   
        ' MDI child of this form.   
        Dim ChildForm As New System.Windows.Forms.Form
        ChildForm.MdiParent = Me

        m_ChildFormNumber += 1
        ChildForm.Text = "窗口 " & m_ChildFormNumber

        ChildForm.Show()
    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs)
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "文本文件(*.txt)|*.txt|所有文件(*.*)|*.*"
        If (OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SaveFileDialog As New SaveFileDialog
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "文本文件(*.txt)|*.txt|所有文件(*.*)|*.*"

        If (SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim FileName As String = SaveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click, ToolStripButton1.Click
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' 关闭所有的子窗体   
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub
    Private Sub MDIForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Teardown happens only when IsSendOK is set; the timers stop before the disconnect, and
        ' any exception is swallowed so the form still closes.
        If IsSendOK = True Then
            Try
                Timer1.Enabled = False
                Timer2.Enabled = False
                Timer3.Enabled = False
                Timer4.Enabled = False
                PPH.disconnect()
            Catch ex As Exception

            End Try
        End If


    End Sub
    Private Sub MDIForm_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MDIForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        Timer4.Enabled = False
        ' Sets the start state: panels hidden, the source button disabled and flat, the program
        ' button enabled, and V-and-I controls off until later code enables them.
        Panel3.Visible = False
        SaveVANDIToolStripMenuItem.Enabled = False
        ButtonSource.FlatStyle = FlatStyle.Flat
        ButtonProgram.FlatStyle = FlatStyle.Standard
        Panel1.Visible = False
        ButtonSource.Enabled = False
        ButtonProgram.Enabled = True
        DrawRect()
        ' Adds ten program rows and writes each row index 0 to 9 into the first cell.
        For i = 0 To 9
            ProDataGridView.Rows.Add()
            ProDataGridView.Rows.Item(i).Cells(0).Value = i
        Next i
        GroupBoxPicture.Visible = True
        GroupBoxVandI.Enabled = False
        Disable()
        cobProgramVolt.Enabled = False
        ' Loaded becomes True only after every setup step above has run.
        Loaded = True
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
    Private Sub PictureBox1_LoadCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles PictureBox1.LoadCompleted

    End Sub
    Sub SendAverRead()

        ' Each Send* routine reports failure with the same message box but does not stop the
        ' caller, except SendCurrent and SendVoltage, which skip their readback.
        If Not PPH.SendCMD("sens:pcur:aver " & NumPulseAver.Value) Then
            MsgBox("Connected Error!", 0, "Error")

        End If
    End Sub
    Sub SendTriMode()

        If Not PPH.SendCMD("sens:pcur:mode " & cobPulseMode.Text) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub SendIntTime()

        ' The interval control is in microseconds but the command takes seconds: a value of 500 is
        ' sent as 500 / 1000000 = "0.0005". The mode text is part of the command path, so the mode
        ' must be set first.
        If Not PPH.SendCMD("sens:pcur:time:" & cobPulseMode.Text & " " & CStr(CDbl(NumPulseintTime.Value) / 1000000)) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub SendTriDelay()

        If Not PPH.SendCMD("sens:pcur:sync:delay " & NumPulseDelay.Value) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub SendTriLevel()

        If Not PPH.SendCMD("sens:pcur:sync:tlevel " & NumPulseLevel.Value) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub SendCurrent()

        If Not PPH.SendCMD("sour:curr " & NumCurr.Value) Then
            MsgBox("Connected Error!", 0, "Error")
            Exit Sub
        End If

        ' Reached only when the current command succeeded, so the readback reflects a value the
        ' link accepted.
        ReadNrc()

    End Sub

    Sub SendVoltage()
        If Not PPH.SendCMD("sour:volt " & NumVolt.Value) Then
            MsgBox("Connected Error!", 0, "Error")
            Exit Sub
        End If

        ' As with current, the readback runs only after a successful send.
        ReadNrv()

    End Sub

    Sub SendCurrRang()

        If Not PPH.SendCMD(Sendrang) Then
            MsgBox("Connected Error!", 0, "Error")

        End If

    End Sub
    Sub SendCurrType()
        If Not PPH.SendCMD(Sendtype) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub SendLintEdge()
        ' The integration commands reuse the pulse-current controls: the mode box carries the
        ' trigger edge, the delay box the timeout, and the interval is sent unscaled, unlike
        ' SendIntTime.
        If Not PPH.SendCMD("sens:lint:tedg " & cobPulseMode.Text) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub SendLintTimeO()
        If Not PPH.SendCMD("sens:lint:timeout " & NumPulseDelay.Value) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub SendLintIntT()
        If Not PPH.SendCMD("sens:lint:time " & NumPulseintTime.Value) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub SendLintLevel()
        If Not PPH.SendCMD("sens:lint:tlevel " & NumPulseLevel.Value) Then
            MsgBox("Connected Error!", 0, "Error")
        End If
    End Sub
    Sub ReadPcur()
        Dim StrModel As String = ""
        Dim StrPTim As String = ""
        Dim StrDela As String = ""
        Dim StrTLvL As String = ""

        Try
            ' The mode is read first because the next query path is built from the mode box text.
            PPH.SendQuery("sens:pcur:mode?", StrModel)
            cobPulseMode.Text = StrModel.Trim

            PPH.SendQuery("sens:pcur:time:" & cobPulseMode.Text & "?", StrPTim)

            ' Converts seconds back to microseconds: a reply of "0.0005" gives 500. An empty reply
            ' leaves the control unchanged, while the later fields take Val of any reply, so an
            ' empty one sets them to 0.
            If Len(StrPTim) > 0 Then NumPulseintTime.Value = Val(StrPTim) * 1000000

            PPH.SendQuery("sens:pcur:sync:delay?", StrDela)
            NumPulseDelay.Value = Val(StrDela)

            PPH.SendQuery("sens:pcur:sync:tlevel?", StrTLvL)
            NumPulseLevel.Value = Val(StrTLvL)
        Catch ex As Exception
            ' Any exception stops the remaining queries; controls already updated keep their new
            ' values.
            MsgBox("Connected Error!")
            Exit Sub
        End Try
    End Sub
    Sub ReadLint()
        Dim StrModel As String = ""
        Dim StrPTim As String = ""
        Dim StrDela As String = ""
        Dim StrTLvL As String = ""

        Try
            ' Waits via PPH.delay(100) before the first integration query.
            PPH.delay(100)
            PPH.SendQuery("sens:lint:time?", StrPTim)
            ' The integration time is stored as received, without the microsecond scaling used in
            ' ReadPcur.
            NumPulseintTime.Value = Val(StrPTim)
            PPH.SendQuery("sens:lint:timeout?", StrDela)
            NumPulseDelay.Value = Val(StrDela)
            PPH.SendQuery("sens:lint:tlevel?", StrTLvL)
            NumPulseLevel.Value = Val(StrTLvL)
            PPH.SendQuery("sens:lint:tedg?", StrModel)
            cobPulseMode.Text = StrModel.Trim
        Catch ex As Exception
            MsgBox("Connected Error!")
            Exit Sub
        End Try
    End Sub
    Sub ReadCurrRang()
        Dim strRang As String = ""
        Dim StrRecAu As String = ""
        Try
            PPH.SendQuery("sens:curr:rang:auto?", StrRecAu)
            ' InStr returns a position, so any nonzero result counts as True. Auto off leads to a
            ' fixed-range query where "MAX" maps to 5A and any other reply maps to 5mA; a reply
            ' without "OFF" shows Auto.
            If InStr(StrRecAu, "OFF") Then
                PPH.SendQuery("sens:curr:rang?", strRang)
                If InStr(strRang, "MAX") Then

                    cobRang.Text = "5A"
                Else

                    cobRang.Text = "5mA"
                End If
            Else

                cobRang.Text = "Auto"

            End If
        Catch ex As Exception
            MsgBox("Connected Error!")
            Exit Sub
        End Try
    End Sub
    Sub ReadCurrType()
        Dim strType As String = ""
        Try
            PPH.SendQuery("sens:func?", strType)
            ' The Or combines the two InStr positions, giving nonzero when either word appears, so
            ' voltage or current modes both show "V AND I". The tests run in order, and an
            ' unmatched reply leaves cobType unchanged.
            If InStr(strType, "VOLTage") Or InStr(strType, "CURRent") Then
                cobType.Text = "V AND I"
            ElseIf InStr(strType, "DVMeter") Then
                cobType.Text = strType.Trim
            ElseIf InStr(strType, "PCURrent") Then
                cobType.Text = strType.Trim
            ElseIf InStr(strType, "LINTegration") Then
                cobType.Text = strType.Trim
            End If

        Catch ex As Exception
            MsgBox("Connected Error!")
            Exit Sub
        End Try

    End Sub
    Sub ReadOUTP()
        Dim ReadString As String = ""

        Try
            PPH.SendQuery("OUTP?", ReadString)
            ' Only a reply containing "OFF" shows red OFF; anything else, including an empty
            ' reply, shows ON.
            If InStr(ReadString, "OFF") Then
                LabelOutput.Text = "OFF"
                LabelOutput.ForeColor = Color.Red
            Else
                LabelOutput.Text = "ON"
                LabelOutput.ForeColor = Color.GreenYellow
            End If

        Catch ex As Exception
            MsgBox("Connected Error!")
            Exit Sub
        End Try
    End Sub
End Class
