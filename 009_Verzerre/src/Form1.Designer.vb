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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Ende = New System.Windows.Forms.ToolStripButton()
        Me.Öffne = New System.Windows.Forms.ToolStripButton()
        Me.Speichern = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Verzerrelinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrapezförmigVerzerrenNachRechts = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrapetzförmigNachOben = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrapezförmigNachUnten = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipsenförmigVerzerren = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipsenförmigNachUnten = New System.Windows.Forms.ToolStripMenuItem()
        Me.KreisförmigNachObenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KreisförmigNachUntenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sinusförmig = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipsenförmigNachUntenStrecken = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipsenförmigNachObenStrecken = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipsenförmigeVerdickung = New System.Windows.Forms.ToolStripMenuItem()
        Me.EllipsenförmigeVerengung = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Dreh90 = New System.Windows.Forms.ToolStripButton()
        Me.Dreh270 = New System.Windows.Forms.ToolStripButton()
        Me.Dreh180 = New System.Windows.Forms.ToolStripButton()
        Me.Retour = New System.Windows.Forms.ToolStripButton()
        Me.Vorwärts = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Zuschneiden = New System.Windows.Forms.ToolStripButton()
        Me.Schneiden = New System.Windows.Forms.ToolStripButton()
        Me.Schrittweite = New System.Windows.Forms.ToolStripComboBox()
        Me.Hilfe = New System.Windows.Forms.ToolStripButton()
        Me.Amplitude = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.Frequenz = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.sinus_ausführen = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Fortschritt = New System.Windows.Forms.ToolStripProgressBar()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(8, 48)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1200, 851)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(0, 5)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(362, 354)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Ende, Me.Öffne, Me.Speichern, Me.ToolStripDropDownButton1, Me.ToolStripSeparator1, Me.Dreh90, Me.Dreh270, Me.Dreh180, Me.Retour, Me.Vorwärts, Me.ToolStripSeparator2, Me.Zuschneiden, Me.Schneiden, Me.Schrittweite, Me.Hilfe, Me.Amplitude, Me.ToolStripLabel1, Me.Frequenz, Me.ToolStripLabel2, Me.sinus_ausführen})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1218, 34)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Ende
        '
        Me.Ende.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Ende.Image = CType(resources.GetObject("Ende.Image"), System.Drawing.Image)
        Me.Ende.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Ende.Name = "Ende"
        Me.Ende.Size = New System.Drawing.Size(118, 29)
        Me.Ende.Text = "Übernehmen"
        '
        'Öffne
        '
        Me.Öffne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Öffne.Image = My.Resources.Resources.OPEN
        Me.Öffne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Öffne.Name = "Öffne"
        Me.Öffne.Size = New System.Drawing.Size(34, 29)
        Me.Öffne.Text = "ToolStripButton1"
        Me.Öffne.ToolTipText = "Bild laden"
        '
        'Speichern
        '
        Me.Speichern.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Speichern.Image = My.Resources.Resources.save_under1
        Me.Speichern.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Speichern.Name = "Speichern"
        Me.Speichern.Size = New System.Drawing.Size(34, 29)
        Me.Speichern.Text = "ToolStripButton1"
        Me.Speichern.ToolTipText = "Bild speichern unter"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Verzerrelinks, Me.TrapezförmigVerzerrenNachRechts, Me.TrapetzförmigNachOben, Me.TrapezförmigNachUnten, Me.EllipsenförmigVerzerren, Me.EllipsenförmigNachUnten, Me.KreisförmigNachObenToolStripMenuItem, Me.KreisförmigNachUntenToolStripMenuItem, Me.Sinusförmig, Me.EllipsenförmigNachUntenStrecken, Me.EllipsenförmigNachObenStrecken, Me.EllipsenförmigeVerdickung, Me.EllipsenförmigeVerengung})
        Me.ToolStripDropDownButton1.Enabled = False
        Me.ToolStripDropDownButton1.Image = My.Resources.Resources.Kreisbogen
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(42, 29)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.ToolTipText = "Art der Verzerrung wählen"
        '
        'Verzerrelinks
        '
        Me.Verzerrelinks.CheckOnClick = True
        Me.Verzerrelinks.Image = My.Resources.Resources.Verzerr
        Me.Verzerrelinks.Name = "Verzerrelinks"
        Me.Verzerrelinks.Size = New System.Drawing.Size(389, 34)
        Me.Verzerrelinks.Text = "Trapezförmig verzerren nach links"
        '
        'TrapezförmigVerzerrenNachRechts
        '
        Me.TrapezförmigVerzerrenNachRechts.Image = My.Resources.Resources.verzerr_rechts
        Me.TrapezförmigVerzerrenNachRechts.Name = "TrapezförmigVerzerrenNachRechts"
        Me.TrapezförmigVerzerrenNachRechts.Size = New System.Drawing.Size(389, 34)
        Me.TrapezförmigVerzerrenNachRechts.Text = "Trapezförmig verzerren nach rechts"
        '
        'TrapetzförmigNachOben
        '
        Me.TrapetzförmigNachOben.Image = My.Resources.Resources.trapez_nach_oben
        Me.TrapetzförmigNachOben.Name = "TrapetzförmigNachOben"
        Me.TrapetzförmigNachOben.Size = New System.Drawing.Size(389, 34)
        Me.TrapetzförmigNachOben.Text = "Trapezförmig nach oben"
        '
        'TrapezförmigNachUnten
        '
        Me.TrapezförmigNachUnten.Image = My.Resources.Resources.trapez_nach_unten
        Me.TrapezförmigNachUnten.Name = "TrapezförmigNachUnten"
        Me.TrapezförmigNachUnten.Size = New System.Drawing.Size(389, 34)
        Me.TrapezförmigNachUnten.Text = "Trapezförmig nach unten"
        Me.TrapezförmigNachUnten.ToolTipText = "Bild trapezförmig nach unten verzerren"
        '
        'EllipsenförmigVerzerren
        '
        Me.EllipsenförmigVerzerren.CheckOnClick = True
        Me.EllipsenförmigVerzerren.Image = My.Resources.Resources.Kreisbogen
        Me.EllipsenförmigVerzerren.Name = "EllipsenförmigVerzerren"
        Me.EllipsenförmigVerzerren.Size = New System.Drawing.Size(389, 34)
        Me.EllipsenförmigVerzerren.Text = "Ellipsenförmig nach oben"
        '
        'EllipsenförmigNachUnten
        '
        Me.EllipsenförmigNachUnten.CheckOnClick = True
        Me.EllipsenförmigNachUnten.Image = My.Resources.Resources.Kreisbogen_nach_unten
        Me.EllipsenförmigNachUnten.Name = "EllipsenförmigNachUnten"
        Me.EllipsenförmigNachUnten.Size = New System.Drawing.Size(389, 34)
        Me.EllipsenförmigNachUnten.Text = "Ellipsenförmig nach unten"
        '
        'KreisförmigNachObenToolStripMenuItem
        '
        Me.KreisförmigNachObenToolStripMenuItem.Image = My.Resources.Resources.Kreisbogen1
        Me.KreisförmigNachObenToolStripMenuItem.Name = "KreisförmigNachObenToolStripMenuItem"
        Me.KreisförmigNachObenToolStripMenuItem.Size = New System.Drawing.Size(389, 34)
        Me.KreisförmigNachObenToolStripMenuItem.Text = "Kreisförmig nach oben"
        '
        'KreisförmigNachUntenToolStripMenuItem
        '
        Me.KreisförmigNachUntenToolStripMenuItem.Image = My.Resources.Resources.Kreisbogen_nach_unten
        Me.KreisförmigNachUntenToolStripMenuItem.Name = "KreisförmigNachUntenToolStripMenuItem"
        Me.KreisförmigNachUntenToolStripMenuItem.Size = New System.Drawing.Size(389, 34)
        Me.KreisförmigNachUntenToolStripMenuItem.Text = "Kreisförmig nach unten"
        '
        'Sinusförmig
        '
        Me.Sinusförmig.Image = My.Resources.Resources.sinus1
        Me.Sinusförmig.Name = "Sinusförmig"
        Me.Sinusförmig.Size = New System.Drawing.Size(389, 34)
        Me.Sinusförmig.Text = "Sinusförmig"
        '
        'EllipsenförmigNachUntenStrecken
        '
        Me.EllipsenförmigNachUntenStrecken.Image = My.Resources.Resources.ellipse_strecken
        Me.EllipsenförmigNachUntenStrecken.Name = "EllipsenförmigNachUntenStrecken"
        Me.EllipsenförmigNachUntenStrecken.Size = New System.Drawing.Size(389, 34)
        Me.EllipsenförmigNachUntenStrecken.Text = "Ellipsenförmig nach unten strecken"
        Me.EllipsenförmigNachUntenStrecken.ToolTipText = "In einem ellipsenförmigen Bogen nach unten strecken."
        '
        'EllipsenförmigNachObenStrecken
        '
        Me.EllipsenförmigNachObenStrecken.Image = My.Resources.Resources.ellipse_strecken_unten
        Me.EllipsenförmigNachObenStrecken.Name = "EllipsenförmigNachObenStrecken"
        Me.EllipsenförmigNachObenStrecken.Size = New System.Drawing.Size(389, 34)
        Me.EllipsenförmigNachObenStrecken.Text = "Ellipsenförmig nach oben strecken"
        '
        'EllipsenförmigeVerdickung
        '
        Me.EllipsenförmigeVerdickung.CheckOnClick = True
        Me.EllipsenförmigeVerdickung.Image = My.Resources.Resources.aufblasen1
        Me.EllipsenförmigeVerdickung.Name = "EllipsenförmigeVerdickung"
        Me.EllipsenförmigeVerdickung.Size = New System.Drawing.Size(389, 34)
        Me.EllipsenförmigeVerdickung.Text = "Ellipsenförmige Verdickung"
        '
        'EllipsenförmigeVerengung
        '
        Me.EllipsenförmigeVerengung.CheckOnClick = True
        Me.EllipsenförmigeVerengung.Image = My.Resources.Resources.ellipse_gleichmässig
        Me.EllipsenförmigeVerengung.Name = "EllipsenförmigeVerengung"
        Me.EllipsenförmigeVerengung.Size = New System.Drawing.Size(389, 34)
        Me.EllipsenförmigeVerengung.Text = "Ellipsenförmige Verengung"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 34)
        '
        'Dreh90
        '
        Me.Dreh90.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dreh90.Enabled = False
        Me.Dreh90.Image = My.Resources.Resources.drehe270
        Me.Dreh90.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dreh90.Name = "Dreh90"
        Me.Dreh90.Size = New System.Drawing.Size(34, 29)
        Me.Dreh90.Text = "ToolStripButton1"
        Me.Dreh90.ToolTipText = "Bid um 90° drehen"
        '
        'Dreh270
        '
        Me.Dreh270.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dreh270.Enabled = False
        Me.Dreh270.Image = My.Resources.Resources.dreh90
        Me.Dreh270.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dreh270.Name = "Dreh270"
        Me.Dreh270.Size = New System.Drawing.Size(34, 29)
        Me.Dreh270.Text = "ToolStripButton1"
        Me.Dreh270.ToolTipText = "Bild um 90° zurückdrehen"
        '
        'Dreh180
        '
        Me.Dreh180.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Dreh180.Enabled = False
        Me.Dreh180.Image = My.Resources.Resources.dreh180
        Me.Dreh180.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Dreh180.Name = "Dreh180"
        Me.Dreh180.Size = New System.Drawing.Size(34, 29)
        Me.Dreh180.Text = "ToolStripButton1"
        Me.Dreh180.ToolTipText = "Bild um 180° drehen"
        '
        'Retour
        '
        Me.Retour.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Retour.Enabled = False
        Me.Retour.Image = My.Resources.Resources.UNDO
        Me.Retour.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Retour.Name = "Retour"
        Me.Retour.Size = New System.Drawing.Size(34, 29)
        Me.Retour.Text = "ToolStripButton1"
        '
        'Vorwärts
        '
        Me.Vorwärts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Vorwärts.Enabled = False
        Me.Vorwärts.Image = My.Resources.Resources.REDO
        Me.Vorwärts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Vorwärts.Name = "Vorwärts"
        Me.Vorwärts.Size = New System.Drawing.Size(34, 29)
        Me.Vorwärts.Text = "ToolStripButton1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 34)
        '
        'Zuschneiden
        '
        Me.Zuschneiden.CheckOnClick = True
        Me.Zuschneiden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Zuschneiden.Enabled = False
        Me.Zuschneiden.Image = My.Resources.Resources.ausschneiden
        Me.Zuschneiden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Zuschneiden.Name = "Zuschneiden"
        Me.Zuschneiden.Size = New System.Drawing.Size(34, 29)
        Me.Zuschneiden.Text = "ToolStripButton1"
        Me.Zuschneiden.ToolTipText = "eine Auswahl fürs Zuschneiden treffen"
        '
        'Schneiden
        '
        Me.Schneiden.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Schneiden.Enabled = False
        Me.Schneiden.Image = My.Resources.Resources.zuschneiden
        Me.Schneiden.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Schneiden.Name = "Schneiden"
        Me.Schneiden.Size = New System.Drawing.Size(34, 29)
        Me.Schneiden.Text = "ToolStripButton1"
        Me.Schneiden.ToolTipText = "Bild zuschneiden"
        '
        'Schrittweite
        '
        Me.Schrittweite.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.Schrittweite.Name = "Schrittweite"
        Me.Schrittweite.Size = New System.Drawing.Size(110, 34)
        Me.Schrittweite.ToolTipText = "Verzerrungsraster einstellen:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "1 fein und langsam" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "10 grob und s" & _
    "chnell"
        '
        'Hilfe
        '
        Me.Hilfe.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Hilfe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Hilfe.Image = My.Resources.Resources.hilfe
        Me.Hilfe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Hilfe.Name = "Hilfe"
        Me.Hilfe.Size = New System.Drawing.Size(34, 29)
        Me.Hilfe.Text = "ToolStripButton1"
        Me.Hilfe.ToolTipText = "Hilfe"
        '
        'Amplitude
        '
        Me.Amplitude.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Amplitude.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Amplitude.Name = "Amplitude"
        Me.Amplitude.Size = New System.Drawing.Size(110, 34)
        Me.Amplitude.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(95, 29)
        Me.ToolStripLabel1.Text = "Amplitude"
        Me.ToolStripLabel1.Visible = False
        '
        'Frequenz
        '
        Me.Frequenz.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Frequenz.Name = "Frequenz"
        Me.Frequenz.Size = New System.Drawing.Size(75, 34)
        Me.Frequenz.Visible = False
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(84, 29)
        Me.ToolStripLabel2.Text = "Frequenz"
        Me.ToolStripLabel2.Visible = False
        '
        'sinus_ausführen
        '
        Me.sinus_ausführen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.sinus_ausführen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.sinus_ausführen.Image = My.Resources.Resources.sinus1
        Me.sinus_ausführen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.sinus_ausführen.Name = "sinus_ausführen"
        Me.sinus_ausführen.Size = New System.Drawing.Size(34, 29)
        Me.sinus_ausführen.Text = "ToolStripButton1"
        Me.sinus_ausführen.ToolTipText = "Sinusförmige Verzerrung ausführen"
        Me.sinus_ausführen.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Fortschritt})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 941)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1218, 30)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Fortschritt
        '
        Me.Fortschritt.Name = "Fortschritt"
        Me.Fortschritt.Size = New System.Drawing.Size(750, 22)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1218, 971)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Form1"
        Me.Text = "Bild verzerren"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Öffne As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Fortschritt As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Verzerrelinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EllipsenförmigVerzerren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EllipsenförmigNachUnten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Dreh90 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Dreh270 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Dreh180 As System.Windows.Forms.ToolStripButton
    Friend WithEvents KreisförmigNachObenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KreisförmigNachUntenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrapezförmigVerzerrenNachRechts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrapetzförmigNachOben As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Zuschneiden As System.Windows.Forms.ToolStripButton
    Friend WithEvents Schneiden As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Schrittweite As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Retour As System.Windows.Forms.ToolStripButton
    Friend WithEvents Vorwärts As System.Windows.Forms.ToolStripButton
    Friend WithEvents TrapezförmigNachUnten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Speichern As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Sinusförmig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Amplitude As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Frequenz As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents sinus_ausführen As System.Windows.Forms.ToolStripButton
    Friend WithEvents Ende As System.Windows.Forms.ToolStripButton
    Friend WithEvents Hilfe As System.Windows.Forms.ToolStripButton
    Friend WithEvents EllipsenförmigNachUntenStrecken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EllipsenförmigNachObenStrecken As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EllipsenförmigeVerdickung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EllipsenförmigeVerengung As System.Windows.Forms.ToolStripMenuItem

End Class
