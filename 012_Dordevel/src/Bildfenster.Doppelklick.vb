' Routes a double-click on the window's content to whichever drawing mode is active. It checks the
' cases in a fixed priority order, and the first match runs and exits: zigzag finishing, then
' polyline finishing, then curve completion, then a per-layer lasso restart, then a per-sheet
' lasso restart.
Partial Public Class Bildfenster
    Inherits System.Windows.Forms.Form

    Private Sub inhalt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles inhalt.DoubleClick
        ' Val turns the form's Tag into the sheet index, and a non-numeric Tag gives 0.
        Dim blatt As Integer = Val(Me.Tag)
        If Hauptfenster.Zickzack.Checked And Not Hauptfenster.malgruppe.Visible Then zickzack_fertig() : Exit Sub
        ' Pending polyline points (lpoint > 0) take precedence over curve handling.
        If Hauptfenster.malgruppe.Visible And lpoint > 0 Then linienzug_fertig() : Exit Sub
        If Hauptfenster.malgruppe.Visible Then
            If Hauptfenster.kurve.Checked Or Hauptfenster.kurve_gefüllt.Checked Or Hauptfenster.Kurve_S.Checked Then
                führe_kurve_aus(True)
                info(Me.Tag).fe_geändert = True
                ' Saving stays disabled until the sheet has a file name, even though it is now
                ' marked as changed.
                Hauptfenster.speichernToolStripMenuItem.Enabled = info(Me.Tag).fe_geändert And info(Me.Tag).fe_file > ""
                Hauptfenster.speichern.Enabled = info(Me.Tag).fe_geändert And info(Me.Tag).fe_file > ""
                Exit Sub
            End If
        End If

        If Hauptfenster.lasso.Checked Then
            If Hauptfenster.ebenenmanager.Items.Count > 0 Then
                If Hauptfenster.ebenenmanager.SelectedIndices.Count > 0 Then
                    Dim ebene As Integer

                    Dim selliste As ListView.SelectedIndexCollection = Hauptfenster.ebenenmanager.SelectedIndices
                    ' The layer number comes from the second column of the first selected item,
                    ' not from its list position.
                    ebene = Hauptfenster.ebenenmanager.Items(selliste(0)).SubItems(1).Text

                    ' Only a flag is set here, and no lasso data is cleared in this handler.
                    ebenen(ebene).lassodatenneubeginn_ebene = True
                    Exit Sub
                End If
            End If
        End If


        If Hauptfenster.lasso1.Checked Then
            info(blatt).fe_lassoneubeginn = True
            Exit Sub
        End If
    End Sub
End Class
