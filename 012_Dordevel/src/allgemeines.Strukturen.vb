Option Explicit On
Imports Microsoft.Win32
Imports System.Reflection.Assembly
Imports System.Globalization.CultureInfo
Imports System.Drawing.Drawing2D
Imports System.Drawing.Drawing2D.MatrixOrder
Imports System.Reflection
Imports Dordevel.FreeImage
Imports System.Convert

Partial Module allgemeines

#Region "Structs"

    Public Structure fenster
        Public x As Integer
        Public y As Integer
        Public breite As Integer
        Public hoehe As Integer
        Public status As Windows.Forms.FormWindowState
    End Structure

    Public Structure layer 'Neue Ebenenstrucktur
        Public fensternummer As Integer 'In welchem Fenster liegt die Ebene
        Public ebene As Integer 'Ordungsnummer der Ebene
        Public breite As Single 'Radiushorizontal
        Public hoehe As Single 'Radiusvertikal
        Public bild As Bitmap 'Die Ebene als Bitmap
        Public veränderungsbild As Bitmap 'Das aktuell verändernde Bild
        Public drehbild As Bitmap 'Ein Zwischenspeicher beim Drehen
        Public check As Boolean 'Ebene, aktiv, sichtbar
        Public sel As Boolean 'Die Ebene ist ausgewählt
        Public auswahl As RectangleF 'Rechteck der aktuellen Auswahl
        Public veränderung As RectangleF 'Rechteck bei Verändungen mit der Maus, nach dem Loslassen wir Inhalt des Rechtecks als neue Ebene in clp(auswahl) gespeichert
        Public lasso_auswahl As RectangleF 'Dient der speicherung der LassoAuswahl
        Public lassodatenzähler As Integer ' Zählt die Einträge an Lassodaten
        Public lassodaten As String 'Daten für die Lassoauswhal
        Public lassodatenneubeginn_ebene As Boolean
        Public lassowinkel As Single
        Public drehwinkel As Single
    End Structure

    Public Structure pczheader
        Public druckmasstab As Single
        Public ansicht As Single
        Public auflösungx As Integer
        Public auflösungy As Integer
        Public realmass As Single
        Public nully As Single
        Public breite As Single
        Public höhe As Single
        Public startx As Single
        Public starty As Single
        Public zuordnung As Integer
        Public schirm As Integer
        Public hintergrund As Integer
        Public transparente_farbe As Integer
        Public transparent As Single
        Public halbtransparenz As Single
    End Structure

    Public Structure layout
        Public art As String 'Art des Objektes
        Public druckmasstab As Single ' Verhältnis Ausdruckauf Papier
        Public realmasstab As Single 'Verhältnis Bild zum Original
        Public x As Single 'Startpunkt x-Wert 
        Public y As Single 'Startpunkt y-Wert 
        Public breite As Single 'Breite Bildobjekt
        Public höhe As Single 'Höhe Bildobjekt
        Public r_x As Single 'Rahmen Zielpunkt x wert
        Public r_y As Single 'Rahmen Zielpunkt y wert
        Public r_x1 As Single 'Rahmen Zielpunkt x wert
        Public r_y1 As Single 'Rahmen Zielpunkt y wert
        Public bild As Image 'Das Bildobjekt
        Public kleines_bild As Image 'Kleines Bild speichern
        Public horizontale_auflösung As Single 'horizontale Auflösung des Hauptbildes
        Public vertikale_auflösung As Single 'Vertikale Auflösung des Hauptbildes
        Public textinhalt As String
        Public drehwinkel As Single
        Public font_name As String
        Public font_size As Single
        Public font_style As System.Drawing.FontStyle
        Public font_anzeige As Single
        Public font_outlined As Boolean
        Public font_textrand As Integer
        Public font_brushbezeichner As Brush_definer
        Public farbe As Drawing.SolidBrush
        Public pinsel As Drawing2D.HatchBrush
        Public transparenz As Boolean 'Wurde Farbtransparenz aktiviert
        Public transparente_farbe As Color 'Die auf Transparenz zu reduzierende Farbe relativ
        Public herkunft As String
        Public bildheader As pczheader
    End Structure

    Public Structure alter_layoutheader
        Dim anzahlobj As Short
        Dim p_orientation As Short
        Dim lenbildinfos As Integer
        Dim druckerkennung As Integer
        Dim papierformat As String
        Dim hintergrundfarbe As Integer
        Dim dummy2 As Integer
        Dim dummy3 As Integer
        Dim dummy4 As Single
        Dim dummy5 As Single
    End Structure
    Public Structure layout_header
        Dim kennung As Integer
        Dim anzahl_einträge As Integer
        Dim printer_orientierung As Boolean
        Dim hintergrundfarbe As Color
        Dim printer_fläche As RectangleF
        Dim printer_rand As RectangleF
        Dim geräteauflösungx As Integer
        Dim geräteauflösungy As Integer
        Dim dummy3 As Integer
        Dim dummy4 As Integer
    End Structure

    Public Structure bildinfo
        Dim breite As Integer
        Dim hoehe As Integer
        Dim xaufl As Integer
        Dim yaufl As Integer
        Dim farbtiefe As Integer
    End Structure

    Public Structure druckerauflösung_alt
        Dim x As Integer
        Dim y As Integer
    End Structure

    Public Structure fe_info 'Neue Fensterstrucktur und einzelne Elemente aus Hauptprogramm übernehmer
        Public fe_tag As Integer 'Enthält den enzigartige Tagebezeichnung
        Public fe_name As String 'Dient der Aufnahme des enstprechenden Pfades
        Public fe_file As String 'Enthält den Namen der Datei aus Lesbarkeitsgründen
        Public fe_bild As Integer 'Closebefehl führt zur rücksetzung aller Fensterdaten ohne ShowNew bleibt der Eintrag
        Public fe_lassodatenzaehler As Integer 'speichert Lassodatenanzahl
        Public fe_lassodaten As String 'Enthält die Lassodaten zur Aktuellen Form ( Umbreche mit -1,-2 usw) und -99 , z.B  10,20,30,40,-1,34,34,34,-2
        Public fe_lassoneubeginn As Boolean 'Dient der Unterbrechung eines Polylassos, normal true
        Public fe_posx As Single
        Public fe_posy As Single
        Public fe_width As Single
        Public fe_height As Single
        ''' <summary>
        ''' Zoom in percent. The text helpers divide it by 100, so 100 draws at image size.
        ''' </summary>
        Public fe_ansicht As Single
        Public fe_xaufl As Integer
        Public fe_yaufl As Integer
        Public fe_farbtiefe As Integer
        Public fe_format As FIF
        Public fe_gespeichert As Boolean 'Bild im Originalformat frisch gespeichert, braucht vorläufig nicht mehr gesichtert zu werden. Zuletzt gespeicherern Status erhalten.
        Public fe_geändert As Boolean 'Bild hat sich bis zur letzen Speicherung verändert, speichern notwendig
        Public fe_gif As Boolean 'Es handelt sich um ein GIF, animation muss unterbrochen werden.
        Public fe_auswahl As Rectangle 'Auswahl des Bereiches
        Public fe_linie_start As Point   'Bemassung Linie Start
        Public fe_linie_end As Point   'Bemassung Linie ende
        Public fe_druckmass As Single 'Druckmaßstab gegenüber dem originalbild prozentzahl, 100% ist gleich Größe wie Originalbild
        Public fe_realmass As Single 'Endmaß in Millimeter
        Public fe_linie As Single 'Wert ist geometrische Linienlänge in Pixels
        Public fe_pczinfo As pczheader 'Erweiterter Header für PCZ
        Public fe_bemassung As String 'Schreibt Text über Bemassungslinie
        Public fe_hintergrundfarbe As Color 'Neu 2.1.7
        Public fe_transparente_farbe As Color
        Public fe_undozaehler As Integer
        Public fe_ausschnittstart As PointF 'Wert beim Start des verschiebens eines Ausschnittes
        Public fe_datum As Date 'Nouveau 2.3.8
        Public fe_größe As Integer
        Public fe_vignettenbreite As Integer
        Public fe_vignettenfarbe As Color
        Public fe_vignettenart As String
    End Structure

    ''' <summary>
    ''' Holds edges rather than position and size, as filled by umhüllung_pfad with already zoomed
    ''' values.
    ''' </summary>
    Public Structure rechteckf 'Floatrectangle
        Public left As Single
        Public right As Single
        Public top As Single
        Public bottom As Single
    End Structure

    Public Structure textinfo 'Neu zum eintragen in das Structurearray der Bildinformationenen, Begin ab Version 5.9
        Dim inhalt As String 'Schreibt Text ins array
        Dim fontname As String 'Enthält den Namen des Fonts
        Dim fontgrösse As Single 'Fontgröße reell gemesen in Pixel
        Dim farbe As Color 'Farbwert des Pinsels
        ''' <summary>
        ''' pfadtext reads this as a SolidBrush whenever brushbezeichner.art is empty or names the
        ''' solid brush type.
        ''' </summary>
        Dim fontfarbe As Brush
        Public brushbezeichner As Brush_definer 'Wird nach Formular enfernt d.h. vorerst hier bleiben
        Dim fontdarstellung As FontStyle
        ''' <summary>
        ''' Stored at image scale; pfadtext multiplies x and y by the zoom factor before drawing.
        ''' </summary>
        Dim x As Single 'Vor x wert
        Dim y As Single 'y Startwert bei Texteingabe
        Dim winkel As Single 'Dient der Festlegung des Winkels in Grad
        Dim cursor_pos As Integer 'Enthält Cursorwert
        Dim einheit As String 'Enthält die Einheit in der der Bildtext ursprünglich erfasst wurde, mm ino oder pixels
        Dim höhe_in_einheit As Single 'Gemessene textzeilenhöhe als Einheit und herausfinden errechenbarer faktore, um in pixels umzurechnen
        ''' <summary>
        ''' When set, pfadtext strokes the glyph path in black after filling it.
        ''' </summary>
        Public outlined As Boolean 'Neu ab 3.3
        ''' <summary>
        ''' Pen width of that outline; it is not scaled by the zoom.
        ''' </summary>
        Public textrand As Integer 'Neu ab 3.3
    End Structure

    Public Structure ebenen_textelement 'neu 2.0 wird gelöscht von undo
        Dim ebene As Integer 'Ebennummer
        Dim te As textinfo 'Text Element Strucktur
    End Structure

    Public Structure Füllmuster 'Wird erst ab 3.0.3 zum Pinselmachen benutzt
        Dim Polifüll As HatchBrush
        Dim Rectfüll As HatchBrush
        Dim Curvefüll As HatchBrush
        Dim Ellipsfüll As HatchBrush
        Dim Layout_Rectfüll As HatchBrush
        Dim layout_Ellipsfüll As HatchBrush
        Dim layout_Kreisfüll As HatchBrush
    End Structure

    Public Structure programm_ini
        Dim fe As fenster
        Dim jpgquality As Integer
        Dim anzahl_undos As Integer
        Dim nach_updates_suchen As Boolean
        Dim an_fenster_anpassen As Boolean
        Dim mehrseiten As Boolean
        Dim neubild_einheit As String
        Dim layout_druckbreite As Single
        Dim layout_druckhöhe As Single
        Dim layout_druckseitenformat As String
        Dim layoutlinks As Integer
        Dim layoutrechts As Integer
        Dim layoutoben As Integer
        Dim layoutunten As Integer
        Dim feste_breite As Single
        Dim feste_hoehe As Single
        Dim einheit As String
        Dim layout_geändert As Boolean
        Dim layout_höhe As Integer
        Dim layout_breite As Integer
        Dim layout_x As Integer
        Dim layout_y As Integer
        Dim layout_masstab As Single
        Dim layout_querformat As Boolean
        Dim grafik_liniendicke As Integer
        Dim grafik_radiergummidicke As Integer
        Dim grafik_parallelendicke As Integer
        Dim grafik_parallelenbreite As Integer
        Dim grafik_sprühdoosenbreite As Integer
        Dim grafik_sprühintensität As Integer
        Dim grafik_farbe As Color
        Dim transparentwert As Integer
        Dim grafik_randfarbe As Color
        Dim radradius As Single
        Dim raddicke As Single
        Dim nabenradius As Single
        Dim nabeninnenradius As Single
        Dim speichenzahl As Integer
        Dim speichendicke_aussen As Single
        Dim speichendicke_innen As Single
        Dim drehwinkel As Single
        Dim radfarbe As Color
        Dim transparent As Boolean
        Dim radeinheit As Integer
        Dim radbelag As Boolean
        Dim radunterteilung As Boolean
        Dim neuesbild_width As Single
        Dim neuesbild_height As Single
        Dim neuesbild_einheiten As Integer
        Dim neuesbild_aufloesung As Integer
        Dim neuesbild_hintergrundfarbe As Integer
        Dim bildtext_name As String
        Dim bildtext_groesse As Integer
        Dim bildtext_farbe As Color
        Dim bildtext_winkel As Single
        Dim bildtext_art As FontStyle
        Dim bildtext_einheit As String
        Dim bildtext1_name As Integer
        Dim bildtext1_groesse As Integer
        Dim bildtext1_farbe As Color
        Dim bildtext1_winkel As Single
        Dim bildtext1_art As FontStyle
        Dim bildtext1_einheit As String
        Dim bildtext_outlined As Boolean
        Dim klonepinselbreite As Integer
        Dim trapez_oberkante As Single
        Dim trapez_unterkante As Single
        Dim trapez_links As Single
        Dim trapez_rechts As Single
        Dim trapez_ob As Boolean
        Dim trapez_un As Boolean
        Dim trapez_re As Boolean
        Dim trapez_li As Boolean
        Dim trapez_farbe As Color
        Dim trapez_transparenz As Boolean
        Dim trapez_einheit As String
        Dim spiegelung_verkehrt As Boolean
        Dim spiegelung_vertikal As Boolean
        Dim stern_radius_aussen_x As Single
        Dim stern_radius_aussen_y As Single
        Dim stern_radius_innen_x As Single
        Dim stern_radius_innen_y As Single
        Dim stern_zackenanzahl As Integer
        Dim stern_startwinkel As Single
        Dim stern_einheiten As String
        Dim stern_innenfarbe As Color
        Dim stern_transparent As Boolean
        Dim stern_innen As Color
        Dim stern_innen_transparent As Boolean
        Dim vieleck_breite As Single
        Dim vieleck_höhe As Single
        Dim vieleck_ecken As Integer
        Dim vieleck_einheiten As Integer
        Dim vieleck_parallelfarbe As Color
        Dim vieleck_füllfarbe As Color
        Dim trommel_breite As Single
        Dim trommel_hoehe As Single
        Dim trommel_randbreite As Single
        Dim trommel_kippwinkel As Single
        Dim trommel_spann As Integer
        Dim trommel_spannbreite As Single
        Dim trommel_einheiten As Integer
        Dim pfeil_breite As Single
        Dim pfeil_laenge As Single
        Dim pfeil_spitzenhöhe As Single
        Dim pfeil_spitzenbreite As Single
        Dim pfeil_winkel As Single
        Dim pfeil_einheiten As Integer
        Dim pfeil_parallelfarbe As Color
        Dim pfeil_füllfarbe As Color
        Dim pfeil_randdicke As Integer
        Dim wasserzeichen_transparenz As Integer
        Dim wasserzeichen_schatten As Integer
    End Structure

    Public Structure Brush_definer
        ''' <summary>
        ''' Brush type name. Empty or "System.Drawing.SolidBrush" makes pfadtext use
        ''' textinfo.fontfarbe; any other value goes to make_brush.
        ''' </summary>
        Dim art As String
        Dim unterart As LinearGradientMode
        Dim unterart_hatch As HatchStyle
        Dim ausschnitt As Rectangle
        Dim startcolor As Color
        Dim endcolor As Color
        Dim Foto As Bitmap
        Dim outlined As Boolean
        Dim textrand As Integer
    End Structure

#End Region

#Region "Closebilder"

    ''' <summary>
    ''' Draws Text as a filled glyph path at the current window's zoom, rotated by winkel degrees
    ''' about its own top-left corner, with an optional black outline. The caller's Graphics keeps
    ''' the AntiAlias smoothing mode set here.
    ''' </summary>
    Public Sub pfadtext(ByVal graf As Graphics, ByVal tinf As textinfo, ByVal Text As String, ByVal winkel As Single)
        Dim path As New Drawing2D.GraphicsPath
        Dim myBrush As Brush
        Dim p As New Point ' Linkobere Ecke des Textes
        Dim matix As New System.Drawing.Drawing2D.Matrix
        Dim Fontfamilie As New FontFamily(tinf.fontname)
        ' fe_ansicht is a percentage, so 150 gives a factor of 1.5. Position and font size are
        ' both scaled, so the text keeps its place and size relative to the zoomed image.
        Dim Vergrößerungsfaktor As Single = info(aktuelles_fenster).fe_ansicht / 100
        ' p is an integer Point, so the scaled Single is rounded. With x = 33 at 125 %, 41.25
        ' becomes 41.
        p.X = tinf.x * Vergrößerungsfaktor
        p.Y = tinf.y * Vergrößerungsfaktor
        path.AddString(Text, Fontfamilie, tinf.fontdarstellung, tinf.fontgrösse * Vergrößerungsfaktor, p, StringFormat.GenericDefault)
        With tinf.brushbezeichner
            ' In Visual Basic a Nothing string compares as empty. An unset art therefore takes the
            ' solid-colour branch, like an explicit SolidBrush.
            If .art > "" And Not .art = "System.Drawing.SolidBrush" Then
                myBrush = make_brush(tinf.brushbezeichner)
            Else
                ' Here fontfarbe must hold a SolidBrush, or the conversion throws.
                Dim solid As SolidBrush = tinf.fontfarbe
                myBrush = New SolidBrush(solid.Color)
            End If
        End With
        ' Zero and a full turn draw the same text, so these angles skip the transform.
        If winkel <> 0 And winkel <> 360 Then
            ' The pivot is the already scaled corner. umhüllung_pfad relies on this to get the
            ' same box by scaling after rotation.
            matix.RotateAt(winkel, p)
            path.Transform(matix)
        End If
        graf.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' Winding fills overlapping contours of a glyph fully instead of leaving them hollow.
        path.FillMode = Drawing2D.FillMode.Winding
        graf.FillPath(myBrush, path)
        ' The outline is stroked after the fill so it lies on top of the glyph edges. Half the pen
        ' width falls outside the filled shape.
        If tinf.outlined Then
            Using randstift As New Pen(Color.Black, CSng(tinf.textrand))
                graf.DrawPath(randstift, path)
            End Using
        End If

        path.Dispose()
        myBrush.Dispose()
        Fontfamilie.Dispose()
        matix.Dispose()


    End Sub


    ''' <summary>
    ''' Returns the screen-space bounding box of Text rotated by winkel degrees about p. Font size
    ''' and p are taken unscaled, and only the result is multiplied by the zoom.
    ''' </summary>
    Function umhüllung_pfad(ByVal Text As String, ByVal Fo As Font, ByVal p As Point, ByVal winkel As Single) As rechteckf
        ' Dieser Umhüllungspfad ist nur zum Ermitteln der Winkelausbreitung gedacht.
        Dim Umhüllung As rechteckf
        Dim matix As New System.Drawing.Drawing2D.Matrix
        Using path As New Drawing2D.GraphicsPath
            Dim Vergrößerungsfaktor As Single = info(aktuelles_fenster).fe_ansicht / 100
            path.AddString(Text, Fo.FontFamily, Fo.Style, Fo.Size, p, StringFormat.GenericDefault)
            Dim zehrpunkt As New PointF 'Drehpunkt
            zehrpunkt.X = path.GetBounds.Width / 2
            zehrpunkt.Y = path.GetBounds.Height / 2
            ' The rotation is applied even at 0 degrees, where it is the identity and leaves the
            ' bounds unchanged.
            matix.RotateAt(winkel, p)
            path.Transform(matix)
            ' Scaling the rotated bounds by the zoom gives the same box as rotating text already
            ' scaled about a scaled pivot. At 200 %, a left edge of 10 becomes 20.
            Umhüllung.left = path.GetBounds.Left * Vergrößerungsfaktor
            Umhüllung.right = path.GetBounds.Right * Vergrößerungsfaktor
            Umhüllung.top = path.GetBounds.Top * Vergrößerungsfaktor
            Umhüllung.bottom = path.GetBounds.Bottom * Vergrößerungsfaktor
            matix.Dispose()
        End Using
        Return Umhüllung
    End Function

    ''' <summary>
    ''' Paints rand + 1 nested outlines inward from the x, y, brei, hoe frame. They fade from opaque
    ''' at the edge to transparent inside, as an ellipse or, when Rechteck is set, a rectangle.
    ''' </summary>
    Public Sub Vignette_a(ByVal x As Integer, ByVal y As Integer, ByVal brei As Integer, ByVal hoe As Integer, ByVal rand As Integer, ByVal ger As Graphics, ByVal Rechteck As Boolean, ByVal farbe As Color)
        'Von aussen nach innen wird alpha kleiner, das Muster von alpha richtet sich nach Randbreite und der Grundfarbe,die über parameter kommt.
        Dim d As Single 'Dient der Differenzberechnung bei den Farbtönen
        Dim p As Pen
        ' Non-positive sizes, a non-positive border width or an empty Color leave the Graphics
        ' untouched. The check on rand also keeps the division below from seeing zero.
        If brei <= 0 Or hoe <= 0 Or rand <= 0 Or Not farbe <> Nothing Then Exit Sub
        If brei > 0 And hoe > 0 Then
            ' Alpha step per ring. With rand = 5, d = 51, so the rings get alpha 255, 204, 153,
            ' 102, 51 and 0.
            d = 255 / rand 'Differenzberechnung von aussen nach innen
            ' k includes rand, so the innermost ring reaches alpha 0 and blends into the untouched
            ' interior.
            For k = 0 To rand
                ' Each ring is inset by one pixel per side but drawn two pixels wide, so
                ' neighbours overlap and leave no gaps.
                p = New Pen(Color.FromArgb(255 - (k * d), farbe.R, farbe.G, farbe.B), 2)
                ' Miter joins keep the rectangle corners sharp instead of rounding them off.
                p.LineJoin = Drawing2D.LineJoin.Miter
                p.StartCap = Drawing2D.LineCap.Flat
                p.EndCap = Drawing2D.LineCap.Flat
                If Not Rechteck Then
                    ger.DrawEllipse(p, New Rectangle(x + k, y + k, brei - 2 * k, hoe - 2 * k))
                    p.Dispose()
                Else
                    ger.DrawRectangle(p, New Rectangle(x + k, y + k, brei - 2 * k, hoe - 2 * k))
                    p.Dispose()
                End If

            Next
        End If
    End Sub

#End Region

End Module
