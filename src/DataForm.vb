''' <summary>
''' Lists the last real-time current recording and saves it as CSV.
''' </summary>
Public Class DataForm
    Private Sub DataForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ListView1.BeginUpdate()
        ListView1.Items.Clear()
        For i = 0 To RealCount - 1
            ListView1.Items.Add(CStr(i + 1)).SubItems.AddRange(New String() {CStr(i * RealCycleTime / 1000), CStr(RealCurr(i))})
        Next
        ListView1.EndUpdate()
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        SaveList(ListView1)
    End Sub
End Class
