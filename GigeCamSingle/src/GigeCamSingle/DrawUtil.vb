' Declares entry points of the native DrawUtil.dll for putting image buffers on a display.
' FD_CreateDraw returns an integer handle that every other call here takes as its first argument,
' until FD_ReleaseDraw is given it. RECT and FD_FILE_TYPE are the argument types those calls
' share.
Namespace GigeCamSingle
Public Class DrawUtil

    Public Declare Ansi Function FD_CreateDraw Lib "DrawUtil.dll" (ByVal hDisp As Integer, ByVal lWidth As Integer, ByVal lHeight As Integer, ByVal lBitCnt As Integer, ByVal bTopToDown As Byte, ByVal bDwordAligned As Byte) As Integer

    Public Declare Ansi Sub FD_ReleaseDraw Lib "DrawUtil.dll" (ByVal hDraw As Integer)

    ''' <summary>
    ''' pBits is a managed Byte array, marshalled as a pointer to its first element, while the other
    ''' draw calls take pBits as an Integer address the caller must supply.
    ''' </summary>
    Public Declare Ansi Sub FD_DrawImage Lib "DrawUtil.dll" (ByVal hDraw As Integer, ByVal pBits() As Byte, ByVal lSzie As Integer, ByVal lLeft As Integer, ByVal lTop As Integer, ByVal lPlayWidth As Integer, ByVal lPlayHeight As Integer)

    ''' <summary>
    ''' rcInput and rcOutput are passed by reference, so the native side receives RECT addresses.
    ''' </summary>
    Public Declare Ansi Sub FD_DrawImageEx Lib "DrawUtil.dll" (ByVal hDraw As Integer, ByVal pBits As Integer, ByVal lSize As Integer, ByRef rcInput As RECT, ByRef rcOutput As RECT)

    Public Declare Ansi Sub FD_SaveImage Lib "DrawUtil.dll" (ByVal hDraw As Integer, ByRef szSaveName As String, ByVal FileType As FD_FILE_TYPE)

    Public Declare Ansi Sub FD_RedrawImage Lib "DrawUtil.dll" (ByVal hDraw As Integer, ByRef rcInput As RECT, ByRef rcOutput As RECT)

    Public Declare Ansi Sub FD_StretchDrawImage Lib "DrawUtil.dll" (ByVal hDraw As Integer, ByVal pBits As Integer, ByVal nSize As Integer, ByRef rcInput As RECT, ByRef rcOutput As RECT)

    Public Declare Ansi Sub FD_DrawActualImage Lib "DrawUtil.dll" (ByVal hDraw As Integer, ByVal pBits As Integer, ByVal nSize As Integer, ByVal nLeft As Integer, ByVal nTop As Integer)

End Class

''' <summary>
''' A VB Structure is laid out sequentially by default, so Left, Top, Right and Bottom reach native
''' code in this order.
''' </summary>
Public Structure RECT
    Public Left As Integer
    Public Top As Integer
    Public Right As Integer
    Public Bottom As Integer
End Structure

Public Enum FD_FILE_TYPE
    ''' <summary>
    ''' Only BMP is defined; its value 0 is what FD_SaveImage receives.
    ''' </summary>
    FD_FILE_BMP = 0
End Enum
End Namespace
