' Converts the image of the active window to a chosen color depth with FreeImage and shows the
' result before it is applied. On load the image is written as a BMP to tempfile, and each depth
' button converts that file into tempfile1 and shows it in the preview box. OK copies tempfile1
' into the window's bitmap, and for GIF windows it restores transparency from the pixel recorded
' at x1, y1. Closing the form releases the preview image and then deletes both temporary files.
Imports System.Drawing.Imaging
Imports System.IO

Public Class datenformate

    ''' <summary>
    ''' Each depth button converts from tempfile, not tempfile1, so clicking several buttons in turn
    ''' never stacks conversions. Only the last one clicked is kept.
    ''' </summary>
    Private Sub bit4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bit4.Click
        Dim i As FreeImage.FIBITMAP
        Dim i1 As FreeImage.FIBITMAP
        Dim a As Integer
        i = FreeImage.FreeImage_Load(FreeImage.FIF.FIF_BMP, tempfile, 0)
        i1 = FreeImage.FreeImage_ConvertTo4Bits(i)
        ' The preview was loaded with Image.FromFile, which holds tempfile1 open, so it must be
        ' disposed before tempfile1 can be overwritten.
        vorschau.Image.Dispose()
        a = FreeImage.FreeImage_Save(FreeImage.FIF.FIF_BMP, i1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        ' Both FreeImage bitmaps are native allocations and are freed here once the saved file has
        ' been shown.
        FreeImage.FreeImage_Unload(i)
        FreeImage.FreeImage_Unload(i1)
    End Sub

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Close()
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click

        ' tempfile1 exists only after a depth button was clicked. Otherwise the window image stays
        ' unchanged.
        If File.Exists(tempfile1) Then
            Dim f As FileStream
            vorschau.Image.Dispose()
            ' The file is copied into a MemoryStream so the new bitmap does not depend on
            ' tempfile1. That file is deleted when the form closes.
            f = New FileStream(tempfile1, FileMode.Open)
            Dim speicher1 As New MemoryStream()
            f.CopyTo(speicher1)
            speicher1.Position = 0
            bilder(info(aktuelles_fenster).fe_bild) = Bitmap.FromStream(speicher1)
            f.Close()
            If info(aktuelles_fenster).fe_gif Then
                ' The converted image may have changed the exact transparent color, so it is read
                ' back from the pixel recorded at load time. A value of -1 means no such pixel was
                ' found.
                If x1 >= 0 And y1 >= 0 Then
                    bilder(info(aktuelles_fenster).fe_bild).MakeTransparent(bilder(info(aktuelles_fenster).fe_bild).GetPixel(x1, y1))

                End If
            End If

            erneuert = True
            Dim f1 As Form
            f1 = fensterobjekt(aktuelles_fenster)
            f1.Refresh()
            info(aktuelles_fenster).fe_geändert = True

        End If
        Close()
        ' This runs on every OK, even without a conversion, and passes the window's undo counter
        ' plus one.
        rette_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)
     
    End Sub
    ''' <summary>
    ''' Position of a pixel that had the transparent color. It is set to -1, -1 for GIF windows when
    ''' no match is found.
    ''' </summary>
    Dim x1, y1 As Integer

    Private Sub bit32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bit32.Click
        Dim i As FreeImage.FIBITMAP
        Dim i1 As FreeImage.FIBITMAP
        Dim a As Integer
        i = FreeImage.FreeImage_Load(FreeImage.FIF.FIF_BMP, tempfile, 0)
        i1 = FreeImage.FreeImage_ConvertTo32Bits(i)
        vorschau.Image.Dispose()
        a = FreeImage.FreeImage_Save(FreeImage.FIF.FIF_BMP, i1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage.FreeImage_Unload(i)
        FreeImage.FreeImage_Unload(i1)
    End Sub

    Private Sub bit24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bit24.Click
        Dim i As FreeImage.FIBITMAP
        Dim i1 As FreeImage.FIBITMAP
        Dim a As Integer
        i = FreeImage.FreeImage_Load(FreeImage.FIF.FIF_BMP, tempfile, 0)
        i1 = FreeImage.FreeImage_ConvertTo24Bits(i)
        vorschau.Image.Dispose()
        a = FreeImage.FreeImage_Save(FreeImage.FIF.FIF_BMP, i1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage.FreeImage_Unload(i)
        FreeImage.FreeImage_Unload(i1)
    End Sub

    Private Sub bit16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bit16.Click
        Dim i As FreeImage.FIBITMAP
        Dim i1 As FreeImage.FIBITMAP
        Dim a As Integer
        i = FreeImage.FreeImage_Load(FreeImage.FIF.FIF_BMP, tempfile, 0)
        i1 = FreeImage.FreeImage_ConvertTo16Bits555(i)
        vorschau.Image.Dispose()
        a = FreeImage.FreeImage_Save(FreeImage.FIF.FIF_BMP, i1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage.FreeImage_Unload(i)
        FreeImage.FreeImage_Unload(i1)
    End Sub

    Private Sub bit8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bit8.Click
        Dim i As FreeImage.FIBITMAP
        Dim i1 As FreeImage.FIBITMAP
        Dim a As Integer
        i = FreeImage.FreeImage_Load(FreeImage.FIF.FIF_BMP, tempfile, 0)
        i1 = FreeImage.FreeImage_ConvertTo8Bits(i)
        vorschau.Image.Dispose()
        a = FreeImage.FreeImage_Save(FreeImage.FIF.FIF_BMP, i1, tempfile1, 0)
        vorschau.Image = Image.FromFile(tempfile1)
        FreeImage.FreeImage_Unload(i)
        FreeImage.FreeImage_Unload(i1)
    End Sub

    Private Sub datenformate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If File.Exists(tempfile) Then
            File.Delete(tempfile)
        End If
        If File.Exists(tempfile1) Then
            File.Delete(tempfile1)
        End If
    End Sub

    Private Sub datenformate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' FormClosing runs before FormClosed, so the preview's hold on tempfile1 is released
        ' before the file is deleted.
        If vorschau.Image IsNot Nothing Then vorschau.Image.Dispose()
    End Sub

    Private Sub datenformate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim anzahl_ebenen As Integer
        anzahl_ebenen = 0
        ' Layers of the active window are counted over slots 0 to 5000. A base image with more
        ' than one layer cannot be converted here.
        For i = 0 To 5000
            If ebenen(i).fensternummer = aktuelles_fenster Then anzahl_ebenen = anzahl_ebenen + 1
        Next
        If anzahl_ebenen > 1 Then
            MsgBox("Dieses Bild enthält mehrere Bearbeitungsebenen. Sie können das Basisbild nur ändern, wenn Sie die Ebenen vorher einbinden.", MsgBoxStyle.OkOnly, "Mehrere Ebenen")
            Close()
            Exit Sub
        End If
        Dim bmp As Bitmap
        If info(aktuelles_fenster).fe_gif Then
            x1 = -1
            y1 = -1
            bmp = New Bitmap(bilder(info(aktuelles_fenster).fe_bild).Width, bilder(info(aktuelles_fenster).fe_bild).Height)

            Using g As Graphics = Graphics.FromImage(bmp)
                ' Clearing with the transparent color first makes transparent areas carry that
                ' color after drawing, so they survive as plain pixels in the BMP.
                g.Clear(info(aktuelles_fenster).fe_transparente_farbe)
                g.DrawImage(bilder(info(aktuelles_fenster).fe_bild), 0, 0, bmp.Width, bmp.Height)
            End Using
            For c As Integer = 0 To bmp.Height - 1
                For c1 As Integer = 0 To bmp.Width - 1
                    Dim farbe As Color
                    farbe = bmp.GetPixel(c1, c)
                    If farbe = info(aktuelles_fenster).fe_transparente_farbe Then
                        ' Exit For leaves only the inner loop, so each row stops at its first
                        ' match and later rows overwrite it. With matches at (2,0) and (1,1), the
                        ' result is x1=1, y1=1.
                        x1 = c1 : y1 = c : Exit For
                    End If
                Next
            Next
        Else
            bmp = New Bitmap(bilder(info(aktuelles_fenster).fe_bild))
        End If
        bmp.Save(tempfile, ImageFormat.Bmp)
        bmp.Dispose()
        ' The preview is loaded through a MemoryStream so tempfile is not held open and stays
        ' readable by the depth buttons.
        Dim datenstrom As New FileStream(tempfile, FileMode.Open)
        Dim speicher As New MemoryStream()
        datenstrom.CopyTo(speicher)
        speicher.Position = 0
        vorschau.Image = Image.FromStream(speicher)
        datenstrom.Close()

    End Sub

End Class
