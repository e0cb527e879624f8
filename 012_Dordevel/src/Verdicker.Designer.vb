<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Verdicker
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
        Me.dicke = New System.Windows.Forms.NumericUpDown()
        Me.ok = New System.Windows.Forms.Button()
        CType(Me.dicke, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Text = "Verdicken um Pixel"
        Me.Label1.Name = "Label1"
        '
        'dicke
        '
        Me.dicke.Location = New System.Drawing.Point(130, 12)
        Me.dicke.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.dicke.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.dicke.Size = New System.Drawing.Size(50, 20)
        Me.dicke.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.dicke.Name = "dicke"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(200, 10)
        Me.ok.Size = New System.Drawing.Size(88, 23)
        Me.ok.Text = "Verdicken"
        Me.ok.Name = "ok"
        '
        'Verdicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 40)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dicke)
        Me.Controls.Add(Me.ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Verdicker"
        Me.Text = "Linien verdicken"
        CType(Me.dicke, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dicke As System.Windows.Forms.NumericUpDown
    Friend WithEvents ok As System.Windows.Forms.Button
End Class
