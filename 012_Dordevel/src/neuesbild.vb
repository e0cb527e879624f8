''' <summary>
''' Creates a new blank image from a dialog. The OK handler turns the entered width, height, unit
''' and resolution into a pixel size, fills a 24-bit FreeImage bitmap with the chosen colour, saves
''' it as BMP to tempfile and opens it in a new window. On OK the entered values are stored in
''' prini, and the Load handler reads them back, so the dialog reopens with the last choices.
''' Clicking the colour panel sets its BackColor, which OK then reads as the fill colour.
''' </summary>
Public Class neuesbild

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim width, height As Integer
        Dim bn_color As Color = bildfarbe.BackColor
        Dim red, green, blue As Byte
        Dim einheit_liste As String
        Dim dpi As Integer
        Dim source As FreeImage.FIBITMAP
        Dim farbe As FreeImage.RGBQUAD
        Dim bool As Boolean
        Dim px, py, save1 As Integer

        Dim x, y As String

        x = breite.Text
        y = hoehe.Text

        ' Commas become dots because Val only reads a dot as the decimal separator, so an entry
        ' such as "2,5" is parsed as 2.5.
        x = x.Replace(",", ".")
        y = y.Replace(",", ".")
        ' Accepts at most one dot per value. With no dot both searches return -1, and with two
        ' dots the first and last positions differ, which sends control to the else branch.
        If x.IndexOf(".") = x.LastIndexOf(".") And y.IndexOf(".") = y.LastIndexOf(".") Then
            red = bn_color.R
            green = bn_color.G
            blue = bn_color.B
            farbe.rgbReserved = 255
            farbe.rgbRed = red
            farbe.rgbGreen = green
            farbe.rgbBlue = blue

            einheit_liste = einheiten.Text
            dpi = Val(auflösung.Text)

            ' Each side is at least 3 pixels. Centimetres are converted through 2.54 cm per inch,
            ' so 10 cm at 300 dpi gives 10*300/2.54 = 1181.1, stored as 1181 in the Integer.
            Select Case einheit_liste
                Case "Pixel"
                    width = Math.Max(3, Val(x))
                    height = Math.Max(3, Val(y))
                Case "CM"
                    width = Math.Max(3, Val(x) * dpi / (2.54))
                    height = Math.Max(3, Val(y) * dpi / (2.54))
                Case "Inch"
                    width = Math.Max(3, Val(x) * dpi)
                    height = Math.Max(3, Val(y) * dpi)
            End Select
            source = FreeImage.FreeImage_Allocate(width, height, 24, 0, 0, 0)
            ' Every pixel is set to the chosen colour one by one, and the same colour is then also
            ' stored as the bitmap's background colour.
            For px = 0 To width
                For py = height To 0 Step -1
                    bool = FreeImage.FreeImage_SetPixelColor(source, px, py, farbe)

                Next
            Next
            bool = FreeImage.FreeImage_SetBackgroundColor(source, farbe)


            ' Resolution is stored as dots per metre at 0.0254 m per inch, so 300 dpi becomes
            ' about 11811.
            FreeImage.FreeImage_SetDotsPerMeterX(source, dpi / 0.0254)
            FreeImage.FreeImage_SetDotsPerMeterY(source, dpi / 0.0254)

            ' The bitmap is saved and released before neues_fenster is called, and the lines that
            ' follow work on info(aktuelles_fenster).
            save1 = FreeImage.FreeImage_Save(FreeImage.FIF.Fif_BMP, source, tempfile, 0)
            FreeImage.FreeImage_Unload(source)
            neues_fenster("")
            info(aktuelles_fenster).fe_hintergrundfarbe = bildfarbe.BackColor
            ' Width and height are stored in prini as typed, before the comma replacement, for the
            ' next time the dialog loads.
            prini.neuesbild_width = breite.Text
            prini.neuesbild_height = hoehe.Text
            prini.neuesbild_aufloesung = auflösung.SelectedIndex
            prini.neuesbild_einheiten = einheiten.SelectedIndex
            prini.neuesbild_hintergrundfarbe = bildfarbe.BackColor.ToArgb
            rette_fenster(aktuelles_fenster, info(aktuelles_fenster).fe_undozaehler + 1)

            Me.Close()

        Else
            ' The message box is wrapped in scan_aus(False) and scan_aus(True), as the colour
            ' dialog is, and focus then returns to the width box.
            scan_aus(False)
            MsgBox("Bitte geben Sie Breite und Höhe korrekt ein!")
            scan_aus(True)
            breite.Focus()
        End If

    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        Me.Close()
    End Sub

    Private Sub neuesbild_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Stored settings are restored only when prini.neubild_einheit is non-empty. Otherwise the
        ' defaults are 800 by 600, the first unit, resolution entry 7 and white.
        If prini.neubild_einheit > "" Then
            einheiten.SelectedIndex = prini.neuesbild_einheiten
            breite.Text = prini.neuesbild_width
            hoehe.Text = prini.neuesbild_height
            auflösung.SelectedIndex = prini.neuesbild_aufloesung
            bildfarbe.BackColor = Color.FromArgb(prini.neuesbild_hintergrundfarbe)
        Else
            breite.Text = 800
            hoehe.Text = 600
            einheiten.SelectedIndex = 0
            auflösung.SelectedIndex = 7
            bildfarbe.BackColor = Color.White
        End If
    End Sub

    Private Sub breite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles breite.KeyDown
        Select Case e.KeyCode
            ' Only digits, numpad digits, comma, numpad decimal, Backspace, Delete and the left
            ' and right arrows reach the width box, so the ordinary dot key is suppressed.
            Case Keys.Back, Keys.Decimal, Keys.Oemcomma, Keys.Delete, Keys.D0 To Keys.D9 ' normale Zahleneingabe, Backspace etc.
            Case Keys.NumPad0 To Keys.NumPad9 ' zehnerblock 1 - 0
            Case Keys.Right
            Case Keys.Left ' nach links / rechts navigieren

            Case Else
                e.SuppressKeyPress = True ' alle anderen Tasten
        End Select

    End Sub

    Private Sub bildfarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bildfarbe.Click
        scan_aus(False)
        Dim neue_farbe As Color
        With farbbestimmung
            .AllowFullOpen = True
            .AnyColor = True
            ' The dialog starts at the current colour, and its Color is read back after ShowDialog
            ' whatever the dialog result.
            .Color = bildfarbe.BackColor
            .ShowDialog()
            neue_farbe = .Color
        End With
        scan_aus(True)
        bildfarbe.BackColor = neue_farbe
        bildfarbe.Refresh()

    End Sub
End Class
