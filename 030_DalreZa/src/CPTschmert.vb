' Shows CPT soundings (depth, tip resistance, side resistance) in a three-column grid next to a
' classification chart drawn in the picture box c_img. On load, the grid is filled from the shared
' gs_ arrays and the radio buttons are set from the shared mode flag gs_pun_schmertm. The Paint
' handler redraws the chart either for all points or around the selected grid row. Copy, save and
' print each render a fresh bitmap through CreaImmagineSchmertmann. Closing with CreaStratigrafia
' sets the shared classification flags and returns OK, while c_ok returns Cancel.
Imports MideVan

Public Class CPTschmert

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub c_img_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles c_img.Paint
        Dim ris As Integer
        Dim npu As Integer
        Dim nsel As Integer
        ' Mode 0 draws all points. Any other value draws around one point, picked from the current
        ' grid selection.
        If gs_pun_schmertm = 0 Then
            DisegnaPuntiSchmertmann(e.Graphics)
        Else
            ' When the grid reports a selection (ris > 0), npu is the row to highlight and is also
            ' stored in gs_ind_schmertm for other code. With no selection, row 0 is used instead,
            ' so the chart is never left without a point.
            ris = gri_cpt.GriSelRighe(npu, nsel)
            If ris > 0 Then
                gs_ind_schmertm = npu
                DisegnaPuntiSchmertmannNuovo(e.Graphics, npu)
            Else
                gs_ind_schmertm = 0
                DisegnaPuntiSchmertmannNuovo(e.Graphics, 0)
            End If
        End If
    End Sub

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        ' Setting the name to "*.jpg" pre-fills the dialog's name box with the pattern, so the
        ' user types over it.
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            SalvaImmagineSchmertmann(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        ' This name labels the job in the print queue.
        PrintDocument1.DocumentName = "IS GeoStrati - ClassificazioneSchmertmann"
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()
        Dim img As Bitmap
        Dim data As DataObject
        img = CreaImmagineSchmertmann()
        data = New DataObject
        ' Storing the image under its Bitmap type makes it readable as a bitmap format. The True
        ' flag keeps the data on the clipboard after the application exits.
        data.SetData(img.GetType, img)
        Clipboard.SetDataObject(data, True)

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics = e.Graphics
        Dim myRectangle As Rectangle = e.MarginBounds
        Dim myBitmap As Bitmap
        myBitmap = CreaImmagineSchmertmann()
        ' The bitmap is drawn at its own size from the top-left of the margins, not scaled to fit
        ' the page. A new bitmap is built for each page, so it is disposed right after drawing.
        g.DrawImage(myBitmap, myRectangle.Left, myRectangle.Top)
        myBitmap.Dispose()
    End Sub

    Private Sub CPTschmert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AggiornaTabella()
        If gs_pun_schmertm = 0 Then
            rb_centro.Checked = True
        Else
            rb_puntuale.Checked = True
        End If
        c_img.Image = CPT2immagine()
    End Sub

    Private Sub AggiornaTabella()
        ' The grid layout is rebuilt only when the row count differs from gs_numcpt or the column
        ' count is not 3. For example, if the row count changes from 20 to 25, the grid is
        ' rebuilt. Otherwise only the values below are refreshed.
        If gri_cpt.GriNumRig <> gs_numcpt Or gri_cpt.GriNumCol <> 3 Then
            gri_cpt.GriTitoloRigAlt = 24
            gri_cpt.GriTitoloColLar = 25
            gri_cpt.GriImposta(gs_numcpt, 3, False)
            With gri_cpt.GriTitoloColonne
                .Item(0).Larghezza = 40
                .Item(0).ColSfondo = Color.Azure
                .Item(0).Titolo = "Z"
                .Item(0).Descrizione = "|Profondità sondaggio|"
                .Item(0).TipoDato = 2
                .Item(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
                .Item(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
                .Item(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ATroncoFisso
                .Item(0).TipoDatoOpzioniNumero.Decimali = 2
                .Item(1).Larghezza = 71
                .Item(1).ColSfondo = Color.Azure
                .Item(1).Titolo = "qc"
                .Item(1).Descrizione = "|Resistenza alla punta|"
                .Item(1).TipoDato = 2
                .Item(1).TipoDatoGrandezza = UMisGrandezza.Pressione
                .Item(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
                .Item(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ATroncoFisso
                .Item(1).TipoDatoOpzioniNumero.Decimali = 3
                .Item(2).Larghezza = 71
                .Item(2).ColSfondo = Color.Azure
                .Item(2).Titolo = "fs"
                .Item(2).Descrizione = "|Resistenza laterale|"
                .Item(2).TipoDato = 2
                .Item(2).TipoDatoGrandezza = UMisGrandezza.Pressione
                .Item(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione)
                .Item(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.ATroncoFisso
                .Item(2).TipoDatoOpzioniNumero.Decimali = 3
            End With
        End If
        With gri_cpt
            For i As Integer = 0 To gs_numcpt - 1
                .GriTitoloRighe(i).ColSfondo = Color.Azure
                .GriTitoloRighe(i).Titolo = CStr(i + 1)
                .GriTitoloRighe(i).Descrizione = "Punto " + CStr(i + 1)
                ' Stored values are scaled before display: depth by 100, qc and fs by 10. For
                ' example, a gs_qc of 1.25 is shown from 12.5.
                .GriValoreNumero(i, 0) = gs_zcpt(i) * 100
                .GriValoreNumero(i, 1) = gs_qc(i) * 10
                .GriValoreNumero(i, 2) = gs_fs(i) * 10
            Next
        End With

    End Sub

    Private Sub gri_cpt_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_cpt.ISGriSelectedIndexChanged
        ' A negative row index means no real row, so there is no repaint.
        If e.IRig >= 0 Then c_img.Invalidate()
    End Sub

    Private Sub rb_puntuale_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_puntuale.CheckedChanged
        ' CheckedChanged also fires on the button being unchecked. This guard lets only the newly
        ' checked button write the shared mode, which Load reads again the next time the form
        ' opens.
        If rb_puntuale.Checked = True Then
            gs_pun_schmertm = 1
            c_img.Invalidate()
        End If
    End Sub

    Private Sub rb_centro_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_centro.CheckedChanged
        If rb_centro.Checked = True Then
            gs_pun_schmertm = 0
            c_img.Invalidate()
        End If
    End Sub

    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        ' The form closes with Cancel, so the caller does not act on the classification. Only
        ' CreaStratigrafia returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CreaStratigrafia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreaStratigrafia.Click
        ' The classification method and gs_classif are set before the form closes, so a caller
        ' that sees OK can read them at once.
        gs_punclass = Module1.CPTclassificazione.schmertm
        gs_classif = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
