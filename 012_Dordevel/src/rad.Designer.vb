Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rad))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radius = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dicke = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nabenradius = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nabeninnenradius = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.speichenzahl = New System.Windows.Forms.TextBox()
        Me.speichendicke_aussen = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.speichendicke_innen = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.drehwinkel = New System.Windows.Forms.TextBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.radfarbe = New System.Windows.Forms.Label()
        Me.transparent = New System.Windows.Forms.CheckBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.einheit = New System.Windows.Forms.ComboBox()
        Me.reifen = New System.Windows.Forms.CheckBox()
        Me.unterteilung = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(41, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Radradius:"
        '
        'radius
        '
        Me.radius.Location = New System.Drawing.Point(105, 13)
        Me.radius.Name = "radius"
        Me.radius.Size = New System.Drawing.Size(63, 20)
        Me.radius.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Raddicke:"
        '
        'dicke
        '
        Me.dicke.Location = New System.Drawing.Point(105, 38)
        Me.dicke.Name = "dicke"
        Me.dicke.Size = New System.Drawing.Size(63, 20)
        Me.dicke.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Nabenradius:"
        '
        'nabenradius
        '
        Me.nabenradius.Location = New System.Drawing.Point(105, 64)
        Me.nabenradius.Name = "nabenradius"
        Me.nabenradius.Size = New System.Drawing.Size(63, 20)
        Me.nabenradius.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Nabeninnenradius:"
        '
        'nabeninnenradius
        '
        Me.nabeninnenradius.Location = New System.Drawing.Point(105, 90)
        Me.nabeninnenradius.Name = "nabeninnenradius"
        Me.nabeninnenradius.Size = New System.Drawing.Size(63, 20)
        Me.nabeninnenradius.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(237, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Speichenzahl:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(192, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(118, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Speichendicke aussen:"
        '
        'speichenzahl
        '
        Me.speichenzahl.Location = New System.Drawing.Point(317, 13)
        Me.speichenzahl.Name = "speichenzahl"
        Me.speichenzahl.Size = New System.Drawing.Size(65, 20)
        Me.speichenzahl.TabIndex = 4
        '
        'speichendicke_aussen
        '
        Me.speichendicke_aussen.Location = New System.Drawing.Point(317, 38)
        Me.speichendicke_aussen.Name = "speichendicke_aussen"
        Me.speichendicke_aussen.Size = New System.Drawing.Size(65, 20)
        Me.speichendicke_aussen.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(200, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Speichendicke innen:"
        '
        'speichendicke_innen
        '
        Me.speichendicke_innen.Location = New System.Drawing.Point(317, 64)
        Me.speichendicke_innen.Name = "speichendicke_innen"
        Me.speichendicke_innen.Size = New System.Drawing.Size(66, 20)
        Me.speichendicke_innen.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(247, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Drehwinkel:"
        '
        'drehwinkel
        '
        Me.drehwinkel.Location = New System.Drawing.Point(317, 90)
        Me.drehwinkel.Name = "drehwinkel"
        Me.drehwinkel.Size = New System.Drawing.Size(66, 20)
        Me.drehwinkel.TabIndex = 7
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(105, 169)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(73, 26)
        Me.ok.TabIndex = 15
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(203, 168)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(79, 28)
        Me.abbruch.TabIndex = 16
        Me.abbruch.Text = "ABBRUCH"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'radfarbe
        '
        Me.radfarbe.AutoSize = True
        Me.radfarbe.BackColor = System.Drawing.SystemColors.HighlightText
        Me.radfarbe.Location = New System.Drawing.Point(155, 142)
        Me.radfarbe.Name = "radfarbe"
        Me.radfarbe.Size = New System.Drawing.Size(77, 13)
        Me.radfarbe.TabIndex = 17
        Me.radfarbe.Text = "Radinnenfarbe"
        '
        'transparent
        '
        Me.transparent.AutoSize = True
        Me.transparent.Location = New System.Drawing.Point(43, 141)
        Me.transparent.Name = "transparent"
        Me.transparent.Size = New System.Drawing.Size(83, 17)
        Me.transparent.TabIndex = 18
        Me.transparent.Text = "Transparent"
        Me.transparent.UseVisualStyleBackColor = True
        '
        'einheit
        '
        Me.einheit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.einheit.FormattingEnabled = True
        Me.einheit.Items.AddRange(New Object() {"Pixel", "cm", "inch"})
        Me.einheit.Location = New System.Drawing.Point(284, 142)
        Me.einheit.Name = "einheit"
        Me.einheit.Size = New System.Drawing.Size(77, 21)
        Me.einheit.TabIndex = 19
        '
        'reifen
        '
        Me.reifen.AutoSize = True
        Me.reifen.Location = New System.Drawing.Point(256, 116)
        Me.reifen.Name = "reifen"
        Me.reifen.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.reifen.Size = New System.Drawing.Size(127, 17)
        Me.reifen.TabIndex = 20
        Me.reifen.Text = "Radbelag hinzufügen"
        Me.reifen.UseVisualStyleBackColor = True
        '
        'unterteilung
        '
        Me.unterteilung.AutoSize = True
        Me.unterteilung.Location = New System.Drawing.Point(12, 116)
        Me.unterteilung.Name = "unterteilung"
        Me.unterteilung.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.unterteilung.Size = New System.Drawing.Size(156, 17)
        Me.unterteilung.TabIndex = 21
        Me.unterteilung.Text = "Radunterteilung hinzufügen"
        Me.unterteilung.UseVisualStyleBackColor = True
        '
        'rad
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(390, 208)
        Me.Controls.Add(Me.unterteilung)
        Me.Controls.Add(Me.reifen)
        Me.Controls.Add(Me.einheit)
        Me.Controls.Add(Me.transparent)
        Me.Controls.Add(Me.radfarbe)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.drehwinkel)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.speichendicke_innen)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.speichendicke_aussen)
        Me.Controls.Add(Me.speichenzahl)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nabeninnenradius)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nabenradius)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dicke)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.radius)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "rad"
        Me.Text = "Maße des Rades eingeben"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radius As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dicke As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nabenradius As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nabeninnenradius As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents speichenzahl As System.Windows.Forms.TextBox
    Friend WithEvents speichendicke_aussen As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents speichendicke_innen As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents drehwinkel As System.Windows.Forms.TextBox
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents radfarbe As System.Windows.Forms.Label
    Friend WithEvents transparent As System.Windows.Forms.CheckBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents einheit As System.Windows.Forms.ComboBox
    Friend WithEvents reifen As System.Windows.Forms.CheckBox
    Friend WithEvents unterteilung As System.Windows.Forms.CheckBox

End Class
