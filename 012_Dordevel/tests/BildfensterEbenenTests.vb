' The picture window where it meets the dialogs and the layers: the view after a dialog, the text
' of bildtext, the layer text from the keyboard, the lasso on a layer, cutting out, Freisteller.
<Collection("Cydanor")>
Public Class BildfensterEbenenTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()

    Private Shared Function zähle(ByVal b As Bitmap, ByVal farbe As Color) As Integer
        Dim n As Integer = 0
        For x As Integer = 0 To b.Width - 1
            For y As Integer = 0 To b.Height - 1
                If b.GetPixel(x, y).ToArgb = farbe.ToArgb Then n += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>
    ''' Types at the keyboard (X key events through xdotool), to whatever has the focus.
    ''' </summary>
    Private Shared Sub tasten(ByVal text As String)
        Process.Start(New ProcessStartInfo("xdotool", "type " & text) With {.UseShellExecute = False}).WaitForExit()
        Dim ende As Date = Now.AddSeconds(1)
        Do While Now < ende
            Application.DoEvents()
        Loop
    End Sub

    <Fact>
    Public Sub Ansicht_zeigt_das_Bild_nach_dem_Dialog()
        hf.malgruppe.Visible = False
        Dim pfad As String = IO.Path.Combine(IO.Path.GetTempPath, "hkg.bmp")
        schreibe_bild(pfad, 20, 20, Color.Gray)
        hf.oeffne_bild(pfad)
        Dim f As Bildfenster = fensterobjekt(aktuelles_fenster)
        f.Focus()
        ' Twice: the second time is a new dialog; after each the view and Speichern follow.
        For Each wert As String In New String() {"50", "-30"}
            Dim alt As Integer = bilder(info(aktuelles_fenster).fe_bild).GetPixel(15, 15).ToArgb
            bei_dialog(Of hkg_form)(Sub(d)
                                        d.helligkeit_wert.Text = wert
                                        ereignis(d.helligkeit, "MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                                        d.ok.PerformClick()
                                    End Sub)
            hf.HKG.PerformClick()
            Application.DoEvents()
            Dim neu As Color = bilder(info(aktuelles_fenster).fe_bild).GetPixel(15, 15)
            Assert.NotEqual(alt, neu.ToArgb)
            Assert.Equal(neu.ToArgb, CType(f.inhalt.Image, Bitmap).GetPixel(15, 15).ToArgb)
            Assert.True(hf.speichern.Enabled)
        Next
        IO.File.Delete(pfad)
    End Sub

    ''' <summary>
    ''' "schließen" drops bildtext's text; a click in the picture writes it there and ends bildtext.
    ''' </summary>
    <Fact>
    Public Sub Bildtext_kommt_mit_dem_Klick_ins_Bild()
        Dim f As Bildfenster = fenster(120, 60, False)
        For Each schließen As Boolean In New Boolean() {True, False}
            hf.BildtextToolStripMenuItem.PerformClick()
            Application.DoEvents()
            Dim d As bildtext = Dordevel.My.MyProject.Forms.bildtext
            d.bildtext_eingabe.ForeColor = Color.Blue
            d.bildtext_eingabe.Text = "WW"
            If schließen Then d.cancel.PerformClick()
            maus(f, "MouseDown", 10, 10)
            Assert.False(d.Visible)
            Assert.Equal(schließen, zähle(bilder(info(aktuelles_fenster).fe_bild), Color.Blue) = 0)
        Next
        Assert.True(info(aktuelles_fenster).fe_geändert)
    End Sub

    ''' <summary>
    ''' Keys typed at the keyboard reach the layer text, also when the mouse left the picture after
    ''' the click and came back.
    ''' </summary>
    <Fact>
    Public Sub Ebenentext_kommt_von_der_Tastatur()
        Dim f As Bildfenster = fenster(60, 40, True)
        hf.neueebene.PerformClick()
        hf.textgroessen.Text = ""
        hf.textart_farbe.BackColor = Color.Lime
        hf.textangabe.Checked = True
        ereignis(f.inhalt, "MouseEnter", EventArgs.Empty)
        maus(f, "MouseDown", 5, 5)
        ereignis(f.inhalt, "MouseLeave", EventArgs.Empty)
        ereignis(f.inhalt, "MouseEnter", EventArgs.Empty)
        tasten("WW")
        maus(f, "MouseDown", 50, 35)
        hf.textangabe.Checked = False
        Dim b As Bitmap = ebenen(f.malebene()).bild
        Dim farbig As Integer = 0
        For x As Integer = 5 To 40
            For y As Integer = 5 To 25
                If b.GetPixel(x, y).A > 0 Then farbig += 1
            Next
        Next
        Assert.True(farbig > 20)
    End Sub

    <Fact>
    Public Sub Lasso_auf_der_Ebene_und_Ebene_leeren()
        Dim f As Bildfenster = fenster(60, 40, True)
        hf.neueebene.PerformClick()
        hf.linienfarbe.BackColor = Color.Lime
        hf.gefülltes_rechteck.Checked = True
        ziehen(f, New Point(0, 0), New Point(59, 39))
        hf.gefülltes_rechteck.Checked = False
        hf.lasso.Checked = True
        Dim weg As New List(Of Point)
        For k As Integer = 10 To 40 : weg.Add(New Point(k, 10)) : Next
        For k As Integer = 10 To 30 : weg.Add(New Point(40, k)) : Next
        For k As Integer = 40 To 10 Step -1 : weg.Add(New Point(k, 30)) : Next
        For k As Integer = 30 To 10 Step -1 : weg.Add(New Point(10, k)) : Next
        ziehen(f, weg.ToArray)
        hf.lasso.Checked = False
        Dim eb As Integer = f.malebene()
        Assert.True(ebenen(eb).lassodatenzähler > 2)
        hf.ebene_löschen.PerformClick()
        Assert.Equal(0, ebenen(eb).bild.GetPixel(25, 20).A)
        Assert.Equal(Color.Lime.ToArgb, ebenen(eb).bild.GetPixel(5, 5).ToArgb)
    End Sub

    ''' <summary>
    ''' Cut with "Bearbeitungsstatus": the copy holds the layer, which turns transparent in the
    ''' selection, and the base picture takes its background colour there.
    ''' </summary>
    <Fact>
    Public Sub Ausschnitt_ausschneiden_leert_die_Auswahl()
        Dim f As Bildfenster = fenster(60, 40, False)
        hf.auswahltool.Checked = True
        ziehen(f, New Point(10, 10), New Point(30, 30))
        hf.auswahltool.Checked = False
        hf.MalmodusToolStripMenuItem.PerformClick()
        hf.neueebene.PerformClick()
        hf.linienfarbe.BackColor = Color.Lime
        hf.gefülltes_rechteck.Checked = True
        ziehen(f, New Point(0, 0), New Point(59, 39))
        hf.gefülltes_rechteck.Checked = False
        hf.auswählen.Checked = True
        ziehen(f, New Point(10, 10), New Point(30, 30))
        hf.auswählen.Checked = False
        bei_dialog(Of bildauswahl)(Sub(d) d.bearbeitung_button.PerformClick())
        hf.ausschnitt_ausschneiden.PerformClick()
        Assert.Equal(Color.Lime.ToArgb, zwischenausschnitt.GetPixel(10, 10).ToArgb)
        Dim eb As Integer = f.malebene()
        Assert.Equal(0, ebenen(eb).bild.GetPixel(20, 20).A)
        Assert.Equal(Color.Lime.ToArgb, ebenen(eb).bild.GetPixel(5, 5).ToArgb)
        Assert.Equal(Color.White.ToArgb, bilder(info(aktuelles_fenster).fe_bild).GetPixel(20, 20).ToArgb)
    End Sub

    <Fact>
    Public Sub Freisteller_gibt_den_Ausschnitt_durchsichtig_zurueck()
        neues_bildfenster(60, 40)
        Dim nr As Integer = aktuelles_fenster
        ' The program starts its helpers from its own folder, in a test the test host's.
        Dim exe As String = IO.Path.Combine(Application.StartupPath, "Freisteller.exe")
        IO.File.Copy(IO.Path.Combine(Environment.CurrentDirectory, "../../../../../bin/Freisteller.exe"), exe, True)
        ' In Freisteller's window, at a set size: pick the red, mark it, "Freistellen", save
        ' (Yes: back to Cydanor) and end.
        Dim klicker As New Threading.Thread(Sub()
                                                Dim x As Process = Process.Start(New ProcessStartInfo("xdotool", "search --sync --name ""^Freistellen$"" sleep 1 windowsize %1 1197 881 sleep 1 mousemove --window %1 26 824 click 1 sleep 0.5 mousemove --window %1 45 62 click 1 sleep 1 mousemove --window %1 178 640 click 1 sleep 2 mousemove --window %1 1050 702 click 1 sleep 1 mousemove --window %1 102 16 click 1 search --sync --name ""^Speichern oder"" mousemove --window %1 81 51 click 1 sleep 2 search --name ""^Freistellen$"" mousemove --window %1 18 16 click 1") With {.UseShellExecute = False})
                                                x.WaitForExit(60000)
                                            End Sub)
        klicker.Start()
        Try
            hf.ObjekteImBildFreistellen.PerformClick()
            Dim ende As Date = Now.AddSeconds(60)
            Do While klicker.IsAlive And Now < ende
                Application.DoEvents()
            Loop
            Application.DoEvents()
        Finally
            IO.File.Delete(exe)
        End Try
        Dim b As Bitmap = bilder(info(nr).fe_bild)
        Assert.Equal(0, b.GetPixel(45, 30).A)
        Assert.Equal(Color.Black.ToArgb, b.GetPixel(5, 5).ToArgb)
    End Sub
End Class
