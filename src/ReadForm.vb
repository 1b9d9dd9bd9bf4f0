''' <summary>
''' Records voltage and current readings at a set interval and saves them as CSV. The caller has
''' switched the output off and disconnected PPH; Read connects it again, and closing leaves it
''' connected.
''' </summary>
Public Class ReadForm
    Private IsConnected As Boolean = False

    Private Sub ReadForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        IsConnected = False
        ListView1.Items.Clear()
    End Sub

    Private Sub ButtonRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRead.Click
        Dim i As Integer
        Dim Volt As String = ""
        Dim Curr As String = ""
        ButtonRead.Enabled = False
        ListView1.Items.Clear()
        Try
            If Not IsConnected Then IsConnected = PPH.Connect
            If Not IsConnected Then
                MsgBox("Connection Failed !", , "Read")
                Exit Sub
            End If
            PPH.SendCMD("OUTP ON")
            For i = 0 To NumCount.Value - 1
                ' PPH.Delay pumps messages, so the window stays alive between readings.
                If i > 0 Then PPH.Delay(NumInterval.Value)
                PPH.SendQuery("meas:volt?", Volt)
                PPH.SendQuery("meas:curr?", Curr)
                ListView1.Items.Add(CStr(i + 1)).SubItems.AddRange(New String() {CStr(i * NumInterval.Value / 1000), CStr(Val(Volt)), CStr(Val(Curr))})
            Next
            PPH.SendCMD("OUTP OFF")
        Catch ex As Exception
            MsgBox("Connected Error!")
        Finally
            ButtonRead.Enabled = True
        End Try
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        SaveList(ListView1)
    End Sub

    Private Sub ReadForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Not IsConnected Then PPH.Connect()
        Catch ex As Exception
            MsgBox("Connected Error!")
        End Try
    End Sub
End Class
