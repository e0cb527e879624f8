<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class registrierung
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt die Methode Dispose, um die Komponentenliste zu bereinigen.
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.ABBRUCH = New System.Windows.Forms.Button
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 31)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Schlüssel eintragen:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(28, 109)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(138, 40)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Registrieren"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ABBRUCH
        '
        Me.ABBRUCH.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ABBRUCH.Location = New System.Drawing.Point(214, 112)
        Me.ABBRUCH.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ABBRUCH.Name = "ABBRUCH"
        Me.ABBRUCH.Size = New System.Drawing.Size(146, 35)
        Me.ABBRUCH.TabIndex = 3
        Me.ABBRUCH.Text = "ABBRUCH"
        Me.ABBRUCH.UseVisualStyleBackColor = True
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.Location = New System.Drawing.Point(28, 64)
        Me.MaskedTextBox1.Mask = "000000->L-000000->L-000000->L-000000->L-000000"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(365, 26)
        Me.MaskedTextBox1.TabIndex = 4
        '
        'registrierung
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ABBRUCH
        Me.ClientSize = New System.Drawing.Size(428, 169)
        Me.ControlBox = False
        Me.Controls.Add(Me.MaskedTextBox1)
        Me.Controls.Add(Me.ABBRUCH)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "registrierung"
        Me.Text = "Registrierung für Cydanor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ABBRUCH As System.Windows.Forms.Button
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox
End Class
