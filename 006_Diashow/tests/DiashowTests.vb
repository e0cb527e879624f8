Imports System.IO
Imports System.Windows.Forms

Public Class DiashowTests
    ''' <summary>
    ''' Each test runs on a new instance, so every test gets its own folder under the temp
    ''' directory; the folder only comes into being when Bild first writes into it.
    ''' </summary>
    Private ordner As String = Path.Combine(Path.GetTempPath(), "diashow_" & Guid.NewGuid().ToString("N"))

    ' A w x h picture, left half blue, right half red.
    Private Function Bild(name As String, w As Integer, h As Integer, format As Imaging.ImageFormat) As String
        Dim p As String = Path.Combine(ordner, name)
        ' Creating the parent of the file rather than ordner itself also makes subfolders named in
        ' the file name, such as "unter" for unter/b.tif.
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        Using b As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.Red)
                ' Integer halving: for w = 40, columns 0 to 19 are blue and 20 to 39 stay red,
                ' which lets the rotation tests see where the left side went.
                g.FillRectangle(Brushes.Blue, 0, 0, w \ 2, h)
            End Using
            ' The format argument decides the encoding, not the extension in the name.
            b.Save(p, format)
        End Using
        Return p
    End Function

    ' Answers the next modal dialog with the given action on its form.
    Private Sub Antworte(aktion As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread, so it still fires while a modal dialog
        ' runs its own message loop and blocks the call that opened it.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms
                                   ' The timer stops before acting, so one call answers exactly
                                   ' one dialog; the show's own form is skipped, and the first
                                   ' other visible form is taken as the dialog.
                                   If d.Visible And Not TypeOf d Is Global.Diashow.diashow Then t.Stop() : aktion(d) : Exit For
                               Next
                           End Sub
        t.Start()
    End Sub

    ' Starts the show the way the program does: its default instance, the folder dialog on
    ' Shown, answered with OK.
    Private Function Starte() As Global.Diashow.diashow
        Dim f = Global.Diashow.My.MyProject.Forms.diashow
        ' Presetting the path makes OK in the folder dialog choose the test folder.
        f.FolderBrowserDialog1.SelectedPath = ordner
        ' Armed before Show, so the answer is already waiting when the dialog appears.
        Antworte(Sub(d) d.AcceptButton.PerformClick())
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Pumps messages every 20 ms until the condition holds, letting the form's timer and events
    ''' run on the test thread; after 10 seconds it simply returns, leaving the following assert to
    ''' report the failure.
    ''' </summary>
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
        ' The backslash becomes the platform separator, so on Mono the picture really lands in the
        ' subfolder "unter" and comes after a.jpeg.
        Dim tif As String = Bild("unter\b.tif".Replace("\", Path.DirectorySeparatorChar), 30, 20, Imaging.ImageFormat.Tiff)
        Dim f = Starte()
        ' The title names the full path of the picture shown, here the first one.
        Assert.Equal("Diashow (" & gross & ")", f.Text)
        Assert.Equal(f.ClientRectangle.Width, f.PictureBox1.Width)
        ' The 3000x1000 picture is fitted to the client width with its 3:1 ratio kept; a width of
        ' 600, for example, gives a height of 200.
        Assert.Equal(f.PictureBox1.Width \ 3, f.PictureBox1.Height)
        ' Once the folder is chosen, the show runs on its own.
        Assert.True(f.fototimer.Enabled)
        ' Waits for the show's timer to advance to the second picture.
        Warte(Function() f.Text.Contains(tif))
        Assert.Equal("Diashow (" & tif & ")", f.Text)
        ' A picture smaller than the window keeps its own size of 30x20 instead of being enlarged.
        Assert.Equal(New Size(30, 20), f.PictureBox1.Size)
        f.Close()
    End Sub

    <Fact>
    Public Sub Loeschen_nach_Rueckfrage()
        Dim p As String = Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        Dim f = Starte()
        ' Armed before the click, this accepts the confirmation asked before the file is removed.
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
                         ' Puts the target path into the save dialog's empty combo box before
                         ' accepting.
                         If TypeOf c Is ComboBox And c.Text = "" Then c.Text = ziel
                     Next
                     d.AcceptButton.PerformClick()
                 End Sub)
        f.save_under.PerformClick()
        ' The saved copy must match the original byte for byte.
        Assert.Equal(File.ReadAllBytes(p), File.ReadAllBytes(ziel))
        f.Close()
    End Sub

    <Fact>
    Public Sub Rechts_drehen_schreibt_jpeg_neu()
        Dim p As String = Bild("a.jpeg", 40, 20, Imaging.ImageFormat.Jpeg)
        Dim f = Starte()
        f.rechtsherum.PerformClick()
        ' Reading the bytes first keeps the Bitmap from holding the file open.
        Using b As New Bitmap(New MemoryStream(File.ReadAllBytes(p)))
            ' A right turn of the 40x20 picture gives 20x40 with the blue left half on top, so
            ' (10, 5) must be blue; the tolerance allows for JPEG loss.
            Assert.Equal(New Size(20, 40), b.Size)
            Assert.True(b.GetPixel(10, 5).B > 200)
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub Drehen_nach_einem_letzten_Bild_das_nicht_laedt()
        Dim p As String = Bild("a.png", 40, 20, Imaging.ImageFormat.Png)
        ' In a subfolder, so that it comes after a.png.
        Directory.CreateDirectory(Path.Combine(ordner, "unter"))
        ' A text file with a .jpg name cannot be loaded as a picture.
        File.WriteAllText(Path.Combine(ordner, "unter", "b.jpg"), "kein Bild")
        Dim f = Starte()
        f.anfang.PerformClick()
        ' Weiter from a.png meets only b.jpg, which fails to load, so the title still names a.png.
        f.nächster.PerformClick()
        Assert.Equal("Diashow (" & p & ")", f.Text)
        f.rechtsherum.PerformClick()
        Using b As New Bitmap(New MemoryStream(File.ReadAllBytes(p)))
            ' The rotation still applies to a.png, now 20x40.
            Assert.Equal(New Size(20, 40), b.Size)
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub Links_drehen_schreibt_pcz_mit_Kopf_neu()
        Dim bmp As String = Bild("x.bmp", 40, 20, Imaging.ImageFormat.Bmp)
        Dim p As String = Path.Combine(ordner, "a.pcz")
        ' kopf(63) holds 64 bytes, the header, all zero except the single 50.0 written next at
        ' offset 0.
        Dim kopf(63) As Byte
        BitConverter.GetBytes(50.0F).CopyTo(kopf, 0)
        ' The .pcz file is this header followed directly by the BMP data.
        File.WriteAllBytes(p, kopf.Concat(File.ReadAllBytes(bmp)).ToArray())
        ' Removes the BMP so the .pcz is the only picture in the folder.
        File.Delete(bmp)
        Dim f = Starte()
        f.linksherum.PerformClick()
        Dim neu As Byte() = File.ReadAllBytes(p)
        ' The value at offset 0 must survive the rewrite, while the singles at offsets 24 and 28
        ' must hold the new width 20 and height 40.
        Assert.Equal(50.0F, BitConverter.ToSingle(neu, 0))
        Assert.Equal(20.0F, BitConverter.ToSingle(neu, 24))
        Assert.Equal(40.0F, BitConverter.ToSingle(neu, 28))
        ' The picture is read past the 64-byte header.
        Using b As New Bitmap(New MemoryStream(neu, 64, neu.Length - 64))
            Assert.Equal(New Size(20, 40), b.Size)
            ' Turning left moves the blue left half of the 40x20 picture to the bottom of the
            ' 20x40 result, so (10, 35) is exactly blue in the lossless BMP.
            Assert.Equal(Color.Blue.ToArgb(), b.GetPixel(10, 35).ToArgb())
        End Using
        f.Close()
    End Sub

    <Fact>
    Public Sub Weiter_zurueck_und_zum_Anfang()
        Dim a As String = Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        File.WriteAllText(Path.Combine(ordner, "b.txt"), "kein Bild")
        Dim c As String = Bild("c.png", 30, 20, Imaging.ImageFormat.Png)
        Dim f = Starte()
        ' b.txt is no picture, so Weiter goes from a.png straight to c.png.
        f.nächster.PerformClick()
        Assert.Equal("Diashow (" & c & ")", f.Text)
        ' Stepping by hand stops the running show.
        Assert.False(f.fototimer.Enabled)
        f.before.PerformClick()
        Assert.Equal("Diashow (" & a & ")", f.Text)
        f.nächster.PerformClick()
        f.anfang.PerformClick()
        Assert.Equal("Diashow (" & a & ")", f.Text)
        ' On the first picture the before button is disabled.
        Assert.False(f.before.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub Stopp_und_Start()
        Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        Dim f = Starte()
        ' stopp and los alternate: stopping enables los, and starting disables it again.
        f.stopp.PerformClick()
        Assert.False(f.fototimer.Enabled)
        Assert.True(f.los.Enabled)
        f.los.PerformClick()
        Assert.True(f.fototimer.Enabled)
        Assert.False(f.los.Enabled)
        f.Close()
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Am_Ende_haelt_die_Show_nur_ohne_Schleife(schleife As Boolean)
        Dim a As String = Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        Bild("b.png", 30, 20, Imaging.ImageFormat.Png)
        Dim f = Starte()
        If schleife Then f.schleife.PerformClick()
        ' A 100 ms interval lets the show reach the end quickly.
        f.fototimer.Interval = 100
        ' Waits until the progress bar reads 1, then until the title names a.png again.
        Warte(Function() f.ToolStripProgressBar1.Value = 1)
        Warte(Function() f.Text.Contains(a))
        ' After the end, the timer still runs only when the loop is on.
        Assert.Equal(schleife, f.fototimer.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub Geschwindigkeit_und_Fensterplatz_bleiben_erhalten()
        Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        Dim f = Starte()
        Antworte(Sub(d)
                     Dim g = DirectCast(d, Global.Diashow.geschwingkeit_einstellen)
                     g.TextBox1.Text = "3"
                     g.ok.PerformClick()
                 End Sub)
        f.geschwindigkeit.PerformClick()
        ' The speed given in seconds is kept in milliseconds: 3 gives 3000.
        Assert.Equal(3000, f.fototimer.Interval)
        f.Left = 40
        f.Close()
        ' Overwriting the shared pause means the 3000 expected below cannot come from this value.
        Global.Diashow.allgemein.pause = 2000
        Dim f2 = Starte()
        Assert.Equal(3000, f2.fototimer.Interval)
        ' The window position is restored as well.
        Assert.Equal(40, f2.Left)
        ' 0 seconds gives the shortest pause, half a second.
        Antworte(Sub(d)
                     Dim g = DirectCast(d, Global.Diashow.geschwingkeit_einstellen)
                     g.TextBox1.Text = "0"
                     g.ok.PerformClick()
                 End Sub)
        f2.geschwindigkeit.PerformClick()
        Assert.Equal(500, f2.fototimer.Interval)
        f2.Close()
    End Sub

    <Fact>
    Public Sub Anderen_Ordner_oeffnen()
        Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        Dim f = Starte()
        ' Later Bild calls write into a new sibling folder, which then holds only b.png.
        ordner &= "_2"
        Dim b As String = Bild("b.png", 30, 20, Imaging.ImageFormat.Png)
        Antworte(Sub(d)
                     ' Sets the new folder while the dialog is open, then confirms it.
                     f.FolderBrowserDialog1.SelectedPath = ordner
                     d.AcceptButton.PerformClick()
                 End Sub)
        f.öffnen.PerformClick()
        Assert.Equal("Diashow (" & b & ")", f.Text)
        f.Close()
    End Sub

    ' Chooses the folder in the folder dialog, then clicks the button with that result in the
    ' message box that follows, and after Yes OK in the message that the folder alone gives.
    Private Sub Ordner_mit_Antwort(f As Global.Diashow.diashow, pfad As String, antwort As String)
        ' Each answer arms the answer to the next dialog before clicking, because that click opens
        ' the next modal dialog and blocks until it closes.
        Antworte(Sub(d)
                     f.FolderBrowserDialog1.SelectedPath = pfad
                     Antworte(Sub(m)
                                  If antwort = "Yes" Then Antworte(Sub(m2) m2.Controls.OfType(Of Button)().First().PerformClick())
                                  ' The "&" of a mnemonic is removed before matching the button
                                  ' text; First throws if no button has that text.
                                  m.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = antwort).PerformClick()
                              End Sub)
                     d.AcceptButton.PerformClick()
                 End Sub)
        f.öffnen.PerformClick()
    End Sub

    <Fact>
    Public Sub Leerer_Ordner_mit_Nein_und_mit_Ja()
        Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        Bild("b.png", 30, 20, Imaging.ImageFormat.Png)
        Bild("c.png", 30, 20, Imaging.ImageFormat.Png)
        Dim f = Starte()
        Dim leer As String = Path.Combine(ordner, "leer")
        Directory.CreateDirectory(leer)
        ' No: the list is one empty entry, and Weiter finds nothing after it.
        Ordner_mit_Antwort(f, leer, "No")
        f.nächster.PerformClick()
        Assert.False(f.nächster.Enabled)
        ' Yes: the folder alone is empty as well, which is reported, and the show stays open.
        Ordner_mit_Antwort(f, leer, "Yes")
        f.nächster.PerformClick()
        Assert.True(f.Visible)
        f.Close()
    End Sub

    <Fact>
    Public Sub Uebergabe_an_Cydanor()
        Dim p As String = Bild("a.png", 30, 20, Imaging.ImageFormat.Png)
        Dim ini As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini"
        Directory.CreateDirectory(ini & "\temp_malebenen")
        Dim f = Starte()
        Dim gelesen As String = Nothing
        ' A second thread watches for the exchange file, since the click runs on the test thread.
        Dim leser As New Threading.Thread(Sub()
                                              Dim datei As String = ini & "\uebernahmebildpfad.txt"
                                              Do Until File.Exists(datei) : Threading.Thread.Sleep(20) : Loop
                                              ' The extra 100 ms gives the writer time to finish
                                              ' before the text is read.
                                              Threading.Thread.Sleep(100)
                                              gelesen = File.ReadAllText(datei).Trim()
                                              ' Deleting the file leaves no exchange file behind
                                              ' for a later run.
                                              File.Delete(datei)
                                          End Sub)
        leser.Start()
        f.übernehmen.PerformClick()
        ' The file must hold the full path of the picture shown.
        Assert.Equal(p, gelesen)
        f.Close()
        Directory.Delete(ini & "\temp_malebenen")
    End Sub
End Class
