// The Bayer pattern and interpolation codes that FC_Raw2Rgb (Raw2Rgb.dll) takes; shared by both
// C# viewers.
namespace DrawImage
{
    public enum FC_BAYER_PATTERN
    {
        FC_NOT_BAYER = 0,
        FC_BAYER_RG = 1,
        FC_BAYER_GB = 2,
        FC_BAYER_GR = 3,
        FC_BAYER_BG = 4,
    }

    public enum BAYER_ARITHMETIC
    {
        ARITH_NEAREST_NEIGHBER = 0,
        ARITH_AVERAGE_NEIGHBER = 1,
    }
}
