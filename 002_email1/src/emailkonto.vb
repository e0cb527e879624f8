' Stores the SMTP account settings in the registry and loads them back into the form. On load, the
' form fills its fields from the registry and sorts the server list, which can then fill in the
' server, port and SSL choice. OK validates the fields, writes them, copies them into the shared
' variables creduid, credpass, absender, smtpserver, portnummer and schluessel, and closes. The
' SSL choice is mirrored into schluessel as soon as it changes.
Imports Microsoft.Win32
''' <summary>
''' Dialog for the SMTP account. Settings live under HKCU\Software\CYDANOR\smtp, and only a
''' successful OK writes them and enables Form1.mailer.
''' </summary>
Public Class emailkonto

    Private Sub ABBRUCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles abbruch.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Stays False until Load has rebuilt the list, so selection events fired while the list is
    ''' refilled cannot overwrite the fields just read from the registry.
    ''' </summary>
    Dim fertig As Boolean
    Private Sub emailkonto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim reg As Microsoft.Win32.RegistryKey
        ' If the key is missing, nothing is read and the fields keep their designer defaults.
        reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\CYDANOR\smtp", True)
        If Not (reg Is Nothing) Then
            email.Text = reg.GetValue("email")
            server.Text = reg.GetValue("server")
            usid.Text = reg.GetValue("UID")
            ' The stored value goes through passwort_entschlüsseln, the counterpart of
            ' passwort_verschlüsseln used when saving.
            pass.Text = passwort_entschlüsseln(reg.GetValue("passw"))
            port.Text = reg.GetValue("port")
            ' An empty or missing port falls back to 25.
            If port.Text = "" Then port.Text = "25"
            schluessel = reg.GetValue("sl")
            ' Setting the index also raises ssl_SelectedIndexChanged, which writes the same value
            ' back to schluessel.
            ssl.SelectedIndex = schluessel
            reg.Close()
        End If
        'Listview alphabetisch ordnen
        Dim listarray(ListView1.Items.Count - 1) As String
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            With ListView1.Items(i)
                listarray(i) = (.Text & ";" & .SubItems(1).Text & ";" & .SubItems(2).Text)
                If .SubItems.Count > 3 Then listarray(i) &= ";" & .SubItems(3).Text
            End With
        Next
        Array.Sort(listarray)
        ListView1.Items.Clear()
        For i = 0 To listarray.Length - 1
            With ListView1.Items
                Dim tmp() As String
                ' Splitting restores the columns, and the optional fourth one is kept only when it
                ' was present.
                tmp = listarray(i).Split(";")
                Dim zeile As ListViewItem = .Add(tmp(0))
                zeile.SubItems.Add(tmp(1))
                zeile.SubItems.Add(tmp(2))
                If tmp.Length > 3 Then zeile.SubItems.Add(tmp(3))
            End With
        Next
        fertig = True
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        If fertig = False Then Exit Sub
        If ListView1.SelectedItems.Count > 0 Then
            With ListView1.SelectedItems(0)
                server.Text = .SubItems(1).Text
                port.Text = .SubItems(2).Text
                ' Only a fourth column reading exactly "SSL" selects index 1; rows with three
                ' columns select 0. The address, user ID and password fields are left unchanged.
                If .SubItems.Count > 3 AndAlso .SubItems(3).Text = "SSL" Then ssl.SelectedIndex = 1 _
                Else ssl.SelectedIndex = 0
            End With
        End If
    End Sub

    Private Sub ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ok.Click
        ' Any non-empty string compares greater than "". The fields are checked in order (server,
        ' user ID, password, address, address format), and only the first failing one is reported.
        If server.Text > "" Then
            If usid.Text > "" Then
                If pass.Text > "" Then
                    If email.Text > "" Then
                        If allgemeines.IsValidEmail(email.Text.Trim) Then
                            Dim reg As Microsoft.Win32.RegistryKey
                            reg = Registry.CurrentUser.CreateSubKey("Software\CYDANOR\smtp", Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
                            reg.SetValue("email", email.Text.Trim)
                            reg.SetValue("server", server.Text)
                            reg.SetValue("UID", usid.Text)
                            reg.SetValue("passw", passwort_verschlüsseln(pass.Text))
                            If port.Text = "" Then port.Text = "25"
                            reg.SetValue("port", port.Text.Trim)
                            schluessel = ssl.SelectedIndex
                            reg.SetValue("sl", schluessel)
                            MsgBox("Sie haben Ihr E-Mailkonto eingerichtet. Wenn alles stimmt können Sie nun Bilder per Mail verschicken.", MsgBoxStyle.OkOnly, "Erledigt")
                            ' The shared variables are read back from the key just written, so
                            ' they hold the trimmed address and the password after the round trip
                            ' through the two password functions.
                            creduid = reg.GetValue("UID")
                            credpass = passwort_entschlüsseln(reg.GetValue("passw"))
                            absender = reg.GetValue("email")
                            smtpserver = reg.GetValue("server")
                            ' The fallbacks of 25 and 0 only apply if a value is missing from the
                            ' key.
                            If Not (reg.GetValue("port")) Is Nothing Then
                                portnummer = reg.GetValue("port")
                            Else : portnummer = 25
                            End If
                            If Not (reg.GetValue("sl")) Is Nothing Then
                                schluessel = reg.GetValue("sl")
                            Else : schluessel = 0
                            End If
                            reg.Close()
                            ' Sending is enabled only on this path. Cancel closes the form without
                            ' saving.
                            Form1.mailer.Enabled = True
                            Me.Close()
                        Else
                            MsgBox("Diese E-Mailadresse ist nicht gültig! Bitte neu eingeben.", MsgBoxStyle.OkOnly, "Email nicht gültig")
                        End If
                    Else
                        MsgBox("Bitte geben Sie Ihre Emailadresse an!", MsgBoxStyle.OkOnly, "Emailadresse")
                    End If

                Else
                    MsgBox("Bitte geben Sie Ihr E-Mailpasswort ein! Sie finden es in den Emailunterlagen, die Sie von Ihrem Provider bekommen haben.", MsgBoxStyle.OkOnly, "Passwort")
                End If
            Else
                MsgBox("Bitte tragen Sie Ihre UserID ein (meist Ihre E-Mailadresse oder die E-Mailadresse ausser dem @ und allem, was danach folgt.)", MsgBoxStyle.OkOnly, "UserID")
            End If
        Else
            MsgBox("Bitte tragen Sie Ihren SMTP-Server ein! Falls er nicht auf der Serverliste angegeben ist, finden Sie ihn auf der Webseite Ihres Providers.", MsgBoxStyle.OkOnly, "SMTP-Server")
        End If
    End Sub
    Private Sub hilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hilfe.Click
        ' The help file is expected in a help folder under the program's start directory.
        Help.ShowHelp(Me, Application.StartupPath + "\help\email_hilfe.chm")

    End Sub

    Private Sub ssl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ssl.SelectedIndexChanged
        ' Changing the SSL choice updates schluessel at once, before OK saves anything.
        schluessel = ssl.SelectedIndex
    End Sub
End Class
