''' <summary>
''' Checks the speck cleaner end to end. A 60x40 white BMP with a 2x2 black speck and a 30x20 black
''' block is written to the shared exchange file. The form is shown with both track bars at 3, then
''' Start and OK are clicked. Afterwards the speck must be white in the file and the block still
''' black.
''' </summary>
Public Class PutzerTests
    Private ReadOnly tempfile As String = FileIO.SpecialDirectories.MyDocuments + "\cydanor_ini\ubiubi.tmp"

    <Fact>
    Public Sub Start_entfernt_kleine_Flecken_und_Uebernehmen_schreibt_zurueck()
        Using b As New Bitmap(60, 40)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Black, 10, 10, 2, 2)
                g.FillRectangle(Brushes.Black, 30, 20, 30, 20)
            End Using
            b.Save(tempfile, Imaging.ImageFormat.Bmp)
        End Using

        Dim f As New Putzer.Form1()
        f.Show()
        f.Trackx.Value = 3
        f.Tracky.Value = 3
        f.Start.PerformClick()
        f.OK.PerformClick()

        Using b As New Bitmap(tempfile)
            Assert.Equal(Color.White.ToArgb(), b.GetPixel(10, 10).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), b.GetPixel(45, 30).ToArgb())
        End Using
        IO.File.Delete(tempfile)
    End Sub
End Class
