''' <summary>
''' Makes a new window from the layers of the current window, using the selected layer's rectangular
''' selection or, failing that, its lasso outline, and passing each layer's cut-out through
''' gespiegelt. The OK handler collects one bitmap and one check flag per list entry of
''' ebenenmanager, in list order. It then opens a window with neues_fenster and fills free slots of
''' ebenen with these bitmaps. The Load and FormClosing handlers share the horizontal/vertical and
''' verkehrt choices through prini, so the dialog reopens with the last settings.
''' </summary>
Public Class spiegeln

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click

        Me.Close()
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        With Hauptfenster
            If .malgruppe.Visible Then
                If .ebenenmanager.SelectedItems.Count > 0 Then
                    ' sp and che are both sized to the number of list entries, so index i in both
                    ' always refers to the same list row.
                    Dim sp(.ebenenmanager.Items.Count - 1) As Bitmap
                    Dim che(.ebenenmanager.Items.Count - 1) As Boolean
                    Dim ebs As ListView.SelectedListViewItemCollection = .ebenenmanager.SelectedItems
                    ' The layer number is read from the selected row's second column with Val,
                    ' which gives 0 for text that is not numeric.
                    Dim eb As Integer = Val(ebs(0).SubItems(1).Text)
                    Dim hc As Color = info(aktuelles_fenster).fe_hintergrundfarbe
                    Dim cl As ListView.ListViewItemCollection = .ebenenmanager.Items
                    Dim i As Integer
                    Dim nr As Integer
                    Dim ausschn As RectangleF
                    Dim tb As Bitmap
                    Dim rec As RectangleF
                    ' A selection width above zero takes the rectangle path, and the lasso path is
                    ' used only otherwise.
                    If ebenen(eb).auswahl.Width > 0 Then
                        ausschn = ebenen(eb).auswahl
                        ' The temporary bitmap is exactly the size of the selection, and rec
                        ' covers all of it, so DrawImage copies the area ausschn of each layer to
                        ' position 0,0.
                        tb = New Bitmap(CInt(ausschn.Width), CInt(ausschn.Height))
                        rec.X = 0
                        rec.Y = 0
                        rec.Width = tb.Width
                        rec.Height = tb.Height
                        For i = 0 To .ebenenmanager.Items.Count - 1
                            nr = Val(cl(i).SubItems(1).Text)
                            Using grafik As Graphics = Graphics.FromImage(tb)
                                grafik.Clear(hc)
                                grafik.DrawImage(ebenen(nr).bild, rec, ausschn, GraphicsUnit.Pixel)
                            End Using
                            If horizontal.Checked Then
                                tb = gespiegelt(tb, True)
                            Else
                                ' This branch is the vertical mirror.
                                tb = gespiegelt(tb, False)
                            End If
                            ' Only the first row keeps hc as an opaque fill, so later layers let
                            ' the rows beneath show through where they were empty.
                            If i > 0 Then tb.MakeTransparent(hc)
                            sp(i) = New Bitmap(tb)
                            che(i) = ebenen(nr).check
                        Next
                        tb.Dispose()
                    Else
                        If ebenen(eb).lassodatenzähler > 0 Then
                            Dim pl(ebenen(eb).lassodatenzähler - 1) As PointF
                            Dim ld() As String = ebenen(eb).lassodaten.Split("|")
                            ' lassodaten holds X and Y alternately separated by "|". With a count
                            ' of 3, the six strings are read at i = 0, 2, 4 and fill points 0, 1,
                            ' 2.
                            For i = 0 To ebenen(eb).lassodatenzähler * 2 - 1 Step 2
                                pl(i / 2).X = CInt(ld(i))
                                pl(i / 2).Y = CInt(ld(i + 1))
                            Next
                            Dim lndb As Bitmap
                            For i = 0 To .ebenenmanager.Items.Count - 1
                                nr = Val(cl(i).SubItems(1).Text)
                                lndb = schneide_lasso_aus(ebenen(nr).bild, pl)
                                ' Only the first lasso layer is drawn onto a bitmap filled with
                                ' hc, matching the opaque base of the rectangle path.
                                If i = 0 Then
                                    Dim td As New Bitmap(lndb.Width, lndb.Height)
                                    Using grafik As Graphics = Graphics.FromImage(td)
                                        grafik.Clear(hc)
                                        grafik.DrawImage(lndb, 0, 0, lndb.Width, lndb.Height)
                                    End Using
                                    lndb.Dispose()
                                    lndb = New Bitmap(td)
                                    td.Dispose()
                                End If
                                If horizontal.Checked Then
                                    lndb = gespiegelt(lndb, True)
                                Else
                                    lndb = gespiegelt(lndb, False)
                                End If
                                If i > 0 Then lndb.MakeTransparent(hc)
                                sp(i) = New Bitmap(lndb)
                                che(i) = ebenen(nr).check
                                lndb.Dispose()
                            Next
                        End If
                    End If
                    ' sp(0) stays empty when there is neither a selection nor lasso data, and the
                    ' dialog then closes without a new window.
                    If sp(0) Is Nothing Then
                        Me.Close()
                        Exit Sub
                    End If
                    ' The source window index is kept because the settings are copied from it
                    ' after neues_fenster, while info(aktuelles_fenster) is used for the new one.
                    Dim bfenster = aktuelles_fenster
                    sp(0).Save(tempfile, System.Drawing.Imaging.ImageFormat.Bmp)
                    Hauptfenster.malgruppe.Visible = False
                    neues_fenster("")
                    With info(aktuelles_fenster)
                        .fe_ansicht = info(bfenster).fe_ansicht
                        .fe_druckmass = info(bfenster).fe_druckmass
                        .fe_hintergrundfarbe = hc
                    End With
                    For j As Integer = 0 To sp.Length - 1
                        i = 0
                        ' Searches ebenen for the first slot with a negative fensternummer. A
                        ' bitmap is dropped when no free slot is found below 5000.
                        Do Until ebenen(i).fensternummer < 0 Or i = 5000
                            i = i + 1
                        Loop
                        If i < 5000 Then
                            With ebenen(i)
                                .fensternummer = aktuelles_fenster
                                .bild = New Bitmap(sp(j))
                                .breite = .bild.Width
                                .hoehe = .bild.Height
                                ' With verkehrt checked, the first row stays at 0 and the rest are
                                ' reversed. With three bitmaps, j = 1 gets 2 and j = 2 gets 1.
                                If verkehrt.Checked And j > 0 Then
                                    .ebene = sp.Length - j
                                Else
                                    .ebene = j
                                End If
                                ' The new layers start without lasso data, so they carry no
                                ' selection from the source.
                                .lassodatenzähler = 0
                                .lassodaten = ""
                                .check = che(j)
                            End With
                        End If
                    Next
                    Hauptfenster.malgruppe.Visible = True
                    For i = 0 To .ebenenmanager.Items.Count - 1
                        sp(i).Dispose()
                    Next
                End If
            End If
        End With
        Me.Close()
    End Sub


    Private Sub spiegeln_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The dialog's choices are saved on every close, including Cancel, and are restored by
        ' spiegeln_Load.
        prini.spiegelung_verkehrt = verkehrt.Checked
        prini.spiegelung_vertikal = vertikal.Checked
    End Sub

    Private Sub spiegeln_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        verkehrt.Checked = prini.spiegelung_verkehrt
        ' Vertical is chosen only when the stored flag says so, and every other case opens with
        ' horizontal checked.
        If prini.spiegelung_vertikal Then
            vertikal.Checked = True
            horizontal.Checked = False
        Else
            horizontal.Checked = True
            vertikal.Checked = False
        End If
    End Sub
End Class
