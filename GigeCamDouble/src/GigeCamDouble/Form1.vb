' A form that runs two cameras side by side through IRCLR.FTIRClrInterface, with every field,
' handler and button repeated once per camera. The start handler opens a camera and unpacks its
' hardware block into FC_HARDWARE. It then sizes the raw and RGB buffers from the image window,
' maps the color filter to a Bayer pattern, pushes defaults with trigger off, and starts a 14 ms
' timer and transfer. Each timer tick calls GrabImage, which pulls one frame, optionally demosaics
' it and paints it into the ImageOne or ImageTwo window. Shutter, gain, digital shift and strobe
' handlers check the hardware block's ranges and show the value the camera reports back, and
' closing the form shuts both cameras through CloseCamera.
Namespace GigeCamDouble
Public Class Form1


#Region "Private Member"
    ''' <summary>
    ''' One interface object per camera, created in Form1_Load. Every per-camera field below comes
    ''' as a One/Two pair, and the handlers for each camera touch only their own half.
    ''' </summary>
    Dim CameraOne As IRCLR.FTIRClrInterface
    Dim CameraTwo As IRCLR.FTIRClrInterface


    '一的采集
    Dim bOneCapture As Boolean

    '二的采集
    Dim bTwoCapture As Boolean

    '一的绘制
    Dim bOneDraw As Boolean

    '二的绘制
    Dim bTwoDraw As Boolean

    '一的打开
    Dim bOneOpen As Boolean

    '二的打开
    Dim bTwoOpen As Boolean


    '绘制句柄
    Dim hOneDraw As IntPtr

    ''' <summary>
    ''' Stays IntPtr.Zero between frames, because GrabImage creates and releases the draw handle
    ''' within a single tick.
    ''' </summary>
    Dim hTwoDraw As IntPtr


    '触发标志
    Dim bOneTrigger As Boolean

    Dim bTwoTrigger As Boolean

    '连续软件触发标志
    Dim bOneSoftContinue As Boolean = False
    ''' <summary>
    ''' Flipped together with the continuous-trigger timer's Enabled state, so the two stay equal as
    ''' long as they start equal.
    ''' </summary>
    Dim bTwoSoftContinue As Boolean = False

    '频闪灯标志
    Dim bOneStrobe As Boolean

    Dim bTwoStrobe As Boolean


    '一的数据
    Dim pOneData As Byte()
    '二的数据
    Dim pTwoData As Byte()

    '插值后的数据
    Dim pOneRgb As Byte()
    ''' <summary>
    ''' Three bytes per pixel, filled by Raw2Rgb only when the Bayer flag is on.
    ''' </summary>
    Dim pTwoRgb As Byte()

    '是否插值
    Dim bOneBayer As Boolean
    ''' <summary>
    ''' Toggled by the Bayer checkboxes and read on every tick, so a change shows from the next
    ''' frame.
    ''' </summary>
    Dim bTwoBayer As Boolean

    '保存一的bayer类型
    Dim fcBayerPattern1 As FC_BAYER_PATTERN = FC_BAYER_PATTERN.FC_NOT_BAYER
    '保存二的bayer类型
    Dim fcBayerPattern2 As FC_BAYER_PATTERN = FC_BAYER_PATTERN.FC_NOT_BAYER

#End Region

    '一的硬件信息
    Dim OnefcHardWare As IGFCAM.FC_HARDWARE


    '二的硬件信息
    Dim TwofcHardWare As IGFCAM.FC_HARDWARE


    ''' <summary>
    ''' Taken from FT_GetImage when the camera is opened, then used both to size the buffers and as
    ''' the frame size on every grab.
    ''' </summary>
    Dim CameraOneWidth As Integer
    Dim CameraOneHeight As Integer

    Dim CameraTwoWidth As Integer
    Dim CameraTwoHeight As Integer


    ''' <summary>
    ''' FormClosed and the two display timers are wired here by AddHandler because their handlers
    ''' have no Handles clause.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler FormClosed, AddressOf Form1_FormClosed
        AddHandler TimerCamOne.Tick, AddressOf TimerCamOne_Tick
        AddHandler TimerCamTwo.Tick, AddressOf TimerCamTwo_Tick
    End Sub


#Region "Private Method"

    '
    '函数名:DrawImage
    '函数说明:分配内存
    '参数：hDraw 绘制句柄
    '参数：bDraw 是否分配
    '参数：hWnd  显示窗口句柄
    '参数：Width 大小
    '参数: Height 大小
    '返回：判断是否成功
    Private Function DrawImage(ByRef hDraw As IntPtr, ByRef bDraw As Boolean, ByVal bBayer As Boolean, _
                               ByVal hWnd As IntPtr, ByVal Width As Integer, ByVal Height As Integer) As Boolean
        ' A raw frame is drawn at 8 bits per pixel, while a demosaiced frame needs 24 (three bytes
        ' per pixel) to match the RGB buffer.
        Dim bpp As Integer = 8

        If bBayer Then
            bpp = 8 * 3
        End If

        ' A zero handle means creation failed; the method then returns False and leaves bDraw
        ' unchanged.
        hDraw = DrawUtil.FD_CreateDraw(CInt(hWnd), Width, Height, bpp, 0, 0)

        If hDraw = IntPtr.Zero Then
            Return False
        End If


        bDraw = True
        Return True
    End Function

    '
    '函数名:GrabImage
    '函数说明:取一帧并绘制, 绘制句柄每帧创建并释放, 插值切换在下一帧生效
    '参数：Camera 相机
    '参数：pData 原始数据, pRgb 插值后的数据
    '参数：Pattern bayer类型
    Private Sub GrabImage(ByVal Camera As IRCLR.FTIRClrInterface, ByRef hDraw As IntPtr, ByRef bDraw As Boolean, ByVal bBayer As Boolean, _
                          ByVal hWnd As IntPtr, ByVal pData As Byte(), ByVal pRgb As Byte(), ByVal Width As Integer, ByVal Height As Integer, _
                          ByVal Pattern As FC_BAYER_PATTERN)
        ' Any nonzero return from FT_GetBuffer drops this tick silently, and the next tick tries
        ' again. The requested length is Width*Height, one byte per pixel.
        If 0 <> Camera.FT_GetBuffer(pData, Width * Height) Then
            Return
        End If

        ' Frames are drawn only when a draw handle could be made. For a 640x480 Bayer frame,
        ' Raw2Rgb turns the 307200 raw bytes into 921600 RGB bytes, and that is the length passed
        ' to FD_DrawImage.
        If DrawImage(hDraw, bDraw, bBayer, hWnd, Width, Height) Then
            If bBayer Then
                Raw2Rgb.FC_Raw2Rgb(pRgb, pData, Width, Height, Pattern, BAYER_ARITHMETIC.ARITH_AVERAGE_NEIGHBER)
                DrawUtil.FD_DrawImage(hDraw, pRgb, Width * Height * 3, 0, 0, Width, Height)
            Else
                DrawUtil.FD_DrawImage(hDraw, pData, Width * Height, 0, 0, Width, Height)
            End If
            ' The handle is released and zeroed right after drawing, so CloseCamera, which also
            ' releases hDraw, normally finds it already zero.
            DrawUtil.FD_ReleaseDraw(hDraw)
            hDraw = IntPtr.Zero
            bDraw = False
        End If
    End Sub

    ''' <summary>
    ''' Allocates unmanaged memory the size of MyObject's marshalled layout, writes the structure
    ''' there and then overwrites it with the first MySize bytes of szByte. The caller must free the
    ''' pointer with FreeHGlobal, as both start handlers do after PtrToStructure.
    ''' </summary>
    Public Function ObjectToPtr(ByRef MyObject As Object, ByRef szByte() As Byte) As IntPtr
        Dim MySize As Integer = System.Runtime.InteropServices.Marshal.SizeOf(MyObject)
        Dim StructOut As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(MySize)
        System.Runtime.InteropServices.Marshal.StructureToPtr(MyObject, StructOut, True)
        System.Runtime.InteropServices.Marshal.Copy(szByte, 0, StructOut, MySize)
        Return StructOut
    End Function

    '函数说明：软件成像
    Private Sub SetAoi(ByVal Camera As IRCLR.FTIRClrInterface, ByRef nWidth As Integer, ByRef nHeight As Integer)

        ' The one-element arrays act as output slots for FT_GetImage; their starting value of 1 is
        ' replaced by what the camera reports.
        Dim nOffsetX(0) As Integer
        Dim nOffsetY(0) As Integer

        Dim nW(0) As Integer
        Dim nH(0) As Integer

        nOffsetX(0) = 1
        nOffsetY(0) = 1

        nW(0) = 1
        nH(0) = 1

        Camera.FT_GetImage(nOffsetX, nOffsetY, nW, nH)

        ' Keeps the current offsets and requests the new size. The second read then returns the
        ' size the camera actually applied through the ByRef parameters.
        Camera.FT_SetImage(nOffsetX(0), nOffsetY(0), nWidth, nHeight)

        Camera.FT_GetImage(nOffsetX, nOffsetY, nW, nH)
        nWidth = nW(0)
        nHeight = nH(0)

    End Sub

    ''' <summary>
    ''' Both flags and both timers start off, so no tick can touch a camera before StartCapture has
    ''' opened it and allocated its buffers.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bOneCapture = False
        bTwoCapture = False
        bOneDraw = False
        bTwoDraw = False


        bOneBayer = False
        bTwoBayer = False


        bOneOpen = False
        bTwoOpen = False


        OnefcHardWare = New IGFCAM.FC_HARDWARE
        TwofcHardWare = New IGFCAM.FC_HARDWARE

        '初始化
        CameraOne = New IRCLR.FTIRClrInterface
        ' Each interface object is reset and its camera list refreshed before any open is
        ' attempted.
        CameraOne.FT_ResetCamera()
        CameraOne.FT_RefreshCameraList(True)

        CameraTwo = New IRCLR.FTIRClrInterface
        CameraTwo.FT_ResetCamera()
        CameraTwo.FT_RefreshCameraList(True)

        TimerCamOne.Enabled = False
        TimerCamTwo.Enabled = False
    End Sub

    ''' <summary>
    ''' 关闭时停止采集并关闭相机; a camera that 停止采集 stopped is still open and is closed too.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs)
        CloseCamera(CameraOne, bOneOpen, bOneCapture, TimerCamOne, hOneDraw)
        CloseCamera(CameraTwo, bTwoOpen, bTwoCapture, TimerCamTwo, hTwoDraw)
    End Sub

    '函数说明：停止采集并关闭相机, 释放绘制句柄
    Private Sub CloseCamera(ByVal Camera As IRCLR.FTIRClrInterface, ByRef bOpen As Boolean, ByRef bCapture As Boolean, _
                            ByVal TimerCam As Timer, ByRef hDraw As IntPtr)
        ' The capture flag is cleared even if capture was already stopped. The draw handle below
        ' is released whether or not the camera was open.
        If bOpen Then
            Camera.FT_StopCapture()
            Camera.FT_CloseCamera()
            bCapture = False
            bOpen = False
            Camera.FT_RefreshCameraList(False)
            TimerCam.Enabled = False
        End If
        DrawUtil.FD_ReleaseDraw(hDraw)
        hDraw = IntPtr.Zero
    End Sub

    Private Sub TimerCamOne_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Passes the per-camera fields by reference, so GrabImage's handle and flag changes land
        ' back in hOneDraw and bOneDraw.
        GrabImage(CameraOne, hOneDraw, bOneDraw, bOneBayer, ImageOne.Handle, pOneData, pOneRgb, CameraOneWidth, CameraOneHeight, fcBayerPattern1)
    End Sub

    Private Sub TimerCamTwo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GrabImage(CameraTwo, hTwoDraw, bTwoDraw, bTwoBayer, ImageTwo.Handle, pTwoData, pTwoRgb, CameraTwoWidth, CameraTwoHeight, fcBayerPattern2)
    End Sub

    '初始化一的一些的参数
    Private Sub InitOneCameraParam()
        ' pnData is reused for each read, and every value is copied into its text box before the
        ' next call overwrites it.
        Dim pnData(0) As Integer
        Dim pnDelay(0) As Integer
        Dim pnDuration(0) As Integer

        pnData(0) = 1
        pnDelay(0) = 1
        pnDuration(0) = 1
        CameraOne.FT_GetStrobe(pnData, pnDelay, pnDuration)
        TextStrobeOne.Text = pnDelay(0).ToString()

        CameraOne.FT_GetShutter(pnData)
        TextShutterOne.Text = pnData(0).ToString()

        CameraOne.FT_GetGain(pnData)
        TextGainOne.Text = pnData(0).ToString()

        CameraOne.FT_GetDigitalShift(pnData)
        TextDigitalOne.Text = pnData(0).ToString()

        ' The trigger's second and third values are read back and kept; only the first is forced
        ' to 0, which turns hardware triggering off on open.
        CameraOne.FT_GetTrigger(pnData, pnDelay, pnDuration)
        pnData(0) = 0

        CameraOne.FT_SetTrigger(pnData(0), pnDelay(0), pnDuration(0))
        ' The trigger and strobe flags are reset to match the controls disabled below. The
        ' checkboxes themselves are not touched, while their handlers flip these flags rather than
        ' reading Checked.
        bOneTrigger = False
        bOneStrobe = False

        SoftWareOne.Enabled = bOneTrigger
        btnContinueSoft1.Enabled = bOneTrigger
        StrobeOne.Enabled = bOneStrobe
        TextStrobeOne.Enabled = bOneStrobe

    End Sub

    '初始化二的一些的参数
    Private Sub InitTwoCameraParam()
        ' Same steps as InitOneCameraParam, applied to camera two and its controls.
        Dim pnData(0) As Integer
        Dim pnDelay(0) As Integer
        Dim pnDuration(0) As Integer

        pnData(0) = 1
        pnDelay(0) = 1
        pnDuration(0) = 1
        CameraTwo.FT_GetStrobe(pnData, pnDelay, pnDuration)
        TextStrobeTwo.Text = pnDelay(0).ToString()


        CameraTwo.FT_GetShutter(pnData)
        TextShutterTwo.Text = pnData(0).ToString()

        CameraTwo.FT_GetGain(pnData)
        TextGainTwo.Text = pnData(0).ToString()

        CameraTwo.FT_GetDigitalShift(pnData)
        TextDigitalTwo.Text = pnData(0).ToString()

        CameraTwo.FT_GetTrigger(pnData, pnDelay, pnDuration)
        pnData(0) = 0
        CameraTwo.FT_SetTrigger(pnData(0), pnDelay(0), pnDuration(0))
        bTwoTrigger = False

        bTwoStrobe = False

        SoftWareTwo.Enabled = bTwoTrigger
        btnContinueSoft2.Enabled = bTwoTrigger
        StrobeTwo.Enabled = bTwoStrobe
        TextStrobeTwo.Enabled = bTwoStrobe
    End Sub

    ''' <summary>
    ''' This handler does two jobs. A capturing camera is left as it is, and an open but stopped
    ''' camera only restarts transfer. Otherwise it opens the camera, loads the hardware info, image
    ''' size and Bayer pattern, sets up the controls, starts the display timer and starts transfer.
    ''' </summary>
    Private Sub StartCaptureOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartCaptureOne.Click


        ' Three cases: capturing means nothing to do, open but stopped means restart transfer
        ' only, and closed means the full open path below.
        If bOneCapture = True Then
            Exit Sub
        End If

        If bOneOpen = True And bOneCapture = False Then


            If 0 <> CameraOne.FT_StartCapture(IRCLR.FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) Then
                MessageBox.Show("启动传输失败！")
                Return
            Else
                bOneCapture = True
            End If

            Exit Sub
        End If

        '否则是打开相机
        Dim iOpen(0) As Integer

        iOpen(0) = 0

        ' A failed open leaves bOneOpen False, so the next click retries the whole path.
        If 0 <> CameraOne.FT_OpenCamera(iOpen) Then
            MessageBox.Show("启动传输失败！")
            Return
        End If

        bOneOpen = True

        '获取相机参数
        Dim Len As Integer = System.Runtime.InteropServices.Marshal.SizeOf(OnefcHardWare)
        ' The array holds Len+1 bytes, because VB array bounds are inclusive. ObjectToPtr copies
        ' only the first Len of them into the structure.
        Dim szData(Len) As Byte
        CameraOne.FT_GetCaptureInfo(szData)

        Dim IntPtrData As IntPtr
        'create IntPrt
        IntPtrData = ObjectToPtr(OnefcHardWare, szData)
        OnefcHardWare = DirectCast(System.Runtime.InteropServices.Marshal.PtrToStructure(IntPtrData, GetType(IGFCAM.FC_HARDWARE)), IGFCAM.FC_HARDWARE)

        System.Runtime.InteropServices.Marshal.FreeHGlobal(IntPtrData)


        Dim nOffsetX As Integer()
        Dim nOffsetY As Integer()
        Dim nW As Integer()
        Dim nH As Integer()

        nOffsetX = New Integer() {0}
        nOffsetY = New Integer() {0}
        nW = New Integer() {0}
        nH = New Integer() {0}

        ' Reads the full image window; the last two values are its width and height.
        CameraOne.FT_GetImage(nOffsetX, nOffsetY, nW, nH)

        CameraOneWidth = nW(0)
        CameraOneHeight = nH(0)
        ' The raw buffer holds width*height+1 bytes and the RGB buffer width*height*3+1. For
        ' 640x480 that is 307201 and 921601, enough for what GrabImage reads and draws.
        ReDim pOneData(CameraOneWidth * CameraOneHeight)
        ReDim pOneRgb(CameraOneWidth * CameraOneHeight * 3)


        ' A filter value outside these five cases leaves fcBayerPattern1 as it was, FC_NOT_BAYER
        ' the first time or the pattern from an earlier open.
        Select Case OnefcHardWare.Video.ucColorFilter
            Case IGFCAM.FC_COLOR_FILTER.FC_NOT_BAYER
                fcBayerPattern1 = FC_BAYER_PATTERN.FC_NOT_BAYER
            Case IGFCAM.FC_COLOR_FILTER.FC_BAYER_RG
                fcBayerPattern1 = FC_BAYER_PATTERN.FC_BAYER_RG
            Case IGFCAM.FC_COLOR_FILTER.FC_BAYER_GB
                fcBayerPattern1 = FC_BAYER_PATTERN.FC_BAYER_GB
            Case IGFCAM.FC_COLOR_FILTER.FC_BAYER_GR
                fcBayerPattern1 = FC_BAYER_PATTERN.FC_BAYER_GR
            Case IGFCAM.FC_COLOR_FILTER.FC_BAYER_BG
                fcBayerPattern1 = FC_BAYER_PATTERN.FC_BAYER_BG
        End Select

        '初始化相机参数
        InitOneCameraParam()
        ' The timer is started before transfer. Because ticks run on the UI thread, none fires
        ' until this handler returns, and a failed start turns it off again.
        TimerCamOne.Interval = 14
        TimerCamOne.Enabled = True

        '摄像头开始传输
        If CameraOne.FT_StartCapture(IRCLR.FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) <> 0 Then
            TimerCamOne.Enabled = False
            CameraOne.FT_CloseCamera()
            bOneOpen = False
            MessageBox.Show("启动传输失败！")
            Return
        Else
            bOneCapture = True
        End If

    End Sub

    Private Sub StartRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CameraOne.FT_RefreshCameraList(True)
        CameraTwo.FT_RefreshCameraList(True)
    End Sub

    Private Sub StopRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CameraOne.FT_RefreshCameraList(False)
        CameraTwo.FT_RefreshCameraList(False)
    End Sub

    ''' <summary>
    ''' Only transfer stops; the camera stays open, so the next start click takes the short restart
    ''' path.
    ''' </summary>
    Private Sub StopCaptureOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopCaptureOne.Click
        If bOneCapture Then
            CameraOne.FT_StopCapture()
            bOneCapture = False
        End If
    End Sub

    '公用函数：
    '说明：摄像头设置参数
    '参数：Camera 相机
    '参数：fType 类型
    '参数：nValue 值 
    Private Function SetFeatureFunction(ByVal Camera As IRCLR.FTIRClrInterface, ByVal fType As IGFCAM.FC_PARAMTER, ByVal nValue As Integer) As Integer
        ' The initial 1 is returned unchanged if fType matches none of the three cases.
        Dim pnData As Integer()
        pnData = New Integer() {1}

        ' Each case writes the value and then reads it back. The returned number is what the
        ' camera holds, not what was asked for.
        If fType = IGFCAM.FC_PARAMTER.Shutter Then
            Camera.FT_SetShutter(nValue)
            Camera.FT_GetShutter(pnData)
        End If

        If fType = IGFCAM.FC_PARAMTER.Gain Then
            Camera.FT_SetGain(nValue)
            Camera.FT_GetGain(pnData)
        End If

        If fType = IGFCAM.FC_PARAMTER.DigitalShift Then
            Camera.FT_SetDigitalShift(nValue)
            Camera.FT_GetDigitalShift(pnData)
        End If

        Return pnData(0)

    End Function


    Private Sub ShutterOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShutterOne.Click
        If bOneOpen = False Then
            MessageBox.Show("请打开相机！")
            Return
        End If

        Dim Value As Integer = 0
        Dim Feature As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.Shutter
        ' Text that is no number gets the same message as a value out of range.
        If Not Integer.TryParse(TextShutterOne.Text, Value) OrElse Value < OnefcHardWare.Feature0.ulMinValue Or Value > OnefcHardWare.Feature0.ulMaxValue Then
            MessageBox.Show("参数范围不对")
            Return
        End If

        TextShutterOne.Text = SetFeatureFunction(CameraOne, Feature, Value).ToString()

    End Sub

    Private Sub GainOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GainOne.Click


        If bOneOpen = False Then
            MessageBox.Show("请打开相机！")
            Return
        End If

        Dim Value As Integer = 0
        Dim Feature As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.Gain
        ' Gain uses Feature1's range from the hardware block read at open.
        If Not Integer.TryParse(TextGainOne.Text, Value) OrElse Value < OnefcHardWare.Feature1.ulMinValue Or Value > OnefcHardWare.Feature1.ulMaxValue Then
            MessageBox.Show("参数范围不对")
            Return
        End If

        TextGainOne.Text = SetFeatureFunction(CameraOne, Feature, Value).ToString()

    End Sub

    Private Sub DigitalOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DigitalOne.Click
        If bOneOpen = False Then
            MessageBox.Show("请打开相机！")
            Return
        End If

        Dim Value As Integer = 0
        Dim Feature As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.DigitalShift
        ' Digital shift uses Feature3's range.
        If Not Integer.TryParse(TextDigitalOne.Text, Value) OrElse Value < OnefcHardWare.Feature3.ulMinValue Or Value > OnefcHardWare.Feature3.ulMaxValue Then
            MessageBox.Show("参数范围不对")
            Return
        End If

        TextDigitalOne.Text = SetFeatureFunction(CameraOne, Feature, Value).ToString()
    End Sub

    Private Sub CheckStrobeOne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckStrobeOne.CheckedChanged
        ' The flag only enables the strobe controls. The enable value reaches the camera when
        ' StrobeOne is clicked, through SetStrobeFunction.
        bOneStrobe = Not bOneStrobe
        '频闪灯
        StrobeOne.Enabled = bOneStrobe
        TextStrobeOne.Enabled = bOneStrobe

    End Sub

    Private Sub StrobeOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrobeOne.Click
        Dim strTime As Integer = 0

        ' No open check here. The bounds come from the hardware block's strobe delay range, so the
        ' delay is the one value checked.
        If Not Integer.TryParse(TextStrobeOne.Text, strTime) OrElse strTime < OnefcHardWare.Strobe.DelayInfo.ulMinValue Or strTime > OnefcHardWare.Strobe.DelayInfo.ulMaxValue Then
            MessageBox.Show("参数范围错误")
            Return
        End If

        TextStrobeOne.Text = SetStrobeFunction(CameraOne, bOneStrobe, strTime).ToString()
    End Sub

    ''' <summary>
    ''' Sets the enable value from bPresent and both delay and duration to i. It returns the delay
    ''' read back, so even after a failed set the text box shows the camera's current value.
    ''' </summary>
    Private Function SetStrobeFunction(ByVal Camera As IRCLR.FTIRClrInterface, ByVal bPresent As Boolean, ByVal i As Integer) As Integer
        Dim enable As Integer() = New Integer() {1}
        Dim delayTime As Integer() = New Integer() {1}
        Dim lastime As Integer() = New Integer() {1}
        ' This first read is used only to fill the arrays; all three values are overwritten before
        ' the set.
        Camera.FT_GetStrobe(enable, delayTime, lastime)

        enable(0) = If(bPresent, 1, 0)
        delayTime(0) = i
        ' Duration is set equal to the delay, so a request of 50 writes 50 for both.
        lastime(0) = i

        If 0 <> Camera.FT_SetStrobe(enable(0), delayTime(0), lastime(0)) Then
            MessageBox.Show("设置外触发参数失败")
        End If

        Camera.FT_GetStrobe(enable, delayTime, lastime)

        Return delayTime(0)
    End Function

    Private Sub CheckSoftWareOne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSoftWareOne.CheckedChanged
        ' Pushes the new trigger state to the camera at once. The single and continuous trigger
        ' buttons follow the flag even if the set fails.
        bOneTrigger = Not bOneTrigger

        '设置触发
        SetTriggerFunction(CameraOne, bOneTrigger)

        SoftWareOne.Enabled = bOneTrigger
        btnContinueSoft1.Enabled = bOneTrigger
    End Sub

    Private Sub SetTriggerFunction(ByVal Camera As IRCLR.FTIRClrInterface, ByVal bPresent As Boolean)
        Dim nType As Integer() = New Integer() {1}
        Dim nMode As Integer() = New Integer() {1}
        Dim nValue As Integer() = New Integer() {1}

        ' Only the third trigger value survives from this read; type and mode are replaced below.
        Camera.FT_GetTrigger(nType, nMode, nValue)


        If bPresent = True Then
            ' Type 1 turns triggering on and 0 turns it off, and the mode is always written as 0.
            nType(0) = 1
        Else
            nType(0) = 0
        End If


        nMode(0) = 0

        '设置
        If 0 <> Camera.FT_SetTrigger(nType(0), nMode(0), nValue(0)) Then
            MessageBox.Show("设置外触发参数失败")
            Return
        End If

    End Sub

    Private Sub SoftWareOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftWareOne.Click
        ' Sends one trigger; a nonzero return is reported to the user.
        If CameraOne.FT_SendTrigger() <> 0 Then
            MessageBox.Show("软件触发失败")
            Return
        End If
    End Sub

    Private Sub StartCaptureTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartCaptureTwo.Click

        ' Mirrors StartCaptureOne_Click step for step, using camera two's fields, buffers, pattern
        ' and timer.
        If bTwoCapture = True Then
            Exit Sub
        End If

        If bTwoOpen = True And bTwoCapture = False Then

            If 0 <> CameraTwo.FT_StartCapture(IRCLR.FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) Then
                MessageBox.Show("启动传输失败！")
                Return
            Else
                bTwoCapture = True
            End If

            Exit Sub
        End If

        '否则是打开相机
        Dim iOpen(0) As Integer

        iOpen(0) = 0

        If 0 <> CameraTwo.FT_OpenCamera(iOpen) Then
            MessageBox.Show("启动传输失败！")
            Return
        End If

        bTwoOpen = True

        '获取相机参数
        Dim Len As Integer = System.Runtime.InteropServices.Marshal.SizeOf(TwofcHardWare)
        ' Len+1 bytes again, of which ObjectToPtr copies Len into the structure.
        Dim szData(Len) As Byte
        CameraTwo.FT_GetCaptureInfo(szData)

        Dim IntPtrData As IntPtr
        IntPtrData = ObjectToPtr(TwofcHardWare, szData)
        TwofcHardWare = DirectCast(System.Runtime.InteropServices.Marshal.PtrToStructure(IntPtrData, GetType(IGFCAM.FC_HARDWARE)), IGFCAM.FC_HARDWARE)
        System.Runtime.InteropServices.Marshal.FreeHGlobal(IntPtrData)


        Dim nOffsetX As Integer()
        Dim nOffsetY As Integer()
        Dim nW As Integer()
        Dim nH As Integer()

        nOffsetX = New Integer() {0}
        nOffsetY = New Integer() {0}
        nW = New Integer() {0}
        nH = New Integer() {0}

        CameraTwo.FT_GetImage(nOffsetX, nOffsetY, nW, nH)

        CameraTwoWidth = nW(0)
        CameraTwoHeight = nH(0)
        ' Buffer sizes follow the same width*height+1 and width*height*3+1 rule as camera one.
        ReDim pTwoData(CameraTwoWidth * CameraTwoHeight)
        ReDim pTwoRgb(CameraTwoWidth * CameraTwoHeight * 3)

        ' An unlisted filter value keeps the previous fcBayerPattern2.
        Select Case TwofcHardWare.Video.ucColorFilter
            Case IGFCAM.FC_COLOR_FILTER.FC_NOT_BAYER
                fcBayerPattern2 = FC_BAYER_PATTERN.FC_NOT_BAYER
            Case IGFCAM.FC_COLOR_FILTER.FC_BAYER_RG
                fcBayerPattern2 = FC_BAYER_PATTERN.FC_BAYER_RG
            Case IGFCAM.FC_COLOR_FILTER.FC_BAYER_GB
                fcBayerPattern2 = FC_BAYER_PATTERN.FC_BAYER_GB
            Case IGFCAM.FC_COLOR_FILTER.FC_BAYER_GR
                fcBayerPattern2 = FC_BAYER_PATTERN.FC_BAYER_GR
            Case IGFCAM.FC_COLOR_FILTER.FC_BAYER_BG
                fcBayerPattern2 = FC_BAYER_PATTERN.FC_BAYER_BG
        End Select


        '初始化相机参数
        InitTwoCameraParam()
        ' Timer before transfer, rolled back with a close if transfer fails to start.
        TimerCamTwo.Interval = 14
        TimerCamTwo.Enabled = True

        '摄像头开始传输
        If CameraTwo.FT_StartCapture(IRCLR.FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) <> 0 Then
            TimerCamTwo.Enabled = False
            CameraTwo.FT_CloseCamera()
            bTwoOpen = False
            MessageBox.Show("启动传输失败！")
            Return
        Else
            bTwoCapture = True
        End If
    End Sub

    Private Sub StopCaptureTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopCaptureTwo.Click
        ' Stops transfer only, leaving the camera open for a quick restart.
        If bTwoCapture Then
            CameraTwo.FT_StopCapture()
            bTwoCapture = False
        End If
    End Sub

    Private Sub ShutterTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShutterTwo.Click
        If bTwoOpen = False Then
            MessageBox.Show("请打开相机！")
            Return
        End If

        Dim Value As Integer = 0
        Dim Feature As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.Shutter
        ' Same ranges as camera one: Feature0 for shutter, Feature1 for gain, Feature3 for digital
        ' shift, all taken from TwofcHardWare.
        If Not Integer.TryParse(TextShutterTwo.Text, Value) OrElse Value < TwofcHardWare.Feature0.ulMinValue Or Value > TwofcHardWare.Feature0.ulMaxValue Then
            MessageBox.Show("参数范围不对")
            Return
        End If

        TextShutterTwo.Text = SetFeatureFunction(CameraTwo, Feature, Value).ToString

    End Sub

    Private Sub GainTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GainTwo.Click

        If bTwoOpen = False Then
            MessageBox.Show("请打开相机！")
            Return
        End If
        Dim Value As Integer = 0
        Dim Feature As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.Gain
        If Not Integer.TryParse(TextGainTwo.Text, Value) OrElse Value < TwofcHardWare.Feature1.ulMinValue Or Value > TwofcHardWare.Feature1.ulMaxValue Then
            MessageBox.Show("参数范围不对")
            Return
        End If

        TextGainTwo.Text = SetFeatureFunction(CameraTwo, Feature, Value).ToString()

    End Sub

    Private Sub DigitalTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DigitalTwo.Click
        If bTwoOpen = False Then
            MessageBox.Show("请打开相机！")
            Return
        End If

        Dim Value As Integer = 0
        Dim Feature As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.DigitalShift
        If Not Integer.TryParse(TextDigitalTwo.Text, Value) OrElse Value < TwofcHardWare.Feature3.ulMinValue Or Value > TwofcHardWare.Feature3.ulMaxValue Then
            MessageBox.Show("参数范围不对")
            Return
        End If

        TextDigitalTwo.Text = SetFeatureFunction(CameraTwo, Feature, Value).ToString()
    End Sub

    Private Sub CheckStrobeTwo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckStrobeTwo.CheckedChanged
        ' As for camera one, the enable state reaches the camera only through StrobeTwo_Click.
        bTwoStrobe = Not bTwoStrobe

        '频闪灯
        StrobeTwo.Enabled = bTwoStrobe
        TextStrobeTwo.Enabled = bTwoStrobe
    End Sub

    Private Sub StrobeTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StrobeTwo.Click
        Dim strTime As Integer = 0

        ' The delay range comes from TwofcHardWare's strobe block.
        If Not Integer.TryParse(TextStrobeTwo.Text, strTime) OrElse strTime < TwofcHardWare.Strobe.DelayInfo.ulMinValue Or strTime > TwofcHardWare.Strobe.DelayInfo.ulMaxValue Then
            MessageBox.Show("参数范围错误")
            Return
        End If

        TextStrobeTwo.Text = SetStrobeFunction(CameraTwo, bTwoStrobe, strTime).ToString()

    End Sub

    Private Sub CheckSoftWareTwo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSoftWareTwo.CheckedChanged
        ' Sets camera two's trigger at once and gates its trigger buttons by the new flag.
        bTwoTrigger = Not bTwoTrigger

        '设置触发
        SetTriggerFunction(CameraTwo, bTwoTrigger)

        SoftWareTwo.Enabled = bTwoTrigger
        btnContinueSoft2.Enabled = bTwoTrigger
    End Sub

    Private Sub SoftWareTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftWareTwo.Click
        If CameraTwo.FT_SendTrigger() <> 0 Then
            MessageBox.Show("软件触发失败")
            Return
        End If
    End Sub


#End Region

    Private Sub btnContinueSoft1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinueSoft1.Click
        ' Takes the flag's old value, so starting continuous mode disables the single-shot button
        ' and stopping it re-enables it.
        SoftWareOne.Enabled = bOneSoftContinue
        bOneSoftContinue = Not bOneSoftContinue
        If bOneSoftContinue Then
            btnContinueSoft1.Text = "取消连续触发"
        Else
            btnContinueSoft1.Text = "连续软件触发"
        End If

        ' The timer is flipped independently of the flag, so the two stay in step only while each
        ' click flips both.
        TimerOneContinueSoft.Enabled = Not TimerOneContinueSoft.Enabled
    End Sub

    Private Sub btnContinueSoft2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinueSoft2.Click
        SoftWareTwo.Enabled = bTwoSoftContinue
        bTwoSoftContinue = Not bTwoSoftContinue
        If bTwoSoftContinue Then
            btnContinueSoft2.Text = "取消连续触发"
        Else
            btnContinueSoft2.Text = "连续软件触发"
        End If

        TimerTwoContinueSoft.Enabled = Not TimerTwoContinueSoft.Enabled
    End Sub

    Private Sub TimerOneContinueSoft_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerOneContinueSoft.Tick
        ' The return value is ignored here, so a failed trigger gives no message and the next tick
        ' simply sends again.
        CameraOne.FT_SendTrigger()
    End Sub

    Private Sub TimerTwoContinueSoft_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerTwoContinueSoft.Tick
        CameraTwo.FT_SendTrigger()
    End Sub


    Private Sub cbBayerOne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBayerOne.CheckedChanged
        ' GrabImage reads this flag on the next tick and then picks both the bit depth and whether
        ' Raw2Rgb runs.
        bOneBayer = Not bOneBayer
    End Sub

    Private Sub cbBayerTwo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBayerTwo.CheckedChanged
        ' Read by camera two's next tick, together with fcBayerPattern2.
        bTwoBayer = Not bTwoBayer
    End Sub
End Class
End Namespace
