/*
 * Drives the two-camera form through its buttons, text boxes, check boxes, timers and menu, one
 * scenario per test. Each test checks what an action leaves behind: the messages Click or Type
 * return, the box texts, the frames that reach each image control and the values held by each
 * camera interface. Most tests call OpenBoth first. Private members are read by name through
 * Member, and the refresh flag through reflection on the interface class.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

/// <summary>
/// TalriFen as its Program.cs starts it. Camera one, opened first, gets the stand-in's camera 0
/// (colour, Bayer RG, 640x480), camera two gets camera 1 (mono, 752x480); both start at shutter
/// 1000 in 1 to 10000, gain 100 in 10 to 400, digital shift 2 in 0 to 4 and strobe delay 10 in 0
/// to 1000.
/// </summary>
public class TalriFenTests : FormTest
{
    /// <summary>
    /// Every test works on a form that the base class builds from this type.
    /// </summary>
    public TalriFenTests() : base(typeof(TalriFen.Form1)) { }

    /// <summary>
    /// The order matters because the camera opened first is the colour one. Each click must return
    /// no message, so a failed open stops the test here.
    /// </summary>
    void OpenBoth()
    {
        Assert.Empty(Click("OpenCameraOne"));
        Assert.Empty(Click("OpenCameraTwo"));
    }

    /// <summary>
    /// Reads the private bRefresh field of the interface held in the named form member. GetValue on
    /// a null FieldInfo throws, so a renamed field fails the test instead of reading false.
    /// </summary>
    bool Refresh(string camera)
    {
        return (bool)typeof(IRCLR.FTIRClrInterface).GetField("bRefresh", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(Member(camera));
    }

    [Fact]
    public void StartOpensTheWindowWithBothCameraInterfaces()
    {
        Assert.Equal("DoubleCamera", form.Text);
        Assert.NotNull(Member("m_CameraOne"));
        Assert.NotNull(Member("m_CameraTwo"));
    }

    [Fact]
    public void OpenFillsTheBoxesAndOpensAgainAfterClose()
    {
        OpenBoth();
        // On open, each camera's boxes show shutter, gain, digital shift and strobe delay in that
        // order, filled from the values read back.
        Assert.Equal(new[] { "1000", "100", "2", "10" }, Texts("tBShutter", "tBGain", "tBDigital", "tBStrobeOne"));
        Assert.Equal(new[] { "1000", "100", "2", "10" }, Texts("tShutterTwo", "tGainTwo", "tDigitalTwo", "tStrobeTwo"));
        Assert.Equal(640, NextFrame("ImageOne").Width);
        Assert.Equal(752, NextFrame("ImageTwo").Width);

        Assert.Empty(Click("CloseCameraOne"));
        Assert.Empty(Click("CloseCameraTwo"));
        // After closing, neither image control receives a frame. The two-argument NextFrame calls
        // below press the open button and take the frame that follows, so reopening is proved by a
        // new frame at the right width.
        Assert.True(NoFrame("ImageOne"));
        Assert.True(NoFrame("ImageTwo"));
        Assert.Equal(640, NextFrame("ImageOne", "OpenCameraOne").Width);
        Assert.Equal(752, NextFrame("ImageTwo", "OpenCameraTwo").Width);
    }

    [Fact]
    public void LiveViewDrawsEachCameraAtItsSizeAndBayerOnlyOnColour()
    {
        OpenBoth();
        // The first BayerOne press switches camera one to 24-bit colour. Channel 0 must average
        // over 1.5 times channel 2, and a second press returns it to 8 bits.
        Frame one = NextFrame("ImageOne", "BayerOne");
        Assert.Equal(new[] { 24, 640, 480 }, new[] { one.Bits, one.Width, one.Height });
        Assert.True(one.Mean(0) > 1.5 * one.Mean(2));
        Assert.Equal(8, NextFrame("ImageOne", "BayerOne").Bits);

        // Pressing the interpolation button on the mono camera only raises a refusal message, and
        // its frames stay 8-bit.
        Assert.Equal(new[] { "黑白相机不支持插值" }, Click("bBayerTwo"));
        Frame two = NextFrame("ImageTwo");
        Assert.Equal(new[] { 8, 752, 480 }, new[] { two.Bits, two.Width, two.Height });
    }

    [Fact]
    public void SettingsReachTheirCameraAndShowTheValueReadBack()
    {
        OpenBoth();
        double before = NextFrame("ImageOne").Mean();
        Assert.Empty(Type("tBShutter", 500, "button3"));
        Assert.Empty(Type("tBGain", 50, "button4"));
        Assert.Empty(Type("tBDigital", 3, "button5"));
        Assert.Equal(new[] { "500", "50", "3" }, Texts("tBShutter", "tBGain", "tBDigital"));
        // Shutter 1000 to 500, gain 100 to 50 and digital shift 2 to 3 together must leave the
        // mean between 0.4 and 0.6 of its earlier value.
        Assert.InRange(NextFrame("ImageOne").Mean(), before * 0.4, before * 0.6);

        Assert.Empty(Type("tShutterTwo", 250, "bShutterTwo"));
        Assert.Empty(Type("tGainTwo", 200, "bGainTwo"));
        Assert.Empty(Type("tDigitalTwo", 1, "bDigitalTwo"));
        // Settings returns shutter, gain and digital shift as held by the camera interface. It is
        // checked against the box texts, which show what was read back.
        Assert.Equal(new[] { 250, 200, 1 }, Settings("m_CameraTwo"));
        Assert.Equal(new[] { "250", "200", "1" }, Texts("tShutterTwo", "tGainTwo", "tDigitalTwo"));
    }

    [Fact]
    public void SettingsOutOfRangeOrBeforeOpeningAreRefused()
    {
        // Before any camera is open, each of the six setting buttons raises the same open-camera
        // message.
        foreach (string button in new[] { "button3", "button4", "button5", "bShutterTwo", "bGainTwo", "bDigitalTwo" })
            Assert.Equal(new[] { "请打开相机！" }, Click(button));

        OpenBoth();
        // Shutter 0, an empty box and 10001 give no message. The checks at the end show they still
        // leave shutter at 1000.
        Assert.Empty(Type("tBShutter", 0, "button3"));
        Assert.Empty(Type("tBShutter", "", "button3"));
        Assert.Equal(new[] { "参数范围错误！" }, Type("tBGain", 9, "button4"));
        Assert.Equal(new[] { "参数范围错误！" }, Type("tBDigital", 5, "button5"));
        Assert.Empty(Type("tShutterTwo", 10001, "bShutterTwo"));
        Assert.Equal(new[] { "参数范围错误！" }, Type("tGainTwo", 401, "bGainTwo"));
        Assert.Equal(new[] { "参数范围错误！" }, Type("tDigitalTwo", -1, "bDigitalTwo"));
        // No refused entry changed either camera, so all three values are still the starting ones.
        Assert.Equal(new[] { 1000, 100, 2 }, Settings("m_CameraOne"));
        Assert.Equal(new[] { 1000, 100, 2 }, Settings("m_CameraTwo"));
    }

    [Fact]
    public void StrobeSetsDelayAndDurationAndShowsTheDelayReadBack()
    {
        // Ticking the strobe box before opening raises nothing, but the strobe button then asks
        // for the camera to be opened first.
        Assert.Empty(Click("cbStrobeOne"));
        Assert.Equal(new[] { "请先打开相机！" }, Click("BTStrobe"));
        OpenBoth();
        Assert.Empty(Click("cBStrobeTwo"));
        // Ticking camera two's strobe box enables its delay box and button. Camera one's delay box
        // is enabled by the earlier tick.
        Assert.True(Enabled("tBStrobeOne") && Enabled("BTStrobeTwo") && Enabled("tStrobeTwo"));

        Assert.Empty(Type("tBStrobeOne", 300, "BTStrobe"));
        Assert.Empty(Type("tStrobeTwo", 400, "BTStrobeTwo"));
        // The typed delay appears in the second and third values that Strobe returns, and the
        // first stays 0.
        Assert.Equal(new[] { 0, 300, 300 }, Strobe("m_CameraOne"));
        Assert.Equal(new[] { 0, 400, 400 }, Strobe("m_CameraTwo"));
        Assert.Equal(new[] { "300", "400" }, Texts("tBStrobeOne", "tStrobeTwo"));

        Assert.Equal(new[] { "参数范围错误！" }, Type("tBStrobeOne", 1001, "BTStrobe"));
        Assert.Equal(new[] { "参数范围错误！" }, Type("tStrobeTwo", -1, "BTStrobeTwo"));
        // A refused delay leaves camera two's strobe values as the last accepted ones.
        Assert.Equal(new[] { 0, 400, 400 }, Strobe("m_CameraTwo"));

        Assert.Empty(Click("cBStrobeTwo"));
        Assert.False(Enabled("BTStrobeTwo"));
    }

    [Fact]
    public void SoftwareTriggerGivesOneFrameAPressOnItsCamera()
    {
        // Refused before opening: the box clears and its buttons stay off.
        Click("cbSoftWare");
        // With ||, any of the three being true fails the check, so all three must stay off.
        Assert.False(Read(() => ((CheckBox)Member("cbSoftWare")).Checked) || Enabled("bSoftWare") || Enabled("btnContinueSoft1"));
        OpenBoth();
        Assert.Empty(Click("cbSoftWare"));
        Assert.Empty(Click("cBSoftWareTwo"));
        // In software trigger mode, no frame arrives until the trigger button is pressed, and each
        // press gives exactly one frame.
        Assert.True(NoFrame("ImageOne"));
        NextFrame("ImageOne", "bSoftWare");
        Assert.True(NoFrame("ImageOne"));
        NextFrame("ImageTwo", "bSoftWareTwo");
        Assert.True(NoFrame("ImageTwo"));

        Assert.Empty(Click("cBSoftWareTwo"));
        Assert.False(Enabled("bSoftWareTwo"));
        // Unticking the box disables the single-trigger button and lets frames run freely again.
        NextFrame("ImageTwo");
    }

    [Fact]
    public void HardwareAndSoftwareTriggerBoxesClearEachOther()
    {
        OpenBoth();
        foreach (string[] side in new[] { new[] { "cbSoftWare", "cBHardWareOne", "bSoftWare", "ImageOne" },
                                          new[] { "cBSoftWareTwo", "cBHardWareTwo", "bSoftWareTwo", "ImageTwo" } })
        {
            Assert.Empty(Click(side[0]));
            Assert.Empty(Click(side[1]));
            // Ticking hardware after software clears the software box and disables its trigger
            // button, so no frame comes.
            Assert.Equal(new[] { false, true, false }, Read(() => new[] { ((CheckBox)Member(side[0])).Checked, ((CheckBox)Member(side[1])).Checked, ((Control)Member(side[2])).Enabled }));
            Assert.True(NoFrame(side[3]));

            Assert.Empty(Click(side[0]));
            // Ticking software again clears hardware and re-enables the button, and one press
            // brings a frame.
            Assert.Equal(new[] { true, false, true }, Read(() => new[] { ((CheckBox)Member(side[0])).Checked, ((CheckBox)Member(side[1])).Checked, ((Control)Member(side[2])).Enabled }));
            Assert.True(NoFrame(side[3]));
            NextFrame(side[3], side[2]);
        }
    }

    [Fact]
    public void ContinuousTriggerStartsAndStopsItsCamerasTimer()
    {
        OpenBoth();
        Assert.Empty(Click("cbSoftWare"));
        Assert.Empty(Click("cBSoftWareTwo"));
        foreach (string side in new[] { "1", "2" })
        {
            string image = side == "1" ? "ImageOne" : "ImageTwo", single = side == "1" ? "bSoftWare" : "bSoftWareTwo";
            Assert.Empty(Click("btnContinueSoft" + side));
            // While continuous triggering runs, the button shows its cancel caption and the
            // single-trigger button is off. Two frames must arrive from the timer's presses.
            Assert.Equal("取消连续触发", Text("btnContinueSoft" + side));
            Assert.False(Enabled(single));
            NextFrame(image);
            NextFrame(image);

            Assert.Empty(Click("btnContinueSoft" + side));
            Assert.Equal("连续软件触发", Text("btnContinueSoft" + side));
            Assert.True(Enabled(single));
            // Stopping restores the caption, re-enables single triggering and turns that side's
            // timer off.
            Assert.False(Read(() => ((Timer)Member("timerContinueSoft" + side)).Enabled));
        }
    }

    [Fact]
    public void CameraMenuStartsAndStopsRefreshingBothCameraLists()
    {
        Assert.Empty(Click("menuStopRefresh"));
        // Stopping refresh must clear the flag on both interfaces, not just one.
        Assert.False(Refresh("m_CameraOne") || Refresh("m_CameraTwo"));
        Assert.Empty(Click("menuStartRefresh"));
        Assert.True(Refresh("m_CameraOne") && Refresh("m_CameraTwo"));
    }

    [Fact]
    public void ClosingTheWindowClosesBothCamerasForOthers()
    {
        OpenBoth();
        // Closing the window raises no message.
        Assert.Empty(Close());

        IRCLR.FTIRClrInterface[] others = { new IRCLR.FTIRClrInterface(), new IRCLR.FTIRClrInterface() };
        // Two new interfaces must both open with result 0, which shows the form released both
        // cameras when it closed. They are closed again afterwards.
        Assert.Equal(new[] { 0, 0 }, Array.ConvertAll(others, other => other.FT_OpenCamera(new int[1])));
        Array.ForEach(others, other => other.FT_CloseCamera());
    }
}
