' Six places that ended a job under Mono or by a slip, each tried the way a user reaches it.
<Collection("Cydanor")>
Public Class MonoStellenTests
    Private ReadOnly hf As Hauptfenster = hauptfenster_offen()

    ''' <summary>
    ''' Runs a job and fails with what ended it: Mono hands an exception thrown while a window
    ''' handles a message to Application.ThreadException and, with no handler there, quits.
    ''' </summary>
    Private Shared Sub ohne_abbruch(ByVal job As Action)
        Dim fehler As Exception = Nothing
        Dim merken As Threading.ThreadExceptionEventHandler = Sub(s, e) fehler = e.Exception
        AddHandler Application.ThreadException, merken
        Try
            job()
        Finally
            RemoveHandler Application.ThreadException, merken
        End Try
        If fehler IsNot Nothing Then Throw New Exception("Abbruch", fehler)
    End Sub

    ''' <summary>
    ''' Acts on the next visible form whose type has that name (Mono's own dialogs are not public).
    ''' </summary>
    Private Shared Sub bei_fenster(ByVal typname As String, ByVal aktion As Action(Of Form))
        Dim uhr As New Timer With {.Interval = 50}
        AddHandler uhr.Tick, Sub()
                                 Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(g) g.Visible And g.GetType().Name = typname)
                                 If f Is Nothing Then Exit Sub
                                 uhr.Stop()
                                 uhr.Dispose()
                                 aktion(f)
                             End Sub
        uhr.Start()
    End Sub

    ''' <summary>
    ''' The layout window, open and emptied.
    ''' </summary>
    Private Shared Function layout_leer() As layout1
        Dim l As layout1 = Dordevel.My.MyProject.Forms.layout1
        If Not l.Visible Then l.Show()
        If l.DenGanzenLayoutInhaltLöschenToolStripMenuItem.Enabled Then
            bei_fenster("MessageBoxForm", Sub(m) m.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "No").PerformClick())
            l.DenGanzenLayoutInhaltLöschenToolStripMenuItem.PerformClick()
        End If
        Return l
    End Function

    Private Shared Sub layoutmaus(ByVal l As layout1, ByVal name As String, ByVal taste As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        ereignis(l.vorschau, name, New MouseEventArgs(taste, 1, x, y, 0))
    End Sub

    <Fact>
    Public Sub Editor_zeigen_nimmt_den_getippten_Text()
        Dim f As Bildfenster = neues_bildfenster(40, 30)
        ohne_abbruch(AddressOf f.EditorZeigenToolStripMenuItem.PerformClick)
        Dordevel.My.MyProject.Forms.bildtexteditor.TextBox1.Text = "Hallo"
        Assert.Equal("Hallo", f.TextBox1.Text)
        Dordevel.My.MyProject.Forms.bildtexteditor.Close()
    End Sub

    <Fact>
    Public Sub Pfeil_im_Winkel_0_kommt_auf_die_Ebene()
        Dim f As Bildfenster = fenster(60, 40, True)
        hf.ebenenmanager.Items(0).Selected = True
        bei_dialog(Of pfeil)(Sub(d)
                                 d.einheiten.Text = "Pixel"
                                 d.pfeilbreite.Text = "20" : d.pfeilschaftbreite.Text = "6"
                                 d.pfeilspitzenlaenge.Text = "10" : d.pfeillaenge.Text = "30" : d.pfeilwinkel.Text = "0"
                                 d.füllfarbe.Checked = True
                                 d.füllfarbe.BackColor = Color.Blue
                                 d.ok.PerformClick()
                             End Sub)
        hf.PfeilToolStripMenuItem.PerformClick()
        ' The shaft runs from x 18 to 24 below the head, 11 px (border plus margin) in from the edge.
        Dim b As Bitmap = ebenen(f.malebene()).veränderungsbild
        Assert.Equal(Color.Blue.ToArgb(), b.GetPixel(21, 30).ToArgb())
        Assert.Equal(0, b.GetPixel(12, 30).A)
        hf.auswahl_aufheben.PerformClick()
    End Sub

    <Fact>
    Public Sub Bild_spiegeln_und_im_Layout_spiegeln()
        ' The picture is black in its top left quarter and red elsewhere.
        Dim f As Bildfenster = fenster(60, 40, True)
        hf.neueebene.PerformClick()
        hf.auswählen.Checked = True
        ziehen(f, New Point(0, 0), New Point(59, 39))
        hf.auswählen.Checked = False
        bei_dialog(Of spiegeln)(Sub(d)
                                    d.vertikal.Checked = True
                                    d.ok.PerformClick()
                                End Sub)
        hf.BildSpiegelnToolStripMenuItem.PerformClick()
        Dim b As Bitmap = bilder(info(aktuelles_fenster).fe_bild)
        Assert.Equal({Color.Red.ToArgb(), Color.Black.ToArgb()}, {b.GetPixel(5, 5).ToArgb(), b.GetPixel(5, 35).ToArgb()})

        Dim l As layout1 = layout_leer()
        fenster(60, 40, False)
        l.einfügen.PerformClick()
        layoutmaus(l, "MouseMove", MouseButtons.None, 10, 10)
        l.flipphorizontal.PerformClick()
        b = CType(layout_feld(0).bild, Bitmap)
        Assert.Equal({Color.Red.ToArgb(), Color.Black.ToArgb()}, {b.GetPixel(5, 5).ToArgb(), b.GetPixel(55, 5).ToArgb()})
    End Sub

    <Fact>
    Public Sub Stapeldruck_druckt_Bilder_ohne_Aufloesung_in_Bildschirmgroesse()
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "d12_stapeldruck")
        If IO.Directory.Exists(ordner) Then IO.Directory.Delete(ordner, True)
        IO.Directory.CreateDirectory(ordner)
        Dim bmp As String = IO.Path.Combine(ordner, "a.bmp")
        schreibe_bild(bmp, 30, 20, Color.Red)
        ' No pixels per metre in the header (bytes 38 to 45), as many files have; the .pcz holds
        ' that BMP behind a header of 64 zero bytes.
        Dim bytes() As Byte = IO.File.ReadAllBytes(bmp)
        Array.Clear(bytes, 38, 8)
        IO.File.WriteAllBytes(bmp, bytes)
        IO.File.WriteAllBytes(IO.Path.Combine(ordner, "b.pcz"), New Byte(63) {}.Concat(bytes).ToArray())
        Dim d As stapeldruck = Dordevel.My.MyProject.Forms.stapeldruck
        d.FolderBrowserDialog1.SelectedPath = ordner
        ' The pages are drawn into pictures instead of going to the printer.
        Dim drucker As New Printing.PreviewPrintController()
        d.PrintDocument1.PrintController = drucker
        bei_fenster("DialogForm", Sub(ordnerwahl)
                                      ordnerwahl.AcceptButton.PerformClick()
                                      bei_dialog(Of stapeldruck)(Sub(s)
                                                                     bei_fenster("DialogForm", Sub(druckerwahl) druckerwahl.AcceptButton.PerformClick())
                                                                     s.ok.PerformClick()
                                                                 End Sub)
                                  End Sub)
        hf.StapeldruckToolStripMenuItem.PerformClick()
        Dim seiten() As Printing.PreviewPageInfo = drucker.GetPreviewPageInfo()
        Assert.Equal(2, seiten.Length)
        For Each s As Printing.PreviewPageInfo In seiten
            Dim b As Bitmap = CType(s.Image, Bitmap)
            Assert.Equal({Color.Black.ToArgb(), Color.Red.ToArgb(), Color.White.ToArgb()}, {b.GetPixel(5, 5).ToArgb(), b.GetPixel(25, 15).ToArgb(), b.GetPixel(40, 5).ToArgb()})
        Next
    End Sub

    <Fact>
    Public Sub Neues_Layout_zeigt_auf_dem_Schirm_was_darauf_liegt()
        If Dordevel.My.MyProject.Forms.layout1.Visible Then Dordevel.My.MyProject.Forms.layout1.Close()
        Dim l As layout1 = layout_leer()
        Assert.Equal(Color.White.ToArgb(), auf_dem_schirm(l).ToArgb())
        fenster(60, 40, False)
        l.einfügen.PerformClick()
        Assert.Equal(Color.Black.ToArgb(), auf_dem_schirm(l).ToArgb())
        bei_fenster("DialogForm", Sub(seite) seite.AcceptButton.PerformClick())
        l.seitendialog.PerformClick()
        Assert.Equal(Color.Black.ToArgb(), auf_dem_schirm(l).ToArgb())
    End Sub

    ''' <summary>
    ''' The colour the screen shows at (5,5) of the layout's preview.
    ''' </summary>
    Private Shared Function auf_dem_schirm(ByVal l As layout1) As Color
        l.vorschau.Refresh()
        Application.DoEvents()
        Using b As New Bitmap(1, 1)
            Using g As Graphics = Graphics.FromImage(b)
                g.CopyFromScreen(l.vorschau.PointToScreen(New Point(5, 5)), Point.Empty, b.Size)
            End Using
            Return b.GetPixel(0, 0)
        End Using
    End Function

    <Fact>
    Public Sub Element_nach_hinten_nach_Rueckgaengig()
        Dim l As layout1 = layout_leer()
        fenster(60, 40, False)
        l.einfügen.PerformClick()
        l.einfügen.PerformClick()
        ' Undo frees the second picture's slot, which the rectangle then takes.
        l.undo.PerformClick()
        l.RechteckToolStripMenuItem.PerformClick()
        layoutmaus(l, "MouseDown", MouseButtons.Left, 400, 100)
        layoutmaus(l, "MouseUp", MouseButtons.Left, 460, 130)
        layoutmaus(l, "MouseMove", MouseButtons.None, 400, 115)
        l.ElementNachHintenBringenToolStripMenuItem.PerformClick()
        Assert.Equal({"rechteck", "bild"}, {layout_feld(0).art, layout_feld(1).art})
    End Sub
End Class
