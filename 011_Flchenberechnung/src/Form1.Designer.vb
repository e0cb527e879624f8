<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Laden = New System.Windows.Forms.ToolStripButton()
        Me.Speichern = New System.Windows.Forms.ToolStripButton()
        Me.Speichern_über = New System.Windows.Forms.ToolStripButton()
        Me.Cydanor = New System.Windows.Forms.ToolStripButton()
        Me.Kopie = New System.Windows.Forms.ToolStripButton()
        Me.Paste = New System.Windows.Forms.ToolStripButton()
        Me.Drucke = New System.Windows.Forms.ToolStripButton()
        Me.Neu = New System.Windows.Forms.ToolStripButton()
        Me.Berechnen = New System.Windows.Forms.ToolStripButton()
        Me.Ausgabe = New System.Windows.Forms.ToolStripLabel()
        Me.Textfarbe = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.Ansichtsgröße = New System.Windows.Forms.ToolStripComboBox()
        Me.Korr = New System.Windows.Forms.ToolStripTextBox()
        Me.Mstb = New System.Windows.Forms.ToolStripLabel()
        Me.Mstb_wert = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.Einheiten = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.Korr_ändern = New System.Windows.Forms.ToolStripButton()
        Me.Hilfe_Programm = New System.Windows.Forms.ToolStripDropDownButton()
        Me.HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllgemeineHilfeFürDasProgrammToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Umf = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Bildauflösung = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Eckpunkte = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GewähltenEckpunktLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlleEckpunkteLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlächeneigenschaftenAnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Eckpunkte.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Laden, Me.Speichern, Me.Speichern_über, Me.Cydanor, Me.Kopie, Me.Paste, Me.Drucke, Me.Neu, Me.Berechnen, Me.Textfarbe, Me.ToolStripLabel1, Me.Ansichtsgröße, Me.Mstb, Me.Mstb_wert, Me.ToolStripLabel3, Me.Einheiten, Me.ToolStripLabel2, Me.Korr, Me.Korr_ändern, Me.ToolStripLabel4, Me.Ausgabe, Me.Hilfe_Programm})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1630, 41)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Laden
        '
        Me.Laden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Laden.Image = My.Resources.Resources.OPEN
        Me.Laden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Laden.Name = "Laden"
        Me.Laden.Size = New System.Drawing.Size(36, 36)
        Me.Laden.Text = "ToolStripButton1"
        Me.Laden.ToolTipText = "Vorlage laden"
        '
        'Speichern
        '
        Me.Speichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Speichern.Image = My.Resources.Resources.save_under
        Me.Speichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Speichern.Name = "Speichern"
        Me.Speichern.Size = New System.Drawing.Size(36, 36)
        Me.Speichern.Text = "ToolStripButton1"
        Me.Speichern.ToolTipText = "Grafik mit Messbereich unter einem neuen Namen speichern."
        '
        'Speichern_über
        '
        Me.Speichern_über.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Speichern_über.Enabled = False
        Me.Speichern_über.Image = My.Resources.Resources.SAVE
        Me.Speichern_über.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Speichern_über.Name = "Speichern_über"
        Me.Speichern_über.Size = New System.Drawing.Size(36, 36)
        Me.Speichern_über.Text = "ToolStripButton1"
        Me.Speichern_über.ToolTipText = "Datei mit der Bearbeiteten überschreiben."
        '
        'Cydanor
        '
        Me.Cydanor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Cydanor.Image = My.Resources.Resources.dordevel_gross1
        Me.Cydanor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Cydanor.Name = "Cydanor"
        Me.Cydanor.Size = New System.Drawing.Size(36, 36)
        Me.Cydanor.Text = "ToolStripButton1"
        Me.Cydanor.ToolTipText = "An Cydanor übergeben"
        '
        'Kopie
        '
        Me.Kopie.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Kopie.Image = My.Resources.Resources.COPY
        Me.Kopie.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Kopie.Name = "Kopie"
        Me.Kopie.Size = New System.Drawing.Size(36, 36)
        Me.Kopie.Text = "ToolStripButton1"
        Me.Kopie.ToolTipText = "Bid in die Zwischenablage koperen"
        '
        'Paste
        '
        Me.Paste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Paste.Image = My.Resources.Resources.PASTE
        Me.Paste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Paste.Name = "Paste"
        Me.Paste.Size = New System.Drawing.Size(36, 36)
        Me.Paste.Text = "ToolStripButton1"
        Me.Paste.ToolTipText = "Bild aus der Zwischenablage kopieren"
        '
        'Drucke
        '
        Me.Drucke.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Drucke.Image = My.Resources.Resources.drucker
        Me.Drucke.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Drucke.Name = "Drucke"
        Me.Drucke.Size = New System.Drawing.Size(36, 36)
        Me.Drucke.Text = "ToolStripButton1"
        '
        'Neu
        '
        Me.Neu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Neu.Image = My.Resources.Resources.Neu
        Me.Neu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Neu.Name = "Neu"
        Me.Neu.Size = New System.Drawing.Size(36, 36)
        Me.Neu.Text = "ToolStripButton1"
        Me.Neu.ToolTipText = "alle Messpunkte entfernen"
        '
        'Berechnen
        '
        Me.Berechnen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Berechnen.Image = My.Resources.Resources.Poligon
        Me.Berechnen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Berechnen.Name = "Berechnen"
        Me.Berechnen.Size = New System.Drawing.Size(36, 36)
        Me.Berechnen.Text = "ToolStripButton1"
        Me.Berechnen.ToolTipText = "Die Fläche des Polygons berechnen"
        '
        'Ausgabe
        '
        Me.Ausgabe.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Ausgabe.AutoSize = False
        Me.Ausgabe.BackColor = System.Drawing.Color.White
        Me.Ausgabe.Name = "Ausgabe"
        Me.Ausgabe.Size = New System.Drawing.Size(150, 32)
        '
        'Textfarbe
        '
        Me.Textfarbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Textfarbe.Image = My.Resources.Resources.farbkreis
        Me.Textfarbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Textfarbe.Name = "Textfarbe"
        Me.Textfarbe.Size = New System.Drawing.Size(36, 36)
        Me.Textfarbe.Text = "ToolStripButton1"
        Me.Textfarbe.ToolTipText = "Textfarbe für die Strechenbezeichnung wählen"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(74, 25)
        Me.ToolStripLabel1.Text = "Ansicht:"
        '
        'Ansichtsgröße
        '
        Me.Ansichtsgröße.Items.AddRange(New Object() {"20", "30", "50", "70", "100", "200", "300"})
        Me.Ansichtsgröße.Name = "Ansichtsgröße"
        Me.Ansichtsgröße.Size = New System.Drawing.Size(121, 33)
        '
        'Korr
        '
        Me.Korr.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Korr.AutoSize = False
        Me.Korr.BackColor = System.Drawing.Color.LemonChiffon
        Me.Korr.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Korr.Name = "Korr"
        Me.Korr.Size = New System.Drawing.Size(100, 31)
        Me.Korr.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Korr.ToolTipText = "Hier die bekannte Größe eines Areals eintragen"
        '
        'Mstb
        '
        Me.Mstb.Name = "Mstb"
        Me.Mstb.Size = New System.Drawing.Size(98, 25)
        Me.Mstb.Text = "Masstab 1:"
        '
        'Mstb_wert
        '
        Me.Mstb_wert.BackColor = System.Drawing.Color.LemonChiffon
        Me.Mstb_wert.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Mstb_wert.Name = "Mstb_wert"
        Me.Mstb_wert.Size = New System.Drawing.Size(100, 31)
        Me.Mstb_wert.Text = "1"
        Me.Mstb_wert.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(87, 25)
        Me.ToolStripLabel3.Text = "Einheiten:"
        '
        'Einheiten
        '
        Me.Einheiten.Items.AddRange(New Object() {"Millimeter²", "Centimeter²", "Meter²", "Hektar"})
        Me.Einheiten.Name = "Einheiten"
        Me.Einheiten.Size = New System.Drawing.Size(130, 33)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(136, 25)
        Me.ToolStripLabel2.Text = "Korrekturfaktor:"
        Me.ToolStripLabel2.ToolTipText = "Geben Sie die bekannte größe einer Fläche ein"
        '
        'Korr_ändern
        '
        Me.Korr_ändern.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Korr_ändern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Korr_ändern.Image = My.Resources.Resources.Korrektur
        Me.Korr_ändern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Korr_ändern.Name = "Korr_ändern"
        Me.Korr_ändern.Size = New System.Drawing.Size(36, 36)
        Me.Korr_ändern.Text = "ToolStripButton1"
        Me.Korr_ändern.ToolTipText = "Korrekturfaktor löschen"
        '
        'Hilfe_Programm
        '
        Me.Hilfe_Programm.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Hilfe_Programm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Hilfe_Programm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem, Me.AllgemeineHilfeFürDasProgrammToolStripMenuItem})
        Me.Hilfe_Programm.Image = My.Resources.Resources.hilfe
        Me.Hilfe_Programm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Hilfe_Programm.Name = "Hilfe_Programm"
        Me.Hilfe_Programm.Size = New System.Drawing.Size(50, 36)
        Me.Hilfe_Programm.Text = "ToolStripDropDownButton1"
        '
        'HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem
        '
        Me.HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem.Name = "HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem"
        Me.HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem.Size = New System.Drawing.Size(393, 34)
        Me.HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem.Text = "Hilfe für den Korrekturfaktor zeigen"
        '
        'AllgemeineHilfeFürDasProgrammToolStripMenuItem
        '
        Me.AllgemeineHilfeFürDasProgrammToolStripMenuItem.Name = "AllgemeineHilfeFürDasProgrammToolStripMenuItem"
        Me.AllgemeineHilfeFürDasProgrammToolStripMenuItem.Size = New System.Drawing.Size(393, 34)
        Me.AllgemeineHilfeFürDasProgrammToolStripMenuItem.Text = "Allgemeine Hilfe für das Programm"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Umf, Me.Bildauflösung})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 1165)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1630, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Umf
        '
        Me.Umf.Name = "Umf"
        Me.Umf.Size = New System.Drawing.Size(0, 15)
        '
        'Bildauflösung
        '
        Me.Bildauflösung.Name = "Bildauflösung"
        Me.Bildauflösung.Size = New System.Drawing.Size(0, 15)
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 41)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1630, 1124)
        Me.Panel1.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1509, 1127)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Eckpunkte
        '
        Me.Eckpunkte.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.Eckpunkte.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GewähltenEckpunktLöschenToolStripMenuItem, Me.EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem, Me.EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem, Me.AlleEckpunkteLöschenToolStripMenuItem, Me.FlächeneigenschaftenAnzeigenToolStripMenuItem})
        Me.Eckpunkte.Name = "Eckpunkte"
        Me.Eckpunkte.Size = New System.Drawing.Size(450, 164)
        '
        'GewähltenEckpunktLöschenToolStripMenuItem
        '
        Me.GewähltenEckpunktLöschenToolStripMenuItem.Enabled = False
        Me.GewähltenEckpunktLöschenToolStripMenuItem.Name = "GewähltenEckpunktLöschenToolStripMenuItem"
        Me.GewähltenEckpunktLöschenToolStripMenuItem.Size = New System.Drawing.Size(449, 32)
        Me.GewähltenEckpunktLöschenToolStripMenuItem.Text = "Gewählten Eckpunkt löschen"
        '
        'EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem
        '
        Me.EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem.Enabled = False
        Me.EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem.Name = "EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem"
        Me.EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem.Size = New System.Drawing.Size(449, 32)
        Me.EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem.Text = "Eckpunkt vor dem gewählten Punkt einfügen"
        '
        'EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem
        '
        Me.EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem.Enabled = False
        Me.EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem.Name = "EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem"
        Me.EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem.Size = New System.Drawing.Size(449, 32)
        Me.EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem.Text = "Eckpunkt nach dem gewählten Punkt einfügen"
        '
        'AlleEckpunkteLöschenToolStripMenuItem
        '
        Me.AlleEckpunkteLöschenToolStripMenuItem.Name = "AlleEckpunkteLöschenToolStripMenuItem"
        Me.AlleEckpunkteLöschenToolStripMenuItem.Size = New System.Drawing.Size(449, 32)
        Me.AlleEckpunkteLöschenToolStripMenuItem.Text = "Alle Eckpunkte löschen"
        '
        'FlächeneigenschaftenAnzeigenToolStripMenuItem
        '
        Me.FlächeneigenschaftenAnzeigenToolStripMenuItem.Name = "FlächeneigenschaftenAnzeigenToolStripMenuItem"
        Me.FlächeneigenschaftenAnzeigenToolStripMenuItem.Size = New System.Drawing.Size(449, 32)
        Me.FlächeneigenschaftenAnzeigenToolStripMenuItem.Text = "Flächeneigenschaften anzeigen"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(65, 25)
        Me.ToolStripLabel4.Text = "Fläche:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1630, 1187)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Flächenberechnung"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Eckpunkte.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents Berechnen As ToolStripButton
    Friend WithEvents Ausgabe As ToolStripLabel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Eckpunkte As ContextMenuStrip
    Friend WithEvents GewähltenEckpunktLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EckpunktVorDemGewähltenPunktEinfügenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EckpunktNachDemGewähltenPunktEinfügenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AlleEckpunkteLöschenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Laden As ToolStripButton
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Ansichtsgröße As ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents Korr As ToolStripTextBox
    Friend WithEvents Mstb As ToolStripLabel
    Friend WithEvents Mstb_wert As ToolStripTextBox
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents Einheiten As ToolStripComboBox
    Friend WithEvents Korr_ändern As ToolStripButton
    Friend WithEvents Neu As ToolStripButton
    Friend WithEvents Speichern As ToolStripButton
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Textfarbe As ToolStripButton
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents Umf As ToolStripStatusLabel
    Friend WithEvents FlächeneigenschaftenAnzeigenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Speichern_über As ToolStripButton
    Friend WithEvents Kopie As ToolStripButton
    Friend WithEvents Paste As ToolStripButton
    Friend WithEvents Bildauflösung As ToolStripStatusLabel
    Friend WithEvents Drucke As ToolStripButton
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As Drawing.Printing.PrintDocument
    Friend WithEvents Cydanor As ToolStripButton
    Friend WithEvents Hilfe_Programm As ToolStripDropDownButton
    Friend WithEvents HilfeFürDenKorrekturfaktorZeigenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AllgemeineHilfeFürDasProgrammToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripLabel4 As ToolStripLabel
End Class
