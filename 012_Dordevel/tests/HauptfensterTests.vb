Imports Microsoft.Win32

<Collection("Cydanor")>
Public Class HauptfensterTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()
    ''' <summary>
    ''' Files of these tests go into the folder of tempfile, where neues_bildfenster writes its
    ''' picture.
    ''' </summary>
    Private ReadOnly ordner As String = IO.Path.GetDirectoryName(tempfile)

    <Fact>
    Public Sub Hauptfenster_oeffnet_ein_Bildfenster_auf_einem_Bild()
        Dim f As Bildfenster = neues_bildfenster(40, 30)
        ' The picture window is an MDI child of the shared main window.
        Assert.Same(hf, f.MdiParent)
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Assert.Equal(New Size(40, 30), b.Size)
        ' schreibe_bild fills with the colour and blacks out the top left quarter. For 40x30 that
        ' is x below 20 and y below 15, so (1,1) is black and (30,20) red.
        Assert.Equal(Color.Black.ToArgb(), b.GetPixel(1, 1).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), b.GetPixel(30, 20).ToArgb())
    End Sub

    <Fact>
    Public Sub Neu_macht_ein_leeres_Bild_in_Groesse_und_Farbe()
        bei_dialog(Of neuesbild)(Sub(d)
                                     ' Unit Pixel makes 50 and 20 the size in pixels; (25,10) then
                                     ' shows the chosen background.
                                     d.einheiten.Text = "Pixel"
                                     d.breite.Text = "50"
                                     d.hoehe.Text = "20"
                                     d.bildfarbe.BackColor = Color.Blue
                                     d.OK.PerformClick()
                                 End Sub)
        hf.neues_bild.PerformClick()
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Assert.Equal(New Size(50, 20), b.Size)
        Assert.Equal(Color.Blue.ToArgb(), b.GetPixel(25, 10).ToArgb())
    End Sub

    <Fact>
    Public Sub Oeffnen_Speichern_als_pcz_und_jpg_und_wieder_oeffnen()
        Dim quelle As String = IO.Path.Combine(ordner, "quelle.bmp")
        schreibe_bild(quelle, 40, 30, Color.Green)
        hf.oeffne_bild(quelle)
        Dim nr As Integer = aktuelles_fenster
        ' Opening records the path on the window and in lastfiles.
        Assert.Equal(quelle, info(nr).fe_file)
        Assert.Equal(Color.Green.ToArgb(), bilder(info(nr).fe_bild).GetPixel(30, 20).ToArgb())
        Assert.Contains(quelle, lastfiles)

        Dim pcz As String = IO.Path.Combine(ordner, "arbeit.pcz")
        hf.speichere_bild(nr, pcz)
        ' Another program reading the file at the same time does not keep it from opening.
        Dim meldungen As Timer = meldungen_beantworten()
        Using offen As New IO.FileStream(pcz, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
            hf.oeffne_bild(pcz)
        End Using
        meldungen.Dispose()
        Assert.Equal(0, meldungen.Tag)
        Assert.NotEqual(nr, aktuelles_fenster)
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Assert.Equal(New Size(40, 30), b.Size)
        Assert.Equal(Color.Green.ToArgb(), b.GetPixel(30, 20).ToArgb())

        Dim jpg As String = IO.Path.Combine(ordner, "bild.jpg")
        ' Saving as jpg asks for a quality first, so that dialog is armed before speichere_bild.
        bei_dialog(Of jpeg_quality)(Sub(d) d.ok.PerformClick())
        hf.speichere_bild(nr, jpg)
        ' Disposed at once, so the file is not held when the program opens it next.
        Using geladen As New Bitmap(jpg)
            Assert.Equal(New Size(40, 30), geladen.Size)
        End Using
        hf.oeffne_bild(jpg)
        ' JPEG is lossy, so only a strong green channel is checked, not the exact colour.
        Assert.True(bilder(info(aktuelles_fenster).fe_bild).GetPixel(30, 20).G > 100)
    End Sub

    <Fact>
    Public Sub Rueckgaengig_und_Wiederholen_stellen_das_Bild_wieder_her()
        neues_bildfenster(30, 30)
        Dim nr As Integer = aktuelles_fenster
        ' The state before the yellow fill (0) and after it (1) are handed to rette_fenster; undo
        ' is then expected to bring back the red, and redo the yellow.
        rette_fenster(nr, 0)
        Using g As Graphics = Graphics.FromImage(bilder(info(nr).fe_bild))
            g.Clear(Color.Yellow)
        End Using
        rette_fenster(nr, 1)
        hf.undo.PerformClick()
        ' (25,25) is outside the black quarter, so it was red before the fill.
        Assert.Equal(Color.Red.ToArgb(), bilder(info(nr).fe_bild).GetPixel(25, 25).ToArgb())
        Assert.True(hf.redo.Enabled)
        hf.redo.PerformClick()
        Assert.Equal(Color.Yellow.ToArgb(), bilder(info(nr).fe_bild).GetPixel(25, 25).ToArgb())
    End Sub

    <Fact>
    Public Sub Zuschneiden_auf_die_Auswahl()
        neues_bildfenster(40, 30)
        rette_fenster(aktuelles_fenster, 0)
        ' A selection, and the crop command enabled, as the selection tool leaves them.
        info(aktuelles_fenster).fe_auswahl = New Rectangle(10, 5, 20, 10)
        hf.ZuschneidenToolStripMenuItem.Enabled = True
        hf.ZuschneidenToolStripMenuItem.PerformClick()
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        ' The 20x10 crop starts at (10,5). Its (2,2) is the old (12,7) in the black quarter, and
        ' its (15,8) is the old (25,13), which is red.
        Assert.Equal(New Size(20, 10), b.Size)
        Assert.Equal(Color.Black.ToArgb(), b.GetPixel(2, 2).ToArgb())
        Assert.Equal(Color.Red.ToArgb(), b.GetPixel(15, 8).ToArgb())
    End Sub

    <Fact>
    Public Sub Ungueltige_gespeicherte_Nummer_laesst_Speichern_unter_gesperrt()
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\CYDANOR")
        ' Written before a second main window is shown, so that window's Load finds it; the test
        ' expects it to leave the program unregistered.
        key.SetValue("seriennummer", "1-2-3-4-5-6-7-8-9")
        key.Close()
        Using zweites As New Hauptfenster()
            zweites.Show()
            Assert.False(registriert)
            Assert.True(zweites.RegistrierungToolStripMenuItem.Enabled)
        End Using
        neues_bildfenster(10, 10)
        ' registriert is no member of either window, so the shared window also acts on the result
        ' of the second one and keeps Speichern unter off.
        Assert.False(hf.SpeichernUnterToolStripMenuItem.Enabled)
        ' Removed so that later starts do not read the value.
        Registry.CurrentUser.DeleteSubKeyTree("Software\CYDANOR")
    End Sub

    <Fact>
    Public Sub Diashow_Uebergabedatei_oeffnet_das_Bild_in_einem_Fenster()
        Dim bild As String = IO.Path.Combine(ordner, "dia.bmp")
        schreibe_bild(bild, 12, 8, Color.White)
        Dim vorher As Integer = hf.MdiChildren.Length
        ' The program takes over a picture whose path is written into this file, and the file
        ' disappears once it has; DoEvents lets the main window's messages run while the test
        ' waits up to 10 seconds.
        Dim übergabe As String = tempfolder & "\uebernahmebildpfad.txt"
        IO.File.WriteAllText(übergabe, bild)
        Dim ende As Date = Now.AddSeconds(10)
        Do While IO.File.Exists(übergabe) And Now < ende
            Application.DoEvents()
        Loop
        Assert.False(IO.File.Exists(übergabe))
        Assert.Equal(vorher + 1, hf.MdiChildren.Length)
        Assert.Equal(bild, info(aktuelles_fenster).fe_file)
    End Sub
End Class
