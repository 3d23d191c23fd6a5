' Handles the form's slope-profile and drawing commands. Profile vertices live in cm_vrs_VertX and
' cm_vrs_VertZ, with their count in cm_vrs_VertNum. Both profile edits change these arrays in
' place and then refresh the grid, redraw and re-fit the cad_cm view, in that order. The remaining
' handlers save a report, a JPEG snapshot of the drawing, or DXF files of either the whole drawing
' or the profile alone.
Imports MideVan.ModuleInterfacciaForm

Partial Public Class CadutaMassi
    Inherits System.Windows.Forms.Form

#Region "Gestione Profilo"

    Private Sub bt_invpro_Click(sender As System.Object, e As System.EventArgs) Handles bt_invpro.Click
        Dim I As Integer
        Dim dtmp_X, dtmp_Z As Double

        'PULSANTE INVERTE PROFILO VERSANTE: inverte l'ordine dei punti del profilo

        If cm_vrs_VertNum < 2 Then
            MessageBox.Show("Il profilo non ha punti da invertire.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        For I = 0 To cm_vrs_VertNum \ 2 - 1
            'scambia le coord in X e Z:
            dtmp_X = cm_vrs_VertX(I)
            dtmp_Z = cm_vrs_VertZ(I)
            cm_vrs_VertX(I) = cm_vrs_VertX(cm_vrs_VertNum - 1 - I)
            cm_vrs_VertZ(I) = cm_vrs_VertZ(cm_vrs_VertNum - 1 - I)
            cm_vrs_VertX(cm_vrs_VertNum - 1 - I) = dtmp_X
            cm_vrs_VertZ(cm_vrs_VertNum - 1 - I) = dtmp_Z
        Next I

        ' The grid is refilled from the reversed arrays before the redraw and the view fit.
        AggiornaControlliGrigliaVersante()
        RidisegnaTutto()
        cad_cm.CadVistaOttimizza()

    End Sub

    Private Sub bt_scapro_Click(sender As System.Object, e As System.EventArgs) Handles bt_scapro.Click
        Dim I As Integer
        Dim ScalaPunto As Double

        'BOTTONE SCALA PROFILO VERSANTE: ridimensiona le coord in x e z

        If m_DisattivaEvento Then
            ' Ignores the click while the flag is set, which happens while this handler refills
            ' the grid.
            Exit Sub
        End If

        ScalaPunto = num_cspro.NumValore
        ' A zero factor would collapse every point to the origin, and a negative one would mirror
        ' the profile, so both are rejected.
        If ScalaPunto <= 0.0# Then
            MessageBox.Show("Coefficiente di scala negativo o nullo.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Scales both coordinates about the origin: with a factor of 2, the point (10, 5) becomes
        ' (20, 10).
        For I = 0 To cm_vrs_VertNum - 1
            'expand or contract the profile
            cm_vrs_VertX(I) = ScalaPunto * cm_vrs_VertX(I)
            cm_vrs_VertZ(I) = ScalaPunto * cm_vrs_VertZ(I)
        Next I

        ' The flag is raised only around the grid refresh, so handlers that check it ignore events
        ' fired while the controls are being refilled.
        m_DisattivaEvento = True
        AggiornaControlliGrigliaVersante()
        m_DisattivaEvento = False
        RidisegnaTutto()
        cad_cm.CadVistaOttimizza()

    End Sub


#End Region

#Region "Gestione Minicad"

    Private Sub Button18_Click(sender As Object, e As System.EventArgs) Handles Button18.Click
        'genera relazione e salva con visualizzazione
        g_dp.ProgSalvaRelazione(SaveFileDialog1, AddressOf ModuleTesti.CreaRelazioneCadutaMassi, True, True, String.Empty)
    End Sub

    Private Sub OttimizzaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OttimizzaToolStripMenuItem.Click
        cad_cm.CadVistaOttimizza()
    End Sub

    Private Sub RidisegnaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RidisegnaToolStripMenuItem.Click
        RidisegnaTutto()
    End Sub

    Private Sub SalvaDisegnoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvaDisegnoToolStripMenuItem.Click
        Dim BmpDisegno As Bitmap

        'salva il bitmap
        With SaveFileDialog1
            .Filter = "File GeoRocce (*.jpg )|*.jpg|Tutti i file (*.*)|*.*"
            .FilterIndex = 1
            .DefaultExt = "jpg"
        End With

        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            BmpDisegno = cad_cm.CadImmagineBitmap(1000)
            ' Finally disposes the bitmap even if saving the JPEG throws.
            Try
                BmpDisegno.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Jpeg)
            Finally
                BmpDisegno.Dispose()
            End Try
        End If
    End Sub

    Private Sub SalvadxfToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvadxfToolStripMenuItem.Click
        Dim oVisCad As New MideVan.Cad.OpzEsportaDxf
        ' Hatching is left out of the exported DXF.
        oVisCad.EsportaRetini = False
        g_dp.ProgSalvaDXF(SaveFileDialog1, cad_cm, oVisCad)
    End Sub

    Private Sub SalvadxfproToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvadxfproToolStripMenuItem.Click
        Dim ocad As MideVan.CadDisegno
        Dim oVisCad As New MideVan.Cad.OpzEsportaDxf
        oVisCad.EsportaRetini = False
        ' A new drawing with a single "Profilo" layer receives only the profile, so this DXF omits
        ' everything else shown in cad_cm.
        ocad = New MideVan.CadDisegno
        ocad.Livelli.Crea("Profilo", True)
        DisegnaProfilo(ocad)

        g_dp.ProgSalvaDXF(SaveFileDialog1, ocad, oVisCad)
    End Sub

#End Region

End Class
