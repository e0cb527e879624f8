Imports System.Runtime.InteropServices

''' <summary>
''' Thin bindings to FreeImage for a 32-bit process. Decorated names like _Name@N, where N is the
''' argument bytes, exist only in x86 builds. FIBITMAP keeps the native pointer in an Int32.
''' </summary>
Public Class FreeImage
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_Initialize@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Sub FreeImage_Initialize( _
         ByVal load_local_plugins_only As Int32)
   End Sub

   ''' <summary>
   ''' The EntryPoint string, not the method name, selects the export, so the spelling difference
   ''' between the two has no effect.
   ''' </summary>
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_DeInitialise@0", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Sub FreeImage_Deinitialize()
   End Sub


   ''' <summary>
   ''' Values are passed straight to the native library and must keep its numbering. LBM and IFF
   ''' share 5, so ToString on 5 may give either name.
   ''' </summary>
   Public Enum FIF ' format identifiers
      ''' <summary>
      ''' Pass -1 when no specific format is wanted. FreeImage_GetFIFFromFilename returns it when
      ''' the extension matches no format, so check for it before calling FreeImage_Load.
      ''' </summary>
      Fif_UNKNOWN = -1
      Fif_BMP = 0
      Fif_ICO = 1
      Fif_JPEG = 2
      Fif_JNG = 3
      Fif_KOALA = 4
      Fif_LBM = 5
      Fif_IFF = 5
      Fif_MNG = 6
      Fif_PBM = 7
      Fif_PBMRAW = 8
      Fif_PCD = 9
      Fif_PCX = 10
      Fif_PGM = 11
      Fif_PGMRAW = 12
      Fif_PNG = 13
      Fif_PPM = 14
      Fif_PPMRAW = 15
      Fif_RAS = 16
      Fif_TARGA = 17
      Fif_TIFF = 18
      Fif_WBMP = 19
      Fif_PSD = 20
      Fif_CUT = 21
      Fif_XBM = 22
      Fif_XPM = 23
      ''' <summary>
      ''' No member has the value 24. A native result of 24 still converts to FIF, but it has no
      ''' name, so ToString gives "24".
      ''' </summary>
      Fif_GIF = 25
   End Enum

   ''' <summary>
   ''' Passed as the quantize argument of FreeImage_ColorQuantize.
   ''' </summary>
   Public Const FIQ_WUQUANT As Int32 = 0
   ''' <summary>
   ''' Either constant is accepted as the quantize argument. The result is a new palettised bitmap,
   ''' and the source handle stays valid.
   ''' </summary>
   Public Const FIQ_NNQUANT As Int32 = 1

   ''' <summary>
   ''' Passed as the algorithm argument of FreeImage_Dither.
   ''' </summary>
   Public Const FID_FS As Int32 = 0
   ''' <summary>
   ''' These numbers are the native algorithm codes. The names describe an error-diffusion method
   ''' and ordered matrices of the stated sizes, for example 4x4 or 16x16.
   ''' </summary>
   Public Const FID_BAYER4x4 As Int32 = 1
   Public Const FID_BAYER8x8 As Int32 = 2
   Public Const FID_CLUSTER6x6 As Int32 = 3
   Public Const FID_CLUSTER16x16 As Int32 = 4
  
   ''' <summary>
   ''' Wraps the native bitmap pointer, and a zero hand means no bitmap. Nothing on the managed side
   ''' frees it, so each non-zero handle obtained here has to end in FreeImage_Unload.
   ''' </summary>
   <StructLayout(LayoutKind.Sequential)> _
   Public Structure FIBITMAP
      ''' <summary>
      ''' Because this field is an IntPtr, the structure is one pointer wide. That lets every import
      ''' below return or take a FIBITMAP by value as a plain native pointer. A default FIBITMAP has
      ''' hand equal to IntPtr.Zero.
      ''' </summary>
      Public hand As IntPtr
   End Structure

   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_Load@12", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_Load( _
         ByVal format As FIF, _
         ByVal filename As String, _
         ByVal flags As Int32) _
         As FIBITMAP
   End Function

   ''' <summary>
   ''' The Int32 carries the native BOOL result.
   ''' </summary>
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_Save@16", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_Save( _
         ByVal format As FIF, _
         ByVal dib As FIBITMAP, _
         ByVal filename As String, _
         ByVal flags As Int32) _
         As Int32
   End Function

   ''' <summary>
   ''' With no EntryPoint this binds by the plain export name, unlike the decorated names used
   ''' elsewhere.
   ''' </summary>
   <DllImport("FreeImage.dll", CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Sub FreeImage_Unload(ByVal dib As FIBITMAP)
   End Sub

   ''' <summary>
   ''' Resolution is per metre, so 96 dpi corresponds to 96 / 0.0254, about 3780.
   ''' </summary>
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_GetDotsPerMeterX@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_GetDotsPerMeterX(dib As FIBITMAP) As Int32
   End Function

   ''' <summary>
   ''' Converting back to dpi multiplies by 0.0254, so 3780 gives about 96.01. Round the result
   ''' rather than truncating it.
   ''' </summary>
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_GetDotsPerMeterY@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_GetDotsPerMeterY(dib As FIBITMAP) As Int32
   End Function

   ''' <summary>
   ''' Gives the bits per pixel, for example 8, 24 or 32. Use it to decide which ConvertTo function,
   ''' if any, a bitmap needs.
   ''' </summary>
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_GetBPP@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_GetBPP(ByVal dib As FIBITMAP) As Int32
   End Function

   ''' <summary>
   ''' Width in pixels, read from the native bitmap on each call.
   ''' </summary>
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_GetWidth@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_GetWidth(ByVal dib As FIBITMAP) As Int32
   End Function

   ''' <summary>
   ''' Height in pixels. Like the width, this needs a non-zero handle.
   ''' </summary>
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_GetHeight@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_GetHeight(ByVal dib As FIBITMAP) As Int32
   End Function

    ''' <summary>
    ''' Six Int32 arguments make 24 bytes. For example, a 640 by 480 bitmap at 24 bpp with all three
    ''' masks 0 is a typical call. A zero hand in the result means allocation failed.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_Allocate@24", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_Allocate(ByVal width As Integer, ByVal height As Integer, _
                                              ByVal bpp As Integer, ByVal red_mask As Integer, _
                                              ByVal green_mask As Integer, _
                                              ByVal blue_mask As Integer) As FIBITMAP
    End Function

    ''' <summary>
    ''' Field order must stay blue, green, red, reserved to match the native byte layout under
    ''' sequential marshalling.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure RGBQUAD
        ''' <summary>
        ''' Blue comes first because the native colour bytes are stored in blue, green, red order.
        ''' </summary>
        Public rgbBlue As Byte
        Public rgbGreen As Byte
        Public rgbRed As Byte
        ''' <summary>
        ''' The four bytes fill the structure with no padding. That lets it be passed by pointer as
        ''' one 32-bit colour.
        ''' </summary>
        Public rgbReserved As Byte
    End Structure

    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_SetBackgroundColor@8", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_SetBackgroundColor(dib As FIBITMAP, ByRef bkcolor As Dordevel.FreeImage.RGBQUAD) As Boolean
    End Function

    ''' <summary>
    ''' For example, 300 dpi is 300 / 0.0254, which is about 11811 dots per metre.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_SetDotsPerMeterX@8", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Sub FreeImage_SetDotsPerMeterX(dib As FIBITMAP, res As Int32)
    End Sub

    ''' <summary>
    ''' Set Y together with X, because viewers and savers may read the two separately.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_SetDotsPerMeterY@8", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Sub FreeImage_SetDotsPerMeterY(dib As FIBITMAP, res As Int32)
    End Sub

    ''' <summary>
    ''' Handle, x, y and the RGBQUAD pointer make 16 bytes.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_SetPixelColor@16", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_SetPixelColor(dib As FIBITMAP, x As Integer, y As Integer, ByRef value As Dordevel.FreeImage.RGBQUAD) As Boolean
    End Function

    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_GetFIFFromFilename@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_GetFIFFromFilename(ByVal filename As String) As FIF
   End Function

   ''' <summary>
   ''' Returns a new bitmap and leaves the source unchanged. Both handles then need their own
   ''' FreeImage_Unload.
   ''' </summary>
   <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_ConvertTo24Bits@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
   Public Shared Function FreeImage_ConvertTo24Bits(ByVal dib As FIBITMAP) As FIBITMAP
   End Function

    ''' <summary>
    ''' Returns a new bitmap, so unload the source separately if it is no longer needed.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_ColorQuantize@8", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_ColorQuantize(ByVal dib As FIBITMAP, ByVal quantize As Int32) As FIBITMAP
    End Function

    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_Paste@20", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_Paste(ByVal dst As FIBITMAP, _
            ByVal src As FIBITMAP, ByVal left As Int32, ByVal top As Int32, _
            ByVal alpha As Int32) As Int32
    End Function

    ''' <summary>
    ''' Copies the rectangle into a new bitmap, with right and bottom exclusive. For example, 10,
    ''' 10, 110, 60 gives a 100 by 50 result.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_Copy@20", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_Copy(ByVal dib As FIBITMAP, _
            ByVal left As Int32, ByVal top As Int32, _
            ByVal right As Int32, ByVal bottom As Int32) As FIBITMAP
    End Function

    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_Threshold@8", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_Threshold(ByVal dib As FIBITMAP, ByVal T As Byte) As FIBITMAP
    End Function

    ''' <summary>
    ''' The algorithm argument takes one of the FID_ constants. The output is a new handle, separate
    ''' from dib.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_Dither@8", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_Dither(ByVal dib As FIBITMAP, _
            ByVal algorithm As Int32) As FIBITMAP
    End Function

    ''' <summary>
    ''' The colour is written into the caller's RGBQUAD through the ByRef pointer. A False result
    ''' means the read failed, and value should not be used.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_GetPixelColor@16", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_GetPixelColor(ByVal dib As FIBITMAP, _
            ByVal x As Int32, ByVal y As Int32, ByRef value As RGBQUAD) As Boolean
    End Function

    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_AdjustGamma@12", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_AdjustGamma(ByVal dib As FIBITMAP, _
            ByVal gamma As Double) As Int32
    End Function

    ''' <summary>
    ''' Works in place, like the gamma adjustment. A percentage of 0 leaves the bitmap as it was,
    ''' and negative values darken.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_AdjustBrightness@12", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_AdjustBrightness(ByVal dib As FIBITMAP, _
            ByVal percentage As Double) As Int32
    End Function

    ''' <summary>
    ''' Works in place. A percentage of 0 means no change; positive values raise contrast and
    ''' negative values lower it.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_AdjustContrast@12", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_AdjustContrast(ByVal dib As FIBITMAP, _
            ByVal percentage As Double) As Int32
    End Function

    ''' <summary>
    ''' Returns a new 4-bit bitmap. The source handle still has to be unloaded on its own.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_ConvertTo4Bits@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_ConvertTo4Bits(ByVal dib As FIBITMAP) As FIBITMAP
    End Function

    ''' <summary>
    ''' Returns a new 8-bit bitmap, leaving dib as it was.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_ConvertTo8Bits@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_ConvertTo8Bits(ByVal dib As FIBITMAP) As FIBITMAP
    End Function

    ''' <summary>
    ''' 555 means 5 bits each for red, green and blue in a 16-bit pixel. The result is a new bitmap.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_ConvertTo16Bits555@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_ConvertTo16Bits555(ByVal dib As FIBITMAP) As FIBITMAP
    End Function

    ''' <summary>
    ''' Returns a new 32-bit bitmap, whose fourth byte per pixel corresponds to rgbReserved. Unload
    ''' it separately from the source.
    ''' </summary>
    <DllImport("FreeImage.dll", EntryPoint:="_FreeImage_ConvertTo32Bits@4", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Shared Function FreeImage_ConvertTo32Bits(ByVal dib As FIBITMAP) As FIBITMAP
    End Function
End Class
