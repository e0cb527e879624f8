Public Class Seite_einrichten

    Private Sub Seite_einrichten_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim installedFonts As New Drawing.Text.InstalledFontCollection
        'Liste aller Schriftschnitte zur Auswahl anbieten
        Dim i As Integer
        For i = 0 To installedFonts.Families.Count - 1
            Me.Fonts.Items.Add(installedFonts.Families(i).Name)
        Next
        installedFonts.Dispose()
        Me.Fonts.SelectedItem = "Times New Roman"
        'Liste Schriftgröße füllen mit Werten von 6 bis 128
        For i = 6 To 128
            Me.Schriftgrößen.Items.Add(i.ToString)
        Next
        Me.Schriftgrößen.SelectedItem = "14"
        'Einstellungen Schrittweite Schrifgrössen im Dialogfenster
        Me.Start.Text = "1"
        Me.Schrittweite.Text = "1"
    End Sub

    Private Sub Abbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        'Seiten Format Einrichten abbrechen, Haken beim Menuepunkt Seitenzahl entfernen
        Form1.Seiten.Checked = False
        Me.Close()
    End Sub

    Private Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok.Click
        Selfont = Fonts.SelectedItem 'Schriftname
        FontSize = Val(Schriftgrößen.Text) 'Schriftgröße
        ' Val reads only leading digits, so "3x" gives 3 and empty text gives 0.
        Schrstart = Val(Start.Text) 'Schriftgröße beginnt mit
        FontWidth = Val(Schrittweite.Text) 'Schriftgößer wächst um
        ' Each group box allows one checked button, so exactly one of Links, Mitte, Rechts and one
        ' of Oben, Unten is True.
        AlignLeft = Links.Checked 'Platzierung Links
        AlignRight = Rechts.Checked 'Platzierung Rechts
        AlignTop = Oben.Checked 'Platzierung Oben
        AlignBottom = Unten.Checked 'Platzierung Unten
        AlignCenter = Mitte.Checked 'Platzierung Mitte
        'Setzen der Fonteinstellungen
        Dim bold As Drawing.FontStyle = FontStyle.Bold 'fett
        Dim underlineStyle As Drawing.FontStyle = FontStyle.Underline 'Unterstrichen
        Dim italicStyle As Drawing.FontStyle = FontStyle.Italic 'kursiv
        ' Starting from Regular stops style flags from an earlier OK carrying over. For example,
        ' Fett plus Italic gives Bold Or Italic.
        TextStyle = FontStyle.Regular
        If Fett.Checked Then
            TextStyle = TextStyle Or bold
        End If
        If Underlined.Checked Then
            TextStyle = TextStyle Or underlineStyle
        End If

        If Italic.Checked Then
            TextStyle = TextStyle Or italicStyle
        End If
        'Textfarbe
        schrfarb = Textfarbe.BackColor
        VdsCaption = VorderSeite.Text
        NdsCaption = NachderSeite.Text
        Me.Close()
    End Sub


    Private Sub Textfarbe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textfarbe.Click
        'Farbdialog aufrufen
        ColorDialog1.ShowDialog()
        ' The ShowDialog result is not checked. On Cancel, Color keeps its last value, so the
        ' swatch keeps the previous colour.
        Textfarbe.BackColor = ColorDialog1.Color
    End Sub

End Class
