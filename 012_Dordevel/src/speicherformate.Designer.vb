<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class speicherformate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(speicherformate))
        Me.bmp = New System.Windows.Forms.RadioButton()
        Me.pcz = New System.Windows.Forms.RadioButton()
        Me.ppz = New System.Windows.Forms.RadioButton()
        Me.jpg = New System.Windows.Forms.RadioButton()
        Me.png = New System.Windows.Forms.RadioButton()
        Me.tiff = New System.Windows.Forms.RadioButton()
        Me.gif = New System.Windows.Forms.RadioButton()
        Me.OK = New System.Windows.Forms.Button()
        Me.ABBRUCH = New System.Windows.Forms.Button()
        Me.jng = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'bmp
        '
        Me.bmp.AutoSize = True
        Me.bmp.Location = New System.Drawing.Point(36, 73)
        Me.bmp.Name = "bmp"
        Me.bmp.Size = New System.Drawing.Size(133, 17)
        Me.bmp.TabIndex = 3
        Me.bmp.TabStop = True
        Me.bmp.Text = "Windows Bitmap (bmp)"
        Me.bmp.UseVisualStyleBackColor = True
        '
        'pcz
        '
        Me.pcz.AutoSize = True
        Me.pcz.Location = New System.Drawing.Point(36, 26)
        Me.pcz.Name = "pcz"
        Me.pcz.Size = New System.Drawing.Size(126, 17)
        Me.pcz.TabIndex = 1
        Me.pcz.TabStop = True
        Me.pcz.Text = "Cydanor Format (pcz)"
        Me.pcz.UseVisualStyleBackColor = True
        '
        'ppz
        '
        Me.ppz.AutoSize = True
        Me.ppz.Location = New System.Drawing.Point(36, 50)
        Me.ppz.Name = "ppz"
        Me.ppz.Size = New System.Drawing.Size(175, 17)
        Me.ppz.TabIndex = 2
        Me.ppz.TabStop = True
        Me.ppz.Text = "Gepacktes Cydanorformat (ppz)"
        Me.ppz.UseVisualStyleBackColor = True
        '
        'jpg
        '
        Me.jpg.AutoSize = True
        Me.jpg.Location = New System.Drawing.Point(36, 97)
        Me.jpg.Name = "jpg"
        Me.jpg.Size = New System.Drawing.Size(75, 17)
        Me.jpg.TabIndex = 4
        Me.jpg.TabStop = True
        Me.jpg.Text = "JPEG (jpg)"
        Me.jpg.UseVisualStyleBackColor = True
        '
        'png
        '
        Me.png.AutoSize = True
        Me.png.Location = New System.Drawing.Point(36, 120)
        Me.png.Name = "png"
        Me.png.Size = New System.Drawing.Size(75, 17)
        Me.png.TabIndex = 5
        Me.png.TabStop = True
        Me.png.Text = "PNG (png)"
        Me.png.UseVisualStyleBackColor = True
        '
        'tiff
        '
        Me.tiff.AutoSize = True
        Me.tiff.Location = New System.Drawing.Point(36, 144)
        Me.tiff.Name = "tiff"
        Me.tiff.Size = New System.Drawing.Size(64, 17)
        Me.tiff.TabIndex = 6
        Me.tiff.TabStop = True
        Me.tiff.Text = "TIFF (tif)"
        Me.tiff.UseVisualStyleBackColor = True
        '
        'gif
        '
        Me.gif.AutoSize = True
        Me.gif.Location = New System.Drawing.Point(36, 168)
        Me.gif.Name = "gif"
        Me.gif.Size = New System.Drawing.Size(58, 17)
        Me.gif.TabIndex = 7
        Me.gif.TabStop = True
        Me.gif.Text = "Gif (gif)"
        Me.gif.UseVisualStyleBackColor = True
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(169, 145)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(75, 23)
        Me.OK.TabIndex = 9
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'ABBRUCH
        '
        Me.ABBRUCH.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ABBRUCH.Location = New System.Drawing.Point(169, 175)
        Me.ABBRUCH.Name = "ABBRUCH"
        Me.ABBRUCH.Size = New System.Drawing.Size(75, 23)
        Me.ABBRUCH.TabIndex = 10
        Me.ABBRUCH.Text = "ABBRUCH"
        Me.ABBRUCH.UseVisualStyleBackColor = True
        '
        'jng
        '
        Me.jng.AutoSize = True
        Me.jng.Location = New System.Drawing.Point(36, 191)
        Me.jng.Name = "jng"
        Me.jng.Size = New System.Drawing.Size(69, 17)
        Me.jng.TabIndex = 8
        Me.jng.TabStop = True
        Me.jng.Text = "JNG (jng)"
        Me.jng.UseVisualStyleBackColor = True
        '
        'speicherformate
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ABBRUCH
        Me.ClientSize = New System.Drawing.Size(310, 242)
        Me.Controls.Add(Me.jng)
        Me.Controls.Add(Me.ABBRUCH)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.gif)
        Me.Controls.Add(Me.tiff)
        Me.Controls.Add(Me.png)
        Me.Controls.Add(Me.jpg)
        Me.Controls.Add(Me.ppz)
        Me.Controls.Add(Me.pcz)
        Me.Controls.Add(Me.bmp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "speicherformate"
        Me.Text = "speicherformate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bmp As System.Windows.Forms.RadioButton
    Friend WithEvents pcz As System.Windows.Forms.RadioButton
    Friend WithEvents ppz As System.Windows.Forms.RadioButton
    Friend WithEvents jpg As System.Windows.Forms.RadioButton
    Friend WithEvents png As System.Windows.Forms.RadioButton
    Friend WithEvents tiff As System.Windows.Forms.RadioButton
    Friend WithEvents gif As System.Windows.Forms.RadioButton
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents ABBRUCH As System.Windows.Forms.Button
    Friend WithEvents jng As System.Windows.Forms.RadioButton
End Class
