' Runs a camera from a Windows form. Load creates the camera interface. The open button opens a
' camera, decodes its hardware description into fcHardWare, sizes the frame buffers and starts
' capture. A 14 ms timer then reads each raw frame into pData, optionally converts it to RGB in
' pRgb using the Bayer pattern taken from the color filter code, and draws it, while a one-second
' timer shows how many frames were read. Shutter, gain, digital shift and strobe handlers check
' text box input against ranges in fcHardWare and show the value the camera reports back. The
' flags bOpenCamera and bCapture gate these actions, and closing the form stops capture and closes
' an open camera.
Imports System.Runtime.InteropServices
Imports IRCLR

Namespace GigeCamSingle
Public Class Form1


#Region "成员变量定义"
    ''' <summary>
    ''' Created in Form1_Load and used by every camera call in the form, so no camera handler can
    ''' work before Load has run.
    ''' </summary>
    Private FTIRCamera As IRCLR.FTIRClrInterface
    ''' <summary>
    ''' True while transfer runs; BTOpenCamera_Click returns early when it is set, and
    ''' BTCloseCamera_Click clears it after stopping capture.
    ''' </summary>
    Private bCapture As Boolean             '采集标记
    Private bDraw As Boolean                '绘图标记
    ''' <summary>
    ''' Holds a draw surface only inside a TimerCam tick, because the tick releases it and sets it
    ''' back to IntPtr.Zero after drawing.
    ''' </summary>
    Private hDraw As IntPtr                 '显示窗体
    ''' <summary>
    ''' Set by GetImageInfo after the camera opens; the width and height size both buffers and every
    ''' buffer read and draw call, and they are 0 before that.
    ''' </summary>
    Private CameraWidth As Int32         '相机宽度
    Private CameraHeight As Int32         '相机高度

    Private bTrigger As Boolean        '触发
    Private bStrobe As Boolean        '爆光

    ''' <summary>
    ''' pData takes one byte per pixel of the raw frame and pRgb three. Because ReDim gives an upper
    ''' bound, a 640 x 480 frame yields 307201 and 921601 elements.
    ''' </summary>
    Private pData() As Byte
    Private pRgb() As Byte

    ''' <summary>
    ''' Chooses RGB conversion and a 24-bit draw surface. BTBayer_Click can set it only when the
    ''' color filter code is nonzero, and it also gates FT_AutoBalance.
    ''' </summary>
    Private bBayer As Boolean     '插值转换
    Private bOpenCamera As Boolean = False
    Private bContinueSoft As Boolean = False ' 是否连续软件触发
    ''' <summary>
    ''' Decoded from raw bytes in BTOpenCamera_Click. Its Feature0, Feature1, Feature3 and
    ''' Strobe.DelayInfo ranges drive the input checks.
    ''' </summary>
    Private fcHardWare As IGFCAM.FC_HARDWARE
    ''' <summary>
    ''' Frames read by TimerCam_Tick since the last TimerRate tick.
    ''' </summary>
    Private nRate As Int32
    ''' <summary>
    ''' A color filter code outside 0 to 4 leaves the previous pattern in place.
    ''' </summary>
    Private fcBayerPattern As FC_BAYER_PATTERN = FC_BAYER_PATTERN.FC_NOT_BAYER
#End Region

    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf Form1_Load
        AddHandler Me.FormClosed, AddressOf FormClosedEventHandler
        AddHandler TimerCam.Tick, AddressOf TimerCam_Tick
    End Sub

    ''' <summary>
    ''' The timers start disabled and stay that way until a camera opens and capture starts.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        bCapture = False
        bDraw = False
        hDraw = IntPtr.Zero
        bBayer = False
        bOpenCamera = False
        fcHardWare = New IGFCAM.FC_HARDWARE
        TimerCam.Enabled = False
        TimerRate.Enabled = False
        nRate = 0

        '创建相机接口
        FTIRCamera = New IRCLR.FTIRClrInterface
        FTIRCamera.FT_ResetCamera()
        FTIRCamera.FT_RefreshCameraList(True)
    End Sub

    Private Sub FormClosedEventHandler(ByVal sender As System.Object, ByVal e As FormClosedEventArgs)
        ' 关闭时停止采集并关闭相机; a camera stopped by 关闭相机 is still open and is closed too.
        If bOpenCamera Then
            FTIRCamera.FT_StopCapture()
            FTIRCamera.FT_CloseCamera()
            bCapture = False
            bOpenCamera = False
            FTIRCamera.FT_RefreshCameraList(False)
        End If

        ' Both timers are stopped even when no camera was opened.
        TimerCam.Enabled = False
        TimerRate.Enabled = False
    End Sub


#Region "函数定义"
    '**************************************************************************************************
    '函数名称:   DrawImage()
    '函数描述:   创建绘图窗体
    '输入参数:   hWnd     窗体句柄
    '            Width    图像宽度
    '            Height   图像高度
    '输出参数:   true  成功
    '            false 失败
    '**************************************************************************************************
    Private Function DrawImage(ByVal hWnd As IntPtr, ByVal Width As Integer, ByVal Height As Integer) As Boolean
        '创建一个绘图窗口
        Dim nBit As Integer = 8
        ' 8 bits match raw pData at one byte per pixel, and 24 bits match pRgb at three, which
        ' fits the byte counts TimerCam_Tick passes to FD_DrawImage.
        If bBayer Then nBit = 24

        hDraw = DrawUtil.FD_CreateDraw(hWnd, Width, Height, nBit, 0, 0) 'GDI绘图
        ' On failure bDraw stays False and the tick skips drawing for that frame.
        If hDraw = Nothing Then
            Return False
        End If
        bDraw = True
        Return True
    End Function


    ''' <summary>
    ''' Allocates an unmanaged block sized for MyObject's structure and writes the structure into
    ''' it. It then overwrites the block with the first iLen bytes of szByte, so the block holds
    ''' those raw bytes in the structure's layout. szByte needs at least iLen elements for
    ''' Marshal.Copy, and the caller must free the block, as BTOpenCamera_Click does.
    ''' </summary>
    Public Function ObjectToPtr(ByRef MyObject As Object, ByRef szByte() As Byte) As IntPtr
        'Returns the IntPtr of MyObject (Old object passed by pointer).
        'Load the object passed by pointer into the IntPtr.
        Dim iLen As Int32 = Marshal.SizeOf(MyObject)
        Dim iIntptr As IntPtr
        iIntptr = Marshal.AllocHGlobal(iLen)
        Marshal.StructureToPtr(MyObject, iIntptr, True)

        Marshal.Copy(szByte, 0, iIntptr, iLen)
        ObjectToPtr = iIntptr
    End Function
#End Region


    ''' <summary>
    ''' Fills the text boxes from the camera. pnData serves as a one-element buffer for each read in
    ''' turn, so every box shows the latest value written into it.
    ''' </summary>
    Public Sub InitParamters()
        Dim pnData As Int32() = {1}
        Dim pnDelay As Int32() = {1}
        Dim pnDuration As Int32() = {1}
        FTIRCamera.FT_GetStrobe(pnData, pnDelay, pnDuration)
        TBStrobe.Text = pnDelay(0).ToString()

        FTIRCamera.FT_GetShutter(pnData)
        TBShutter.Text = pnData(0).ToString()

        FTIRCamera.FT_GetGain(pnData)
        TBGain.Text = pnData(0).ToString()

        FTIRCamera.FT_GetDigitalShift(pnData)
        TBDigital.Text = pnData(0).ToString()

        ' Sets trigger mode 0, the value SetTriggerFunction uses for off, keeping the other two
        ' values read from the camera; this matches bTrigger starting False.
        FTIRCamera.FT_GetTrigger(pnData, pnDelay, pnDuration)
        pnData(0) = 0
        FTIRCamera.FT_SetTrigger(pnData(0), pnDelay(0), pnDuration(0))
    End Sub


#Region "相机操作"
    ''' <summary>
    ''' The offsets go to the camera as 1, the arrays' starting values. The boxes then show the
    ''' geometry the camera reports back, not the requested one.
    ''' </summary>
    Private Sub SetAoi(ByVal nWidth As Int32, ByVal nHeight As Int32)
        Dim nOffsetX As Int32() = {1}
        Dim nOffsetY As Int32() = {1}
        Dim nW As Int32() = {1}
        Dim nH As Int32() = {1}
        FTIRCamera.FT_SetImage(nOffsetX(0), nOffsetY(0), nWidth, nHeight)
        FTIRCamera.FT_GetImage(nOffsetX, nOffsetY, nW, nH)
        TBImageWidth.Text = nW(0).ToString()
        TBImageHeight.Text = nH(0).ToString()
    End Sub

    Private Sub BTOpenCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTOpenCamera.Click
        ' A press while capturing does nothing. Closing only stops capture and leaves bOpenCamera
        ' True, so a second press restarts transfer instead of opening the camera again.
        If bCapture Then
            Return
        End If
        If bOpenCamera And bCapture = False Then
            If 0 <> FTIRCamera.FT_StartCapture(FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) Then
                MessageBox.Show("启动传输失败！")
                Return
            End If
            bCapture = True
            Return

        End If

        Dim nCameraId As Int32() = {1}
        Dim nRet As Int32
        Dim pFc_HardWarePtr As IntPtr
        Dim pFc_HardWare() As Byte
        ' A return of 0 means the camera opened; any other value leaves bOpenCamera False.
        nRet = FTIRCamera.FT_OpenCamera(nCameraId)
        If nRet <> 0 Then
            MessageBox.Show("打开失败！")
            Return
        Else
            bOpenCamera = True
        End If

        ' The hardware description arrives as bytes. It becomes an FC_HARDWARE by copying the
        ' bytes into unmanaged memory the size of the structure and reading them back with
        ' PtrToStructure. ReDim(Size) gives Size + 1 bytes, so the copy of Size bytes fits.
        Dim Size As Int32 = Marshal.SizeOf(fcHardWare)
        ReDim pFc_HardWare(Size)
        FTIRCamera.FT_GetCaptureInfo(pFc_HardWare)
        pFc_HardWarePtr = ObjectToPtr(fcHardWare, pFc_HardWare)
        fcHardWare = Marshal.PtrToStructure(pFc_HardWarePtr, GetType(IGFCAM.FC_HARDWARE))
        Marshal.FreeHGlobal(pFc_HardWarePtr)

        ' Codes 1 to 4 select the RG, GB, GR and BG patterns in that order, and 0 means no Bayer
        ' pattern.
        Select Case fcHardWare.Video.ucColorFilter
            Case 0
                fcBayerPattern = FC_BAYER_PATTERN.FC_NOT_BAYER
            Case 1
                fcBayerPattern = FC_BAYER_PATTERN.FC_BAYER_RG
            Case 2
                fcBayerPattern = FC_BAYER_PATTERN.FC_BAYER_GB
            Case 3
                fcBayerPattern = FC_BAYER_PATTERN.FC_BAYER_GR
            Case 4
                fcBayerPattern = FC_BAYER_PATTERN.FC_BAYER_BG
        End Select

        ' These calls must finish before TimerCam is enabled, because the tick uses the width,
        ' height and buffers set by GetImageInfo. A WinForms timer ticks on the UI thread, so no
        ' tick can run until this handler returns.
        InitParamters()

        GetFeature(IGFCAM.FC_PARAMTER.Shutter)   '获取曝光参数
        GetImageInfo()                          '获取Aoi参数
        TimerCam.Interval = 14                  '绘图定时器
        TimerCam.Enabled = True
        ' If capture fails to start, the drawing timer stops, the camera closes and TimerRate is
        ' never enabled.
        If 0 <> FTIRCamera.FT_StartCapture(FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) Then                        '启动采集异步传输
            TimerCam.Enabled = False
            FTIRCamera.FT_CloseCamera()
            bOpenCamera = False
            MessageBox.Show("启动传输失败")
            Return
        End If
        TimerRate.Interval = 1000               '帧率定时器
        TimerRate.Enabled = True
        bCapture = True

    End Sub

    ''' <summary>
    ''' The range and step shown come from fcHardWare.Feature0, the same range BTShutter_Click
    ''' checks against.
    ''' </summary>
    Private Sub GetFeature(ByVal Type As IGFCAM.FC_PARAMTER)

        If bOpenCamera = False Then
            MessageBox.Show("请打开相机！")
            Return
        End If


        Dim nType As Int32
        nType = Type

        TBImageMax.Text = fcHardWare.Feature0.ulMaxValue.ToString()
        TBImageMin.Text = fcHardWare.Feature0.ulMinValue.ToString()
        TBStepvalue.Text = fcHardWare.Feature0.ulStep.ToString()

    End Sub

    ''' <summary>
    ''' Sizes pData and pRgb from the geometry the camera reports. It also resets the trigger and
    ''' strobe flags to False and disables their controls, matching the trigger mode set off in
    ''' InitParamters.
    ''' </summary>
    Private Sub GetImageInfo()

        Dim nW() As Int32 = {0}
        Dim nH() As Int32 = {0}
        Dim nOffsetX() As Int32 = {0}
        Dim nOffsetY() As Int32 = {0}
        FTIRCamera.FT_GetImage(nOffsetX, nOffsetY, nW, nH)
        CameraWidth = nW(0)
        CameraHeight = nH(0)


        TBImageWidth.Text = nW(0).ToString()
        TBImageHeight.Text = nH(0).ToString()

        ReDim pRgb(CameraHeight * CameraWidth * 3)
        ReDim pData(CameraHeight * CameraWidth)
        bTrigger = False
        bStrobe = False
        BTSoftTrigger.Enabled = bTrigger
        btnContinueSoft.Enabled = bTrigger
        BTStrobe.Enabled = bStrobe
        TBStrobe.Enabled = bStrobe
    End Sub

    ''' <summary>
    ''' Each branch sets the value, then reads back and shows the value the camera applied. The
    ''' function returns True whatever the camera returns.
    ''' </summary>
    Private Function SetFeatureFunction(ByVal fType As IGFCAM.FC_PARAMTER, ByVal nValue As Int32) As Boolean
        Dim pnData() As Int32 = {1}
        If IGFCAM.FC_PARAMTER.Shutter = fType Then
            FTIRCamera.FT_SetShutter(nValue)
            FTIRCamera.FT_GetShutter(pnData)
            TBShutter.Text = pnData(0).ToString()
        End If

        If IGFCAM.FC_PARAMTER.Gain = fType Then
            FTIRCamera.FT_SetGain(nValue)
            FTIRCamera.FT_GetGain(pnData)
            TBGain.Text = pnData(0).ToString()
        End If

        If IGFCAM.FC_PARAMTER.DigitalShift = fType Then
            FTIRCamera.FT_SetDigitalShift(nValue)
            FTIRCamera.FT_GetDigitalShift(pnData)
            TBDigital.Text = pnData(0).ToString()
        End If

        Return True
    End Function


    ''' <summary>
    ''' bPresent becomes 1 or 0, and i is used as both the delay and the duration.
    ''' </summary>
    Private Sub SetStrobeFunction(ByVal bPresent As Boolean, ByVal i As Int32)
        Dim pnStrobePresent As Int32() = {1}
        Dim pnStrobeDelay As Int32() = {1}
        Dim pnStrobeDuration As Int32() = {1}
        FTIRCamera.FT_GetStrobe(pnStrobePresent, pnStrobeDelay, pnStrobeDuration)

        pnStrobePresent(0) = If(bPresent, 1, 0)
        pnStrobeDelay(0) = i
        pnStrobeDuration(0) = i
        If 0 <> FTIRCamera.FT_SetStrobe(pnStrobePresent(0), pnStrobeDelay(0), pnStrobeDuration(0)) Then
            ' On failure the box is refilled with the delay the camera reports after the failed set.
            FTIRCamera.FT_GetStrobe(pnStrobePresent, pnStrobeDelay, pnStrobeDuration)
            TBStrobe.Text = pnStrobeDelay(0).ToString()
            MessageBox.Show("设置外触发参数失败")
            Return
        End If
    End Sub

    ''' <summary>
    ''' Mode 1 turns triggering on and 0 turns it off.
    ''' </summary>
    Private Sub SetTriggerFunction(ByVal bPresent As Boolean)
        Dim pnMode As Int32() = {1}
        Dim pnSource As Int32() = {1}
        Dim pnDelay As Int32() = {1}
        FTIRCamera.FT_GetTrigger(pnMode, pnSource, pnDelay)
        If bPresent Then
            pnMode(0) = 1
        Else
            pnMode(0) = 0
        End If

        ' Only the mode depends on bPresent; the source is forced to 0 and the delay read from the
        ' camera is sent back unchanged.
        pnSource(0) = 0
        If 0 <> FTIRCamera.FT_SetTrigger(pnMode(0), pnSource(0), pnDelay(0)) Then
            MessageBox.Show("设置触发参数失败")
            Return
        End If
    End Sub

#End Region

#Region "频闪灯"
    ''' <summary>
    ''' The box is reloaded from the camera after a set or a rejection. With a range of, say, 10 to
    ''' 1000, typing 5 shows the range message and the box returns to the camera's current shutter.
    ''' </summary>
    Private Sub BTShutter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTShutter.Click
        If bOpenCamera = False Then
            MessageBox.Show("请打开相机")
            Return
        End If
        Dim nValue As Int32 = 0
        Dim nPara As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.Shutter
        ' Text that is no Int32 gets the range message too.
        If Not Int32.TryParse(TBShutter.Text, nValue) OrElse nValue < fcHardWare.Feature0.ulMinValue Or nValue > fcHardWare.Feature0.ulMaxValue Then
            MessageBox.Show("参数范围错误！<" + fcHardWare.Feature0.ulMinValue.ToString() + " - " + fcHardWare.Feature0.ulMaxValue.ToString() + ">")
        Else
            SetFeatureFunction(nPara, nValue)
        End If

        Dim pnValue() As Int32 = {0}
        FTIRCamera.FT_GetShutter(pnValue)
        TBShutter.Text = pnValue(0).ToString()
    End Sub


    Private Sub BTGain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTGain.Click
        If bOpenCamera = False Then
            MessageBox.Show("请打开相机")
            Return
        End If

        Dim nValue As Int32 = 0
        Dim nPara As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.Gain
        ' Gain input is checked against fcHardWare.Feature1.
        If Not Int32.TryParse(TBGain.Text, nValue) OrElse nValue < fcHardWare.Feature1.ulMinValue Or nValue > fcHardWare.Feature1.ulMaxValue Then
            MessageBox.Show("参数范围错误!<" + fcHardWare.Feature1.ulMinValue.ToString() + " - " + fcHardWare.Feature1.ulMaxValue.ToString() + ">")
        Else
            SetFeatureFunction(nPara, nValue)
        End If

        Dim pnValue() As Int32 = {0}
        FTIRCamera.FT_GetGain(pnValue)
        TBGain.Text = pnValue(0).ToString()
    End Sub

    Private Sub BTDigital_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTDigital.Click
        If bOpenCamera = False Then
            MessageBox.Show("请打开相机")
            Return
        End If

        Dim nValue As Int32 = 0
        Dim nPara As IGFCAM.FC_PARAMTER = IGFCAM.FC_PARAMTER.DigitalShift
        ' Digital shift input is checked against fcHardWare.Feature3.
        If Not Int32.TryParse(TBDigital.Text, nValue) OrElse nValue < fcHardWare.Feature3.ulMinValue Or nValue > fcHardWare.Feature3.ulMaxValue Then
            MessageBox.Show("参数范围错误！<" + fcHardWare.Feature3.ulMinValue.ToString() + " - " + fcHardWare.Feature3.ulMaxValue.ToString() + ">")
        Else
            SetFeatureFunction(nPara, nValue)
        End If

        Dim pnValue() As Int32 = {0}
        FTIRCamera.FT_GetDigitalShift(pnValue)
        TBDigital.Text = pnValue(0).ToString()
    End Sub

    ''' <summary>
    ''' Flips bTrigger instead of reading Checked, so it relies on bTrigger starting False, as
    ''' GetImageInfo sets it. Every change also stops continuous triggering and resets its button.
    ''' </summary>
    Private Sub CBSoftTrigger_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSoftTrigger.CheckedChanged
        bTrigger = Not (bTrigger)
        SetTriggerFunction(bTrigger)
        BTSoftTrigger.Enabled = bTrigger

        btnContinueSoft.Enabled = bTrigger
        TimerContinueSoft.Enabled = False
        bContinueSoft = False
        btnContinueSoft.Text = "连续软件触发"
    End Sub


    ''' <summary>
    ''' Only enables the strobe controls; nothing is sent to the camera until BTStrobe is clicked.
    ''' </summary>
    Private Sub CBStrobe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBStrobe.CheckedChanged
        bStrobe = Not (bStrobe)
        BTStrobe.Enabled = bStrobe
        TBStrobe.Enabled = bStrobe
    End Sub

    Private Sub BTStrobe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTStrobe.Click
        Dim nPara As Int32 = 0

        ' The delay range also bounds the duration, because SetStrobeFunction sends the same
        ' number for both.
        If Not Int32.TryParse(TBStrobe.Text, nPara) OrElse nPara < fcHardWare.Strobe.DelayInfo.ulMinValue Or nPara > fcHardWare.Strobe.DelayInfo.ulMaxValue Then
            MessageBox.Show("参数范围错误!<" + fcHardWare.Strobe.DelayInfo.ulMinValue.ToString() + " - " + fcHardWare.Strobe.DelayInfo.ulMaxValue.ToString() + ">")
            Return
        End If
        SetStrobeFunction(bStrobe, nPara)

    End Sub

    Private Sub BTSoftTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTSoftTrigger.Click
        ' A nonzero return means the single trigger failed.
        If 0 <> FTIRCamera.FT_SendTrigger() Then
            MessageBox.Show("软件触发失败")
        End If

    End Sub
#End Region



#Region "相机属性"
    ''' <summary>
    ''' Refreshes the range boxes and shows the stored width and height without asking the camera
    ''' again.
    ''' </summary>
    Private Sub BT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT.Click
        GetFeature(IGFCAM.FC_PARAMTER.Shutter)
        TBImageWidth.Text = CameraWidth.ToString()
        TBImageHeight.Text = CameraHeight.ToString()
    End Sub

    Private Sub BTBayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTBayer.Click

        If 0 = fcHardWare.Video.ucColorFilter Then
            MessageBox.Show("当前为黑白相机不支持插值转换")
            Return
        End If

        ' Takes effect on the next TimerCam tick, which builds a draw surface with the matching
        ' bit depth.
        bBayer = Not (bBayer)

    End Sub

    ''' <summary>
    ''' Only stops transfer. bOpenCamera, TimerCam and TimerRate stay as they were, so the next open
    ''' click just restarts capture.
    ''' </summary>
    Private Sub BTCloseCamera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTCloseCamera.Click
        If True = bCapture Then
            FTIRCamera.FT_StopCapture()
            bCapture = False
        End If


    End Sub

    ''' <summary>
    ''' The draw surface is created and released for every frame, so a Bayer toggle, which changes
    ''' the bit depth, takes effect on the next frame.
    ''' </summary>
    Private Sub TimerCam_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '从相机帧缓冲中获取数据
        If 0 <> FTIRCamera.FT_GetBuffer(pData, CameraWidth * CameraHeight) Then
            ' A failed buffer read skips drawing and the frame count, so TextRate counts only
            ' frames actually read.
            Return
        End If

        If DrawImage(ImageOne.Handle, CameraWidth, CameraHeight) Then
            If bBayer Then
                ' Nearest-neighbour interpolation with the pattern chosen at open, filling three
                ' bytes per pixel in pRgb.
                Raw2Rgb.FC_Raw2Rgb(pRgb, pData, CameraWidth, CameraHeight, fcBayerPattern, BAYER_ARITHMETIC.ARITH_NEAREST_NEIGHBER)
                DrawUtil.FD_DrawImage(hDraw, pRgb, CameraWidth * CameraHeight * 3, 0, 0, CameraWidth, CameraHeight)
            Else
                DrawUtil.FD_DrawImage(hDraw, pData, CameraWidth * CameraHeight, 0, 0, CameraWidth, CameraHeight)
            End If
            DrawUtil.FD_ReleaseDraw(hDraw)
            hDraw = IntPtr.Zero
            bDraw = False
        End If
        '帧率计数
        nRate += 1
    End Sub

    ''' <summary>
    ''' With the one-second interval, the shown count is frames per second. At TimerCam's 14 ms
    ''' interval, at most about 71 ticks fit in a second.
    ''' </summary>
    Private Sub TimerRate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRate.Tick
        TextRate.Text = nRate.ToString()
        nRate = 0
    End Sub
#End Region

    ''' <summary>
    ''' The timer state flips on its own rather than being set from bContinueSoft, so the two stay
    ''' in step only because CBSoftTrigger_CheckedChanged sets both off together.
    ''' </summary>
    Private Sub btnContinueSoft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinueSoft.Click
        bContinueSoft = Not (bContinueSoft)

        BTSoftTrigger.Enabled = Not (bContinueSoft)
        If True = bContinueSoft Then
            btnContinueSoft.Text = "取消连续触发"
        Else
            btnContinueSoft.Text = "连续软件触发"
        End If

        TimerContinueSoft.Enabled = Not (TimerContinueSoft.Enabled)
    End Sub

    Private Sub TimerContinueSoft_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerContinueSoft.Tick
        ' The result is not checked, so a failed trigger here shows no message, unlike
        ' BTSoftTrigger_Click.
        FTIRCamera.FT_SendTrigger()
    End Sub

    Private Sub btnAutoBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoBalance.Click
        If bOpenCamera = False Then
            MessageBox.Show("请打开相机")
            Return
        End If

        ' Auto balance runs only while Bayer conversion is on; otherwise the click does nothing.
        If bBayer Then
            FTIRCamera.FT_AutoBalance()
        End If

    End Sub
End Class
End Namespace
