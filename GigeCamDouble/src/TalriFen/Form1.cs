/*
 * Runs two cameras side by side on one form, each with its own interface object, state flags,
 * frame buffers, draw handle and polling timer. Opening a camera reads its capture info into an
 * FC_HARDWARE struct, picks a Bayer pattern from its colour filter, loads its current settings
 * into the text boxes, allocates frame buffers and starts a 14 ms timer that pulls frames and
 * paints them into that camera's panel. Each frame is either drawn as 8-bit raw data or first
 * converted to 24-bit RGB by FC_Raw2Rgb when Bayer mode is on. Shutter, gain, digital shift and
 * strobe edits are range-checked against limits in that struct, written to the camera and read
 * back into the text box. Software and hardware trigger check boxes clear each other and set the
 * trigger mode, and a second timer per camera can send software triggers repeatedly.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;

using IGFCAM;
using IRCLR;
using Microsoft.Win32;

namespace TalriFen
{
    public partial class Form1 : Form
    {
        /// <summary>
        /// Both camera objects are created in the constructor and live as long as the form; every
        /// camera call below goes through one of them.
        /// </summary>
        public FTIRClrInterface m_CameraOne;
        public FTIRClrInterface m_CameraTwo;
        /// <summary>
        /// bOpen is set once FT_OpenCamera succeeds and bCapture once FT_StartCapture succeeds; the
        /// open and close handlers use the pair to choose between a full open, a capture restart,
        /// or doing nothing.
        /// </summary>
        public bool bCaptureOne;
        public bool bOpenOne;
        public bool bCaptureTwo;
        public bool bOpenTwo;
        /// <summary>
        /// Draw handles are created at the start of each painted frame and released at its end, so
        /// between ticks they are normally zero.
        /// </summary>
        public IntPtr hDrawOne;
        public IntPtr hDrawTwo;
        /// <summary>
        /// Filled from FT_GetCaptureInfo when the camera is opened; its Video sizes drive buffer
        /// sizes and drawing, and its Feature and Strobe limits drive the range checks on user
        /// input.
        /// </summary>
        public FC_HARDWARE fcHardWareOne;
        public FC_HARDWARE fcHardWareTwo;
        /// <summary>
        /// When true, frames go through FC_Raw2Rgb and are drawn on a 24-bit surface; when false
        /// the raw bytes are drawn on an 8-bit surface.
        /// </summary>
        public bool bCameraOneBayer;
        public bool bCameraTwoBayer;
        /// <summary>
        /// Raw frame buffer of ulMaxWidth × ulMaxHeight bytes, allocated in InitParamOne; the RGB
        /// buffer beside it is three times that size.
        /// </summary>
        public byte[] pDataOne;
        public byte[] pRgbOne;
        public byte[] pDataTwo;
        public byte[] pRgbTwo;
        public bool bStrobeOne;
        public bool bStrobeTwo;
        /// <summary>
        /// Chosen from the camera's colour filter when it is opened and passed to FC_Raw2Rgb on
        /// every converted frame.
        /// </summary>
        DrawImage.FC_BAYER_PATTERN fcBayerPattern1;
        DrawImage.FC_BAYER_PATTERN fcBayerPattern2;
        /// <summary>
        /// True while the continuous software-trigger timer for that camera is running; the
        /// check-box handlers reset it to false.
        /// </summary>
        bool bContinueSoft1 = false;
        bool bContinueSoft2 = false;
        /// <summary>
        /// Both cameras are reset when the form is built, before any camera is opened.
        /// </summary>
        public Form1()
        {
            InitializeComponent();

            m_CameraOne = new FTIRClrInterface();
            m_CameraTwo = new FTIRClrInterface();

            m_CameraOne.FT_ResetCamera();
            m_CameraTwo.FT_ResetCamera();

            // Only camera one's list refresh is switched on here; camera two's is switched on only
            // through the start-refresh menu item.
            m_CameraOne.FT_RefreshCameraList(true);
        }

        /// <summary>
        /// Switches list refreshing on for both camera objects; the stop item below switches it off
        /// for both.
        /// </summary>
        private void menuStartRefresh_Click(object sender, EventArgs e)
        {
            m_CameraOne.FT_RefreshCameraList(true);
            m_CameraTwo.FT_RefreshCameraList(true);
        }

        private void menuStopRefresh_Click(object sender, EventArgs e)
        {
            m_CameraOne.FT_RefreshCameraList(false);
            m_CameraTwo.FT_RefreshCameraList(false);
        }

        /// <summary>
        /// Turns a raw byte image of a struct into unmanaged memory laid out as that struct, so
        /// PtrToStructure can rebuild it. The caller owns the returned block and must free it with
        /// FreeHGlobal, as both open handlers do right after use. szByte must hold at least
        /// SizeOf(MyObject) bytes or Marshal.Copy throws; both callers size it to exactly that.
        /// </summary>
        public IntPtr ObjectToPtr(object MyObject, byte[] szByte)
        {
            int MySize = System.Runtime.InteropServices.Marshal.SizeOf(MyObject);
            IntPtr H = System.Runtime.InteropServices.Marshal.AllocHGlobal(MySize);
            System.Runtime.InteropServices.Marshal.StructureToPtr(MyObject, H, true);
            // The copied bytes overwrite whatever StructureToPtr wrote, so the block ends up
            // holding the camera's data rather than the struct's current values.
            System.Runtime.InteropServices.Marshal.Copy(szByte, 0, H, MySize);
            return H;
        }
      
        /// <summary>
        /// Does nothing while camera one is capturing; otherwise either restarts capture on an
        /// already-open camera or runs the full open sequence.
        /// </summary>
        private void OpenCameraOne_Click(object sender, EventArgs e)
        {
            if (!bCaptureOne)
            {
                // The camera stays open but not capturing when a restart attempt fails, so the
                // next click comes back to this branch and only retries FT_StartCapture.
                if (bOpenOne)
                {
                    if (m_CameraOne.FT_StartCapture((int)FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) != 0)
                    {
                        MessageBox.Show("启动传输失败！");
                        return;
                    }

                    bCaptureOne = true;
                }
                else
                {
                    // One-element array used as an out value by FT_OpenCamera; its result is not
                    // read afterwards.
                    int[] recvCamera = new int[1];

                    if (m_CameraOne.FT_OpenCamera(recvCamera) != 0)
                    {
                        MessageBox.Show("打开相机失败，请重新打开！");
                        return;
                    }
                    bOpenOne = true;

                    // The byte array is sized to the managed struct so ObjectToPtr can copy it in
                    // full.
                    byte[] pHardWare = new byte[System.Runtime.InteropServices.Marshal.SizeOf(fcHardWareOne)];
                    m_CameraOne.FT_GetCaptureInfo(pHardWare);

                    IntPtr dwPrt = ObjectToPtr(fcHardWareOne, pHardWare);
                    fcHardWareOne = (FC_HARDWARE)System.Runtime.InteropServices.Marshal.
                         PtrToStructure(dwPrt, typeof(FC_HARDWARE));
                    System.Runtime.InteropServices.Marshal.FreeHGlobal(dwPrt);


                    // Maps the camera's colour filter to the pattern FC_Raw2Rgb expects; for
                    // example COLOR_YBYR becomes FC_BAYER_GB. Mono cameras and unknown values get
                    // FC_NOT_BAYER.
                    switch (fcHardWareOne.Video.ucColorFilter)
                    {
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR_NONE:
                            this.fcBayerPattern1 = DrawImage.FC_BAYER_PATTERN.FC_NOT_BAYER;
                            break;
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR:
                            this.fcBayerPattern1 = DrawImage.FC_BAYER_PATTERN.FC_BAYER_RG;
                            break;
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR_YBYR:
                            this.fcBayerPattern1 = DrawImage.FC_BAYER_PATTERN.FC_BAYER_GB;
                            break;
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR_YRYB:
                            this.fcBayerPattern1 = DrawImage.FC_BAYER_PATTERN.FC_BAYER_GR;
                            break;
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR_BGGR:
                            this.fcBayerPattern1 = DrawImage.FC_BAYER_PATTERN.FC_BAYER_BG;
                            break;
                        default:
                            this.fcBayerPattern1 = DrawImage.FC_BAYER_PATTERN.FC_NOT_BAYER;
                            break;
                    }

                    // Must run before the timer and capture start, because it allocates pDataOne
                    // and pRgbOne, which every tick reads into.
                    InitParamOne();

                    timerCamOne.Interval = 14;
                    // The WinForms timer ticks through the UI message loop, so no tick runs before
                    // this handler returns; the failure path stops it before showing the message
                    // box, whose modal loop could otherwise dispatch ticks.
                    timerCamOne.Enabled = true;

                    if (m_CameraOne.FT_StartCapture((int)FTIRClrInterface.FC_CAPTURE.FC_CAPTUREMODE_PLAY) != 0)
                    {

                        // The camera is closed and polling stops. Clearing bOpenOne sends the next
                        // click down the full open path again instead of the restart-only path.
                        timerCamOne.Enabled = false;
                        m_CameraOne.FT_CloseCamera();
                        bOpenOne = false;

                        MessageBox.Show("启动传输失败！");
                        return;
                    }

                    // Only set after capture starts, so a failed start leaves bCaptureOne false
                    // and the button usable again.
                    bCaptureOne = true;
                }
            }
        }

        /// <summary>
        /// Same sequence as OpenCameraOne_Click, applied to camera two, its struct, buffers, Bayer
        /// pattern and timer.
        /// </summary>
        private void OpenCameraTwo_Click(object sender, EventArgs e)
        {
            if (!bCaptureTwo)
            {
                if (bOpenTwo)
                {
                    if (m_CameraTwo.FT_StartCapture((int)FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) != 0)
                    {
                        MessageBox.Show("启动传输失败！");
                        return;
                    }

                    bCaptureTwo = true;
                }
                else
                {
                    int[] recvCamera = new int[1];

                    if (m_CameraTwo.FT_OpenCamera(recvCamera) != 0)
                    {
                        MessageBox.Show("打开相机失败，请重新打开！");
                        return;
                    }
                    bOpenTwo = true;

                    byte[] pHardWare = new byte[System.Runtime.InteropServices.Marshal.SizeOf(fcHardWareTwo)];
                    m_CameraTwo.FT_GetCaptureInfo(pHardWare);

                    IntPtr dwPrt = ObjectToPtr(fcHardWareTwo, pHardWare);
                    fcHardWareTwo = (FC_HARDWARE)System.Runtime.InteropServices.Marshal.
                         PtrToStructure(dwPrt, typeof(FC_HARDWARE));
                    System.Runtime.InteropServices.Marshal.FreeHGlobal(dwPrt);

                    switch (fcHardWareTwo.Video.ucColorFilter)
                    {
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR_NONE:
                            this.fcBayerPattern2 = DrawImage.FC_BAYER_PATTERN.FC_NOT_BAYER;
                            break;
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR:
                            this.fcBayerPattern2 = DrawImage.FC_BAYER_PATTERN.FC_BAYER_RG;
                            break;
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR_YBYR:
                            this.fcBayerPattern2 = DrawImage.FC_BAYER_PATTERN.FC_BAYER_GB;
                            break;
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR_YRYB:
                            this.fcBayerPattern2 = DrawImage.FC_BAYER_PATTERN.FC_BAYER_GR;
                            break;
                        case (int)FTIRClr.FC_COLOR_FILTER.COLOR_BGGR:
                            this.fcBayerPattern2 = DrawImage.FC_BAYER_PATTERN.FC_BAYER_BG;
                            break;
                        default:
                            this.fcBayerPattern2 = DrawImage.FC_BAYER_PATTERN.FC_NOT_BAYER;
                            break;
                    }
                    InitParamTwo();

                    timerCamTwo.Interval = 14;
                    timerCamTwo.Enabled = true;

                    if (m_CameraTwo.FT_StartCapture((int)FTIRClrInterface.FC_CAPTURE.FC_CAPTUREMODE_PLAY) != 0)
                    {
                        timerCamTwo.Enabled = false;
                        m_CameraTwo.FT_CloseCamera();
                        bOpenTwo = false;

                        MessageBox.Show("启动传输失败！");
                        return;
                    }

                    bCaptureTwo = true;
                }
            }
        }

        /// <summary>
        /// Stops and closes camera one only when it is capturing; the flags and timer are cleared
        /// together so the open button takes the full open path next time.
        /// </summary>
        private void CloseCameraOne_Click(object sender, EventArgs e)
        {
            if (bCaptureOne)
            {
                m_CameraOne.FT_StopCapture();
                m_CameraOne.FT_CloseCamera();
                bCaptureOne = false;
                bOpenOne = false;
                timerCamOne.Enabled = false;
            }
            // Runs even when the camera was not capturing, and leaves the handle zero so later
            // code sees no live draw surface.
            FD_ReleaseDraw(hDrawOne);
            hDrawOne = new IntPtr(0);

        }

        /// <summary>
        /// Puts both cameras into the closed, non-Bayer, no-strobe state and makes sure neither
        /// polling timer runs before a camera is opened.
        /// </summary>
        private void Form1_Load(object sender, EventArgs e)
        {
            bOpenOne = false;
            bOpenTwo = false;
            bCaptureOne = false;
            bCaptureTwo = false;
            bCameraOneBayer = false;
            bCameraTwoBayer = false;
            fcHardWareOne = new FC_HARDWARE();
            fcHardWareTwo = new FC_HARDWARE();
            hDrawOne = new IntPtr(0);
            hDrawTwo = new IntPtr(0);
            bStrobeOne = false;
            bStrobeTwo = false;
            timerCamOne.Enabled = false;
            timerCamTwo.Enabled = false;
        }

        /// <summary>
        /// Grabs and paints one frame from camera one, using the same steps as timerCamOne_Tick but
        /// asking for the full maximum-size buffer length.
        /// </summary>
        public void GrapMainOne()
        {
            // The length passed is ulMaxHeight × ulMaxWidth, the same size InitParamOne gave
            // pDataOne; for a 1280 × 1024 maximum that is 1,310,720 bytes. A zero return means a
            // frame was copied.
            if (m_CameraOne.FT_GetBuffer(pDataOne, (int)(fcHardWareOne.Video.ulMaxHeight * fcHardWareOne.Video.ulMaxWidth)) == 0)
            {
                DrawImageOne(ImageOne.Handle, (int)fcHardWareOne.Video.usWidth, (int)fcHardWareOne.Video.usHeight);
                // Bayer frames are converted to RGB first, so the draw size is width × height × 3;
                // raw frames use width × height. For 640 × 480 that is 921,600 versus 307,200
                // bytes.
                if (bCameraOneBayer)
                {
                    FC_Raw2Rgb(pRgbOne, pDataOne, (int)fcHardWareOne.Video.usWidth, (int)fcHardWareOne.Video.usHeight, fcBayerPattern1, DrawImage.BAYER_ARITHMETIC.ARITH_AVERAGE_NEIGHBER);
                    FD_DrawImage(hDrawOne, pRgbOne, (int)(fcHardWareOne.Video.usWidth * fcHardWareOne.Video.usHeight * 3), 0, 0, (int)fcHardWareOne.Video.usWidth, (int)fcHardWareOne.Video.usHeight);
                }
                else
                {
                    FD_DrawImage(hDrawOne, pDataOne, (int)(fcHardWareOne.Video.usWidth * fcHardWareOne.Video.usHeight), 0, 0, (int)fcHardWareOne.Video.usWidth, (int)fcHardWareOne.Video.usHeight);
                }
                // The draw surface lives only for this frame and is rebuilt next time with the
                // then-current size and bit depth.
                FD_ReleaseDraw(hDrawOne);
                hDrawOne = new IntPtr(0);
            }
            else
            {
                // Waits 15 ms when no frame was ready before the caller tries again.
                Thread.Sleep(15);
            }
        }

        /// <summary>
        /// Camera-two version of GrapMainOne; when no frame is ready it returns at once without
        /// waiting.
        /// </summary>
        public void GrapMainTwo()
        {
            if (m_CameraTwo.FT_GetBuffer(pDataTwo, (int)(fcHardWareTwo.Video.ulMaxHeight * fcHardWareTwo.Video.ulMaxWidth)) == 0)
            {
                DrawImageTwo(ImageTwo.Handle, (int)fcHardWareTwo.Video.usWidth, (int)fcHardWareTwo.Video.usHeight);
                if (bCameraTwoBayer)
                {
                    FC_Raw2Rgb(pRgbTwo, pDataTwo, (int)fcHardWareTwo.Video.usWidth, (int)fcHardWareTwo.Video.usHeight, fcBayerPattern2, DrawImage.BAYER_ARITHMETIC.ARITH_AVERAGE_NEIGHBER);
                    FD_DrawImage(hDrawTwo, pRgbTwo, (int)(fcHardWareTwo.Video.usWidth * fcHardWareTwo.Video.usHeight * 3), 0, 0, (int)fcHardWareTwo.Video.usWidth, (int)fcHardWareTwo.Video.usHeight);
                }
                else
                {
                    FD_DrawImage(hDrawTwo, pDataTwo, (int)(fcHardWareTwo.Video.usWidth * fcHardWareTwo.Video.usHeight), 0, 0, (int)fcHardWareTwo.Video.usWidth, (int)fcHardWareTwo.Video.usHeight);
                }
                FD_ReleaseDraw(hDrawTwo);
                hDrawTwo = new IntPtr(0);
            }
        }
        /// <summary>
        /// Creates a draw surface bound to the given window and stores it in hDrawOne, overwriting
        /// any previous handle; the return value is always true.
        /// </summary>
        private bool DrawImageOne(IntPtr hWnd, int Width, int Height)
        {
            // The bit depth must match the buffer drawn next: 8 bits for raw bytes, 24 for the RGB
            // output of FC_Raw2Rgb.
            int nBits = 8;
            if (bCameraOneBayer)
            {
                nBits = 24;
            }
            hDrawOne = FD_CreateDraw(hWnd, Width, Height, nBits, false, false);
            return true;
        }

        private bool DrawImageTwo(IntPtr hWnd, int Width, int Height)
        {
            int nBits = 8;
            if (bCameraTwoBayer)
            {
                nBits = 24;
            }
            hDrawTwo = FD_CreateDraw(hWnd, Width, Height, nBits, false, false);
            return true;
        }

        /// <summary>
        /// Loads camera one's current strobe delay, shutter, gain and digital shift into the text
        /// boxes, allocates its frame buffers and writes back the trigger settings with the enable
        /// value forced to 0.
        /// </summary>
        private void InitParamOne()
        {
            int[] nStrobe = new int[1];
            int[] nDelay = new int[1];
            int[] nDuration = new int[1];
            // Strobe value and duration are read but only the delay is shown, because
            // SetStrobeFunction later writes one number as both delay and duration.
            m_CameraOne.FT_GetStrobe(nStrobe, nDelay, nDuration);
            tBStrobeOne.Text = nDelay[0].ToString();

            int[] nShutter = new int[1];
            m_CameraOne.FT_GetShutter(nShutter);
            tBShutter.Text = (nShutter[0].ToString());
            int[] nGain = new int[1];
            m_CameraOne.FT_GetGain(nGain);
            tBGain.Text = nGain[0].ToString();
            int[] nShift = new int[1];
            m_CameraOne.FT_GetDigitalShift(nShift);
            tBDigital.Text = (nShift[0].ToString());
            // Buffers are sized from the maximum frame, so any current width × height fits; a 1280
            // × 1024 maximum gives 1,310,720 raw bytes and 3,932,160 RGB bytes.
            pDataOne = new byte[(int)(fcHardWareOne.Video.ulMaxHeight * fcHardWareOne.Video.ulMaxWidth)];
            pRgbOne = new byte[(int)(fcHardWareOne.Video.ulMaxWidth * fcHardWareOne.Video.ulMaxHeight * 3)];
            int[] NE = new int[1];
            int[] NI = new int[1];
            int[] NP = new int[1];
            // The current trigger settings are read first so that only the enable value changes;
            // the other two values are written back as read.
            m_CameraOne.FT_GetTrigger(NE, NI, NP);
            NE[0] = 0;
            m_CameraOne.FT_SetTrigger(NE[0], NI[0], NP[0]);
        }
        /// <summary>
        /// Camera-two counterpart of InitParamOne, filling camera two's text boxes and buffers.
        /// </summary>
        private void InitParamTwo()
        {
            int[] nStrobe = new int[1];
            int[] nDelay = new int[1];
            int[] nDuration = new int[1];
            m_CameraTwo.FT_GetStrobe(nStrobe, nDelay, nDuration);
            tStrobeTwo.Text = nDelay[0].ToString();


            int[] nShutter = new int[1];
            m_CameraTwo.FT_GetShutter(nShutter);
            tShutterTwo.Text = nShutter[0].ToString();
            int[] nGain = new int[1];
            m_CameraTwo.FT_GetGain(nGain);
            tGainTwo.Text = nGain[0].ToString();
            int[] nShift = new int[1];
            m_CameraTwo.FT_GetDigitalShift(nShift);
            tDigitalTwo.Text = nShift[0].ToString();
            pDataTwo = new byte[(int)(fcHardWareTwo.Video.ulMaxHeight * fcHardWareTwo.Video.ulMaxWidth)];
            pRgbTwo = new byte[(int)(fcHardWareTwo.Video.ulMaxWidth * fcHardWareTwo.Video.ulMaxHeight * 3)];
            int[] NE = new int[1];
            int[] NI = new int[1];
            int[] NP = new int[1];
            m_CameraTwo.FT_GetTrigger(NE, NI, NP);
            NE[0] = 0;
            m_CameraTwo.FT_SetTrigger(NE[0], NI[0], NP[0]);
        }

        /// <summary>
        /// Stops and closes any camera still capturing and releases both draw handles when the form
        /// closes.
        /// </summary>
        private void Form1_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (bCaptureOne)
            {
                m_CameraOne.FT_StopCapture();
                m_CameraOne.FT_CloseCamera();
                bCaptureOne = false;
                bOpenOne = false;
                // Only camera one's list refresh is switched off on close.
                m_CameraOne.FT_RefreshCameraList(false);
                timerCamOne.Enabled = false;

            }
            // Released whether or not the camera was capturing; because each tick releases its own
            // handle, this normally receives zero.
            FD_ReleaseDraw(hDrawOne);
            hDrawOne = new IntPtr(0);
            if (bCaptureTwo)
            {
                m_CameraTwo.FT_StopCapture();
                m_CameraTwo.FT_CloseCamera();
                bCaptureTwo = false;
                bOpenTwo = false;
                timerCamTwo.Enabled = false;
            }
            FD_ReleaseDraw(hDrawTwo);
            hDrawTwo = new IntPtr(0);
        }


        private void rdSoftWare_CheckedChanged(object sender, EventArgs e)
        {
            bool bEnable = cbSoftWare.Checked;
            // Checking this box first clears the hardware box, which raises
            // checkBox1_CheckedChanged for camera one when it was checked; the trigger is set after
            // it.
            if (bEnable)
                cBHardWareOne.Checked = false;
            // Setting Checked to false here raises this handler again, which calls
            // SetTriggerFunction with the trigger disabled; the buttons below follow the cleared box.
            if (!SetTriggerFunction(m_CameraOne, bEnable, 0))
            {
                cbSoftWare.Checked = false;
                bEnable = false;
            }
            // Software-trigger buttons follow the final state of the box, and any running
            // continuous trigger is stopped on every change, so the continuous button always
            // starts from its idle text.
            bSoftWare.Enabled = bEnable;
            btnContinueSoft1.Enabled = bEnable;
            btnContinueSoft1.Text = "连续软件触发";
            timerContinueSoft1.Enabled = false;
            bContinueSoft1 = false;
        }

        private void bSoftWare_Click(object sender, EventArgs e)
        {
            m_CameraOne.FT_SendTrigger();
        }

        /// <summary>
        /// Reads the camera's trigger settings, replaces the enable value and the source and keeps
        /// the third value, then writes them back. Returns false after showing a message when the
        /// camera rejects the write, so callers can clear the box that asked for it.
        /// </summary>
        private bool SetTriggerFunction(FTIRClrInterface Camera, bool bPresent, int Source)
        {
            int[] NE = new int[1];
            int[] NI = new int[1];
            int[] NP = new int[1];

            Camera.FT_GetTrigger(NE, NI, NP);

            // For example bPresent true with Source 0, as the software boxes pass, writes
            // TRIGGER_PRESENT with source 0; bPresent false writes TRIGGER_FREE.
            NE[0] = bPresent ? (int)FTIRClr.FC_TRIGGER_ENABLE.TRIGGER_PRESENT : (int)FTIRClr.FC_TRIGGER_ENABLE.TRIGGER_FREE;
            NI[0] = Source;
            if (Camera.FT_SetTrigger(NE[0], NI[0], NP[0]) != 0)
            {
                MessageBox.Show("设置外触发参数失败");
                return false;
            }
            else
                return true;
        }

        /// <summary>
        /// Hardware-trigger box for camera one; it passes TRIGGER_SOURCE_ONE as the source where
        /// the software box passes 0.
        /// </summary>
        private void checkBox1_CheckedChanged(object sender, EventArgs e)
        {
            bool bCheck = cBHardWareOne.Checked;
            // Checking this box first clears the software box, which raises
            // rdSoftWare_CheckedChanged; that resets the continuous-trigger button and stops its
            // timer. The trigger is set after it.
            if (bCheck)
                cbSoftWare.Checked = false;

            // Unchecking the box also lands here with bCheck false, which writes TRIGGER_FREE.
            if (!SetTriggerFunction(m_CameraOne, bCheck, (int)FTIRClrInterface.FC_TRIGGER_SOURCE.TRIGGER_SOURCE_ONE))
            {
                // Clearing the box raises this handler again with the box unchecked, which tries
                // to write TRIGGER_FREE.
                cBHardWareOne.Checked = false;
                return;
            }

            else
            {
                // Runs after both checking and unchecking succeed, so after unchecking, the
                // software buttons stay disabled until the software box is checked.
                bSoftWare.Enabled = false;
                btnContinueSoft1.Enabled = false;
            }
        }

        /// <summary>
        /// Toggles RGB conversion for camera one; the check uses fcHardWareOne, which holds real
        /// camera data only once camera one has been opened.
        /// </summary>
        private void BayerOne_Click(object sender, EventArgs e)
        {
            if (fcHardWareOne.Video.ucColorFilter == (int)FTIRClr.FC_COLOR_FILTER.COLOR_NONE)
            {
                MessageBox.Show("黑白相机不支持插值");
                return;
            }
            // The change takes effect on the next tick, where the same flag picks both the surface
            // bit depth and whether the frame is converted, so the two always agree.
            bCameraOneBayer = !bCameraOneBayer;

        }

        /// <summary>
        /// Writes the typed shutter value to camera one if it is open and in range, then shows the
        /// value the camera reports.
        /// </summary>
        private void button3_Click(object sender, EventArgs e)
        {
            if (!bOpenOne)
            {
                MessageBox.Show("请打开相机！");
                return;
            }
            int nValue = 0;
            // Shutter limits come from Feature[0]. Text that is not an int and an out-of-range
            // value return without a message.
            if (!int.TryParse(tBShutter.Text, out nValue) || nValue < fcHardWareOne.Feature[0].ulMinValue || nValue > fcHardWareOne.Feature[0].ulMaxValue)
            {
                return;
            }
            nValue = SetShutter(m_CameraOne, nValue);
            tBShutter.Text = nValue.ToString();
        }

        /// <summary>
        /// Shows a message when the write fails but still reads the shutter back, so the returned
        /// value is what the camera actually holds, not what was asked for.
        /// </summary>
        private int SetShutter(FTIRClrInterface Camera, int nShutter)
        {
            int[] nReceive = new int[1];

            if (Camera.FT_SetShutter(nShutter) != 0)
            {
                MessageBox.Show("曝光时间设置错误！");
            }

            Camera.FT_GetShutter(nReceive);

            return nReceive[0];
        }

        /// <summary>
        /// Same write-then-read-back pattern as SetShutter, for gain.
        /// </summary>
        private int SetGain(FTIRClrInterface Camera, int nGain)
        {
            int[] nReceive = new int[1];

            if (Camera.FT_SetGain(nGain) != 0)
            {
                MessageBox.Show("增益设置错误");
            }

            Camera.FT_GetGain(nReceive);

            return nReceive[0];
        }

        /// <summary>
        /// Camera-two shutter edit, checked against camera two's Feature[0] limits.
        /// </summary>
        private void bShutterTwo_Click(object sender, EventArgs e)
        {
            if (!bOpenTwo)
            {
                MessageBox.Show("请打开相机！");
                return;
            }
            int nValue = 0;
            if (!int.TryParse(tShutterTwo.Text, out nValue) || nValue < fcHardWareTwo.Feature[0].ulMinValue || nValue > fcHardWareTwo.Feature[0].ulMaxValue)
            {
                return;
            }
            nValue = SetShutter(m_CameraTwo, nValue);
            tShutterTwo.Text = nValue.ToString();
        }

        /// <summary>
        /// Gain limits come from Feature[1]; unlike the shutter buttons, bad text and out-of-range
        /// values show a message.
        /// </summary>
        private void button4_Click(object sender, EventArgs e)
        {
            if (!bOpenOne)
            {
                MessageBox.Show("请打开相机！");
                return;
            }
            int nValue = 0;
            if (!int.TryParse(tBGain.Text, out nValue) || nValue < fcHardWareOne.Feature[1].ulMinValue || nValue > fcHardWareOne.Feature[1].ulMaxValue)
            {
                MessageBox.Show("参数范围错误！");
                return;
            }
            nValue = SetGain(m_CameraOne, nValue);
            tBGain.Text = nValue.ToString();
        }

        private void bGainTwo_Click(object sender, EventArgs e)
        {
            if (!bOpenTwo)
            {
                MessageBox.Show("请打开相机！");
                return;
            }
            int nValue = 0;
            if (!int.TryParse(tGainTwo.Text, out nValue) || nValue < fcHardWareTwo.Feature[1].ulMinValue || nValue > fcHardWareTwo.Feature[1].ulMaxValue)
            {
                MessageBox.Show("参数范围错误！");
                return;
            }
            nValue = SetGain(m_CameraTwo, nValue);
            tGainTwo.Text = nValue.ToString();
        }

        /// <summary>
        /// Same write-then-read-back pattern as SetShutter, for digital shift.
        /// </summary>
        private int SetDigitalShift(FTIRClrInterface Camera, int nDigital)
        {
            int[] nReceive = new int[1];

            if (Camera.FT_SetDigitalShift(nDigital) != 0)
            {
                MessageBox.Show("数字位移设置错误");
            }

            Camera.FT_GetDigitalShift(nReceive);

            return nReceive[0];
        }
        /// <summary>
        /// Digital shift for camera one; its limits come from Feature[3].
        /// </summary>
        private void button5_Click(object sender, EventArgs e)
        {

            if (!bOpenOne)
            {
                MessageBox.Show("请打开相机！");
                return;
            }
            int nValue = 0;
            if (!int.TryParse(tBDigital.Text, out nValue) || nValue < fcHardWareOne.Feature[3].ulMinValue || nValue > fcHardWareOne.Feature[3].ulMaxValue)
            {
                MessageBox.Show("参数范围错误！");
                return;
            }
            nValue = SetDigitalShift(m_CameraOne, nValue);
            tBDigital.Text = nValue.ToString();
        }

        private void bDigitalTwo_Click(object sender, EventArgs e)
        {
            if (!bOpenTwo)
            {
                MessageBox.Show("请打开相机！");
                return;
            }
            int nValue = 0;
            if (!int.TryParse(tDigitalTwo.Text, out nValue) || nValue < fcHardWareTwo.Feature[3].ulMinValue || nValue > fcHardWareTwo.Feature[3].ulMaxValue)
            {
                MessageBox.Show("参数范围错误！");
                return;
            }
            nValue = SetDigitalShift(m_CameraTwo, nValue);
            tDigitalTwo.Text = nValue.ToString();
        }

        /// <summary>
        /// Camera-two version of the software-trigger box handler; it also stops continuous
        /// triggering and resets its button on every change.
        /// </summary>
        private void cBSoftWareTwo_CheckedChanged(object sender, EventArgs e)
        {
            bool bEnable = cBSoftWareTwo.Checked;
            // Checking this box first clears the hardware box, which raises
            // cBHardWareTwo_CheckedChanged when it was checked; the trigger is set after it.
            if (bEnable)
                cBHardWareTwo.Checked = false;
            // A failure clears the box, which raises this handler again with the box unchecked.
            if (!SetTriggerFunction(m_CameraTwo, bEnable, 0))
            {
                cBSoftWareTwo.Checked = false;
                bEnable = false;
            }
            bSoftWareTwo.Enabled = bEnable;
            bContinueSoft2 = false;
            btnContinueSoft2.Enabled = bEnable;
            btnContinueSoft2.Text = "连续软件触发";
            timerContinueSoft2.Enabled = false;
        }

        /// <summary>
        /// Sends one software trigger to camera two; the button is enabled only while its software
        /// box is checked.
        /// </summary>
        private void bSoftWareTwo_Click(object sender, EventArgs e)
        {
            m_CameraTwo.FT_SendTrigger();
        }

        /// <summary>
        /// Only enables or disables the strobe button and text box for camera one; nothing is
        /// written to the camera until the strobe button is pressed.
        /// </summary>
        private void cbStrobeOne_CheckedChanged(object sender, EventArgs e)
        {
            bStrobeOne = cbStrobeOne.Checked;
            BTStrobe.Enabled = bStrobeOne;
            tBStrobeOne.Enabled = bStrobeOne;
        }

        private void cBStrobeTwo_CheckedChanged(object sender, EventArgs e)
        {
            bStrobeTwo = cBStrobeTwo.Checked;
            BTStrobeTwo.Enabled = bStrobeTwo;
            tStrobeTwo.Enabled = bStrobeTwo;
        }

        /// <summary>
        /// Applies the typed strobe value to camera one if the camera is open and the value lies
        /// inside the strobe delay limits.
        /// </summary>
        private void BTStrobe_Click(object sender, EventArgs e)
        {
            if (!bOpenOne)
            {
                MessageBox.Show("请先打开相机！");
                return;
            }
            int i = 0;
            if (!Int32.TryParse(tBStrobeOne.Text, out i) || i < fcHardWareOne.Strobe.DelayInfo.ulMinValue || i > fcHardWareOne.Strobe.DelayInfo.ulMaxValue)
            {
                MessageBox.Show("参数范围错误！");
                return;
            }
            i = SetStrobeFunction(m_CameraOne, i);
            tBStrobeOne.Text = i.ToString();
        }
        /// <summary>
        /// Reads the strobe settings, writes the given number as both delay and duration with the
        /// first value kept, and returns the delay read back afterwards. A failed write shows a
        /// message, and the read-back still reports what the camera holds.
        /// </summary>
        private int SetStrobeFunction(FTIRClrInterface Camera, int i)
        {
            int[] nstrobe = new int[1];
            int[] ndelay = new int[1];
            int[] nduration = new int[1];
            Camera.FT_GetStrobe(nstrobe, ndelay, nduration);

            ndelay[0] = i;
            nduration[0] = i;

            if (Camera.FT_SetStrobe(nstrobe[0], ndelay[0], nduration[0]) != 0)
            {
                MessageBox.Show("设置外触发参数失败");
            }
            Camera.FT_GetStrobe(nstrobe, ndelay, nduration);
            return ndelay[0];
        }
        /// <summary>
        /// Camera-two version of BTStrobe_Click, checked against camera two's strobe delay limits.
        /// </summary>
        private void BTStrobeTwo_Click(object sender, EventArgs e)
        {
            if (!bOpenTwo)
            {
                MessageBox.Show("请先打开相机！");
                return;
            }
            int i = 0;
            if (!Int32.TryParse(tStrobeTwo.Text, out i) || i < fcHardWareTwo.Strobe.DelayInfo.ulMinValue || i > fcHardWareTwo.Strobe.DelayInfo.ulMaxValue)
            {
                MessageBox.Show("参数范围错误！");
                return;
            }
            i = SetStrobeFunction(m_CameraTwo, i);
            tStrobeTwo.Text = i.ToString();
        }

        /// <summary>
        /// Hardware-trigger box for camera two, using TRIGGER_SOURCE_ONE as the source.
        /// </summary>
        private void cBHardWareTwo_CheckedChanged(object sender, EventArgs e)
        {
            bool bCheck = cBHardWareTwo.Checked;
            // Checking this box first clears the software box, which raises
            // cBSoftWareTwo_CheckedChanged and stops continuous triggering for camera two; the
            // trigger is set after it.
            if (bCheck)
                cBSoftWareTwo.Checked = false;

            if (!SetTriggerFunction(m_CameraTwo, bCheck, (int)FTIRClrInterface.FC_TRIGGER_SOURCE.TRIGGER_SOURCE_ONE))
            {
                cBHardWareTwo.Checked = false;
            }
            else
            {
                // Only the single software-trigger button is disabled here; the continuous button
                // is left as the software-box handler set it.
                bSoftWareTwo.Enabled = false;
            }
        }

        /// <summary>
        /// Polls camera one every 14 ms on the UI thread; each successful poll builds a draw
        /// surface, optionally converts the frame to RGB, draws it and releases the surface.
        /// </summary>
        private void timerCamOne_Tick(object sender, EventArgs e)
        {
            // The length asked for is the current usHeight × usWidth rather than the allocated
            // maximum; for 640 × 480 that is 307,200 bytes, which fits in pDataOne.
            if (m_CameraOne.FT_GetBuffer(pDataOne, ((int)fcHardWareOne.Video.usHeight * (int)fcHardWareOne.Video.usWidth)) == 0)
            {
                // The surface is sized to the current frame and its bit depth follows the Bayer
                // flag read at this moment.
                DrawImageOne(ImageOne.Handle, (int)fcHardWareOne.Video.usWidth, (int)fcHardWareOne.Video.usHeight);
                if (bCameraOneBayer)
                {
                    FC_Raw2Rgb(pRgbOne, pDataOne, (int)fcHardWareOne.Video.usWidth, (int)fcHardWareOne.Video.usHeight, fcBayerPattern1, DrawImage.BAYER_ARITHMETIC.ARITH_AVERAGE_NEIGHBER);
                    FD_DrawImage(hDrawOne, pRgbOne, (int)((int)fcHardWareOne.Video.usWidth * (int)fcHardWareOne.Video.usHeight * 3), 0, 0, (int)fcHardWareOne.Video.usWidth, (int)fcHardWareOne.Video.usHeight);
                }
                else
                {
                    FD_DrawImage(hDrawOne, pDataOne, ((int)fcHardWareOne.Video.usWidth * (int)fcHardWareOne.Video.usHeight), 0, 0, (int)fcHardWareOne.Video.usWidth, (int)fcHardWareOne.Video.usHeight);
                }
                // Releasing here keeps hDrawOne zero between ticks, which the close handlers
                // depend on when they release it again.
                FD_ReleaseDraw(hDrawOne);
                hDrawOne = new IntPtr(0);
            }
            else
            {
                // When no frame is ready this blocks the UI thread for 15 ms, on top of the 14 ms
                // timer interval.
                Thread.Sleep(15);
            }
        }

        /// <summary>
        /// Camera-two polling tick; same steps as timerCamOne_Tick, but with no wait when no frame
        /// is ready.
        /// </summary>
        private void timerCamTwo_Tick(object sender, EventArgs e)
        {
            if (m_CameraTwo.FT_GetBuffer(pDataTwo, ((int)fcHardWareTwo.Video.usWidth * (int)fcHardWareTwo.Video.usHeight)) == 0)
            {
                DrawImageTwo(ImageTwo.Handle, (int)fcHardWareTwo.Video.usWidth, (int)fcHardWareTwo.Video.usHeight);
                if (bCameraTwoBayer)
                {
                    FC_Raw2Rgb(pRgbTwo, pDataTwo, (int)fcHardWareTwo.Video.usWidth, (int)fcHardWareTwo.Video.usHeight, fcBayerPattern2, DrawImage.BAYER_ARITHMETIC.ARITH_AVERAGE_NEIGHBER);
                    FD_DrawImage(hDrawTwo, pRgbTwo, (int)((int)fcHardWareTwo.Video.usWidth * (int)fcHardWareTwo.Video.usHeight * 3), 0, 0, (int)fcHardWareTwo.Video.usWidth, (int)fcHardWareTwo.Video.usHeight);
                }
                else
                {
                    FD_DrawImage(hDrawTwo, pDataTwo, ((int)fcHardWareTwo.Video.usWidth * (int)fcHardWareTwo.Video.usHeight), 0, 0, (int)fcHardWareTwo.Video.usWidth, (int)fcHardWareTwo.Video.usHeight);
                }
                FD_ReleaseDraw(hDrawTwo);
                hDrawTwo = new IntPtr(0);
            }
        }

        /// <summary>
        /// Camera-two counterpart of CloseCameraOne_Click.
        /// </summary>
        private void CloseCameraTwo_Click(object sender, EventArgs e)
        {
            if (bCaptureTwo)
            {
                m_CameraTwo.FT_StopCapture();
                m_CameraTwo.FT_CloseCamera();
                bCaptureTwo = false;
                bOpenTwo = false;
                timerCamTwo.Enabled = false;
            }
            FD_ReleaseDraw(hDrawTwo);
            hDrawTwo = new IntPtr(0);
        }

        /// <summary>
        /// Camera-two Bayer toggle; mono cameras are refused with a message.
        /// </summary>
        private void bBayerTwo_Click(object sender, EventArgs e)
        {
            if (fcHardWareTwo.Video.ucColorFilter == (int)FTIRClr.FC_COLOR_FILTER.COLOR_NONE)
            {
                MessageBox.Show("黑白相机不支持插值");
                return;
            }
            bCameraTwoBayer = !bCameraTwoBayer;
        }

        /// <summary>
        /// Sends one software trigger per tick; the timer's Interval is never set, so it uses the
        /// WinForms default of 100 ms, about ten triggers a second.
        /// </summary>
        private void timerContinueSoft1_Tick(object sender, EventArgs e)
        {
            m_CameraOne.FT_SendTrigger();
        }

        private void timerContinueSoft2_Tick(object sender, EventArgs e)
        {
            m_CameraTwo.FT_SendTrigger();
        }

        /// <summary>
        /// Camera-two version of btnContinueSoft1_Click.
        /// </summary>
        private void btnContinueSoft2_Click(object sender, EventArgs e)
        {
            bSoftWareTwo.Enabled = bContinueSoft2;
            bContinueSoft2 = !bContinueSoft2;
            timerContinueSoft2.Enabled = bContinueSoft2;

            if (bContinueSoft2)
                btnContinueSoft2.Text = "取消连续触发";
            else
                btnContinueSoft2.Text = "连续软件触发";
        }

        /// <summary>
        /// Starts or stops repeated software triggering for camera one and flips the button text
        /// between its two labels.
        /// </summary>
        private void btnContinueSoft1_Click(object sender, EventArgs e)
        {
            // Uses the old flag value: starting (old false) disables the single-trigger button,
            // stopping (old true) re-enables it, so single and continuous triggering are never
            // offered together.
            bSoftWare.Enabled = bContinueSoft1;
            bContinueSoft1 = !bContinueSoft1;
            timerContinueSoft1.Enabled = bContinueSoft1;

            if (bContinueSoft1)
                btnContinueSoft1.Text = "取消连续触发";
            else
                btnContinueSoft1.Text = "连续软件触发";
        }
    }
}
