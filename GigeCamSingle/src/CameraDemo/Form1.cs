/*
 * Drives a single camera from a Windows Forms window. The start handler opens the camera, reads
 * its hardware description into fcHardWare, loads its current settings into the text boxes and
 * starts streaming. timerCam then polls for frames on the UI thread and draws each one, raw or
 * through Bayer-to-RGB conversion. The shutter, gain and digital shift buttons check their text
 * box against the ranges in fcHardWare, write the value to the camera, then show the value read
 * back. Trigger and strobe state live in static flags toggled by their check boxes, and timerRate
 * turns a frame counter into a per-second rate shown on the form.
 */
using System;
using System.Drawing;
using System.Runtime;
using System.Runtime.InteropServices;
using System.IO;
using System.Text;
using System.Windows.Forms;

using IGFCAM;
using IRCLR;
using System.Threading;

namespace CameraDemo
{
   public partial class Form1 : Form
   {
       // 用于控制图像采集的相机接口
      private IRCLR.FTIRClrInterface FTIRCamera; 


      //设置采集`状态
      private bool bCapture;  
      //流处理`是否创建
      private bool bDraw;
      /* 显示句柄 */
      private IntPtr hDraw;
      //图像的宽度和高度
      private int CameraWidth, CameraHeight;
      //外触发状态标志
      private static bool bTrigger;
      //频闪灯状态
      private static bool bStrobe;

      //采集图像的指针
      public byte[] pData;
      /// <summary>
      /// Holds three bytes per pixel for the Bayer-converted frame; GetImageInfo sizes it together
      /// with pData.
      /// </summary>
      public byte[] pRgb; 
      //是否使用Bayer转换
      public bool bBayer; 
      //设置相机打开
      public bool bOpenCamera;
      //设置相机信息
      public FC_HARDWARE fcHardWare;
      public bool bInitOnce;
      //帧率
      private int nRate;
      //是否在连续触发
      private bool bContinueSoft;

      /// <summary>
      /// Chosen from the camera's colour filter code when the camera is opened, and passed to
      /// FC_Raw2Rgb on every converted frame.
      /// </summary>
      private DrawImage.FC_BAYER_PATTERN fcBayerPattern;

      #region Win32API
      // 内存块复制
      [DllImport("msvcrt.dll", EntryPoint = "memcpy", CallingConvention = CallingConvention.Cdecl)]
      public static extern IntPtr MemCopy(byte[] dest, byte[] src, UIntPtr count);
      /// <summary>
      /// Returns a drawing handle bound to a window; DrawImage creates one for each frame and
      /// timerCam_Tick releases it through FD_ReleaseDraw.
      /// </summary>
      [DllImport("DrawUtil", EntryPoint = "FD_CreateDraw")]
      public static extern IntPtr FD_CreateDraw(IntPtr hWnd, int nWidth, int nHeight, int nBitCnt, bool bTopToDown, bool bDwordAligned);
      [DllImport("DrawUtil", EntryPoint = "FD_ReleaseDraw")]
      public static extern void FD_ReleaseDraw(IntPtr hDraw);
      [DllImport("DrawUtil", EntryPoint = "FD_DrawImage")]
      public static extern void FD_DrawImage(IntPtr hDraw, byte[] pBits, int nSize, int nLeft, int nTop, int nPlayWidth, int nPlayHeight);
      [DllImport("DrawUtil", EntryPoint = "FD_DrawImageEx")]
      public static extern void FD_DrawImageEx(IntPtr hDraw, IntPtr pBits, int nSize, IntPtr rcInput, IntPtr rcOutput);
      [DllImport("DrawUtil", EntryPoint = "FD_RedrawImage")]
      public static extern void FD_RedrawImage(IntPtr hDraw, IntPtr rcInput, IntPtr rcOutput);
      [DllImport("DrawUtil.dll", EntryPoint = "FD_SaveImage")]
      public static extern void FD_SaveImage(IntPtr hDraw, string szSaveName, int FileType);
      // Bayer插值
      [DllImport("Raw2Rgb", EntryPoint = "FC_Raw2Rgb")]
      public static extern int FC_Raw2Rgb(byte[] pRgb, byte[] pRaw, int nWidth, int nHeight, DrawImage.FC_BAYER_PATTERN Pattern, DrawImage.BAYER_ARITHMETIC Arithmetic);
    #endregion

     // 画图函数
      private bool DrawImage(IntPtr hWnd, int Width, int Height) 
      {
         // The surface depth must match the buffer drawn later: 8 bits for the raw pData, 24 bits
         // for the three-byte pRgb.
         if (!bBayer)
         {
            hDraw = FD_CreateDraw(hWnd, Width, Height, 8, false, false);
         }
         else
         {
            hDraw = FD_CreateDraw(hWnd, Width, Height, 24, false, false);
         }
         // bDraw is set whatever handle comes back, and the method always returns true.
         bDraw = true;
         return true;      
      }

      /// <summary>
      /// The camera interface is created and reset before the window loads, but only the start
      /// button opens the camera.
      /// </summary>
      public Form1()
      {
         // 创建相机接口
          InitializeComponent();
          FTIRCamera = new FTIRClrInterface();

          FTIRCamera.FT_ResetCamera();            //相机复位
      }

      /// <summary>
      /// Writes a fixed console message and returns true; neither argument is read.
      /// </summary>
      public static bool saveCameraInfo(IntPtr handle, int lParam)
      {
         Console.Write("have saved ");
         return true;
      }
      /// <summary>
      /// Copies szByte into a new unmanaged block the size of MyObject's marshalled layout, so
      /// Marshal.PtrToStructure can read it back as that type. szByte must hold at least that many
      /// bytes. The caller owns the block and must free it with FreeHGlobal, as button1_Click does.
      /// </summary>
      public IntPtr ObjectToPtr(object MyObject, byte[] szByte)
      {
          int iSize = Marshal.SizeOf(MyObject);
          IntPtr ptrMemoryObject = Marshal.AllocHGlobal(iSize);
          Marshal.StructureToPtr(MyObject, ptrMemoryObject, true);
          Marshal.Copy(szByte, 0, ptrMemoryObject, iSize);
          return ptrMemoryObject;
      }
         
        // 初始化相机参数
        private void InitParamters()
        {
            // One-element arrays serve as out parameters for the camera calls; nPresent is reused
            // for every read below.
            int[] nPresent = new int[1];
            int[] nDelay = new int[1];
            int[] nDuration = new int[1];
            FTIRCamera.FT_GetStrobe(nPresent, nDelay, nDuration);        //得到频闪参数
            // Only the strobe delay is shown; the presence flag and duration read here are not
            // displayed.
            fStrobe.Text = nDelay[0].ToString();
            FTIRCamera.FT_GetShutter(nPresent);
            fShutter.Text = nPresent[0].ToString();
            FTIRCamera.FT_GetGain(nPresent);                             //从相机获得增益值
            fGain.Text = nPresent[0].ToString();
            FTIRCamera.FT_GetDigitalShift(nPresent);                     //从相机获得数字位移值
            fDigital.Text = nPresent[0].ToString();
            FTIRCamera.FT_GetTrigger(nPresent, nDelay, nDuration);       //得到外触发参数
            // Trigger is forced off while keeping the camera's polarity and delay. GetImageInfo then
            // takes bTrigger from the trigger box.
            nPresent[0] = 0;
            FTIRCamera.FT_SetTrigger(nPresent[0], nDelay[0], nDuration[0]);
        }
        //设置AOI
        private void SetAoi(int nWidth, int nHeight)
        {
            int[] OffsetX = new int[1];
            int[] OffsetY = new int[1];
            int[] Width = new int[1];
            int[] Height = new int[1];
            // Keeps the current offsets and changes only the size, then reads the image again so
            // the boxes show what the camera reports rather than the size requested.
            FTIRCamera.FT_GetImage(OffsetX, OffsetY, Width, Height);
            FTIRCamera.FT_SetImage(OffsetX[0], OffsetY[0], nWidth, nHeight);
            FTIRCamera.FT_GetImage(OffsetX, OffsetY, Width, Height);
            lweith.Text = Width[0].ToString();
            lheight.Text = Height[0].ToString();
        }
      // 开始图像采集的按钮收到单机事件
        private void button1_Click(object sender, EventArgs e)
        {
            // A click while streaming does nothing. A click with the camera open and stopped only
            // restarts streaming; it does not reopen the camera.
            if (bCapture)
            {
                return;
            }
            if ((true == bOpenCamera) && (false == bCapture))
            {
                if (FTIRCamera.FT_StartCapture((int)FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) != 0)
                {
                    MessageBox.Show("启动传输失败!");
                    return;
                }
                bCapture = true;
                return;
            }
            // hDev receives a device value from FT_OpenCamera and is not used afterwards.
            int[] hDev = new int[1];
            if (FTIRCamera.FT_OpenCamera(hDev) != 0)
            {
                MessageBox.Show("相机打开失败!");
                return;
            }

            bOpenCamera = true;

            // The capture info arrives as raw bytes exactly the size of FC_HARDWARE and is
            // reinterpreted as that structure through an unmanaged copy, which is freed straight
            // after.
            byte[] pImageData = new byte[Marshal.SizeOf(fcHardWare)];
            FTIRCamera.FT_GetCaptureInfo(pImageData);
            IntPtr pHardWarePtr = ObjectToPtr(fcHardWare, pImageData);
            fcHardWare = (FC_HARDWARE)Marshal.PtrToStructure(pHardWarePtr, typeof(FC_HARDWARE));
            System.Runtime.InteropServices.Marshal.FreeHGlobal(pHardWarePtr);
            // 转换时的的bayer格式
            switch (fcHardWare.Video.ucColorFilter)
            {
            // Codes 1 to 4 map to RG, GB, GR and BG, and 0 or any other code means no Bayer
            // filter; for example, a code of 3 gives FC_BAYER_GR.
            case 0:
                this.fcBayerPattern = global::DrawImage.FC_BAYER_PATTERN.FC_NOT_BAYER;
                break;
            case 1:
                this.fcBayerPattern = global::DrawImage.FC_BAYER_PATTERN.FC_BAYER_RG;
                break;
            case 2:
                this.fcBayerPattern = global::DrawImage.FC_BAYER_PATTERN.FC_BAYER_GB;
                break;
            case 3:
                this.fcBayerPattern = global::DrawImage.FC_BAYER_PATTERN.FC_BAYER_GR;
                break;
            case 4:
                this.fcBayerPattern = global::DrawImage.FC_BAYER_PATTERN.FC_BAYER_BG;
                break;
            default:
                this.fcBayerPattern = global::DrawImage.FC_BAYER_PATTERN.FC_NOT_BAYER;
                break;
            }
            // Order matters here. fcHardWare must be filled and bOpenCamera set before these
            // calls, because GetFeature refuses otherwise. GetImageInfo must set CameraWidth and
            // CameraHeight from the maximum sizes before SetAoi uses them.
            InitParamters();
            GetFeature(FC_PARAMTER.Shutter);
            GetImageInfo();
            SetAoi(CameraWidth,CameraHeight);                //设置设备图像的大小

            // The poll timer starts before streaming, so a start failure turns it off again and
            // closes the camera, leaving bOpenCamera and bCapture false.
            this.timerCam.Interval = 14;
            this.timerCam.Enabled = true;
            if (FTIRCamera.FT_StartCapture((int)FTIRClr.FC_CAPTURE.FC_CAPTUREMODE_PLAY) != 0)
            {
                this.timerCam.Enabled = false;
                FTIRCamera.FT_CloseCamera();
                bOpenCamera = false;
                MessageBox.Show("启动传输失败");
                return;
            }
            // With a one-second interval, each timerRate tick shows the frames counted during that
            // second.
            this.timerRate.Interval = 1000;
            this.timerRate.Enabled = true;
            bCapture = true;
        }

      /// <summary>
      /// Sets the starting state. fcHardWare stays zeroed until a camera is opened, so its colour
      /// filter reads 0 and the Bayer button refuses until then.
      /// </summary>
      private void Form1_Load(object sender, EventArgs e)
      {
         bCapture = false;
         bDraw = false;
         bInitOnce = true;
         hDraw = new IntPtr(0);
         bBayer = false;
         bOpenCamera = false;
         fcHardWare = new FC_HARDWARE();
            this.timerCam.Enabled = false;
            this.timerRate.Enabled = false;
            this.nRate = 0;
      }

      private void FormClosedEventHandler(object sender, FormClosedEventArgs e)
      {
         // 关闭时停止采集并关闭相机; a camera stopped by button3 is still open and is closed too.
         if (bOpenCamera)
         {
            FTIRCamera.FT_StopCapture();  
            FTIRCamera.FT_CloseCamera();
            bCapture = false;
            bOpenCamera = false;

                FTIRCamera.FT_RefreshCameraList(false);
         }
         
         // After any completed frame hDraw is already zero here, because timerCam_Tick releases
         // each handle it draws with.
         if(bDraw)
         {
            FD_ReleaseDraw(hDraw);
            hDraw = new IntPtr(0);
            bDraw = false;
         }
        timerCam.Enabled = false;
        this.timerRate.Enabled = false;
      }
      // 设置所有滑条相关的相机参数
      private bool SetFeatureFunction(IGFCAM.FC_PARAMTER fType, int nValue)
      {
         // Each branch writes the value, reads it back and shows the camera's value, so a value
         // the camera adjusts appears as adjusted. A parameter other than these three does
         // nothing, and the result is true in every case.
         int[] nValueTmp = new int[1];
         // 曝光时间
         if (fType == IGFCAM.FC_PARAMTER.Shutter)
         {
            FTIRCamera.FT_SetShutter(nValue);
            FTIRCamera.FT_GetShutter(nValueTmp);
            fShutter.Text = nValueTmp[0].ToString();
         }
         //增益
         if (IGFCAM.FC_PARAMTER.Gain == fType)
         {
            FTIRCamera.FT_SetGain(nValue);
            FTIRCamera.FT_GetGain(nValueTmp);
            fGain.Text = nValueTmp[0].ToString();
         }
         // 数字位移
         if (IGFCAM.FC_PARAMTER.DigitalShift == fType)
         {
            FTIRCamera.FT_SetDigitalShift(nValue);
            FTIRCamera.FT_GetDigitalShift(nValueTmp);
            fDigital.Text = nValueTmp[0].ToString();
         } 
         return true;
      }

      private void SetStrobeFunction(bool bPresent, int i)
      {
         int[] nPresent = new int[1];
         int[] nDelay = new int[1];
         int[] nDuration = new int[1];

         FTIRCamera.FT_GetStrobe(nPresent,nDelay,nDuration);        //得到频闪参数

             // The present flag follows bPresent, and the single typed value goes to both delay
             // and duration.
             nPresent[0] = bPresent?1:0;
             nDelay[0] = i;
             nDuration[0] = i;

         // On a non-zero result the text box is reset to the delay the camera still holds,
         // replacing the rejected value.
         if ( FTIRCamera.FT_SetStrobe(nPresent[0], nDelay[0], nDuration[0])!= 0 )
            {
             FTIRCamera.FT_GetStrobe(nPresent,nDelay,nDuration);        //得到频闪参数
                         fStrobe.Text = nDelay[0].ToString();
            MessageBox.Show("设置外触发参数失败");
            }
      }
      // 设置触发相关的参数
      private void SetTriggerFunction(bool bPresent)
      {
         int[] nPresent = new int[1];
         int[] nSource = new int[1];
         int[] nDelay = new int[1];

         FTIRCamera.FT_GetTrigger(nPresent, nSource, nDelay);       //得到外触发参数


            // Only the present flag and the second value change; the second is always set to 0,
            // and the third keeps what the camera reported.
            nPresent[0] = bPresent?1:0;
            nSource[0] = 0;
         if ( FTIRCamera.FT_SetTrigger(nPresent[0], nSource[0], nDelay[0])!= 0 )
            {
            MessageBox.Show("设置外触发参数失败");
         }
      }
      //设置增益曝光范围
      private void GetFeature(FC_PARAMTER Type)
      {
         if (false == bOpenCamera)
         {
            MessageBox.Show("请打开相机！");
            return;
         }
            // Feature is indexed by the enum's value, so Type must be a valid index into the
            // hardware's feature table. Both callers here ask only for the shutter range.
            maxvalue.Text=fcHardWare.Feature[(int)Type].ulMaxValue.ToString();                    //文本框显示范围
            minvalue.Text=fcHardWare.Feature[(int)Type].ulMinValue.ToString(); 
            stepvalue.Text=fcHardWare.Feature[(int)Type].ulStep.ToString();  

      }
      //设置图像长宽信息
      private void GetImageInfo()
      {
         int[] OffsetX = new int[1];
         int[] OffsetY = new int[1];
         int[] Width = new int[1];
         int[] Height = new int[1];
         FTIRCamera.FT_GetImage(OffsetX, OffsetY, Width, Height);
         lheight.Text = Height[0].ToString();
         lweith.Text = Width[0].ToString();


         // Buffers and drawing use the maximum size from fcHardWare, not the current image size
         // shown above. For example, at 752 by 480, pData gets 360,960 bytes and pRgb gets
         // 1,082,880.
         CameraWidth = fcHardWare.Video.ulMaxWidth;
         CameraHeight = fcHardWare.Video.ulMaxHeight;
         
         // 数据分配内存
         pRgb = new byte[CameraWidth * CameraHeight * 3];
         // Calling this again, as getvalue_Click does, replaces both arrays.
         pData = new byte[CameraWidth * CameraHeight];
         // The flags follow their boxes, which this call leaves as they are.
         bTrigger = MakeTrigger.Checked;
         bStrobe = MakeStrobe.Checked;
         // The single and continuous software trigger buttons are usable only while the trigger
         // flag is set.
         SoftwareTrigger.Enabled = bTrigger;
                this.btnContinueSoft.Enabled = bTrigger;
         SetStrobe.Enabled = bStrobe;
            fStrobe.Enabled = bStrobe;
      }
 
      // 设置曝光时间
      private void SetShutter_Click(object sender, EventArgs e)
        {
            if (false == bOpenCamera)
            {
                MessageBox.Show("请打开相机！");
                return;
            }
            int nParam = 0;
            FC_PARAMTER Type = FC_PARAMTER.Shutter;

            // The range check is inclusive, and text that is not an integer or out-of-range values
            // return without a message, unlike gain and digital shift.
            if (!int.TryParse(fShutter.Text, out nParam) || (nParam < fcHardWare.Feature[(int)Type].ulMinValue) || (nParam > fcHardWare.Feature[(int)Type].ulMaxValue))       //参数范围
            {
                return;
            }
            SetFeatureFunction(Type, nParam);
      }
      // 软件触发
      private void SoftwareTrigger_Click(object sender, EventArgs e)
      {
         //设置软件触发信号

         if (FTIRCamera.FT_SendTrigger()!=0 )
         {
            MessageBox.Show("软件触发失败！");
         }
      }

      // 增益
      private void SetGain_Click(object sender, EventArgs e)
      {
         if (false == bOpenCamera)
         {
            MessageBox.Show("请打开相机！");
            return;
         }
         
         // Uses the same inclusive check as the shutter; with a range of 0 to 1023, for example,
         // 1023 passes, while 1024 or non-numeric text shows the range message.
         int nParam = 0;
         FC_PARAMTER Type = FC_PARAMTER.Gain;

         if (!int.TryParse(fGain.Text, out nParam) || (nParam < fcHardWare.Feature[(int)Type].ulMinValue) || (nParam > fcHardWare.Feature[(int)Type].ulMaxValue))       //参数范围
         {
            MessageBox.Show("参数范围错误！");
            return;
         }
         SetFeatureFunction(Type, nParam);
      }
      // 数字位移
      private void SetDigital_Click(object sender, EventArgs e)
        {
            if (false == bOpenCamera)
            {
                MessageBox.Show("请打开相机！");
                return;
            }
            int nParam = 0;
            FC_PARAMTER Type = FC_PARAMTER.DigitalShift;

            if (!int.TryParse(fDigital.Text, out nParam) || (nParam < fcHardWare.Feature[(int)Type].ulMinValue) || (nParam > fcHardWare.Feature[(int)Type].ulMaxValue))
            {
                MessageBox.Show("参数范围错误！");
                return;
            }
            SetFeatureFunction(Type, nParam);
      }
      // 外触发
      private void MakeTrigger_CheckedChanged(object sender, EventArgs e)
      {
         // Wired to Click, not CheckedChanged, and toggles bTrigger instead of reading Checked, so
         // it relies on GetImageInfo having synced the flag with the box.
         bTrigger = !bTrigger;
         SetTriggerFunction(bTrigger);  

                this.SoftwareTrigger.Enabled = bTrigger;
                this.btnContinueSoft.Enabled = bTrigger;
                // Switching trigger mode always ends continuous software triggering and restores
                // that button's text.
                this.bContinueSoft = false;
                this.btnContinueSoft.Text = "连续软件触发";
                this.timerContinueSoft.Enabled = false;
      }

      // 频闪灯设置
      private void SetStrobe_Click(object sender, EventArgs e)
      {
         int nParam = 0;
         // The range comes from the strobe delay limits in fcHardWare, and there is no open-camera
         // check; before opening, fcHardWare is zeroed, so only 0 passes.
         if (!int.TryParse(fStrobe.Text, out nParam) || (nParam < fcHardWare.Strobe.DelayInfo.ulMinValue) || (nParam > fcHardWare.Strobe.DelayInfo.ulMaxValue))
         {
            MessageBox.Show("参数范围错误！");
            return;
         }
         SetStrobeFunction(bStrobe, nParam);
      }

      private void MakeStrobe_CheckedChanged(object sender, EventArgs e)
      {
         // Only the flag and the controls change here; the strobe setting reaches the camera
         // through SetStrobe_Click.
         bStrobe = !bStrobe;

           SetStrobe.Enabled = bStrobe;
       
        fStrobe.Enabled =bStrobe; 
      }
      //获取相机增益曝光范围
      private void getvalue_Click(object sender, EventArgs e)
      {
         // Refreshes the shown range and image size. Through GetImageInfo this also reallocates
         // the frame buffers and resyncs the trigger and strobe flags with their boxes.
         GetFeature(FC_PARAMTER.Shutter);  //设置增益或曝光的文框         
         GetImageInfo();
      }
        #region 图像保存

        private void SaveBmp(int Width, int Height, IntPtr pImageData, string name)
        {
            // Starts from a blank 8-bit indexed bitmap saved to memory, so GDI+ writes the BMP
            // headers and palette space, which are then patched in place.
            Bitmap bmp = new Bitmap(Width, Height, System.Drawing.Imaging.PixelFormat.Format8bppIndexed);
            System.IO.MemoryStream MemStream = new System.IO.MemoryStream();

            bmp.Save(MemStream, System.Drawing.Imaging.ImageFormat.Bmp);
            MemStream.Flush();

            // Rows are padded to a multiple of 4 bytes. For Width 750 the row is (6000 + 31) / 32
            // * 4 = 752 bytes, so nWidthAlign is 2.
            int nWidthAlign = ((Width * 8 + 31) / 32 * 4) - Width;
            int nDestBitmapSize = ((Width * 8 + 31) / 32 * 4) * Height;

            // Bytes 10 to 13 of a BMP file hold the offset of the pixel data. Whatever lies
            // between the 54-byte headers and that offset is palette, for example 1,024 bytes for
            // 256 entries.
            int nBitmapDataOffset = ReadData(MemStream, 10, 4);
            int nPaletteSize = nBitmapDataOffset - 54;
            int nStartPos = 54;
            int nEndPos = nStartPos + nPaletteSize;
            int k = 0;
            // Sets each 4-byte entry to an equal blue, green and red level k with a zero reserved
            // byte, giving a grey ramp.
            for (int i = nStartPos; i < nEndPos; i += 4)
            {
                byte[] bTempPalette = new byte[4];
                bTempPalette[0] = (byte)k;
                bTempPalette[1] = (byte)k;
                bTempPalette[2] = (byte)k;
                bTempPalette[3] = (byte)0;
                k++;
                MemStream.Position = i;
                MemStream.Write(bTempPalette, 0, 4);
            }
            byte[] szData = new byte[nDestBitmapSize];
            // Each source row of Width bytes starts a padded row; the nWidthAlign pad bytes stay
            // zero.
            for (int y = 0; y < Height; y++)
                Marshal.Copy(IntPtr.Add(pImageData, y * Width), szData, y * (Width + nWidthAlign), Width);
            // The padded rows overwrite the blank pixel data, and the stream is decoded again so
            // the saved file carries the new palette and pixels.
            MemStream.Position = nBitmapDataOffset;
            MemStream.Write(szData, 0, nDestBitmapSize);
            MemStream.Flush();

            bmp.Dispose();
            // MemStream is disposed only after this bitmap, because a Bitmap built from a stream
            // needs that stream while it is alive.
            bmp = new Bitmap(MemStream);
            bmp.Save(name);
            bmp.Dispose();
            MemStream.Dispose();


        }
        /// <summary>
        /// 从内存流中读取数据
        /// </summary>   
        ///<param name="startPosition">要读取的数据在内存流中开始的位置</param>
        /// <param name="length">要读取的数据的长度</param>
        /// <returns>读出的数据</returns>
        public static int ReadData(System.IO.MemoryStream curStream, int startPosition, int length)
        {
            // Only the first 4 bytes are converted, in the machine's byte order, so a length below
            // 4 makes BitConverter throw; the count returned by Read is not checked.
            int result = -1;
            byte[] Data = new byte[length];
            //从startPosition处开始读，一直读length个字节
            curStream.Position = startPosition;
            curStream.Read(Data, 0, length);
            //将将Buffer中的startPosition位置开始的4个字节转换成一个int类型的数据
            result = BitConverter.ToInt32(Data, 0);
            return result;
        }
        /// <summary>
        /// 向内存流中写入数据
        /// </summary>   
        /// <param name="startPosition">写入的起始位置</param>
        ///<param name="length">写入的字节数，从startPosition开始，共写length个字节</param>
        public static void WriteData(System.IO.MemoryStream curStream, int startPosition, int length, int value)
        {
            // Writes the first length bytes of value in the machine's byte order, so length must
            // be 4 or less; on a little-endian machine, a length of 2 keeps the low 16 bits.
            curStream.Position = startPosition;
            curStream.Write(BitConverter.GetBytes(value), 0, length);
        }
        #endregion

        //转换图像
        private void button1_Click_1(object sender, EventArgs e)
        {
            // A zero filter code means a monochrome camera. The toggle takes effect on the next
            // frame, because timerCam_Tick builds a new surface each tick with its depth chosen by
            // bBayer.
            if (fcHardWare.Video.ucColorFilter == 0)
            {
                MessageBox.Show("当前为黑白相机不支持插值转换！");
                return;
            }
            bBayer = !bBayer;
        }

        // 停止图像采集
        private void button3_Click(object sender, EventArgs e)
        {
            // Only streaming stops. The camera stays open and timerCam and timerRate keep running,
            // so a later start click just restarts streaming.
            if(FTIRCamera.FT_StopCapture() != 0)
            {
                MessageBox.Show("停止传输失败！");
                return ;
            }
            bCapture = false;
        }

        private void timerCam_Tick(object sender, EventArgs e)
        {
            // 从相机帧缓冲中获取数据
            if (FTIRCamera.FT_GetBuffer(pData, CameraWidth * CameraHeight) == 0)
            {
              // Each frame gets its own draw surface, created here and released below, so its bit
              // depth always follows the current bBayer.
              this.DrawImage(this.CameraImage.Handle, CameraWidth, CameraHeight);
              if (bDraw )
              {
                  if (bBayer)         // 对数据进行bayer转换
                  {
                     // Converts the raw frame into pRgb by nearest-neighbour interpolation; both
                     // buffers must be sized for CameraWidth by CameraHeight, as GetImageInfo
                     // sizes them.
                     FC_Raw2Rgb(pRgb, pData, CameraWidth, CameraHeight, this.fcBayerPattern, global::DrawImage.BAYER_ARITHMETIC.ARITH_NEAREST_NEIGHBER);
                     FD_DrawImage(hDraw, pRgb, CameraWidth * CameraHeight * 3, 0, 0, CameraWidth, CameraHeight);
                  }
                  else
                  {
                     FD_DrawImage(hDraw, pData, CameraWidth * CameraHeight, 0, 0, CameraWidth, CameraHeight);
                  }
                  
              }
                //帧率计数
                this.nRate += 1;
              FD_ReleaseDraw(hDraw);
              hDraw = new IntPtr(0);


            }
            else
            {
                // When no frame is returned, the UI thread sleeps 15 ms inside the tick handler.
                Thread.Sleep(15);
            }
        }

        //帧率测试
        private void timerRate_Tick(object sender, EventArgs e)
        {
            // nRate grows only for frames actually received, so 30 frames received in one second
            // shows 30.
            this.textRate.Text = this.nRate.ToString();
            this.nRate = 0;

        }

        /// <summary>
        /// No Interval is set for timerContinueSoft, so it ticks at the WinForms default of 100 ms,
        /// about ten triggers a second; the trigger result is ignored.
        /// </summary>
        private void timerContinueSoft_Tick(object sender, EventArgs e)
        {
            //设置软件触发信号
            FTIRCamera.FT_SendTrigger();

        }
        //进行连续软件触发
        private void btnContinueSoft_Click(object sender, EventArgs e)
        {
            // Uses the value from before the toggle: starting continuous triggering disables the
            // single-trigger button, and stopping enables it again.
            this.SoftwareTrigger.Enabled = this.bContinueSoft;
            this.bContinueSoft = !this.bContinueSoft;
            this.timerContinueSoft.Enabled = this.bContinueSoft;
            if (bContinueSoft)
            {
                this.btnContinueSoft.Text = "取消连续触发";
            }
            else
            {
                this.btnContinueSoft.Text = "连续软件触发";
            }

        }
        /// <summary>
        /// Wired to CheckedChanged but empty; trigger changes are handled by the Click handler,
        /// MakeTrigger_CheckedChanged.
        /// </summary>
        private void MakeTrigger_CheckedChanged_1(object sender, EventArgs e)
        {

        }
   }
}
