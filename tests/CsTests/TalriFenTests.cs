using Xunit;

public class TalriFenTests : FormTest
{
    public TalriFenTests() : base(typeof(TalriFen.Form1)) { }

    [Fact]
    public void StartOpensTheWindowWithBothCameraInterfaces()
    {
        Assert.Equal("DoubleCamera", form.Text);
        Assert.NotNull(Member("m_CameraOne"));
        Assert.NotNull(Member("m_CameraTwo"));
    }
}
