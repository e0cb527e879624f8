<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class zahleingabe
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(zahleingabe))
        Me.überschrift = New System.Windows.Forms.Label
        Me.wert = New System.Windows.Forms.TextBox
        Me.ok = New System.Windows.Forms.Button
        Me.abbruch = New System.Windows.Forms.Button
        Me.einheit = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'überschrift
        '
        Me.überschrift.AutoSize = True
        Me.überschrift.Location = New System.Drawing.Point(1, 9)
        Me.überschrift.Name = "überschrift"
        Me.überschrift.Size = New System.Drawing.Size(39, 26)
        Me.überschrift.TabIndex = 0
        Me.überschrift.Text = "Label1" & Global.Microsoft.VisualBasic.Chr(13) & Global.Microsoft.VisualBasic.Chr(10) & "label1"
        '
        'wert
        '
        Me.wert.Location = New System.Drawing.Point(92, 54)
        Me.wert.Name = "wert"
        Me.wert.Size = New System.Drawing.Size(106, 20)
        Me.wert.TabIndex = 1
        '
        'ok
        '
        Me.ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ok.Location = New System.Drawing.Point(63, 84)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(74, 23)
        Me.ok.TabIndex = 3
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.abbruch.Location = New System.Drawing.Point(153, 85)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(63, 22)
        Me.abbruch.TabIndex = 4
        Me.abbruch.Text = "Abbruch"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'einheit
        '
        Me.einheit.Location = New System.Drawing.Point(204, 44)
        Me.einheit.Name = "einheit"
        Me.einheit.Size = New System.Drawing.Size(41, 38)
        Me.einheit.TabIndex = 2
        Me.einheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'zahleingabe
        '
        Me.AcceptButton = Me.ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abbruch
        Me.ClientSize = New System.Drawing.Size(285, 112)
        Me.ControlBox = False
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.einheit)
        Me.Controls.Add(Me.wert)
        Me.Controls.Add(Me.überschrift)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "zahleingabe"
        Me.Text = "zahleingabe"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents überschrift As System.Windows.Forms.Label
    Friend WithEvents wert As System.Windows.Forms.TextBox
    Friend WithEvents einheit As System.Windows.Forms.Label
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
