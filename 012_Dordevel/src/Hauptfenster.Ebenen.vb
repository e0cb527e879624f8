Partial Class Hauptfenster

#Region "Ebenen"
    ''' <summary>
    ''' The picture window being painted on.
    ''' </summary>
    Private Function malfenster() As Bildfenster
        Return CType(fensterobjekt(aktuelles_fenster), Bildfenster)
    End Function

    ''' <summary>
    ''' The ebenen slot shown in row zeile of the layer list.
    ''' </summary>
    Private Function ebenenplatz(ByVal zeile As Integer) As Integer
        Return Val(ebenenmanager.Items(zeile).SubItems(1).Text)
    End Function

    Private Function gewählte_zeile() As Integer
        If ebenenmanager.SelectedIndices.Count = 0 Then Return -1
        Return ebenenmanager.SelectedIndices(0)
    End Function

    ''' <summary>
    ''' The layer list is built anew, the view follows and an undo snapshot is taken.
    ''' </summary>
    Private Sub ebenen_geändert()
        suche_layer(aktuelles_fenster)
        malfenster().bild_geändert()
    End Sub

    ''' <summary>
    ''' Removes the layer of row zeile; the layers above it move down one number.
    ''' </summary>
    Private Sub ebene_entfernen(ByVal zeile As Integer)
        Dim platz As Integer = ebenenplatz(zeile)
        ebenen(platz).bild.Dispose()
        ebenen(platz) = Nothing
        ebenen(platz).fensternummer = -1
        For k As Integer = 0 To 5000
            If ebenen(k).fensternummer = aktuelles_fenster And ebenen(k).ebene > zeile Then ebenen(k).ebene -= 1
        Next
    End Sub

    Private Sub neueebene_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles neueebene.Click
        If MdiChildren.Length = 0 Then Exit Sub
        malfenster().ebene_absetzen()
        suche_layer(aktuelles_fenster)
        Dim frei As Integer = 0
        While ebenen(frei).fensternummer >= 0
            frei += 1
        End While
        For k As Integer = 0 To 5000
            If ebenen(k).fensternummer = aktuelles_fenster Then ebenen(k).sel = False
        Next
        With ebenen(frei)
            .fensternummer = aktuelles_fenster
            .ebene = ebenenmanager.Items.Count
            .breite = info(aktuelles_fenster).fe_width
            .hoehe = info(aktuelles_fenster).fe_height
            .bild = New Bitmap(CInt(.breite), CInt(.hoehe))
            .check = True
            .sel = True
        End With
        ebenen_geändert()
    End Sub

    ''' <summary>
    ''' Up puts the layer one place higher in the stack (drawn later), down one place lower; the
    ''' base picture stays at the bottom.
    ''' </summary>
    Private Sub ebene_hoch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ebene_hoch.Click, ebene_runter.Click
        Dim zeile As Integer = gewählte_zeile()
        Dim ziel As Integer = zeile + If(sender Is ebene_hoch, 1, -1)
        If zeile < 1 Or ziel < 1 Or ziel >= ebenenmanager.Items.Count Then Exit Sub
        malfenster().ebene_absetzen()
        ebenen(ebenenplatz(ziel)).ebene = zeile
        ebenen(ebenenplatz(zeile)).ebene = ziel
        ebenen_geändert()
    End Sub

    Private Sub ebenelöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ebenelöschen.Click
        If gewählte_zeile() < 1 Then Exit Sub
        ebene_entfernen(gewählte_zeile())
        ebenen_geändert()
    End Sub

    ''' <summary>
    ''' "Ebene leeren": the selected part of the layer is removed.
    ''' </summary>
    Private Sub ebene_löschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ebene_löschen.Click
        If ebenen_ausschnitt(True) IsNot Nothing Then malfenster().ebene_absetzen()
    End Sub

    ''' <summary>
    ''' Embeds a layer into the one below it: einbinden puts the chosen layer into the base picture,
    ''' einbinden_unten into the layer below, einbinden_oben takes the layer above into the chosen one.
    ''' </summary>
    Private Sub einbinden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles einbinden.Click, einbinden_oben.Click, einbinden_unten.Click
        If MdiChildren.Length = 0 Then Exit Sub
        malfenster().ebene_absetzen()
        Dim oben As Integer = gewählte_zeile() + If(sender Is einbinden_oben, 1, 0)
        Dim unten As Integer = If(sender Is einbinden, 0, oben - 1)
        If oben < 1 Or unten < 0 Or oben >= ebenenmanager.Items.Count Then Exit Sub
        Dim platz As Integer = ebenenplatz(unten)
        Using g As Graphics = Graphics.FromImage(ebenen(platz).bild)
            g.DrawImage(ebenen(ebenenplatz(oben)).bild, 0, 0, ebenen(platz).bild.Width, ebenen(platz).bild.Height)
        End Using
        If unten = 0 Then
            bilder(info(aktuelles_fenster).fe_bild).Dispose()
            bilder(info(aktuelles_fenster).fe_bild) = New Bitmap(ebenen(platz).bild)
        End If
        ebenen(platz).sel = True
        ebene_entfernen(oben)
        ebenen_geändert()
        If unten = 0 Then ebenenmanager.Items(0).Selected = True
    End Sub

    Private Sub basisbild_bearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles basisbild_bearbeiten.Click
        If ebenenmanager.Items.Count = 0 Then Exit Sub
        malfenster().ebene_absetzen()
        ebenenmanager.SelectedItems.Clear()
        ebenenmanager.Items(0).Selected = True
        ebenenmanager.Items(0).Checked = True
    End Sub

    Private Sub spiegeln_horizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spiegeln_horizontal.Click, spiegeln_vertikal.Click
        malfenster().schwebend_drehen(If(sender Is spiegeln_horizontal, RotateFlipType.RotateNoneFlipX, RotateFlipType.RotateNoneFlipY))
    End Sub

    ''' <summary>
    ''' The check box shows or hides a layer.
    ''' </summary>
    Private Sub ebenenmanager_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ebenenmanager.ItemChecked
        If e.Item.SubItems.Count < 2 Then Exit Sub
        ebenen(Val(e.Item.SubItems(1).Text)).check = e.Item.Checked
        Dim f As Bildfenster = malfenster()
        If f IsNot Nothing AndAlso f.inhalt.Image IsNot Nothing Then f.ansicht_neu()
    End Sub

    Private Sub ebenenmanager_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ebenenmanager.SelectedIndexChanged
        For Each zeile As ListViewItem In ebenenmanager.Items
            If zeile.SubItems.Count > 1 Then ebenen(Val(zeile.SubItems(1).Text)).sel = zeile.Selected
        Next
    End Sub

    Private Sub parallele_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles parallele.CheckedChanged
        parallelenbreite.Visible = parallele.Checked
    End Sub

    ''' <summary>
    ''' The patterned tools take their pattern from Musterwahl.
    ''' </summary>
    Private Sub muster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ellipse_s.Click, Rechteck_s.Click, Polygon_s.Click, Kurve_S.Click
        If CType(sender, ToolStripButton).Checked Then Musterwahl.ShowDialog()
    End Sub

    ''' <summary>
    ''' Line, text and border colour: the drawing reads the button's BackColor. Randfarbe switches
    ''' the border on and off; its colour is asked when it goes on.
    ''' </summary>
    Private Sub farbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linienfarbe.Click, textart_farbe.Click, randfarbe.Click
        If sender Is randfarbe And Not randfarbe.Checked Then Exit Sub
        ColorDialog1.Color = CType(sender, ToolStripButton).BackColor
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then CType(sender, ToolStripButton).BackColor = ColorDialog1.Color
    End Sub
#End Region

End Class
