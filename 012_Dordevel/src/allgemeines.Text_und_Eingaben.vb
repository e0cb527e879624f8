' Module-level helpers that render text onto bitmaps, build brushes, edit typed text, run hit
' tests and key filters, find free or matching slots in the shared `info` and `bilder` arrays,
' crop lasso selections and test registration keys. `schreibe_text` draws text through helper
' bitmaps whose background colour is then keyed out as transparent. `schreibe_text_neu` scales a
' `textinfo` and hands it to `pfadtext`, building a gradient brush from `make_brush` first when
' needed. Several routines read shared state directly: the `Hauptfenster` and `layout1` controls,
' `info(aktuelles_fenster)`, and `bilder`. The slot searches return 999 as their not-found marker.
Partial Module allgemeines

    Sub schreibe_text(ByVal ti As textinfo, ByVal bild As Bitmap, ByVal masstab As Single, ByVal grundfarbe As Color, Optional ByVal qu As Integer = 1)
        'bekommt ti sowie das Bitmap auf das dass Objekt geschrieben werden soll,
        'das umgebende Rechteck wird als Maske geladen und das Rechteck entsprechend gefüllt,
        'zum Schluss wird als Objekt in der übergebenen Farbe die Schrift in das Rechteck geschrieben
        'und das Rechteck entsprechend gedreht zurückgegeben.

        Dim fam As FontFamily

        ' Empty text draws nothing; the font family and font are only created inside this branch.
        If ti.inhalt.Length > 0 Then
            fam = New FontFamily(ti.fontname)

            Dim f As Font
            ' Some families do not support every style, and the Font constructor then throws, so
            ' the stored style is tried first, then Regular, Bold and Italic. Underline is the
            ' final attempt and is not caught.
            Try
                f = New Font(ti.fontname, ti.fontgrösse * masstab, ti.fontdarstellung, GraphicsUnit.Pixel)
            Catch
                Try
                    f = New Font(ti.fontname, ti.fontgrösse * masstab, FontStyle.Regular, GraphicsUnit.Pixel)
                Catch
                    Try
                        f = New Font(ti.fontname, ti.fontgrösse * masstab, FontStyle.Bold, GraphicsUnit.Pixel)
                    Catch
                        Try
                            f = New Font(ti.fontname, ti.fontgrösse * masstab, FontStyle.Italic, GraphicsUnit.Pixel)
                        Catch
                            f = New Font(ti.fontname, ti.fontgrösse * masstab, FontStyle.Underline, GraphicsUnit.Pixel)
                        End Try
                    End Try
                End Try
            End Try


            Dim kleines_bild As Bitmap

            Dim hp As New PointF(ti.x * masstab, ti.y * masstab)

            Using g As Graphics = Graphics.FromImage(bild)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                Dim stringsize As SizeF = g.MeasureString(ti.inhalt, f)
                ' The helper bitmap is sized to the measured string in pixels. It is created on
                ' both paths but drawn only when the text is unrotated.
                kleines_bild = New Bitmap(CInt(stringsize.Width), CInt(stringsize.Height))


                Using k_g As Graphics = Graphics.FromImage(kleines_bild)
                    k_g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    ' With qu = 1 the text is drawn without antialiasing, so no edge pixel is
                    ' blended with grundfarbe. Blended pixels would survive the later
                    ' MakeTransparent, which removes only the exact colour.
                    If qu = 1 Then
                        k_g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
                    Else
                        k_g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                    End If
                    k_g.Clear(grundfarbe)


                    ' A winkel of 360 marks unrotated text, drawn at the helper bitmap's origin.
                    ' Any other angle goes through the larger intermediate bitmap below.
                    If ti.winkel = 360 Then
                        k_g.DrawString(ti.inhalt, f, ti.fontfarbe, 0, 0)

                        ti.outlined = Hauptfenster.Textart_outlined.Checked And Hauptfenster.Textart_outlined.Enabled
                        ' Val of an empty or non-numeric field is 0, so the border width is at
                        ' least 1.
                        ti.textrand = Math.Max(1, Val(Hauptfenster.Randdicke.Text))
                    Else
                        Dim groesstemass, kleinstesmass As Single
                        groesstemass = Math.Max(stringsize.Width, stringsize.Height)
                        kleinstesmass = Math.Min(stringsize.Width, stringsize.Height)
                        ' The square is twice the larger text side so the rotated text fits around
                        ' its centre. Example: text measuring 200×40 gives a 400×400 bitmap.
                        Dim Zwischenbitmap As New Bitmap(CInt(2 * groesstemass), CInt(2 * groesstemass))

                        Using zwbg As Graphics = Graphics.FromImage(Zwischenbitmap)
                            zwbg.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
                            zwbg.Clear(grundfarbe)

                            ' RotateTransform rotates every coordinate drawn afterwards. The start
                            ' point is therefore passed through drehe_punkt with the opposite
                            ' angle before the transform is set.
                            Dim strpoint As PointF = drehe_punkt(groesstemass, groesstemass, -ti.winkel)
                            zwbg.RotateTransform(ti.winkel)

                            zwbg.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                            zwbg.DrawString(ti.inhalt, f, ti.fontfarbe, strpoint)

                            zwbg.ResetTransform()
                            Zwischenbitmap.MakeTransparent(grundfarbe)
                            ' Offsetting by groesstemass places the centre of the intermediate
                            ' bitmap at hp. With the 400×400 example, it is drawn from hp.X − 200,
                            ' hp.Y − 200.
                            g.DrawImage(Zwischenbitmap, hp.X - groesstemass, hp.Y - groesstemass, Zwischenbitmap.Width, Zwischenbitmap.Height)

                        End Using
                        Zwischenbitmap.Dispose()
                    End If

                End Using
                ' Only the unrotated path still has to copy its helper bitmap. The rotated text
                ' was already drawn inside the Using block.
                If ti.winkel = 360 Then
                    kleines_bild.MakeTransparent(grundfarbe)
                    g.DrawImage(kleines_bild, hp.X, hp.Y, kleines_bild.Width, kleines_bild.Height)
                End If
                kleines_bild.Dispose()
                f.Dispose()
            End Using
            fam.Dispose()
        End If
    End Sub

    Sub schreibe_text_neu(ByVal temptext As textinfo, ByRef bild As Bitmap, ByVal masstab As Single, Optional ByVal qu As Integer = 1)
        'bekommt ti sowie das Bitmap auf das dass Objekt geschrieben werden soll,

        Dim f As Font

        ' A font size of 0 or less cannot build a font. The user gets a message and nothing is
        ' drawn.
        If temptext.fontgrösse > 0 Then

            ' Same style fallback chain as in schreibe_text. Underline is the final attempt and is
            ' not caught.
            Try
                f = New Font(temptext.fontname, temptext.fontgrösse * masstab, temptext.fontdarstellung, GraphicsUnit.Pixel)
            Catch
                Try
                    f = New Font(temptext.fontname, temptext.fontgrösse * masstab, FontStyle.Regular, GraphicsUnit.Pixel)
                Catch
                    Try
                        f = New Font(temptext.fontname, temptext.fontgrösse * masstab, FontStyle.Bold, GraphicsUnit.Pixel)
                    Catch
                        Try
                            f = New Font(temptext.fontname, temptext.fontgrösse * masstab, FontStyle.Italic, GraphicsUnit.Pixel)
                        Catch
                            f = New Font(temptext.fontname, temptext.fontgrösse * masstab, FontStyle.Underline, GraphicsUnit.Pixel)
                        End Try
                    End Try
                End Try
            End Try
            ' Graphics.FromImage throws for indexed pixel formats. A 1-bit image is first redrawn
            ' into a new default-format bitmap, and the caller's reference is replaced through
            ' ByRef.
            If bild.PixelFormat = Drawing.Imaging.PixelFormat.Format1bppIndexed Then
                Dim powerbild As New Bitmap(bild.Width, bild.Height)
                Using powerbg As Graphics = Graphics.FromImage(powerbild)
                    powerbg.DrawImage(bild, 0, 0, bild.Width, bild.Height)
                End Using
                bild = CType(powerbild.Clone, Bitmap)
                powerbild.Dispose()
            End If

            Dim g As Graphics = Graphics.FromImage(bild)
            Try
                Dim hp As New PointF(temptext.x * masstab, temptext.y * masstab)
                ' A linear gradient needs a rectangle to span. It gets the bounds of the rotated
                ' text path from umhüllung_pfad, so the gradient runs across the text itself.
                ' LinearGradientBrush throws for a rectangle with zero width or height.
                If temptext.brushbezeichner.art = "System.Drawing.Drawing2D.LinearGradientBrush" Then
                    Dim brusharea As rechteckf = umhüllung_pfad(temptext.inhalt, f, New Point(hp.X, hp.Y), temptext.winkel)
                    Dim ausschnitt As New Rectangle(brusharea.left, brusharea.top, brusharea.right - brusharea.left, brusharea.bottom - brusharea.top)
                    temptext.brushbezeichner.ausschnitt = ausschnitt
                    temptext.brushbezeichner.outlined = Hauptfenster.Textart_outlined.Checked
                    temptext.fontfarbe = make_brush(temptext.brushbezeichner)
                End If
                If qu = 1 Then
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixel
                Else
                    g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit
                End If

                ' Position and size are scaled in temptext itself because pfadtext receives the
                ' textinfo rather than the font created above. That font serves only to measure
                ' the gradient area.
                temptext.x = hp.X
                temptext.y = hp.Y
                temptext.fontgrösse = temptext.fontgrösse * masstab
                pfadtext(g, temptext, temptext.inhalt, temptext.winkel)
                f.Dispose()
            Finally
                If g IsNot Nothing Then g.Dispose()
            End Try

        Else
            MsgBox("Beim Erstellen der Schrift hat sich ein Fehler ergeben, bewegen Sie die Schrift kurz mit der Maus und versuchen Sie es nochmal!")
        End If
    End Sub

    Function bearbeite_text(ByVal te As String, ByVal buchstabe As Char) As String
        Dim tmp As String = te
        ' The argument is the typed character code, not a key code.
        Select Case Asc(buchstabe)
            ' Code 8, backspace: removes the last character. If a CR is left at the end, it is
            ' removed as well, so one press deletes a whole CrLf pair. Example: "ab" & vbCrLf
            ' becomes "ab" & vbCr, then "ab". Empty text stays empty.
            Case 8
                If tmp.Length > 0 Then
                    tmp = tmp.Substring(0, Math.Max(0, tmp.Length - 1))
                    If tmp.Length > 0 Then
                        If tmp.Substring(tmp.Length - 1, 1) = vbCr Then
                            tmp = tmp.Substring(0, Math.Max(0, tmp.Length - 1))
                        End If
                    End If

                End If
            ' Code 13, Enter, appends a full CrLf, which the backspace branch removes as a pair.
            Case 13
                tmp = tmp & vbCrLf
            ' Code 22 is the character that Ctrl+V produces. It appends the clipboard text, if
            ' any, at the end.
            Case 22
                If Clipboard.ContainsText Then
                    tmp = tmp & Clipboard.GetText
                End If
            Case Else
                tmp = tmp & buchstabe
        End Select
        Return tmp
    End Function


    Function make_brush(ByVal bru As Brush_definer) As Brush

        ' bru.art is compared with full brush type names. Any other value, including an empty one,
        ' gives a solid black brush.
        Select Case bru.art
            Case "System.Drawing.Drawing2D.LinearGradientBrush"
                Return New System.Drawing.Drawing2D.LinearGradientBrush(bru.ausschnitt, bru.startcolor, bru.endcolor, bru.unterart)
            Case "System.Drawing.Drawing2D.HatchBrush"
                Return New System.Drawing.Drawing2D.HatchBrush(bru.unterart_hatch, bru.startcolor, bru.endcolor)
            Case "System.Drawing.TextureBrush"
                Return New System.Drawing.TextureBrush(bru.Foto)
            Case "System.Drawing.SolidBrush"
                Return New System.Drawing.SolidBrush(bru.startcolor)
            Case Else
                Return New System.Drawing.SolidBrush(Drawing.Color.Black)

        End Select

    End Function


    Function im_ausschnitt(ByVal fenster As Integer, ByVal x As Integer, ByVal y As Integer) As Boolean
        With info(fenster)
            ' An empty selection counts as no hit. Otherwise all four edges are inclusive: X = 10
            ' and Width = 5 accept x from 10 through 15.
            If .fe_auswahl.Width > 0 And .fe_auswahl.Height > 0 Then
                Return x >= .fe_auswahl.X And x <= .fe_auswahl.X + .fe_auswahl.Width And y >= .fe_auswahl.Y And y <= .fe_auswahl.Y + .fe_auswahl.Height
            Else
                Return False
            End If
        End With
    End Function

    Function im_rechteck(x As Single, y As Single, ByVal rechteck As rechteckf) As Boolean
        Dim ergebnis As Boolean = False

        ' Both edges are inclusive. If left is greater than right, or top greater than bottom, no
        ' point matches.
        Dim breite As Boolean = (x >= rechteck.left And x <= rechteck.right)
        Dim hoehe As Boolean = (y >= rechteck.top And y <= rechteck.bottom)

        ergebnis = breite And hoehe

        Return ergebnis
    End Function

    Function GetInfoFromFile(ByVal filename As String) As bildinfo
        Dim information As bildinfo
        information.breite = 0
        information.hoehe = 0
        information.xaufl = 0
        information.yaufl = 0
        information.farbtiefe = 0
        ' All fields stay 0 when the file is missing or FreeImage cannot load it, so callers can
        ' test for a zero width.
        If IO.File.Exists(filename) Then
            Dim imfo As FreeImage.FIBITMAP
            ' The file is always loaded as BMP, whatever its extension.
            imfo = FreeImage.FreeImage_Load(FreeImage.FIF.Fif_BMP, filename, 0)
            ' A handle of 0 means the load failed. Only a loaded bitmap is read and then unloaded.
            If imfo.hand <> 0 Then
                information.breite = FreeImage.FreeImage_GetWidth(imfo)
                information.hoehe = FreeImage.FreeImage_GetHeight(imfo)
                ' FreeImage reports dots per metre; multiplying by 0.0254 gives dots per inch.
                ' Example: 3780 gives 96.012.
                information.xaufl = FreeImage.FreeImage_GetDotsPerMeterX(imfo) * 0.0254
                information.yaufl = FreeImage.FreeImage_GetDotsPerMeterY(imfo) * 0.0254
                information.farbtiefe = FreeImage.FreeImage_GetBPP(imfo)
                FreeImage.FreeImage_Unload(imfo)
                GetInfoFromFile = information
            Else
                GetInfoFromFile = information
            End If
        Else
            GetInfoFromFile = information
        End If

    End Function

    Function fensterobjekt(ByVal fenummer As Integer) As Form
        For Each f As Form In Hauptfenster.MdiChildren
            ' Tag is compared with the number as an object, so the first MDI child whose tag
            ' equals fenummer is returned. The result is Nothing when none matches.
            If f.Tag = fenummer Then
                Return f
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first index below 100 whose bilder entry is Nothing. Index 100 ends the search
    ''' but is never returned; 999 signals that no slot was found.
    ''' </summary>
    Function freier_bildindex() As Integer
        Dim fi_index As Integer = -1
        Do
            fi_index = fi_index + 1
        Loop Until bilder(fi_index) Is Nothing Or fi_index = 100
        If fi_index < 100 Then
            Return fi_index
        Else
            Return 999
        End If
    End Function

    ''' <summary>
    ''' Returns the first info slot below 100 with an empty fe_name, or 999 when there is none.
    ''' </summary>
    Function freies_fenster() As Integer
        Dim fi_index As Integer = -1
        Do
            fi_index = fi_index + 1
        Loop Until info(fi_index).fe_name = "" Or fi_index = 100
        If fi_index < 100 Then
            Return fi_index
        Else
            Return 999
        End If
    End Function

    ''' <summary>
    ''' Returns the first info slot below 100 whose fe_tag equals nummer, or 999 when none matches.
    ''' </summary>
    Function fensterplatz(ByVal nummer As Integer) As Integer
        Dim fi_index As Integer = -1
        Do
            fi_index = fi_index + 1
        Loop Until info(fi_index).fe_tag = nummer Or fi_index = 100
        If fi_index < 100 Then
            Return fi_index
        Else
            Return 999
        End If
    End Function

    ''' <summary>
    ''' Key filter for decimal input: both digit rows, comma and numpad decimal, numpad minus,
    ''' editing keys, and Ctrl+V and Ctrl+C for clipboard use. The whole key value must match, so a
    ''' modifier combination passes only where it is listed.
    ''' </summary>
    Public Function nursingle(ByVal key As Keys) As Boolean
        Select Case key
            Case Keys.NumPad0, Keys.NumPad1, Keys.NumPad2, Keys.NumPad3, Keys.NumPad4, Keys.NumPad5, Keys.NumPad6, Keys.NumPad7, Keys.NumPad8, Keys.NumPad9,
                Keys.D0, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.D9, Keys.Oemcomma, Keys.Decimal, Keys.Back, Keys.Delete, Keys.Left, Keys.Right, Keys.Insert, Keys.Subtract, Keys.V + Keys.Control, Keys.C + Keys.Control
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Key filter for whole numbers: digits, both minus keys and the editing keys. No decimal
    ''' separator is accepted.
    ''' </summary>
    Public Function nurinteger(ByVal key As Keys) As Boolean
        Select Case key
            Case Keys.NumPad0, Keys.NumPad1, Keys.NumPad2, Keys.NumPad3, Keys.NumPad4, Keys.NumPad5, Keys.NumPad6, Keys.NumPad7, Keys.NumPad8, Keys.NumPad9,
                Keys.D0, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.D9, Keys.Back, Keys.Delete, Keys.Left, Keys.Right, Keys.OemMinus, Keys.Subtract
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Like nurinteger but without either minus key, so only digits and the editing keys pass.
    ''' </summary>
    Public Function nur_positiv(ByVal key As Keys) As Boolean
        Select Case key
            Case Keys.NumPad0, Keys.NumPad1, Keys.NumPad2, Keys.NumPad3, Keys.NumPad4, Keys.NumPad5, Keys.NumPad6, Keys.NumPad7, Keys.NumPad8, Keys.NumPad9,
                Keys.D0, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.D9, Keys.Back, Keys.Delete, Keys.Left, Keys.Right
                Return True
            Case Else
                Return False
        End Select
    End Function


    ''' <summary>
    ''' Key filter for names: top-row digits, letters and Oem1, Oem7 and Oemtilde, each with or
    ''' without Shift, plus space and the navigation and deletion keys. Numpad digits are not
    ''' accepted.
    ''' </summary>
    Public Function nurbuchstaben(ByVal key As Keys) As Boolean
        Select Case key
            Case Keys.D0, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.D9, Keys.A, Keys.B, Keys.C, Keys.D, Keys.E, Keys.F, Keys.G, Keys.H, Keys.I, Keys.J, _
                            Keys.K, Keys.L, Keys.M, Keys.N, Keys.O, Keys.P, Keys.Q, Keys.R, Keys.S, Keys.T, Keys.U, Keys.V, Keys.W, Keys.X, Keys.Y, Keys.Z, Keys.Oem1, Keys.Oem7, Keys.Oemtilde, Keys.A + Keys.Shift, Keys.B + Keys.Shift, Keys.C + Keys.Shift, Keys.D + Keys.Shift, _
                            Keys.E + Keys.Shift, Keys.F + Keys.Shift, Keys.G + Keys.Shift, Keys.H + Keys.Shift, Keys.I + Keys.Shift, Keys.J + Keys.Shift, Keys.K + Keys.Shift, Keys.L + Keys.Shift, Keys.M + Keys.Shift, Keys.N + Keys.Shift, Keys.O + Keys.Shift, Keys.P + Keys.Shift, Keys.Q + Keys.Shift, Keys.R + Keys.Shift, Keys.S + Keys.Shift, Keys.T + Keys.Shift, Keys.U + Keys.Shift, Keys.V + Keys.Shift, Keys.W + Keys.Shift, Keys.X + Keys.Shift, Keys.Y + Keys.Shift, _
                            Keys.Z + Keys.Shift, Keys.Oem1 + Keys.Shift, Keys.Oem7 + Keys.Shift, Keys.Oemtilde + Keys.Shift, Keys.Back, Keys.Left, Keys.Right, Keys.Delete, Keys.End, Keys.Home, Keys.Space
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Accepts everything nurbuchstaben accepts, plus numpad digits and both minus keys. Select
    ''' Case uses the first matching branch, so keys repeated in the second branch make no
    ''' difference.
    ''' </summary>
    Public Function keine_sonderzeichen(ByVal key As Keys) As Boolean
        Select Case key
            Case Keys.D0, Keys.D1, Keys.D2, Keys.D3, Keys.D4, Keys.D5, Keys.D6, Keys.D7, Keys.D8, Keys.D9, Keys.A, Keys.B, Keys.C, Keys.D, Keys.E, Keys.F, Keys.G, Keys.H, Keys.I, Keys.J, _
                            Keys.K, Keys.L, Keys.M, Keys.N, Keys.O, Keys.P, Keys.Q, Keys.R, Keys.S, Keys.T, Keys.U, Keys.V, Keys.W, Keys.X, Keys.Y, Keys.Z, Keys.Oem1, Keys.Oem7, Keys.Oemtilde, Keys.A + Keys.Shift, Keys.B + Keys.Shift, Keys.C + Keys.Shift, Keys.D + Keys.Shift, _
                            Keys.E + Keys.Shift, Keys.F + Keys.Shift, Keys.G + Keys.Shift, Keys.H + Keys.Shift, Keys.I + Keys.Shift, Keys.J + Keys.Shift, Keys.K + Keys.Shift, Keys.L + Keys.Shift, Keys.M + Keys.Shift, Keys.N + Keys.Shift, Keys.O + Keys.Shift, Keys.P + Keys.Shift, Keys.Q + Keys.Shift, Keys.R + Keys.Shift, Keys.S + Keys.Shift, Keys.T + Keys.Shift, Keys.U + Keys.Shift, Keys.V + Keys.Shift, Keys.W + Keys.Shift, Keys.X + Keys.Shift, Keys.Y + Keys.Shift, _
                            Keys.Z + Keys.Shift, Keys.Oem1 + Keys.Shift, Keys.Oem7 + Keys.Shift, Keys.Oemtilde + Keys.Shift, Keys.Back, Keys.Left, Keys.Right, Keys.Delete, Keys.End, Keys.Home, Keys.Space
                Return True
            Case Keys.NumPad0, Keys.NumPad1, Keys.NumPad2, Keys.NumPad3, Keys.NumPad4, Keys.NumPad5, Keys.NumPad6, Keys.NumPad7, Keys.NumPad8, Keys.NumPad9, Keys.Back,
                Keys.Delete, Keys.Left, Keys.Right, Keys.Subtract, Keys.OemMinus
                Return True
            Case Else
                Return False
        End Select
    End Function


    'Layout_Texteditor in Sicht der Layoutfarben einrichten
    Sub text_editor_einrichten()

        With layout1

            ' Only one style is applied, in the order bold, italic, underline, regular. neustil
            ' then receives the family and may adjust that choice.
            If .fettgruppe.Checked Then
                fostyle = FontStyle.Bold
            ElseIf .italicgruppe.Checked Then
                fostyle = FontStyle.Italic
            ElseIf .underlinegruppe.Checked Then
                fostyle = FontStyle.Underline
            Else
                fostyle = FontStyle.Regular
            End If
            Dim schrift As String = .ComboBox1.SelectedItem.Name
            Dim fam As New FontFamily(schrift)
            fostyle = neustil(fam, fostyle)
            ' The size is in pixels. CSng throws if the size field does not hold a number.
            Dim Font1 As New Font(schrift, CSng(.grössegruppe.Text), fostyle, Drawing.GraphicsUnit.Pixel)
            Dim p1 As New Pen(.farbegruppe.BackColor)
            Layout_Texteditor.TextBox1.ForeColor = p1.Color
            p1.Dispose()

            ' The text box gets a clone so the local font can be disposed straight away.
            Layout_Texteditor.TextBox1.Font = CType(Font1.Clone, Font)
            Layout_Texteditor.TextBox1.Refresh()
            Font1.Dispose()
            fam.Dispose()
        End With

    End Sub

    Function schneide_lasso_aus(ByVal bild As Bitmap, ByVal grenzen() As PointF) As Bitmap
        'übernimmt das Bild und die Grenzen des umgebenden Polygons in Bildpunkten und schneide das Rechteck aus der Form und macht den Rest transparent.

        Dim x1 As Integer, linksoben As Object
        ' Despite their names, linksoben and rechtsunten collect the smallest X and the smallest Y
        ' of the polygon. Both start high so the first point replaces them.
        linksoben = 9999999
        Dim y1 As Integer, rechtsunten As Object
        rechtsunten = 9999999
        Dim p1, p2 As Single
        Dim outgrenzen(grenzen.Length - 1) As PointF
        Dim rechts As Single = 0
        Dim unten As Single = 0
        Dim rechtmax As Single
        Dim untenmax As Single
        For x1 = 0 To grenzen.Length - 1
            linksoben = Math.Min(linksoben, grenzen(x1).X)
            rechtsunten = Math.Min(rechtsunten, grenzen(x1).Y)
            rechts = Math.Max(rechts, grenzen(x1).X)
            unten = Math.Max(unten, grenzen(x1).Y)
        Next
        'entsprechend der größten pointfelemente z.B der größte X_Wert (rechts) und den größten Y-Wert (ist unten) und bei nur positiven Zahlen ist dies auch oben (oben links die 0/0) zu bestimmen,
        'kann der Redukt ausgedrückt und die Grenzpunkte um diesen Betrag verkleinert werden.
        p1 = Math.Max(0, linksoben)
        ' The bounding box is clipped to the image: the left and top edges at 0, the right and
        ' bottom at the image size.
        p2 = Math.Max(0, rechtsunten)
        rechtmax = Math.Min(bild.Width, rechts)
        untenmax = Math.Min(bild.Height, unten)

        For x1 = 0 To grenzen.Length - 1

            ' The polygon is moved into the crop's own coordinates. Example: points (10,20),
            ' (50,20), (30,60) on a 100×100 image give a 40×40 crop and the polygon (0,0), (40,0),
            ' (20,40).
            outgrenzen(x1).X = grenzen(x1).X - p1
            outgrenzen(x1).Y = grenzen(x1).Y - p2

        Next

        ' A box with no width or height left after clipping gives Nothing, before any bitmap is
        ' created.
        If CInt(rechtmax - p1) <= 0 Or CInt(untenmax - p2) <= 0 Then
            Return Nothing
        End If
        Dim tbild As Bitmap = New Bitmap(CInt(rechtmax - p1), CInt(untenmax - p2))
        Dim maskenbild As New Bitmap(CInt(rechtmax - p1), CInt(untenmax - p2))
        Dim ausschnitt As New RectangleF(p1, p2, rechtmax - p1, untenmax - p2)
        Dim outausschnitt As New RectangleF(0, 0, ausschnitt.Width, ausschnitt.Height)

        Dim m_g As Graphics
        m_g = Graphics.FromImage(tbild)

        Try
            m_g.DrawImage(bild, outausschnitt, ausschnitt, GraphicsUnit.Pixel)
            Dim g As Graphics = Graphics.FromImage(maskenbild)
            Try
                ' The mask is white with the polygon filled in black. Every crop pixel that is not
                ' black in the mask becomes fully transparent.
                g.Clear(Color.White)
                g.FillPolygon(Brushes.Black, outgrenzen)
                Dim hintergrund As New Color
                hintergrund = Color.FromArgb(0, 255, 255, 255)
                ' x1 runs over rows and y1 over columns, which is why GetPixel and SetPixel take
                ' (y1, x1).
                For x1 = 0 To tbild.Height - 1
                    For y1 = 0 To tbild.Width - 1

                        Dim Prüffarbe As Color = maskenbild.GetPixel(y1, x1)


                        If Prüffarbe.ToArgb <> Color.Black.ToArgb Then
                            tbild.SetPixel(y1, x1, hintergrund)
                        End If

                    Next
                Next
            Finally
                If g IsNot Nothing Then g.Dispose()
            End Try
        Finally
            If m_g IsNot Nothing Then m_g.Dispose()
        End Try

        maskenbild.Dispose()
        If tbild.Height > 0 And tbild.Width > 0 Then
            ' Depends on aktuelles_fenster. The window's background colour is keyed out as well
            ' and stored as its transparent colour, and the crop takes the window's resolution.
            With info(aktuelles_fenster)
                tbild.MakeTransparent(.fe_hintergrundfarbe)
                .fe_transparente_farbe = .fe_hintergrundfarbe
                tbild.SetResolution(.fe_xaufl, .fe_yaufl)
                Return tbild
            End With
        Else
            Return Nothing
        End If

    End Function


    Function checke_registrierung(ByVal reg As String) As Boolean
        Dim teile() As String
        Dim k As Integer
        Dim stelle As Integer = 0
        Dim faktoren(4) As Integer
        faktoren(0) = 8
        faktoren(1) = 12
        faktoren(2) = 14
        faktoren(3) = 7
        faktoren(4) = 4

        ' A key must have exactly nine dash-separated parts. Parts whose Val is 0 or less, such as
        ' text, are skipped and use no factor. Each positive part must be divisible by the next
        ' factor in order: 8, 12, 14, 7, 4. Example: a first positive part of 24 passes, and 20
        ' fails.
        teile = reg.Split("-")
        If teile.Length = 9 Then
            For k = 0 To teile.Length - 1 Step 1
                ' Val reads leading digits, so "24ab" counts as 24.
                If Val(teile(k)) > 0 Then
                    ' A sixth positive part has no factor left: the key is not valid.
                    If stelle > 4 OrElse Val(teile(k)) Mod faktoren(stelle) <> 0 Then
                        Return False
                    End If
                    stelle = stelle + 1
                End If
            Next
            Return True
        Else
            Return False
        End If
    End Function
End Module
