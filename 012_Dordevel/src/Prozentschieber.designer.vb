<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class prozentschieber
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
        Me.prozentbalken = New System.Windows.Forms.TrackBar
        Me.schließen = New System.Windows.Forms.Button
        Me.null = New System.Windows.Forms.Label
        Me.hundert = New System.Windows.Forms.Label
        Me.angabe = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.prozentbalken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'prozentbalken
        '
        Me.prozentbalken.AutoSize = False
        Me.prozentbalken.Location = New System.Drawing.Point(12, 44)
        Me.prozentbalken.Maximum = 3000
        Me.prozentbalken.Name = "prozentbalken"
        Me.prozentbalken.Size = New System.Drawing.Size(275, 24)
        Me.prozentbalken.TabIndex = 0
        Me.prozentbalken.TickFrequency = 100
        Me.prozentbalken.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.prozentbalken.Value = 1000
        '
        'schließen
        '
        Me.schließen.Location = New System.Drawing.Point(118, 86)
        Me.schließen.Name = "schließen"
        Me.schließen.Size = New System.Drawing.Size(71, 22)
        Me.schließen.TabIndex = 3
        Me.schließen.Text = "Schließen"
        Me.schließen.UseVisualStyleBackColor = True
        '
        'null
        '
        Me.null.AutoSize = True
        Me.null.Location = New System.Drawing.Point(19, 30)
        Me.null.Name = "null"
        Me.null.Size = New System.Drawing.Size(17, 13)
        Me.null.TabIndex = 4
        Me.null.Text = "0°"
        '
        'hundert
        '
        Me.hundert.AutoSize = True
        Me.hundert.Location = New System.Drawing.Point(263, 30)
        Me.hundert.Name = "hundert"
        Me.hundert.Size = New System.Drawing.Size(29, 13)
        Me.hundert.TabIndex = 5
        Me.hundert.Text = "300°"
        '
        'angabe
        '
        Me.angabe.Location = New System.Drawing.Point(126, 1)
        Me.angabe.Name = "angabe"
        Me.angabe.Size = New System.Drawing.Size(51, 20)
        Me.angabe.TabIndex = 6
        Me.angabe.Text = "100"
        Me.angabe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(94, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "100°"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(178, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "200°"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(178, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "%"
        '
        'prozentschieber
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(304, 122)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.angabe)
        Me.Controls.Add(Me.hundert)
        Me.Controls.Add(Me.null)
        Me.Controls.Add(Me.schließen)
        Me.Controls.Add(Me.prozentbalken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "prozentschieber"
        Me.ShowIcon = False
        Me.Text = "Zoomen in Prozent"
        CType(Me.prozentbalken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents prozentbalken As System.Windows.Forms.TrackBar
    Friend WithEvents schließen As System.Windows.Forms.Button
    Friend WithEvents null As System.Windows.Forms.Label
    Friend WithEvents hundert As System.Windows.Forms.Label
    Friend WithEvents angabe As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
