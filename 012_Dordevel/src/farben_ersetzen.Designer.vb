<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class farben_ersetzen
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(farben_ersetzen))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ok = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.wahlfarbe = New System.Windows.Forms.Label()
        Me.ersatzfarbe = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.reset = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pipett = New System.Windows.Forms.CheckBox()
        Me.transparenz = New System.Windows.Forms.CheckBox()
        Me.invers = New System.Windows.Forms.CheckBox()
        Me.fortschritt = New System.Windows.Forms.ProgressBar()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(6, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(569, 403)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(27, 21)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(243, 225)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Wählen Sie hier mit der Pipette die Farbe aus," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "die Sie ersetzen wollen. Wenn die Maus keine Pipettenfo" & _
                "rm hat," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "drücken Sie vorher auf den Resetknopf.")
        '
        'TrackBar1
        '
        Me.TrackBar1.AutoSize = False
        Me.TrackBar1.LargeChange = 20
        Me.TrackBar1.Location = New System.Drawing.Point(6, 416)
        Me.TrackBar1.Maximum = 255
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(568, 29)
        Me.TrackBar1.TabIndex = 1
        Me.TrackBar1.TickFrequency = 5
        Me.ToolTip1.SetToolTip(Me.TrackBar1, "Klicken Sie mit der Maus auf den Schieber, um die Bearbeitung zu starten.")
        Me.TrackBar1.Value = 100
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 459)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Farbe, die zu ersetzen ist:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(173, 459)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Farbe, mit der zu ersetzen ist:"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(428, 488)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(96, 26)
        Me.ok.TabIndex = 4
        Me.ok.Text = "Übernehmen"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(428, 520)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(96, 21)
        Me.abbruch.TabIndex = 5
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'wahlfarbe
        '
        Me.wahlfarbe.BackColor = System.Drawing.Color.SandyBrown
        Me.wahlfarbe.Location = New System.Drawing.Point(43, 478)
        Me.wahlfarbe.Name = "wahlfarbe"
        Me.wahlfarbe.Size = New System.Drawing.Size(80, 48)
        Me.wahlfarbe.TabIndex = 6
        Me.wahlfarbe.Text = "wähle" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "mit der Maus" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "im Bild"
        Me.wahlfarbe.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.wahlfarbe, "Die Farbe, die ersetzt werden soll.")
        '
        'ersatzfarbe
        '
        Me.ersatzfarbe.BackColor = System.Drawing.SystemColors.Window
        Me.ersatzfarbe.Location = New System.Drawing.Point(173, 478)
        Me.ersatzfarbe.Name = "ersatzfarbe"
        Me.ersatzfarbe.Size = New System.Drawing.Size(80, 48)
        Me.ersatzfarbe.TabIndex = 7
        Me.ersatzfarbe.Text = "klick" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "zum Ändern"
        Me.ersatzfarbe.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.ersatzfarbe, "Die Farbe, mit der ersetzt werden soll.")
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(356, 466)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(45, 20)
        Me.TextBox1.TabIndex = 8
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.TextBox1, "Der Bereich um die zu ersetzende Farbe.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(341, 450)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Ersatzbereich"
        '
        'reset
        '
        Me.reset.Location = New System.Drawing.Point(427, 455)
        Me.reset.Name = "reset"
        Me.reset.Size = New System.Drawing.Size(96, 23)
        Me.reset.TabIndex = 10
        Me.reset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.reset, "Läd das alte Bild neu.")
        Me.reset.UseVisualStyleBackColor = True
        '
        'pipett
        '
        Me.pipett.AutoSize = True
        Me.pipett.Location = New System.Drawing.Point(259, 497)
        Me.pipett.Name = "pipett"
        Me.pipett.Size = New System.Drawing.Size(94, 17)
        Me.pipett.TabIndex = 11
        Me.pipett.Text = "Im Bild wählen"
        Me.pipett.UseVisualStyleBackColor = True
        '
        'transparenz
        '
        Me.transparenz.AutoSize = True
        Me.transparenz.Location = New System.Drawing.Point(176, 529)
        Me.transparenz.Name = "transparenz"
        Me.transparenz.Size = New System.Drawing.Size(156, 17)
        Me.transparenz.TabIndex = 12
        Me.transparenz.Text = "Transparente Farbe wählen"
        Me.transparenz.UseVisualStyleBackColor = True
        '
        'invers
        '
        Me.invers.AutoSize = True
        Me.invers.Location = New System.Drawing.Point(27, 552)
        Me.invers.Name = "invers"
        Me.invers.Size = New System.Drawing.Size(333, 17)
        Me.invers.TabIndex = 13
        Me.invers.Text = "Alle Farben ersetzen, die nicht der gewählten Farbe entsprechen."
        Me.invers.UseVisualStyleBackColor = True
        '
        'fortschritt
        '
        Me.fortschritt.Location = New System.Drawing.Point(356, 552)
        Me.fortschritt.Name = "fortschritt"
        Me.fortschritt.Size = New System.Drawing.Size(219, 17)
        Me.fortschritt.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.fortschritt.TabIndex = 14
        '
        'farben_ersetzen
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(581, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.fortschritt)
        Me.Controls.Add(Me.invers)
        Me.Controls.Add(Me.transparenz)
        Me.Controls.Add(Me.pipett)
        Me.Controls.Add(Me.reset)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ersatzfarbe)
        Me.Controls.Add(Me.wahlfarbe)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "farben_ersetzen"
        Me.Text = "farben_ersetzen"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents wahlfarbe As System.Windows.Forms.Label
    Friend WithEvents ersatzfarbe As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents reset As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pipett As System.Windows.Forms.CheckBox
    Friend WithEvents transparenz As System.Windows.Forms.CheckBox
    Friend WithEvents invers As System.Windows.Forms.CheckBox
    Friend WithEvents fortschritt As System.Windows.Forms.ProgressBar
End Class
