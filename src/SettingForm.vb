''' <summary>
''' Edits the real-time current settings of Module1: test time, cycle, and the Y range of the plot.
''' </summary>
Public Class SettingForm
    Private Sub SettingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumTestTime.Value = RealTestTime
        NumCycleTime.Value = RealCycleTime
        NumMaxY.Value = RealMaxY
        NumMinY.Value = RealMinY
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' The cycle range keeps it above zero. The other two rules span two boxes, so they are
        ' checked here and the dialog stays open when one fails.
        If NumMaxY.Value <= NumMinY.Value Then
            MsgBox("MaxY must be above MinY !", , "Setting")
            Exit Sub
        End If
        ' RealCurr holds 60001 samples; ButRun_Click overflows its index past that.
        If NumTestTime.Value * 1000 / NumCycleTime.Value > 60000 Then
            MsgBox("Too many samples ! TestTime * 1000 / CycleTime must be 60000 or less.", , "Setting")
            Exit Sub
        End If
        RealTestTime = NumTestTime.Value
        RealCycleTime = NumCycleTime.Value
        RealMaxY = NumMaxY.Value
        RealMinY = NumMinY.Value
        LeftX = 0
        RightX = RealTestTime
        MDIForm.PictureBox1.Invalidate()
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub
End Class
