<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zoomer_layout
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(zoomer_layout))
        Me.schliessen = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.angabe = New System.Windows.Forms.TextBox()
        Me.zoombalken = New System.Windows.Forms.TrackBar()
        Me.reset = New System.Windows.Forms.Button()
        CType(Me.zoombalken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'schliessen
        '
        Me.schliessen.Location = New System.Drawing.Point(79, 92)
        Me.schliessen.Name = "schliessen"
        Me.schliessen.Size = New System.Drawing.Size(83, 22)
        Me.schliessen.TabIndex = 21
        Me.schliessen.Text = "schließen"
        Me.schliessen.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(342, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "300"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(232, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "200"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(122, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "100"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(194, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "%"
        '
        'angabe
        '
        Me.angabe.Location = New System.Drawing.Point(154, 16)
        Me.angabe.Name = "angabe"
        Me.angabe.Size = New System.Drawing.Size(37, 20)
        Me.angabe.TabIndex = 15
        Me.angabe.Text = "100"
        '
        'zoombalken
        '
        Me.zoombalken.AutoSize = False
        Me.zoombalken.Location = New System.Drawing.Point(12, 52)
        Me.zoombalken.Maximum = 3000
        Me.zoombalken.Name = "zoombalken"
        Me.zoombalken.Size = New System.Drawing.Size(353, 21)
        Me.zoombalken.TabIndex = 11
        Me.zoombalken.TickFrequency = 100
        Me.zoombalken.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.zoombalken.Value = 1000
        '
        'reset
        '
        Me.reset.Location = New System.Drawing.Point(197, 91)
        Me.reset.Name = "reset"
        Me.reset.Size = New System.Drawing.Size(85, 23)
        Me.reset.TabIndex = 22
        Me.reset.Text = "Reset"
        Me.reset.UseVisualStyleBackColor = True
        '
        'zoomer_layout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(373, 129)
        Me.Controls.Add(Me.reset)
        Me.Controls.Add(Me.schliessen)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.angabe)
        Me.Controls.Add(Me.zoombalken)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "zoomer_layout"
        Me.Text = "zoomer_layout"
        CType(Me.zoombalken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents schliessen As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents angabe As System.Windows.Forms.TextBox
    Friend WithEvents zoombalken As System.Windows.Forms.TrackBar
    Friend WithEvents reset As System.Windows.Forms.Button
End Class
