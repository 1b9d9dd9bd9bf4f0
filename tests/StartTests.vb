Public Class StartTests
    Inherits ProgramTest

    Public Sub New(ByVal App As ProgramFixture)
        MyBase.New(App)
    End Sub

    <Fact>
    Public Sub Start_OpensSourceMeasurementWithItsGridAndControlsDisabled()
        Ui(Sub()
               Assert.Equal(Enumerable.Range(0, 10), Main.ProDataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(R) CInt(R.Cells(0).Value)))
               Assert.False(Main.ButtonSource.Enabled)
               Assert.False(Main.Panel1.Visible)
               Assert.True(Main.GroupBoxPicture.Visible)
               Assert.False(Main.ButtonOutput.Enabled)
               Assert.False(Main.NumVolt.Enabled)
               Assert.False(Main.NumCurr.Enabled)
           End Sub)
    End Sub
End Class
