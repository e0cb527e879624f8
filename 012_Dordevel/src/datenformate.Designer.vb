<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class datenformate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(datenformate))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.bit4 = New System.Windows.Forms.Button
        Me.bit8 = New System.Windows.Forms.Button
        Me.bit16 = New System.Windows.Forms.Button
        Me.bit24 = New System.Windows.Forms.Button
        Me.bit32 = New System.Windows.Forms.Button
        Me.ok = New System.Windows.Forms.Button
        Me.abbruch = New System.Windows.Forms.Button
        Me.vorschau = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.vorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.vorschau)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(187, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(486, 476)
        Me.Panel1.TabIndex = 0
        '
        'bit4
        '
        Me.bit4.Location = New System.Drawing.Point(37, 67)
        Me.bit4.Name = "bit4"
        Me.bit4.Size = New System.Drawing.Size(94, 22)
        Me.bit4.TabIndex = 1
        Me.bit4.Text = "4 Bit Graustufen"
        Me.bit4.UseVisualStyleBackColor = True
        '
        'bit8
        '
        Me.bit8.Location = New System.Drawing.Point(37, 104)
        Me.bit8.Name = "bit8"
        Me.bit8.Size = New System.Drawing.Size(94, 22)
        Me.bit8.TabIndex = 2
        Me.bit8.Text = "8 Bit Graustufen"
        Me.bit8.UseVisualStyleBackColor = True
        '
        'bit16
        '
        Me.bit16.Location = New System.Drawing.Point(37, 141)
        Me.bit16.Name = "bit16"
        Me.bit16.Size = New System.Drawing.Size(94, 22)
        Me.bit16.TabIndex = 3
        Me.bit16.Text = "16 Bit Farbe"
        Me.bit16.UseVisualStyleBackColor = True
        '
        'bit24
        '
        Me.bit24.Location = New System.Drawing.Point(37, 178)
        Me.bit24.Name = "bit24"
        Me.bit24.Size = New System.Drawing.Size(94, 22)
        Me.bit24.TabIndex = 4
        Me.bit24.Text = "24 Bit Farbe"
        Me.bit24.UseVisualStyleBackColor = True
        '
        'bit32
        '
        Me.bit32.Location = New System.Drawing.Point(37, 218)
        Me.bit32.Name = "bit32"
        Me.bit32.Size = New System.Drawing.Size(94, 22)
        Me.bit32.TabIndex = 5
        Me.bit32.Text = "32 Bit Farbe"
        Me.bit32.UseVisualStyleBackColor = True
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(37, 340)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(94, 22)
        Me.ok.TabIndex = 6
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.Location = New System.Drawing.Point(37, 381)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(94, 22)
        Me.abbruch.TabIndex = 7
        Me.abbruch.Text = "ABBRUCH"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'vorschau
        '
        Me.vorschau.Location = New System.Drawing.Point(0, 0)
        Me.vorschau.Name = "vorschau"
        Me.vorschau.Size = New System.Drawing.Size(256, 380)
        Me.vorschau.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.vorschau.TabIndex = 0
        Me.vorschau.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 267)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 52)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Um Schwarz-weiß Bilder" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " zu erzeugen, benutzen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sie bitte den Menüp" & _
            "unkt" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """Schwarz-weiß Bild""!"
        '
        'datenformate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(673, 476)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.bit32)
        Me.Controls.Add(Me.bit24)
        Me.Controls.Add(Me.bit16)
        Me.Controls.Add(Me.bit8)
        Me.Controls.Add(Me.bit4)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "datenformate"
        Me.Text = "Datenformat ändern"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.vorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents vorschau As System.Windows.Forms.PictureBox
    Friend WithEvents bit4 As System.Windows.Forms.Button
    Friend WithEvents bit8 As System.Windows.Forms.Button
    Friend WithEvents bit16 As System.Windows.Forms.Button
    Friend WithEvents bit24 As System.Windows.Forms.Button
    Friend WithEvents bit32 As System.Windows.Forms.Button
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
