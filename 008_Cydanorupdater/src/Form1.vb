Imports System.IO
Imports System.Net
Imports System.Net.Dns
Imports Microsoft.Win32
''' <summary>
''' Form that runs the whole update as soon as it is first shown. The Shown handler downloads or
''' refreshes the cursors, the help file, each helper program and finally the main program, all
''' inside the folder given on the command line. It logs progress to TextBox1 and then enables
''' Button1 and, when requested, the neustart button. Every download blocks the UI thread, so the
''' form repaints only where Refresh is called explicitly.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Install directory, rebuilt in Form1_Shown from the command-line arguments. Every target path
    ''' below is built as s1 &amp; "\file", so it must hold a folder path without a trailing
    ''' backslash.
    ''' </summary>
    Dim s1 As String = ""
  ''' <summary>
  ''' The updater's own folder, which is where the restart file is looked for. This may differ from
  ''' the install directory held in s1.
  ''' </summary>
  Dim selbst As String = Application.StartupPath
    ''' <summary>
    ''' Created only by verbinde_php and disposed in Form1_FormClosing. It stays Nothing unless the
    ''' main program was installed successfully.
    ''' </summary>
    Dim myWebClient As WebClient
    ''' <summary>
    ''' Host name set by verbinde_php and sent to the server by zaehle_updates.
    ''' </summary>
    Dim namen As String
  Dim namen1 As String
    ''' <summary>
    ''' Scratch state shared by every helper-program block in Form1_Shown. Each block overwrites it
    ''' before use, so no value carries over from one block to the next.
    ''' </summary>
    Dim info5 As FileVersionInfo
    ''' <summary>
    ''' Set to True at the start of each update check. It is cleared only when a newer copy has been
    ''' fully downloaded to .bak, so False means "swap the .bak into place".
    ''' </summary>
    Dim fehl As Boolean
  ''' <summary>
  ''' FileVersion of the local helper executable being checked, compared with the server's version
  ''' text.
  ''' </summary>
  Dim version As String

    ''' <summary>
    ''' Closes the updater without relaunching the program. The pending restart file is deleted
    ''' first so that it is not picked up by a later run.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If IO.File.Exists(selbst & "\neustartbild_oder_neustartlayout.txt") Then
            IO.File.Delete(selbst & "\neustartbild_oder_neustartlayout.txt")
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Releases the WebClient created for the update counter. The Nothing check covers runs where
    ''' verbinde_php was never reached, such as a failed download or a missing argument.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not myWebClient Is Nothing Then
            myWebClient.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Performs the entire update synchronously on the UI thread, in a fixed order: cursors, help
    ''' file, helper programs, then the main executable. A failure in one helper block shows a
    ''' message and moves on to the next. Only the main-program step decides whether the restart
    ''' button appears.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Processes command line arguments.
        Dim args() As String = Environment.GetCommandLineArgs()

        Dim i As Integer
        Dim abst As String
        ' Despite its name, this becomes True only when downloading the main executable failed.
        ' When True, installation of the main program is skipped.
        Dim updaten As Boolean = False
        ' Parsed from the last command-line argument. It decides the final message and whether the
        ' neustart button is shown.
        Dim neustart_ok As Boolean = False

        ' Index 0 of GetCommandLineArgs is the updater's own path, so more than one entry means at
        ' least one real argument was passed.
        If args.Length > 1 Then
            ' Arguments 1 to n-2 are joined with single spaces to rebuild a folder path that was
            ' split at its spaces. Example: {exe, "C:\Program", "Files\Cydanor", "True"} gives s1
            ' = "C:\Program Files\Cydanor" and neustart_ok = True. With only one real argument the
            ' loop does not run and s1 stays empty.
            For i = 1 To args.Length - 2
                If i = 1 Then
                    abst = ""
                Else
                    abst = " "
                End If
                s1 = s1 & abst & args(i)
            Next
            ' CBool accepts "True", "False" or a numeric string. Any other text raises an
            ' exception here, before any update step runs.
            neustart_ok = CBool(args(args.Length - 1))
        Else
            ' Started without arguments, the updater only explains its purpose and closes. Exit
            ' Sub stops the rest of the handler, because Close does not return early.
            MsgBox("Dieses Programm dient nur dem Update von Cydanor 2 und kann alleine nicht verwendet werden.", , "Fehlanwendung")
            Me.Close()
            Exit Sub
        End If
        ' The two cursors are fetched only when both are missing. If just one exists, neither is
        ' downloaded.
        If Not (IO.File.Exists(s1 & "\cursors\Vignette_Rechteck.cur")) And Not (IO.File.Exists(s1 & "\cursors\Vignette_Ellipse.cur")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Vignette_Rechteck.cur", s1 & "\cursors\Vignette_Rechteck.cur")
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Vignette_Ellipse.cur", s1 & "\cursors\Vignette_Ellipse.cur")
            Catch ex As Exception
                MsgBox("Leider fehlen für das Update zwei Mauscursors. Sie können die Optionen vignettiertes Rechteck oder vignettierte Ellipse nicht benutzen. Bitte wenden Sie sich an den Programmierer." & ex.Message)
            End Try
        End If
        ' The help file is refreshed only if it already exists. The server publishes a date in
        ' help-text.txt, and a newer date than the local file's last write time triggers a
        ' download.
        If IO.File.Exists(s1 & "\help\cydanor-2.chm") Then
            ' Records that the old help file has been renamed to .back, so the Catch block knows
            ' whether there is something to restore.
            Dim verschoben As Boolean = False
            Try
                Dim vorwort As String
                Dim newDateO As DateTime = IO.File.GetLastWriteTime(s1 & "\help\cydanor-2.chm")
                vorwort = newDateO.ToString
                ' The two-argument DownloadFile overload does not overwrite an existing file, so
                ' any earlier copy is removed first.
                If IO.File.Exists(s1 & "\help\help_text.txt") Then : IO.File.Delete(s1 & "\help\help_text.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/help-text.txt", s1 & "\help\help_text.txt")
                ' The whole file is read in one call. k is the number of bytes actually read and
                ' bounds the conversion loop below.
                Dim str As FileStream = New FileStream(s1 & "\help\help_text.txt", FileMode.Open)
                Dim bArr(CInt(str.Length - 1)) As Byte
                Dim temp As String = ""
                Dim k As Integer = str.Read(bArr, 0, CInt(str.Length))
                str.Close()
                ' Each byte is mapped to a character with Chr, one by one. The server's date text
                ' is therefore expected to be plain single-byte characters.
                For i = 0 To k - 1
                    temp = temp & Chr(bArr(i))
                Next i
                ' A text that does not parse as a date throws, which lands in the Catch below and
                ' leaves the local help untouched, because nothing has been moved yet.
                Dim newDate As DateTime = DateTime.Parse(temp)
                Dim oldDate As DateTime = DateTime.Parse(vorwort)
                ' A server date later than the local file's date triggers the replacement. An
                ' equal or older date leaves the help file as it is.
                If newDate.ToBinary > oldDate.ToBinary Then

                    Me.TextBox1.Text = "Herunterladen der Programmhilfe von Cydanor." & vbCrLf

                    ' The handler blocks the message loop, so the text box is repainted explicitly
                    ' before the long download.
                    Me.Refresh()

                    If IO.File.Exists(s1 & "\help\cydanor-2.back") Then : IO.File.Delete(s1 & "\help\cydanor-2.back") : End If
                    ' The current help file is kept as .back before the download. If the download
                    ' fails, the Catch can move it back into place.
                    IO.File.Move(s1 & "\help\cydanor-2.chm", s1 & "\help\cydanor-2.back")
                    verschoben = True
                    ' This overload shows a progress dialog, uses a 500 ms connection timeout and
                    ' overwrites the target. The same arguments are used for most downloads below.
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/cydanor-2.chm", s1 & "\help\cydanor-2.chm", "", "", True, 500, True)
                    Me.TextBox1.Text &= "Installation der Cydanor-Hilfe erfolgreich!" & vbCrLf
                    Me.Refresh()
                End If
            Catch ex As Exception
                MsgBox("Das Update der Cydanor-Hilfe hat leider nicht funktioniert!" & vbCrLf & ex.Message)
                ' Restore only if the original was actually moved. A partial download at the .chm
                ' path is deleted first so that the Move does not fail.
                If verschoben Then
                    If IO.File.Exists(s1 & "\help\cydanor-2.chm") Then : IO.File.Delete(s1 & "\help\cydanor-2.chm") : End If
                    IO.File.Move(s1 & "\help\cydanor-2.back", s1 & "\help\cydanor-2.chm")
                End If
            End Try
        End If
        ' Every helper program follows the same pattern. If its executable is missing, the
        ' executable and its files are downloaded directly. Otherwise the local FileVersion is
        ' compared with the server's text file, a differing version is downloaded to .bak, and the
        ' .bak is moved over the executable afterwards.
        If Not (IO.File.Exists(s1 & "\Eimerfüllung.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Eimerfuellung.exe", s1 & "\Eimerfüllung.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/eimerfuellung.txt", s1 & "\eimerfuellung.txt", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Eimerfüllung.Exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Eimerfüllung.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            ' Update path: the local FileVersion is read before anything is downloaded, to compare
            ' against the server text.
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\Eimerfüllung.exe")
            version = info5.FileVersion
            ' fehl is forced to True before the Try, so both an exception and equal versions leave
            ' it True and no swap happens.
            fehl = True
            Try
                ' The version text is deleted first because the two-argument download does not
                ' overwrite.
                If IO.File.Exists(s1 & "\eimerfuellung.txt") Then : IO.File.Delete(s1 & "\eimerfuellung.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/eimerfuellung.txt", s1 & "\eimerfuellung.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\eimerfuellung.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                ' A stale .bak from an earlier run is removed so the overwrite-enabled download
                ' starts clean.
                If IO.File.Exists(s1 & "\Eimerfüllung.bak") Then : IO.File.Delete(s1 & "\Eimerfüllung.bak") : End If
                If version2 <> version Then
                    ' The new executable goes to .bak rather than over the running file name. The
                    ' local copy is replaced only after the download has succeeded.
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Eimerfuellung.exe", s1 & "\Eimerfüllung.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Eimerfüllung.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der Eimerfüllung.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine Eimerfüllung vornehmen können." & vbCrLf & ex.Message)
            End Try
            ' Swap step: delete the old executable, then rename the .bak. This runs outside the
            ' Try, so a failure here is not caught by the block's handler.
            If fehl = False Then
                If IO.File.Exists(s1 & "\Eimerfüllung.exe") Then : IO.File.Delete(s1 & "\Eimerfüllung.exe") : End If
                IO.File.Move(s1 & "\Eimerfüllung.bak", s1 & "\Eimerfüllung.exe")
                TextBox1.Text &= "Installation von Eimerfüllung.Exe erfolgreich." & vbCrLf
            End If
        End If
        ' Same pattern for Verzerre. Its help file is also installed under the help folder.
        If Not (IO.File.Exists(s1 & "\Verzerre.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Verzerre.exe", s1 & "\Verzerre.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Verzerre.txt", s1 & "\Verzerre.txt", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Verzerrer.chm", s1 & "\help\Verzerrer.chm", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Verzerre.Exe erfolgreich." & vbCrLf & "Installation der Verzerre-Hilfe erfolgreich" & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Verzerre.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\Verzerre.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\Verzerre.txt") Then : IO.File.Delete(s1 & "\Verzerre.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Verzerre.txt", s1 & "\Verzerre.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\Verzerre.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\Verzerre.bak") Then : IO.File.Delete(s1 & "\Verzerre.bak") : End If
                If version2 <> version Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Verzerre.exe", s1 & "\Verzerre.bak", "", "", True, 500, True)
                    ' The Verzerre help is downloaded straight over the existing help file rather
                    ' than through a .bak, overwriting it even if the executable swap later fails.
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Verzerrer.chm", s1 & "\help\Verzerrer.chm", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Verzerre.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der Verzerre.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine Bilder verzerren können." & vbCrLf & ex.Message)
            End Try
            If fehl = False Then
                If IO.File.Exists(s1 & "\Verzerre.exe") Then : IO.File.Delete(s1 & "\Verzerre.exe") : End If
                IO.File.Move(s1 & "\Verzerre.bak", s1 & "\Verzerre.exe")
                TextBox1.Text &= "Installation von Verzerre.Exe erfolgreich." & vbCrLf
            End If
        End If
        ' Same pattern for Putzer, with only the executable and its version text.
        If Not (IO.File.Exists(s1 & "\Putzer.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Putzer.exe", s1 & "\Putzer.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Putzer.txt", s1 & "\Putzer.txt", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Putzer.Exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Putzer.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\Putzer.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\Putzer.txt") Then : IO.File.Delete(s1 & "\Putzer.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Putzer.txt", s1 & "\Putzer.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\Putzer.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\Putzer.bak") Then : IO.File.Delete(s1 & "\Putzer.bak") : End If
                If version2 <> version Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Putzer.exe", s1 & "\Putzer.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Putzer.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der Putzer.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine Schwarz-weiß Bilder reinigen können." & vbCrLf & ex.Message)
            End Try
            If fehl = False Then
                If IO.File.Exists(s1 & "\Putzer.exe") Then : IO.File.Delete(s1 & "\Putzer.exe") : End If
                IO.File.Move(s1 & "\Putzer.bak", s1 & "\Putzer.exe")
                TextBox1.Text &= "Installation von Putzer.Exe erfolgreich." & vbCrLf
            End If
        End If
        ' Same pattern for katalogdruck. Its update also brings a separate registration program
        ' and a help file.
        If Not (IO.File.Exists(s1 & "\katalogdruck.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/katalogdruck.exe", s1 & "\katalogdruck.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/katalogdruck.txt", s1 & "\katalogdruck.txt", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/katalogdruckhilfe.chm", s1 & "\help\katalogdruckhilfe.chm", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von katalogdruck.Exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von katalogdruck.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\katalogdruck.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\katalogdruck.txt") Then : IO.File.Delete(s1 & "\katalogdruck.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/katalogdruck.txt", s1 & "\katalogdruck.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\katalogdruck.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\katalogdruck.bak") Then : IO.File.Delete(s1 & "\katalogdruck.bak") : End If
                If version2 <> version Then
                    ' All three files are downloaded to .bak names first. fehl turns False only
                    ' after the last one has succeeded.
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/katalogdruck_registrierung.exe", s1 & "\katalogdruck_registrierung.bak", "", "", True, 500, True)
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/katalogdruck.exe", s1 & "\katalogdruck.bak", "", "", True, 500, True)
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/katalogdruckhilfe.chm", s1 & "\katalogdruckhilfe.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von katalogdruck.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der katalogdruck.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine kompletten Kataloge erstellen können." & vbCrLf & ex.Message)
            End Try
            ' Swap step for three files: all old copies are deleted first, then each .bak is
            ' renamed into place. The help .bak moves from the install folder into the help
            ' subfolder.
            If fehl = False Then
                If IO.File.Exists(s1 & "\katalogdruck_registrierung.exe") Then : IO.File.Delete(s1 & "\katalogdruck_registrierung.exe") : End If
                If IO.File.Exists(s1 & "\katalogdruck.exe") Then : IO.File.Delete(s1 & "\katalogdruck.exe") : End If
                If IO.File.Exists(s1 & "\help\katalogdruckhilfe.chm") Then : IO.File.Delete(s1 & "\help\katalogdruckhilfe.chm") : End If
                IO.File.Move(s1 & "\katalogdruck_registrierung.bak", s1 & "\katalogdruck_registrierung.exe")
                IO.File.Move(s1 & "\katalogdruck.bak", s1 & "\katalogdruck.exe")
                IO.File.Move(s1 & "\katalogdruckhilfe.bak", s1 & "\help\katalogdruckhilfe.chm")

                TextBox1.Text &= "Installation von katalogdruck.Exe erfolgreich." & vbCrLf
            End If
        End If
        ' Same pattern for Freisteller, with a help file that is installed in the help folder.
        If Not (IO.File.Exists(s1 & "\Freisteller.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Freisteller.exe", s1 & "\Freisteller.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Freisteller.txt", s1 & "\Freisteller.txt", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Freistellerhilfe.chm", s1 & "\help\Freistellerhilfe.chm", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Freisteller.Exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Freisteller.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\Freisteller.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\Freisteller.txt") Then : IO.File.Delete(s1 & "\Freisteller.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Freisteller.txt", s1 & "\Freisteller.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\Freisteller.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\Freisteller.bak") Then : IO.File.Delete(s1 & "\Freisteller.bak") : End If
                If version2 <> version Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Freisteller.exe", s1 & "\Freisteller.bak", "", "", True, 500, True)
                    ' The help is staged as a .bak in the install folder. It is moved into the
                    ' help subfolder in the swap step below.
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Freistellerhilfe.chm", s1 & "\Freistellerhilfe.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Freisteller.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der Freisteller.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine Objekte freistellen können." & vbCrLf & ex.Message)
            End Try
            ' Both old files are deleted before the moves, because File.Move throws when the
            ' target already exists.
            If fehl = False Then
                If IO.File.Exists(s1 & "\Freisteller.exe") Then : IO.File.Delete(s1 & "\Freisteller.exe") : End If
                If IO.File.Exists(s1 & "\help\Freistellerhilfe.chm") Then : IO.File.Delete(s1 & "\help\Freistellerhilfe.chm") : End If
                IO.File.Move(s1 & "\Freisteller.bak", s1 & "\Freisteller.exe")
                IO.File.Move(s1 & "\Freistellerhilfe.bak", s1 & "\help\Freistellerhilfe.chm")
                TextBox1.Text &= "Installation von Freisteller.Exe erfolgreich." & vbCrLf
            End If
        End If
        ' Same pattern for Flächenberechnung. Server names use "ae" while local executable names
        ' keep the umlaut.
        If Not (IO.File.Exists(s1 & "\Flächenberechnung.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Flaechenberechnung.exe", s1 & "\Flächenberechnung.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Flaechenberechnung.txt", s1 & "\Flächenberechnung.txt", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Flaechenberechnung.chm", s1 & "\help\Flaechenberechnung.chm", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Flächenberechnung.Exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Flächenberechnung.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\Flächenberechnung.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\Flächenberechnung.txt") Then : IO.File.Delete(s1 & "\Flächenberechnung.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Flaechenberechnung.txt", s1 & "\Flächenberechnung.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\Flächenberechnung.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\Flächenberechnung.bak") Then : IO.File.Delete(s1 & "\Flächenberechnung.bak") : End If
                If version2 <> version Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Flaechenberechnung.exe", s1 & "\Flächenberechnung.bak", "", "", True, 500, True)
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Flaechenberechnung.chm", s1 & "\Flächenberechnunghilfe.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Flächenberechnung.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der Flächenberechnung.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine Flächenberechnungen durchführen können." & vbCrLf & ex.Message)
            End Try
            If fehl = False Then
                If IO.File.Exists(s1 & "\Flächenberechnung.exe") Then : IO.File.Delete(s1 & "\Flächenberechnung.exe") : End If
                If IO.File.Exists(s1 & "\help\Flaechenberechnung.chm") Then : IO.File.Delete(s1 & "\help\Flaechenberechnung.chm") : End If
                IO.File.Move(s1 & "\Flächenberechnung.bak", s1 & "\Flächenberechnung.exe")
                IO.File.Move(s1 & "\Flächenberechnunghilfe.bak", s1 & "\help\Flaechenberechnung.chm")
                TextBox1.Text &= "Installation von Flächenberechnung.Exe erfolgreich." & vbCrLf
            End If
        End If

        ' Same pattern for Kleiner_machen, with only the executable and its version text.
        If Not (IO.File.Exists(s1 & "\Kleiner_machen.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Kleiner_machen.exe", s1 & "\Kleiner_machen.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Kleiner_machen.txt", s1 & "\Kleiner_machen.txt", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Kleiner_machen.exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Kleiner_machen.exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\Kleiner_machen.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\Kleiner_machen.txt") Then : IO.File.Delete(s1 & "\Kleiner_machen.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Kleiner_machen.txt", s1 & "\Kleiner_machen.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\Kleiner_machen.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\Kleiner_machen.bak") Then : IO.File.Delete(s1 & "\Kleiner_machen.bak") : End If
                If version2 <> version Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Kleiner_machen.exe", s1 & "\Kleiner_machen.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Kleiner_machen.exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der Kleiner_machen.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine übergroßen Bilder laden können." & vbCrLf & ex.Message)
            End Try
            If fehl = False Then
                If IO.File.Exists(s1 & "\Kleiner_machen.exe") Then : IO.File.Delete(s1 & "\Kleiner_machen.exe") : End If
                IO.File.Move(s1 & "\Kleiner_machen.bak", s1 & "\Kleiner_machen.exe")
                TextBox1.Text &= "Installation von Kleiner_machen.exe erfolgreich." & vbCrLf
            End If
        End If

        ' Same pattern for Diashow. Its version text is stored in lowercase as diashow.txt.
        If Not (IO.File.Exists(s1 & "\Diashow.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Diashow.exe", s1 & "\Diashow.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/diashow.txt", s1 & "\diashow.txt", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Diashow.Exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Diashow.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\Diashow.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\diashow.txt") Then : IO.File.Delete(s1 & "\diashow.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/diashow.txt", s1 & "\diashow.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\diashow.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\Diashow.bak") Then : IO.File.Delete(s1 & "\Diashow.bak") : End If
                If version2 <> version Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Diashow.exe", s1 & "\Diashow.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Diashow.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der Diashow.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine Diashow starten können." & vbCrLf & ex.Message)
            End Try
            If fehl = False Then
                If IO.File.Exists(s1 & "\Diashow.exe") Then : IO.File.Delete(s1 & "\Diashow.exe") : End If
                IO.File.Move(s1 & "\Diashow.bak", s1 & "\Diashow.exe")
                TextBox1.Text &= "Installation von Diashow.Exe erfolgreich." & vbCrLf
            End If
        End If
        ' Same pattern for email. The fresh install fetches the executable and its help file, and
        ' the update also replaces progressbarlong.gif.
        If Not (IO.File.Exists(s1 & "\email.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/email.exe", s1 & "\email.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/email_hilfe.chm", s1 & "\help\email_hilfe.chm", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Email.Exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Email.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\email.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\email.txt") Then : IO.File.Delete(s1 & "\email.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/email.txt", s1 & "\email.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\email.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\email.bak") Then : IO.File.Delete(s1 & "\email.bak") : End If
                ' Leftover staging files from earlier runs are removed before the new downloads.
                If IO.File.Exists(s1 & "\help\email_hilfe.bak") Then : IO.File.Delete(s1 & "\help\email_hilfe.bak") : End If
                If IO.File.Exists(s1 & "\progressbarlong.bak") Then : IO.File.Delete(s1 & "\progressbarlong.bak") : End If
                If version2 <> version Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/email.exe", s1 & "\email.bak", "", "", True, 500, True)
                    ' The GIF uses the two-argument overload, which cannot overwrite. The deletion
                    ' of progressbarlong.bak just above makes that download possible.
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/progressbarlong.gif", s1 & "\progressbarlong.bak")
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/email_hilfe.chm", s1 & "\email_hilfe.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Email.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der email.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus nicht direkt Grafiken per Mail verschicken können." & vbCrLf & ex.Message)
            End Try
            ' Three old files are removed, then the three .bak files are renamed. The help .bak
            ' moves from the install folder into the help subfolder.
            If fehl = False Then
                If IO.File.Exists(s1 & "\email.exe") Then : IO.File.Delete(s1 & "\email.exe") : End If
                If IO.File.Exists(s1 & "\help\email_hilfe.chm") Then : IO.File.Delete(s1 & "\help\email_hilfe.chm") : End If
                If IO.File.Exists(s1 & "\progressbarlong.gif") Then : IO.File.Delete(s1 & "\progressbarlong.gif") : End If
                IO.File.Move(s1 & "\email.bak", s1 & "\email.exe")
                IO.File.Move(s1 & "\progressbarlong.bak", s1 & "\progressbarlong.gif")
                IO.File.Move(s1 & "\email_hilfe.bak", s1 & "\help\email_hilfe.chm")
                TextBox1.Text &= "Installation von Email.Exe erfolgreich." & vbCrLf
            End If
        End If

        ' Same pattern for ordner_drehen, with only the executable and its version text.
        If Not (IO.File.Exists(s1 & "\ordner_drehen.exe")) Then
            Try
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/ordner_drehen.exe", s1 & "\ordner_drehen.exe", "", "", True, 500, True)
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/ordner_drehen.txt", s1 & "\ordner_drehen.txt", "", "", True, 500, True)
                TextBox1.Text &= "Herunterladen und Installation von Ordner_drehen.Exe erfolgreich." & vbCrLf
            Catch ex As Exception
                MsgBox("Das Herunterladen von Ordner_drehen.Exe hat leider nicht geklappt. Bitte wenden Sie sich an den Programmierer." & vbCrLf & ex.Message)
            End Try
        Else
            fehl = False
            info5 = Diagnostics.FileVersionInfo.GetVersionInfo(s1 & "\ordner_drehen.exe")
            version = info5.FileVersion
            fehl = True
            Try
                If IO.File.Exists(s1 & "\ordner_drehen.txt") Then : IO.File.Delete(s1 & "\ordner_drehen.txt") : End If
                My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/ordner_drehen.txt", s1 & "\ordner_drehen.txt")
                Dim objReader As StreamReader
                objReader = New StreamReader(s1 & "\ordner_drehen.txt")
                Dim version2 As String = objReader.ReadToEnd
                objReader.Close()
                If IO.File.Exists(s1 & "\ordner_drehen.bak") Then : IO.File.Delete(s1 & "\ordner_drehen.bak") : End If
                If version2 <> version Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/ordner_drehen.exe", s1 & "\ordner_drehen.bak", "", "", True, 500, True)
                    TextBox1.Text &= "Herunterladen von Ordner_drehen.Exe erfolgreich." & vbCrLf
                    fehl = False
                End If
            Catch ex As Exception
                fehl = True
                MsgBox("Das Herunterladen der Ordner_drehen.exe hat nicht geklappt." & vbCrLf & "Das bedeutet schlimmstenfalls, dass Sie aus Cydanor heraus keine Ordner-Inhalte drehen können." & vbCrLf & ex.Message)
            End Try
            If fehl = False Then
                If IO.File.Exists(s1 & "\ordner_drehen.exe") Then : IO.File.Delete(s1 & "\ordner_drehen.exe") : End If
                IO.File.Move(s1 & "\ordner_drehen.bak", s1 & "\ordner_drehen.exe")
                TextBox1.Text &= "Installation von Ordner_drehen.Exe erfolgreich." & vbCrLf
            End If
        End If

        ' The main executable is handled last and unconditionally. It is always downloaded, with
        ' no version comparison.
        TextBox1.Text &= "Herunterladen von Cydanor 2" & vbCrLf

        Me.Refresh()

        Try
            ' A leftover temp file is removed before the download.
            If IO.File.Exists(s1 & "\Cydanor 2.temp") Then : IO.File.Delete(s1 & "\Cydanor 2.temp") : End If
            ' The new executable is staged as .temp. The installed program is not touched until
            ' the download has succeeded.
            My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Cydanor 2.exe", s1 & "\Cydanor 2.temp", "", "", True, 500, True)
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & "Das Herunterladen ist fehlgeschlagen. Bitte versuchen Sie es später nocheinmal!", , "Fehler")
            ' A failed download marks the main update as failed. The installation block is
            ' skipped, and neither the counter nor the restart button is reached.
            updaten = True
        End Try
        If updaten = False Then
            TextBox1.Text &= "Herunterladen von Cydanor 2 erfolgreich." & vbCrLf & "Installation von Cydanor 2." & vbCrLf

            Me.Refresh()

            Try
                If IO.File.Exists(s1 & "\Cydanor 2.back") Then : IO.File.Delete(s1 & "\Cydanor 2.back") : End If
                IO.File.Move(s1 & "\Cydanor 2.exe", s1 & "\Cydanor 2.back")
                If IO.File.Exists(s1 & "\Cydanor 2.exe") Then : IO.File.Delete(s1 & "\Cydanor 2.exe") : End If
                ' The staged download becomes the live executable.
                IO.File.Move(s1 & "\Cydanor 2.temp", s1 & "\Cydanor 2.exe")
                ' Interop.Shell32.dll is fetched only when absent and is never replaced on later
                ' runs.
                If Not IO.File.Exists(s1 & "\Interop.Shell32.dll") Then
                    My.Computer.Network.DownloadFile(My.Settings.Serveradresse & "cydanor/Interop.Shell32.dll", s1 & "\Interop.Shell32.dll", "", "", True, 500, True)
                End If
                ' The message tells the user whether the restart button will launch the new
                ' version or whether it applies on the next start.
                If neustart_ok = True Then
                    TextBox1.Text &= "Die Installation von Cydanor 2 war erfolgreich!" & vbCrLf & "Wenn Sie auf Cydanor starten klicken, wird die neue Version gestartet."
                Else
                    TextBox1.Text &= "Installation von Cydanor 2 war erfolgreich!" & vbCrLf & "Die neue Version wird beim nächsten Aufruf von Cydanor 2 übernommen."
                End If
                ' The usage counter is best effort. verbinde_php must run first because it creates
                ' the WebClient and host name that zaehle_updates uses, and any error is swallowed
                ' so it cannot affect the install result.
                Try
                    verbinde_php()
                    zaehle_updates()
                Catch ex As Exception
                End Try
                ' The restart button appears only when the caller asked for it and the
                ' installation succeeded.
                neustart.Visible = neustart_ok
            Catch ex As Exception
                ' Assignment rather than append: the earlier log lines are replaced by the failure
                ' message.
                TextBox1.Text = "Die Installation von Cydanor 2 war nicht erfolgreich"
            End Try

        End If
        ' Moves the caret to the end and scrolls, so the last message is visible.
        TextBox1.SelectionStart = TextBox1.Text.Length
        TextBox1.ScrollToCaret()
        ' Button1 is enabled only after every step has run, which lets the user close the form
        ' once the update is finished.
        Button1.Enabled = True
    End Sub

    ''' <summary>
    ''' Relaunches the updated program, passing along a pending image or layout path if one was
    ''' saved. On systems whose OS name contains "Windows 11", the user is first asked whether to
    ''' restart the system instead.
    ''' </summary>
    Private Sub neustart_Click(sender As Object, e As EventArgs) Handles neustart.Click
        ' Defaults to Cancel, so on every other system the relaunch branch runs without asking.
        Dim antwort As MsgBoxResult = vbCancel
        If My.Computer.Info.OSFullName.Contains("Windows 11") Then
            antwort = MsgBox("Sie sind stolzer Anwenmder von Windows 11, es empfiehlt sich jetzt ein System-Neustart, um ein einwandfreies funktionieren von Dordevel zu garantieren. Führen Sie den Neustart bitte unter Windows 'Start' durch.", vbOKCancel, "Neustart?")
        End If
        ' Cancel, or no prompt at all, relaunches the program. OK only closes the updater and
        ' leaves the system restart to the user.
        If antwort = vbCancel Then
            Dim p As New Diagnostics.Process
            p.StartInfo.FileName = s1 & "\Cydanor 2.exe"
            If IO.File.Exists(selbst & "\neustartbild_oder_neustartlayout.txt") Then
                Dim datei As String
                Using meineDatei As IO.StreamReader = _
                 New IO.StreamReader(selbst & "\neustartbild_oder_neustartlayout.txt")
                    datei = meineDatei.ReadToEnd()
                End Using
                ' The file's whole content is appended as one quoted argument. Example: content
                ' C:\Bilder\a.png gives Arguments = " ""C:\Bilder\a.png""", a leading space
                ' followed by the quoted path.
                p.StartInfo.Arguments &= " """ & datei & """"
                ' The restart file is consumed here so that a later relaunch does not reopen the
                ' same path.
                IO.File.Delete(selbst & "\neustartbild_oder_neustartlayout.txt")
            End If
            p.Start()
            Me.Close()
        Else
            ' With OK the program is not relaunched, so the pending restart file is discarded.
            If IO.File.Exists(selbst & "\neustartbild_oder_neustartlayout.txt") Then
                IO.File.Delete(selbst & "\neustartbild_oder_neustartlayout.txt")
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Prepares the state zaehle_updates needs: a WebClient stored in the field, which
    ''' Form1_FormClosing disposes, and the machine's host name.
    ''' </summary>
    Private Sub verbinde_php()
        myWebClient = New WebClient()
    ' GetHostName is Dns.GetHostName, available unqualified through the Imports System.Net.Dns at
    ' the top of the file.
    namen = GetHostName
  End Sub


    ''' <summary>
    ''' Reports the update to the server with a GET request carrying the serial number from the
    ''' registry, the version from update_version.txt and the host name. It relies on verbinde_php
    ''' having run, and every exception goes to the caller's empty Catch.
    ''' </summary>
    Private Sub zaehle_updates()
        Dim prg_datei As String
        Dim registrierung_datei As String
        Dim regi As RegistryKey
        Dim Eintrag As String
        ' The key is opened under HKEY_CURRENT_USER with write access. If it does not exist, regi
        ' is Nothing and the next line throws, which the caller swallows.
        regi = Registry.CurrentUser.OpenSubKey("Software\CYDANOR", True)
        Eintrag = CStr(regi.GetValue("seriennummer"))
        regi.Close()
        ' The version file is read from the updater's own folder, not from s1, and only its first
        ' line is used.
        If IO.File.Exists(Application.StartupPath & "\update_version.txt") Then
            Dim datei As IO.StreamReader
            datei = New IO.StreamReader(Application.StartupPath & "\update_version.txt")
            prg_datei = datei.ReadLine
            datei.Close()
        Else
            ' Without a version file, "0.0.0" is reported as the version.
            prg_datei = "0.0.0"
        End If

        ' The three values are concatenated into the query string as they are. The call blocks
        ' until the server answers or the request fails.
        registrierung_datei = myWebClient.DownloadString(My.Settings.Serveradresse & "picdat/cydanor_updates.php?registrierung=" & Eintrag & "&version=" & prg_datei & "&rechner=" & namen)


    End Sub

End Class
