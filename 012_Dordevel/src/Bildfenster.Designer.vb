Partial Class Bildfenster
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(Bildfenster))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.KeineAuswahl = New System.Windows.Forms.ToolStripMenuItem()
        Me.allesauswählen = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlsNeuesBildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InDieZwischenablageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernUnterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusschneidenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlsNeuesBildToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InDieZwischenablageToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernUnterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AusdruckgrößeFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÜberDieBildbreiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÜberDieBildhöheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InProzentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÜberEineStreckeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InOriginalgrößeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BemaßungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BemassungAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlleLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BemaßungLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.KurveAusFührenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GewähltenKurvenpunktLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlleKurvenpunkteLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.inprozent = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildAusZwischenablageVertikalSpiegelnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildAusZwischenablageum90drehenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswahlZoomenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TextLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextKopierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextAusschneidenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextAusZwischenablageEinfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusgewähltenTextNachVorneBringenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusgewähltenTextNachHintenBringenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextInWasserzeichenWandelnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusgewähltenTextEinbindenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GesamtenTextEinbindenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextInZierschriftWandeln = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusgewähltenTextVerzerren = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditorZeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.eigenschaft = New System.Windows.Forms.ToolStripMenuItem()
        Me.scrolltimer = New System.Windows.Forms.Timer(Me.components)
        Me.maltimer = New System.Windows.Forms.Timer(Me.components)
        Me.nachricht = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.inhalt = New System.Windows.Forms.PictureBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.altegröße = New System.Windows.Forms.TextBox()
        Me.neuegröße = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.inhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KeineAuswahl, Me.allesauswählen, Me.KopierenToolStripMenuItem, Me.AusschneidenToolStripMenuItem, Me.LöschenToolStripMenuItem, Me.AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem, Me.ToolStripSeparator1, Me.AusdruckgrößeFestlegenToolStripMenuItem, Me.BemaßungToolStripMenuItem, Me.ToolStripSeparator5, Me.KurveAusFührenToolStripMenuItem, Me.GewähltenKurvenpunktLöschenToolStripMenuItem, Me.KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem, Me.KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem, Me.AlleKurvenpunkteLöschenToolStripMenuItem, Me.ToolStripSeparator2, Me.inprozent, Me.BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem, Me.BildAusZwischenablageVertikalSpiegelnToolStripMenuItem, Me.BildAusZwischenablageum90drehenToolStripMenuItem, Me.AuswahlZoomenToolStripMenuItem, Me.ToolStripSeparator3, Me.TextLöschenToolStripMenuItem, Me.TextKopierenToolStripMenuItem, Me.TextAusschneidenToolStripMenuItem, Me.TextAusZwischenablageEinfügenToolStripMenuItem, Me.AusgewähltenTextNachVorneBringenToolStripMenuItem, Me.AusgewähltenTextNachHintenBringenToolStripMenuItem, Me.TextInWasserzeichenWandelnToolStripMenuItem, Me.AusgewähltenTextEinbindenToolStripMenuItem, Me.GesamtenTextEinbindenToolStripMenuItem, Me.TextInZierschriftWandeln, Me.AusgewähltenTextVerzerren, Me.EditorZeigenToolStripMenuItem, Me.ToolStripSeparator4, Me.eigenschaft})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(423, 1059)
        '
        'KeineAuswahl
        '
        Me.KeineAuswahl.Name = "KeineAuswahl"
        Me.KeineAuswahl.Size = New System.Drawing.Size(422, 32)
        Me.KeineAuswahl.Text = "Keine Auswahl"
        '
        'allesauswählen
        '
        Me.allesauswählen.Name = "allesauswählen"
        Me.allesauswählen.Size = New System.Drawing.Size(422, 32)
        Me.allesauswählen.Text = "Alles auswählen"
        '
        'KopierenToolStripMenuItem
        '
        Me.KopierenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlsNeuesBildToolStripMenuItem, Me.InDieZwischenablageToolStripMenuItem, Me.SpeichernUnterToolStripMenuItem})
        Me.KopierenToolStripMenuItem.Name = "KopierenToolStripMenuItem"
        Me.KopierenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.KopierenToolStripMenuItem.Text = "kopieren"
        '
        'AlsNeuesBildToolStripMenuItem
        '
        Me.AlsNeuesBildToolStripMenuItem.Image = My.Resources.Resources.Neu
        Me.AlsNeuesBildToolStripMenuItem.Name = "AlsNeuesBildToolStripMenuItem"
        Me.AlsNeuesBildToolStripMenuItem.Size = New System.Drawing.Size(288, 34)
        Me.AlsNeuesBildToolStripMenuItem.Text = "Als neues Bild"
        '
        'InDieZwischenablageToolStripMenuItem
        '
        Me.InDieZwischenablageToolStripMenuItem.Image = My.Resources.Resources.COPY
        Me.InDieZwischenablageToolStripMenuItem.Name = "InDieZwischenablageToolStripMenuItem"
        Me.InDieZwischenablageToolStripMenuItem.Size = New System.Drawing.Size(288, 34)
        Me.InDieZwischenablageToolStripMenuItem.Text = "In die Zwischenablage"
        '
        'SpeichernUnterToolStripMenuItem
        '
        Me.SpeichernUnterToolStripMenuItem.Image = My.Resources.Resources.save_under
        Me.SpeichernUnterToolStripMenuItem.Name = "SpeichernUnterToolStripMenuItem"
        Me.SpeichernUnterToolStripMenuItem.Size = New System.Drawing.Size(288, 34)
        Me.SpeichernUnterToolStripMenuItem.Text = "Speichern unter"
        '
        'AusschneidenToolStripMenuItem
        '
        Me.AusschneidenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlsNeuesBildToolStripMenuItem1, Me.InDieZwischenablageToolStripMenuItem1, Me.SpeichernUnterToolStripMenuItem1})
        Me.AusschneidenToolStripMenuItem.Name = "AusschneidenToolStripMenuItem"
        Me.AusschneidenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.AusschneidenToolStripMenuItem.Text = "ausschneiden"
        '
        'AlsNeuesBildToolStripMenuItem1
        '
        Me.AlsNeuesBildToolStripMenuItem1.Image = My.Resources.Resources.Neu
        Me.AlsNeuesBildToolStripMenuItem1.Name = "AlsNeuesBildToolStripMenuItem1"
        Me.AlsNeuesBildToolStripMenuItem1.Size = New System.Drawing.Size(288, 34)
        Me.AlsNeuesBildToolStripMenuItem1.Text = "Als neues Bild"
        '
        'InDieZwischenablageToolStripMenuItem1
        '
        Me.InDieZwischenablageToolStripMenuItem1.Image = My.Resources.Resources.COPY
        Me.InDieZwischenablageToolStripMenuItem1.Name = "InDieZwischenablageToolStripMenuItem1"
        Me.InDieZwischenablageToolStripMenuItem1.Size = New System.Drawing.Size(288, 34)
        Me.InDieZwischenablageToolStripMenuItem1.Text = "In die Zwischenablage"
        '
        'SpeichernUnterToolStripMenuItem1
        '
        Me.SpeichernUnterToolStripMenuItem1.Image = My.Resources.Resources.save_under
        Me.SpeichernUnterToolStripMenuItem1.Name = "SpeichernUnterToolStripMenuItem1"
        Me.SpeichernUnterToolStripMenuItem1.Size = New System.Drawing.Size(288, 34)
        Me.SpeichernUnterToolStripMenuItem1.Text = "Speichern unter"
        '
        'LöschenToolStripMenuItem
        '
        Me.LöschenToolStripMenuItem.Name = "LöschenToolStripMenuItem"
        Me.LöschenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.LöschenToolStripMenuItem.Text = "Löschen"
        '
        'AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem
        '
        Me.AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem.Name = "AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem"
        Me.AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.AuswahlAlsFesteAuswahlÜbernehmenToolStripMenuItem.Text = "Auswahl als feste Auswahl übernehmen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(419, 6)
        '
        'AusdruckgrößeFestlegenToolStripMenuItem
        '
        Me.AusdruckgrößeFestlegenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÜberDieBildbreiteToolStripMenuItem, Me.ÜberDieBildhöheToolStripMenuItem, Me.InProzentToolStripMenuItem, Me.ÜberEineStreckeToolStripMenuItem, Me.InOriginalgrößeToolStripMenuItem})
        Me.AusdruckgrößeFestlegenToolStripMenuItem.Name = "AusdruckgrößeFestlegenToolStripMenuItem"
        Me.AusdruckgrößeFestlegenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.AusdruckgrößeFestlegenToolStripMenuItem.Text = "Ausdruckgröße festlegen"
        '
        'ÜberDieBildbreiteToolStripMenuItem
        '
        Me.ÜberDieBildbreiteToolStripMenuItem.Image = My.Resources.Resources.bildbreite
        Me.ÜberDieBildbreiteToolStripMenuItem.Name = "ÜberDieBildbreiteToolStripMenuItem"
        Me.ÜberDieBildbreiteToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.ÜberDieBildbreiteToolStripMenuItem.Text = "Über die Bildbreite"
        '
        'ÜberDieBildhöheToolStripMenuItem
        '
        Me.ÜberDieBildhöheToolStripMenuItem.Image = My.Resources.Resources.bildhoehe
        Me.ÜberDieBildhöheToolStripMenuItem.Name = "ÜberDieBildhöheToolStripMenuItem"
        Me.ÜberDieBildhöheToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.ÜberDieBildhöheToolStripMenuItem.Text = "Über die Bildhöhe"
        '
        'InProzentToolStripMenuItem
        '
        Me.InProzentToolStripMenuItem.Image = My.Resources.Resources.prozent
        Me.InProzentToolStripMenuItem.Name = "InProzentToolStripMenuItem"
        Me.InProzentToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.InProzentToolStripMenuItem.Text = "In Prozent"
        '
        'ÜberEineStreckeToolStripMenuItem
        '
        Me.ÜberEineStreckeToolStripMenuItem.Image = My.Resources.Resources.strecke
        Me.ÜberEineStreckeToolStripMenuItem.Name = "ÜberEineStreckeToolStripMenuItem"
        Me.ÜberEineStreckeToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.ÜberEineStreckeToolStripMenuItem.Text = "Über eine Strecke"
        '
        'InOriginalgrößeToolStripMenuItem
        '
        Me.InOriginalgrößeToolStripMenuItem.Image = My.Resources.Resources.einszueins
        Me.InOriginalgrößeToolStripMenuItem.Name = "InOriginalgrößeToolStripMenuItem"
        Me.InOriginalgrößeToolStripMenuItem.Size = New System.Drawing.Size(260, 34)
        Me.InOriginalgrößeToolStripMenuItem.Text = "In Originalgröße"
        '
        'BemaßungToolStripMenuItem
        '
        Me.BemaßungToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BemassungAnzeigenToolStripMenuItem, Me.AlleLöschenToolStripMenuItem, Me.BemaßungLöschenToolStripMenuItem})
        Me.BemaßungToolStripMenuItem.Enabled = False
        Me.BemaßungToolStripMenuItem.Name = "BemaßungToolStripMenuItem"
        Me.BemaßungToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.BemaßungToolStripMenuItem.Text = "Bemaßung"
        '
        'BemassungAnzeigenToolStripMenuItem
        '
        Me.BemassungAnzeigenToolStripMenuItem.Name = "BemassungAnzeigenToolStripMenuItem"
        Me.BemassungAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(317, 34)
        Me.BemassungAnzeigenToolStripMenuItem.Text = "Bemassung anzeigen"
        '
        'AlleLöschenToolStripMenuItem
        '
        Me.AlleLöschenToolStripMenuItem.Name = "AlleLöschenToolStripMenuItem"
        Me.AlleLöschenToolStripMenuItem.Size = New System.Drawing.Size(317, 34)
        Me.AlleLöschenToolStripMenuItem.Text = "Alle Bemaßungen löschen"
        '
        'BemaßungLöschenToolStripMenuItem
        '
        Me.BemaßungLöschenToolStripMenuItem.Name = "BemaßungLöschenToolStripMenuItem"
        Me.BemaßungLöschenToolStripMenuItem.Size = New System.Drawing.Size(317, 34)
        Me.BemaßungLöschenToolStripMenuItem.Text = "Bemaßung löschen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(419, 6)
        '
        'KurveAusFührenToolStripMenuItem
        '
        Me.KurveAusFührenToolStripMenuItem.Enabled = False
        Me.KurveAusFührenToolStripMenuItem.Name = "KurveAusFührenToolStripMenuItem"
        Me.KurveAusFührenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.KurveAusFührenToolStripMenuItem.Text = "Kurve ausführen"
        Me.KurveAusFührenToolStripMenuItem.ToolTipText = "Führt die angelegte Kurve aus"
        '
        'GewähltenKurvenpunktLöschenToolStripMenuItem
        '
        Me.GewähltenKurvenpunktLöschenToolStripMenuItem.Enabled = False
        Me.GewähltenKurvenpunktLöschenToolStripMenuItem.Name = "GewähltenKurvenpunktLöschenToolStripMenuItem"
        Me.GewähltenKurvenpunktLöschenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.GewähltenKurvenpunktLöschenToolStripMenuItem.Text = "Gewählten Kurvenpunkt löschen"
        '
        'KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem
        '
        Me.KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem.Enabled = False
        Me.KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem.Name = "KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem"
        Me.KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.KurvenpunktVorDemGewähltenEinfügenToolStripMenuItem.Text = "Kurvenpunkt vor dem gewählten einfügen"
        '
        'KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem
        '
        Me.KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.Enabled = False
        Me.KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.Name = "KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem"
        Me.KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.KurvenpunktNachDemGewähltenEinfügenToolStripMenuItem.Text = "Kurvenpunkt nach dem gewählten einfügen"
        '
        'AlleKurvenpunkteLöschenToolStripMenuItem
        '
        Me.AlleKurvenpunkteLöschenToolStripMenuItem.Enabled = False
        Me.AlleKurvenpunkteLöschenToolStripMenuItem.Name = "AlleKurvenpunkteLöschenToolStripMenuItem"
        Me.AlleKurvenpunkteLöschenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.AlleKurvenpunkteLöschenToolStripMenuItem.Text = "Alle Kurvenpunkte löschen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(419, 6)
        '
        'inprozent
        '
        Me.inprozent.Enabled = False
        Me.inprozent.Name = "inprozent"
        Me.inprozent.Size = New System.Drawing.Size(422, 32)
        Me.inprozent.Text = "Auswahl in Prozent zoomen"
        Me.inprozent.ToolTipText = "Die Auswahl durch Eingabe einer Prozentangabe vergrößern oder verkleinern"
        '
        'BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem
        '
        Me.BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem.Enabled = False
        Me.BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem.Name = "BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem"
        Me.BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.BildAusZwischenablageHorizontalSpiegelnToolStripMenuItem.Text = "Auswahl horizontal spiegeln"
        '
        'BildAusZwischenablageVertikalSpiegelnToolStripMenuItem
        '
        Me.BildAusZwischenablageVertikalSpiegelnToolStripMenuItem.Enabled = False
        Me.BildAusZwischenablageVertikalSpiegelnToolStripMenuItem.Name = "BildAusZwischenablageVertikalSpiegelnToolStripMenuItem"
        Me.BildAusZwischenablageVertikalSpiegelnToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.BildAusZwischenablageVertikalSpiegelnToolStripMenuItem.Text = "Auswahl vertikal spiegeln"
        '
        'BildAusZwischenablageum90drehenToolStripMenuItem
        '
        Me.BildAusZwischenablageum90drehenToolStripMenuItem.Enabled = False
        Me.BildAusZwischenablageum90drehenToolStripMenuItem.Name = "BildAusZwischenablageum90drehenToolStripMenuItem"
        Me.BildAusZwischenablageum90drehenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.BildAusZwischenablageum90drehenToolStripMenuItem.Text = "Auswahl um 90° drehen"
        '
        'AuswahlZoomenToolStripMenuItem
        '
        Me.AuswahlZoomenToolStripMenuItem.Enabled = False
        Me.AuswahlZoomenToolStripMenuItem.Name = "AuswahlZoomenToolStripMenuItem"
        Me.AuswahlZoomenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.AuswahlZoomenToolStripMenuItem.Text = "Auswahl in Prozent zoomen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(419, 6)
        '
        'TextLöschenToolStripMenuItem
        '
        Me.TextLöschenToolStripMenuItem.Name = "TextLöschenToolStripMenuItem"
        Me.TextLöschenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.TextLöschenToolStripMenuItem.Text = "Text löschen"
        '
        'TextKopierenToolStripMenuItem
        '
        Me.TextKopierenToolStripMenuItem.Name = "TextKopierenToolStripMenuItem"
        Me.TextKopierenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.TextKopierenToolStripMenuItem.Text = "Text kopieren"
        '
        'TextAusschneidenToolStripMenuItem
        '
        Me.TextAusschneidenToolStripMenuItem.Name = "TextAusschneidenToolStripMenuItem"
        Me.TextAusschneidenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.TextAusschneidenToolStripMenuItem.Text = "Text ausschneiden"
        '
        'TextAusZwischenablageEinfügenToolStripMenuItem
        '
        Me.TextAusZwischenablageEinfügenToolStripMenuItem.Name = "TextAusZwischenablageEinfügenToolStripMenuItem"
        Me.TextAusZwischenablageEinfügenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.TextAusZwischenablageEinfügenToolStripMenuItem.Text = "Text aus Zwischenablage einfügen"
        '
        'AusgewähltenTextNachVorneBringenToolStripMenuItem
        '
        Me.AusgewähltenTextNachVorneBringenToolStripMenuItem.Name = "AusgewähltenTextNachVorneBringenToolStripMenuItem"
        Me.AusgewähltenTextNachVorneBringenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.AusgewähltenTextNachVorneBringenToolStripMenuItem.Text = "Ausgewählten Text nach vorne bringen"
        '
        'AusgewähltenTextNachHintenBringenToolStripMenuItem
        '
        Me.AusgewähltenTextNachHintenBringenToolStripMenuItem.Name = "AusgewähltenTextNachHintenBringenToolStripMenuItem"
        Me.AusgewähltenTextNachHintenBringenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.AusgewähltenTextNachHintenBringenToolStripMenuItem.Text = "Ausgewählten Text nach hinten bringen"
        '
        'TextInWasserzeichenWandelnToolStripMenuItem
        '
        Me.TextInWasserzeichenWandelnToolStripMenuItem.Name = "TextInWasserzeichenWandelnToolStripMenuItem"
        Me.TextInWasserzeichenWandelnToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.TextInWasserzeichenWandelnToolStripMenuItem.Text = "Text in Wasserzeichen wandeln"
        '
        'AusgewähltenTextEinbindenToolStripMenuItem
        '
        Me.AusgewähltenTextEinbindenToolStripMenuItem.Name = "AusgewähltenTextEinbindenToolStripMenuItem"
        Me.AusgewähltenTextEinbindenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.AusgewähltenTextEinbindenToolStripMenuItem.Text = "Ausgewählten Text einbinden"
        '
        'GesamtenTextEinbindenToolStripMenuItem
        '
        Me.GesamtenTextEinbindenToolStripMenuItem.Name = "GesamtenTextEinbindenToolStripMenuItem"
        Me.GesamtenTextEinbindenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.GesamtenTextEinbindenToolStripMenuItem.Text = "Gesamten Text einbinden"
        '
        'TextInZierschriftWandeln
        '
        Me.TextInZierschriftWandeln.Enabled = False
        Me.TextInZierschriftWandeln.Name = "TextInZierschriftWandeln"
        Me.TextInZierschriftWandeln.Size = New System.Drawing.Size(422, 32)
        Me.TextInZierschriftWandeln.Text = "Text in Zierschrift wandeln(Farbverlauf, Muster)"
        '
        'AusgewähltenTextVerzerren
        '
        Me.AusgewähltenTextVerzerren.Name = "AusgewähltenTextVerzerren"
        Me.AusgewähltenTextVerzerren.Size = New System.Drawing.Size(422, 32)
        Me.AusgewähltenTextVerzerren.Text = "Ausgewählten Text verzerren"
        '
        'EditorZeigenToolStripMenuItem
        '
        Me.EditorZeigenToolStripMenuItem.Name = "EditorZeigenToolStripMenuItem"
        Me.EditorZeigenToolStripMenuItem.Size = New System.Drawing.Size(422, 32)
        Me.EditorZeigenToolStripMenuItem.Text = "Editor zeigen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(419, 6)
        '
        'eigenschaft
        '
        Me.eigenschaft.Name = "eigenschaft"
        Me.eigenschaft.Size = New System.Drawing.Size(422, 32)
        Me.eigenschaft.Text = "Bildeigenschaft"
        '
        'scrolltimer
        '
        Me.scrolltimer.Interval = 10
        '
        'maltimer
        '
        Me.maltimer.Interval = 2000
        '
        'nachricht
        '
        Me.nachricht.AutoSize = True
        Me.nachricht.Location = New System.Drawing.Point(790, 62)
        Me.nachricht.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.nachricht.Name = "nachricht"
        Me.nachricht.Size = New System.Drawing.Size(0, 20)
        Me.nachricht.TabIndex = 4
        Me.nachricht.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(68, 660)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 32)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'inhalt
        '
        Me.inhalt.BackColor = System.Drawing.Color.White
        Me.inhalt.ContextMenuStrip = Me.ContextMenuStrip1
        Me.inhalt.Location = New System.Drawing.Point(0, 0)
        Me.inhalt.Margin = New System.Windows.Forms.Padding(0)
        Me.inhalt.Name = "inhalt"
        Me.inhalt.Size = New System.Drawing.Size(300, 300)
        Me.inhalt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.inhalt.TabIndex = 3
        Me.inhalt.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(567, 422)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(226, 162)
        Me.TextBox1.TabIndex = 6
        Me.TextBox1.Visible = False
        '
        'altegröße
        '
        Me.altegröße.Location = New System.Drawing.Point(564, 614)
        Me.altegröße.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.altegröße.Name = "altegröße"
        Me.altegröße.Size = New System.Drawing.Size(106, 26)
        Me.altegröße.TabIndex = 7
        Me.altegröße.Visible = False
        '
        'neuegröße
        '
        Me.neuegröße.Location = New System.Drawing.Point(562, 657)
        Me.neuegröße.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.neuegröße.Name = "neuegröße"
        Me.neuegröße.Size = New System.Drawing.Size(106, 26)
        Me.neuegröße.TabIndex = 8
        Me.neuegröße.Visible = False
        '
        'Bildfenster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(956, 743)
        Me.Controls.Add(Me.neuegröße)
        Me.Controls.Add(Me.altegröße)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.nachricht)
        Me.Controls.Add(Me.inhalt)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(214, 201)
        Me.Name = "Bildfenster"
        Me.Text = "Bildfenster"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.inhalt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents inhalt As PictureBox
End Class
