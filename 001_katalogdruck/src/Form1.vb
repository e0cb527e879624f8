Public Class Form1
    Dim listenpfad As String = ""
    Dim seitenzähler As Integer
    Dim layoutseite As Dordevel.layout1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        übernimm(Environment.GetCommandLineArgs)
    End Sub

    ''' <summary>
    ''' Der Layouteditor startet mit "liste.pcl" "layout" (Layout an die Liste anhängen) oder mit
    ''' "Neu" "layout" (neue Liste mit diesem Layout); die Liste wird gleich gespeichert.
    ''' </summary>
    Friend Sub übernimm(ByVal args() As String)
        If args.Length <> 3 Then Exit Sub
        If args(1) = "Neu" Then
            SaveFileDialog1.Filter = "Layoutlisten|*.pcl"
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then listenpfad = SaveFileDialog1.FileName
        Else
            lies_liste(args(1))
        End If
        Layoutliste.Items.Add(args(2))
        If listenpfad > "" Then speichere_liste()
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Cydanor gibt seine Katalogmenüs wieder frei
        IO.File.WriteAllText(FileIO.SpecialDirectories.MyDocuments & "\cydanor_ini\katalogdruck_beendet.txt", "")
    End Sub

    Private Sub lies_liste(ByVal pfad As String)
        listenpfad = pfad
        Layoutliste.Items.Clear()
        Layoutliste.Items.AddRange(IO.File.ReadAllLines(pfad))
    End Sub

    Private Sub speichere_liste()
        IO.File.WriteAllLines(listenpfad, Layoutliste.Items.Cast(Of String).ToArray)
    End Sub

    Private Sub ListeÖffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeÖffnen.Click
        OpenFileDialog1.Filter = "Layoutlisten|*.pcl"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then lies_liste(OpenFileDialog1.FileName)
    End Sub

    Private Sub LayoutHinzufügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutHinzufügen.Click
        OpenFileDialog1.Filter = "Cydanorlayouts|*.pcv;*.ppv"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then Layoutliste.Items.Add(OpenFileDialog1.FileName)
    End Sub

    Private Sub LayoutEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayoutEntfernen.Click
        If Layoutliste.SelectedIndex >= 0 Then Layoutliste.Items.RemoveAt(Layoutliste.SelectedIndex)
    End Sub

    Private Sub ListeSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListeSpeichern.Click
        SaveFileDialog1.Filter = "Layoutlisten|*.pcl"
        SaveFileDialog1.FileName = listenpfad
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            listenpfad = SaveFileDialog1.FileName
            speichere_liste()
        End If
    End Sub

    Private Sub Seiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Seiten.Click
        'Seitenzahlen ein: Format einrichten, Abbruch nimmt den Haken wieder weg
        If Seiten.Checked Then
            Dim einrichten As New Seite_einrichten
            einrichten.ShowDialog()
        End If
    End Sub

    Private Sub Drucken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Drucken.Click
        If Layoutliste.Items.Count > 0 AndAlso PrintDialog1.ShowDialog = DialogResult.OK Then
            seitenzähler = 0
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        lade_seite(seitenzähler)
        male_seite(seitenzähler, e, True)
        seitenzähler += 1
        e.HasMorePages = seitenzähler < Layoutliste.Items.Count
    End Sub

    Private Sub AlsBilderSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlsBilderSpeichern.Click
        Dim formate() As Imaging.ImageFormat = {Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Tiff, Imaging.ImageFormat.Gif, Imaging.ImageFormat.Png, Imaging.ImageFormat.Bmp}
        Dim endungen() As String = {".jpg", ".tif", ".gif", ".png", ".bmp"}
        Dim auswahl As New bildformate
        If auswahl.ShowDialog <> DialogResult.OK Then Exit Sub
        Dim nr As Integer = auswahl.ComboBox1.SelectedIndex
        SaveFileDialog1.Filter = auswahl.ComboBox1.Text & "|*" & endungen(nr)
        If SaveFileDialog1.ShowDialog <> DialogResult.OK Then Exit Sub
        'jede Seite in eine eigene Datei: name_1.jpg, name_2.jpg ...
        Dim name As String = IO.Path.ChangeExtension(SaveFileDialog1.FileName, Nothing)
        For i As Integer = 0 To Layoutliste.Items.Count - 1
            lade_seite(i)
            Dim bild As New Bitmap(CInt(druckseite.Width), CInt(druckseite.Height))
            Dim seite As New Rectangle(0, 0, bild.Width, bild.Height)
            Using g As Graphics = Graphics.FromImage(bild)
                male_seite(i, New PrintPageEventArgs(g, seite, seite, PrintDocument1.DefaultPageSettings))
            End Using
            bild.Save(name & "_" & (i + 1) & endungen(nr), formate(nr))
            bild.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Liest Layout nr der Liste mit dem Code des Layouteditors; die Seitengröße steht danach in
    ''' druckseite.
    ''' </summary>
    Friend Sub lade_seite(ByVal nr As Integer)
        If layoutseite Is Nothing Then
            'setzt sonst das Hauptfenster von Cydanor, bevor es den Layouteditor zeigt
            temp_grafikfarbe = New SolidBrush(Color.Black)
            momentane_auflösungx = 96 : momentane_auflösungy = 96
            druckseite = New SizeF(1, 1)
            Dim schlüssel As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\CYDANOR")
            If schlüssel IsNot Nothing Then registriert = checke_registrierung(CStr(schlüssel.GetValue("seriennummer", "")))
            layoutseite = New layout1
            layoutseite.Show()
            layoutseite.Hide()
        End If
        'leeres Layoutfeld, sonst fragt layout_laden, ob das Layout angehängt werden soll
        Array.Clear(layout_feld, 0, layout_feld.Length)
        layoutseite.layout_laden(Layoutliste.Items(nr))
    End Sub

    ''' <summary>
    ''' Zeichnet die geladene Seite mit dem Druckcode des Layouteditors, darüber die Seitenzahl
    ''' nach den Einstellungen aus Seite_einrichten.
    ''' </summary>
    Friend Sub male_seite(ByVal nr As Integer, ByVal e As PrintPageEventArgs, Optional ByVal gedruckt As Boolean = False)
        layoutseite.PrintDocument1_PrintPage(layoutseite.PrintDocument1, e)
        If Seiten.Checked Then
            'der Layoutdruck rechnet in Pixeln, MarginBounds ist in Druckereinheiten
            e.Graphics.PageUnit = GraphicsUnit.Display
            Dim rahmen As RectangleF = e.MarginBounds
            'Mono setzt gedruckten Text (DrawString) in Punkten statt in der Seiteneinheit: beim Druck in Punkten zeichnen (1/100 Zoll * 0,72), unter Windows dieselbe Stelle
            If gedruckt Then e.Graphics.PageUnit = GraphicsUnit.Point : rahmen = New RectangleF(rahmen.X * 0.72F, rahmen.Y * 0.72F, rahmen.Width * 0.72F, rahmen.Height * 0.72F)
            Dim format As New StringFormat
            format.Alignment = If(AlignLeft, StringAlignment.Near, If(AlignCenter, StringAlignment.Center, StringAlignment.Far))
            format.LineAlignment = If(AlignTop, StringAlignment.Near, StringAlignment.Far)
            'ohne gewählte Schrift (Mono kennt "Times New Roman" meist nicht) die Standardschrift
            Dim schrift As New Font(If(Selfont, Font.Name), FontSize, TextStyle)
            e.Graphics.DrawString(VdsCaption & (Schrstart + nr * FontWidth) & NdsCaption, schrift, New SolidBrush(schrfarb), rahmen, format)
        End If
    End Sub
End Class
