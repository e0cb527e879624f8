<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bildtext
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bildtext))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.unterlage = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.fett = New System.Windows.Forms.ToolStripButton
        Me.italic = New System.Windows.Forms.ToolStripButton
        Me.underlined = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.farbe = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.undo = New System.Windows.Forms.ToolStripButton
        Me.texteinheit = New System.Windows.Forms.ToolStripDropDownButton
        Me.PixelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PixelnurOberlängeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MmOberlängeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.bildtext_eingabe = New System.Windows.Forms.TextBox
        Me.cancel = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fontgrösse = New System.Windows.Forms.NumericUpDown
        Me.textwinkel = New System.Windows.Forms.NumericUpDown
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.rettung = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ToolStrip1.SuspendLayout()
        CType(Me.fontgrösse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.textwinkel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.unterlage, Me.ToolStripSeparator1, Me.fett, Me.italic, Me.underlined, Me.ToolStripSeparator2, Me.farbe, Me.ToolStripSeparator3, Me.undo, Me.texteinheit, Me.ToolStripProgressBar1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(753, 31)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'unterlage
        '
        Me.unterlage.AutoSize = False
        Me.unterlage.Enabled = False
        Me.unterlage.Name = "unterlage"
        Me.unterlage.Size = New System.Drawing.Size(200, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'fett
        '
        Me.fett.CheckOnClick = True
        Me.fett.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.fett.Image = My.Resources.Resources.Fett
        Me.fett.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.fett.Name = "fett"
        Me.fett.Size = New System.Drawing.Size(28, 28)
        Me.fett.Text = "ToolStripButton1"
        Me.fett.ToolTipText = "Fett"
        '
        'italic
        '
        Me.italic.CheckOnClick = True
        Me.italic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.italic.Image = My.Resources.Resources.Italic
        Me.italic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.italic.Name = "italic"
        Me.italic.Size = New System.Drawing.Size(28, 28)
        Me.italic.Text = "ToolStripButton1"
        Me.italic.ToolTipText = "Schräg"
        '
        'underlined
        '
        Me.underlined.CheckOnClick = True
        Me.underlined.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.underlined.Image = My.Resources.Resources.Underlined
        Me.underlined.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.underlined.Name = "underlined"
        Me.underlined.Size = New System.Drawing.Size(28, 28)
        Me.underlined.Text = "ToolStripButton1"
        Me.underlined.ToolTipText = "Unterstrichen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'farbe
        '
        Me.farbe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.farbe.Image = My.Resources.Resources.farbkreis
        Me.farbe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.farbe.Name = "farbe"
        Me.farbe.Size = New System.Drawing.Size(28, 28)
        Me.farbe.Text = "ToolStripButton1"
        Me.farbe.ToolTipText = "Textfarbe einstellen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'undo
        '
        Me.undo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.undo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.undo.Enabled = False
        Me.undo.Image = My.Resources.Resources.UNDO
        Me.undo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.undo.Name = "undo"
        Me.undo.Size = New System.Drawing.Size(28, 28)
        Me.undo.Text = "ToolStripButton1"
        Me.undo.ToolTipText = "letzten Text wieder einfügen."
        '
        'texteinheit
        '
        Me.texteinheit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.texteinheit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PixelToolStripMenuItem, Me.PixelnurOberlängeToolStripMenuItem, Me.MmToolStripMenuItem, Me.MmOberlängeToolStripMenuItem})
        Me.texteinheit.Image = CType(resources.GetObject("texteinheit.Image"), System.Drawing.Image)
        Me.texteinheit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.texteinheit.Name = "texteinheit"
        Me.texteinheit.Size = New System.Drawing.Size(149, 28)
        Me.texteinheit.Text = "Pixel (incl. Unterlänge)"
        Me.texteinheit.ToolTipText = "Einheit der Textgrösse"
        '
        'PixelToolStripMenuItem
        '
        Me.PixelToolStripMenuItem.Name = "PixelToolStripMenuItem"
        Me.PixelToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.PixelToolStripMenuItem.Text = "Pixel (incl. Unterlänge)"
        '
        'PixelnurOberlängeToolStripMenuItem
        '
        Me.PixelnurOberlängeToolStripMenuItem.Name = "PixelnurOberlängeToolStripMenuItem"
        Me.PixelnurOberlängeToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.PixelnurOberlängeToolStripMenuItem.Text = "Pixel (nur Oberlänge)"
        '
        'MmToolStripMenuItem
        '
        Me.MmToolStripMenuItem.Name = "MmToolStripMenuItem"
        Me.MmToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.MmToolStripMenuItem.Text = "mm (incl.Unterlänge)"
        '
        'MmOberlängeToolStripMenuItem
        '
        Me.MmOberlängeToolStripMenuItem.Name = "MmOberlängeToolStripMenuItem"
        Me.MmOberlängeToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.MmOberlängeToolStripMenuItem.Text = "mm (nur Oberlänge)"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 28)
        Me.ToolStripProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'bildtext_eingabe
        '
        Me.bildtext_eingabe.Location = New System.Drawing.Point(7, 30)
        Me.bildtext_eingabe.Multiline = True
        Me.bildtext_eingabe.Name = "bildtext_eingabe"
        Me.bildtext_eingabe.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.bildtext_eingabe.Size = New System.Drawing.Size(728, 432)
        Me.bildtext_eingabe.TabIndex = 1
        Me.bildtext_eingabe.WordWrap = False
        '
        'cancel
        '
        Me.cancel.Location = New System.Drawing.Point(238, 479)
        Me.cancel.Name = "cancel"
        Me.cancel.Size = New System.Drawing.Size(84, 23)
        Me.cancel.TabIndex = 3
        Me.cancel.Text = "schließen"
        Me.ToolTip1.SetToolTip(Me.cancel, "Macht die Texteingabe rückgängig, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "um den Text ins Bild einzufügen, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "klicken Sie mit der Maus dort ins Bild," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "wo d" & _
                "er Text stehen soll.")
        Me.cancel.UseVisualStyleBackColor = True
        '
        'fontgrösse
        '
        Me.fontgrösse.Location = New System.Drawing.Point(513, 2)
        Me.fontgrösse.Maximum = New Decimal(New Integer() {800, 0, 0, 0})
        Me.fontgrösse.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.fontgrösse.Name = "fontgrösse"
        Me.fontgrösse.Size = New System.Drawing.Size(46, 20)
        Me.fontgrösse.TabIndex = 4
        Me.fontgrösse.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'textwinkel
        '
        Me.textwinkel.DecimalPlaces = 1
        Me.textwinkel.Location = New System.Drawing.Point(565, 2)
        Me.textwinkel.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.textwinkel.Name = "textwinkel"
        Me.textwinkel.Size = New System.Drawing.Size(54, 20)
        Me.textwinkel.TabIndex = 5
        '
        'rettung
        '
        Me.rettung.Location = New System.Drawing.Point(441, 479)
        Me.rettung.Multiline = True
        Me.rettung.Name = "rettung"
        Me.rettung.Size = New System.Drawing.Size(137, 21)
        Me.rettung.TabIndex = 6
        Me.rettung.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(14, 3)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(195, 27)
        Me.ComboBox1.TabIndex = 7
        '
        'bildtext
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(753, 514)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.rettung)
        Me.Controls.Add(Me.textwinkel)
        Me.Controls.Add(Me.fontgrösse)
        Me.Controls.Add(Me.cancel)
        Me.Controls.Add(Me.bildtext_eingabe)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "bildtext"
        Me.Text = "bildtext"
        Me.TopMost = True
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.fontgrösse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.textwinkel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents bildtext_eingabe As System.Windows.Forms.TextBox
    Friend WithEvents cancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents fontgrösse As System.Windows.Forms.NumericUpDown
    Friend WithEvents textwinkel As System.Windows.Forms.NumericUpDown
    Friend WithEvents fett As System.Windows.Forms.ToolStripButton
    Friend WithEvents italic As System.Windows.Forms.ToolStripButton
    Friend WithEvents underlined As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents farbe As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents rettung As System.Windows.Forms.TextBox
    Friend WithEvents undo As System.Windows.Forms.ToolStripButton
    Friend WithEvents texteinheit As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents PixelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MmOberlängeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents PixelnurOberlängeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents unterlage As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
End Class
