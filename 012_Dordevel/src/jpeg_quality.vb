Imports System.Windows.Forms
Public Class jpeg_quality

    Private Sub abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()

    End Sub

    Private Sub angabe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles angabe.KeyDown
        Select Case e.KeyCode
            ' Only the top-row digit keys 48 to 57 pass, so number pad keys are rejected.
            Case 48 To 57, Keys.Back 'alle Zahlen plus Backspace durchlassen
            Case Keys.Delete 'Ausnahme : ENTF
            Case Else
                e.SuppressKeyPress = True 'alle anderen Tasten abweisen
        End Select
    End Sub

    Private Sub angabe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles angabe.TextChanged
        ' Val gives 0 for empty text, so clearing the box moves the slider to 0.
        Dim l_val As Int32 = Math.Min(100.0, Val(angabe.Text))
        l_val = Math.Max(0, l_val)
        ' The slider allows 0 to 100, so the clamp keeps the assignment in range.
        l_val = Math.Min(100, l_val)
        qualitaet.Value = l_val
    End Sub

    Private Sub qualitaet_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles qualitaet.Scroll
        angabe.Text = qualitaet.Value.ToString
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click
        ' Qualität als neue setzen...
        Dim speicherbild As Image = temporaires_bild
        Dim pju As Single
        Dim pjo As Single

        If layoutfenster_gewählt = True Then
            pju = 300
            pjo = 300
            layoutfenster_gewählt = False
        Else
            pju = momentane_auflösungx / info(aktuelles_fenster).fe_druckmass * 100
            pjo = momentane_auflösungy / info(aktuelles_fenster).fe_druckmass * 100
        End If

        speicherbild.Save(tempfile, System.Drawing.Imaging.ImageFormat.Bmp)

        Dim image As FIBITMAP
        image = FreeImage_Load(FIF.Fif_BMP, tempfile, 0)
        ' FreeImage writes JPEG only from 8-bit grey or 24-bit images.
        If FreeImage_GetBPP(image) <> 24 Then ' Farbtiefe prüfen
            Dim image24 As FIBITMAP = FreeImage_ConvertTo24Bits(image)
            FreeImage_Unload(image)
            image = image24
        End If
        ' FreeImage stores resolution per meter, e.g. 300 dpi / 0.0254 = 11811.
        FreeImage_SetDotsPerMeterX(image, CInt(pju / 0.0254))
        FreeImage_SetDotsPerMeterY(image, CInt(pjo / 0.0254))
        ' FreeImage reads the flags as quality, and 0 means its default setting, not the lowest
        ' quality, so at least 1 is passed.
        Dim resu As Int32 = FreeImage_Save(FIF.Fif_JPEG, image, aktfilename, Math.Max(1, qualitaet.Value))
        FreeImage_Unload(image)
        System.IO.File.Delete(tempfile)
        
        'ST2303
        'Info den Speicherorts als Gespeichert und Ungeändert markieren...
        'Muß nicht, wenn das Layoutfenster aktiv war
        If resu <> 0 AndAlso aktuelles_fenster <> 551 Then
            info(aktuelles_fenster).fe_gespeichert = True
            info(aktuelles_fenster).fe_geändert = False
        End If

        'V2221 Wert in Prini setzen...
        prini.jpgquality = qualitaet.Value
        Me.Close()
    End Sub

    ' ///////////////////////////////////////////////////////////////////////
    '           Programmweite Fensterprozeduren für JPEG-Qualität
    ' V2221
    ' ///////////////////////////////////////////////////////////////////////
    Private Sub jpeg_quality_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This also runs on ABBRUCH, so the slider value is remembered even without saving.
        prini.jpgquality = qualitaet.Value
    End Sub

    Private Sub jpeg_quality_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Defaultwert aus der Ini-Datei übernehmen...
        qualitaet.Value = prini.jpgquality
        angabe.Text = prini.jpgquality.ToString
    End Sub
End Class
