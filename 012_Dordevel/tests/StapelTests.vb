' The batch tools on a small folder, opened from the main window's Extras menu.
<Collection("Cydanor")>
Public Class StapelTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()
    ''' <summary>
    ''' These initializers run for every test instance, so each test starts with empty d12_quelle
    ''' and d12_ziel folders in the temp directory.
    ''' </summary>
    Private ReadOnly quelle As String = ordner("quelle")
    Private ReadOnly ziel As String = ordner("ziel")

    Private Shared Function ordner(ByVal name As String) As String
        Dim pfad As String = IO.Path.Combine(IO.Path.GetTempPath(), "d12_" & name)
        ' Removes a leftover folder and its contents from an earlier run before creating it anew.
        If IO.Directory.Exists(pfad) Then IO.Directory.Delete(pfad, True)
        IO.Directory.CreateDirectory(pfad)
        Return pfad
    End Function

    <Fact>
    Public Sub Betiteler_schreibt_den_Titel_ins_Bild_im_Zielordner()
        schreibe_bild(IO.Path.Combine(quelle, "a.bmp"), 60, 40, Color.Red)
        ' The dialog action is set up before the menu click below, since that click is what shows
        ' the dialog.
        bei_dialog(Of betiteler)(Sub(d)
                                     d.quellordner.Text = quelle : d.zielordner.Text = ziel
                                     d.titel.Text = "XXXX"
                                     d.fonts.SelectedIndex = 0
                                     d.Unten.Checked = True
                                     d.ok.Enabled = True
                                     d.ok.PerformClick()
                                 End Sub)
        hf.BetitelerToolStripMenuItem.PerformClick()
        Using b As New Bitmap(IO.Path.Combine(ziel, "a.bmp"))
            Dim weiss As Integer = 0
            For x As Integer = 0 To 59
                ' Rows 20 to 39 are the lower half of the 40-pixel-high picture, where Unten
                ' places the title. The red source has no white, so any white pixel comes from the
                ' title.
                For y As Integer = 20 To 39
                    If b.GetPixel(x, y).ToArgb() = Color.White.ToArgb() Then weiss += 1
                Next
            Next
            Assert.True(weiss > 0)
        End Using
    End Sub

    <Fact>
    Public Sub Umwandeln_startet_nicht_unregistriert()
        ' The disabled start button is expected only while registriert is False, so that
        ' precondition is checked first.
        Assert.False(registriert)
        bei_dialog(Of umwandeln)(Sub(d)
                                     Assert.False(d.start.Enabled)
                                     d.Close()
                                 End Sub)
        hf.UmwandelnToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub Webmaker_schreibt_verkleinertes_JPEG_und_Seite()
        schreibe_bild(IO.Path.Combine(quelle, "foto.bmp"), 80, 40, Color.Red)
        bei_dialog(Of webmaker)(Sub(d)
                                    ' The 80 x 40 source is shrunk to 40 x 20, which keeps its 2:1
                                    ' shape. The output is expected as foto.jpg plus foto.html
                                    ' containing an img tag.
                                    d.ListView1.Items.Add(IO.Path.Combine(quelle, "foto.bmp")).Checked = True
                                    d.zielordner.Text = ziel
                                    d.breite.Text = "40"
                                    d.höhe.Text = "20"
                                    d.start.PerformClick()
                                    d.Close()
                                End Sub)
        hf.WebmakerToolStripMenuItem.PerformClick()
        Using b As New Bitmap(IO.Path.Combine(ziel, "foto.jpg"))
            Assert.Equal(New Size(40, 20), b.Size)
        End Using
        Assert.Contains("<img src='", IO.File.ReadAllText(IO.Path.Combine(ziel, "foto.html")))
    End Sub

    <Fact>
    Public Sub Stapelzoomer_startet_nicht_unregistriert()
        bei_dialog(Of stapelzoomer)(Sub(d)
                                        ' As with Umwandeln, start must be disabled, and the
                                        ' action closes the dialog itself.
                                        Assert.False(d.start.Enabled)
                                        d.Close()
                                    End Sub)
        hf.StapelzoomerToolStripMenuItem.PerformClick()
    End Sub
End Class
