<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class namenseingabe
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.eingabe = New System.Windows.Forms.TextBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.startbox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-2, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(307, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bitte geben Sie einen Namen für das Bild ein. (Ohne Extension!)"
        '
        'eingabe
        '
        Me.eingabe.Location = New System.Drawing.Point(34, 34)
        Me.eingabe.MaxLength = 32
        Me.eingabe.Name = "eingabe"
        Me.eingabe.Size = New System.Drawing.Size(226, 20)
        Me.eingabe.TabIndex = 1
        '
        'OK
        '
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(52, 101)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(79, 29)
        Me.OK.TabIndex = 2
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(154, 103)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(80, 26)
        Me.abbruch.TabIndex = 3
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(246, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Geben Sie hier einen Start für die Numerierung ein:"
        '
        'startbox
        '
        Me.startbox.Location = New System.Drawing.Point(112, 73)
        Me.startbox.Name = "startbox"
        Me.startbox.Size = New System.Drawing.Size(65, 20)
        Me.startbox.TabIndex = 5
        Me.startbox.Text = "0"
        Me.startbox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'namenseingabe
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(304, 142)
        Me.ControlBox = False
        Me.Controls.Add(Me.startbox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.eingabe)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "namenseingabe"
        Me.Text = "namenseingabe"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents eingabe As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents startbox As System.Windows.Forms.TextBox
End Class
