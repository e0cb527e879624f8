<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class spiegeln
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(spiegeln))
        Me.verkehrt = New System.Windows.Forms.CheckBox
        Me.horizontal = New System.Windows.Forms.RadioButton
        Me.vertikal = New System.Windows.Forms.RadioButton
        Me.ok = New System.Windows.Forms.Button
        Me.abbruch = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'verkehrt
        '
        Me.verkehrt.AutoSize = True
        Me.verkehrt.Location = New System.Drawing.Point(17, 15)
        Me.verkehrt.Name = "verkehrt"
        Me.verkehrt.Size = New System.Drawing.Size(331, 17)
        Me.verkehrt.TabIndex = 0
        Me.verkehrt.Text = "Spiegelung in umgekehrter Reihenfolge in die Ebenen einsetzen."
        Me.verkehrt.UseVisualStyleBackColor = True
        '
        'horizontal
        '
        Me.horizontal.AutoSize = True
        Me.horizontal.Checked = True
        Me.horizontal.Location = New System.Drawing.Point(51, 38)
        Me.horizontal.Name = "horizontal"
        Me.horizontal.Size = New System.Drawing.Size(114, 17)
        Me.horizontal.TabIndex = 2
        Me.horizontal.TabStop = True
        Me.horizontal.Text = "Horizontal spiegeln"
        Me.horizontal.UseVisualStyleBackColor = True
        '
        'vertikal
        '
        Me.vertikal.AutoSize = True
        Me.vertikal.Location = New System.Drawing.Point(171, 38)
        Me.vertikal.Name = "vertikal"
        Me.vertikal.Size = New System.Drawing.Size(102, 17)
        Me.vertikal.TabIndex = 3
        Me.vertikal.Text = "Vertikal spiegeln"
        Me.vertikal.UseVisualStyleBackColor = True
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(82, 101)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(83, 33)
        Me.ok.TabIndex = 4
        Me.ok.Text = "Spiegeln"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abbruch.Location = New System.Drawing.Point(222, 101)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(83, 32)
        Me.abbruch.TabIndex = 5
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(89, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(227, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Die Spiegelung erfolgt in einem neuen Fenster."
        '
        'spiegeln
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(356, 145)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.vertikal)
        Me.Controls.Add(Me.horizontal)
        Me.Controls.Add(Me.verkehrt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "spiegeln"
        Me.Text = "Ausschnitt auf allen Ebenen für sich spiegeln"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents verkehrt As System.Windows.Forms.CheckBox
    Friend WithEvents horizontal As System.Windows.Forms.RadioButton
    Friend WithEvents vertikal As System.Windows.Forms.RadioButton
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
