using Xunit;

public class CameraDemoTests : FormTest
{
    public CameraDemoTests() : base(typeof(CameraDemo.Form1)) { }

    [Fact]
    public void StartOpensTheWindowWithACameraInterface()
    {
        Assert.Equal("测试调用", form.Text);
        Assert.NotNull(Member("FTIRCamera"));
    }
}
