<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Brushmaker
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Brushmaker))
        Me.AlleBrushes = New System.Windows.Forms.ToolStrip()
        Me.Farbverlauf = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FarbverlaufToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Schraffur = New System.Windows.Forms.ToolStripMenuItem()
        Me.Textur = New System.Windows.Forms.ToolStripMenuItem()
        Me.Übernehmen = New System.Windows.Forms.ToolStripButton()
        Me.Outlined = New System.Windows.Forms.ToolStripButton()
        Me.Textrand = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Buttonbilder = New System.Windows.Forms.ImageList(Me.components)
        Me.Beispieltext = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Aus = New System.Windows.Forms.ToolStripButton()
        Me.AlleBrushes.SuspendLayout()
        CType(Me.Beispieltext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AlleBrushes
        '
        Me.AlleBrushes.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.AlleBrushes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Farbverlauf, Me.Aus, Me.Übernehmen, Me.Outlined, Me.Textrand})
        Me.AlleBrushes.Location = New System.Drawing.Point(0, 0)
        Me.AlleBrushes.Name = "AlleBrushes"
        Me.AlleBrushes.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.AlleBrushes.Size = New System.Drawing.Size(945, 38)
        Me.AlleBrushes.TabIndex = 0
        Me.AlleBrushes.Text = "ToolStrip1"
        '
        'Farbverlauf
        '
        Me.Farbverlauf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Farbverlauf.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FarbverlaufToolStripMenuItem, Me.Schraffur, Me.Textur})
        Me.Farbverlauf.Image = My.Resources.Resources.Farbverlauf
        Me.Farbverlauf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Farbverlauf.Name = "Farbverlauf"
        Me.Farbverlauf.Size = New System.Drawing.Size(42, 33)
        Me.Farbverlauf.Text = "ToolStripDropDownButton1"
        Me.Farbverlauf.ToolTipText = "Verschiedene Farben und Muster"
        '
        'FarbverlaufToolStripMenuItem
        '
        Me.FarbverlaufToolStripMenuItem.Image = My.Resources.Resources.Farbverlauf
        Me.FarbverlaufToolStripMenuItem.Name = "FarbverlaufToolStripMenuItem"
        Me.FarbverlaufToolStripMenuItem.Size = New System.Drawing.Size(236, 34)
        Me.FarbverlaufToolStripMenuItem.Text = "Farbverlauf"
        '
        'Schraffur
        '
        Me.Schraffur.Image = My.Resources.Resources.Schraffur
        Me.Schraffur.Name = "Schraffur"
        Me.Schraffur.Size = New System.Drawing.Size(236, 34)
        Me.Schraffur.Text = "Schraffur"
        '
        'Textur
        '
        Me.Textur.Image = My.Resources.Resources.Foto
        Me.Textur.Name = "Textur"
        Me.Textur.Size = New System.Drawing.Size(236, 34)
        Me.Textur.Text = "Textur/Foto etc."
        '
        'Übernehmen
        '
        Me.Übernehmen.Image = My.Resources.Resources.an_aus
        Me.Übernehmen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Übernehmen.Name = "Übernehmen"
        Me.Übernehmen.Size = New System.Drawing.Size(224, 33)
        Me.Übernehmen.Text = "Änderung übernehmen"
        '
        'Outlined
        '
        Me.Outlined.CheckOnClick = True
        Me.Outlined.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Outlined.Image = My.Resources.Resources.outlined
        Me.Outlined.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Outlined.Name = "Outlined"
        Me.Outlined.Size = New System.Drawing.Size(34, 33)
        Me.Outlined.Text = "ToolStripButton1"
        '
        'Textrand
        '
        Me.Textrand.AutoSize = False
        Me.Textrand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Textrand.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.Textrand.Image = CType(resources.GetObject("Textrand.Image"), System.Drawing.Image)
        Me.Textrand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Textrand.Name = "Textrand"
        Me.Textrand.Size = New System.Drawing.Size(50, 33)
        Me.Textrand.Text = "1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem2.Text = "2"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem3.Text = "3"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem4.Text = "4"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem5.Text = "5"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem6.Text = "6"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem7.Text = "7"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem8.Text = "8"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem9.Text = "9"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(270, 34)
        Me.ToolStripMenuItem10.Text = "10"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(10, 271)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(915, 495)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Buttonbilder
        '
        Me.Buttonbilder.ImageStream = CType(resources.GetObject("Buttonbilder.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Buttonbilder.TransparentColor = System.Drawing.Color.Transparent
        Me.Buttonbilder.Images.SetKeyName(0, "Horizontal.ico")
        Me.Buttonbilder.Images.SetKeyName(1, "Vertikal.ico")
        Me.Buttonbilder.Images.SetKeyName(2, "Foreward.ico")
        Me.Buttonbilder.Images.SetKeyName(3, "Backward.ico")
        Me.Buttonbilder.Images.SetKeyName(4, "Schraffur.ico")
        Me.Buttonbilder.Images.SetKeyName(5, "Schraffurloru.ico")
        Me.Buttonbilder.Images.SetKeyName(6, "ScraffurHorizontal.ico")
        Me.Buttonbilder.Images.SetKeyName(7, "ScraffurVertikal.ico")
        Me.Buttonbilder.Images.SetKeyName(8, "Rauten.ico")
        Me.Buttonbilder.Images.SetKeyName(9, "Sphere.ico")
        Me.Buttonbilder.Images.SetKeyName(10, "wave.ico")
        Me.Buttonbilder.Images.SetKeyName(11, "Brick.ico")
        Me.Buttonbilder.Images.SetKeyName(12, "Konfetti.ico")
        Me.Buttonbilder.Images.SetKeyName(13, "Rankengitter.ico")
        Me.Buttonbilder.Images.SetKeyName(14, "Prozent50.ico")
        Me.Buttonbilder.Images.SetKeyName(15, "Prozent25.ico")
        Me.Buttonbilder.Images.SetKeyName(16, "Schindeln.ico")
        Me.Buttonbilder.Images.SetKeyName(17, "Schachbrett.ico")
        Me.Buttonbilder.Images.SetKeyName(18, "Rasen.ico")
        Me.Buttonbilder.Images.SetKeyName(19, "Trellis.ico")
        Me.Buttonbilder.Images.SetKeyName(20, "Foto.ico")
        '
        'Beispieltext
        '
        Me.Beispieltext.BackColor = System.Drawing.Color.White
        Me.Beispieltext.Location = New System.Drawing.Point(-2, 52)
        Me.Beispieltext.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Beispieltext.Name = "Beispieltext"
        Me.Beispieltext.Size = New System.Drawing.Size(927, 209)
        Me.Beispieltext.TabIndex = 1
        Me.Beispieltext.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Aus
        '
        Me.Aus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Aus.Image = My.Resources.Resources.loesch
        Me.Aus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Aus.Name = "Aus"
        Me.Aus.Size = New System.Drawing.Size(34, 33)
        Me.Aus.Text = "ToolStripButton1"
        Me.Aus.ToolTipText = "Formular ohne ausführen schliessen"
        '
        'Brushmaker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(945, 777)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Beispieltext)
        Me.Controls.Add(Me.AlleBrushes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "Brushmaker"
        Me.Text = "Brushmaker"
        Me.AlleBrushes.ResumeLayout(False)
        Me.AlleBrushes.PerformLayout()
        CType(Me.Beispieltext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AlleBrushes As System.Windows.Forms.ToolStrip
    Friend WithEvents Beispieltext As PictureBox
    Friend WithEvents Farbverlauf As ToolStripDropDownButton
    Friend WithEvents FarbverlaufToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents Buttonbilder As ImageList
    Friend WithEvents Übernehmen As ToolStripButton
    Friend WithEvents Schraffur As ToolStripMenuItem
    Friend WithEvents Textur As ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Outlined As System.Windows.Forms.ToolStripButton
    Friend WithEvents Textrand As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Aus As ToolStripButton
End Class
