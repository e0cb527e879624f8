''' <summary>
''' On load, opens the default TWAIN source and acquires pages into tempfile in a loop. Each page
''' opens a new window, which is saved with rette_fenster. The scanner menu entry stays disabled
''' until the source is closed and the manager unloaded.
''' </summary>
Public Class scannerunterlage
    Private Sub scannerunterlage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EZTwain.LoadSourceManager()
        EZTwain.OpenSourceManager(Me.Handle)
        EZTwain.OpenDefaultSource()
        EZTwain.NegotiateXferCount(-1)
        EZTwain.SetMultiTransfer(1)

        Hauptfenster.scanner.Enabled = False

        Dim err As Integer
        Do
            err = EZTwain.AcquireToFilename(Me.Handle, tempfile)
            If err = 0 Then
                Try
                    neues_fenster("")
                    If prini.an_fenster_anpassen Then
                        Hauptfenster.AnFensterAnpassenToolStripMenuItem.PerformClick()
                    End If
                    rette_fenster(aktuelles_fenster, 0)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Do
                End Try
            End If
        Loop Until EZTwain.State = 4 Or err <> 0
        EZTwain.CloseSource()
        EZTwain.UnloadSourceManager()
        Me.Close()
        ' The main form is checked first, so the entry is re-enabled only if that form still
        ' exists.
        If My.Forms.m_Hauptfenster IsNot Nothing Then Hauptfenster.scanner.Enabled = True
    End Sub
End Class
