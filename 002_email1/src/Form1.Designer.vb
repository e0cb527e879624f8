<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.konto = New System.Windows.Forms.Button()
        Me.mailer = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.suchwort = New System.Windows.Forms.TextBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.schliessen = New System.Windows.Forms.Button()
        Me.adressen = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.löschen = New System.Windows.Forms.Button()
        Me.an = New System.Windows.Forms.TextBox()
        Me.cctext = New System.Windows.Forms.TextBox()
        Me.bcctext = New System.Windows.Forms.TextBox()
        Me.adresse = New System.Windows.Forms.Button()
        Me.cc = New System.Windows.Forms.Button()
        Me.bcc = New System.Windows.Forms.Button()
        Me.betreff = New System.Windows.Forms.TextBox()
        Me.nachricht = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.anhängen = New System.Windows.Forms.Button()
        Me.bild = New System.Windows.Forms.PictureBox()
        Me.lupe = New System.Windows.Forms.Button()
        Me.hilfe = New System.Windows.Forms.Button()
        Me.kopie = New System.Windows.Forms.CheckBox()
        Me.gleichschließen = New System.Windows.Forms.CheckBox()
        CType(Me.bild, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'konto
        '
        Me.konto.Location = New System.Drawing.Point(8, 10)
        Me.konto.Name = "konto"
        Me.konto.Size = New System.Drawing.Size(134, 23)
        Me.konto.TabIndex = 0
        Me.konto.Text = "Emailkonto einrichten"
        Me.konto.UseVisualStyleBackColor = True
        '
        'mailer
        '
        Me.mailer.Enabled = False
        Me.mailer.Location = New System.Drawing.Point(557, 600)
        Me.mailer.Name = "mailer"
        Me.mailer.Size = New System.Drawing.Size(132, 39)
        Me.mailer.TabIndex = 1
        Me.mailer.Text = "Bild per Email" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "verschicken"
        Me.mailer.UseVisualStyleBackColor = True
        '
        'suchwort
        '
        Me.suchwort.Location = New System.Drawing.Point(150, 12)
        Me.suchwort.Name = "suchwort"
        Me.suchwort.Size = New System.Drawing.Size(126, 20)
        Me.suchwort.TabIndex = 2
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.Location = New System.Drawing.Point(12, 42)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(288, 507)
        Me.ListView1.TabIndex = 4
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Namen"
        Me.ColumnHeader1.Width = 111
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "E-Mail"
        Me.ColumnHeader2.Width = 171
        '
        'ListView2
        '
        Me.ListView2.CheckBoxes = True
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView2.Location = New System.Drawing.Point(258, 500)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(151, 139)
        Me.ListView2.TabIndex = 5
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        Me.ListView2.Visible = False
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Name"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "E-Mail"
        '
        'schliessen
        '
        Me.schliessen.Location = New System.Drawing.Point(415, 600)
        Me.schliessen.Name = "schliessen"
        Me.schliessen.Size = New System.Drawing.Size(116, 39)
        Me.schliessen.TabIndex = 6
        Me.schliessen.Text = "Formular schliessen"
        Me.schliessen.UseVisualStyleBackColor = True
        '
        'adressen
        '
        Me.adressen.Location = New System.Drawing.Point(339, 6)
        Me.adressen.Name = "adressen"
        Me.adressen.Size = New System.Drawing.Size(144, 29)
        Me.adressen.TabIndex = 7
        Me.adressen.Text = "E-Mailadressen importieren"
        Me.adressen.UseVisualStyleBackColor = True
        '
        'löschen
        '
        Me.löschen.Enabled = False
        Me.löschen.Location = New System.Drawing.Point(12, 562)
        Me.löschen.Name = "löschen"
        Me.löschen.Size = New System.Drawing.Size(270, 27)
        Me.löschen.TabIndex = 8
        Me.löschen.Text = "Ausgewählte Adressen löschen"
        Me.löschen.UseVisualStyleBackColor = True
        '
        'an
        '
        Me.an.HideSelection = False
        Me.an.Location = New System.Drawing.Point(382, 52)
        Me.an.Name = "an"
        Me.an.Size = New System.Drawing.Size(335, 20)
        Me.an.TabIndex = 9
        '
        'cctext
        '
        Me.cctext.HideSelection = False
        Me.cctext.Location = New System.Drawing.Point(382, 90)
        Me.cctext.Name = "cctext"
        Me.cctext.Size = New System.Drawing.Size(335, 20)
        Me.cctext.TabIndex = 10
        '
        'bcctext
        '
        Me.bcctext.HideSelection = False
        Me.bcctext.Location = New System.Drawing.Point(382, 126)
        Me.bcctext.Name = "bcctext"
        Me.bcctext.Size = New System.Drawing.Size(335, 20)
        Me.bcctext.TabIndex = 11
        '
        'adresse
        '
        Me.adresse.Enabled = False
        Me.adresse.Location = New System.Drawing.Point(329, 52)
        Me.adresse.Name = "adresse"
        Me.adresse.Size = New System.Drawing.Size(47, 20)
        Me.adresse.TabIndex = 12
        Me.adresse.Text = "An:"
        Me.adresse.UseVisualStyleBackColor = True
        '
        'cc
        '
        Me.cc.Enabled = False
        Me.cc.Location = New System.Drawing.Point(330, 90)
        Me.cc.Name = "cc"
        Me.cc.Size = New System.Drawing.Size(46, 19)
        Me.cc.TabIndex = 13
        Me.cc.Text = "CC:"
        Me.cc.UseVisualStyleBackColor = True
        '
        'bcc
        '
        Me.bcc.Enabled = False
        Me.bcc.Location = New System.Drawing.Point(329, 125)
        Me.bcc.Name = "bcc"
        Me.bcc.Size = New System.Drawing.Size(47, 20)
        Me.bcc.TabIndex = 14
        Me.bcc.Text = "BCC:"
        Me.bcc.UseVisualStyleBackColor = True
        '
        'betreff
        '
        Me.betreff.HideSelection = False
        Me.betreff.Location = New System.Drawing.Point(382, 152)
        Me.betreff.Name = "betreff"
        Me.betreff.Size = New System.Drawing.Size(335, 20)
        Me.betreff.TabIndex = 16
        '
        'nachricht
        '
        Me.nachricht.Location = New System.Drawing.Point(382, 203)
        Me.nachricht.Multiline = True
        Me.nachricht.Name = "nachricht"
        Me.nachricht.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.nachricht.Size = New System.Drawing.Size(333, 117)
        Me.nachricht.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(326, 155)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Betreff:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(309, 203)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Nachricht:"
        '
        'anhängen
        '
        Me.anhängen.Enabled = False
        Me.anhängen.Image = My.Resources.Resources.an_gespiegelt
        Me.anhängen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.anhängen.Location = New System.Drawing.Point(489, 3)
        Me.anhängen.Name = "anhängen"
        Me.anhängen.Size = New System.Drawing.Size(133, 43)
        Me.anhängen.TabIndex = 20
        Me.anhängen.Text = "An Adressenliste" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "anhängen"
        Me.anhängen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.anhängen.UseVisualStyleBackColor = True
        '
        'bild
        '
        Me.bild.Location = New System.Drawing.Point(315, 353)
        Me.bild.Name = "bild"
        Me.bild.Size = New System.Drawing.Size(400, 218)
        Me.bild.TabIndex = 15
        Me.bild.TabStop = False
        '
        'lupe
        '
        Me.lupe.Enabled = False
        Me.lupe.Image = My.Resources.Resources.lupe
        Me.lupe.Location = New System.Drawing.Point(282, 6)
        Me.lupe.Name = "lupe"
        Me.lupe.Size = New System.Drawing.Size(42, 30)
        Me.lupe.TabIndex = 3
        Me.lupe.UseVisualStyleBackColor = True
        '
        'hilfe
        '
        Me.hilfe.Image = My.Resources.Resources.hilfe
        Me.hilfe.Location = New System.Drawing.Point(652, 5)
        Me.hilfe.Name = "hilfe"
        Me.hilfe.Size = New System.Drawing.Size(37, 33)
        Me.hilfe.TabIndex = 21
        Me.hilfe.UseVisualStyleBackColor = True
        '
        'kopie
        '
        Me.kopie.AutoSize = True
        Me.kopie.Location = New System.Drawing.Point(329, 180)
        Me.kopie.Name = "kopie"
        Me.kopie.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.kopie.Size = New System.Drawing.Size(116, 17)
        Me.kopie.TabIndex = 22
        Me.kopie.Text = "Kopie an Absender"
        Me.kopie.UseVisualStyleBackColor = True
        '
        'gleichschließen
        '
        Me.gleichschließen.AutoSize = True
        Me.gleichschließen.Checked = True
        Me.gleichschließen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.gleichschließen.Location = New System.Drawing.Point(444, 577)
        Me.gleichschließen.Name = "gleichschließen"
        Me.gleichschließen.Size = New System.Drawing.Size(190, 17)
        Me.gleichschließen.TabIndex = 23
        Me.gleichschließen.Text = "Programm nach Versand schließen"
        Me.gleichschließen.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(723, 642)
        Me.ControlBox = False
        Me.Controls.Add(Me.gleichschließen)
        Me.Controls.Add(Me.kopie)
        Me.Controls.Add(Me.hilfe)
        Me.Controls.Add(Me.anhängen)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nachricht)
        Me.Controls.Add(Me.betreff)
        Me.Controls.Add(Me.bild)
        Me.Controls.Add(Me.bcc)
        Me.Controls.Add(Me.cc)
        Me.Controls.Add(Me.adresse)
        Me.Controls.Add(Me.bcctext)
        Me.Controls.Add(Me.cctext)
        Me.Controls.Add(Me.an)
        Me.Controls.Add(Me.löschen)
        Me.Controls.Add(Me.adressen)
        Me.Controls.Add(Me.schliessen)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.lupe)
        Me.Controls.Add(Me.suchwort)
        Me.Controls.Add(Me.mailer)
        Me.Controls.Add(Me.konto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Mailformular"
        CType(Me.bild, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents konto As System.Windows.Forms.Button
    Friend WithEvents mailer As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents suchwort As System.Windows.Forms.TextBox
    Friend WithEvents lupe As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents schliessen As System.Windows.Forms.Button
    Friend WithEvents adressen As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents löschen As System.Windows.Forms.Button
    Friend WithEvents an As System.Windows.Forms.TextBox
    Friend WithEvents cctext As System.Windows.Forms.TextBox
    Friend WithEvents bcctext As System.Windows.Forms.TextBox
    Friend WithEvents adresse As System.Windows.Forms.Button
    Friend WithEvents cc As System.Windows.Forms.Button
    Friend WithEvents bcc As System.Windows.Forms.Button
    Friend WithEvents bild As System.Windows.Forms.PictureBox
    Friend WithEvents betreff As System.Windows.Forms.TextBox
    Friend WithEvents nachricht As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents anhängen As System.Windows.Forms.Button
    Friend WithEvents hilfe As System.Windows.Forms.Button
    Friend WithEvents kopie As System.Windows.Forms.CheckBox
    Friend WithEvents gleichschließen As System.Windows.Forms.CheckBox

End Class
