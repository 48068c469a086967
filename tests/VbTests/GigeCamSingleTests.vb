Public Class GigeCamSingleTests
    Inherits FormTest

    Public Sub New()
        MyBase.New(GetType(GigeCamSingle.Form1))
    End Sub

    <Fact>
    Public Sub StartOpensTheWindowWithACameraInterface()
        Assert.Equal("Form1", Form.Text)
        Assert.NotNull(Member("FTIRCamera"))
    End Sub
End Class
