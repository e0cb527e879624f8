<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Musterwahl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Musterwahl))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Knopfbilder = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Ausführen = New System.Windows.Forms.Button
        Me.Vordergrund = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.Hintergrund = New System.Windows.Forms.Button
        Me.Abbruch = New System.Windows.Forms.Button
        Me.Vordergrund_t = New System.Windows.Forms.TrackBar
        Me.Hintergrund_t = New System.Windows.Forms.TrackBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Vordergrund_t, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Hintergrund_t, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 10
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 78.0!))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(28, 118)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(600, 300)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Knopfbilder
        '
        Me.Knopfbilder.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.Knopfbilder.ImageSize = New System.Drawing.Size(16, 16)
        Me.Knopfbilder.TransparentColor = System.Drawing.Color.Transparent
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(31, 23)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(433, 78)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Ausführen
        '
        Me.Ausführen.Location = New System.Drawing.Point(500, 40)
        Me.Ausführen.Name = "Ausführen"
        Me.Ausführen.Size = New System.Drawing.Size(127, 47)
        Me.Ausführen.TabIndex = 2
        Me.Ausführen.Text = "Ausführen"
        Me.Ausführen.UseVisualStyleBackColor = True
        '
        'Vordergrund
        '
        Me.Vordergrund.BackColor = System.Drawing.Color.Black
        Me.Vordergrund.ForeColor = System.Drawing.Color.White
        Me.Vordergrund.Location = New System.Drawing.Point(61, 439)
        Me.Vordergrund.Name = "Vordergrund"
        Me.Vordergrund.Size = New System.Drawing.Size(164, 31)
        Me.Vordergrund.TabIndex = 3
        Me.Vordergrund.Text = "Vordergrundfarbe"
        Me.Vordergrund.UseVisualStyleBackColor = False
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        '
        'Hintergrund
        '
        Me.Hintergrund.BackColor = System.Drawing.Color.White
        Me.Hintergrund.Location = New System.Drawing.Point(247, 439)
        Me.Hintergrund.Name = "Hintergrund"
        Me.Hintergrund.Size = New System.Drawing.Size(148, 30)
        Me.Hintergrund.TabIndex = 4
        Me.Hintergrund.Text = "Hintergrundfarbe"
        Me.Hintergrund.UseVisualStyleBackColor = False
        '
        'Abbruch
        '
        Me.Abbruch.Location = New System.Drawing.Point(421, 439)
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.Size = New System.Drawing.Size(152, 31)
        Me.Abbruch.TabIndex = 5
        Me.Abbruch.Text = "Abbruch"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'Vordergrund_t
        '
        Me.Vordergrund_t.AutoSize = False
        Me.Vordergrund_t.Location = New System.Drawing.Point(9, 530)
        Me.Vordergrund_t.Margin = New System.Windows.Forms.Padding(0)
        Me.Vordergrund_t.Maximum = 255
        Me.Vordergrund_t.Name = "Vordergrund_t"
        Me.Vordergrund_t.Size = New System.Drawing.Size(201, 40)
        Me.Vordergrund_t.TabIndex = 6
        '
        'Hintergrund_t
        '
        Me.Hintergrund_t.AutoSize = False
        Me.Hintergrund_t.Location = New System.Drawing.Point(247, 530)
        Me.Hintergrund_t.Margin = New System.Windows.Forms.Padding(0)
        Me.Hintergrund_t.Maximum = 255
        Me.Hintergrund_t.Name = "Hintergrund_t"
        Me.Hintergrund_t.Size = New System.Drawing.Size(201, 40)
        Me.Hintergrund_t.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 499)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Transparenz Vordergr."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(243, 499)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(163, 20)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Transparenz Hintergr."
        '
        'Musterwahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(658, 579)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Hintergrund_t)
        Me.Controls.Add(Me.Vordergrund_t)
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.Hintergrund)
        Me.Controls.Add(Me.Vordergrund)
        Me.Controls.Add(Me.Ausführen)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Musterwahl"
        Me.Text = "Musterwahl"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Vordergrund_t, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Hintergrund_t, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Knopfbilder As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Ausführen As System.Windows.Forms.Button
    Friend WithEvents Vordergrund As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Hintergrund As System.Windows.Forms.Button
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents Vordergrund_t As System.Windows.Forms.TrackBar
    Friend WithEvents Hintergrund_t As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
