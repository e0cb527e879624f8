' What the main window takes back from its helper programs.
<Collection("Cydanor")>
Public Class HelferprogrammeTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()

    <Fact>
    Public Sub Flaechenberechnung_Rueckgabe_oeffnet_ein_neues_Bild()
        Dim vorher As Integer = hf.MdiChildren.Length
        ' The main window picks up a picture written to Rückgabe_bmp and the file goes away; the
        ' loop lets its messages run for up to 10 seconds until that happens.
        schreibe_bild(Rückgabe_bmp, 14, 9, Color.Green)
        Dim ende As Date = Now.AddSeconds(10)
        Do While IO.File.Exists(Rückgabe_bmp) And Now < ende
            Application.DoEvents()
        Loop
        Assert.Equal(vorher + 1, hf.MdiChildren.Length)
        ' The new window holds the returned 14x9 picture.
        Assert.Equal(New Size(14, 9), bilder(info(aktuelles_fenster).fe_bild).Size)
    End Sub

    <Fact>
    Public Sub Email_ist_unregistriert_gesperrt()
        neues_bildfenster(10, 10)
        ' The e-mail item stays off for a picture while the program is not registered.
        Assert.False(hf.AktuellesBildPerEmailSendenToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub Putzer_saeubert_das_Bild_und_gibt_es_zurueck()
        Dim f As Bildfenster = neues_bildfenster(60, 40)
        Dim nr As Integer = aktuelles_fenster
        Using g As Graphics = Graphics.FromImage(bilder(info(nr).fe_bild))
            g.Clear(Color.White)
            g.FillRectangle(Brushes.Black, 10, 30, 1, 1)
            ' A lone black pixel at (10,30) and a black block from (30,0) to (59,19). The helper
            ' is expected to clear the pixel and keep the block, which is checked at (45,10).
            g.FillRectangle(Brushes.Black, 30, 0, 30, 20)
        End Using
        rette_fenster(nr, 0)
        ' The program starts its helpers from its own folder, in a test the test host's.
        Dim exe As String = IO.Path.Combine(Application.StartupPath, "Putzer.exe")
        ' Copied from five folders above the working directory, overwriting any copy already
        ' there, and deleted again in Finally.
        IO.File.Copy(IO.Path.Combine(Environment.CurrentDirectory, "../../../../../bin/Putzer.exe"), exe, True)
        ' Start, then Übernehmen, clicked in Putzer's window once it shows.
        Dim klicker As New Threading.Thread(Sub()
                                                ' xdotool runs on its own thread and waits for a
                                                ' window titled exactly "Bild reinigen" before it
                                                ' clicks inside it, so the test thread stays free to
                                                ' pump messages.
                                                Dim x As Process = Process.Start(New ProcessStartInfo("xdotool", "search --sync --name ""^Bild reinigen$"" sleep 1 mousemove --window %1 618 635 click 1 sleep 2 mousemove --window %1 600 708 click 1") With {.UseShellExecute = False})
                                                x.WaitForExit(60000)
                                            End Sub)
        klicker.Start()
        Try
            hf.SchwarzweißBildSäubernToolStripMenuItem.PerformClick()
            Dim ende As Date = Now.AddSeconds(60)
            Do While klicker.IsAlive And Now < ende
                Application.DoEvents()
            Loop
            Application.DoEvents()
        Finally
            IO.File.Delete(exe)
        End Try
        Dim b As Bitmap = bilder(info(nr).fe_bild)
        Assert.Equal(Color.White.ToArgb, b.GetPixel(10, 30).ToArgb)
        Assert.Equal(Color.Black.ToArgb, b.GetPixel(45, 10).ToArgb)
        ' Undo being enabled shows that the change was recorded.
        Assert.True(hf.undo.Enabled)
    End Sub
End Class
