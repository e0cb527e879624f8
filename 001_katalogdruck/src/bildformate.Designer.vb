<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bildformate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bildformate))
        Me.ok = New System.Windows.Forms.Button
        Me.abbruch = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'ok
        '
        Me.ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ok.Location = New System.Drawing.Point(12, 44)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(108, 22)
        Me.ok.TabIndex = 0
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(133, 44)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(96, 21)
        Me.abbruch.TabIndex = 1
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Jpeg "".jpg""", "Tiff "".tif""", "Gif "".gif""", "PNG "".png""", "Windows Bitmap "".bmp"""})
        Me.ComboBox1.Location = New System.Drawing.Point(68, 7)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(111, 21)
        Me.ComboBox1.TabIndex = 2
        '
        'bildformate
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(243, 68)
        Me.ControlBox = False
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "bildformate"
        Me.Text = "Bildformat angeben"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
End Class
