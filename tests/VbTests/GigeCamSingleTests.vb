''' <summary>
''' GigeCamSingle as My.MyApplication starts it; it opens the stand-in's camera 0 (colour, Bayer RG,
''' 640x480, shutter 1000 in 1 to 10000, gain 100 in 10 to 400, digital shift 2 in 0 to 4, strobe
''' delay 10 in 0 to 1000).
''' </summary>
Public Class GigeCamSingleTests
    Inherits FormTest

    ''' <summary>
    ''' Hands the form type to the FormTest base; the tests then reach the form's controls and
    ''' fields by name through Member, Click, Text and NextFrame.
    ''' </summary>
    Public Sub New()
        MyBase.New(GetType(GigeCamSingle.Form1))
    End Sub

    <Fact>
    Public Sub StartOpensTheWindowWithACameraInterface()
        ' Checks the caption and that a field named FTIRCamera exists on the form before any
        ' button is pressed.
        Assert.Equal("Form1", Form.Text)
        Assert.NotNull(Member("FTIRCamera"))
    End Sub

    <Fact>
    Public Sub OpenFillsTheBoxesFromTheCameraAndRestartsWithoutReopening()
        Assert.Empty(Click("BTOpenCamera"))
        ' After opening, the boxes show the camera's values: shutter 1000, gain 100, digital shift
        ' 2 and strobe delay 10.
        Assert.Equal({"1000", "100", "2", "10"}, Texts("TBShutter", "TBGain", "TBDigital", "TBStrobe"))
        ' The shutter limits (1 to 10000, step 1) and the 640x480 image size fill the second group
        ' of boxes.
        Assert.Equal({"1", "10000", "1", "640", "480"}, Texts("TBImageMin", "TBImageMax", "TBStepvalue", "TBImageWidth", "TBImageHeight"))
        Assert.Equal(640, NextFrame("ImageOne").Width)

        ' A reopen would refill the box from the camera.
        Run(Sub() CType(Member("TBShutter"), TextBox).Text = "5")
        ' A second open while the camera is already open must leave the typed "5" alone, which
        ' shows the values are not read from the camera again.
        Assert.Empty(Click("BTOpenCamera"))
        Assert.Equal("5", Text("TBShutter"))

        Assert.Empty(Click("BTCloseCamera"))
        Assert.True(NoFrame("ImageOne"))
        ' Passing BTOpenCamera to NextFrame reopens the camera after it was closed. The box still
        ' reads "5" afterwards, so reopening after a close also does not refill it.
        Assert.Equal(480, NextFrame("ImageOne", "BTOpenCamera").Height)
        Assert.Equal("5", Text("TBShutter"))
    End Sub

    <Fact>
    Public Sub LiveViewDrawsEachFrameAndCountsTheFrameRate()
        Assert.Empty(Click("BTOpenCamera"))
        Dim First As Frame = NextFrame("ImageOne")
        Dim Second As Frame = NextFrame("ImageOne")
        ' Free-running frames are 8-bit and 640x480, and two frames in a row must differ, so each
        ' one is newly captured.
        Assert.Equal({8, 640, 480}, {First.Bits, First.Width, First.Height})
        Assert.NotEqual(First.Pixels, Second.Pixels)

        ' BTBayer toggles interpolation: the first press gives 24-bit colour frames and the second
        ' press gives 8-bit frames again.
        Dim Colour As Frame = NextFrame("ImageOne", "BTBayer")
        Assert.Equal({24, 640, 480}, {Colour.Bits, Colour.Width, Colour.Height})
        Assert.Equal(8, NextFrame("ImageOne", "BTBayer").Bits)

        ' The rate box stays empty until a count has been taken, so the test waits for it before
        ' parsing.
        Wait(Function() Text("TextRate") <> "")
        Assert.InRange(Integer.Parse(Text("TextRate")), 1, 45)
    End Sub

    <Fact>
    Public Sub SettingsReachTheCameraAndChangeTheBrightness()
        Assert.Empty(Click("BTOpenCamera"))
        ' Baseline brightness at shutter 1000, gain 100 and digital shift 2; each step below is
        ' measured against it.
        Dim Before As Double = NextFrame("ImageOne").Mean()

        Assert.Empty(Type("TBShutter", 500, "BTShutter"))
        Assert.Equal("500", Text("TBShutter"))
        ' Halving the shutter from 1000 to 500 should roughly halve the mean, so the test accepts
        ' 0.4 to 0.6 of the baseline.
        Assert.InRange(NextFrame("ImageOne").Mean(), Before * 0.4, Before * 0.6)

        Assert.Empty(Type("TBGain", 200, "BTGain"))
        Assert.Equal("200", Text("TBGain"))
        ' Doubling the gain from 100 to 200 at shutter 500 gives 0.5 × 2 = 1, so the mean returns
        ' to within 10% of the baseline.
        Assert.InRange(NextFrame("ImageOne").Mean(), Before * 0.9, Before * 1.1)

        Assert.Empty(Type("TBDigital", 1, "BTDigital"))
        Assert.Equal("1", Text("TBDigital"))
        ' Lowering the digital shift from 2 to 1 halves the mean again, to 0.4 to 0.6 of the
        ' baseline.
        Assert.InRange(NextFrame("ImageOne").Mean(), Before * 0.4, Before * 0.6)
    End Sub

    <Fact>
    Public Sub OutOfRangeSettingsShowTheRangeAndKeepTheCameraValue()
        ' Each settings button returns the same single message while no camera is open.
        Assert.Equal({"请打开相机"}, Click("BTShutter"))
        Assert.Equal({"请打开相机"}, Click("BTGain"))
        Assert.Equal({"请打开相机"}, Click("BTDigital"))
        Assert.Empty(Click("BTOpenCamera"))

        Assert.Equal({"参数范围错误！<1 - 10000>"}, Type("TBShutter", 10001, "BTShutter"))
        Assert.Equal({"参数范围错误!<10 - 400>"}, Type("TBGain", 9, "BTGain"))
        Assert.Equal({"参数范围错误！<0 - 4>"}, Type("TBDigital", 5, "BTDigital"))
        ' An empty box is rejected with the shutter range message, just like an out-of-range
        ' number.
        Assert.Equal({"参数范围错误！<1 - 10000>"}, Type("TBShutter", "", "BTShutter"))
        ' After the rejected entries, the boxes show the camera's values again and not the typed
        ' ones.
        Assert.Equal({"1000", "100", "2"}, Texts("TBShutter", "TBGain", "TBDigital"))
    End Sub

    <Fact>
    Public Sub SoftwareTriggerGivesOneFrameAPress()
        Assert.Empty(Click("BTOpenCamera"))
        ' The trigger button stays disabled until the soft-trigger box is checked. Checking it
        ' also stops free-running frames.
        Assert.False(Enabled("BTSoftTrigger"))
        Assert.Empty(Click("CBSoftTrigger"))
        Assert.True(Enabled("BTSoftTrigger"))
        Assert.True(Enabled("btnContinueSoft"))
        Assert.True(NoFrame("ImageOne"))

        NextFrame("ImageOne", "BTSoftTrigger")
        ' A single press yields exactly one frame, after which no further frames arrive.
        Assert.True(NoFrame("ImageOne"))

        Assert.Empty(Click("CBSoftTrigger"))
        Assert.False(Enabled("BTSoftTrigger"))
        ' Unchecking the box returns the camera to free running.
        NextFrame("ImageOne")
    End Sub

    <Fact>
    Public Sub ContinuousTriggerRunsUntilPressedAgainOrTheModeChanges()
        ' Reads the continuous-trigger timer's Enabled flag through Read.
        Dim Running As Func(Of Boolean) = Function() Read(Function() CType(Member("TimerContinueSoft"), System.Windows.Forms.Timer).Enabled)
        Assert.Empty(Click("BTOpenCamera"))
        Assert.Empty(Click("CBSoftTrigger"))

        Assert.Empty(Click("btnContinueSoft"))
        Assert.Equal("取消连续触发", Text("btnContinueSoft"))
        ' While continuous triggering runs, the caption changes and the single-trigger button is
        ' disabled, yet frames keep coming.
        Assert.False(Enabled("BTSoftTrigger"))
        NextFrame("ImageOne")
        NextFrame("ImageOne")

        Assert.Empty(Click("btnContinueSoft"))
        Assert.Equal("连续软件触发", Text("btnContinueSoft"))
        Assert.False(Running())

        Assert.Empty(Click("btnContinueSoft"))
        Assert.True(Running())
        ' Leaving soft-trigger mode must stop the running timer and restore the button caption.
        Assert.Empty(Click("CBSoftTrigger"))
        Assert.False(Running())
        Assert.Equal("连续软件触发", Text("btnContinueSoft"))
    End Sub

    <Fact>
    Public Sub StrobeSendsItsValueWithinTheDelayLimits()
        Assert.Empty(Click("BTOpenCamera"))
        ' The strobe button and box are disabled until the strobe box is checked.
        Assert.False(Enabled("BTStrobe"))
        Assert.Empty(Click("CBStrobe"))
        Assert.True(Enabled("BTStrobe"))
        Assert.True(Enabled("TBStrobe"))

        Assert.Empty(Type("TBStrobe", 250, "BTStrobe"))
        ' After sending 250, the camera's strobe state must read 1, 250, 250.
        Assert.Equal({1, 250, 250}, Strobe("FTIRCamera"))

        Assert.Equal({"参数范围错误!<0 - 1000>"}, Type("TBStrobe", 1001, "BTStrobe"))
        ' A rejected 1001 leaves the strobe state exactly as it was.
        Assert.Equal({1, 250, 250}, Strobe("FTIRCamera"))
    End Sub

    <Fact>
    Public Sub BayerIsRefusedOnAMonoCamera()
        ' Another program holds the colour camera, so this one gets the mono camera.
        Dim Other As New IRCLR.FTIRClrInterface()
        ' The other interface takes the colour camera first, so the form opens the 752-wide mono
        ' camera.
        Other.FT_OpenCamera(New Integer(0) {})
        Try
            Assert.Empty(Click("BTOpenCamera"))
            Assert.Equal({"当前为黑白相机不支持插值转换"}, Click("BTBayer"))
            Dim Mono As Frame = NextFrame("ImageOne")
            Assert.Equal({8, 752}, {Mono.Bits, Mono.Width})
        Finally
            ' Closing in Finally frees the camera for later tests even if an assertion fails.
            Other.FT_CloseCamera()
        End Try
    End Sub

    <Fact>
    Public Sub OpenFailsWhenNoCameraIsFree()
        Dim Others As IRCLR.FTIRClrInterface() = {New IRCLR.FTIRClrInterface(), New IRCLR.FTIRClrInterface()}
        For Each Other As IRCLR.FTIRClrInterface In Others
            Other.FT_OpenCamera(New Integer(0) {})
        Next
        Try
            ' With both cameras held elsewhere, opening fails and the form still treats the camera
            ' as closed.
            Assert.Equal({"打开失败！"}, Click("BTOpenCamera"))
            Assert.Equal({"请打开相机"}, Click("BTShutter"))
        Finally
            Array.ForEach(Others, Sub(Other) Other.FT_CloseCamera())
        End Try
    End Sub

    <Fact>
    Public Sub AutoBalanceEvensTheColoursOnlyWithInterpolationOn()
        Assert.Equal({"请打开相机"}, Click("btnAutoBalance"))
        Assert.Empty(Click("BTOpenCamera"))
        NextFrame("ImageOne")
        ' With a camera open but interpolation off, auto balance returns no message.
        Assert.Empty(Click("btnAutoBalance"))

        Dim Cast As Frame = NextFrame("ImageOne", "BTBayer")
        ' The colour frame has a cast, with channel 0 more than 1.5 times channel 2.
        Assert.True(Cast.Mean(0) > 1.5 * Cast.Mean(2))
        Dim Balanced As Frame = NextFrame("ImageOne", "btnAutoBalance")
        ' After balancing, channels 0 and 1 are each within 5% of channel 2.
        Assert.InRange(Balanced.Mean(0) / Balanced.Mean(2), 0.95, 1.05)
        Assert.InRange(Balanced.Mean(1) / Balanced.Mean(2), 0.95, 1.05)
    End Sub

    <Fact>
    Public Sub ShutterInfoButtonShowsTheLimitsAndTheImageSizeAgain()
        Dim Names As String() = {"TBImageMin", "TBImageMax", "TBStepvalue", "TBImageWidth", "TBImageHeight"}
        Assert.Empty(Click("BTOpenCamera"))
        Run(Sub() Array.ForEach(Names, Sub(Name) CType(Member(Name), TextBox).Text = ""))
        Assert.Empty(Click("BT"))
        ' Clearing the boxes and pressing BT refills them with the limits and image size.
        Assert.Equal({"1", "10000", "1", "640", "480"}, Texts(Names))
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesTheCameraForOthers()
        Assert.Empty(Click("BTOpenCamera"))
        Assert.Empty(Click("BTCloseCamera"))
        Assert.Empty(Close())

        Dim Other As New IRCLR.FTIRClrInterface()
        ' The id starts at -1, so reading 0 afterwards proves the open wrote camera 0, which the
        ' closed form released.
        Dim Id As Integer() = {-1}
        Assert.Equal(0, Other.FT_OpenCamera(Id))
        Assert.Equal(0, Id(0))
        Other.FT_CloseCamera()
    End Sub
End Class
