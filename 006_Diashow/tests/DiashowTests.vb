Imports System.IO
Imports System.Windows.Forms

Public Class DiashowTests
    Private ReadOnly ordner As String = Path.Combine(Path.GetTempPath(), "diashow_" & Guid.NewGuid().ToString("N"))

    ' A w x h picture, left half blue, right half red.
    Private Function Bild(name As String, w As Integer, h As Integer, format As Imaging.ImageFormat) As String
        Dim p As String = Path.Combine(ordner, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        Using b As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.Red)
                g.FillRectangle(Brushes.Blue, 0, 0, w \ 2, h)
            End Using
            b.Save(p, format)
        End Using
        Return p
    End Function

    ' Answers the next modal dialog with the given action on its form.
    Private Sub Antworte(aktion As Action(Of Form))
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms
                                   If Not TypeOf d Is Global.Diashow.diashow Then t.Stop() : aktion(d) : Exit For
                               Next
                           End Sub
        t.Start()
    End Sub

    ' Starts the show the way the program does: the folder dialog on Shown, answered with OK.
    Private Function Starte() As Global.Diashow.diashow
        Dim f As New Global.Diashow.diashow()
        f.FolderBrowserDialog1.SelectedPath = ordner
        Antworte(Sub(d) d.AcceptButton.PerformClick())
        f.Show()
        Return f
    End Function

    Private Sub Warte(bis As Func(Of Boolean))
        Dim ende As Date = Now.AddSeconds(10)
        Do Until bis() Or Now > ende
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub Ordner_waehlen_zeigt_jedes_Bild_eingepasst_der_Reihe_nach()
        Dim gross As String = Bild("a.jpeg", 3000, 1000, Imaging.ImageFormat.Jpeg)
        Dim tif As String = Bild("unter\b.tif".Replace("\", Path.DirectorySeparatorChar), 30, 20, Imaging.ImageFormat.Tiff)
        Dim f = Starte()
        Assert.Equal("Diashow (" & gross & ")", f.Text)
        Assert.Equal(f.ClientRectangle.Width, f.PictureBox1.Width)
        Assert.Equal(f.PictureBox1.Width \ 3, f.PictureBox1.Height)
        Assert.True(f.fototimer.Enabled)
        Warte(Function() f.Text.Contains(tif))
        Assert.Equal("Diashow (" & tif & ")", f.Text)
        Assert.Equal(New Size(30, 20), f.PictureBox1.Size)
        f.Close()
    End Sub

    <Fact>
    Public Sub Loeschen_nach_Rueckfrage()
        Dim p As String = Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        Dim f = Starte()
        Antworte(Sub(d) d.AcceptButton.PerformClick())
        f.löschen.PerformClick()
        Assert.False(File.Exists(p))
        f.Close()
    End Sub

    <Fact>
    Public Sub Kopie_speichern()
        Dim p As String = Bild("a.gif", 30, 20, Imaging.ImageFormat.Gif)
        Dim ziel As String = Path.Combine(ordner, "kopie.gif")
        Dim f = Starte()
        Antworte(Sub(d)
                     ' Mono's dialog: the empty combo box is the file name.
                     For Each c As Control In d.Controls
                         If TypeOf c Is ComboBox And c.Text = "" Then c.Text = ziel
                     Next
                     d.AcceptButton.PerformClick()
                 End Sub)
        f.save_under.PerformClick()
        Assert.Equal(File.ReadAllBytes(p), File.ReadAllBytes(ziel))
        f.Close()
    End Sub
End Class
