<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class emailkonto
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
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"1&1 Hosting", "smtp.1und1.de", "25"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"aikQ Mail", "aikq.de", "25", "SSL"}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Alice DSL", "smtp.alice.de", "25"}, -1)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"all-inkl.com", "smtp.Ihre Domein.xyz", "25"}, -1)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"AOL", "smtp.de.aol.com", "587"}, -1)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"AOL(aim.com u. aol.de)", "smtp.aim.com", "587"}, -1)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Arcor", "mail.arcor.de", "25"}, -1)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"bluewin.ch(bluemail.ch)", "smtpauth.bluewin.ch", "587"}, -1)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Chello (Österreich, Wien)", "mgate.chello.at", "25"}, -1)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Deinprovider.de", "Ihre Domai.xyz", "25"}, -1)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"directBox", "smtp.directbox.com", "25"}, -1)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"domainFactory", "smtp.Ihre Domain.xyz", "25"}, -1)
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Domaiunion", "smtp.Ihre Domain.xyz", "25"}, -1)
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"freenetMail", "mx.freenet.de", "587"}, -1)
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"GMX (nur mit Promail und Topmail verfügbar)", "mail.gmx.net", "25"}, -1)
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"goneo", "smtp.goneo.de", "25"}, -1)
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Google Mail", "smtp.googlemail.com", "587"}, -1)
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Host Europe", "mailout.Ihre Domain.xyz", "25"}, -1)
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Hotmail", "smtp.live.com", "587", "SSL"}, -1)
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Kabel Deutschland", "smtp.kabelmail.de", "25"}, -1)
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Kielnet", "smtp.kielnet.net", "25"}, -1)
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Kontent", "smtp.kontent.com", "25"}, -1)
        Dim ListViewItem23 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"MobileMe", "smtp.me.com", "25"}, -1)
        Dim ListViewItem24 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Net-Build", "mail01.net-server.de", "587"}, -1)
        Dim ListViewItem25 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"NetCologne", "smtp.netcologne.de", "587", "SSL"}, -1)
        Dim ListViewItem26 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"O2Online", "mail.o2online.de", "25"}, -1)
        Dim ListViewItem27 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"one.com", "send.one.com", "25"}, -1)
        Dim ListViewItem28 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"prosite.de", "smtp.Ihre Domain.xyz", "25"}, -1)
        Dim ListViewItem29 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Smart-Mail", "smtp.smart-mail.de", "25"}, -1)
        Dim ListViewItem30 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Strato", "smtp.strato.de", "25"}, -1)
        Dim ListViewItem31 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"T-Online", "securesmtp.t-online.de", "587", "SSL"}, -1)
        Dim ListViewItem32 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"UD Media", "mail.Ihre Domain.xyz", "587"}, -1)
        Dim ListViewItem33 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Unitymedia", "mail.unitybox.de", "25"}, -1)
        Dim ListViewItem34 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Vodafone DSL E-Mail", "smtp.uc.vodafone.de", "25"}, -1)
        Dim ListViewItem35 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Vodafone MobileMail", "smtp.email.vodafone.de", "25"}, -1)
        Dim ListViewItem36 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"WEB.de Free Mail", "smtp.web.de", "25"}, -1)
        Dim ListViewItem37 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"WebGo24", "Ihre Domain.xyz", "25"}, -1)
        Dim ListViewItem38 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Webhostone", "Ihre Domain.xyz", "25"}, -1)
        Dim ListViewItem39 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Webspace4All", "Ihre Domain.xyz", "25"}, -1)
        Dim ListViewItem40 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"Yahoo! Mail (Deutschland)", "smtp.mail.yahoo.de", "25"}, -1)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.email = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.server = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.usid = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pass = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.port = New System.Windows.Forms.TextBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.abbruch = New System.Windows.Forms.Button()
        Me.hilfe = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ssl = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "E-Mail:"
        '
        'email
        '
        Me.email.Location = New System.Drawing.Point(141, 6)
        Me.email.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.email.Name = "email"
        Me.email.Size = New System.Drawing.Size(445, 26)
        Me.email.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 75)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "SMTP-Server:"
        '
        'server
        '
        Me.server.Location = New System.Drawing.Point(142, 75)
        Me.server.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.server.Name = "server"
        Me.server.Size = New System.Drawing.Size(444, 26)
        Me.server.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 145)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Benutzername:"
        '
        'usid
        '
        Me.usid.Location = New System.Drawing.Point(142, 140)
        Me.usid.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.usid.Name = "usid"
        Me.usid.Size = New System.Drawing.Size(444, 26)
        Me.usid.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 212)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(127, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "E-Mail-Passwort:"
        '
        'pass
        '
        Me.pass.Location = New System.Drawing.Point(142, 208)
        Me.pass.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pass.Name = "pass"
        Me.pass.Size = New System.Drawing.Size(218, 26)
        Me.pass.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(96, 294)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Port:"
        '
        'port
        '
        Me.port.Location = New System.Drawing.Point(176, 289)
        Me.port.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.port.Name = "port"
        Me.port.Size = New System.Drawing.Size(48, 26)
        Me.port.TabIndex = 9
        Me.port.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(14, 494)
        Me.ok.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(138, 37)
        Me.ok.TabIndex = 10
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = True
        '
        'abbruch
        '
        Me.abbruch.Location = New System.Drawing.Point(182, 494)
        Me.abbruch.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.abbruch.Name = "abbruch"
        Me.abbruch.Size = New System.Drawing.Size(128, 35)
        Me.abbruch.TabIndex = 11
        Me.abbruch.Text = "ABBRUCH"
        Me.abbruch.UseVisualStyleBackColor = True
        '
        'hilfe
        '
        Me.hilfe.Image = My.Resources.Resources.hilfe
        Me.hilfe.Location = New System.Drawing.Point(687, 8)
        Me.hilfe.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.hilfe.Name = "hilfe"
        Me.hilfe.Size = New System.Drawing.Size(60, 45)
        Me.hilfe.TabIndex = 12
        Me.hilfe.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListView1.HideSelection = False
        Me.ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem15, ListViewItem16, ListViewItem17, ListViewItem18, ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22, ListViewItem23, ListViewItem24, ListViewItem25, ListViewItem26, ListViewItem27, ListViewItem28, ListViewItem29, ListViewItem30, ListViewItem31, ListViewItem32, ListViewItem33, ListViewItem34, ListViewItem35, ListViewItem36, ListViewItem37, ListViewItem38, ListViewItem39, ListViewItem40})
        Me.ListView1.Location = New System.Drawing.Point(422, 198)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(332, 329)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 13
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Provider"
        Me.ColumnHeader1.Width = 114
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "SMTP-Server"
        Me.ColumnHeader2.Width = 101
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Port"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Übermittlung"
        '
        'ssl
        '
        Me.ssl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ssl.FormattingEnabled = True
        Me.ssl.Items.AddRange(New Object() {"Keine", "SSL"})
        Me.ssl.Location = New System.Drawing.Point(148, 354)
        Me.ssl.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ssl.Name = "ssl"
        Me.ssl.Size = New System.Drawing.Size(74, 28)
        Me.ssl.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(2, 358)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(127, 20)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Verschüsselung:"
        '
        'emailkonto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 555)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ssl)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.hilfe)
        Me.Controls.Add(Me.abbruch)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.port)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.pass)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.usid)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.server)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.email)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "emailkonto"
        Me.Text = "Email Konto einrichten"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents email As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents server As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents usid As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents port As System.Windows.Forms.TextBox
    Friend WithEvents ok As System.Windows.Forms.Button
    Friend WithEvents abbruch As System.Windows.Forms.Button
    Friend WithEvents hilfe As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ssl As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
