<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class diashow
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(diashow))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.foto = New System.Windows.Forms.ToolStripLabel()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.fototimer = New System.Windows.Forms.Timer(Me.components)
        Me.austimer = New System.Windows.Forms.Timer(Me.components)
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.anfang = New System.Windows.Forms.ToolStripButton()
        Me.los = New System.Windows.Forms.ToolStripButton()
        Me.stopp = New System.Windows.Forms.ToolStripButton()
        Me.nächster = New System.Windows.Forms.ToolStripButton()
        Me.before = New System.Windows.Forms.ToolStripButton()
        Me.ende = New System.Windows.Forms.ToolStripButton()
        Me.geschwindigkeit = New System.Windows.Forms.ToolStripButton()
        Me.übernehmen = New System.Windows.Forms.ToolStripButton()
        Me.öffnen = New System.Windows.Forms.ToolStripButton()
        Me.löschen = New System.Windows.Forms.ToolStripButton()
        Me.linksherum = New System.Windows.Forms.ToolStripButton()
        Me.rechtsherum = New System.Windows.Forms.ToolStripButton()
        Me.schleife = New System.Windows.Forms.ToolStripButton()
        Me.save_under = New System.Windows.Forms.ToolStripButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.anfang, Me.los, Me.stopp, Me.nächster, Me.before, Me.ende, Me.geschwindigkeit, Me.übernehmen, Me.ToolStripSeparator1, Me.ToolStripProgressBar1, Me.öffnen, Me.löschen, Me.linksherum, Me.rechtsherum, Me.schleife, Me.foto, Me.save_under})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 546)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(954, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(300, 36)
        '
        'foto
        '
        Me.foto.Name = "foto"
        Me.foto.Size = New System.Drawing.Size(0, 36)
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.ShowNewFolderButton = False
        '
        'fototimer
        '
        Me.fototimer.Interval = 3000
        '
        'austimer
        '
        Me.austimer.Interval = 50
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(55, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(750, 368)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'anfang
        '
        Me.anfang.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.anfang.Image = My.Resources.Resources.anfang
        Me.anfang.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.anfang.Name = "anfang"
        Me.anfang.Size = New System.Drawing.Size(36, 36)
        Me.anfang.Text = "ToolStripButton1"
        Me.anfang.ToolTipText = "An den Anfang"
        '
        'los
        '
        Me.los.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.los.Image = My.Resources.Resources.weiter
        Me.los.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.los.Name = "los"
        Me.los.Size = New System.Drawing.Size(36, 36)
        Me.los.Text = "ToolStripButton1"
        Me.los.ToolTipText = "Starte Show"
        '
        'stopp
        '
        Me.stopp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.stopp.Enabled = False
        Me.stopp.Image = My.Resources.Resources._stop
        Me.stopp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.stopp.Name = "stopp"
        Me.stopp.Size = New System.Drawing.Size(36, 36)
        Me.stopp.Text = "ToolStripButton1"
        Me.stopp.ToolTipText = "Stop"
        '
        'nächster
        '
        Me.nächster.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.nächster.Image = My.Resources.Resources._next
        Me.nächster.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.nächster.Name = "nächster"
        Me.nächster.Size = New System.Drawing.Size(36, 36)
        Me.nächster.Text = "ToolStripButton1"
        Me.nächster.ToolTipText = "Nächstes Bild"
        '
        'before
        '
        Me.before.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.before.Image = My.Resources.Resources.before
        Me.before.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.before.Name = "before"
        Me.before.Size = New System.Drawing.Size(36, 36)
        Me.before.Text = "ToolStripButton1"
        Me.before.ToolTipText = "Vorheriges Bild"
        '
        'ende
        '
        Me.ende.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ende.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ende.Image = My.Resources.Resources.an_aus
        Me.ende.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ende.Name = "ende"
        Me.ende.Size = New System.Drawing.Size(36, 36)
        Me.ende.Text = "ToolStripButton1"
        Me.ende.ToolTipText = "Programm beenden"
        '
        'geschwindigkeit
        '
        Me.geschwindigkeit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.geschwindigkeit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.geschwindigkeit.Image = My.Resources.Resources.uhr
        Me.geschwindigkeit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.geschwindigkeit.Name = "geschwindigkeit"
        Me.geschwindigkeit.Size = New System.Drawing.Size(36, 36)
        Me.geschwindigkeit.Text = "ToolStripButton1"
        Me.geschwindigkeit.ToolTipText = "Geschwindigkeit in Sekunden einstellen"
        '
        'übernehmen
        '
        Me.übernehmen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.übernehmen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.übernehmen.Image = My.Resources.Resources.REPLACE
        Me.übernehmen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.übernehmen.Name = "übernehmen"
        Me.übernehmen.Size = New System.Drawing.Size(36, 36)
        Me.übernehmen.Text = "ToolStripButton1"
        Me.übernehmen.ToolTipText = "Bild nach Cydanor laden"
        '
        'öffnen
        '
        Me.öffnen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.öffnen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.öffnen.Image = My.Resources.Resources.OPEN
        Me.öffnen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.öffnen.Name = "öffnen"
        Me.öffnen.Size = New System.Drawing.Size(36, 36)
        Me.öffnen.Text = "ToolStripButton1"
        Me.öffnen.ToolTipText = "Anderes Verzeichnis wählen"
        '
        'löschen
        '
        Me.löschen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.löschen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.löschen.Image = My.Resources.Resources.loesch
        Me.löschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.löschen.Name = "löschen"
        Me.löschen.Size = New System.Drawing.Size(36, 36)
        Me.löschen.Text = "ToolStripButton1"
        Me.löschen.ToolTipText = "Aktuelles Bild von der Festplatte löschen"
        '
        'linksherum
        '
        Me.linksherum.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.linksherum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.linksherum.Image = My.Resources.Resources.dreh90
        Me.linksherum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.linksherum.Name = "linksherum"
        Me.linksherum.Size = New System.Drawing.Size(36, 36)
        Me.linksherum.Text = "ToolStripButton1"
        Me.linksherum.ToolTipText = "Bild um 90° nach links drehen"
        '
        'rechtsherum
        '
        Me.rechtsherum.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.rechtsherum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.rechtsherum.Image = My.Resources.Resources.drehe270
        Me.rechtsherum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.rechtsherum.Name = "rechtsherum"
        Me.rechtsherum.Size = New System.Drawing.Size(36, 36)
        Me.rechtsherum.Text = "ToolStripButton1"
        Me.rechtsherum.ToolTipText = "Bild um 90° nach rechts drehen"
        '
        'schleife
        '
        Me.schleife.CheckOnClick = True
        Me.schleife.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.schleife.Image = My.Resources.Resources.schleife
        Me.schleife.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.schleife.Name = "schleife"
        Me.schleife.Size = New System.Drawing.Size(36, 36)
        Me.schleife.ToolTipText = "Als Endlosschleife"
        '
        'save_under
        '
        Me.save_under.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.save_under.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.save_under.Image = My.Resources.Resources.save_under1
        Me.save_under.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.save_under.Name = "save_under"
        Me.save_under.Size = New System.Drawing.Size(36, 36)
        Me.save_under.Text = "ToolStripButton1"
        '
        'diashow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 585)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "diashow"
        Me.Text = "Diashow"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents fototimer As System.Windows.Forms.Timer
    Friend WithEvents los As System.Windows.Forms.ToolStripButton
    Friend WithEvents stopp As System.Windows.Forms.ToolStripButton
    Friend WithEvents nächster As System.Windows.Forms.ToolStripButton
    Friend WithEvents before As System.Windows.Forms.ToolStripButton
    Friend WithEvents übernehmen As System.Windows.Forms.ToolStripButton
    Friend WithEvents geschwindigkeit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents öffnen As System.Windows.Forms.ToolStripButton
    Friend WithEvents löschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ende As System.Windows.Forms.ToolStripButton
    Friend WithEvents austimer As System.Windows.Forms.Timer
    Friend WithEvents anfang As System.Windows.Forms.ToolStripButton
    Friend WithEvents linksherum As System.Windows.Forms.ToolStripButton
    Friend WithEvents rechtsherum As System.Windows.Forms.ToolStripButton
    Friend WithEvents schleife As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents foto As System.Windows.Forms.ToolStripLabel
    Friend WithEvents save_under As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

End Class
