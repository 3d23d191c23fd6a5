' Shows the CPT soundings in a four-column grid and draws them on a Robertson 1986 chart in the
' picture box. The chart is drawn in one of two modes, chosen by the shared flag gs_pun_rober86: 0
' draws all points, and 1 draws the point for the grid row that is selected. The radio buttons set
' that flag, and the grid selection event only repaints. Copy, save and print each build a fresh
' bitmap through CreaImmagineRob86 rather than reading what is on screen. Load fills the grid
' first, then sets the mode, then assigns the background image.
Imports MideVan

Public Class CPTrob86
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Runs after InitializeComponent because the controls must exist before their fonts are
        ' scaled against the 96 dpi design base.
        WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Every repaint decides which drawing routine to use from gs_pun_rober86, so the radio buttons
    ''' and the grid only need to call Invalidate.
    ''' </summary>
    Private Sub c_img_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles c_img.Paint
        Dim mirig, micol As Integer
        If gs_pun_rober86 = 0 Then
            DisegnaPuntiRob86(e.Graphics, 1.0F)
        Else
            ' GriSelRighe returns how many rows are selected and puts the selected row in mirig.
            ' The row is stored in gs_ind_rober86 so that other code can read the point being
            ' shown.
            If gri_cpt.GriSelRighe(mirig, micol) > 0 Then
                gs_ind_rober86 = mirig
                DisegnaPuntiRob86Nuovo(e.Graphics, mirig, 1.0F)
            Else
                ' With no selection in single-point mode, row 0 is drawn and recorded, so the
                ' chart is never left without a point.
                gs_ind_rober86 = 0
                DisegnaPuntiRob86Nuovo(e.Graphics, 0, 1.0F)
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
        ' The "*.jpg" name makes the dialog open with only JPG files listed, and the user replaces
        ' it with a real name.
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SalvaImmagineRob86(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - ClassificazioneRobertson86"
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub CopiaInAppunti()
        Dim img As Bitmap = CreaImmagineRob86(1.0F)
        Dim odata As New DataObject
        odata.SetData(img.GetType, img)
        ' Passing True keeps the bitmap on the clipboard after the application closes.
        Clipboard.SetDataObject(odata, True)
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim grp As Graphics = e.Graphics
        Dim r As Rectangle = e.MarginBounds
        ' The image is drawn at its own size at the top-left of the page margins and is not scaled
        ' to fit. It is disposed as soon as it has been drawn.
        Dim img As Bitmap = CreaImmagineRob86(1.0F)
        grp.DrawImage(img, r.Left, r.Top)
        img.Dispose()
    End Sub

    Private Sub CPTrob86_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'disegno della tabella
        AggiornaTabella()

        'classi
        If gs_pun_rober86 = 0 Then
            ' Setting Checked raises the matching CheckedChanged handler, which writes the same
            ' value back to gs_pun_rober86 and invalidates the image.
            rb_centro.Checked = True
        Else
            rb_puntuale.Checked = True
        End If
        'disegno dei punti del sondaggio 
        c_img.Image = CPT4immagine()
    End Sub

    'Aggiorna dimensione tabella
    Private Sub AggiornaTabella()
        ' Columns are rebuilt only when the row count no longer matches gs_numcpt or the grid does
        ' not have 4 columns. Otherwise the existing column setup is kept, and only the values
        ' below are rewritten.
        If gri_cpt.GriNumRig <> gs_numcpt Or gri_cpt.GriNumCol <> 4 Then
            gri_cpt.GriTitoloRigAlt = 24
            gri_cpt.GriTitoloColLar = 60
            gri_cpt.GriImposta(gs_numcpt, 4, False)
            'Colonne
            'z
            gri_cpt.GriTitoloColonne(0).Larghezza = 71
            gri_cpt.GriTitoloColonne(0).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(0).Titolo = "Z"
            gri_cpt.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_cpt.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero_Flottante
            gri_cpt.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            gri_cpt.GriTitoloColonne(0).TipoDatoIndiceUnita = CInt(UMisGrandezza.Lunghezza)
            ' The unit index for depth comes from the project's unit conventions, so the grid
            ' converts the displayed value to the unit the user has chosen.
            gri_cpt.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Profondita)
            gri_cpt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.A_NMatematico
            gri_cpt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2
            'qc
            gri_cpt.GriTitoloColonne(1).Larghezza = 71
            gri_cpt.GriTitoloColonne(1).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(1).Titolo = "qc"
            gri_cpt.GriTitoloColonne(1).Descrizione = "|Resistenza alla punta|"
            gri_cpt.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero_Flottante
            gri_cpt.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Resistenza_alla_punta_qc)
            gri_cpt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.A_NMatematico
            gri_cpt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 3
            'fs
            gri_cpt.GriTitoloColonne(2).Larghezza = 71
            gri_cpt.GriTitoloColonne(2).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(2).Titolo = "fs"
            gri_cpt.GriTitoloColonne(2).Descrizione = "|Resistenza laterale|"
            gri_cpt.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero_Flottante
            gri_cpt.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Resistenza_laterale_fs)
            gri_cpt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.A_NMatematico
            gri_cpt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3
            'u2
            gri_cpt.GriTitoloColonne(3).Larghezza = 71
            gri_cpt.GriTitoloColonne(3).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(3).Titolo = "u2"
            gri_cpt.GriTitoloColonne(3).Descrizione = "|Pressione interstiziale misurata alla base della punta conica|"
            gri_cpt.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero_Flottante
            gri_cpt.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Pressione
            gri_cpt.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione_Interstiziale_u2)
            gri_cpt.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.A_NMatematico
            gri_cpt.GriTitoloColonne(3).TipoDatoOpzioniNumero.Decimali = 3
        End If
        'Riempimento tabella
        'righe
        For mia = 0 To gs_numcpt - 1
            gri_cpt.GriTitoloRighe(mia).ColSfondo = Color.Azure
            ' Row titles are numbered from 1. For example, array index 0 is shown as title 1 with
            ' the description "Punto 1".
            gri_cpt.GriTitoloRighe(mia).Titolo = mia + 1
            gri_cpt.GriTitoloRighe(mia).Descrizione = "Punto " & mia + 1
            ' Stored values are scaled before they are shown: depth is multiplied by 100, and qc,
            ' fs and u2 by 10. For example, a stored depth of 1.5 appears as 150.
            gri_cpt.GriValoreNumero(mia, 0) = gs_zcpt(mia) * 100
            gri_cpt.GriValoreNumero(mia, 1) = gs_qc(mia) * 10
            gri_cpt.GriValoreNumero(mia, 2) = gs_fs(mia) * 10
            gri_cpt.GriValoreNumero(mia, 3) = gs_u2(mia) * 10
        Next
    End Sub



    Private Sub gri_cpt_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_cpt.ISGriSelectedIndexChanged
        ' A negative row index means there is no row, so the chart is repainted only when a real
        ' row is selected.
        If e.IRig >= 0 Then c_img.Invalidate()
    End Sub

    Private Sub rb_puntuale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_puntuale.CheckedChanged
        If rb_puntuale.Checked Then
            ' The handler acts only on the button that became checked, so each switch of mode sets
            ' the flag and repaints once.
            gs_pun_rober86 = 1
            c_img.Invalidate()
        End If
    End Sub

    Private Sub rb_centro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_centro.CheckedChanged
        If rb_centro.Checked Then
            gs_pun_rober86 = 0
            c_img.Invalidate()
        End If
    End Sub

    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        Me.Close()
    End Sub
End Class
