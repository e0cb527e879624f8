<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class stern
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
        Me.ok = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.aussen = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.aussen_y = New System.Windows.Forms.TextBox()
        Me.aussen_x = New System.Windows.Forms.TextBox()
        Me.innen = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.innen_y = New System.Windows.Forms.TextBox()
        Me.innen_x = New System.Windows.Forms.TextBox()
        Me.einheiten = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.zacken = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.startwinkel = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.innenfarbe = New System.Windows.Forms.Label()
        Me.transparent = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.innen_farbe = New System.Windows.Forms.Label()
        Me.ganzer_stern = New System.Windows.Forms.Label()
        Me.aussen.SuspendLayout()
        Me.innen.SuspendLayout()
        Me.SuspendLayout()
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(56, 178)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(97, 29)
        Me.ok.TabIndex = 0
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(170, 178)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(88, 29)
        Me.abbruch.TabIndex = 1
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'aussen
        '
        Me.aussen.Controls.Add(Me.Label2)
        Me.aussen.Controls.Add(Me.Label1)
        Me.aussen.Controls.Add(Me.aussen_y)
        Me.aussen.Controls.Add(Me.aussen_x)
        Me.aussen.Location = New System.Drawing.Point(23, 17)
        Me.aussen.Name = "aussen"
        Me.aussen.Size = New System.Drawing.Size(150, 105)
        Me.aussen.TabIndex = 25
        Me.aussen.TabStop = False
        Me.aussen.Text = "Äusserer Radius"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(94, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Höhe"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(96, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Breite"
        '
        'aussen_y
        '
        Me.aussen_y.Location = New System.Drawing.Point(11, 58)
        Me.aussen_y.Name = "aussen_y"
        Me.aussen_y.Size = New System.Drawing.Size(68, 20)
        Me.aussen_y.TabIndex = 1
        Me.aussen_y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'aussen_x
        '
        Me.aussen_x.Location = New System.Drawing.Point(11, 21)
        Me.aussen_x.Name = "aussen_x"
        Me.aussen_x.Size = New System.Drawing.Size(68, 20)
        Me.aussen_x.TabIndex = 0
        Me.aussen_x.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'innen
        '
        Me.innen.Controls.Add(Me.Label4)
        Me.innen.Controls.Add(Me.Label3)
        Me.innen.Controls.Add(Me.innen_y)
        Me.innen.Controls.Add(Me.innen_x)
        Me.innen.Location = New System.Drawing.Point(287, 17)
        Me.innen.Name = "innen"
        Me.innen.Size = New System.Drawing.Size(141, 105)
        Me.innen.TabIndex = 26
        Me.innen.TabStop = False
        Me.innen.Text = "Innerer Radius"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(85, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Höhe"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(88, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Breite"
        '
        'innen_y
        '
        Me.innen_y.Location = New System.Drawing.Point(6, 58)
        Me.innen_y.Name = "innen_y"
        Me.innen_y.Size = New System.Drawing.Size(68, 20)
        Me.innen_y.TabIndex = 3
        Me.innen_y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'innen_x
        '
        Me.innen_x.Location = New System.Drawing.Point(6, 19)
        Me.innen_x.Name = "innen_x"
        Me.innen_x.Size = New System.Drawing.Size(68, 20)
        Me.innen_x.TabIndex = 2
        Me.innen_x.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'einheiten
        '
        Me.einheiten.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.einheiten.FormattingEnabled = True
        Me.einheiten.Items.AddRange(New Object() {"PIXEL", "CM", "INCH"})
        Me.einheiten.Location = New System.Drawing.Point(196, 35)
        Me.einheiten.Name = "einheiten"
        Me.einheiten.Size = New System.Drawing.Size(62, 21)
        Me.einheiten.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(202, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Einheiten"
        '
        'zacken
        '
        Me.zacken.Location = New System.Drawing.Point(23, 141)
        Me.zacken.Name = "zacken"
        Me.zacken.Size = New System.Drawing.Size(53, 20)
        Me.zacken.TabIndex = 4
        Me.zacken.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(82, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Anzahl Zacken"
        '
        'startwinkel
        '
        Me.startwinkel.Location = New System.Drawing.Point(167, 141)
        Me.startwinkel.Name = "startwinkel"
        Me.startwinkel.Size = New System.Drawing.Size(57, 20)
        Me.startwinkel.TabIndex = 5
        Me.startwinkel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(230, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Startwinkel"
        '
        'innenfarbe
        '
        Me.innenfarbe.BackColor = System.Drawing.SystemColors.HighlightText
        Me.innenfarbe.Location = New System.Drawing.Point(305, 141)
        Me.innenfarbe.Name = "innenfarbe"
        Me.innenfarbe.Size = New System.Drawing.Size(39, 20)
        Me.innenfarbe.TabIndex = 32
        '
        'transparent
        '
        Me.transparent.AutoSize = True
        Me.transparent.Location = New System.Drawing.Point(350, 135)
        Me.transparent.Name = "transparent"
        Me.transparent.Size = New System.Drawing.Size(64, 26)
        Me.transparent.TabIndex = 33
        Me.transparent.Text = "Innenfarbe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "bei Parallele"
        '
        'innen_farbe
        '
        Me.innen_farbe.BackColor = System.Drawing.SystemColors.HighlightText
        Me.innen_farbe.Location = New System.Drawing.Point(303, 186)
        Me.innen_farbe.Name = "innen_farbe"
        Me.innen_farbe.Size = New System.Drawing.Size(41, 17)
        Me.innen_farbe.TabIndex = 34
        '
        'ganzer_stern
        '
        Me.ganzer_stern.AutoSize = True
        Me.ganzer_stern.Location = New System.Drawing.Point(351, 181)
        Me.ganzer_stern.Name = "ganzer_stern"
        Me.ganzer_stern.Size = New System.Drawing.Size(95, 26)
        Me.ganzer_stern.TabIndex = 35
        Me.ganzer_stern.Text = "Innenfarbe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des ganzen Sterns"
        '
        'stern
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(458, 219)
        Me.ControlBox = False
        Me.Controls.Add(Me.ganzer_stern)
        Me.Controls.Add(Me.innen_farbe)
        Me.Controls.Add(Me.transparent)
        Me.Controls.Add(Me.innenfarbe)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.startwinkel)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.zacken)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.einheiten)
        Me.Controls.Add(Me.innen)
        Me.Controls.Add(Me.aussen)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "stern"
        Me.Text = "Stern erzeugen"
        Me.aussen.ResumeLayout(False)
        Me.aussen.PerformLayout()
        Me.innen.ResumeLayout(False)
        Me.innen.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents aussen As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents aussen_y As System.Windows.Forms.TextBox
    Friend WithEvents aussen_x As System.Windows.Forms.TextBox
    Friend WithEvents innen As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents innen_y As System.Windows.Forms.TextBox
    Friend WithEvents innen_x As System.Windows.Forms.TextBox
    Friend WithEvents einheiten As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents zacken As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents startwinkel As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents innenfarbe As System.Windows.Forms.Label
    Friend WithEvents transparent As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents innen_farbe As System.Windows.Forms.Label
    Friend WithEvents ganzer_stern As System.Windows.Forms.Label
End Class
