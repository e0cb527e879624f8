<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Schwarz_weiss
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Schwarz_weiss))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.schwellwert = New System.Windows.Forms.TrackBar()
        Me.trash = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dither = New System.Windows.Forms.TrackBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.methode = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.kontrast = New System.Windows.Forms.TrackBar()
        Me.kontrasttext = New System.Windows.Forms.TextBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.reset = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.vorschau = New System.Windows.Forms.PictureBox()
        Me.schwell_timer = New System.Windows.Forms.Timer(Me.components)
        Me.dither_timer = New System.Windows.Forms.Timer(Me.components)
        Me.kontrast_timer = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.speichern = New System.Windows.Forms.Button()
        CType(Me.schwellwert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dither, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.kontrast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Über einen Schwellwert"
        '
        'schwellwert
        '
        Me.schwellwert.AutoSize = False
        Me.schwellwert.LargeChange = 20
        Me.schwellwert.Location = New System.Drawing.Point(1, 49)
        Me.schwellwert.Maximum = 255
        Me.schwellwert.Name = "schwellwert"
        Me.schwellwert.Size = New System.Drawing.Size(243, 21)
        Me.schwellwert.TabIndex = 2
        Me.schwellwert.TickFrequency = 10
        Me.schwellwert.Value = 100
        '
        'trash
        '
        Me.trash.Location = New System.Drawing.Point(90, 76)
        Me.trash.Name = "trash"
        Me.trash.Size = New System.Drawing.Size(45, 20)
        Me.trash.TabIndex = 3
        Me.trash.Text = "100"
        Me.trash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(76, 124)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Über Dithering"
        '
        'dither
        '
        Me.dither.AutoSize = False
        Me.dither.LargeChange = 1
        Me.dither.Location = New System.Drawing.Point(2, 140)
        Me.dither.Maximum = 5
        Me.dither.Name = "dither"
        Me.dither.Size = New System.Drawing.Size(242, 21)
        Me.dither.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(28, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Methode:"
        '
        'methode
        '
        Me.methode.Location = New System.Drawing.Point(90, 167)
        Me.methode.Name = "methode"
        Me.methode.Size = New System.Drawing.Size(45, 20)
        Me.methode.TabIndex = 7
        Me.methode.Text = "0"
        Me.methode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(76, 218)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Über Kontrastlinien"
        '
        'kontrast
        '
        Me.kontrast.AutoSize = False
        Me.kontrast.LargeChange = 20
        Me.kontrast.Location = New System.Drawing.Point(2, 234)
        Me.kontrast.Maximum = 255
        Me.kontrast.Name = "kontrast"
        Me.kontrast.Size = New System.Drawing.Size(242, 21)
        Me.kontrast.TabIndex = 9
        Me.kontrast.TickFrequency = 10
        Me.kontrast.Value = 10
        '
        'kontrasttext
        '
        Me.kontrasttext.Location = New System.Drawing.Point(90, 261)
        Me.kontrasttext.Name = "kontrasttext"
        Me.kontrasttext.Size = New System.Drawing.Size(45, 20)
        Me.kontrasttext.TabIndex = 10
        Me.kontrasttext.Text = "10"
        Me.kontrasttext.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(49, 299)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(122, 26)
        Me.ok.TabIndex = 11
        Me.ok.Text = "Übernehmen"
        Me.ok.UseVisualStyleBackColor = True
        '
        'reset
        '
        Me.reset.Location = New System.Drawing.Point(49, 339)
        Me.reset.Name = "reset"
        Me.reset.Size = New System.Drawing.Size(122, 24)
        Me.reset.TabIndex = 12
        Me.reset.Text = "Reset"
        Me.reset.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.Location = New System.Drawing.Point(51, 381)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(120, 25)
        Me.abbruch.TabIndex = 13
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.vorschau)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(250, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(433, 458)
        Me.Panel1.TabIndex = 14
        '
        'vorschau
        '
        Me.vorschau.Location = New System.Drawing.Point(0, 0)
        Me.vorschau.Name = "vorschau"
        Me.vorschau.Size = New System.Drawing.Size(376, 449)
        Me.vorschau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.vorschau.TabIndex = 0
        Me.vorschau.TabStop = False
        '
        'schwell_timer
        '
        Me.schwell_timer.Interval = 2000
        '
        'kontrast_timer
        '
        Me.kontrast_timer.Interval = 2000
        '
        'speichern
        '
        Me.speichern.Location = New System.Drawing.Point(12, 419)
        Me.speichern.Name = "speichern"
        Me.speichern.Size = New System.Drawing.Size(217, 30)
        Me.speichern.TabIndex = 15
        Me.speichern.Text = "Als SW-Bild speichern (1 Bit pro Punkt)"
        Me.speichern.UseVisualStyleBackColor = True
        Me.speichern.Visible = False
        '
        'schwarz_weiss
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(683, 458)
        Me.Controls.Add(Me.speichern)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.reset)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.kontrasttext)
        Me.Controls.Add(Me.kontrast)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.methode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dither)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.trash)
        Me.Controls.Add(Me.schwellwert)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "schwarz_weiss"
        Me.Text = "Bild in Schwarz-Weiß Grafik wandeln"
        CType(Me.schwellwert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dither, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.kontrast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents schwellwert As System.Windows.Forms.TrackBar
    Friend WithEvents trash As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dither As System.Windows.Forms.TrackBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents methode As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents kontrast As System.Windows.Forms.TrackBar
    Friend WithEvents kontrasttext As System.Windows.Forms.TextBox
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents reset As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents vorschau As System.Windows.Forms.PictureBox
    Friend WithEvents schwell_timer As System.Windows.Forms.Timer
    Friend WithEvents dither_timer As System.Windows.Forms.Timer
    Friend WithEvents kontrast_timer As System.Windows.Forms.Timer
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents speichern As System.Windows.Forms.Button
End Class
