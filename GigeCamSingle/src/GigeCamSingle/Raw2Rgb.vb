' Declares entry points of the native Raw2Rgb.dll that turn Bayer-mosaic raw frames into RGB and
' average single color channels over a region. Each Bayer call takes an FC_BAYER_PATTERN, which
' must match the sensor's filter layout. BAYER_ARITHMETIC selects the interpolation used by
' FC_Raw2Rgb.
Namespace GigeCamSingle
Public Class Raw2Rgb

    ''' <summary>
    ''' The caller allocates pRgb, which receives the output, while pRaw holds the nWidth by nHeight
    ''' raw frame.
    ''' </summary>
    Public Declare Ansi Function FC_Raw2Rgb Lib "Raw2Rgb.dll" (ByVal pRgb() As Byte, ByVal pRaw() As Byte, ByVal nWidth As UInteger, ByVal nHeight As UInteger, ByVal Pattern As FC_BAYER_PATTERN, ByVal Arithmetic As BAYER_ARITHMETIC) As Integer

    ''' <summary>
    ''' Unlike FC_Raw2Rgb, this takes an IntPtr, so the caller passes a buffer address plus a pixel
    ''' count.
    ''' </summary>
    Public Declare Ansi Function FC_ColorEnhance Lib "Raw2Rgb.dll" (ByVal pRgb As IntPtr, ByVal dwPixels As Integer) As Integer

    ''' <summary>
    ''' Averages one channel over the nLeft, nTop, nWidth, nHeight region of an nImgWidth by
    ''' nImgHeight frame.
    ''' </summary>
    Public Declare Ansi Function FC_GetBayerRedAvg Lib "Raw2Rgb.dll" (ByVal pData() As Byte, ByVal nLeft As Integer, ByVal nTop As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nImgWidth As Integer, ByVal nImgHeight As Integer, ByVal Pattern As FC_BAYER_PATTERN) As Single

    Public Declare Ansi Function FC_GetBayerGreenAvg Lib "Raw2Rgb.dll" (ByVal pData() As Byte, ByVal nLeft As Integer, ByVal nTop As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nImgWidth As Integer, ByVal nImgHeight As Integer, ByVal Pattern As FC_BAYER_PATTERN) As Single

    Public Declare Ansi Function FC_GetBayerBlueAvg Lib "Raw2Rgb.dll" (ByVal pData() As Byte, ByVal nLeft As Integer, ByVal nTop As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nImgWidth As Integer, ByVal nImgHeight As Integer, ByVal Pattern As FC_BAYER_PATTERN) As Single

End Class

Public Enum FC_BAYER_PATTERN
    ''' <summary>
    ''' Zero marks data without a mosaic.
    ''' </summary>
    FC_NOT_BAYER = 0
    FC_BAYER_RG = 1
    FC_BAYER_GB = 2
    FC_BAYER_GR = 3
    FC_BAYER_BG = 4
End Enum

Public Enum BAYER_ARITHMETIC
    ARITH_NEAREST_NEIGHBER = 0
    ARITH_AVERAGE_NEIGHBER = 1
End Enum
End Namespace
