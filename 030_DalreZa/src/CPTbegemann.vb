' Shows CPT soundings in a three-column grid of depth, tip resistance and side resistance next to
' a Begemann classification chart, which can be copied, saved as JPG or printed. The chart mode is
' kept in the shared gs_pun_begemann. The radio buttons write it and invalidate c_img, and its
' Paint handler reads it to pick the drawing routine. Building, saving and drawing the image are
' done by module routines. Closing through CreaStratigrafia is the only path that returns OK, and
' it first sets the shared classification choice.
Imports MideVan
Public Class CPTbegemann

    Public Sub New()
        InitializeComponent()
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub c_img_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles c_img.Paint
        Dim ir As Integer, ic As Integer
        ' Mode 0 hands the whole drawing to DisegnaPuntiBegermann and ignores the grid selection.
        If gs_pun_begemann = 0 Then
            DisegnaPuntiBegermann(e.Graphics)
        ElseIf gri_cpt.GriSelRighe(ir, ic) > 0 Then
            gs_ind_begemann = ir
            DisegnaPuntiBegermannNuovo(e.Graphics, ir)
        Else
            ' With nothing selected, row 0 is drawn and stored, so mode 1 never paints without a
            ' row.
            gs_ind_begemann = 0
            DisegnaPuntiBegermannNuovo(e.Graphics, 0)
        End If
    End Sub
    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        CopiaInAppunti()
    End Sub
    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        Dim fn As String

        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        ' Setting the name to the pattern fills the dialog's name box with "*.jpg" rather than a
        ' real file name.
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            fn = SaveFileDialog1.FileName
            SalvaImmagineBegermann(fn)
        Else
        End If
    End Sub
    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub
    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - ClassificazioneBegemann"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        Else
        End If
    End Sub
    Private Sub CopiaInAppunti()
        Dim bm As Bitmap
        Dim ao As DataObject

        bm = ModuleCPT.CreaImmagineBegermann()
        ao = New DataObject
        ao.SetData(bm.GetType, bm)
        ' Passing True keeps the bitmap on the clipboard after the application exits.
        Clipboard.SetDataObject(ao, True)
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim g As Graphics
        Dim m As Rectangle
        Dim bm As Bitmap
        g = e.Graphics
        m = e.MarginBounds
        bm = CreaImmagineBegermann()
        ' The chart is drawn at its own size from the top-left corner of the margins, without
        ' being scaled to fit the page. The bitmap is disposed once the page has it.
        g.DrawImage(bm, m.Left, m.Top)
        bm.Dispose()
    End Sub
    Private Sub CPTbegemann_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AggiornaTabella()
        ' Setting Checked here raises the matching CheckedChanged handler, which writes the same
        ' mode back and invalidates the chart.
        If gs_pun_begemann = 0 Then
            rb_centro.Checked = True
        Else
            rb_puntuale.Checked = True
        End If
        c_img.Image = CPT1immagine()
    End Sub
    Private Sub AggiornaTabella()
        Dim ir As Integer
        ' The grid's layout is rebuilt only when its shape no longer matches gs_numcpt rows by 3
        ' columns. The row values below are refilled on every call.
        If gri_cpt.GriNumRig <> gs_numcpt Or gri_cpt.GriNumCol <> 3 Then
            gri_cpt.GriTitoloRigAlt = 24
            gri_cpt.GriTitoloColLar = 60
            gri_cpt.GriImposta(gs_numcpt, 3, False)

            gri_cpt.GriTitoloColonne(0).Larghezza = 71
            gri_cpt.GriTitoloColonne(0).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(0).Titolo = "Z"
            gri_cpt.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_cpt.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.testo_numero
            gri_cpt.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            ' The display unit index comes from the unit settings in g_dp for the length type.
            ' Columns 1 and 2 do the same for pressure.
            gri_cpt.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.lunghezza)

            gri_cpt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ultimo_decimale
            gri_cpt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2
            gri_cpt.GriTitoloColonne(1).Larghezza = 71
            gri_cpt.GriTitoloColonne(1).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(1).Titolo = "qc"
            gri_cpt.GriTitoloColonne(1).Descrizione = "|Resistenza alla punta|"
            gri_cpt.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.testo_numero
            gri_cpt.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.pressione)

            gri_cpt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ultimo_decimale
            gri_cpt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 3
            gri_cpt.GriTitoloColonne(2).Larghezza = 71
            gri_cpt.GriTitoloColonne(2).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(2).Titolo = "fs"
            gri_cpt.GriTitoloColonne(2).Descrizione = "|Resistenza laterale|"
            gri_cpt.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.testo_numero
            gri_cpt.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.pressione)

            gri_cpt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.ultimo_decimale
            gri_cpt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3

        End If
        For ir = 0 To gs_numcpt - 1
            gri_cpt.GriTitoloRighe(ir).ColSfondo = Color.Azure
            ' Row titles are 1-based, so row 0 shows "1" and "Punto 1".
            gri_cpt.GriTitoloRighe(ir).Titolo = ir + 1
            gri_cpt.GriTitoloRighe(ir).Descrizione = "Punto " & ir + 1
            ' Stored depths are given multiplied by 100, so 1.5 goes in as 150.
            gri_cpt.GriValoreNumero(ir, 0) = gs_zcpt(ir) * 100
            ' Stored resistances are given multiplied by 10, so 2.5 goes in as 25.
            gri_cpt.GriValoreNumero(ir, 1) = gs_qc(ir) * 10
            gri_cpt.GriValoreNumero(ir, 2) = gs_fs(ir) * 10
        Next ir
    End Sub
    Private Sub gri_cpt_ISGriSelectedIndexChanged(sender As System.Object, e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_cpt.ISGriSelectedIndexChanged
        ' A negative row index means no row is selected, so the chart is not redrawn.
        If e.IRig >= 0 Then
            c_img.Invalidate()
        End If
    End Sub

    Private Sub rb_centro_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_centro.CheckedChanged
        ' CheckedChanged fires on both the button being cleared and the one being set. The guard
        ' makes only the newly set button change the mode and redraw.
        If rb_centro.Checked Then
            gs_pun_begemann = 0
            c_img.Invalidate()
        End If
    End Sub

    Private Sub rb_puntuale_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_puntuale.CheckedChanged
        If rb_puntuale.Checked Then
            gs_pun_begemann = 1
            c_img.Invalidate()
        End If
    End Sub

    Private Sub c_ok_Click(sender As System.Object, e As System.EventArgs) Handles c_ok.Click
        ' This button ends with Cancel, so the caller does not build a stratigraphy.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub CreaStratigrafia_Click(sender As System.Object, e As System.EventArgs) Handles CreaStratigrafia.Click
        ' The Begemann method is recorded as the chosen classification before OK is returned.
        gs_punclass = Module1.CPTclassificazione.begemann
        gs_classif = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
