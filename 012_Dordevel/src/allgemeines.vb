' Holds the program-wide shared state of a layered image editor as public module fields: working
' bitmaps, per-window records in info, layers in ebenen, a point buffer in ak, layout data and
' temporary file paths, which forms read and write directly. Cursor files are loaded into two
' caches when the module is first used. The helper routines keep a recent-files list, save and
' reload the ak buffer per picture and layer as binary files, and test whether a point lies near a
' segment. They also cut a rectangle or lasso selection out of the selected layer and redraw the
' window from its checked layers, and report which neighbouring sa*.tmp files exist. The last two
' routines shift or transform lasso strings of the form x|y|x|y.
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32
Imports System.IO.Compression
Imports System.Drawing.Imaging

Partial Module allgemeines
    ''' <summary>
    ''' Declares indices 0 through 100, so there are 101 slots.
    ''' </summary>
    Public bilder(100) As Bitmap
    Public zwischenausschnitt As Bitmap
    Public ebene_zwischenbild As Bitmap
#Region "Systemvariable für Speicherspeicherschutz"
    ''' <summary>
    ''' Loads the cursor file through the framework and keeps it, so its handle stays valid.
    ''' </summary>
    Private geladene_cursor As New List(Of Windows.Forms.Cursor)
''' <summary>
''' Every call appends a new Cursor, even for a file already loaded, and returns the handle of that
''' newest entry; nothing in this module removes entries.
''' </summary>
Public Function LoadCursorFromFile(ByVal lpFileName As String) As IntPtr
        geladene_cursor.Add(New Windows.Forms.Cursor(lpFileName))
        Return geladene_cursor(geladene_cursor.Count - 1).Handle
    End Function
    ''' <summary>
    ''' Each cursor file is loaded once, from the program's folder, whatever the working folder.
    ''' </summary>
    Private cursor_speicher As New Dictionary(Of String, Windows.Forms.Cursor)
    Public Function lade_cursor(ByVal pfad As String) As Windows.Forms.Cursor
        ' The cache key is the path string exactly as passed, so two spellings of one file, such
        ' as "cursors/a.cur" and "cursors\a.cur", create two entries. A missing or unreadable file
        ' makes the Cursor constructor throw.
        If Not cursor_speicher.ContainsKey(pfad) Then cursor_speicher(pfad) = New Windows.Forms.Cursor(LoadCursorFromFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, pfad)))
        Return cursor_speicher(pfad)
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
      Private Function SetProcessWorkingSetSize(process As IntPtr, _
    minimumWorkingSetSize As Integer, _
      maximumWorkingSetSize As Integer) _
        As Integer
    End Function
#End Region
    Public frisch As Boolean
    Public restauriert As Boolean
    Public schwebend_gedreht As Boolean
    Public zwischenablage_verboten As Boolean
    Public messagebox_geplant As Boolean
    Public last_layouts(5) As String
    Public schwebender_drehwinkel As Single
    Public gitterhoehe As Single
    Public gitterbreite As Single
    Public freigeschaltet As Boolean
    ''' <summary>
    ''' Indexed by window number, usually aktuelles_fenster; the routines below read fe_ansicht and
    ''' fe_undozaehler from it and set fe_geändert.
    ''' </summary>
    Public info(100) As fe_info
    Public neubildinfo As Integer
    Public zwischenablageinfo As Integer
    Public layout_textdrehung As Single
    Public letzte_einheit_rad As Integer
    Public hfaktor As Single
    Public vfaktor As Single
    Public momentaner_key As Integer
    Public layout_texthöhe As Integer
    Public layout_einheit As Integer
    ''' <summary>
    ''' Each temporary path below is concatenated from tempfolder once, at initialization, so
    ''' assigning tempfolder later does not change them.
    ''' </summary>
    Public tempfolder As String = FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini"
    Public tempfile As String = tempfolder & "\ubiubi.tmp"
    Public tempfile1 As String = tempfolder & "\ubiubi1.tmp"
    Public tempgif As String = tempfolder & "\temp_gif.gif"
    Public temppng As String = tempfolder & "\temp_png.png"
    Public tempbmp As String = tempfolder & "\temp_bmp.bmp"
    Public Rückgabe_bmp As String = tempfolder & "\temp_bmp_a.bmp"
    Public temppcz As String = tempfolder & "\temp_pcz.pcz"
    ''' <summary>
    ''' This folder receives the ak*.points files from speichere_ak and is probed for sa*.tmp files
    ''' by suche_undoes; nothing in this module creates it.
    ''' </summary>
    Public temporaire_malebenen As String = tempfolder & "\temp_malebenen"
    Public Const layoutkennung As Integer = 1155677
    Public ersatzfarbe As Color = Color.White
    Public colneu As Color
    Public frisch_gezeigt As Integer = 1
    Public frisches_layout As Integer = 1
    Public layoutzeile As Integer = -1
    Public startbilder As String = ""
    Public momentane_ebenenfontgröße As Single
    Public keine_textberechnung As Boolean
    Public layoutstand As Integer = -1
    Public layoutrettung As Integer = -1
    Public register As String = ""
    Public momentane_transparente_farbe As Color
    Public gifgeladen As Boolean
    Public schon_mal_ergebnis As MsgBoxResult = MsgBoxResult.No
    Public frischer_file As String
    Public layout_textnamen As String
    Public ausschnittgrenzen(0) As PointF
    Public ausschnittgrenzen_ebene(0) As PointF
    Public ganz_schluss As Boolean
    Public für_alle_bilder As Boolean
    Public maus_hoch As Boolean
    Public ausschnitt_weg As Boolean
    Public ebene_zwischenablage_geholt As Boolean
    Public retten_verboten As Boolean
    Public layout_gespeichert As Boolean = True
    Public aktuelles_fenster As Integer
    Public letztes_aktuelles_fenster As Integer
    Public aktuelles_Fenster_nach_Dialog As Integer
    Public mmausx, mmausy, moffsetx, moffsety As Integer
    Public layoutfenster_gewählt As Boolean
    Public aktfilename As String
    Public momentane_auflösungx, momentane_auflösungy As Single
    Public prini As programm_ini
    Public erneuert, per_kommandozeile, registriert As Boolean
    Public temporaires_bild As Image
    Public temp_bitmap As Bitmap
    Public kommandozeile As String
    Public momentane_art As String
    Public zwischenablage As Bitmap
    Public zwischenablage_geholt As Boolean
    Public neubild_geholt As Boolean
    Public editorbearbeitung As Boolean
    Public druckseite As SizeF
    Public druckrand As RectangleF
    Public druckseite_temp As SizeF
    Public temporaires_rechteck As RectangleF
    Public druckfarbe As Color = Color.White
    Public druckseitenfaktorx, druckseitenfaktory As Single
    Public fenstermasstab As Single
    Public speichervoll As Boolean
    Public allgemeines_bildformat As Integer
    Public copytime As Integer
    Public endung_für_speicherformate As String = ""
    Public layout_feld(5000) As layout
    Public aktuelles_layoutelement As Integer
    Public element_im_editor As Integer
    Public ti_temp As textinfo
    Public temp_fontfarbe As Brush
    Public temp_grafikfarbe As Brush
    Public temp_randfarbe As Color = Color.Black
    Public ti_aktuell(1000) As textinfo
    Public layout_katalog As Boolean = False
    Public auflösungskorrektur As Single = 1
    Public fostyle As FontStyle
    ''' <summary>
    ''' Indexed by the number shown in the second column of the ebenenmanager list, not by the
    ''' item's position in that list.
    ''' </summary>
    Public ebenen(5000) As layer
    ''' <summary>
    ''' Only the first ak_index entries are meaningful; speichere_ak writes exactly those and
    ''' lade_ak resets ak_index to the count it reads.
    ''' </summary>
    Public ak(5000) As PointF
    Public ak_index As Integer
    Public scrollumschalten As Boolean

    ''' <summary>
    ''' The path is resolved against the program's folder.
    ''' </summary>
    Public cur_freihand As Windows.Forms.Cursor = lade_cursor("cursors/freihand.cur")
    Public cur_linienzug As Windows.Forms.Cursor = lade_cursor("cursors/linienzug.cur")
    ''' <summary>
    ''' Twelve slots, 0 to 11. merke_files only ever assigns an empty string to slot 11, so that
    ''' slot stays empty and ends the search for a free slot.
    ''' </summary>
    Public lastfiles(11) As String
    Public bild_geladen As Boolean = True
    Public layoutbearbeitung As String = ""
    Public letzter_layoutfile As String = ""
    Public katalogdruck_gestartet As Boolean = False
    Public entzerrung As Boolean = False
    Public entzerrung_mx As Single
    Public entzerrung_my As Single
    Public startwinkel_layout As Single
    Public relativer_winkel_layout As Single
    Public bilddrehen_layout As Boolean
    Public zentrumx As Integer
    Public zentrumy As Integer
    Public drehplatz_layout As Integer
    Public sin1(1, 360) As Single
    Public rückstellfarbe As Color
    Public nameing As Boolean = False
    Public layout_eingesammelt As Boolean = False
    Public Momentane_zickzackliste As New List(Of Point)
    Public momentaner_rettungspfad As String
    Public text_verzerrt As Boolean = False
    Public poligone(100) As List(Of Point)
    Public PubBrush As Brush_definer
    Public PubFoto As Bitmap
    Public Muster As Füllmuster
    Public vignettenbreite As Integer = 50
    Public Vignette_davor As String
    Public Pbgewählt As Boolean = False
    Public Aktuelle_texturebrush As String
    Public Text_Aus_Layout_Gewählt As Boolean = False
  
    ''' <summary>
    ''' First removes every earlier occurrence of the name, closing the gap each time, then writes
    ''' the name into the first empty slot, so the newest entry sits after the older ones.
    ''' </summary>
    Public Sub merke_files(files As String)
        Dim stelle As Integer = 0
        Do
            ' The check against "" keeps empty slots from matching when an empty name is passed.
            ' Only slots 0 to 10 are compared.
            If lastfiles(stelle) = files And lastfiles(stelle) > "" Then
                For index As Integer = stelle To 10
                    lastfiles(index) = lastfiles(index + 1)
                Next
                lastfiles(11) = ""
                ' After a removal the scan restarts at slot 1, because the increment below runs
                ' next; a duplicate that moved into slot 0 is not checked again.
                stelle = 0
            End If
            stelle += 1
        Loop Until stelle > 10
        stelle = 0
        ' An unassigned slot holds Nothing, which VB string comparison treats as equal to "", so
        ' never-used slots also count as free.
        Do Until lastfiles(stelle) = ""
            stelle += 1
        Loop
        ' When no free slot lies before index 10, slot 0 is dropped by shifting every entry left
        ' by one, and the name goes into slot 10.
        If Not stelle < 10 Then
            For restpl As Integer = 0 To 10
                lastfiles(restpl) = lastfiles(restpl + 1)
            Next
            lastfiles(10) = files
        Else
            lastfiles(stelle) = files
        End If
    End Sub
    ''' <summary>
    ''' Writes each valid ak point as two Singles, X then Y, at 8 bytes per point; with ak_index = 3
    ''' the file is 24 bytes, and with ak_index = 0 it is empty.
    ''' </summary>
    Public Sub speichere_ak(nummer As Integer, ebene As Integer)
        Dim fstr As FileStream, bw As BinaryWriter
        ' FileMode.Create replaces any earlier file for the same picture and layer. The name
        ' follows the pattern ak{nummer}-{ebene}.points, which lade_ak rebuilds the same way.
        fstr = New FileStream(temporaire_malebenen & "\ak" & nummer.ToString & "-" & ebene.ToString & ".points", FileMode.Create)
        bw = New BinaryWriter(fstr)
        For index As Integer = 0 To ak_index - 1
            bw.Write(ak(index).X)
            bw.Write(ak(index).Y)
        Next
        bw.Close()
        fstr.Close()
        fstr.Dispose()
    End Sub
    ''' <summary>
    ''' Reverses speichere_ak by reading Single pairs until the stream ends. If the file is missing,
    ''' both ak and ak_index are left unchanged; an empty file sets ak_index to 0.
    ''' </summary>
    Public Sub lade_ak(nummer As Integer, ebene As Integer)
        Dim fr As FileStream, br As BinaryReader, q As String
        q = temporaire_malebenen & "\ak" & nummer.ToString & "-" & ebene.ToString & ".points"
        If File.Exists(q) Then
            fr = New FileStream(q, FileMode.Open)
            br = New BinaryReader(fr)
            Dim pk As Integer
            pk = 0
            ' Each pass consumes 8 bytes, so a 24-byte file fills ak(0) to ak(2) and sets ak_index
            ' to 3.
            Do Until fr.Position >= fr.Length
                ak(pk).X = br.ReadSingle
                ak(pk).Y = br.ReadSingle
                pk = pk + 1
            Loop
            ak_index = pk
            br.Close()
            fr.Close()
            fr.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Hit test: steps one unit at a time along the segment's longer axis and returns True when (x,
    ''' y) lies within 2 units on both axes of a sampled point. Example: segment (0,0) to (10,5) and
    ''' point (4,3) give m = 0.5; at step 4 the line is at y = 2, and 3 lies in 0..4, so the result
    ''' is True.
    ''' </summary>
    Public Function in_linie(ByVal x As Single, ByVal y As Single, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single) As Boolean
        Dim m As Single, xi As Single
        Dim xizahl, xc1, xc2, xcsch As Integer
        Dim dx As Single = x2 - x1
        Dim dy As Single = y2 - y1
        xcsch = 1
        If Math.Abs(dx) > Math.Abs(dy) Then
            m = dy / dx
            If x2 < x1 Then xcsch = -1
            ' Assigning the Single ends to Integers rounds them to whole numbers, which become the
            ' loop bounds. Step is -1 when the segment runs backwards.
            xc1 = x1 : xc2 = x2
            For xizahl = xc1 To xc2 Step xcsch
                xi = y1 + (xizahl - x1) * m
                If x >= xizahl - 2 And x <= xizahl + 2 And y >= xi - 2 And y <= xi + 2 Then
                    Return True
                End If
            Next
        Else
            ' A zero-length segment, where dx and dy are both 0, matches nothing and falls through
            ' to False.
            If Math.Abs(dy) > 0 Then
                m = dx / dy
                If y2 < y1 Then xcsch = -1
                xc1 = y1 : xc2 = y2
                For xizahl = xc1 To xc2 Step xcsch
                    xi = x1 + (xizahl - y1) * m
                    If y >= xizahl - 2 And y <= xizahl + 2 And x >= xi - 2 And x <= xi + 2 Then
                        Return True
                    End If
                Next
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Copies the selection of the first selected layer in ebenenmanager into a new bitmap that the
    ''' caller then owns. When löschen is True, it also erases the selection on the layer and
    ''' redraws the active window. Returns Nothing when the layer group is hidden, no layer is
    ''' selected, the layer has no selection, or the lasso cut fails.
    ''' </summary>
    Public Function ebenen_ausschnitt(ByVal löschen As Boolean) As Bitmap
        Dim ebenencentral As Hauptfenster
        ebenencentral = Hauptfenster
        If ebenencentral.malgruppe.Visible Then
            If ebenencentral.ebenenmanager.SelectedItems.Count > 0 Then
                Dim prozent As Single = info(aktuelles_fenster).fe_ansicht / 100
                Dim gewählte_indexe As ListView.SelectedIndexCollection
                gewählte_indexe = ebenencentral.ebenenmanager.SelectedIndices
                Dim listpunkt As Integer
                ' Val reads the layer number from the second column of the list item; that number,
                ' not the list position, indexes ebenen.
                listpunkt = Val(ebenencentral.ebenenmanager.Items(gewählte_indexe(0)).SubItems(1).Text)
                Dim bmp_source, bmp_dest As Bitmap
                ' A rectangle selection with positive width and height takes priority; lasso data
                ' is used only when no such rectangle exists.
                If ebenen(listpunkt).auswahl.Width > 0 And ebenen(listpunkt).auswahl.Height > 0 Then
                    Dim qd, qs As Rectangle
                    bmp_dest = New Bitmap(CInt(ebenen(listpunkt).auswahl.Width), CInt(ebenen(listpunkt).auswahl.Height))
                    Using gr As Graphics = Graphics.FromImage(bmp_dest)
                        qs.X = ebenen(listpunkt).auswahl.X
                        qs.Y = ebenen(listpunkt).auswahl.Y
                        qs.Width = ebenen(listpunkt).auswahl.Width
                        qs.Height = ebenen(listpunkt).auswahl.Height
                        qd.Height = qs.Height
                        qd.Width = qs.Width
                        qd.X = 0 : qd.Y = 0
                        gr.DrawImage(ebenen(listpunkt).bild, qd, qs, GraphicsUnit.Pixel)
                    End Using
                    If löschen Then
                        Using gr As Graphics = Graphics.FromImage(ebenen(listpunkt).bild)
                            gr.FillRectangle(Brushes.White, qs)
                        End Using
                        ' MakeTransparent turns every pure-white pixel of the layer transparent,
                        ' including white pixels outside the erased rectangle.
                        ebenen(listpunkt).bild.MakeTransparent(Color.White)
                        Dim Ebenenbildfenster As Bildfenster
                        Ebenenbildfenster = fensterobjekt(aktuelles_fenster)
                        ' Rebuilds the window image by drawing each checked layer in list order,
                        ' later items on top, stretched to the window image size. This is what
                        ' makes the erased area visible.
                        Using gr As Graphics = Graphics.FromImage(Ebenenbildfenster.inhalt.Image)
                            gr.Clear(Color.White)
                            For tp As Integer = 0 To ebenencentral.ebenenmanager.Items.Count - 1
                                Dim layerindex As Integer
                                layerindex = Val(ebenencentral.ebenenmanager.Items(tp).SubItems(1).Text)
                                If ebenen(layerindex).check Then gr.DrawImage(ebenen(layerindex).bild, 0, 0, Ebenenbildfenster.inhalt.Image.Width, Ebenenbildfenster.inhalt.Image.Height)
                            Next
                        End Using
                        info(aktuelles_fenster).fe_geändert = True
                        Ebenenbildfenster.inhalt.Refresh()
                    End If
                    Return bmp_dest
                ElseIf ebenen(listpunkt).lassodatenzähler > 0 Then
                    Dim q As RectangleF
                    q = ebenen(listpunkt).lasso_auswahl
                    Dim qd, qs As Rectangle
                    qs.X = q.X : qs.Y = q.Y
                    qs.Width = q.Width : qs.Height = q.Height
                    qd.Height = qs.Height
                    qd.Width = qs.Width
                    qd.X = 0 : qd.Y = 0
                    bmp_source = schneide_lasso_aus(ebenen(listpunkt).bild, ausschnittgrenzen_ebene)
                    If Not bmp_source Is Nothing Then
                        Dim mm As Bitmap
                        mm = New Bitmap(bmp_source.Width, bmp_source.Height)
                        Using gr As Graphics = Graphics.FromImage(mm)
                            gr.DrawImage(bmp_source, 0, 0, mm.Width, mm.Height)
                        End Using
                        ' The result of schneide_lasso_aus is copied into mm and then disposed, so
                        ' only the copy is returned.
                        bmp_source.Dispose()
                        If löschen Then
                            Using gr As Graphics = Graphics.FromImage(ebenen(listpunkt).bild)
                                gr.FillPolygon(Brushes.White, ausschnittgrenzen_ebene)
                            End Using
                            ebenen(listpunkt).bild.MakeTransparent(Color.White)
                            Dim Ebenenbildfenster As Bildfenster
                            Ebenenbildfenster = fensterobjekt(aktuelles_fenster)
                            Using gr As Graphics = Graphics.FromImage(Ebenenbildfenster.inhalt.Image)
                                ' Unlike the rectangle branch, which clears to white, the window
                                ' image is cleared to the picture box's BackColor before the
                                ' layers are redrawn.
                                gr.Clear(Ebenenbildfenster.inhalt.BackColor)
                                For tp As Integer = 0 To ebenencentral.ebenenmanager.Items.Count - 1
                                    Dim layerindex As Integer
                                    layerindex = Val(ebenencentral.ebenenmanager.Items(tp).SubItems(1).Text)
                                    If ebenen(layerindex).check Then gr.DrawImage(ebenen(layerindex).bild, 0, 0, Ebenenbildfenster.inhalt.Image.Width, Ebenenbildfenster.inhalt.Image.Height)
                                Next
                            End Using
                            info(aktuelles_fenster).fe_geändert = True
                            Ebenenbildfenster.inhalt.Refresh()
                        End If
                        Return mm
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Else
            ebenencentral = Nothing
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Checks for the snapshot files just below and just above the window's current fe_undozaehler.
    ''' It returns 0 if neither exists, 1 for the lower one only, 2 for the upper one only and 3 for
    ''' both. For window 2 with counter 5, it probes sa2-4.tmp and sa2-6.tmp.
    ''' </summary>
    Public Function suche_undoes(fenummer As Integer) As Integer
        Dim fil, filneu As String
        fil = temporaire_malebenen & "\sa" & fenummer.ToString & "-" & (info(fenummer).fe_undozaehler - 1).ToString & ".tmp"
        filneu = temporaire_malebenen & "\sa" & fenummer.ToString & "-" & (info(fenummer).fe_undozaehler + 1).ToString & ".tmp"
        Dim ret As Integer = 0
        If File.Exists(fil) Then ret = 1
        If File.Exists(filneu) Then ret = 2
        If File.Exists(fil) And File.Exists(filneu) Then
            ret = 3
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Adds links to every X and oben to every Y of a lasso string. For example, "1|2|3|4" with
    ''' links = 10 and oben = 5 becomes "11|7|13|9". An empty string is returned as it is.
    ''' </summary>
    Public Function verschiebe_lassodaten(links As Single, oben As Single, daten As String) As String
        Dim lassopoints() As PointF
        Dim lassogesplittet() As Object
        Dim nummer As Integer
        Dim return_daten As String = ""
        If daten > "" Then
            lassogesplittet = Split(daten, "|")
            ' Every two fields form one point, so four fields give upper bound 1, which means two
            ' points.
            ReDim lassopoints(lassogesplittet.Length / 2 - 1)
            For nummer = 0 To lassopoints.Length - 1
                lassopoints(nummer).X = CSng(lassogesplittet(nummer * 2)) + links
                lassopoints(nummer).Y = CSng(lassogesplittet(nummer * 2 + 1)) + oben
            Next
            For nummer = 0 To lassopoints.Length - 1
                return_daten = return_daten & lassopoints(nummer).X.ToString & "|" & lassopoints(nummer).Y.ToString & "|"
            Next
            ' Drops the trailing separator added by the loop above. Parsing and formatting both
            ' use the current culture, so the string reads back the same way under that culture.
            return_daten = return_daten.Substring(0, return_daten.Length - 1)
        Else
            return_daten = daten
        End If
        Return return_daten
    End Function
   
    ''' <summary>
    ''' Parses a lasso string and takes the rectangle from polygon_zu_rechteck as its reference box.
    ''' A nonzero winkel only rotates the points about the box centre. Otherwise the points are
    ''' scaled so the box becomes multx by multy, and the box's top-left corner is moved to (addx,
    ''' addy). The result is rejoined without a trailing separator.
    ''' </summary>
    Public Function transform_lassodaten(ByVal daten As String, ByVal multx As Single, multy As Single, ByVal addx As Single, ByVal addy As Single, ByVal winkel As Single, ByVal altwinkel As Single) As String
        Dim lassopoints(), gedrehtpoints() As PointF, lassogesplittet() As String
        Dim transformdaten As String
        Dim multiplikatorx, multiplikatory, differenzwinkel, offsetx, offsety As Single
        Dim akx, aky As Single
        transformdaten = daten
        lassogesplittet = transformdaten.Split("|")
        Dim nummer As Integer
        ReDim lassopoints(lassogesplittet.Length / 2 - 1)
        For nummer = 0 To lassopoints.Length - 1
            lassopoints(nummer).X = lassogesplittet(nummer * 2)
            lassopoints(nummer).Y = lassogesplittet(nummer * 2 + 1)
        Next
        transformdaten = ""
        Dim trenner As String
        ReDim gedrehtpoints(lassopoints.Length - 1)
        Dim auswahlgrenze As RectangleF, breite, höhe As Single
        ' Both the rotation centre and the scale factors depend on this rectangle's position and
        ' size.
        auswahlgrenze = allgemeines.polygon_zu_rechteck(lassopoints)
        breite = auswahlgrenze.Width
        höhe = auswahlgrenze.Height
        offsetx = addx - auswahlgrenze.X
        offsety = addy - auswahlgrenze.Y
        akx = auswahlgrenze.X : aky = auswahlgrenze.Y
        ' In the rotation branch, multx, multy, addx and addy are ignored. Only the change from
        ' altwinkel to winkel is applied.
        If winkel <> 0 Then
            differenzwinkel = winkel - altwinkel
            akx = auswahlgrenze.X + auswahlgrenze.Width / 2
            aky = auswahlgrenze.Y + auswahlgrenze.Height / 2
            For nummer = 0 To gedrehtpoints.Length - 1
                gedrehtpoints(nummer).X = lassopoints(nummer).X - akx
                gedrehtpoints(nummer).Y = lassopoints(nummer).Y - aky
            Next
            For nummer = 0 To gedrehtpoints.Length - 1
                Dim xneu, yneu As Single
                ' The angle is 360 minus the difference, which is the same as minus the
                ' difference. For a difference of 90, cos is 0 and sin is -1, so a relative point
                ' (10,0) becomes (0,-10).
                xneu = gedrehtpoints(nummer).X * (Math.Cos((360 - differenzwinkel) * Math.PI / 180)) _
    - gedrehtpoints(nummer).Y * Math.Sin((360 - differenzwinkel) * Math.PI / 180)
                yneu = gedrehtpoints(nummer).X * (Math.Sin((360 - differenzwinkel) * Math.PI / 180)) _
        + gedrehtpoints(nummer).Y * Math.Cos((360 - differenzwinkel) * Math.PI / 180)
                gedrehtpoints(nummer).X = xneu
                gedrehtpoints(nummer).Y = yneu
            Next
        Else
            For nummer = 0 To gedrehtpoints.Length - 1
                gedrehtpoints(nummer).X = lassopoints(nummer).X - akx
                gedrehtpoints(nummer).Y = lassopoints(nummer).Y - aky
            Next
            ' Points are relative to the box's top-left corner here. For a box 40 wide and 20 high
            ' with multx = 80 and multy = 40, the relative point (20,10) becomes (40,20).
            If multx <> 0 Or multy <> 0 Then
                multiplikatorx = multx / breite
                multiplikatory = multy / höhe
                For nummer = 0 To gedrehtpoints.Length - 1
                    gedrehtpoints(nummer).X *= multiplikatorx
                    gedrehtpoints(nummer).Y *= multiplikatory
                Next
            End If
            ' The offset is addx minus the box's X. After adding the box corner back below, a
            ' point ends at addx plus its scaled X; in the example above with addx = addy = 0, it
            ' lands at (40,20).
            If offsetx <> 0 Or offsety <> 0 Then
                For nummer = 0 To gedrehtpoints.Length - 1
                    gedrehtpoints(nummer).X += offsetx
                    gedrehtpoints(nummer).Y += offsety
                Next
            End If
        End If
        ' Restores absolute coordinates by adding back the reference point: the box centre after a
        ' rotation, or the box corner otherwise.
        For nummer = 0 To gedrehtpoints.Length - 1
            lassopoints(nummer).X = gedrehtpoints(nummer).X + akx
            lassopoints(nummer).Y = gedrehtpoints(nummer).Y + aky
            trenner = "|"
            If transformdaten.Length = 0 Then trenner = ""
            transformdaten = transformdaten & trenner & lassopoints(nummer).X.ToString & "|" & lassopoints(nummer).Y.ToString
        Next
        Return transformdaten
    End Function

End Module
