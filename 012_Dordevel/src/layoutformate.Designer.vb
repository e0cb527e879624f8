<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class layoutformate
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
        Me.cydanorgepackt = New System.Windows.Forms.CheckBox()
        Me.jepeg = New System.Windows.Forms.CheckBox()
        Me.tiff = New System.Windows.Forms.CheckBox()
        Me.gif = New System.Windows.Forms.CheckBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cydanorgepackt
        '
        Me.cydanorgepackt.AutoSize = True
        Me.cydanorgepackt.Location = New System.Drawing.Point(15, 12)
        Me.cydanorgepackt.Text = "Cydanor gepackt (ppv)"
        Me.cydanorgepackt.Checked = True
        Me.cydanorgepackt.Name = "cydanorgepackt"
        '
        'jepeg
        '
        Me.jepeg.AutoSize = True
        Me.jepeg.Location = New System.Drawing.Point(15, 35)
        Me.jepeg.Text = "JPEG"
        Me.jepeg.Name = "jepeg"
        '
        'tiff
        '
        Me.tiff.AutoSize = True
        Me.tiff.Location = New System.Drawing.Point(15, 58)
        Me.tiff.Text = "TIFF"
        Me.tiff.Name = "tiff"
        '
        'gif
        '
        Me.gif.AutoSize = True
        Me.gif.Location = New System.Drawing.Point(15, 81)
        Me.gif.Text = "GIF"
        Me.gif.Name = "gif"
        '
        'ok
        '
        Me.ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ok.Location = New System.Drawing.Point(15, 112)
        Me.ok.Size = New System.Drawing.Size(75, 23)
        Me.ok.Text = "OK"
        Me.ok.Name = "ok"
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(120, 112)
        Me.abbruch.Size = New System.Drawing.Size(75, 23)
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.Name = "abbruch"
        '
        'layoutformate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(220, 150)
        Me.AcceptButton = Me.ok
        Me.CancelButton = Me.abbruch
        Me.Controls.Add(Me.cydanorgepackt)
        Me.Controls.Add(Me.jepeg)
        Me.Controls.Add(Me.tiff)
        Me.Controls.Add(Me.gif)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.abbruch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "layoutformate"
        Me.Text = "Format für den E-Mail-Versand"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cydanorgepackt As System.Windows.Forms.CheckBox
    Friend WithEvents jepeg As System.Windows.Forms.CheckBox
    Friend WithEvents tiff As System.Windows.Forms.CheckBox
    Friend WithEvents gif As System.Windows.Forms.CheckBox
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
End Class
