''' <summary>
''' Lets the user pick a colour in the image stored at allgemeines.tempgif and saves that image to
''' allgemeines.aktfilename, either with the colour made transparent or unchanged. Load reads the
''' temp file into bi, Shown displays it, and each click on the picture replaces the displayed image
''' with a transparent copy. speichern writes either the displayed image or bi, marks the current
''' window's info as saved, then closes. FormClosing frees the images and cursor and deletes the
''' temp file.
''' </summary>
Public Class transparenz
    Dim farbe As Color
    Dim bi As Image
    Dim pipette As Cursor
    Private Sub transparenz_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim altbild As Image = PictureBox1.Image
        PictureBox1.Image = Nothing
        ' bi is disposed separately below, so only a derived transparent copy is disposed here.
        If altbild IsNot Nothing AndAlso altbild IsNot bi Then altbild.Dispose()
        Cursor = Cursors.Default
        If pipette IsNot Nothing Then pipette.Dispose()
        pipette = Nothing
        ' bi must be disposed before the delete because Image.FromFile keeps the file open until
        ' the image is disposed.
        bi.Dispose()
        bi = Nothing
        System.IO.File.Delete(allgemeines.tempgif)
    End Sub
    Private Sub transparenz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        farbe = Color.FromKnownColor(CType(16777215, KnownColor))
        bi = Image.FromFile(allgemeines.tempgif)
    End Sub
    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Dim b As New Bitmap(PictureBox1.Image)
        farbe = b.GetPixel(e.X, e.Y)
        Label1.BackColor = farbe
        b.Dispose()
        Dim altbild As Image = PictureBox1.Image
        ' The currently displayed image is passed, not bi, so each click works on the previous
        ' result.
        PictureBox1.Image = GifConverter.GetTransparentGif(CType(altbild, Bitmap), farbe)
        ' bi is kept for the "without transparency" save, and an image returned unchanged must not
        ' be disposed.
        If altbild IsNot bi AndAlso altbild IsNot PictureBox1.Image Then altbild.Dispose()
    End Sub
    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        ' The cursor is loaded from an embedded resource only once and reused until the form
        ' closes.
        If pipette Is Nothing Then pipette = New Cursor(Me.GetType, "pipette.cur")
        Cursor = pipette
    End Sub
    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Cursor = Cursors.Default
    End Sub
    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Close()
    End Sub
    Private Sub speicher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles speicher.Click
        speichern(True)
    End Sub
    Private Sub speichern(ByVal transparent As Boolean)
        ' Any value other than "GIF" is saved as PNG.
        If allgemeines.momentane_art = "GIF" Then
            If transparent = True Then
                Dim tempbmp As Bitmap = CType(PictureBox1.Image, Bitmap)
                tempbmp.Save(allgemeines.aktfilename, Imaging.ImageFormat.Gif)
            Else
                bi.Save(allgemeines.aktfilename, Imaging.ImageFormat.Gif)
            End If
            allgemeines.info(allgemeines.aktuelles_fenster).fe_format = FreeImage.FIF.Fif_GIF
        Else
            If transparent = True Then
                Dim tempbmp As Bitmap = CType(PictureBox1.Image, Bitmap)
                tempbmp.Save(allgemeines.aktfilename, Imaging.ImageFormat.Png)
            Else
                bi.Save(allgemeines.aktfilename, Imaging.ImageFormat.Png)
            End If
            allgemeines.info(allgemeines.aktuelles_fenster).fe_format = FreeImage.FIF.Fif_PNG
        End If
        allgemeines.info(allgemeines.aktuelles_fenster).fe_gespeichert = True
        allgemeines.info(allgemeines.aktuelles_fenster).fe_geändert = False
        Close()
    End Sub
    Private Sub transparenz_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        PictureBox1.Image = bi
    End Sub
    Private Sub ohne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ohne.Click
        speichern(False)
    End Sub
End Class
