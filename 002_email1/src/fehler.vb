''' <summary>
''' Lists the addresses that an import of the address book rejected, one per line in TextBox1.
''' </summary>
Public Class fehler
    Inherits Form
    Friend WithEvents TextBox1 As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical, .Dock = DockStyle.Fill}

    Public Sub New()
        Me.Text = "Ungültige Adressen, nicht importiert"
        Me.ClientSize = New Size(360, 240)
        Me.Controls.Add(TextBox1)
    End Sub
End Class
