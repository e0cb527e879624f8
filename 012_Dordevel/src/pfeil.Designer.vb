<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pfeil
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pfeil))
        Me.pfeillaenge = New System.Windows.Forms.TextBox()
        Me.pfeilspitzenlaenge = New System.Windows.Forms.TextBox()
        Me.pfeilschaftbreite = New System.Windows.Forms.TextBox()
        Me.pfeilbreite = New System.Windows.Forms.TextBox()
        Me.einheiten = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ok = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.pfeilwinkel = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.füllfarbe = New System.Windows.Forms.CheckBox()
        Me.parallelfarbe = New System.Windows.Forms.CheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Rand = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        CType(Me.Rand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pfeillaenge
        '
        Me.pfeillaenge.Location = New System.Drawing.Point(32, 51)
        Me.pfeillaenge.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pfeillaenge.Name = "pfeillaenge"
        Me.pfeillaenge.Size = New System.Drawing.Size(82, 26)
        Me.pfeillaenge.TabIndex = 0
        '
        'pfeilspitzenlaenge
        '
        Me.pfeilspitzenlaenge.Location = New System.Drawing.Point(32, 114)
        Me.pfeilspitzenlaenge.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pfeilspitzenlaenge.Name = "pfeilspitzenlaenge"
        Me.pfeilspitzenlaenge.Size = New System.Drawing.Size(82, 26)
        Me.pfeilspitzenlaenge.TabIndex = 1
        '
        'pfeilschaftbreite
        '
        Me.pfeilschaftbreite.Location = New System.Drawing.Point(32, 177)
        Me.pfeilschaftbreite.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pfeilschaftbreite.Name = "pfeilschaftbreite"
        Me.pfeilschaftbreite.Size = New System.Drawing.Size(82, 26)
        Me.pfeilschaftbreite.TabIndex = 2
        '
        'pfeilbreite
        '
        Me.pfeilbreite.Location = New System.Drawing.Point(32, 243)
        Me.pfeilbreite.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pfeilbreite.Name = "pfeilbreite"
        Me.pfeilbreite.Size = New System.Drawing.Size(82, 26)
        Me.pfeilbreite.TabIndex = 3
        '
        'einheiten
        '
        Me.einheiten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.einheiten.FormattingEnabled = True
        Me.einheiten.Items.AddRange(New Object() {"Pixel", "mm", "Inch"})
        Me.einheiten.Location = New System.Drawing.Point(232, 80)
        Me.einheiten.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.einheiten.Name = "einheiten"
        Me.einheiten.Size = New System.Drawing.Size(116, 28)
        Me.einheiten.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(255, 55)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 20)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Einheiten"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(224, 266)
        Me.ok.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(126, 35)
        Me.ok.TabIndex = 10
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(224, 311)
        Me.abbruch.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(126, 35)
        Me.abbruch.TabIndex = 11
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'pfeilwinkel
        '
        Me.pfeilwinkel.Location = New System.Drawing.Point(33, 311)
        Me.pfeilwinkel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pfeilwinkel.Name = "pfeilwinkel"
        Me.pfeilwinkel.Size = New System.Drawing.Size(79, 26)
        Me.pfeilwinkel.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Image = Global.Dordevel.My.Resources.Resources.winkel1
        Me.Label6.Location = New System.Drawing.Point(138, 300)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 49)
        Me.Label6.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.Image = Global.Dordevel.My.Resources.Resources.pfeilbreite
        Me.Label4.Location = New System.Drawing.Point(138, 232)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 49)
        Me.Label4.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Image = Global.Dordevel.My.Resources.Resources.pfeilschaftbreite1
        Me.Label3.Location = New System.Drawing.Point(138, 168)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 49)
        Me.Label3.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Image = Global.Dordevel.My.Resources.Resources.pfeilhoehe1
        Me.Label2.Location = New System.Drawing.Point(138, 103)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 49)
        Me.Label2.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Image = Global.Dordevel.My.Resources.Resources.pfeilhoehe
        Me.Label1.Location = New System.Drawing.Point(138, 42)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 49)
        Me.Label1.TabIndex = 4
        '
        'füllfarbe
        '
        Me.füllfarbe.AutoSize = True
        Me.füllfarbe.BackColor = System.Drawing.Color.Transparent
        Me.füllfarbe.Location = New System.Drawing.Point(232, 146)
        Me.füllfarbe.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.füllfarbe.Name = "füllfarbe"
        Me.füllfarbe.Size = New System.Drawing.Size(97, 24)
        Me.füllfarbe.TabIndex = 14
        Me.füllfarbe.Text = "Füllfarbe"
        Me.füllfarbe.UseVisualStyleBackColor = False
        '
        'parallelfarbe
        '
        Me.parallelfarbe.AutoSize = True
        Me.parallelfarbe.BackColor = System.Drawing.Color.Transparent
        Me.parallelfarbe.Location = New System.Drawing.Point(232, 182)
        Me.parallelfarbe.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.parallelfarbe.Name = "parallelfarbe"
        Me.parallelfarbe.Size = New System.Drawing.Size(111, 24)
        Me.parallelfarbe.TabIndex = 15
        Me.parallelfarbe.Text = "Randfarbe"
        Me.parallelfarbe.UseVisualStyleBackColor = False
        '
        'Rand
        '
        Me.Rand.Location = New System.Drawing.Point(231, 215)
        Me.Rand.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Rand.Name = "Rand"
        Me.Rand.Size = New System.Drawing.Size(54, 26)
        Me.Rand.TabIndex = 16
        Me.Rand.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(291, 217)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 20)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Randdicke"
        '
        'pfeil
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(400, 371)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Rand)
        Me.Controls.Add(Me.parallelfarbe)
        Me.Controls.Add(Me.füllfarbe)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.pfeilwinkel)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.einheiten)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pfeilbreite)
        Me.Controls.Add(Me.pfeilschaftbreite)
        Me.Controls.Add(Me.pfeilspitzenlaenge)
        Me.Controls.Add(Me.pfeillaenge)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.Name = "pfeil"
        Me.Text = "Pfeilmaße angeben"
        Me.TopMost = True
        CType(Me.Rand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pfeillaenge As System.Windows.Forms.TextBox
    Friend WithEvents pfeilspitzenlaenge As System.Windows.Forms.TextBox
    Friend WithEvents pfeilschaftbreite As System.Windows.Forms.TextBox
    Friend WithEvents pfeilbreite As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents einheiten As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents pfeilwinkel As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents füllfarbe As System.Windows.Forms.CheckBox
    Friend WithEvents parallelfarbe As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Rand As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
