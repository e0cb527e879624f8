Partial Class layout1
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(layout1))
        Me.layout_menu = New System.Windows.Forms.MenuStrip()
        Me.Datei = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutLadenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeuesLayoutErstellenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KorrigiertesLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutPerEMailVerschickenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DenGanzenLayoutInhaltLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutKomplettAlsBild = New System.Windows.Forms.ToolStripMenuItem()
        Me.MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.File1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.File2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.File3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.File4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.File5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.File6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutansichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OriginalgrößeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildschirmAnpassenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.undo = New System.Windows.Forms.ToolStripButton()
        Me.redo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.einfügen = New System.Windows.Forms.ToolStripButton()
        Me.seitendialog = New System.Windows.Forms.ToolStripButton()
        Me.drucken_auswahl = New System.Windows.Forms.ToolStripDropDownButton()
        Me.DruckerdialogAufrufen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MitGegebenenEistellungenDruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pdfdrucker = New System.Windows.Forms.ToolStripButton()
        Me.bewegen = New System.Windows.Forms.ToolStripButton()
        Me.löschen = New System.Windows.Forms.ToolStripButton()
        Me.shortcut = New System.Windows.Forms.ToolStripButton()
        Me.oben = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.textauswahl = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.grafik = New System.Windows.Forms.ToolStripDropDownButton()
        Me.LinieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechteckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GefülltesRechteckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechteckMitMusterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GefüllteEllipseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipseMitMusterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KreisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GefüllterKreisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KreisMitMusterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.grafikfarbe = New System.Windows.Forms.ToolStripDropDownButton()
        Me.füllfarbe = New System.Windows.Forms.ToolStripMenuItem()
        Me.Randfarbe = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinienRanddickeInPixelnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.liniendicke = New System.Windows.Forms.ToolStripTextBox()
        Me.LinienmusterAuswählenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.linienmuster = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTransparentbox = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.hintergrundfarbe = New System.Windows.Forms.ToolStripButton()
        Me.gitter = New System.Windows.Forms.ToolStripButton()
        Me.Anpassen = New System.Windows.Forms.ToolStripSplitButton()
        Me.AlleElementeAnDasGitterAnpassenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NurTextelementeAnDasGitterAnpassenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.prozentzoom = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.textgruppe = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.transparenzgruppe = New System.Windows.Forms.TrackBar()
        Me.schluss = New System.Windows.Forms.Button()
        Me.editorgruppe = New System.Windows.Forms.Button()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.fettgruppe = New System.Windows.Forms.ToolStripButton()
        Me.italicgruppe = New System.Windows.Forms.ToolStripButton()
        Me.underlinegruppe = New System.Windows.Forms.ToolStripButton()
        Me.Outlinedgruppe = New System.Windows.Forms.ToolStripButton()
        Me.Randdickegruppe = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.grössegruppe = New System.Windows.Forms.ToolStripComboBox()
        Me.einheitengruppe = New System.Windows.Forms.ToolStripComboBox()
        Me.winkelgruppe = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.farbegruppe = New System.Windows.Forms.ToolStripButton()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.vorschau = New System.Windows.Forms.PictureBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.LayoutContextMenuBild = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.rechts90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.links90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.dreh180 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildNachGradangabeDrehenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrehwinkelAuf0SetzenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.flippvertikal = New System.Windows.Forms.ToolStripMenuItem()
        Me.flipphorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BildTransparentAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildTransparenzAufhebenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.anzeige = New System.Windows.Forms.ToolStripMenuItem()
        Me.nachoben = New System.Windows.Forms.ToolStripMenuItem()
        Me.NachUnten = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildInProzentZoomenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.layoutbildspeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.LayoutContextMenuText = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TextBearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextInZierschriftWandeln = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextImEditorBearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextKopierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextNachObenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextNachHintenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayoutContextMenuGrafik = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ElementNachVorneBringenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElementNachHintenBringenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElementfarbeFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElementLinienmusterFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElementLiniendickeFestlegenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElementLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.element_art = New System.Windows.Forms.ToolStripStatusLabel()
        Me.element_breite = New System.Windows.Forms.ToolStripStatusLabel()
        Me.element_x = New System.Windows.Forms.ToolStripStatusLabel()
        Me.element_höhe = New System.Windows.Forms.ToolStripStatusLabel()
        Me.element_dicke = New System.Windows.Forms.ToolStripStatusLabel()
        Me.papierformat = New System.Windows.Forms.ToolStripStatusLabel()
        Me.element_winkel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.layout_menu.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.textgruppe.SuspendLayout()
        CType(Me.transparenzgruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutContextMenuBild.SuspendLayout()
        Me.LayoutContextMenuText.SuspendLayout()
        Me.LayoutContextMenuGrafik.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'layout_menu
        '
        Me.layout_menu.GripMargin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.layout_menu.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.layout_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Datei, Me.LayoutansichtToolStripMenuItem})
        Me.layout_menu.Location = New System.Drawing.Point(0, 0)
        Me.layout_menu.Name = "layout_menu"
        Me.layout_menu.Size = New System.Drawing.Size(1172, 36)
        Me.layout_menu.TabIndex = 0
        Me.layout_menu.Text = "MenuStrip1"
        '
        'Datei
        '
        Me.Datei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LayoutLadenToolStripMenuItem, Me.EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem, Me.NeuesLayoutErstellenToolStripMenuItem, Me.KorrigiertesLayout, Me.LayoutSpeichernToolStripMenuItem, Me.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem, Me.LayoutPerEMailVerschickenToolStripMenuItem, Me.DenGanzenLayoutInhaltLöschenToolStripMenuItem, Me.AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem, Me.AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem, Me.LayoutKomplettAlsBild, Me.MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem, Me.File1ToolStripMenuItem, Me.File2ToolStripMenuItem, Me.File3ToolStripMenuItem, Me.File4ToolStripMenuItem, Me.File5ToolStripMenuItem, Me.File6ToolStripMenuItem})
        Me.Datei.Name = "Datei"
        Me.Datei.Size = New System.Drawing.Size(165, 30)
        Me.Datei.Text = "Dateioperationen"
        Me.Datei.ToolTipText = "Layout laden, speichern etc."
        '
        'LayoutLadenToolStripMenuItem
        '
        Me.LayoutLadenToolStripMenuItem.Image = My.Resources.Resources.folder
        Me.LayoutLadenToolStripMenuItem.Name = "LayoutLadenToolStripMenuItem"
        Me.LayoutLadenToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.LayoutLadenToolStripMenuItem.Text = "Layout laden"
        '
        'EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem
        '
        Me.EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem.Image = My.Resources.Resources.bild
        Me.EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem.Name = "EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem"
        Me.EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.EinzelnesBildAusDateiZumLayoutHinzufügenToolStripMenuItem.Text = "Einzelnes Bild aus Datei zum Layout hinzufügen"
        '
        'NeuesLayoutErstellenToolStripMenuItem
        '
        Me.NeuesLayoutErstellenToolStripMenuItem.Image = My.Resources.Resources.Neu
        Me.NeuesLayoutErstellenToolStripMenuItem.Name = "NeuesLayoutErstellenToolStripMenuItem"
        Me.NeuesLayoutErstellenToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.NeuesLayoutErstellenToolStripMenuItem.Text = "Neues Layout erstellen"
        '
        'KorrigiertesLayout
        '
        Me.KorrigiertesLayout.Enabled = False
        Me.KorrigiertesLayout.Image = My.Resources.Resources.SAVE
        Me.KorrigiertesLayout.Name = "KorrigiertesLayout"
        Me.KorrigiertesLayout.Size = New System.Drawing.Size(597, 34)
        Me.KorrigiertesLayout.Text = "Layout speichern (im pcv/ppv-Format)"
        '
        'LayoutSpeichernToolStripMenuItem
        '
        Me.LayoutSpeichernToolStripMenuItem.Enabled = False
        Me.LayoutSpeichernToolStripMenuItem.Image = My.Resources.Resources.save_under
        Me.LayoutSpeichernToolStripMenuItem.Name = "LayoutSpeichernToolStripMenuItem"
        Me.LayoutSpeichernToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.LayoutSpeichernToolStripMenuItem.Text = "Layout speichern unter"
        '
        'LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem
        '
        Me.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Enabled = False
        Me.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Image = My.Resources.Resources.bücher_einfügen
        Me.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Name = "LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem"
        Me.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.LayoutSpeichernUndInEineMappeEinfügenToolStripMenuItem.Text = "Layout speichern und in eine Mappe einfügen"
        '
        'LayoutPerEMailVerschickenToolStripMenuItem
        '
        Me.LayoutPerEMailVerschickenToolStripMenuItem.Enabled = False
        Me.LayoutPerEMailVerschickenToolStripMenuItem.Image = My.Resources.Resources.Brief
        Me.LayoutPerEMailVerschickenToolStripMenuItem.Name = "LayoutPerEMailVerschickenToolStripMenuItem"
        Me.LayoutPerEMailVerschickenToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.LayoutPerEMailVerschickenToolStripMenuItem.Text = "Layout per E-Mail verschicken"
        '
        'DenGanzenLayoutInhaltLöschenToolStripMenuItem
        '
        Me.DenGanzenLayoutInhaltLöschenToolStripMenuItem.Enabled = False
        Me.DenGanzenLayoutInhaltLöschenToolStripMenuItem.Image = My.Resources.Resources.loesch
        Me.DenGanzenLayoutInhaltLöschenToolStripMenuItem.Name = "DenGanzenLayoutInhaltLöschenToolStripMenuItem"
        Me.DenGanzenLayoutInhaltLöschenToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.DenGanzenLayoutInhaltLöschenToolStripMenuItem.Text = "Den ganzen Layout-Inhalt löschen"
        '
        'AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem
        '
        Me.AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Enabled = False
        Me.AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Image = My.Resources.Resources.bild
        Me.AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Name = "AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem"
        Me.AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.AlleImLayoutEnthalteneBilderInFensternAnzeigenToolStripMenuItem.Text = "Alle im Layout enthaltenen Bilder in Fenstern anzeigen"
        '
        'AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem
        '
        Me.AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem.Image = My.Resources.Resources.ebenen_spiegeln
        Me.AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem.Name = "AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem"
        Me.AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.AusDemLayoutfensterHerausgefalleneElementeBehandelnToolStripMenuItem.Text = "Aus dem Layoutfenster herausgefallene Elemente behandeln"
        '
        'LayoutKomplettAlsBild
        '
        Me.LayoutKomplettAlsBild.Enabled = False
        Me.LayoutKomplettAlsBild.Image = My.Resources.Resources.bild
        Me.LayoutKomplettAlsBild.Name = "LayoutKomplettAlsBild"
        Me.LayoutKomplettAlsBild.Size = New System.Drawing.Size(597, 34)
        Me.LayoutKomplettAlsBild.Text = "Layout komplett als ein Bild in das Hauptfenster übernehmen"
        '
        'MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem
        '
        Me.MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Image = My.Resources.Resources.bücher
        Me.MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Name = "MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem"
        Me.MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.MehrereLayoutseitenZuEinerMappeVerbindenToolStripMenuItem.Text = "Mehrere Layoutseiten zu einer Mappe verbinden"
        '
        'File1ToolStripMenuItem
        '
        Me.File1ToolStripMenuItem.Name = "File1ToolStripMenuItem"
        Me.File1ToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.File1ToolStripMenuItem.Text = "file1"
        Me.File1ToolStripMenuItem.Visible = False
        '
        'File2ToolStripMenuItem
        '
        Me.File2ToolStripMenuItem.Name = "File2ToolStripMenuItem"
        Me.File2ToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.File2ToolStripMenuItem.Text = "file2"
        Me.File2ToolStripMenuItem.Visible = False
        '
        'File3ToolStripMenuItem
        '
        Me.File3ToolStripMenuItem.Name = "File3ToolStripMenuItem"
        Me.File3ToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.File3ToolStripMenuItem.Text = "file3"
        Me.File3ToolStripMenuItem.Visible = False
        '
        'File4ToolStripMenuItem
        '
        Me.File4ToolStripMenuItem.Name = "File4ToolStripMenuItem"
        Me.File4ToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.File4ToolStripMenuItem.Text = "file4"
        Me.File4ToolStripMenuItem.Visible = False
        '
        'File5ToolStripMenuItem
        '
        Me.File5ToolStripMenuItem.Name = "File5ToolStripMenuItem"
        Me.File5ToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.File5ToolStripMenuItem.Text = "file5"
        Me.File5ToolStripMenuItem.Visible = False
        '
        'File6ToolStripMenuItem
        '
        Me.File6ToolStripMenuItem.Name = "File6ToolStripMenuItem"
        Me.File6ToolStripMenuItem.Size = New System.Drawing.Size(597, 34)
        Me.File6ToolStripMenuItem.Text = "file6"
        Me.File6ToolStripMenuItem.Visible = False
        '
        'LayoutansichtToolStripMenuItem
        '
        Me.LayoutansichtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OriginalgrößeToolStripMenuItem, Me.BildschirmAnpassenToolStripMenuItem})
        Me.LayoutansichtToolStripMenuItem.Name = "LayoutansichtToolStripMenuItem"
        Me.LayoutansichtToolStripMenuItem.Size = New System.Drawing.Size(136, 30)
        Me.LayoutansichtToolStripMenuItem.Text = "Layoutansicht"
        '
        'OriginalgrößeToolStripMenuItem
        '
        Me.OriginalgrößeToolStripMenuItem.Checked = True
        Me.OriginalgrößeToolStripMenuItem.CheckOnClick = True
        Me.OriginalgrößeToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OriginalgrößeToolStripMenuItem.Name = "OriginalgrößeToolStripMenuItem"
        Me.OriginalgrößeToolStripMenuItem.Size = New System.Drawing.Size(391, 34)
        Me.OriginalgrößeToolStripMenuItem.Text = "Originalgröße"
        '
        'BildschirmAnpassenToolStripMenuItem
        '
        Me.BildschirmAnpassenToolStripMenuItem.CheckOnClick = True
        Me.BildschirmAnpassenToolStripMenuItem.Name = "BildschirmAnpassenToolStripMenuItem"
        Me.BildschirmAnpassenToolStripMenuItem.Size = New System.Drawing.Size(391, 34)
        Me.BildschirmAnpassenToolStripMenuItem.Text = "Layout an den Bildschirm anpassen"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.undo, Me.redo, Me.ToolStripSeparator5, Me.einfügen, Me.seitendialog, Me.drucken_auswahl, Me.pdfdrucker, Me.bewegen, Me.löschen, Me.shortcut, Me.oben, Me.ToolStripSeparator2, Me.textauswahl, Me.ToolStripSeparator3, Me.grafik, Me.grafikfarbe, Me.ToolStripSeparator8, Me.hintergrundfarbe, Me.gitter, Me.Anpassen, Me.prozentzoom})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 36)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1172, 38)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'undo
        '
        Me.undo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.undo.Enabled = False
        Me.undo.Image = My.Resources.Resources.UNDO
        Me.undo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.undo.Name = "undo"
        Me.undo.Size = New System.Drawing.Size(34, 33)
        Me.undo.Text = "ToolStripButton1"
        Me.undo.ToolTipText = "Rückgängig"
        '
        'redo
        '
        Me.redo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.redo.Enabled = False
        Me.redo.Image = My.Resources.Resources.REDO
        Me.redo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.redo.Name = "redo"
        Me.redo.Size = New System.Drawing.Size(34, 33)
        Me.redo.Text = "ToolStripButton1"
        Me.redo.ToolTipText = "Rückgängig aufheben"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 38)
        '
        'einfügen
        '
        Me.einfügen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.einfügen.Enabled = False
        Me.einfügen.Image = My.Resources.Resources.REPLACE
        Me.einfügen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.einfügen.Name = "einfügen"
        Me.einfügen.Size = New System.Drawing.Size(34, 33)
        Me.einfügen.Text = "ToolStripButton1"
        Me.einfügen.ToolTipText = "Ausgewähltes Bild in das Layout einfügen"
        '
        'seitendialog
        '
        Me.seitendialog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.seitendialog.Image = My.Resources.Resources.pagesetup
        Me.seitendialog.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.seitendialog.Name = "seitendialog"
        Me.seitendialog.Size = New System.Drawing.Size(34, 33)
        Me.seitendialog.Text = "Seitenränder einstellen"
        Me.seitendialog.ToolTipText = "Seite einrichten"
        '
        'drucken_auswahl
        '
        Me.drucken_auswahl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.drucken_auswahl.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DruckerdialogAufrufen, Me.MitGegebenenEistellungenDruckenToolStripMenuItem})
        Me.drucken_auswahl.Enabled = False
        Me.drucken_auswahl.Image = My.Resources.Resources.drucker
        Me.drucken_auswahl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.drucken_auswahl.Name = "drucken_auswahl"
        Me.drucken_auswahl.Size = New System.Drawing.Size(42, 33)
        Me.drucken_auswahl.Text = "ToolStripSplitButton1"
        Me.drucken_auswahl.ToolTipText = "Drucken"
        '
        'DruckerdialogAufrufen
        '
        Me.DruckerdialogAufrufen.Image = My.Resources.Resources.druckereinstellungen
        Me.DruckerdialogAufrufen.Name = "DruckerdialogAufrufen"
        Me.DruckerdialogAufrufen.Size = New System.Drawing.Size(411, 34)
        Me.DruckerdialogAufrufen.Text = "Druckerdialog aufrufen"
        Me.DruckerdialogAufrufen.ToolTipText = "Mit Druckerdialog drucken"
        '
        'MitGegebenenEistellungenDruckenToolStripMenuItem
        '
        Me.MitGegebenenEistellungenDruckenToolStripMenuItem.Image = My.Resources.Resources.PRINT
        Me.MitGegebenenEistellungenDruckenToolStripMenuItem.Name = "MitGegebenenEistellungenDruckenToolStripMenuItem"
        Me.MitGegebenenEistellungenDruckenToolStripMenuItem.Size = New System.Drawing.Size(411, 34)
        Me.MitGegebenenEistellungenDruckenToolStripMenuItem.Text = "Mit gegebenen Einstellungen drucken"
        Me.MitGegebenenEistellungenDruckenToolStripMenuItem.ToolTipText = "Einstellungen übernehmen und drucken"
        '
        'pdfdrucker
        '
        Me.pdfdrucker.CheckOnClick = True
        Me.pdfdrucker.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.pdfdrucker.Enabled = False
        Me.pdfdrucker.Image = My.Resources.Resources.pdf_drucker
        Me.pdfdrucker.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.pdfdrucker.Name = "pdfdrucker"
        Me.pdfdrucker.Size = New System.Drawing.Size(34, 33)
        Me.pdfdrucker.Text = "ToolStripButton1"
        Me.pdfdrucker.ToolTipText = "Drücken Sie diesen Knopf, wenn Sie einen PDF-Drucker" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verwenden wollen und im Layout" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "transparente Bi" & _
            "lder, oder mit dem Lasso erstellte" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ausschnitte verwenden."
        '
        'bewegen
        '
        Me.bewegen.CheckOnClick = True
        Me.bewegen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.bewegen.Enabled = False
        Me.bewegen.Image = My.Resources.Resources.bewege
        Me.bewegen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bewegen.Name = "bewegen"
        Me.bewegen.Size = New System.Drawing.Size(34, 33)
        Me.bewegen.Text = "ToolStripButton1"
        Me.bewegen.ToolTipText = "Element verschieben"
        '
        'löschen
        '
        Me.löschen.CheckOnClick = True
        Me.löschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.löschen.Enabled = False
        Me.löschen.Image = My.Resources.Resources.loesch
        Me.löschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.löschen.Name = "löschen"
        Me.löschen.Size = New System.Drawing.Size(34, 33)
        Me.löschen.Text = "ToolStripButton1"
        Me.löschen.ToolTipText = "Element löschen"
        '
        'shortcut
        '
        Me.shortcut.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.shortcut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.shortcut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.shortcut.Name = "shortcut"
        Me.shortcut.Size = New System.Drawing.Size(213, 33)
        Me.shortcut.Text = "Link für Katalogdruck.Exe"
        Me.shortcut.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.shortcut.ToolTipText = "Die Katalogdruck.Exe kann auch unabhängig von Cydanor 2 verwendet werden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dieser Knopf erstellt einen Link für das Programm auf Ihrem Desktop."
        '
        'oben
        '
        Me.oben.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.oben.Checked = True
        Me.oben.CheckOnClick = True
        Me.oben.CheckState = System.Windows.Forms.CheckState.Checked
        Me.oben.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.oben.Image = CType(resources.GetObject("oben.Image"), System.Drawing.Image)
        Me.oben.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.oben.Name = "oben"
        Me.oben.Size = New System.Drawing.Size(113, 33)
        Me.oben.Text = "immer oben"
        Me.oben.ToolTipText = "dieses Fenster immer oben lassen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 38)
        '
        'textauswahl
        '
        Me.textauswahl.CheckOnClick = True
        Me.textauswahl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.textauswahl.Image = CType(resources.GetObject("textauswahl.Image"), System.Drawing.Image)
        Me.textauswahl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.textauswahl.Name = "textauswahl"
        Me.textauswahl.Size = New System.Drawing.Size(34, 33)
        Me.textauswahl.Text = "ToolStripDropDownButton1"
        Me.textauswahl.ToolTipText = "Text schreiben " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(folgt dem Mauscursor, platzieren per Mausklick)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 38)
        '
        'grafik
        '
        Me.grafik.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.grafik.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LinieToolStripMenuItem, Me.RechteckToolStripMenuItem, Me.GefülltesRechteckToolStripMenuItem, Me.RechteckMitMusterToolStripMenuItem, Me.EllipseToolStripMenuItem, Me.GefüllteEllipseToolStripMenuItem, Me.EllipseMitMusterToolStripMenuItem, Me.KreisToolStripMenuItem, Me.GefüllterKreisToolStripMenuItem, Me.KreisMitMusterToolStripMenuItem})
        Me.grafik.Image = My.Resources.Resources.Grafik
        Me.grafik.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.grafik.Name = "grafik"
        Me.grafik.Size = New System.Drawing.Size(42, 33)
        Me.grafik.Text = "ToolStripDropDownButton1"
        Me.grafik.ToolTipText = "Grafikelement aussuchen"
        '
        'LinieToolStripMenuItem
        '
        Me.LinieToolStripMenuItem.CheckOnClick = True
        Me.LinieToolStripMenuItem.Image = My.Resources.Resources.linien
        Me.LinieToolStripMenuItem.Name = "LinieToolStripMenuItem"
        Me.LinieToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.LinieToolStripMenuItem.Text = "Linie"
        '
        'RechteckToolStripMenuItem
        '
        Me.RechteckToolStripMenuItem.CheckOnClick = True
        Me.RechteckToolStripMenuItem.Image = My.Resources.Resources.rechteck
        Me.RechteckToolStripMenuItem.Name = "RechteckToolStripMenuItem"
        Me.RechteckToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.RechteckToolStripMenuItem.Text = "Rechteck"
        '
        'GefülltesRechteckToolStripMenuItem
        '
        Me.GefülltesRechteckToolStripMenuItem.CheckOnClick = True
        Me.GefülltesRechteckToolStripMenuItem.Image = My.Resources.Resources.rechteck_gefuellt
        Me.GefülltesRechteckToolStripMenuItem.Name = "GefülltesRechteckToolStripMenuItem"
        Me.GefülltesRechteckToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.GefülltesRechteckToolStripMenuItem.Text = "Gefülltes Rechteck"
        '
        'RechteckMitMusterToolStripMenuItem
        '
        Me.RechteckMitMusterToolStripMenuItem.Image = My.Resources.Resources.Rechteck_schraffiert
        Me.RechteckMitMusterToolStripMenuItem.Name = "RechteckMitMusterToolStripMenuItem"
        Me.RechteckMitMusterToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.RechteckMitMusterToolStripMenuItem.Text = "Rechteck mit Muster"
        '
        'EllipseToolStripMenuItem
        '
        Me.EllipseToolStripMenuItem.CheckOnClick = True
        Me.EllipseToolStripMenuItem.Image = My.Resources.Resources.ellipse
        Me.EllipseToolStripMenuItem.Name = "EllipseToolStripMenuItem"
        Me.EllipseToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.EllipseToolStripMenuItem.Text = "Ellipse"
        '
        'GefüllteEllipseToolStripMenuItem
        '
        Me.GefüllteEllipseToolStripMenuItem.CheckOnClick = True
        Me.GefüllteEllipseToolStripMenuItem.Image = My.Resources.Resources.ellipse_gefuellt
        Me.GefüllteEllipseToolStripMenuItem.Name = "GefüllteEllipseToolStripMenuItem"
        Me.GefüllteEllipseToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.GefüllteEllipseToolStripMenuItem.Text = "Gefüllte Ellipse"
        '
        'EllipseMitMusterToolStripMenuItem
        '
        Me.EllipseMitMusterToolStripMenuItem.Image = My.Resources.Resources.Ellipse_schraffiert
        Me.EllipseMitMusterToolStripMenuItem.Name = "EllipseMitMusterToolStripMenuItem"
        Me.EllipseMitMusterToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.EllipseMitMusterToolStripMenuItem.Text = "Ellipse mit Muster"
        '
        'KreisToolStripMenuItem
        '
        Me.KreisToolStripMenuItem.Image = My.Resources.Resources.kreis
        Me.KreisToolStripMenuItem.Name = "KreisToolStripMenuItem"
        Me.KreisToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.KreisToolStripMenuItem.Text = "Kreis"
        '
        'GefüllterKreisToolStripMenuItem
        '
        Me.GefüllterKreisToolStripMenuItem.Image = My.Resources.Resources.kreis_gefuellt
        Me.GefüllterKreisToolStripMenuItem.Name = "GefüllterKreisToolStripMenuItem"
        Me.GefüllterKreisToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.GefüllterKreisToolStripMenuItem.Text = "Gefüllter Kreis"
        '
        'KreisMitMusterToolStripMenuItem
        '
        Me.KreisMitMusterToolStripMenuItem.Image = My.Resources.Resources.Kreis_Schraffiert
        Me.KreisMitMusterToolStripMenuItem.Name = "KreisMitMusterToolStripMenuItem"
        Me.KreisMitMusterToolStripMenuItem.Size = New System.Drawing.Size(274, 34)
        Me.KreisMitMusterToolStripMenuItem.Text = "Kreis mit Muster"
        '
        'grafikfarbe
        '
        Me.grafikfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.grafikfarbe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.füllfarbe, Me.Randfarbe, Me.LinienRanddickeInPixelnToolStripMenuItem, Me.LinienmusterAuswählenToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.grafikfarbe.Image = My.Resources.Resources.hammer
        Me.grafikfarbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.grafikfarbe.Name = "grafikfarbe"
        Me.grafikfarbe.Size = New System.Drawing.Size(42, 33)
        Me.grafikfarbe.Text = "ToolStripButton1"
        Me.grafikfarbe.ToolTipText = "Farbe für Grafikelemente aussuchen"
        '
        'füllfarbe
        '
        Me.füllfarbe.Image = My.Resources.Resources.farbe1
        Me.füllfarbe.Name = "füllfarbe"
        Me.füllfarbe.Size = New System.Drawing.Size(536, 34)
        Me.füllfarbe.Text = "Rand-/Füllfarbe von Grafikobjekten (keine Muster)"
        Me.füllfarbe.ToolTipText = "Farbe auswählen"
        '
        'Randfarbe
        '
        Me.Randfarbe.Image = My.Resources.Resources.farbe_mit_rand
        Me.Randfarbe.Name = "Randfarbe"
        Me.Randfarbe.Size = New System.Drawing.Size(536, 34)
        Me.Randfarbe.Text = "Randfarbe von gefüllten Grafikobjekten (mit Mustern)"
        '
        'LinienRanddickeInPixelnToolStripMenuItem
        '
        Me.LinienRanddickeInPixelnToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.liniendicke})
        Me.LinienRanddickeInPixelnToolStripMenuItem.Image = My.Resources.Resources.dicke
        Me.LinienRanddickeInPixelnToolStripMenuItem.Name = "LinienRanddickeInPixelnToolStripMenuItem"
        Me.LinienRanddickeInPixelnToolStripMenuItem.Size = New System.Drawing.Size(536, 34)
        Me.LinienRanddickeInPixelnToolStripMenuItem.Text = "Linien/Randdicke in Pixeln (auch Musterränder)"
        '
        'liniendicke
        '
        Me.liniendicke.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.liniendicke.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.liniendicke.Name = "liniendicke"
        Me.liniendicke.Size = New System.Drawing.Size(50, 24)
        Me.liniendicke.Text = "1"
        Me.liniendicke.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.liniendicke.ToolTipText = "Liniendicke oder Randdicke in Pixeln eingeben"
        '
        'LinienmusterAuswählenToolStripMenuItem
        '
        Me.LinienmusterAuswählenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.linienmuster})
        Me.LinienmusterAuswählenToolStripMenuItem.Image = My.Resources.Resources.linienmuster
        Me.LinienmusterAuswählenToolStripMenuItem.Name = "LinienmusterAuswählenToolStripMenuItem"
        Me.LinienmusterAuswählenToolStripMenuItem.Size = New System.Drawing.Size(536, 34)
        Me.LinienmusterAuswählenToolStripMenuItem.Text = "Linienmuster auswählen (auch Musterränder)"
        '
        'linienmuster
        '
        Me.linienmuster.Items.AddRange(New Object() {"_____________________", "---------------------", "...................................", "-.-.-.-.-.-.-.-.-.-.-.-.-.", "-..-..-..-..-..-..-..-..-..-"})
        Me.linienmuster.Name = "linienmuster"
        Me.linienmuster.Size = New System.Drawing.Size(150, 33)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTransparentbox})
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.Transparent
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(536, 34)
        Me.ToolStripMenuItem1.Text = "Transparenz festlegen (0-255) (Bei Mustern nur Rand)"
        '
        'ToolStripTransparentbox
        '
        Me.ToolStripTransparentbox.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTransparentbox.Name = "ToolStripTransparentbox"
        Me.ToolStripTransparentbox.Size = New System.Drawing.Size(100, 31)
        Me.ToolStripTransparentbox.Text = "255"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 38)
        '
        'hintergrundfarbe
        '
        Me.hintergrundfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.hintergrundfarbe.Image = My.Resources.Resources.farbkreis
        Me.hintergrundfarbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.hintergrundfarbe.Name = "hintergrundfarbe"
        Me.hintergrundfarbe.Size = New System.Drawing.Size(34, 33)
        Me.hintergrundfarbe.Text = "ToolStripButton1"
        Me.hintergrundfarbe.ToolTipText = "Hintergrundfarbe festlegen"
        '
        'gitter
        '
        Me.gitter.CheckOnClick = True
        Me.gitter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.gitter.Image = My.Resources.Resources.gitter
        Me.gitter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.gitter.Name = "gitter"
        Me.gitter.Size = New System.Drawing.Size(34, 33)
        Me.gitter.Text = "ToolStripButton1"
        Me.gitter.ToolTipText = "Raster einstellen"
        '
        'Anpassen
        '
        Me.Anpassen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Anpassen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlleElementeAnDasGitterAnpassenToolStripMenuItem, Me.NurTextelementeAnDasGitterAnpassenToolStripMenuItem})
        Me.Anpassen.Image = My.Resources.Resources.gitter_anpassen
        Me.Anpassen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Anpassen.Name = "Anpassen"
        Me.Anpassen.Size = New System.Drawing.Size(45, 29)
        Me.Anpassen.Text = "ToolStripSplitButton1"
        Me.Anpassen.ToolTipText = "Auswahl Alle Elmente an das Gitter anpassen oder nur Textelemente"
        Me.Anpassen.Visible = False
        '
        'AlleElementeAnDasGitterAnpassenToolStripMenuItem
        '
        Me.AlleElementeAnDasGitterAnpassenToolStripMenuItem.Checked = True
        Me.AlleElementeAnDasGitterAnpassenToolStripMenuItem.CheckOnClick = True
        Me.AlleElementeAnDasGitterAnpassenToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AlleElementeAnDasGitterAnpassenToolStripMenuItem.Name = "AlleElementeAnDasGitterAnpassenToolStripMenuItem"
        Me.AlleElementeAnDasGitterAnpassenToolStripMenuItem.Size = New System.Drawing.Size(434, 34)
        Me.AlleElementeAnDasGitterAnpassenToolStripMenuItem.Text = "Alle Elemente an das Gitter anpassen"
        '
        'NurTextelementeAnDasGitterAnpassenToolStripMenuItem
        '
        Me.NurTextelementeAnDasGitterAnpassenToolStripMenuItem.CheckOnClick = True
        Me.NurTextelementeAnDasGitterAnpassenToolStripMenuItem.Name = "NurTextelementeAnDasGitterAnpassenToolStripMenuItem"
        Me.NurTextelementeAnDasGitterAnpassenToolStripMenuItem.Size = New System.Drawing.Size(434, 34)
        Me.NurTextelementeAnDasGitterAnpassenToolStripMenuItem.Text = "Nur Textelemente an das Gitter anpassen"
        '
        'prozentzoom
        '
        Me.prozentzoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.prozentzoom.Enabled = False
        Me.prozentzoom.Image = My.Resources.Resources.prozent
        Me.prozentzoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.prozentzoom.Name = "prozentzoom"
        Me.prozentzoom.Size = New System.Drawing.Size(34, 33)
        Me.prozentzoom.Text = "ToolStripButton1"
        Me.prozentzoom.ToolTipText = "Alle Abbildungen gleichmäßig um einen Prozentsatz zoomen."
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.textgruppe)
        Me.Panel1.Controls.Add(Me.vorschau)
        Me.Panel1.Location = New System.Drawing.Point(0, 85)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1172, 820)
        Me.Panel1.TabIndex = 2
        '
        'textgruppe
        '
        Me.textgruppe.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.textgruppe.Controls.Add(Me.Label1)
        Me.textgruppe.Controls.Add(Me.transparenzgruppe)
        Me.textgruppe.Controls.Add(Me.schluss)
        Me.textgruppe.Controls.Add(Me.editorgruppe)
        Me.textgruppe.Controls.Add(Me.ToolStrip2)
        Me.textgruppe.Controls.Add(Me.ComboBox1)
        Me.textgruppe.Cursor = System.Windows.Forms.Cursors.Default
        Me.textgruppe.Location = New System.Drawing.Point(302, 45)
        Me.textgruppe.Margin = New System.Windows.Forms.Padding(0)
        Me.textgruppe.Name = "textgruppe"
        Me.textgruppe.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.textgruppe.Size = New System.Drawing.Size(694, 163)
        Me.textgruppe.TabIndex = 1
        Me.textgruppe.TabStop = False
        Me.textgruppe.Text = "Text einstellen"
        Me.textgruppe.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(456, 94)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Transparenz"
        '
        'transparenzgruppe
        '
        Me.transparenzgruppe.AutoSize = False
        Me.transparenzgruppe.Location = New System.Drawing.Point(369, 119)
        Me.transparenzgruppe.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.transparenzgruppe.Maximum = 255
        Me.transparenzgruppe.Name = "transparenzgruppe"
        Me.transparenzgruppe.Size = New System.Drawing.Size(264, 34)
        Me.transparenzgruppe.TabIndex = 4
        Me.transparenzgruppe.TickFrequency = 10
        Me.transparenzgruppe.Value = 255
        '
        'schluss
        '
        Me.schluss.BackColor = System.Drawing.Color.Red
        Me.schluss.Location = New System.Drawing.Point(641, 80)
        Me.schluss.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.schluss.Name = "schluss"
        Me.schluss.Size = New System.Drawing.Size(33, 34)
        Me.schluss.TabIndex = 3
        Me.schluss.Text = "X"
        Me.ToolTip1.SetToolTip(Me.schluss, "Texteingabe beenden/Werkzeug schließen")
        Me.schluss.UseVisualStyleBackColor = False
        '
        'editorgruppe
        '
        Me.editorgruppe.Image = My.Resources.Resources.einfuegen
        Me.editorgruppe.Location = New System.Drawing.Point(321, 85)
        Me.editorgruppe.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.editorgruppe.Name = "editorgruppe"
        Me.editorgruppe.Size = New System.Drawing.Size(39, 37)
        Me.editorgruppe.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.editorgruppe, "Editor aufrufen")
        Me.editorgruppe.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.fettgruppe, Me.italicgruppe, Me.underlinegruppe, Me.Outlinedgruppe, Me.Randdickegruppe, Me.ToolStripSeparator6, Me.grössegruppe, Me.einheitengruppe, Me.winkelgruppe, Me.ToolStripSeparator7, Me.farbegruppe})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip2.Location = New System.Drawing.Point(4, 24)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.ToolStrip2.Size = New System.Drawing.Size(686, 38)
        Me.ToolStrip2.TabIndex = 1
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'fettgruppe
        '
        Me.fettgruppe.CheckOnClick = True
        Me.fettgruppe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.fettgruppe.Image = My.Resources.Resources.Fett
        Me.fettgruppe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.fettgruppe.Name = "fettgruppe"
        Me.fettgruppe.Size = New System.Drawing.Size(34, 33)
        Me.fettgruppe.Text = "ToolStripButton1"
        Me.fettgruppe.ToolTipText = "Fett"
        '
        'italicgruppe
        '
        Me.italicgruppe.CheckOnClick = True
        Me.italicgruppe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.italicgruppe.Image = My.Resources.Resources.Italic
        Me.italicgruppe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.italicgruppe.Name = "italicgruppe"
        Me.italicgruppe.Size = New System.Drawing.Size(34, 33)
        Me.italicgruppe.Text = "ToolStripButton2"
        Me.italicgruppe.ToolTipText = "Italic"
        '
        'underlinegruppe
        '
        Me.underlinegruppe.CheckOnClick = True
        Me.underlinegruppe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.underlinegruppe.Image = My.Resources.Resources.Underlined
        Me.underlinegruppe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.underlinegruppe.Name = "underlinegruppe"
        Me.underlinegruppe.Size = New System.Drawing.Size(34, 33)
        Me.underlinegruppe.Text = "ToolStripButton3"
        Me.underlinegruppe.ToolTipText = "Unterstrichen"
        '
        'Outlinedgruppe
        '
        Me.Outlinedgruppe.CheckOnClick = True
        Me.Outlinedgruppe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Outlinedgruppe.Image = My.Resources.Resources.outlined
        Me.Outlinedgruppe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Outlinedgruppe.Name = "Outlinedgruppe"
        Me.Outlinedgruppe.Size = New System.Drawing.Size(34, 33)
        Me.Outlinedgruppe.Text = "ToolStripButton1"
        '
        'Randdickegruppe
        '
        Me.Randdickegruppe.AutoSize = False
        Me.Randdickegruppe.AutoToolTip = True
        Me.Randdickegruppe.DropDownWidth = 20
        Me.Randdickegruppe.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.Randdickegruppe.Name = "Randdickegruppe"
        Me.Randdickegruppe.Size = New System.Drawing.Size(50, 33)
        Me.Randdickegruppe.Text = "1"
        Me.Randdickegruppe.ToolTipText = "Randdicke für outline einstellen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 38)
        '
        'grössegruppe
        '
        Me.grössegruppe.AutoSize = False
        Me.grössegruppe.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grössegruppe.Name = "grössegruppe"
        Me.grössegruppe.Size = New System.Drawing.Size(60, 31)
        Me.grössegruppe.ToolTipText = "Textgröße in Einheiten (Ausdruck)"
        '
        'einheitengruppe
        '
        Me.einheitengruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.einheitengruppe.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.einheitengruppe.Items.AddRange(New Object() {"Pix mit Unterlängen", "Pix ohne Unterlängen", "mm mit Unterlängen", "mm ohne Unterlängen"})
        Me.einheitengruppe.Name = "einheitengruppe"
        Me.einheitengruppe.Size = New System.Drawing.Size(200, 38)
        Me.einheitengruppe.ToolTipText = "Einheiten der Texthöhe"
        '
        'winkelgruppe
        '
        Me.winkelgruppe.AutoSize = False
        Me.winkelgruppe.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.winkelgruppe.Name = "winkelgruppe"
        Me.winkelgruppe.Size = New System.Drawing.Size(60, 31)
        Me.winkelgruppe.ToolTipText = "Textdrehung in Grad"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 38)
        '
        'farbegruppe
        '
        Me.farbegruppe.AutoSize = False
        Me.farbegruppe.BackColor = System.Drawing.Color.Black
        Me.farbegruppe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.farbegruppe.ForeColor = System.Drawing.Color.Black
        Me.farbegruppe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.farbegruppe.Name = "farbegruppe"
        Me.farbegruppe.Size = New System.Drawing.Size(20, 20)
        Me.farbegruppe.ToolTipText = "Textfarbe bestimmen"
        '
        'ComboBox1
        '
        Me.ComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(24, 83)
        Me.ComboBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(289, 36)
        Me.ComboBox1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ComboBox1, "Font aussuchen")
        '
        'vorschau
        '
        Me.vorschau.BackColor = System.Drawing.SystemColors.Window
        Me.vorschau.Location = New System.Drawing.Point(0, 0)
        Me.vorschau.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.vorschau.Name = "vorschau"
        Me.vorschau.Size = New System.Drawing.Size(198, 224)
        Me.vorschau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.vorschau.TabIndex = 0
        Me.vorschau.TabStop = False
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "Cydanor Layout "
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.ShowHelp = True
        Me.PrintDialog1.UseEXDialog = True
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        Me.PageSetupDialog1.EnableMetric = True
        '
        'LayoutContextMenuBild
        '
        Me.LayoutContextMenuBild.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.LayoutContextMenuBild.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.rechts90, Me.links90, Me.dreh180, Me.BildNachGradangabeDrehenToolStripMenuItem, Me.DrehwinkelAuf0SetzenToolStripMenuItem, Me.flippvertikal, Me.flipphorizontal, Me.ToolStripSeparator1, Me.BildTransparentAnzeigenToolStripMenuItem, Me.BildTransparenzAufhebenToolStripMenuItem, Me.anzeige, Me.nachoben, Me.NachUnten, Me.BildInProzentZoomenToolStripMenuItem, Me.ToolStripSeparator4, Me.layoutbildspeichern, Me.BildLöschenToolStripMenuItem})
        Me.LayoutContextMenuBild.Name = "LayoutContextMenuBild"
        Me.LayoutContextMenuBild.Size = New System.Drawing.Size(385, 496)
        '
        'rechts90
        '
        Me.rechts90.Image = My.Resources.Resources.drehe270
        Me.rechts90.Name = "rechts90"
        Me.rechts90.Size = New System.Drawing.Size(384, 32)
        Me.rechts90.Text = "Bild 90° rechts drehen"
        '
        'links90
        '
        Me.links90.Image = My.Resources.Resources.dreh90
        Me.links90.Name = "links90"
        Me.links90.Size = New System.Drawing.Size(384, 32)
        Me.links90.Text = "Bild 90° links drehen"
        '
        'dreh180
        '
        Me.dreh180.Image = My.Resources.Resources.dreh180
        Me.dreh180.Name = "dreh180"
        Me.dreh180.Size = New System.Drawing.Size(384, 32)
        Me.dreh180.Text = "Bild um 180° drehen"
        '
        'BildNachGradangabeDrehenToolStripMenuItem
        '
        Me.BildNachGradangabeDrehenToolStripMenuItem.Image = My.Resources.Resources.drehen_frei
        Me.BildNachGradangabeDrehenToolStripMenuItem.Name = "BildNachGradangabeDrehenToolStripMenuItem"
        Me.BildNachGradangabeDrehenToolStripMenuItem.Size = New System.Drawing.Size(384, 32)
        Me.BildNachGradangabeDrehenToolStripMenuItem.Text = "Bild nach Gradangabe drehen"
        '
        'DrehwinkelAuf0SetzenToolStripMenuItem
        '
        Me.DrehwinkelAuf0SetzenToolStripMenuItem.Image = My.Resources.Resources.drehen
        Me.DrehwinkelAuf0SetzenToolStripMenuItem.Name = "DrehwinkelAuf0SetzenToolStripMenuItem"
        Me.DrehwinkelAuf0SetzenToolStripMenuItem.Size = New System.Drawing.Size(384, 32)
        Me.DrehwinkelAuf0SetzenToolStripMenuItem.Text = "Drehwinkel auf 0° setzen"
        '
        'flippvertikal
        '
        Me.flippvertikal.Image = My.Resources.Resources.flip_vertical
        Me.flippvertikal.Name = "flippvertikal"
        Me.flippvertikal.Size = New System.Drawing.Size(384, 32)
        Me.flippvertikal.Text = "Bild vertikal spiegeln"
        '
        'flipphorizontal
        '
        Me.flipphorizontal.Image = My.Resources.Resources.flip_horizontal
        Me.flipphorizontal.Name = "flipphorizontal"
        Me.flipphorizontal.Size = New System.Drawing.Size(384, 32)
        Me.flipphorizontal.Text = "Bild horizontal spiegeln"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(381, 6)
        '
        'BildTransparentAnzeigenToolStripMenuItem
        '
        Me.BildTransparentAnzeigenToolStripMenuItem.Image = My.Resources.Resources.Transparent
        Me.BildTransparentAnzeigenToolStripMenuItem.Name = "BildTransparentAnzeigenToolStripMenuItem"
        Me.BildTransparentAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(384, 32)
        Me.BildTransparentAnzeigenToolStripMenuItem.Text = "Bild transparent anzeigen"
        '
        'BildTransparenzAufhebenToolStripMenuItem
        '
        Me.BildTransparenzAufhebenToolStripMenuItem.Image = My.Resources.Resources.nicht_transparent
        Me.BildTransparenzAufhebenToolStripMenuItem.Name = "BildTransparenzAufhebenToolStripMenuItem"
        Me.BildTransparenzAufhebenToolStripMenuItem.Size = New System.Drawing.Size(384, 32)
        Me.BildTransparenzAufhebenToolStripMenuItem.Text = "Bild-Transparenz aufheben"
        '
        'anzeige
        '
        Me.anzeige.Image = CType(resources.GetObject("anzeige.Image"), System.Drawing.Image)
        Me.anzeige.Name = "anzeige"
        Me.anzeige.Size = New System.Drawing.Size(384, 32)
        Me.anzeige.Text = "Bild im Fenster anzeigen - bearbeiten"
        '
        'nachoben
        '
        Me.nachoben.Image = CType(resources.GetObject("nachoben.Image"), System.Drawing.Image)
        Me.nachoben.Name = "nachoben"
        Me.nachoben.Size = New System.Drawing.Size(384, 32)
        Me.nachoben.Text = "Bild nach oben holen"
        '
        'NachUnten
        '
        Me.NachUnten.Image = CType(resources.GetObject("NachUnten.Image"), System.Drawing.Image)
        Me.NachUnten.Name = "NachUnten"
        Me.NachUnten.Size = New System.Drawing.Size(384, 32)
        Me.NachUnten.Text = "Bild nach unten holen"
        '
        'BildInProzentZoomenToolStripMenuItem
        '
        Me.BildInProzentZoomenToolStripMenuItem.Image = My.Resources.Resources.bewege
        Me.BildInProzentZoomenToolStripMenuItem.Name = "BildInProzentZoomenToolStripMenuItem"
        Me.BildInProzentZoomenToolStripMenuItem.Size = New System.Drawing.Size(384, 32)
        Me.BildInProzentZoomenToolStripMenuItem.Text = "Bild in Prozent zoomen"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(381, 6)
        '
        'layoutbildspeichern
        '
        Me.layoutbildspeichern.Image = My.Resources.Resources.save_under
        Me.layoutbildspeichern.Name = "layoutbildspeichern"
        Me.layoutbildspeichern.Size = New System.Drawing.Size(384, 32)
        Me.layoutbildspeichern.Text = "Bild speichern unter"
        '
        'BildLöschenToolStripMenuItem
        '
        Me.BildLöschenToolStripMenuItem.Image = My.Resources.Resources.loesch
        Me.BildLöschenToolStripMenuItem.Name = "BildLöschenToolStripMenuItem"
        Me.BildLöschenToolStripMenuItem.Size = New System.Drawing.Size(384, 32)
        Me.BildLöschenToolStripMenuItem.Text = "Bild löschen"
        '
        'LayoutContextMenuText
        '
        Me.LayoutContextMenuText.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.LayoutContextMenuText.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextBearbeitenToolStripMenuItem, Me.TextInZierschriftWandeln, Me.TextImEditorBearbeitenToolStripMenuItem, Me.TextKopierenToolStripMenuItem, Me.TextLöschenToolStripMenuItem, Me.TextNachObenToolStripMenuItem, Me.TextNachHintenToolStripMenuItem})
        Me.LayoutContextMenuText.Name = "LayoutContextMenuText"
        Me.LayoutContextMenuText.Size = New System.Drawing.Size(337, 228)
        '
        'TextBearbeitenToolStripMenuItem
        '
        Me.TextBearbeitenToolStripMenuItem.Image = My.Resources.Resources.Grafik
        Me.TextBearbeitenToolStripMenuItem.Name = "TextBearbeitenToolStripMenuItem"
        Me.TextBearbeitenToolStripMenuItem.Size = New System.Drawing.Size(336, 32)
        Me.TextBearbeitenToolStripMenuItem.Text = "Text unter der Maus bearbeiten"
        '
        'TextInZierschriftWandeln
        '
        Me.TextInZierschriftWandeln.Image = My.Resources.Resources.Ziertext
        Me.TextInZierschriftWandeln.Name = "TextInZierschriftWandeln"
        Me.TextInZierschriftWandeln.Size = New System.Drawing.Size(336, 32)
        Me.TextInZierschriftWandeln.Text = "Text in Zierschrift wandeln"
        '
        'TextImEditorBearbeitenToolStripMenuItem
        '
        Me.TextImEditorBearbeitenToolStripMenuItem.Image = My.Resources.Resources.einfuegen
        Me.TextImEditorBearbeitenToolStripMenuItem.Name = "TextImEditorBearbeitenToolStripMenuItem"
        Me.TextImEditorBearbeitenToolStripMenuItem.Size = New System.Drawing.Size(336, 32)
        Me.TextImEditorBearbeitenToolStripMenuItem.Text = "Text im Editor bearbeiten"
        '
        'TextKopierenToolStripMenuItem
        '
        Me.TextKopierenToolStripMenuItem.Image = My.Resources.Resources.COPY
        Me.TextKopierenToolStripMenuItem.Name = "TextKopierenToolStripMenuItem"
        Me.TextKopierenToolStripMenuItem.Size = New System.Drawing.Size(336, 32)
        Me.TextKopierenToolStripMenuItem.Text = "Text kopieren"
        '
        'TextLöschenToolStripMenuItem
        '
        Me.TextLöschenToolStripMenuItem.Image = My.Resources.Resources.loesch
        Me.TextLöschenToolStripMenuItem.Name = "TextLöschenToolStripMenuItem"
        Me.TextLöschenToolStripMenuItem.Size = New System.Drawing.Size(336, 32)
        Me.TextLöschenToolStripMenuItem.Text = "Text löschen"
        '
        'TextNachObenToolStripMenuItem
        '
        Me.TextNachObenToolStripMenuItem.Image = My.Resources.Resources.nachoben
        Me.TextNachObenToolStripMenuItem.Name = "TextNachObenToolStripMenuItem"
        Me.TextNachObenToolStripMenuItem.Size = New System.Drawing.Size(336, 32)
        Me.TextNachObenToolStripMenuItem.Text = "Text nach vorne holen"
        '
        'TextNachHintenToolStripMenuItem
        '
        Me.TextNachHintenToolStripMenuItem.Image = My.Resources.Resources.nachunten
        Me.TextNachHintenToolStripMenuItem.Name = "TextNachHintenToolStripMenuItem"
        Me.TextNachHintenToolStripMenuItem.Size = New System.Drawing.Size(336, 32)
        Me.TextNachHintenToolStripMenuItem.Text = "Text nach hinten bringen"
        '
        'LayoutContextMenuGrafik
        '
        Me.LayoutContextMenuGrafik.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.LayoutContextMenuGrafik.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ElementNachVorneBringenToolStripMenuItem, Me.ElementNachHintenBringenToolStripMenuItem, Me.ElementfarbeFestlegenToolStripMenuItem, Me.ElementLinienmusterFestlegenToolStripMenuItem, Me.ElementLiniendickeFestlegenToolStripMenuItem, Me.ElementLöschenToolStripMenuItem})
        Me.LayoutContextMenuGrafik.Name = "LayoutContextMenuGrafik"
        Me.LayoutContextMenuGrafik.Size = New System.Drawing.Size(338, 196)
        '
        'ElementNachVorneBringenToolStripMenuItem
        '
        Me.ElementNachVorneBringenToolStripMenuItem.Image = My.Resources.Resources.nachoben
        Me.ElementNachVorneBringenToolStripMenuItem.Name = "ElementNachVorneBringenToolStripMenuItem"
        Me.ElementNachVorneBringenToolStripMenuItem.Size = New System.Drawing.Size(337, 32)
        Me.ElementNachVorneBringenToolStripMenuItem.Text = "Element nach vorne bringen"
        '
        'ElementNachHintenBringenToolStripMenuItem
        '
        Me.ElementNachHintenBringenToolStripMenuItem.Image = My.Resources.Resources.nachunten
        Me.ElementNachHintenBringenToolStripMenuItem.Name = "ElementNachHintenBringenToolStripMenuItem"
        Me.ElementNachHintenBringenToolStripMenuItem.Size = New System.Drawing.Size(337, 32)
        Me.ElementNachHintenBringenToolStripMenuItem.Text = "Element nach hinten bringen"
        '
        'ElementfarbeFestlegenToolStripMenuItem
        '
        Me.ElementfarbeFestlegenToolStripMenuItem.Image = My.Resources.Resources.farbkreis
        Me.ElementfarbeFestlegenToolStripMenuItem.Name = "ElementfarbeFestlegenToolStripMenuItem"
        Me.ElementfarbeFestlegenToolStripMenuItem.Size = New System.Drawing.Size(337, 32)
        Me.ElementfarbeFestlegenToolStripMenuItem.Text = "Elementfarbe festlegen"
        '
        'ElementLinienmusterFestlegenToolStripMenuItem
        '
        Me.ElementLinienmusterFestlegenToolStripMenuItem.Image = My.Resources.Resources.muster
        Me.ElementLinienmusterFestlegenToolStripMenuItem.Name = "ElementLinienmusterFestlegenToolStripMenuItem"
        Me.ElementLinienmusterFestlegenToolStripMenuItem.Size = New System.Drawing.Size(337, 32)
        Me.ElementLinienmusterFestlegenToolStripMenuItem.Text = "Element Linienmuster festlegen"
        '
        'ElementLiniendickeFestlegenToolStripMenuItem
        '
        Me.ElementLiniendickeFestlegenToolStripMenuItem.Image = My.Resources.Resources.liniendicke
        Me.ElementLiniendickeFestlegenToolStripMenuItem.Name = "ElementLiniendickeFestlegenToolStripMenuItem"
        Me.ElementLiniendickeFestlegenToolStripMenuItem.Size = New System.Drawing.Size(337, 32)
        Me.ElementLiniendickeFestlegenToolStripMenuItem.Text = "Element Liniendicke festlegen"
        '
        'ElementLöschenToolStripMenuItem
        '
        Me.ElementLöschenToolStripMenuItem.Image = My.Resources.Resources.loesch
        Me.ElementLöschenToolStripMenuItem.Name = "ElementLöschenToolStripMenuItem"
        Me.ElementLöschenToolStripMenuItem.Size = New System.Drawing.Size(337, 32)
        Me.ElementLöschenToolStripMenuItem.Text = "Element löschen"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.AddExtension = False
        Me.SaveFileDialog1.Filter = "Cydanor-Layout|*.pcv|Gepacktes Cydanor Layout|*.ppv|Bitmap|*.bmp|JPEG|*.jpg|Gif|*." & _
            "gif|Tiff|*.tif"
        Me.SaveFileDialog1.Title = "Layout speichern"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "Cydanor Layout|*.pcv;*.ppv"
        Me.OpenFileDialog1.Title = "Layout laden"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.element_art, Me.element_breite, Me.element_x, Me.element_höhe, Me.element_dicke, Me.papierformat, Me.element_winkel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 911)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1172, 32)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'element_art
        '
        Me.element_art.Name = "element_art"
        Me.element_art.Size = New System.Drawing.Size(0, 25)
        '
        'element_breite
        '
        Me.element_breite.AutoToolTip = True
        Me.element_breite.Name = "element_breite"
        Me.element_breite.Size = New System.Drawing.Size(0, 25)
        '
        'element_x
        '
        Me.element_x.Name = "element_x"
        Me.element_x.Size = New System.Drawing.Size(20, 25)
        Me.element_x.Text = "x"
        '
        'element_höhe
        '
        Me.element_höhe.AutoToolTip = True
        Me.element_höhe.Name = "element_höhe"
        Me.element_höhe.Size = New System.Drawing.Size(0, 25)
        Me.element_höhe.ToolTipText = "test"
        '
        'element_dicke
        '
        Me.element_dicke.Name = "element_dicke"
        Me.element_dicke.Size = New System.Drawing.Size(0, 25)
        '
        'papierformat
        '
        Me.papierformat.Name = "papierformat"
        Me.papierformat.Size = New System.Drawing.Size(0, 25)
        '
        'element_winkel
        '
        Me.element_winkel.Name = "element_winkel"
        Me.element_winkel.Size = New System.Drawing.Size(0, 25)
        '
        'layout1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(1172, 943)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.layout_menu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.layout_menu
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "layout1"
        Me.Text = "Layout"
        Me.TopMost = True
        Me.layout_menu.ResumeLayout(False)
        Me.layout_menu.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.textgruppe.ResumeLayout(False)
        Me.textgruppe.PerformLayout()
        CType(Me.transparenzgruppe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutContextMenuBild.ResumeLayout(False)
        Me.LayoutContextMenuText.ResumeLayout(False)
        Me.LayoutContextMenuGrafik.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
