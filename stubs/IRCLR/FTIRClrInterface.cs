// Stand-in for the camera SDK (IRCLR.dll: FTIRClr and FTIRClrInterface) and for the GigE cameras
// behind it, which cannot be had here. Two simulated cameras per process are shared by every
// interface: camera 0 colour (Bayer RG, 640x480), camera 1 mono (752x480). Each FT_ call returns 0
// for success and a non-zero error code otherwise; array parameters are one-element out values.
using System;
using System.Runtime.InteropServices;
using IGFCAM;

namespace IRCLR
{
    public class FTIRClr
    {
        public enum FC_CAPTURE
        {
            FC_CAPTUREMODE_PLAY = 2,
        }

        public enum FC_COLOR_FILTER
        {
            COLOR_NONE = 0,
            COLOR = 1,
            COLOR_YBYR = 2,
            COLOR_YRYB = 3,
            COLOR_BGGR = 4,
        }

        public enum FC_TRIGGER_ENABLE
        {
            TRIGGER_FREE = 0,
            TRIGGER_PRESENT = 1,
        }

        // Source 0 is the software trigger.
        public enum FC_TRIGGER_SOURCE
        {
            TRIGGER_SOURCE_ONE = 1,
        }
    }

    public class FTIRClrInterface : FTIRClr
    {
        const int ERR_NO_CAMERA = 1;
        const int ERR_RANGE = 2;
        const int ERR_NO_FRAME = 3;
        const int ERR_STATE = 4;

        static readonly Camera[] Cameras =
        {
            new Camera(640, 480, (byte)IGFCAM.FC_COLOR_FILTER.FC_BAYER_RG),
            new Camera(752, 480, (byte)IGFCAM.FC_COLOR_FILTER.FC_NOT_BAYER),
        };

        Camera held;
        bool bRefresh;

        /// <summary>
        /// Restores the defaults of the camera this interface holds or, when it holds none, of
        /// every camera that no interface holds.
        /// </summary>
        public int FT_ResetCamera()
        {
            lock (Cameras)
            {
                foreach (Camera camera in Cameras)
                {
                    if (camera == held || (held == null && camera.Owner == null))
                        camera.Reset();
                }
                return 0;
            }
        }

        public int FT_RefreshCameraList(bool bRefresh)
        {
            this.bRefresh = bRefresh;
            return 0;
        }

        public int FT_OpenCamera(int[] pnCamera)
        {
            lock (Cameras)
            {
                if (pnCamera == null || pnCamera.Length < 1)
                    return ERR_RANGE;
                if (held == null)
                {
                    held = Array.Find(Cameras, c => c.Owner == null);
                    if (held == null)
                        return ERR_NO_CAMERA;
                    held.Owner = this;
                }
                pnCamera[0] = Array.IndexOf(Cameras, held);
                return 0;
            }
        }

        public int FT_CloseCamera()
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                held.Capturing = false;
                held.Owner = null;
                held = null;
                return 0;
            }
        }

        public int FT_GetCaptureInfo(byte[] pInfo)
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                FC_HARDWARE info = held.Info();
                int size = Marshal.SizeOf(info);
                if (pInfo == null || pInfo.Length < size)
                    return ERR_RANGE;
                IntPtr ptr = Marshal.AllocHGlobal(size);
                Marshal.StructureToPtr(info, ptr, false);
                Marshal.Copy(ptr, pInfo, 0, size);
                Marshal.FreeHGlobal(ptr);
                return 0;
            }
        }

        public int FT_StartCapture(int nMode)
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                if (nMode != (int)FC_CAPTURE.FC_CAPTUREMODE_PLAY)
                    return ERR_RANGE;
                held.Capturing = true;
                held.Pending = 0;
                held.NextFrame = DateTime.UtcNow;
                return 0;
            }
        }

        public int FT_StopCapture()
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                held.Capturing = false;
                return 0;
            }
        }

        /// <summary>
        /// Copies the next frame, one byte a pixel, when one is ready: every 33 ms in free run, one
        /// per FT_SendTrigger with the software trigger on, none from the external line.
        /// </summary>
        public int FT_GetBuffer(byte[] pBuffer, int nSize)
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                Camera c = held;
                bool bTrigger = c.TriggerEnable == (int)FC_TRIGGER_ENABLE.TRIGGER_PRESENT;
                if (!c.Capturing || (bTrigger ? c.Pending == 0 : DateTime.UtcNow < c.NextFrame))
                    return ERR_NO_FRAME;
                int n = c.Width * c.Height;
                if (pBuffer == null || nSize < n || pBuffer.Length < n)
                    return ERR_RANGE;
                if (bTrigger)
                    c.Pending--;
                else
                    c.NextFrame = DateTime.UtcNow.AddMilliseconds(33);
                c.LastFrame = c.Render();
                Array.Copy(c.LastFrame, pBuffer, n);
                return 0;
            }
        }

        public int FT_SetShutter(int nValue)
        {
            return Set(Camera.ShutterInfo, nValue, c => c.Shutter = nValue);
        }

        public int FT_GetShutter(int[] pnValue)
        {
            return Get(c => pnValue[0] = c.Shutter);
        }

        public int FT_SetGain(int nValue)
        {
            return Set(Camera.GainInfo, nValue, c => c.Gain = nValue);
        }

        public int FT_GetGain(int[] pnValue)
        {
            return Get(c => pnValue[0] = c.Gain);
        }

        public int FT_SetDigitalShift(int nValue)
        {
            return Set(Camera.ShiftInfo, nValue, c => c.Shift = nValue);
        }

        public int FT_GetDigitalShift(int[] pnValue)
        {
            return Get(c => pnValue[0] = c.Shift);
        }

        public int FT_SetStrobe(int nPresent, int nDelay, int nDuration)
        {
            if (!InRange(Camera.DelayInfo, nDuration))
                return ERR_RANGE;
            return Set(Camera.DelayInfo, nDelay, c =>
            {
                c.StrobePresent = nPresent;
                c.StrobeDelay = nDelay;
                c.StrobeDuration = nDuration;
            });
        }

        public int FT_GetStrobe(int[] pnPresent, int[] pnDelay, int[] pnDuration)
        {
            return Get(c =>
            {
                pnPresent[0] = c.StrobePresent;
                pnDelay[0] = c.StrobeDelay;
                pnDuration[0] = c.StrobeDuration;
            });
        }

        public int FT_SetTrigger(int nEnable, int nSource, int nDelay)
        {
            if (nEnable < 0 || nEnable > 1 || nSource < 0 || nSource > 1 || nDelay < 0)
                return ERR_RANGE;
            return Get(c =>
            {
                c.TriggerEnable = nEnable;
                c.TriggerSource = nSource;
                c.TriggerDelay = nDelay;
                c.Pending = 0;
                c.NextFrame = DateTime.UtcNow;
            });
        }

        public int FT_GetTrigger(int[] pnEnable, int[] pnSource, int[] pnDelay)
        {
            return Get(c =>
            {
                pnEnable[0] = c.TriggerEnable;
                pnSource[0] = c.TriggerSource;
                pnDelay[0] = c.TriggerDelay;
            });
        }

        public int FT_SendTrigger()
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                if (held.TriggerEnable != (int)FC_TRIGGER_ENABLE.TRIGGER_PRESENT || held.TriggerSource != 0)
                    return ERR_STATE;
                held.Pending++;
                return 0;
            }
        }

        public int FT_SetImage(int nOffsetX, int nOffsetY, int nWidth, int nHeight)
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                if (nOffsetX < 0 || nOffsetY < 0 || nWidth < 1 || nHeight < 1
                    || nOffsetX + nWidth > held.MaxWidth || nOffsetY + nHeight > held.MaxHeight)
                    return ERR_RANGE;
                held.X = nOffsetX;
                held.Y = nOffsetY;
                held.Width = nWidth;
                held.Height = nHeight;
                held.LastFrame = null;
                return 0;
            }
        }

        public int FT_GetImage(int[] pnOffsetX, int[] pnOffsetY, int[] pnWidth, int[] pnHeight)
        {
            return Get(c =>
            {
                pnOffsetX[0] = c.X;
                pnOffsetY[0] = c.Y;
                pnWidth[0] = c.Width;
                pnHeight[0] = c.Height;
            });
        }

        /// <summary>
        /// Grey world: scales the red and blue gains so that their means in the last frame equal
        /// the green mean. Colour camera only.
        /// </summary>
        public int FT_AutoBalance()
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                if (held.ColorFilter == (byte)IGFCAM.FC_COLOR_FILTER.FC_NOT_BAYER)
                    return ERR_STATE;
                if (held.LastFrame == null)
                    return ERR_NO_FRAME;
                double[] mean = held.ChannelMeans(held.LastFrame);
                if (mean[0] == 0 || mean[2] == 0)
                    return ERR_RANGE;
                held.Balance[0] *= mean[1] / mean[0];
                held.Balance[2] *= mean[1] / mean[2];
                return 0;
            }
        }

        static bool InRange(FC_FEATURE info, int nValue)
        {
            return nValue >= info.ulMinValue && nValue <= info.ulMaxValue;
        }

        int Set(FC_FEATURE info, int nValue, Action<Camera> apply)
        {
            if (!InRange(info, nValue))
                return held == null ? ERR_NO_CAMERA : ERR_RANGE;
            return Get(apply);
        }

        int Get(Action<Camera> apply)
        {
            lock (Cameras)
            {
                if (held == null)
                    return ERR_NO_CAMERA;
                apply(held);
                return 0;
            }
        }
    }

    /// <summary>
    /// One simulated camera: its settings and a synthetic scene computed per pixel.
    /// </summary>
    class Camera
    {
        public static readonly FC_FEATURE ShutterInfo = new FC_FEATURE { ulMinValue = 1, ulMaxValue = 10000, ulStep = 1 };
        public static readonly FC_FEATURE GainInfo = new FC_FEATURE { ulMinValue = 10, ulMaxValue = 400, ulStep = 1 };
        public static readonly FC_FEATURE ShiftInfo = new FC_FEATURE { ulMinValue = 0, ulMaxValue = 4, ulStep = 1 };
        public static readonly FC_FEATURE DelayInfo = new FC_FEATURE { ulMinValue = 0, ulMaxValue = 1000, ulStep = 1 };

        // Colour cast of the scene on red, green and blue, so that white balance has work to do.
        static readonly double[] Cast = { 1.25, 1.0, 0.7 };

        public readonly int MaxWidth, MaxHeight;
        public readonly byte ColorFilter;
        public FTIRClrInterface Owner;
        public int Shutter, Gain, Shift;
        public int StrobePresent, StrobeDelay, StrobeDuration;
        public int TriggerEnable, TriggerSource, TriggerDelay;
        public int X, Y, Width, Height;
        public bool Capturing;
        public int Pending;
        public DateTime NextFrame;
        public byte[] LastFrame;
        public double[] Balance;
        int nFrame;

        public Camera(int nMaxWidth, int nMaxHeight, byte ucColorFilter)
        {
            MaxWidth = nMaxWidth;
            MaxHeight = nMaxHeight;
            ColorFilter = ucColorFilter;
            Reset();
        }

        public void Reset()
        {
            Shutter = 1000;
            Gain = 100;
            Shift = 2;
            StrobePresent = 0;
            StrobeDelay = 10;
            StrobeDuration = 100;
            TriggerEnable = 0;
            TriggerSource = 0;
            TriggerDelay = 0;
            X = 0;
            Y = 0;
            Width = MaxWidth;
            Height = MaxHeight;
            Balance = new double[] { 1, 1, 1 };
            LastFrame = null;
        }

        public FC_HARDWARE Info()
        {
            FC_HARDWARE info = new FC_HARDWARE();
            info.Video.ulMaxWidth = MaxWidth;
            info.Video.ulMaxHeight = MaxHeight;
            info.Video.usWidth = (ushort)Width;
            info.Video.usHeight = (ushort)Height;
            info.Video.ucColorFilter = ColorFilter;
            info.Feature0 = ShutterInfo;
            info.Feature1 = GainInfo;
            info.Feature3 = ShiftInfo;
            info.Strobe.DelayInfo = DelayInfo;
            return info;
        }

        // 0 red, 1 green, 2 blue on the RG mosaic; -1 on a mono camera.
        int Channel(int x, int y)
        {
            if (ColorFilter == (byte)IGFCAM.FC_COLOR_FILTER.FC_NOT_BAYER)
                return -1;
            return (x & 1) + (y & 1);
        }

        /// <summary>
        /// The scene is a vertical ramp times bars that move sideways from frame to frame, scaled
        /// by shutter and gain and doubled by each step of digital shift.
        /// </summary>
        public byte[] Render()
        {
            double k = 200.0 * Shutter / 1000 * Gain / 100 * Math.Pow(2, Shift - 2);
            double[] bars = new double[Width];
            for (int x = 0; x < Width; x++)
                bars[x] = 0.6 + 0.4 * Math.Sin((X + x + 8 * nFrame) / 24.0);
            nFrame++;
            byte[] frame = new byte[Width * Height];
            for (int y = 0; y < Height; y++)
            {
                double ramp = k * (0.35 + 0.65 * (Y + y) / MaxHeight);
                for (int x = 0; x < Width; x++)
                {
                    int c = Channel(x, y);
                    double v = ramp * bars[x] * (c < 0 ? 1 : Cast[c] * Balance[c]);
                    frame[y * Width + x] = (byte)Math.Min(255.0, Math.Round(v));
                }
            }
            return frame;
        }

        public double[] ChannelMeans(byte[] frame)
        {
            double[] sum = new double[3];
            int[] count = new int[3];
            for (int y = 0; y < Height; y++)
            {
                for (int x = 0; x < Width; x++)
                {
                    int c = Channel(x, y);
                    sum[c] += frame[y * Width + x];
                    count[c]++;
                }
            }
            for (int c = 0; c < 3; c++)
                sum[c] /= Math.Max(1, count[c]);
            return sum;
        }
    }
}
