Public Class GigeCamDoubleTests
    Inherits FormTest

    Public Sub New()
        MyBase.New(GetType(GigeCamDouble.Form1))
    End Sub

    <Fact>
    Public Sub StartOpensTheWindowWithBothCameraInterfaces()
        Assert.Equal("FairCam", Form.Text)
        Assert.NotNull(Member("CameraOne"))
        Assert.NotNull(Member("CameraTwo"))
    End Sub
End Class
