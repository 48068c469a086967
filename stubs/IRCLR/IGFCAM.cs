// Stand-in for the IGFCAM types of the camera SDK (IRCLR.dll): the parameter and colour-filter
// codes and the capture-info structure that FT_GetCaptureInfo fills. Only the members the forms use.
using System.Runtime.InteropServices;

namespace IGFCAM
{
    // The value is the index of the parameter's limits in FC_HARDWARE.Feature.
    public enum FC_PARAMTER
    {
        Shutter = 0,
        Gain = 1,
        DigitalShift = 3,
    }

    public enum FC_COLOR_FILTER
    {
        FC_NOT_BAYER = 0,
        FC_BAYER_RG = 1,
        FC_BAYER_GB = 2,
        FC_BAYER_GR = 3,
        FC_BAYER_BG = 4,
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct FC_FEATURE
    {
        public int ulMinValue;
        public int ulMaxValue;
        public int ulStep;
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct FC_VIDEO
    {
        public int ulMaxWidth;
        public int ulMaxHeight;
        public ushort usWidth;
        public ushort usHeight;
        public byte ucColorFilter;
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct FC_STROBE
    {
        public FC_FEATURE DelayInfo;
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct FC_HARDWARE
    {
        public FC_VIDEO Video;
        public FC_FEATURE Feature0;
        public FC_FEATURE Feature1;
        public FC_FEATURE Feature2;
        public FC_FEATURE Feature3;
        public FC_STROBE Strobe;

        public FC_FEATURE[] Feature
        {
            get { return new FC_FEATURE[] { Feature0, Feature1, Feature2, Feature3 }; }
        }
    }
}
