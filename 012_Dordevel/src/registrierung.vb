' Takes a serial number and checks it with checke_registrierung. If it passes, it is stored under
' a current-user registry subkey and the shared register and registriert state and the main window
' are updated.
Imports Microsoft.Win32
Public Class registrierung
#Region "Registrierung"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim key As RegistryKey
        ' AndAlso keeps checke_registrierung from being called on an empty field.
        If MaskedTextBox1.Text > "" AndAlso checke_registrierung(MaskedTextBox1.Text) Then
            key = Registry.CurrentUser.CreateSubKey("Software\CYDANOR", RegistryKeyPermissionCheck.ReadWriteSubTree)
            key.SetValue("seriennummer", MaskedTextBox1.Text)
            Hauptfenster.RegistrierungToolStripMenuItem.Enabled = False
            register = MaskedTextBox1.Text
            registriert = True
            MsgBox("Vielen Dank für die Registrierung von Cydanor 2!", , "Registrierung")
            Hauptfenster.Text = "Cydanor 2"
        Else
            MsgBox("Cydanor 2 konnte nicht registriert werden, es liegt ein ungültiger Schlüssel vor!", , "Registrierung")
        End If
        ' The dialog closes on success and failure alike.
        Me.Close()
    End Sub

#End Region

    Private Sub ABBRUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ABBRUCH.Click
        Me.Close()
    End Sub
End Class
