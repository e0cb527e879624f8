Imports System.Drawing.Imaging

Public Class GifConverter

    ''' <summary>
    ''' Expects an 8bpp indexed source, because pixels are copied one byte each as palette indices.
    ''' </summary>
    Public Shared Function GetTransparentGif(ByVal Image As Bitmap, ByVal TransparentColor As Color) As System.Drawing.Image

        Dim Width As Integer = Image.Width
        Dim Height As Integer = Image.Height

        'Set up a new Bitmap
        Dim Transparent As New Bitmap(Width, Height, PixelFormat.Format8bppIndexed)

        'Create a palette for it
        Dim SrcPal As ColorPalette = Image.Palette
        Dim DestPal As ColorPalette = Transparent.Palette

        ' When no entry matches, no entry is made transparent. With several matches the
        ' last index wins.
        Dim TransIndex As Integer
        Dim GotTrans As Boolean = False
        Dim I As Integer
        Dim OldTrans As Color

        For I = 0 To SrcPal.Entries.Length - 1
            Dim CurCol As Color = SrcPal.Entries(I)
            ' Only ARGB values are compared, so Color.White matches an unnamed
            ' entry with the same ARGB.
            Dim AB As Integer = IIf(CurCol.ToArgb() = TransparentColor.ToArgb(), 0, 255)

            'Set transparent colour
            DestPal.Entries(I) = Color.FromArgb(255, CurCol)
            If AB = 0 Then
                TransIndex = I
                GotTrans = True
            End If
        Next

        'Reset original transparent colour
        If GotTrans Then
            OldTrans = SrcPal.Entries(TransIndex)
            DestPal.Entries(TransIndex) = Color.FromArgb(0, OldTrans)
        End If
        ' The Palette getter returns a copy, so edits apply only once it is assigned back.
        Transparent.Palette = DestPal


        ' Copy across the pixels on a per-byte basis
        TransferBytes(Image, Transparent)

        Return Transparent
    End Function


    Private Shared Function LockBits(ByVal Image As Bitmap, ByVal LockMode As ImageLockMode) As BitmapData
        Return Image.LockBits(New Rectangle(0, 0, Image.Width, Image.Height), LockMode, Image.PixelFormat)
    End Function

    Private Shared Sub TransferBytes(ByVal SrcImg As Bitmap, ByVal DstImg As Bitmap)

        Dim SrcLock As BitmapData = LockBits(SrcImg, ImageLockMode.ReadOnly)
        Dim DestLock As BitmapData = LockBits(DstImg, ImageLockMode.WriteOnly)

        Try
            Dim y As Integer
            For y = 0 To SrcImg.Height - 1
                Dim x As Integer
                For x = 0 To SrcImg.Width - 1

                    ' Stride includes row padding to 4 bytes. Width 250 gives stride 252, so pixel
                    ' (5, 2) is at 2*252+5 = 509.
                    Dim SrcPos As Integer = SrcLock.Stride * y + x
                    Dim DestPos As Integer = DestLock.Stride * y + x

                    Dim B As Byte = Runtime.InteropServices.Marshal.ReadByte(SrcLock.Scan0, SrcPos)
                    Runtime.InteropServices.Marshal.WriteByte(DestLock.Scan0, DestPos, B)
                Next x
            Next y
        Finally
            SrcImg.UnlockBits(SrcLock)
            DstImg.UnlockBits(DestLock)
        End Try
    End Sub

End Class
