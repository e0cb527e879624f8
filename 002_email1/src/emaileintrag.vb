''' <summary>
''' Dialog for one entry of the address book: the address in email and the name in namen. OK and
''' Abbruch end ShowDialog with OK or Cancel.
''' </summary>
Public Class emaileintrag
    Inherits Form
    Friend WithEvents email As New TextBox With {.Location = New Point(70, 12), .Size = New Size(250, 20)}
    Friend WithEvents namen As New TextBox With {.Location = New Point(70, 40), .Size = New Size(250, 20)}
    Friend WithEvents ok As New Button With {.Text = "OK", .Location = New Point(164, 72), .DialogResult = DialogResult.OK}
    Friend WithEvents abbruch As New Button With {.Text = "Abbruch", .Location = New Point(245, 72), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.Text = "Adresse in die Liste aufnehmen"
        Me.ClientSize = New Size(332, 106)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.AcceptButton = ok
        Me.CancelButton = abbruch
        Me.Controls.AddRange(New Control() {New Label With {.Text = "E-Mail:", .Location = New Point(10, 15), .AutoSize = True}, email,
                             New Label With {.Text = "Name:", .Location = New Point(10, 43), .AutoSize = True}, namen, ok, abbruch})
    End Sub
End Class
