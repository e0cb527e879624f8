<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Toolbar = New System.Windows.Forms.ToolStrip
        Me.Power = New System.Windows.Forms.ToolStripButton
        Me.Laden = New System.Windows.Forms.ToolStripButton
        Me.Paste = New System.Windows.Forms.ToolStripButton
        Me.Speichern = New System.Windows.Forms.ToolStripButton
        Me.Drehe_rechts = New System.Windows.Forms.ToolStripButton
        Me.Drehe_links = New System.Windows.Forms.ToolStripButton
        Me.Drehe_180 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Zuschneiden = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.Undo = New System.Windows.Forms.ToolStripButton
        Me.Redo = New System.Windows.Forms.ToolStripButton
        Me.Hilfe = New System.Windows.Forms.ToolStripButton
        Me.Bild_laden = New System.Windows.Forms.OpenFileDialog
        Me.Bildbox = New System.Windows.Forms.Panel
        Me.Abbildung = New System.Windows.Forms.PictureBox
        Me.Werkzeugbox = New System.Windows.Forms.Panel
        Me.Abwählen = New System.Windows.Forms.RadioButton
        Me.Tooltipsan = New System.Windows.Forms.CheckBox
        Me.Reset = New System.Windows.Forms.Button
        Me.Randlöschen = New System.Windows.Forms.Button
        Me.Rand_Extern = New System.Windows.Forms.RadioButton
        Me.Randanalyse = New System.Windows.Forms.RadioButton
        Me.Ausschnitt = New System.Windows.Forms.RadioButton
        Me.Vieleck = New System.Windows.Forms.RadioButton
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Transparent = New System.Windows.Forms.Button
        Me.Aussuchen = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Pinselstärke = New System.Windows.Forms.NumericUpDown
        Me.Plus = New System.Windows.Forms.RadioButton
        Me.Minus = New System.Windows.Forms.RadioButton
        Me.Abstimmung = New System.Windows.Forms.TrackBar
        Me.Farbwahl = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.Bild_speichern = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Toolbar.SuspendLayout()
        Me.Bildbox.SuspendLayout()
        CType(Me.Abbildung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Werkzeugbox.SuspendLayout()
        CType(Me.Pinselstärke, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Abstimmung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Toolbar
        '
        Me.Toolbar.ImageScalingSize = New System.Drawing.Size(36, 36)
        Me.Toolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Power, Me.Laden, Me.Paste, Me.Speichern, Me.Drehe_rechts, Me.Drehe_links, Me.Drehe_180, Me.ToolStripSeparator1, Me.Zuschneiden, Me.ToolStripSeparator2, Me.Undo, Me.Redo, Me.Hilfe})
        Me.Toolbar.Location = New System.Drawing.Point(0, 0)
        Me.Toolbar.Name = "Toolbar"
        Me.Toolbar.Size = New System.Drawing.Size(1539, 45)
        Me.Toolbar.TabIndex = 0
        Me.Toolbar.Text = "Menü"
        '
        'Power
        '
        Me.Power.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Power.Image = My.Resources.Resources.an_aus
        Me.Power.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Power.Name = "Power"
        Me.Power.Size = New System.Drawing.Size(40, 40)
        Me.Power.Text = "ToolStripButton1"
        Me.Power.ToolTipText = "Programm beenden"
        '
        'Laden
        '
        Me.Laden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Laden.Image = CType(resources.GetObject("Laden.Image"), System.Drawing.Image)
        Me.Laden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Laden.Name = "Laden"
        Me.Laden.Size = New System.Drawing.Size(40, 40)
        Me.Laden.Text = "ToolStripButton1"
        Me.Laden.ToolTipText = "Abbildung laden"
        '
        'Paste
        '
        Me.Paste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Paste.Enabled = False
        Me.Paste.Image = My.Resources.Resources.PASTE
        Me.Paste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Paste.Name = "Paste"
        Me.Paste.Size = New System.Drawing.Size(40, 40)
        Me.Paste.Text = "ToolStripButton1"
        '
        'Speichern
        '
        Me.Speichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Speichern.Enabled = False
        Me.Speichern.Image = CType(resources.GetObject("Speichern.Image"), System.Drawing.Image)
        Me.Speichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Speichern.Name = "Speichern"
        Me.Speichern.Size = New System.Drawing.Size(40, 40)
        Me.Speichern.Text = "ToolStripButton1"
        Me.Speichern.ToolTipText = "Bild speichern unter"
        '
        'Drehe_rechts
        '
        Me.Drehe_rechts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Drehe_rechts.Image = My.Resources.Resources.drehe270
        Me.Drehe_rechts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Drehe_rechts.Name = "Drehe_rechts"
        Me.Drehe_rechts.Size = New System.Drawing.Size(40, 40)
        Me.Drehe_rechts.Text = "ToolStripButton1"
        '
        'Drehe_links
        '
        Me.Drehe_links.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Drehe_links.Image = My.Resources.Resources.dreh90
        Me.Drehe_links.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Drehe_links.Name = "Drehe_links"
        Me.Drehe_links.Size = New System.Drawing.Size(40, 40)
        Me.Drehe_links.Text = "ToolStripButton2"
        '
        'Drehe_180
        '
        Me.Drehe_180.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Drehe_180.Image = My.Resources.Resources.dreh180
        Me.Drehe_180.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Drehe_180.Name = "Drehe_180"
        Me.Drehe_180.Size = New System.Drawing.Size(40, 40)
        Me.Drehe_180.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 45)
        '
        'Zuschneiden
        '
        Me.Zuschneiden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Zuschneiden.Enabled = False
        Me.Zuschneiden.Image = My.Resources.Resources.zuschneiden
        Me.Zuschneiden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Zuschneiden.Name = "Zuschneiden"
        Me.Zuschneiden.Size = New System.Drawing.Size(40, 40)
        Me.Zuschneiden.Text = "Bild auf Auswahl zuschneiden"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 45)
        '
        'Undo
        '
        Me.Undo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Undo.Image = My.Resources.Resources.UNDO
        Me.Undo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Undo.Name = "Undo"
        Me.Undo.Size = New System.Drawing.Size(40, 40)
        Me.Undo.Text = "ToolStripButton1"
        Me.Undo.ToolTipText = "Vorherige Version wiederherstellen"
        '
        'Redo
        '
        Me.Redo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Redo.Image = My.Resources.Resources.REDO
        Me.Redo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Redo.Name = "Redo"
        Me.Redo.Size = New System.Drawing.Size(40, 40)
        Me.Redo.Text = "ToolStripButton1"
        Me.Redo.ToolTipText = "Späteren Zustand wiederherstellen"
        '
        'Hilfe
        '
        Me.Hilfe.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Hilfe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Hilfe.Image = My.Resources.Resources.hilfe
        Me.Hilfe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Hilfe.Name = "Hilfe"
        Me.Hilfe.Size = New System.Drawing.Size(40, 40)
        Me.Hilfe.Text = "ToolStripButton1"
        '
        'Bild_laden
        '
        Me.Bild_laden.FileName = "OpenFileDialog1"
        '
        'Bildbox
        '
        Me.Bildbox.AutoScroll = True
        Me.Bildbox.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Bildbox.Controls.Add(Me.Abbildung)
        Me.Bildbox.Location = New System.Drawing.Point(0, 48)
        Me.Bildbox.Name = "Bildbox"
        Me.Bildbox.Size = New System.Drawing.Size(1539, 903)
        Me.Bildbox.TabIndex = 1
        '
        'Abbildung
        '
        Me.Abbildung.InitialImage = My.Resources.Resources.Gitter
        Me.Abbildung.Location = New System.Drawing.Point(3, 3)
        Me.Abbildung.Name = "Abbildung"
        Me.Abbildung.Size = New System.Drawing.Size(279, 211)
        Me.Abbildung.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Abbildung.TabIndex = 0
        Me.Abbildung.TabStop = False
        '
        'Werkzeugbox
        '
        Me.Werkzeugbox.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Werkzeugbox.Controls.Add(Me.Abwählen)
        Me.Werkzeugbox.Controls.Add(Me.Tooltipsan)
        Me.Werkzeugbox.Controls.Add(Me.Reset)
        Me.Werkzeugbox.Controls.Add(Me.Randlöschen)
        Me.Werkzeugbox.Controls.Add(Me.Rand_Extern)
        Me.Werkzeugbox.Controls.Add(Me.Randanalyse)
        Me.Werkzeugbox.Controls.Add(Me.Ausschnitt)
        Me.Werkzeugbox.Controls.Add(Me.Vieleck)
        Me.Werkzeugbox.Controls.Add(Me.ProgressBar1)
        Me.Werkzeugbox.Controls.Add(Me.Transparent)
        Me.Werkzeugbox.Controls.Add(Me.Aussuchen)
        Me.Werkzeugbox.Controls.Add(Me.Label2)
        Me.Werkzeugbox.Controls.Add(Me.Pinselstärke)
        Me.Werkzeugbox.Controls.Add(Me.Plus)
        Me.Werkzeugbox.Controls.Add(Me.Minus)
        Me.Werkzeugbox.Controls.Add(Me.Abstimmung)
        Me.Werkzeugbox.Controls.Add(Me.Farbwahl)
        Me.Werkzeugbox.Controls.Add(Me.Label1)
        Me.Werkzeugbox.Location = New System.Drawing.Point(6, 957)
        Me.Werkzeugbox.Name = "Werkzeugbox"
        Me.Werkzeugbox.Size = New System.Drawing.Size(1532, 301)
        Me.Werkzeugbox.TabIndex = 2
        '
        'Abwählen
        '
        Me.Abwählen.AutoSize = True
        Me.Abwählen.Location = New System.Drawing.Point(24, 222)
        Me.Abwählen.Name = "Abwählen"
        Me.Abwählen.Size = New System.Drawing.Size(334, 24)
        Me.Abwählen.TabIndex = 18
        Me.Abwählen.TabStop = True
        Me.Abwählen.Text = "Bereich von der Freistellung ausschliessen"
        Me.ToolTip1.SetToolTip(Me.Abwählen, "Mit diesem Tool erstellen Sie ein Polygon, dessen Inneres unberührt bleibt," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "währe" & _
                "nd alles ausserhalb nach Farbvorgabe freigestellt wird.")
        Me.Abwählen.UseVisualStyleBackColor = True
        '
        'Tooltipsan
        '
        Me.Tooltipsan.AutoSize = True
        Me.Tooltipsan.Checked = True
        Me.Tooltipsan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Tooltipsan.Location = New System.Drawing.Point(1317, 212)
        Me.Tooltipsan.Name = "Tooltipsan"
        Me.Tooltipsan.Size = New System.Drawing.Size(176, 24)
        Me.Tooltipsan.TabIndex = 17
        Me.Tooltipsan.Text = "Tooltips anschalten."
        Me.Tooltipsan.UseVisualStyleBackColor = True
        '
        'Reset
        '
        Me.Reset.Location = New System.Drawing.Point(1161, 208)
        Me.Reset.Name = "Reset"
        Me.Reset.Size = New System.Drawing.Size(133, 38)
        Me.Reset.TabIndex = 16
        Me.Reset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.Reset, "Sie kommen hiermit auf den Anfangszustand der" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bearbeitung zurück.")
        Me.Reset.UseVisualStyleBackColor = True
        '
        'Randlöschen
        '
        Me.Randlöschen.Location = New System.Drawing.Point(856, 197)
        Me.Randlöschen.Name = "Randlöschen"
        Me.Randlöschen.Size = New System.Drawing.Size(266, 61)
        Me.Randlöschen.TabIndex = 15
        Me.Randlöschen.Text = "Alle Freistellungsbereiche unsichtbar machen."
        Me.ToolTip1.SetToolTip(Me.Randlöschen, "Die farblich gekennzeichneten Freistellungsbereiche" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "können der Übersicht hal" & _
                "ber unsichtbar und wieder sichtbar " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "gemacht werden.")
        Me.Randlöschen.UseVisualStyleBackColor = True
        '
        'Rand_Extern
        '
        Me.Rand_Extern.AutoSize = True
        Me.Rand_Extern.Location = New System.Drawing.Point(848, 139)
        Me.Rand_Extern.Name = "Rand_Extern"
        Me.Rand_Extern.Size = New System.Drawing.Size(357, 44)
        Me.Rand_Extern.TabIndex = 14
        Me.Rand_Extern.TabStop = True
        Me.Rand_Extern.Text = "Freistellungsbereich um das Objekt erzeugen," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "und das Innere freistellen."
        Me.ToolTip1.SetToolTip(Me.Rand_Extern, "Hiermit kann man eine Fläche umrunden, deren Rand (grün)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "freistellungstechni" & _
                "sch untersucht wird und deren Inneres unbesehen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pink eigefärbt " & _
                "wird. Das Äußere wird belassen, wie es war.")
        Me.Rand_Extern.UseVisualStyleBackColor = True
        '
        'Randanalyse
        '
        Me.Randanalyse.AutoSize = True
        Me.Randanalyse.Location = New System.Drawing.Point(848, 90)
        Me.Randanalyse.Name = "Randanalyse"
        Me.Randanalyse.Size = New System.Drawing.Size(357, 44)
        Me.Randanalyse.TabIndex = 13
        Me.Randanalyse.TabStop = True
        Me.Randanalyse.Text = "Freistellungsbereich um das Objekt erzeugen," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "und das Innere belassen."
        Me.ToolTip1.SetToolTip(Me.Randanalyse, resources.GetString("Randanalyse.ToolTip"))
        Me.Randanalyse.UseVisualStyleBackColor = True
        '
        'Ausschnitt
        '
        Me.Ausschnitt.AutoSize = True
        Me.Ausschnitt.Location = New System.Drawing.Point(1233, 161)
        Me.Ausschnitt.Name = "Ausschnitt"
        Me.Ausschnitt.Size = New System.Drawing.Size(267, 24)
        Me.Ausschnitt.TabIndex = 12
        Me.Ausschnitt.TabStop = True
        Me.Ausschnitt.Text = "Ausschnitt wählen (zuschneiden)"
        Me.ToolTip1.SetToolTip(Me.Ausschnitt, "Hiermit wählen Sie einen rechteckigen Ausschnitt," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "auf den Sie das Bild zuschneiden k" & _
                "önnen.")
        Me.Ausschnitt.UseVisualStyleBackColor = True
        '
        'Vieleck
        '
        Me.Vieleck.AutoSize = True
        Me.Vieleck.Checked = True
        Me.Vieleck.Location = New System.Drawing.Point(24, 180)
        Me.Vieleck.Name = "Vieleck"
        Me.Vieleck.Size = New System.Drawing.Size(265, 24)
        Me.Vieleck.TabIndex = 11
        Me.Vieleck.TabStop = True
        Me.Vieleck.Text = "Freistellungsbereiche auswählen"
        Me.ToolTip1.SetToolTip(Me.Vieleck, "Sie können nach Auswahl dieses Werzeugs" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "im Bild Poligone anlegen, dere" & _
                "n Inneres zum Freistellen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "abgetastet wird, während alles, was außerhal" & _
                "b liegt, unbesehen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "freigestellt wird.")
        Me.Vieleck.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(712, 264)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(809, 34)
        Me.ProgressBar1.TabIndex = 10
        '
        'Transparent
        '
        Me.Transparent.Enabled = False
        Me.Transparent.Location = New System.Drawing.Point(1233, 81)
        Me.Transparent.Name = "Transparent"
        Me.Transparent.Size = New System.Drawing.Size(237, 43)
        Me.Transparent.TabIndex = 9
        Me.Transparent.Text = "Freistellen"
        Me.ToolTip1.SetToolTip(Me.Transparent, resources.GetString("Transparent.ToolTip"))
        Me.Transparent.UseVisualStyleBackColor = True
        '
        'Aussuchen
        '
        Me.Aussuchen.AutoSize = True
        Me.Aussuchen.Location = New System.Drawing.Point(24, 264)
        Me.Aussuchen.Name = "Aussuchen"
        Me.Aussuchen.Size = New System.Drawing.Size(248, 24)
        Me.Aussuchen.TabIndex = 8
        Me.Aussuchen.Text = "Farbe in der Abbildung wählen"
        Me.ToolTip1.SetToolTip(Me.Aussuchen, "Bei Wahl dieses Werkzeugs können Sie im Bild eine Farbe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bestimmen (Pipe" & _
                "tte), die als Ausgangsfarbe für den Farbbereich" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "genommen wird, der du" & _
                "rch eine einheitliche Farbe ersetzt wird.")
        Me.Aussuchen.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(729, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 20)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Pinselstärke"
        '
        'Pinselstärke
        '
        Me.Pinselstärke.Location = New System.Drawing.Point(733, 149)
        Me.Pinselstärke.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.Pinselstärke.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Pinselstärke.Name = "Pinselstärke"
        Me.Pinselstärke.Size = New System.Drawing.Size(75, 26)
        Me.Pinselstärke.TabIndex = 6
        Me.Pinselstärke.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Pinselstärke.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Plus
        '
        Me.Plus.AutoSize = True
        Me.Plus.Location = New System.Drawing.Point(432, 171)
        Me.Plus.Name = "Plus"
        Me.Plus.Size = New System.Drawing.Size(279, 24)
        Me.Plus.TabIndex = 5
        Me.Plus.Text = "Umgebung des Objekts bereinigen"
        Me.ToolTip1.SetToolTip(Me.Plus, "Dieser Pinsel bereinigr die Umgebung der Objekte," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "indem er dort ""Pink"" aufträgt.")
        Me.Plus.UseVisualStyleBackColor = True
        '
        'Minus
        '
        Me.Minus.AutoSize = True
        Me.Minus.Location = New System.Drawing.Point(432, 124)
        Me.Minus.Name = "Minus"
        Me.Minus.Size = New System.Drawing.Size(239, 24)
        Me.Minus.TabIndex = 4
        Me.Minus.Text = "Freigestelltes Objekt reinigen"
        Me.ToolTip1.SetToolTip(Me.Minus, "Wurden innerhalb eines freizustellenden Objekts Bereiche mit ""Pink""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "über" & _
                "schrieben, kann man sie mit diesem ""Pinsel"" wiederherstellen.")
        Me.Minus.UseVisualStyleBackColor = True
        '
        'Abstimmung
        '
        Me.Abstimmung.AutoSize = False
        Me.Abstimmung.BackColor = System.Drawing.Color.White
        Me.Abstimmung.Enabled = False
        Me.Abstimmung.Location = New System.Drawing.Point(5, 6)
        Me.Abstimmung.Maximum = 255
        Me.Abstimmung.Name = "Abstimmung"
        Me.Abstimmung.Size = New System.Drawing.Size(1526, 35)
        Me.Abstimmung.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.Abstimmung, "Stellen Sie die Spanne der Farben ein," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "die neben der ausgewählten Farbe n" & _
                "och" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "durch ein und dieselbe Farbe ersetzt werden sol" & _
                "len." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Die Spanne vergrößert sich nach rechts.")
        '
        'Farbwahl
        '
        Me.Farbwahl.BackColor = System.Drawing.Color.White
        Me.Farbwahl.Location = New System.Drawing.Point(11, 92)
        Me.Farbwahl.Name = "Farbwahl"
        Me.Farbwahl.Size = New System.Drawing.Size(125, 69)
        Me.Farbwahl.TabIndex = 1
        Me.Farbwahl.Text = "Farbwahl"
        Me.ToolTip1.SetToolTip(Me.Farbwahl, "Hier erscheint die Farbe, die Sie mit " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "der Pipette ausgewählt haben.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(276, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Zu ersetzende Farbe in der Abbildung"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 8000
        Me.ToolTip1.BackColor = System.Drawing.Color.Ivory
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1539, 1259)
        Me.Controls.Add(Me.Werkzeugbox)
        Me.Controls.Add(Me.Bildbox)
        Me.Controls.Add(Me.Toolbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Form1"
        Me.Text = "Freistellen"
        Me.Toolbar.ResumeLayout(False)
        Me.Toolbar.PerformLayout()
        Me.Bildbox.ResumeLayout(False)
        Me.Bildbox.PerformLayout()
        CType(Me.Abbildung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Werkzeugbox.ResumeLayout(False)
        Me.Werkzeugbox.PerformLayout()
        CType(Me.Pinselstärke, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Abstimmung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Toolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents Laden As System.Windows.Forms.ToolStripButton
    Friend WithEvents Bild_laden As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Bildbox As System.Windows.Forms.Panel
    Friend WithEvents Abbildung As System.Windows.Forms.PictureBox
    Friend WithEvents Werkzeugbox As System.Windows.Forms.Panel
    Friend WithEvents Abstimmung As System.Windows.Forms.TrackBar
    Friend WithEvents Farbwahl As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Plus As System.Windows.Forms.RadioButton
    Friend WithEvents Minus As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Pinselstärke As System.Windows.Forms.NumericUpDown
    Friend WithEvents Aussuchen As System.Windows.Forms.RadioButton
    Friend WithEvents Speichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents Transparent As System.Windows.Forms.Button
    Friend WithEvents Bild_speichern As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Vieleck As System.Windows.Forms.RadioButton
    Friend WithEvents Drehe_rechts As System.Windows.Forms.ToolStripButton
    Friend WithEvents Drehe_links As System.Windows.Forms.ToolStripButton
    Friend WithEvents Drehe_180 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Power As System.Windows.Forms.ToolStripButton
    Friend WithEvents Ausschnitt As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Zuschneiden As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Undo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Redo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Paste As System.Windows.Forms.ToolStripButton
    Friend WithEvents Randanalyse As System.Windows.Forms.RadioButton
    Friend WithEvents Rand_Extern As System.Windows.Forms.RadioButton
    Friend WithEvents Randlöschen As System.Windows.Forms.Button
    Friend WithEvents Reset As System.Windows.Forms.Button
    Friend WithEvents Hilfe As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Tooltipsan As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Abwählen As System.Windows.Forms.RadioButton

End Class
