using System;
using System.Windows.Forms;
using Xunit;

/// <summary>
/// CameraDemo as its Program.cs starts it; it opens the stand-in's camera 0 (colour, Bayer RG,
/// 640x480, shutter 1000 in 1 to 10000, gain 100 in 10 to 400, digital shift 2 in 0 to 4, strobe
/// delay 10 in 0 to 1000).
/// </summary>
public class CameraDemoTests : FormTest
{
    public CameraDemoTests() : base(typeof(CameraDemo.Form1)) { }

    /// <summary>
    /// Timers belong to the form's thread, so Enabled is read there through Read.
    /// </summary>
    bool Running(string timer)
    {
        return Read(() => ((Timer)Member(timer)).Enabled);
    }

    [Fact]
    public void StartOpensTheWindowWithACameraInterface()
    {
        Assert.Equal("测试调用", form.Text);
        Assert.NotNull(Member("FTIRCamera"));
    }

    [Fact]
    public void OpenFillsTheBoxesAndRestartsWithoutReopening()
    {
        Assert.Empty(Click("button2"));
        Assert.Equal(new[] { "1000", "100", "2", "10" }, Texts("fShutter", "fGain", "fDigital", "fStrobe"));
        // The limits shown are those of the shutter (1 to 10000, step 1), and the size is the full
        // 640x480 of camera 0.
        Assert.Equal(new[] { "10000", "1", "1", "640", "480" }, Texts("maxvalue", "minvalue", "stepvalue", "lweith", "lheight"));
        Assert.Equal(640, NextFrame("CameraImage").Width);

        // A reopen would refill the box from the camera.
        Run(() => ((TextBox)Member("fShutter")).Text = "5");
        Assert.Empty(Click("button2"));
        // The box keeps 5, so a second click on button2 while the camera is open does not read the
        // settings back.
        Assert.Equal("5", Text("fShutter"));

        Assert.Empty(Click("button3"));
        // After button3 no frame reaches the window for half a second, so capture has stopped.
        Assert.True(NoFrame("CameraImage"));
        Assert.Equal(480, NextFrame("CameraImage", "button2").Height);
        Assert.Equal("5", Text("fShutter"));
    }

    [Fact]
    public void LiveViewDrawsEachFrameAndCountsTheFrameRate()
    {
        Assert.Empty(Click("button2"));
        Frame first = NextFrame("CameraImage"), second = NextFrame("CameraImage");
        // The raw Bayer mosaic is drawn as an 8-bit grey image.
        Assert.Equal(new[] { 8, 640, 480 }, new[] { first.Bits, first.Width, first.Height });
        Assert.NotEqual(first.Pixels, second.Pixels);

        Frame colour = NextFrame("CameraImage", "button1");
        Assert.Equal(new[] { 24, 640, 480 }, new[] { colour.Bits, colour.Width, colour.Height });
        // With balance 1, red is scaled by 1.25 and blue by 0.7, a ratio of about 1.79, so red's
        // mean clears 1.5 times blue's.
        Assert.True(colour.Mean(0) > 1.5 * colour.Mean(2));
        Assert.Equal(8, NextFrame("CameraImage", "button1").Bits);

        Wait(() => Text("textRate") != "");
        // Free run gives a frame every 33 ms, about 30 a second, and the range leaves room for
        // timing.
        Assert.InRange(int.Parse(Text("textRate")), 1, 45);
    }

    [Fact]
    public void SettingsReachTheCameraAndChangeTheBrightness()
    {
        Assert.Empty(Click("button2"));
        double before = NextFrame("CameraImage").Mean();
        Assert.Empty(Type("fShutter", 500, "SetShutter"));
        Assert.Empty(Type("fGain", 50, "SetGain"));
        Assert.Empty(Type("fDigital", 3, "SetDigital"));
        Assert.Equal(new[] { "500", "50", "3" }, Texts("fShutter", "fGain", "fDigital"));
        // Brightness scales as shutter/1000 × gain/100 × 2^(shift−2). The defaults give 1 × 1 × 1
        // = 1, and the new values give 0.5 × 0.5 × 2 = 0.5. The mean should therefore halve,
        // within rounding.
        Assert.InRange(NextFrame("CameraImage").Mean(), before * 0.4, before * 0.6);
    }

    [Fact]
    public void SettingsOutOfRangeOrBeforeOpeningAreRefused()
    {
        foreach (string button in new[] { "SetShutter", "SetGain", "SetDigital" })
            Assert.Equal(new[] { "请打开相机！" }, Click(button));
        Assert.Equal(new[] { "停止传输失败！" }, Click("button3"));

        Assert.Empty(Click("button2"));
        // 10001 is above the shutter maximum. No message is shown, but the check at the end finds
        // the shutter still at 1000.
        Assert.Empty(Type("fShutter", 10001, "SetShutter"));
        Assert.Equal(new[] { "参数范围错误！" }, Type("fGain", 401, "SetGain"));
        Assert.Equal(new[] { "参数范围错误！" }, Type("fDigital", -1, "SetDigital"));
        // An empty box gets the same range message as a number out of range.
        Assert.Equal(new[] { "参数范围错误！" }, Type("fGain", "", "SetGain"));
        Assert.Equal(new[] { 1000, 100, 2 }, Settings("FTIRCamera"));
    }

    [Fact]
    public void TriggerGivesOneFrameASoftwareTriggerAndRunsContinuously()
    {
        Assert.Equal(new[] { "软件触发失败！" }, Click("SoftwareTrigger"));
        Assert.Empty(Click("button2"));
        Assert.False(Enabled("SoftwareTrigger"));
        Assert.Empty(Click("MakeTrigger"));
        Assert.True(Enabled("SoftwareTrigger") && Enabled("btnContinueSoft"));
        // Trigger mode clears pending triggers, and frames then wait for a software trigger.
        Assert.True(NoFrame("CameraImage"));
        NextFrame("CameraImage", "SoftwareTrigger");
        // One click gives exactly one frame: each trigger adds one pending frame, and each frame
        // read takes one.
        Assert.True(NoFrame("CameraImage"));

        Assert.Empty(Click("btnContinueSoft"));
        Assert.Equal("取消连续触发", Text("btnContinueSoft"));
        Assert.False(Enabled("SoftwareTrigger"));
        NextFrame("CameraImage");
        NextFrame("CameraImage");
        Assert.Empty(Click("btnContinueSoft"));
        Assert.Equal("连续软件触发", Text("btnContinueSoft"));
        // Cancelling continuous triggering stops its timer and restores the button's caption.
        Assert.False(Running("timerContinueSoft"));

        Assert.Empty(Click("btnContinueSoft"));
        Assert.Empty(Click("MakeTrigger"));
        // Unticking trigger mode while continuous triggering runs stops the timer as well.
        Assert.False(Running("timerContinueSoft"));
        Assert.False(Enabled("SoftwareTrigger"));
        // Once trigger mode is off, frames come in free run again.
        NextFrame("CameraImage");
    }

    [Fact]
    public void StrobeSendsItsValueWithinTheDelayLimits()
    {
        Assert.Empty(Click("button2"));
        Assert.False(Enabled("SetStrobe"));
        Assert.Empty(Click("MakeStrobe"));
        Assert.True(Enabled("SetStrobe") && Enabled("fStrobe"));

        Assert.Empty(Type("fStrobe", 250, "SetStrobe"));
        // The box value is sent as both delay and duration, with the strobe present.
        Assert.Equal(new[] { 1, 250, 250 }, Strobe("FTIRCamera"));
        Assert.Equal(new[] { "参数范围错误！" }, Type("fStrobe", 1001, "SetStrobe"));
        // 1001 is above the delay maximum of 1000, so the strobe keeps its earlier values.
        Assert.Equal(new[] { 1, 250, 250 }, Strobe("FTIRCamera"));
    }

    [Fact]
    public void InterpolationIsRefusedOnAMonoCamera()
    {
        // Another program holds the colour camera, so this one gets the mono camera.
        IRCLR.FTIRClrInterface other = new IRCLR.FTIRClrInterface();
        other.FT_OpenCamera(new int[1]);
        try
        {
            Assert.Empty(Click("button2"));
            Assert.Equal(new[] { "当前为黑白相机不支持插值转换！" }, Click("button1"));
            Frame mono = NextFrame("CameraImage");
            Assert.Equal(new[] { 8, 752 }, new[] { mono.Bits, mono.Width });
        }
        finally
        {
            other.FT_CloseCamera();
        }
    }

    [Fact]
    public void OpenFailsWhenNoCameraIsFree()
    {
        IRCLR.FTIRClrInterface[] others = { new IRCLR.FTIRClrInterface(), new IRCLR.FTIRClrInterface() };
        // Both cameras are now owned, so the form's open fails.
        Array.ForEach(others, other => other.FT_OpenCamera(new int[1]));
        try
        {
            Assert.Equal(new[] { "相机打开失败!" }, Click("button2"));
        }
        finally
        {
            // The cameras are shared across tests, so both are released even when the assertion
            // fails.
            Array.ForEach(others, other => other.FT_CloseCamera());
        }
    }

    [Fact]
    public void GetValueShowsTheLimitsAndTheImageSizeAgain()
    {
        string[] boxes = { "maxvalue", "minvalue", "stepvalue", "lweith", "lheight" };
        Assert.Equal(new[] { "请打开相机！" }, Click("getvalue"));
        Assert.Empty(Click("button2"));
        Assert.Empty(Click("MakeTrigger"));
        Run(() => Array.ForEach(boxes, box => ((TextBox)Member(box)).Text = ""));
        Assert.Empty(Click("getvalue"));
        // getvalue refills the limit and size boxes even in trigger mode.
        Assert.Equal(new[] { "10000", "1", "1", "640", "480" }, Texts(boxes));

        // The trigger box stays ticked, so its button stays on and the next click turns it off.
        Assert.True(Enabled("SoftwareTrigger"));
        Assert.Empty(Click("MakeTrigger"));
        NextFrame("CameraImage");
    }

    [Fact]
    public void ClosingTheWindowClosesTheCameraForOthers()
    {
        Assert.Empty(Click("button2"));
        Assert.Empty(Click("button3"));
        // The window closes without raising a message box.
        Assert.Empty(Close());

        IRCLR.FTIRClrInterface other = new IRCLR.FTIRClrInterface();
        int[] id = { -1 };
        Assert.Equal(0, other.FT_OpenCamera(id));
        // Camera 0 can be opened at index 0 again, so closing the window released the form's hold
        // on it.
        Assert.Equal(0, id[0]);
        other.FT_CloseCamera();
    }
}
