<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Hauptfenster
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Hauptfenster))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZuletztGeöffnetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.speichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernUnterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernUnterAktuellesBildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildDruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AktuellesBildPerEmailSendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeicherformatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScannenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchließenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RückgängigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WiederholenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusschneidenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinfügenAlsNeuesBildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllesAuswählenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Auswahl = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZuschneidenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswahlAufhebenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeinWerkzeugToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UntermZeigerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnsichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnFensterAnpassenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MalmodusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildDrehenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrehenNachBezugslinieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildSpiegelnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildEinramenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildEntzerrenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildVerzerren = New System.Windows.Forms.ToolStripMenuItem()
        Me.InSchwarzWeißBildWandeln = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchwarzweißBildSäubernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FarbenErsetzen = New System.Windows.Forms.ToolStripMenuItem()
        Me.farbaendern = New System.Windows.Forms.ToolStripMenuItem()
        Me.HKG = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatenformatÄndern = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransparenteFarbeFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinienVerdickenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjekteImBildFreistellen = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusdruckgrößeFestlegen = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ArbeitsunterlageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VignetteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProzentschieberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HerzToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SternToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PfeilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechteckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildtextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TexteditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZierschriftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiashowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UmwandelnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StapelzoomerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StapeldruckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebmakerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BetitelerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FensterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegistrierungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.werkzeugleiste = New System.Windows.Forms.ToolStrip()
        Me.neues_bild = New System.Windows.Forms.ToolStripButton()
        Me.speichern = New System.Windows.Forms.ToolStripButton()
        Me.bild_drucken = New System.Windows.Forms.ToolStripButton()
        Me.druckausgabecopy = New System.Windows.Forms.ToolStripButton()
        Me.scanner = New System.Windows.Forms.ToolStripButton()
        Me.undo = New System.Windows.Forms.ToolStripButton()
        Me.redo = New System.Windows.Forms.ToolStripButton()
        Me.kopieren_button = New System.Windows.Forms.ToolStripButton()
        Me.ausschneiden_button = New System.Windows.Forms.ToolStripButton()
        Me.zoomen = New System.Windows.Forms.ToolStripButton()
        Me.UnterDemZeiger = New System.Windows.Forms.ToolStripButton()
        Me.noaction = New System.Windows.Forms.ToolStripButton()
        Me.auswahl_aufheben = New System.Windows.Forms.ToolStripButton()
        Me.auswahlwerkzeug = New System.Windows.Forms.ToolStrip()
        Me.auswahltool = New System.Windows.Forms.ToolStripButton()
        Me.feste_auswahl_ok = New System.Windows.Forms.ToolStripButton()
        Me.ellipsenauswahl = New System.Windows.Forms.ToolStripButton()
        Me.lasso1 = New System.Windows.Forms.ToolStripButton()
        Me.normal = New System.Windows.Forms.ToolStripButton()
        Me.heften = New System.Windows.Forms.ToolStripButton()
        Me.texteingabe = New System.Windows.Forms.ToolStripButton()
        Me.masstabbutton = New System.Windows.Forms.ToolStripButton()
        Me.Zickzack = New System.Windows.Forms.ToolStripButton()
        Me.bemassung = New System.Windows.Forms.ToolStripButton()
        Me.farbtest = New System.Windows.Forms.ToolStripButton()
        Me.Vignette_E = New System.Windows.Forms.ToolStripButton()
        Me.Vignette_R = New System.Windows.Forms.ToolStripButton()
        Me.strecke = New System.Windows.Forms.ToolStrip()
        Me.ComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.textgroessen = New System.Windows.Forms.ToolStripComboBox()
        Me.texteinheit = New System.Windows.Forms.ToolStripComboBox()
        Me.textart_winkel = New System.Windows.Forms.ToolStripComboBox()
        Me.textart_fett = New System.Windows.Forms.ToolStripButton()
        Me.textart_italic = New System.Windows.Forms.ToolStripButton()
        Me.textart_underline = New System.Windows.Forms.ToolStripButton()
        Me.Textart_outlined = New System.Windows.Forms.ToolStripButton()
        Me.textart_farbe = New System.Windows.Forms.ToolStripButton()
        Me.Randdicke = New System.Windows.Forms.ToolStripTextBox()
        Me.linienfarbe = New System.Windows.Forms.ToolStripButton()
        Me.randfarbe = New System.Windows.Forms.ToolStripButton()
        Me.malwerkzeug = New System.Windows.Forms.ToolStrip()
        Me.freihand = New System.Windows.Forms.ToolStripButton()
        Me.pinsel = New System.Windows.Forms.ToolStripButton()
        Me.Sprühdoose = New System.Windows.Forms.ToolStripButton()
        Me.linienzug = New System.Windows.Forms.ToolStripButton()
        Me.parallele = New System.Windows.Forms.ToolStripButton()
        Me.kurve = New System.Windows.Forms.ToolStripButton()
        Me.kurve_gefüllt = New System.Windows.Forms.ToolStripButton()
        Me.Kurve_S = New System.Windows.Forms.ToolStripButton()
        Me.auswählen = New System.Windows.Forms.ToolStripButton()
        Me.lasso = New System.Windows.Forms.ToolStripButton()
        Me.textangabe = New System.Windows.Forms.ToolStripButton()
        Me.eimer = New System.Windows.Forms.ToolStripButton()
        Me.kreis = New System.Windows.Forms.ToolStripButton()
        Me.Ellipse_s = New System.Windows.Forms.ToolStripButton()
        Me.gefüllte_ellipse = New System.Windows.Forms.ToolStripButton()
        Me.rechteck = New System.Windows.Forms.ToolStripButton()
        Me.Rechteck_s = New System.Windows.Forms.ToolStripButton()
        Me.gefülltes_rechteck = New System.Windows.Forms.ToolStripButton()
        Me.Poli = New System.Windows.Forms.ToolStripButton()
        Me.Polygon_s = New System.Windows.Forms.ToolStripButton()
        Me.farbprobe = New System.Windows.Forms.ToolStripButton()
        Me.radiergummi = New System.Windows.Forms.ToolStripButton()
        Me.ebenenanlage = New System.Windows.Forms.ToolStrip()
        Me.neueebene = New System.Windows.Forms.ToolStripButton()
        Me.wkzg = New System.Windows.Forms.ToolStrip()
        Me.ebene_verschieben = New System.Windows.Forms.ToolStripButton()
        Me.ebene_hoch = New System.Windows.Forms.ToolStripButton()
        Me.ebene_runter = New System.Windows.Forms.ToolStripButton()
        Me.ebenelöschen = New System.Windows.Forms.ToolStripButton()
        Me.ebene_löschen = New System.Windows.Forms.ToolStripButton()
        Me.einbinden = New System.Windows.Forms.ToolStripButton()
        Me.einbinden_oben = New System.Windows.Forms.ToolStripButton()
        Me.einbinden_unten = New System.Windows.Forms.ToolStripButton()
        Me.basisbild_bearbeiten = New System.Windows.Forms.ToolStripButton()
        Me.alle_ebenen = New System.Windows.Forms.ToolStripButton()
        Me.spiegeln_horizontal = New System.Windows.Forms.ToolStripButton()
        Me.spiegeln_vertikal = New System.Windows.Forms.ToolStripButton()
        Me.ausschnitt_kopieren = New System.Windows.Forms.ToolStripButton()
        Me.ausschnitt_ausschneiden = New System.Windows.Forms.ToolStripButton()
        Me.bearbeitung_speichern = New System.Windows.Forms.ToolStripButton()
        Me.drehwinkel = New System.Windows.Forms.ToolStripButton()
        Me.btext = New System.Windows.Forms.ToolStripButton()
        Me.htext = New System.Windows.Forms.ToolStripButton()
        Me.klonpinsel = New System.Windows.Forms.ToolStripButton()
        Me.malgruppe = New System.Windows.Forms.Panel()
        Me.liniendicke = New System.Windows.Forms.NumericUpDown()
        Me.parallelenbreite = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.malwerkzeugpanel = New System.Windows.Forms.Panel()
        Me.ebenenpanel = New System.Windows.Forms.Panel()
        Me.ebenenliste = New System.Windows.Forms.ImageList(Me.components)
        Me.ebenenmanager = New System.Windows.Forms.ListView()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.bilddaten1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bilddaten2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Ansichtsgröße = New System.Windows.Forms.ToolStripStatusLabel()
        Me.fensternummer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.druckausgabe = New System.Windows.Forms.ToolStripStatusLabel()
        Me.hilfe = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.malgruppe.SuspendLayout()
        CType(Me.liniendicke, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.parallelenbreite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NeuToolStripMenuItem
        '
        Me.NeuToolStripMenuItem.Name = "NeuToolStripMenuItem"
        Me.NeuToolStripMenuItem.Text = "Neu"
        '
        'ÖffnenToolStripMenuItem
        '
        Me.ÖffnenToolStripMenuItem.Name = "ÖffnenToolStripMenuItem"
        Me.ÖffnenToolStripMenuItem.Text = "Öffnen"
        '
        'ZuletztGeöffnetToolStripMenuItem
        '
        Me.ZuletztGeöffnetToolStripMenuItem.Name = "ZuletztGeöffnetToolStripMenuItem"
        Me.ZuletztGeöffnetToolStripMenuItem.Text = "Zuletzt geöffnet"
        '
        'speichernToolStripMenuItem
        '
        Me.speichernToolStripMenuItem.Enabled = False
        Me.speichernToolStripMenuItem.Name = "speichernToolStripMenuItem"
        Me.speichernToolStripMenuItem.Text = "Speichern"
        '
        'SpeichernUnterToolStripMenuItem
        '
        Me.SpeichernUnterToolStripMenuItem.Enabled = False
        Me.SpeichernUnterToolStripMenuItem.Name = "SpeichernUnterToolStripMenuItem"
        Me.SpeichernUnterToolStripMenuItem.Text = "Speichern unter"
        '
        'SpeichernUnterAktuellesBildToolStripMenuItem
        '
        Me.SpeichernUnterAktuellesBildToolStripMenuItem.Name = "SpeichernUnterAktuellesBildToolStripMenuItem"
        Me.SpeichernUnterAktuellesBildToolStripMenuItem.Text = "Aktuelles Bild speichern unter"
        '
        'BildDruckenToolStripMenuItem
        '
        Me.BildDruckenToolStripMenuItem.Enabled = False
        Me.BildDruckenToolStripMenuItem.Name = "BildDruckenToolStripMenuItem"
        Me.BildDruckenToolStripMenuItem.Text = "Bild drucken"
        '
        'AktuellesBildPerEmailSendenToolStripMenuItem
        '
        Me.AktuellesBildPerEmailSendenToolStripMenuItem.Enabled = False
        Me.AktuellesBildPerEmailSendenToolStripMenuItem.Name = "AktuellesBildPerEmailSendenToolStripMenuItem"
        Me.AktuellesBildPerEmailSendenToolStripMenuItem.Text = "Aktuelles Bild per E-Mail senden"
        '
        'SpeicherformatToolStripMenuItem
        '
        Me.SpeicherformatToolStripMenuItem.Name = "SpeicherformatToolStripMenuItem"
        Me.SpeicherformatToolStripMenuItem.Text = "Speicherformat"
        '
        'ScannenToolStripMenuItem
        '
        Me.ScannenToolStripMenuItem.Name = "ScannenToolStripMenuItem"
        Me.ScannenToolStripMenuItem.Text = "Scannen"
        '
        'SchließenToolStripMenuItem
        '
        Me.SchließenToolStripMenuItem.Enabled = False
        Me.SchließenToolStripMenuItem.Name = "SchließenToolStripMenuItem"
        Me.SchließenToolStripMenuItem.Text = "Schließen"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeuToolStripMenuItem, Me.ÖffnenToolStripMenuItem, Me.ZuletztGeöffnetToolStripMenuItem, Me.speichernToolStripMenuItem, Me.SpeichernUnterToolStripMenuItem, Me.SpeichernUnterAktuellesBildToolStripMenuItem, Me.BildDruckenToolStripMenuItem, Me.AktuellesBildPerEmailSendenToolStripMenuItem, Me.SpeicherformatToolStripMenuItem, Me.ScannenToolStripMenuItem, Me.SchließenToolStripMenuItem, Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Text = "&Datei"
        '
        'RückgängigToolStripMenuItem
        '
        Me.RückgängigToolStripMenuItem.Enabled = False
        Me.RückgängigToolStripMenuItem.Name = "RückgängigToolStripMenuItem"
        Me.RückgängigToolStripMenuItem.Text = "Rückgängig"
        '
        'WiederholenToolStripMenuItem
        '
        Me.WiederholenToolStripMenuItem.Enabled = False
        Me.WiederholenToolStripMenuItem.Name = "WiederholenToolStripMenuItem"
        Me.WiederholenToolStripMenuItem.Text = "Wiederholen"
        '
        'KopierenToolStripMenuItem
        '
        Me.KopierenToolStripMenuItem.Enabled = False
        Me.KopierenToolStripMenuItem.Name = "KopierenToolStripMenuItem"
        Me.KopierenToolStripMenuItem.Text = "Kopieren"
        '
        'AusschneidenToolStripMenuItem
        '
        Me.AusschneidenToolStripMenuItem.Name = "AusschneidenToolStripMenuItem"
        Me.AusschneidenToolStripMenuItem.Text = "Ausschneiden"
        '
        'EinfügenToolStripMenuItem
        '
        Me.EinfügenToolStripMenuItem.Name = "EinfügenToolStripMenuItem"
        Me.EinfügenToolStripMenuItem.Text = "Einfügen"
        '
        'EinfügenAlsNeuesBildToolStripMenuItem
        '
        Me.EinfügenAlsNeuesBildToolStripMenuItem.Name = "EinfügenAlsNeuesBildToolStripMenuItem"
        Me.EinfügenAlsNeuesBildToolStripMenuItem.Text = "Einfügen als neues Bild"
        '
        'LöschenToolStripMenuItem
        '
        Me.LöschenToolStripMenuItem.Enabled = False
        Me.LöschenToolStripMenuItem.Name = "LöschenToolStripMenuItem"
        Me.LöschenToolStripMenuItem.Text = "Löschen"
        '
        'AllesAuswählenToolStripMenuItem
        '
        Me.AllesAuswählenToolStripMenuItem.Enabled = False
        Me.AllesAuswählenToolStripMenuItem.Name = "AllesAuswählenToolStripMenuItem"
        Me.AllesAuswählenToolStripMenuItem.Text = "Alles auswählen"
        '
        'Auswahl
        '
        Me.Auswahl.Enabled = False
        Me.Auswahl.Name = "Auswahl"
        Me.Auswahl.Text = "Auswahl"
        '
        'ZuschneidenToolStripMenuItem
        '
        Me.ZuschneidenToolStripMenuItem.Name = "ZuschneidenToolStripMenuItem"
        Me.ZuschneidenToolStripMenuItem.Text = "Zuschneiden"
        '
        'AuswahlAufhebenToolStripMenuItem
        '
        Me.AuswahlAufhebenToolStripMenuItem.Name = "AuswahlAufhebenToolStripMenuItem"
        Me.AuswahlAufhebenToolStripMenuItem.Text = "Keine Auswahl"
        '
        'KeinWerkzeugToolStripMenuItem
        '
        Me.KeinWerkzeugToolStripMenuItem.Name = "KeinWerkzeugToolStripMenuItem"
        Me.KeinWerkzeugToolStripMenuItem.Text = "Kein Werkzeug"
        '
        'UntermZeigerToolStripMenuItem
        '
        Me.UntermZeigerToolStripMenuItem.Enabled = False
        Me.UntermZeigerToolStripMenuItem.Name = "UntermZeigerToolStripMenuItem"
        Me.UntermZeigerToolStripMenuItem.Text = "Farbe unterm Zeiger"
        '
        'BearbeitenToolStripMenuItem
        '
        Me.BearbeitenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RückgängigToolStripMenuItem, Me.WiederholenToolStripMenuItem, Me.KopierenToolStripMenuItem, Me.AusschneidenToolStripMenuItem, Me.EinfügenToolStripMenuItem, Me.EinfügenAlsNeuesBildToolStripMenuItem, Me.LöschenToolStripMenuItem, Me.AllesAuswählenToolStripMenuItem, Me.Auswahl, Me.ZuschneidenToolStripMenuItem, Me.AuswahlAufhebenToolStripMenuItem, Me.KeinWerkzeugToolStripMenuItem, Me.UntermZeigerToolStripMenuItem})
        Me.BearbeitenToolStripMenuItem.Name = "BearbeitenToolStripMenuItem"
        Me.BearbeitenToolStripMenuItem.Text = "&Bearbeiten"
        '
        'AnFensterAnpassenToolStripMenuItem
        '
        Me.AnFensterAnpassenToolStripMenuItem.Name = "AnFensterAnpassenToolStripMenuItem"
        Me.AnFensterAnpassenToolStripMenuItem.Text = "An Fenster anpassen"
        '
        'MalmodusToolStripMenuItem
        '
        Me.MalmodusToolStripMenuItem.Name = "MalmodusToolStripMenuItem"
        Me.MalmodusToolStripMenuItem.Text = "Malwerkzeuge und Ebenen"
        '
        'AnsichtToolStripMenuItem
        '
        Me.AnsichtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnFensterAnpassenToolStripMenuItem, Me.MalmodusToolStripMenuItem})
        Me.AnsichtToolStripMenuItem.Enabled = False
        Me.AnsichtToolStripMenuItem.Name = "AnsichtToolStripMenuItem"
        Me.AnsichtToolStripMenuItem.Text = "&Ansicht"
        '
        'BildDrehenToolStripMenuItem
        '
        Me.BildDrehenToolStripMenuItem.Enabled = False
        Me.BildDrehenToolStripMenuItem.Name = "BildDrehenToolStripMenuItem"
        Me.BildDrehenToolStripMenuItem.Text = "Bild drehen"
        '
        'DrehenNachBezugslinieToolStripMenuItem
        '
        Me.DrehenNachBezugslinieToolStripMenuItem.Name = "DrehenNachBezugslinieToolStripMenuItem"
        Me.DrehenNachBezugslinieToolStripMenuItem.Text = "Drehen nach Bezugslinie"
        '
        'BildSpiegelnToolStripMenuItem
        '
        Me.BildSpiegelnToolStripMenuItem.Enabled = False
        Me.BildSpiegelnToolStripMenuItem.Name = "BildSpiegelnToolStripMenuItem"
        Me.BildSpiegelnToolStripMenuItem.Text = "Bild spiegeln"
        '
        'BildEinramenToolStripMenuItem
        '
        Me.BildEinramenToolStripMenuItem.Enabled = False
        Me.BildEinramenToolStripMenuItem.Name = "BildEinramenToolStripMenuItem"
        Me.BildEinramenToolStripMenuItem.Text = "Bild einrahmen"
        '
        'BildEntzerrenToolStripMenuItem
        '
        Me.BildEntzerrenToolStripMenuItem.Enabled = False
        Me.BildEntzerrenToolStripMenuItem.Name = "BildEntzerrenToolStripMenuItem"
        Me.BildEntzerrenToolStripMenuItem.Text = "Bild entzerren"
        '
        'BildVerzerren
        '
        Me.BildVerzerren.Enabled = False
        Me.BildVerzerren.Name = "BildVerzerren"
        Me.BildVerzerren.Text = "Bild verzerren"
        '
        'InSchwarzWeißBildWandeln
        '
        Me.InSchwarzWeißBildWandeln.Enabled = False
        Me.InSchwarzWeißBildWandeln.Name = "InSchwarzWeißBildWandeln"
        Me.InSchwarzWeißBildWandeln.Text = "In Schwarz-Weiß-Bild wandeln"
        '
        'SchwarzweißBildSäubernToolStripMenuItem
        '
        Me.SchwarzweißBildSäubernToolStripMenuItem.Enabled = False
        Me.SchwarzweißBildSäubernToolStripMenuItem.Name = "SchwarzweißBildSäubernToolStripMenuItem"
        Me.SchwarzweißBildSäubernToolStripMenuItem.Text = "Schwarzweißbild säubern"
        '
        'FarbenErsetzen
        '
        Me.FarbenErsetzen.Enabled = False
        Me.FarbenErsetzen.Name = "FarbenErsetzen"
        Me.FarbenErsetzen.Text = "Farben ersetzen"
        '
        'farbaendern
        '
        Me.farbaendern.Enabled = False
        Me.farbaendern.Name = "farbaendern"
        Me.farbaendern.Text = "Farbe ändern"
        '
        'HKG
        '
        Me.HKG.Enabled = False
        Me.HKG.Name = "HKG"
        Me.HKG.Text = "Helligkeit, Kontrast, Gamma"
        '
        'DatenformatÄndern
        '
        Me.DatenformatÄndern.Enabled = False
        Me.DatenformatÄndern.Name = "DatenformatÄndern"
        Me.DatenformatÄndern.Text = "Datenformat ändern"
        '
        'TransparenteFarbeFestlegenToolStripMenuItem
        '
        Me.TransparenteFarbeFestlegenToolStripMenuItem.Enabled = False
        Me.TransparenteFarbeFestlegenToolStripMenuItem.Name = "TransparenteFarbeFestlegenToolStripMenuItem"
        Me.TransparenteFarbeFestlegenToolStripMenuItem.Text = "Transparente Farbe festlegen"
        '
        'LinienVerdickenToolStripMenuItem
        '
        Me.LinienVerdickenToolStripMenuItem.Enabled = False
        Me.LinienVerdickenToolStripMenuItem.Name = "LinienVerdickenToolStripMenuItem"
        Me.LinienVerdickenToolStripMenuItem.Text = "Linien verdicken"
        '
        'ObjekteImBildFreistellen
        '
        Me.ObjekteImBildFreistellen.Enabled = False
        Me.ObjekteImBildFreistellen.Name = "ObjekteImBildFreistellen"
        Me.ObjekteImBildFreistellen.Text = "Objekte im Bild freistellen"
        '
        'AusdruckgrößeFestlegen
        '
        Me.AusdruckgrößeFestlegen.Enabled = False
        Me.AusdruckgrößeFestlegen.Name = "AusdruckgrößeFestlegen"
        Me.AusdruckgrößeFestlegen.Text = "Ausdruckgröße festlegen"
        '
        'AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem
        '
        Me.AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem.Enabled = False
        Me.AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem.Name = "AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem"
        Me.AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem.Text = "Ausdruckgröße für alle Bilder festlegen"
        '
        'GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem
        '
        Me.GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem.Enabled = False
        Me.GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem.Name = "GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem"
        Me.GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem.Text = "Grafik zur Flächenbestimmung übergeben"
        '
        'ArbeitsunterlageToolStripMenuItem
        '
        Me.ArbeitsunterlageToolStripMenuItem.Name = "ArbeitsunterlageToolStripMenuItem"
        Me.ArbeitsunterlageToolStripMenuItem.Text = "Arbeitsfläche vergrößern"
        '
        'VignetteToolStripMenuItem
        '
        Me.VignetteToolStripMenuItem.Name = "VignetteToolStripMenuItem"
        Me.VignetteToolStripMenuItem.Text = "Vignette"
        '
        'ProzentschieberToolStripMenuItem
        '
        Me.ProzentschieberToolStripMenuItem.Name = "ProzentschieberToolStripMenuItem"
        Me.ProzentschieberToolStripMenuItem.Text = "Auswahl in Prozent zoomen"
        '
        'HerzToolStripMenuItem
        '
        Me.HerzToolStripMenuItem.Name = "HerzToolStripMenuItem"
        Me.HerzToolStripMenuItem.Text = "Herz"
        '
        'SternToolStripMenuItem
        '
        Me.SternToolStripMenuItem.Name = "SternToolStripMenuItem"
        Me.SternToolStripMenuItem.Text = "Stern"
        '
        'RadToolStripMenuItem
        '
        Me.RadToolStripMenuItem.Name = "RadToolStripMenuItem"
        Me.RadToolStripMenuItem.Text = "Rad"
        '
        'PfeilToolStripMenuItem
        '
        Me.PfeilToolStripMenuItem.Name = "PfeilToolStripMenuItem"
        Me.PfeilToolStripMenuItem.Text = "Pfeil"
        '
        'RechteckToolStripMenuItem
        '
        Me.RechteckToolStripMenuItem.Name = "RechteckToolStripMenuItem"
        Me.RechteckToolStripMenuItem.Text = "Rechteck"
        '
        'BildtextToolStripMenuItem
        '
        Me.BildtextToolStripMenuItem.Name = "BildtextToolStripMenuItem"
        Me.BildtextToolStripMenuItem.Text = "Text ins Bild"
        '
        'TexteditorToolStripMenuItem
        '
        Me.TexteditorToolStripMenuItem.Name = "TexteditorToolStripMenuItem"
        Me.TexteditorToolStripMenuItem.Text = "Texteditor"
        '
        'ZierschriftToolStripMenuItem
        '
        Me.ZierschriftToolStripMenuItem.Name = "ZierschriftToolStripMenuItem"
        Me.ZierschriftToolStripMenuItem.Text = "Zierschrift"
        '
        'BildToolStripMenuItem
        '
        Me.BildToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BildDrehenToolStripMenuItem, Me.DrehenNachBezugslinieToolStripMenuItem, Me.BildSpiegelnToolStripMenuItem, Me.BildEinramenToolStripMenuItem, Me.BildEntzerrenToolStripMenuItem, Me.BildVerzerren, Me.InSchwarzWeißBildWandeln, Me.SchwarzweißBildSäubernToolStripMenuItem, Me.FarbenErsetzen, Me.farbaendern, Me.HKG, Me.DatenformatÄndern, Me.TransparenteFarbeFestlegenToolStripMenuItem, Me.LinienVerdickenToolStripMenuItem, Me.ObjekteImBildFreistellen, Me.AusdruckgrößeFestlegen, Me.AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem, Me.GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem, Me.ArbeitsunterlageToolStripMenuItem, Me.VignetteToolStripMenuItem, Me.ProzentschieberToolStripMenuItem, Me.HerzToolStripMenuItem, Me.SternToolStripMenuItem, Me.RadToolStripMenuItem, Me.PfeilToolStripMenuItem, Me.RechteckToolStripMenuItem, Me.BildtextToolStripMenuItem, Me.TexteditorToolStripMenuItem, Me.ZierschriftToolStripMenuItem})
        Me.BildToolStripMenuItem.Name = "BildToolStripMenuItem"
        Me.BildToolStripMenuItem.Text = "B&ild"
        '
        'LayoutToolStripMenuItem
        '
        Me.LayoutToolStripMenuItem.Name = "LayoutToolStripMenuItem"
        Me.LayoutToolStripMenuItem.Text = "Layout"
        '
        'DiashowToolStripMenuItem
        '
        Me.DiashowToolStripMenuItem.Name = "DiashowToolStripMenuItem"
        Me.DiashowToolStripMenuItem.Text = "Diashow"
        '
        'UmwandelnToolStripMenuItem
        '
        Me.UmwandelnToolStripMenuItem.Name = "UmwandelnToolStripMenuItem"
        Me.UmwandelnToolStripMenuItem.Text = "Bilder wandeln von-nach"
        '
        'StapelzoomerToolStripMenuItem
        '
        Me.StapelzoomerToolStripMenuItem.Name = "StapelzoomerToolStripMenuItem"
        Me.StapelzoomerToolStripMenuItem.Text = "Alle Bilder zoomen"
        '
        'StapeldruckToolStripMenuItem
        '
        Me.StapeldruckToolStripMenuItem.Name = "StapeldruckToolStripMenuItem"
        Me.StapeldruckToolStripMenuItem.Text = "Stapeldruck"
        '
        'WebmakerToolStripMenuItem
        '
        Me.WebmakerToolStripMenuItem.Name = "WebmakerToolStripMenuItem"
        Me.WebmakerToolStripMenuItem.Text = "Webseiten erstellen"
        '
        'BetitelerToolStripMenuItem
        '
        Me.BetitelerToolStripMenuItem.Name = "BetitelerToolStripMenuItem"
        Me.BetitelerToolStripMenuItem.Text = "Bilder betiteln"
        '
        'EinstellungenToolStripMenuItem
        '
        Me.EinstellungenToolStripMenuItem.Name = "EinstellungenToolStripMenuItem"
        Me.EinstellungenToolStripMenuItem.Text = "Einstellungen"
        '
        'UpdateToolStripMenuItem
        '
        Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
        Me.UpdateToolStripMenuItem.Text = "Nach Updates suchen"
        '
        'ExtrasToolStripMenuItem
        '
        Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LayoutToolStripMenuItem, Me.DiashowToolStripMenuItem, Me.UmwandelnToolStripMenuItem, Me.StapelzoomerToolStripMenuItem, Me.StapeldruckToolStripMenuItem, Me.WebmakerToolStripMenuItem, Me.BetitelerToolStripMenuItem, Me.EinstellungenToolStripMenuItem, Me.UpdateToolStripMenuItem})
        Me.ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
        Me.ExtrasToolStripMenuItem.Text = "E&xtras"
        '
        'FensterToolStripMenuItem
        '
        Me.FensterToolStripMenuItem.Name = "FensterToolStripMenuItem"
        Me.FensterToolStripMenuItem.Text = "&Fenster"
        '
        'RegistrierungToolStripMenuItem
        '
        Me.RegistrierungToolStripMenuItem.Name = "RegistrierungToolStripMenuItem"
        Me.RegistrierungToolStripMenuItem.Text = "Registrierung"
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RegistrierungToolStripMenuItem})
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Text = "&Hilfe"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.BearbeitenToolStripMenuItem, Me.AnsichtToolStripMenuItem, Me.BildToolStripMenuItem, Me.ExtrasToolStripMenuItem, Me.FensterToolStripMenuItem, Me.HilfeToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'neues_bild
        '
        Me.neues_bild.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.neues_bild.Name = "neues_bild"
        Me.neues_bild.Text = "Neu"
        '
        'speichern
        '
        Me.speichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.speichern.Enabled = False
        Me.speichern.Name = "speichern"
        Me.speichern.Text = "Speichern"
        '
        'bild_drucken
        '
        Me.bild_drucken.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.bild_drucken.Enabled = False
        Me.bild_drucken.Name = "bild_drucken"
        Me.bild_drucken.Text = "Drucken"
        '
        'druckausgabecopy
        '
        Me.druckausgabecopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.druckausgabecopy.Enabled = False
        Me.druckausgabecopy.Name = "druckausgabecopy"
        Me.druckausgabecopy.Text = "Druckausgabe"
        '
        'scanner
        '
        Me.scanner.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.scanner.Name = "scanner"
        Me.scanner.Text = "Scanner"
        '
        'undo
        '
        Me.undo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.undo.Enabled = False
        Me.undo.Name = "undo"
        Me.undo.Text = "Rückgängig"
        '
        'redo
        '
        Me.redo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.redo.Enabled = False
        Me.redo.Name = "redo"
        Me.redo.Text = "Wiederholen"
        '
        'kopieren_button
        '
        Me.kopieren_button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.kopieren_button.Enabled = False
        Me.kopieren_button.Name = "kopieren_button"
        Me.kopieren_button.Text = "Kopieren"
        '
        'ausschneiden_button
        '
        Me.ausschneiden_button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ausschneiden_button.Enabled = False
        Me.ausschneiden_button.Name = "ausschneiden_button"
        Me.ausschneiden_button.Text = "Ausschneiden"
        '
        'zoomen
        '
        Me.zoomen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.zoomen.Enabled = False
        Me.zoomen.Name = "zoomen"
        Me.zoomen.Text = "Zoomen"
        '
        'UnterDemZeiger
        '
        Me.UnterDemZeiger.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.UnterDemZeiger.Enabled = False
        Me.UnterDemZeiger.Name = "UnterDemZeiger"
        Me.UnterDemZeiger.Text = "Farbe"
        '
        'noaction
        '
        Me.noaction.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.noaction.Name = "noaction"
        Me.noaction.Text = "Kein Werkzeug"
        '
        'auswahl_aufheben
        '
        Me.auswahl_aufheben.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.auswahl_aufheben.Name = "auswahl_aufheben"
        Me.auswahl_aufheben.Text = "Keine Auswahl"
        '
        'werkzeugleiste
        '
        Me.werkzeugleiste.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.neues_bild, Me.speichern, Me.bild_drucken, Me.druckausgabecopy, Me.scanner, Me.undo, Me.redo, Me.kopieren_button, Me.ausschneiden_button, Me.zoomen, Me.UnterDemZeiger, Me.noaction, Me.auswahl_aufheben})
        Me.werkzeugleiste.Name = "werkzeugleiste"
        '
        'auswahltool
        '
        Me.auswahltool.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.auswahltool.CheckOnClick = True
        Me.auswahltool.Enabled = False
        Me.auswahltool.Name = "auswahltool"
        Me.auswahltool.Text = "Auswahl"
        '
        'feste_auswahl_ok
        '
        Me.feste_auswahl_ok.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.feste_auswahl_ok.CheckOnClick = True
        Me.feste_auswahl_ok.Enabled = False
        Me.feste_auswahl_ok.Name = "feste_auswahl_ok"
        Me.feste_auswahl_ok.Text = "Feste Auswahl"
        '
        'ellipsenauswahl
        '
        Me.ellipsenauswahl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ellipsenauswahl.CheckOnClick = True
        Me.ellipsenauswahl.Enabled = False
        Me.ellipsenauswahl.Name = "ellipsenauswahl"
        Me.ellipsenauswahl.Text = "Ellipse"
        '
        'lasso1
        '
        Me.lasso1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lasso1.CheckOnClick = True
        Me.lasso1.Enabled = False
        Me.lasso1.Name = "lasso1"
        Me.lasso1.Text = "Lasso"
        '
        'normal
        '
        Me.normal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.normal.CheckOnClick = True
        Me.normal.Enabled = False
        Me.normal.Name = "normal"
        Me.normal.Text = "Verschieben"
        '
        'heften
        '
        Me.heften.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.heften.CheckOnClick = True
        Me.heften.Enabled = False
        Me.heften.Name = "heften"
        Me.heften.Text = "Heften"
        '
        'texteingabe
        '
        Me.texteingabe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.texteingabe.CheckOnClick = True
        Me.texteingabe.Enabled = False
        Me.texteingabe.Name = "texteingabe"
        Me.texteingabe.Text = "Text"
        '
        'masstabbutton
        '
        Me.masstabbutton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.masstabbutton.CheckOnClick = True
        Me.masstabbutton.Enabled = False
        Me.masstabbutton.Name = "masstabbutton"
        Me.masstabbutton.Text = "Strecke"
        '
        'Zickzack
        '
        Me.Zickzack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Zickzack.CheckOnClick = True
        Me.Zickzack.Enabled = False
        Me.Zickzack.Name = "Zickzack"
        Me.Zickzack.Text = "Zickzack"
        '
        'bemassung
        '
        Me.bemassung.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.bemassung.CheckOnClick = True
        Me.bemassung.Enabled = False
        Me.bemassung.Name = "bemassung"
        Me.bemassung.Text = "Bemaßung"
        '
        'farbtest
        '
        Me.farbtest.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.farbtest.CheckOnClick = True
        Me.farbtest.Enabled = False
        Me.farbtest.Name = "farbtest"
        Me.farbtest.Text = "Farbtest"
        '
        'Vignette_E
        '
        Me.Vignette_E.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Vignette_E.CheckOnClick = True
        Me.Vignette_E.Enabled = False
        Me.Vignette_E.Name = "Vignette_E"
        Me.Vignette_E.Text = "Vignette E"
        '
        'Vignette_R
        '
        Me.Vignette_R.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Vignette_R.CheckOnClick = True
        Me.Vignette_R.Enabled = False
        Me.Vignette_R.Name = "Vignette_R"
        Me.Vignette_R.Text = "Vignette R"
        '
        'auswahlwerkzeug
        '
        Me.auswahlwerkzeug.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.auswahltool, Me.feste_auswahl_ok, Me.ellipsenauswahl, Me.lasso1, Me.normal, Me.heften, Me.texteingabe, Me.masstabbutton, Me.Zickzack, Me.bemassung, Me.farbtest, Me.Vignette_E, Me.Vignette_R})
        Me.auswahlwerkzeug.Name = "auswahlwerkzeug"
        '
        'ComboBox1
        '
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(140, 23)
        '
        'textgroessen
        '
        Me.textgroessen.Name = "textgroessen"
        Me.textgroessen.Size = New System.Drawing.Size(60, 23)
        '
        'texteinheit
        '
        Me.texteinheit.Name = "texteinheit"
        Me.texteinheit.Size = New System.Drawing.Size(60, 23)
        '
        'textart_winkel
        '
        Me.textart_winkel.Name = "textart_winkel"
        Me.textart_winkel.Size = New System.Drawing.Size(60, 23)
        '
        'textart_fett
        '
        Me.textart_fett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.textart_fett.CheckOnClick = True
        Me.textart_fett.Name = "textart_fett"
        Me.textart_fett.Text = "F"
        '
        'textart_italic
        '
        Me.textart_italic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.textart_italic.CheckOnClick = True
        Me.textart_italic.Name = "textart_italic"
        Me.textart_italic.Text = "K"
        '
        'textart_underline
        '
        Me.textart_underline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.textart_underline.CheckOnClick = True
        Me.textart_underline.Name = "textart_underline"
        Me.textart_underline.Text = "U"
        '
        'Textart_outlined
        '
        Me.Textart_outlined.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Textart_outlined.CheckOnClick = True
        Me.Textart_outlined.Name = "Textart_outlined"
        Me.Textart_outlined.Text = "O"
        '
        'textart_farbe
        '
        Me.textart_farbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.textart_farbe.Name = "textart_farbe"
        Me.textart_farbe.Text = "Textfarbe"
        '
        'Randdicke
        '
        Me.Randdicke.Name = "Randdicke"
        Me.Randdicke.Size = New System.Drawing.Size(30, 23)
        '
        'linienfarbe
        '
        Me.linienfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.linienfarbe.Name = "linienfarbe"
        Me.linienfarbe.Text = "Linienfarbe"
        '
        'randfarbe
        '
        Me.randfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.randfarbe.CheckOnClick = True
        Me.randfarbe.Name = "randfarbe"
        Me.randfarbe.Text = "Randfarbe"
        '
        'strecke
        '
        Me.strecke.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComboBox1, Me.textgroessen, Me.texteinheit, Me.textart_winkel, Me.textart_fett, Me.textart_italic, Me.textart_underline, Me.Textart_outlined, Me.textart_farbe, Me.Randdicke, Me.linienfarbe, Me.randfarbe})
        Me.strecke.Name = "strecke"
        '
        'freihand
        '
        Me.freihand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.freihand.CheckOnClick = True
        Me.freihand.Name = "freihand"
        Me.freihand.Text = "Freihand"
        '
        'pinsel
        '
        Me.pinsel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.pinsel.CheckOnClick = True
        Me.pinsel.Enabled = False
        Me.pinsel.Name = "pinsel"
        Me.pinsel.Text = "Pinsel"
        '
        'Sprühdoose
        '
        Me.Sprühdoose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Sprühdoose.CheckOnClick = True
        Me.Sprühdoose.Name = "Sprühdoose"
        Me.Sprühdoose.Text = "Sprühdose"
        '
        'linienzug
        '
        Me.linienzug.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.linienzug.CheckOnClick = True
        Me.linienzug.Name = "linienzug"
        Me.linienzug.Text = "Linienzug"
        '
        'parallele
        '
        Me.parallele.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.parallele.CheckOnClick = True
        Me.parallele.Name = "parallele"
        Me.parallele.Text = "Parallele"
        '
        'kurve
        '
        Me.kurve.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.kurve.CheckOnClick = True
        Me.kurve.Name = "kurve"
        Me.kurve.Text = "Kurve"
        '
        'kurve_gefüllt
        '
        Me.kurve_gefüllt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.kurve_gefüllt.CheckOnClick = True
        Me.kurve_gefüllt.Name = "kurve_gefüllt"
        Me.kurve_gefüllt.Text = "Kurve gefüllt"
        '
        'Kurve_S
        '
        Me.Kurve_S.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Kurve_S.CheckOnClick = True
        Me.Kurve_S.Name = "Kurve_S"
        Me.Kurve_S.Text = "Kurve S"
        '
        'auswählen
        '
        Me.auswählen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.auswählen.CheckOnClick = True
        Me.auswählen.Name = "auswählen"
        Me.auswählen.Text = "Auswählen"
        '
        'lasso
        '
        Me.lasso.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lasso.CheckOnClick = True
        Me.lasso.Name = "lasso"
        Me.lasso.Text = "Lasso"
        '
        'textangabe
        '
        Me.textangabe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.textangabe.CheckOnClick = True
        Me.textangabe.Name = "textangabe"
        Me.textangabe.Text = "Text"
        '
        'eimer
        '
        Me.eimer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.eimer.CheckOnClick = True
        Me.eimer.Name = "eimer"
        Me.eimer.Text = "Eimer"
        '
        'kreis
        '
        Me.kreis.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.kreis.CheckOnClick = True
        Me.kreis.Name = "kreis"
        Me.kreis.Text = "Ellipse"
        '
        'Ellipse_s
        '
        Me.Ellipse_s.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Ellipse_s.CheckOnClick = True
        Me.Ellipse_s.Name = "Ellipse_s"
        Me.Ellipse_s.Text = "Ellipse S"
        '
        'gefüllte_ellipse
        '
        Me.gefüllte_ellipse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.gefüllte_ellipse.CheckOnClick = True
        Me.gefüllte_ellipse.Name = "gefüllte_ellipse"
        Me.gefüllte_ellipse.Text = "Ellipse gefüllt"
        '
        'rechteck
        '
        Me.rechteck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.rechteck.CheckOnClick = True
        Me.rechteck.Name = "rechteck"
        Me.rechteck.Text = "Rechteck"
        '
        'Rechteck_s
        '
        Me.Rechteck_s.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Rechteck_s.CheckOnClick = True
        Me.Rechteck_s.Name = "Rechteck_s"
        Me.Rechteck_s.Text = "Rechteck S"
        '
        'gefülltes_rechteck
        '
        Me.gefülltes_rechteck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.gefülltes_rechteck.CheckOnClick = True
        Me.gefülltes_rechteck.Name = "gefülltes_rechteck"
        Me.gefülltes_rechteck.Text = "Rechteck gefüllt"
        '
        'Poli
        '
        Me.Poli.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Poli.CheckOnClick = True
        Me.Poli.Name = "Poli"
        Me.Poli.Text = "Polygon"
        '
        'Polygon_s
        '
        Me.Polygon_s.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Polygon_s.CheckOnClick = True
        Me.Polygon_s.Name = "Polygon_s"
        Me.Polygon_s.Text = "Polygon S"
        '
        'farbprobe
        '
        Me.farbprobe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.farbprobe.CheckOnClick = True
        Me.farbprobe.Name = "farbprobe"
        Me.farbprobe.Text = "Farbprobe"
        '
        'radiergummi
        '
        Me.radiergummi.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.radiergummi.CheckOnClick = True
        Me.radiergummi.Name = "radiergummi"
        Me.radiergummi.Text = "Radiergummi"
        '
        'malwerkzeug
        '
        Me.malwerkzeug.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.freihand, Me.pinsel, Me.Sprühdoose, Me.linienzug, Me.parallele, Me.kurve, Me.kurve_gefüllt, Me.Kurve_S, Me.auswählen, Me.lasso, Me.textangabe, Me.eimer, Me.kreis, Me.Ellipse_s, Me.gefüllte_ellipse, Me.rechteck, Me.Rechteck_s, Me.gefülltes_rechteck, Me.Poli, Me.Polygon_s, Me.farbprobe, Me.radiergummi})
        Me.malwerkzeug.AutoSize = False
        Me.malwerkzeug.CanOverflow = False
        Me.malwerkzeug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.malwerkzeug.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.malwerkzeug.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.malwerkzeug.Name = "malwerkzeug"
        '
        'neueebene
        '
        Me.neueebene.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.neueebene.Name = "neueebene"
        Me.neueebene.Text = "Neue Ebene"
        '
        'ebenenanlage
        '
        Me.ebenenanlage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.neueebene})
        Me.ebenenanlage.Name = "ebenenanlage"
        Me.ebenenanlage.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'ebene_verschieben
        '
        Me.ebene_verschieben.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ebene_verschieben.CheckOnClick = True
        Me.ebene_verschieben.Name = "ebene_verschieben"
        Me.ebene_verschieben.Text = "Verschieben"
        '
        'ebene_hoch
        '
        Me.ebene_hoch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ebene_hoch.Name = "ebene_hoch"
        Me.ebene_hoch.Text = "Hoch"
        '
        'ebene_runter
        '
        Me.ebene_runter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ebene_runter.Name = "ebene_runter"
        Me.ebene_runter.Text = "Runter"
        '
        'ebenelöschen
        '
        Me.ebenelöschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ebenelöschen.Name = "ebenelöschen"
        Me.ebenelöschen.Text = "Löschen"
        '
        'ebene_löschen
        '
        Me.ebene_löschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ebene_löschen.Name = "ebene_löschen"
        Me.ebene_löschen.Text = "Ebene leeren"
        '
        'einbinden
        '
        Me.einbinden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.einbinden.Name = "einbinden"
        Me.einbinden.Text = "Einbinden"
        '
        'einbinden_oben
        '
        Me.einbinden_oben.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.einbinden_oben.Name = "einbinden_oben"
        Me.einbinden_oben.Text = "Oben einbinden"
        '
        'einbinden_unten
        '
        Me.einbinden_unten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.einbinden_unten.Name = "einbinden_unten"
        Me.einbinden_unten.Text = "Unten einbinden"
        '
        'basisbild_bearbeiten
        '
        Me.basisbild_bearbeiten.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.basisbild_bearbeiten.Name = "basisbild_bearbeiten"
        Me.basisbild_bearbeiten.Text = "Basisbild"
        '
        'alle_ebenen
        '
        Me.alle_ebenen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.alle_ebenen.Name = "alle_ebenen"
        Me.alle_ebenen.Text = "Alle Ebenen"
        '
        'spiegeln_horizontal
        '
        Me.spiegeln_horizontal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.spiegeln_horizontal.Name = "spiegeln_horizontal"
        Me.spiegeln_horizontal.Text = "Spiegeln H"
        '
        'spiegeln_vertikal
        '
        Me.spiegeln_vertikal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.spiegeln_vertikal.Name = "spiegeln_vertikal"
        Me.spiegeln_vertikal.Text = "Spiegeln V"
        '
        'ausschnitt_kopieren
        '
        Me.ausschnitt_kopieren.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ausschnitt_kopieren.Name = "ausschnitt_kopieren"
        Me.ausschnitt_kopieren.Text = "Ausschnitt kopieren"
        '
        'ausschnitt_ausschneiden
        '
        Me.ausschnitt_ausschneiden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ausschnitt_ausschneiden.Name = "ausschnitt_ausschneiden"
        Me.ausschnitt_ausschneiden.Text = "Ausschnitt ausschneiden"
        '
        'bearbeitung_speichern
        '
        Me.bearbeitung_speichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.bearbeitung_speichern.Name = "bearbeitung_speichern"
        Me.bearbeitung_speichern.Text = "Bearbeitung speichern"
        '
        'drehwinkel
        '
        Me.drehwinkel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.drehwinkel.Name = "drehwinkel"
        Me.drehwinkel.Text = "Drehwinkel"
        '
        'btext
        '
        Me.btext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btext.Name = "btext"
        Me.btext.Text = "Breite"
        '
        'htext
        '
        Me.htext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.htext.Name = "htext"
        Me.htext.Text = "Höhe"
        '
        'klonpinsel
        '
        Me.klonpinsel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.klonpinsel.CheckOnClick = True
        Me.klonpinsel.Enabled = False
        Me.klonpinsel.Name = "klonpinsel"
        Me.klonpinsel.Text = "Klonpinsel"
        '
        'wkzg
        '
        Me.wkzg.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ebene_verschieben, Me.ebene_hoch, Me.ebene_runter, Me.ebenelöschen, Me.ebene_löschen, Me.einbinden, Me.einbinden_oben, Me.einbinden_unten, Me.basisbild_bearbeiten, Me.alle_ebenen, Me.spiegeln_horizontal, Me.spiegeln_vertikal, Me.ausschnitt_kopieren, Me.ausschnitt_ausschneiden, Me.bearbeitung_speichern, Me.drehwinkel, Me.btext, Me.htext, Me.klonpinsel})
        Me.wkzg.AutoSize = False
        Me.wkzg.CanOverflow = False
        Me.wkzg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wkzg.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.wkzg.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!)
        Me.wkzg.Name = "wkzg"
        '
        'liniendicke
        '
        Me.liniendicke.Location = New System.Drawing.Point(130, 490)
        Me.liniendicke.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.liniendicke.Name = "liniendicke"
        Me.liniendicke.Size = New System.Drawing.Size(50, 20)
        Me.liniendicke.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'parallelenbreite
        '
        Me.parallelenbreite.Location = New System.Drawing.Point(190, 490)
        Me.parallelenbreite.Name = "parallelenbreite"
        Me.parallelenbreite.Size = New System.Drawing.Size(50, 20)
        Me.parallelenbreite.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.parallelenbreite.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(130, 515)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 20)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(130, 545)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Winkel"
        Me.Label6.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(170, 545)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Breite"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(210, 545)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Höhe"
        Me.Label8.Visible = False
        '
        'malwerkzeugpanel
        '
        Me.malwerkzeugpanel.Controls.Add(Me.malwerkzeug)
        Me.malwerkzeugpanel.Location = New System.Drawing.Point(0, 0)
        Me.malwerkzeugpanel.Name = "malwerkzeugpanel"
        Me.malwerkzeugpanel.Size = New System.Drawing.Size(125, 560)
        '
        'ebenenpanel
        '
        Me.ebenenpanel.Controls.Add(Me.wkzg)
        Me.ebenenpanel.Location = New System.Drawing.Point(128, 0)
        Me.ebenenpanel.Name = "ebenenpanel"
        Me.ebenenpanel.Size = New System.Drawing.Size(125, 480)
        '
        'malgruppe
        '
        Me.malgruppe.Controls.Add(Me.ebenenanlage)
        Me.malgruppe.Controls.Add(Me.malwerkzeugpanel)
        Me.malgruppe.Controls.Add(Me.ebenenpanel)
        Me.malgruppe.Controls.Add(Me.liniendicke)
        Me.malgruppe.Controls.Add(Me.parallelenbreite)
        Me.malgruppe.Controls.Add(Me.Label5)
        Me.malgruppe.Controls.Add(Me.Label6)
        Me.malgruppe.Controls.Add(Me.Label7)
        Me.malgruppe.Controls.Add(Me.Label8)
        Me.malgruppe.Dock = System.Windows.Forms.DockStyle.Right
        Me.malgruppe.Name = "malgruppe"
        Me.malgruppe.Size = New System.Drawing.Size(255, 600)
        Me.malgruppe.Visible = False
        '
        'ebenenliste
        '
        Me.ebenenliste.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ebenenliste.ImageSize = New System.Drawing.Size(48, 48)
        Me.ebenenliste.TransparentColor = System.Drawing.Color.Transparent
        '
        'ebenenmanager
        '
        Me.ebenenmanager.CheckBoxes = True
        Me.ebenenmanager.Dock = System.Windows.Forms.DockStyle.Right
        Me.ebenenmanager.HideSelection = False
        Me.ebenenmanager.LargeImageList = Me.ebenenliste
        Me.ebenenmanager.Name = "ebenenmanager"
        Me.ebenenmanager.Size = New System.Drawing.Size(120, 400)
        Me.ebenenmanager.SmallImageList = Me.ebenenliste
        Me.ebenenmanager.UseCompatibleStateImageBehavior = False
        '
        'bilddaten1
        '
        Me.bilddaten1.Name = "bilddaten1"
        '
        'bilddaten2
        '
        Me.bilddaten2.Name = "bilddaten2"
        '
        'Ansichtsgröße
        '
        Me.Ansichtsgröße.Name = "Ansichtsgröße"
        '
        'fensternummer
        '
        Me.fensternummer.Name = "fensternummer"
        '
        'druckausgabe
        '
        Me.druckausgabe.Name = "druckausgabe"
        '
        'hilfe
        '
        Me.hilfe.Name = "hilfe"
        Me.hilfe.Spring = True
        Me.hilfe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bilddaten1, Me.bilddaten2, Me.Ansichtsgröße, Me.fensternummer, Me.druckausgabe, Me.hilfe})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = False
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'Hauptfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.malgruppe)
        Me.Controls.Add(Me.ebenenmanager)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.strecke)
        Me.Controls.Add(Me.auswahlwerkzeug)
        Me.Controls.Add(Me.werkzeugleiste)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Hauptfenster"
        Me.Text = "Cydanor 2"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.malgruppe.ResumeLayout(False)
        Me.malgruppe.PerformLayout()
        CType(Me.liniendicke, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.parallelenbreite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZuletztGeöffnetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents speichernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeichernUnterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeichernUnterAktuellesBildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildDruckenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AktuellesBildPerEmailSendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpeicherformatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScannenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchließenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BearbeitenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RückgängigToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WiederholenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KopierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusschneidenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EinfügenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EinfügenAlsNeuesBildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllesAuswählenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Auswahl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZuschneidenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AuswahlAufhebenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeinWerkzeugToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UntermZeigerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnsichtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnFensterAnpassenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MalmodusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildDrehenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrehenNachBezugslinieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildSpiegelnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildEinramenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildEntzerrenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildVerzerren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InSchwarzWeißBildWandeln As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchwarzweißBildSäubernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FarbenErsetzen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents farbaendern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HKG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatenformatÄndern As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransparenteFarbeFestlegenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinienVerdickenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ObjekteImBildFreistellen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusdruckgrößeFestlegen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AusdruckgrößeFürAlleBilderFestlegenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GrafikZurFlächenbestimmungÜbergebenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArbeitsunterlageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VignetteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProzentschieberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HerzToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SternToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PfeilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RechteckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BildtextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TexteditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZierschriftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiashowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UmwandelnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StapelzoomerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StapeldruckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebmakerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BetitelerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EinstellungenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FensterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HilfeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegistrierungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents werkzeugleiste As System.Windows.Forms.ToolStrip
    Friend WithEvents neues_bild As System.Windows.Forms.ToolStripButton
    Friend WithEvents speichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents bild_drucken As System.Windows.Forms.ToolStripButton
    Friend WithEvents druckausgabecopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents scanner As System.Windows.Forms.ToolStripButton
    Friend WithEvents undo As System.Windows.Forms.ToolStripButton
    Friend WithEvents redo As System.Windows.Forms.ToolStripButton
    Friend WithEvents kopieren_button As System.Windows.Forms.ToolStripButton
    Friend WithEvents ausschneiden_button As System.Windows.Forms.ToolStripButton
    Friend WithEvents zoomen As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnterDemZeiger As System.Windows.Forms.ToolStripButton
    Friend WithEvents noaction As System.Windows.Forms.ToolStripButton
    Friend WithEvents auswahl_aufheben As System.Windows.Forms.ToolStripButton
    Friend WithEvents auswahlwerkzeug As System.Windows.Forms.ToolStrip
    Friend WithEvents auswahltool As System.Windows.Forms.ToolStripButton
    Friend WithEvents feste_auswahl_ok As System.Windows.Forms.ToolStripButton
    Friend WithEvents ellipsenauswahl As System.Windows.Forms.ToolStripButton
    Friend WithEvents lasso1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents normal As System.Windows.Forms.ToolStripButton
    Friend WithEvents heften As System.Windows.Forms.ToolStripButton
    Friend WithEvents texteingabe As System.Windows.Forms.ToolStripButton
    Friend WithEvents masstabbutton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Zickzack As System.Windows.Forms.ToolStripButton
    Friend WithEvents bemassung As System.Windows.Forms.ToolStripButton
    Friend WithEvents farbtest As System.Windows.Forms.ToolStripButton
    Friend WithEvents Vignette_E As System.Windows.Forms.ToolStripButton
    Friend WithEvents Vignette_R As System.Windows.Forms.ToolStripButton
    Friend WithEvents strecke As System.Windows.Forms.ToolStrip
    Friend WithEvents ComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents textgroessen As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents texteinheit As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents textart_winkel As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents textart_fett As System.Windows.Forms.ToolStripButton
    Friend WithEvents textart_italic As System.Windows.Forms.ToolStripButton
    Friend WithEvents textart_underline As System.Windows.Forms.ToolStripButton
    Friend WithEvents Textart_outlined As System.Windows.Forms.ToolStripButton
    Friend WithEvents textart_farbe As System.Windows.Forms.ToolStripButton
    Friend WithEvents Randdicke As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents linienfarbe As System.Windows.Forms.ToolStripButton
    Friend WithEvents randfarbe As System.Windows.Forms.ToolStripButton
    Friend WithEvents malwerkzeug As System.Windows.Forms.ToolStrip
    Friend WithEvents freihand As System.Windows.Forms.ToolStripButton
    Friend WithEvents pinsel As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sprühdoose As System.Windows.Forms.ToolStripButton
    Friend WithEvents linienzug As System.Windows.Forms.ToolStripButton
    Friend WithEvents parallele As System.Windows.Forms.ToolStripButton
    Friend WithEvents kurve As System.Windows.Forms.ToolStripButton
    Friend WithEvents kurve_gefüllt As System.Windows.Forms.ToolStripButton
    Friend WithEvents Kurve_S As System.Windows.Forms.ToolStripButton
    Friend WithEvents auswählen As System.Windows.Forms.ToolStripButton
    Friend WithEvents lasso As System.Windows.Forms.ToolStripButton
    Friend WithEvents textangabe As System.Windows.Forms.ToolStripButton
    Friend WithEvents eimer As System.Windows.Forms.ToolStripButton
    Friend WithEvents kreis As System.Windows.Forms.ToolStripButton
    Friend WithEvents Ellipse_s As System.Windows.Forms.ToolStripButton
    Friend WithEvents gefüllte_ellipse As System.Windows.Forms.ToolStripButton
    Friend WithEvents rechteck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Rechteck_s As System.Windows.Forms.ToolStripButton
    Friend WithEvents gefülltes_rechteck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Poli As System.Windows.Forms.ToolStripButton
    Friend WithEvents Polygon_s As System.Windows.Forms.ToolStripButton
    Friend WithEvents farbprobe As System.Windows.Forms.ToolStripButton
    Friend WithEvents radiergummi As System.Windows.Forms.ToolStripButton
    Friend WithEvents ebenenanlage As System.Windows.Forms.ToolStrip
    Friend WithEvents neueebene As System.Windows.Forms.ToolStripButton
    Friend WithEvents wkzg As System.Windows.Forms.ToolStrip
    Friend WithEvents ebene_verschieben As System.Windows.Forms.ToolStripButton
    Friend WithEvents ebene_hoch As System.Windows.Forms.ToolStripButton
    Friend WithEvents ebene_runter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ebenelöschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ebene_löschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents einbinden As System.Windows.Forms.ToolStripButton
    Friend WithEvents einbinden_oben As System.Windows.Forms.ToolStripButton
    Friend WithEvents einbinden_unten As System.Windows.Forms.ToolStripButton
    Friend WithEvents basisbild_bearbeiten As System.Windows.Forms.ToolStripButton
    Friend WithEvents alle_ebenen As System.Windows.Forms.ToolStripButton
    Friend WithEvents spiegeln_horizontal As System.Windows.Forms.ToolStripButton
    Friend WithEvents spiegeln_vertikal As System.Windows.Forms.ToolStripButton
    Friend WithEvents ausschnitt_kopieren As System.Windows.Forms.ToolStripButton
    Friend WithEvents ausschnitt_ausschneiden As System.Windows.Forms.ToolStripButton
    Friend WithEvents bearbeitung_speichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents drehwinkel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btext As System.Windows.Forms.ToolStripButton
    Friend WithEvents htext As System.Windows.Forms.ToolStripButton
    Friend WithEvents klonpinsel As System.Windows.Forms.ToolStripButton
    Friend WithEvents malgruppe As System.Windows.Forms.Panel
    Friend WithEvents liniendicke As System.Windows.Forms.NumericUpDown
    Friend WithEvents parallelenbreite As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents malwerkzeugpanel As System.Windows.Forms.Panel
    Friend WithEvents ebenenpanel As System.Windows.Forms.Panel
    Friend WithEvents ebenenliste As System.Windows.Forms.ImageList
    Friend WithEvents ebenenmanager As System.Windows.Forms.ListView
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents bilddaten1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bilddaten2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Ansichtsgröße As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents fensternummer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents druckausgabe As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents hilfe As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
End Class
