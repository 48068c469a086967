''' <summary>
''' GigeCamDouble as its start object runs it. Camera one, opened first, gets the stand-in's camera 0
''' (colour, Bayer RG, 640x480), camera two gets camera 1 (mono, 752x480); both start at shutter 1000
''' in 1 to 10000, gain 100 in 10 to 400, digital shift 2 in 0 to 4 and strobe delay 10 in 0 to 1000.
''' </summary>
Public Class GigeCamDoubleTests
    Inherits FormTest

    ''' <summary>
    ''' Each test builds a new instance, which starts GigeCamDouble again through its entry point
    ''' and waits for a visible Form1; FormTest closes the form on Dispose.
    ''' </summary>
    Public Sub New()
        MyBase.New(GetType(GigeCamDouble.Form1))
    End Sub

    ''' <summary>
    ''' Camera one is always opened first, so it gets the colour device; Assert.Empty fails the test
    ''' if either click shows a message box.
    ''' </summary>
    Private Sub OpenBoth()
        Assert.Empty(Click("StartCaptureOne"))
        Assert.Empty(Click("StartCaptureTwo"))
    End Sub

    <Fact>
    Public Sub StartCreatesBothCameraInterfacesSetToRefresh()
        ' bRefresh is private to FTIRClrInterface, so it is read by reflection before any start
        ' click.
        Dim Refresh As FieldInfo = GetType(IRCLR.FTIRClrInterface).GetField("bRefresh", BindingFlags.Instance Or BindingFlags.NonPublic)
        Assert.Equal("FairCam", Form.Text)
        Assert.True(CBool(Refresh.GetValue(Member("CameraOne"))))
        Assert.True(CBool(Refresh.GetValue(Member("CameraTwo"))))
    End Sub

    <Fact>
    Public Sub StartCaptureOpensEachCameraAndRestartsAfterStop()
        ' Right after opening, every box shows the value read back from its camera.
        OpenBoth()
        Assert.Equal({"1000", "100", "2", "10"}, Texts("TextShutterOne", "TextGainOne", "TextDigitalOne", "TextStrobeOne"))
        Assert.Equal({"1000", "100", "2", "10"}, Texts("TextShutterTwo", "TextGainTwo", "TextDigitalTwo", "TextStrobeTwo"))

        ' A reopen would refill the boxes from the cameras.
        Run(Sub() CType(Member("TextShutterOne"), TextBox).Text = "5")
        ' A second start on open cameras must leave these typed values alone; a refill would show
        ' 1000 again.
        Run(Sub() CType(Member("TextShutterTwo"), TextBox).Text = "6")
        OpenBoth()
        Assert.Equal({"5", "6"}, Texts("TextShutterOne", "TextShutterTwo"))

        ' After a stop, NoFrame deletes the window's frame files and expects none to reappear
        ' within half a second.
        Assert.Empty(Click("StopCaptureOne"))
        Assert.Empty(Click("StopCaptureTwo"))
        Assert.True(NoFrame("ImageOne"))
        Assert.True(NoFrame("ImageTwo"))
        ' NextFrame presses start in the same form-thread step that deletes old frames, so any
        ' frame it returns was drawn after the restart.
        NextFrame("ImageOne", "StartCaptureOne")
        NextFrame("ImageTwo", "StartCaptureTwo")
        Assert.Equal({"5", "6"}, Texts("TextShutterOne", "TextShutterTwo"))
    End Sub

    <Fact>
    Public Sub LiveViewDrawsEachCameraAtItsSizeWithOrWithoutBayer()
        OpenBoth()
        ' Without Bayer both windows get 8-bit P5 frames at the sensor sizes.
        Dim One As Frame = NextFrame("ImageOne")
        Dim Two As Frame = NextFrame("ImageTwo")
        Assert.Equal({8, 640, 480}, {One.Bits, One.Width, One.Height})
        Assert.Equal({8, 752, 480}, {Two.Bits, Two.Width, Two.Height})

        ' Ticking Bayer switches to 24-bit P6 frames; the colour camera's red mean must exceed 1.5
        ' times its blue, while the mono camera's channels come out equal.
        One = NextFrame("ImageOne", "cbBayerOne")
        Two = NextFrame("ImageTwo", "cbBayerTwo")
        Assert.Equal({24, 640, 480}, {One.Bits, One.Width, One.Height})
        Assert.Equal({24, 752, 480}, {Two.Bits, Two.Width, Two.Height})
        Assert.True(One.Mean(0) > 1.5 * One.Mean(2))
        Assert.Equal(Two.Mean(0), Two.Mean(2))

        ' A second click unticks the box and drawing returns to 8 bits.
        Assert.Equal(8, NextFrame("ImageOne", "cbBayerOne").Bits)
    End Sub

    <Fact>
    Public Sub SettingsReachTheirCameraAndShowTheValueReadBack()
        OpenBoth()
        ' The bounds fit a mean that scales with shutter and gain and doubles per shift step:
        ' 500/1000 × 50/100 × 2 = 0.5, inside 0.4 to 0.6.
        Dim Before As Double = NextFrame("ImageOne").Mean()
        Assert.Empty(Type("TextShutterOne", 500, "ShutterOne"))
        Assert.Empty(Type("TextGainOne", 50, "GainOne"))
        Assert.Empty(Type("TextDigitalOne", 3, "DigitalOne"))
        Assert.Equal({"500", "50", "3"}, Texts("TextShutterOne", "TextGainOne", "TextDigitalOne"))
        Assert.InRange(NextFrame("ImageOne").Mean(), Before * 0.4, Before * 0.6)

        ' Likewise 250/1000 × 200/100 × 1/2 = 0.25, inside 0.2 to 0.3.
        Before = NextFrame("ImageTwo").Mean()
        Assert.Empty(Type("TextShutterTwo", 250, "ShutterTwo"))
        Assert.Empty(Type("TextGainTwo", 200, "GainTwo"))
        Assert.Empty(Type("TextDigitalTwo", 1, "DigitalTwo"))
        Assert.Equal({"250", "200", "1"}, Texts("TextShutterTwo", "TextGainTwo", "TextDigitalTwo"))
        Assert.InRange(NextFrame("ImageTwo").Mean(), Before * 0.2, Before * 0.3)
    End Sub

    <Fact>
    Public Sub SettingsOutOfRangeOrBeforeOpeningShowAMessage()
        ' Before opening, each setting button must raise exactly one box with the same text.
        Dim Buttons As String() = {"ShutterOne", "GainOne", "DigitalOne", "ShutterTwo", "GainTwo", "DigitalTwo"}
        For Each Button As String In Buttons
            Assert.Equal({"请打开相机！"}, Click(Button))
        Next

        OpenBoth()
        Dim Boxes As String() = {"TextShutterOne", "TextGainOne", "TextDigitalOne", "TextShutterTwo", "TextGainTwo", "TextDigitalTwo"}
        ' Each value lies just outside its own range: 0 below 1, 401 above 400, 5 above 4, then
        ' 10001, 9 and -1 for camera two.
        Dim Values As Integer() = {0, 401, 5, 10001, 9, -1}
        For I As Integer = 0 To Buttons.Length - 1
            Assert.Equal({"参数范围不对"}, Type(Boxes(I), Values(I), Buttons(I)))
        Next
        ' An empty box gives the same range message, and the camera's shutter stays at 1000.
        Assert.Equal({"参数范围不对"}, Type("TextShutterOne", "", "ShutterOne"))
        Dim Shutter As Integer() = {0}
        Read(Function() CType(Member("CameraOne"), IRCLR.FTIRClrInterface).FT_GetShutter(Shutter))
        Assert.Equal(1000, Shutter(0))
    End Sub

    <Fact>
    Public Sub StrobeSetsDelayAndDurationAndShowsTheDelayReadBack()
        OpenBoth()
        ' The strobe controls start disabled until their check box is ticked.
        Assert.False(Enabled("StrobeOne"))
        Assert.Empty(Click("CheckStrobeOne"))
        Assert.Empty(Click("CheckStrobeTwo"))
        Assert.True(Enabled("StrobeOne") AndAlso Enabled("TextStrobeOne") AndAlso Enabled("StrobeTwo"))

        ' After typing 300 and 400, Strobe must read flag 1 with delay and duration both equal to
        ' the typed value.
        Assert.Empty(Type("TextStrobeOne", 300, "StrobeOne"))
        Assert.Empty(Type("TextStrobeTwo", 400, "StrobeTwo"))
        Assert.Equal({1, 300, 300}, Strobe("CameraOne"))
        Assert.Equal({1, 400, 400}, Strobe("CameraTwo"))
        Assert.Equal({"300", "400"}, Texts("TextStrobeOne", "TextStrobeTwo"))

        ' Strobe uses its own range message, and a rejected value leaves camera one at 300.
        Assert.Equal({"参数范围错误"}, Type("TextStrobeOne", 1001, "StrobeOne"))
        Assert.Equal({"参数范围错误"}, Type("TextStrobeTwo", -1, "StrobeTwo"))
        Assert.Equal({1, 300, 300}, Strobe("CameraOne"))
    End Sub

    <Fact>
    Public Sub SoftwareTriggerGivesOneFrameAPressOnItsCamera()
        ' With no camera open, a software trigger press shows a failure message.
        Assert.Equal({"软件触发失败"}, Click("SoftWareOne"))
        OpenBoth()
        Assert.Empty(Click("CheckSoftWareOne"))
        Assert.Empty(Click("CheckSoftWareTwo"))
        Assert.True(Enabled("SoftWareOne") AndAlso Enabled("btnContinueSoft1") AndAlso Enabled("SoftWareTwo"))
        ' In software trigger mode live frames stop; each press yields one frame and then none for
        ' half a second.
        Assert.True(NoFrame("ImageOne"))

        NextFrame("ImageOne", "SoftWareOne")
        Assert.True(NoFrame("ImageOne"))
        NextFrame("ImageTwo", "SoftWareTwo")
        Assert.True(NoFrame("ImageTwo"))

        ' Unticking the mode disables the press button and live frames resume.
        Assert.Empty(Click("CheckSoftWareTwo"))
        Assert.False(Enabled("SoftWareTwo"))
        NextFrame("ImageTwo")
    End Sub

    <Fact>
    Public Sub ContinuousTriggerStartsAndStopsItsCamerasTimer()
        OpenBoth()
        Assert.Empty(Click("CheckSoftWareOne"))
        Assert.Empty(Click("CheckSoftWareTwo"))
        For Each Side As String In {"One", "Two"}
            ' These buttons end in 1 and 2, while timers, images and press buttons end in One and
            ' Two.
            Dim Button As String = "btnContinueSoft" & If(Side = "One", "1", "2")
            ' The timer belongs to the form's thread, so its Enabled flag is read through Read.
            Dim Running As Func(Of Boolean) = Function() Read(Function() CType(Member("Timer" & Side & "ContinueSoft"), System.Windows.Forms.Timer).Enabled)
            ' The first click starts continuous triggering: caption changes, single press is
            ' disabled and frames keep arriving without presses.
            Assert.Empty(Click(Button))
            Assert.Equal("取消连续触发", Text(Button))
            Assert.False(Enabled("SoftWare" & Side))
            NextFrame("Image" & Side)
            NextFrame("Image" & Side)

            ' The second click restores the caption, re-enables the press button and stops the
            ' timer.
            Assert.Empty(Click(Button))
            Assert.Equal("连续软件触发", Text(Button))
            Assert.True(Enabled("SoftWare" & Side))
            Assert.False(Running())
        Next
    End Sub

    <Fact>
    Public Sub ClosingTheWindowClosesBothCamerasForOthers()
        OpenBoth()
        ' Camera one is stopped but still open and camera two still capturing; closing the form
        ' must release both.
        Assert.Empty(Click("StopCaptureOne"))
        Assert.Empty(Close())

        ' Two new interfaces must each open a camera with result 0, then close them again for
        ' later tests.
        Dim Others As IRCLR.FTIRClrInterface() = {New IRCLR.FTIRClrInterface(), New IRCLR.FTIRClrInterface()}
        Assert.Equal({0, 0}, Array.ConvertAll(Others, Function(Other) Other.FT_OpenCamera(New Integer(0) {})))
        Array.ForEach(Others, Sub(Other) Other.FT_CloseCamera())
    End Sub
End Class
