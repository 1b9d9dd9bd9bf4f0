''' <summary>
''' Checks the startup state the fixture recorded: ten grid rows, status OK, source shown, drives
''' disabled.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    Public Sub New(ByVal App As ProgramFixture)
        MyBase.New(App)
    End Sub

    <Fact>
    Public Sub Start_OpensSourceMeasurementWithItsGridAndControlsDisabled()
        Assert.Equal("rows 0,1,2,3,4,5,6,7,8,9; status OK; source shown True; drives disabled True", App.Started)
    End Sub
End Class
