''' <summary>
''' Shows the CPT readings (Z, qc, fs, u2) from the shared gs_ arrays in a four-column grid and
''' draws them on the c_img chart in one of two modes held in gs_pun_rober90. Load fills the grid
''' and sets the radio button that matches the stored mode. The radio buttons and grid selection
''' changes then only invalidate c_img, so all chart drawing happens in its Paint handler. With a
''' mode other than 0, the drawing follows the selected grid row, which is also written to
''' gs_ind_rober90. Copy, save and print build a separate image through CreaImmagineRob90 or
''' SalvaImmagineRob90 instead of reusing the painted control.
''' </summary>
Public Class CPTrob90

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so that the designer-created controls exist when the form
        ' is scaled.
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    Private Sub c_img_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles c_img.Paint

        Dim nriga As Integer
        Dim ncol As Integer


        ' Mode 0 draws without reference to a row, and any other value draws relative to the grid
        ' selection.
        If gs_pun_rober90 = 0 Then
            DisegnaPuntiRob90(e.Graphics, 1.0)
        Else

            ' The selected row comes back through nriga, and the return value is tested as a
            ' count, so zero means nothing is selected.
            If gri_cpt.GriSelRighe(nriga, ncol) > 0 Then
                ' The chosen row is kept in the shared gs_ind_rober90 as well as passed to the
                ' drawing routine.
                gs_ind_rober90 = nriga
                DisegnaPuntiRob90Nuovo(e.Graphics, nriga, 1.0)
            Else
                ' With no selection, for example before the user clicks the grid, the first point
                ' (row 0) is used.
                gs_ind_rober90 = 0
                DisegnaPuntiRob90Nuovo(e.Graphics, 0, 1.0)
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
        ' Pre-fills the name box with the pattern so the dialog opens on JPG files.
        SaveFileDialog1.FileName = ("*.jpg")
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            SalvaImmagineRob90(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - ClassificazioneRobertson90"
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Print raises PrintPage once per page, and the handler below renders the content.
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    '''  Copia l'immagine in clipboard.
    ''' </summary>
    Private Sub CopiaInAppunti()
        Dim myImage As Bitmap
        Dim myData As DataObject

        ' The image is rendered at scale 1.0 independently of the on-screen control's size.
        myImage = CreaImmagineRob90(1.0)

        myData = New DataObject
        myData.SetData(myImage.GetType, myImage)
        ' Passing True keeps the bitmap on the clipboard after the application exits.
        Clipboard.SetDataObject(myData, True)
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Dim g As Graphics
        Dim rct As Rectangle
        Dim myImage As Bitmap

        g = e.Graphics
        ' MarginBounds reflects the margins chosen in PageSetupDialog1, and the image is drawn at
        ' its own size from the top-left margin corner without being scaled to fit.
        rct = e.MarginBounds

        myImage = CreaImmagineRob90(1.0)

        g.DrawImage(myImage, rct.Left, rct.Top)
        ' A new bitmap is built for each page, so it is released once drawn.
        myImage.Dispose()

    End Sub


    Private Sub CPTrob90_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the grid before the radio button is set, because the resulting redraw reads the
        ' grid selection.
        AggiornaTabella()


        ' Setting Checked raises CheckedChanged, which writes the same mode back and invalidates
        ' the chart.
        If gs_pun_rober90 = 0 Then
            rb_centro.Checked = True
        Else
            rb_puntuale.Checked = True
        End If

        c_img.Image = CPT5immagine()



    End Sub

    Private Sub AggiornaTabella()

        ' The columns are rebuilt only when the row count no longer matches gs_numcpt or there are
        ' not four columns, so reopening with the same data keeps the existing layout.
        If gri_cpt.GriNumRig <> gs_numcpt Or _
           gri_cpt.GriNumCol <> 4 Then
            gri_cpt.GriTitoloRigAlt = 24
            gri_cpt.GriTitoloColLar = 60

            ' Resizes the grid, and the column definitions below must follow it because they index
            ' columns 0 to 3.
            gri_cpt.GriImposta(gs_numcpt, 4, False)

            gri_cpt.GriTitoloColonne(0).Larghezza = 71
            gri_cpt.GriTitoloColonne(0).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(0).Titolo = "Z"
            gri_cpt.GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
            gri_cpt.GriTitoloColonne(0).TipoDato() = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_cpt.GriTitoloColonne(0).TipoDatoGrandezza = MideVan.UMisGrandezza.Lunghezza
            ' The unit index comes from g_dp, so values display in the unit currently configured
            ' for lengths.
            gri_cpt.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Lunghezza)
            gri_cpt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Arrotondamento
            gri_cpt.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

            gri_cpt.GriTitoloColonne(1).Larghezza = 71
            gri_cpt.GriTitoloColonne(1).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(1).Titolo = "qc"
            gri_cpt.GriTitoloColonne(1).Descrizione = "|Resistenza alla punta|"
            gri_cpt.GriTitoloColonne(1).TipoDato() = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_cpt.GriTitoloColonne(1).TipoDatoGrandezza = MideVan.UMisGrandezza.Pressione
            gri_cpt.GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Pressione)
            gri_cpt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Arrotondamento
            gri_cpt.GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 3

            gri_cpt.GriTitoloColonne(2).Larghezza = 71
            gri_cpt.GriTitoloColonne(2).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(2).Titolo = "fs"
            gri_cpt.GriTitoloColonne(2).Descrizione = "|Resistenza laterale|"
            gri_cpt.GriTitoloColonne(2).TipoDato() = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_cpt.GriTitoloColonne(2).TipoDatoGrandezza = MideVan.UMisGrandezza.Pressione
            gri_cpt.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Pressione)
            gri_cpt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Arrotondamento
            gri_cpt.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3

            gri_cpt.GriTitoloColonne(3).Larghezza = 71
            gri_cpt.GriTitoloColonne(3).ColSfondo = Color.Azure
            gri_cpt.GriTitoloColonne(3).Titolo = "u2"
            gri_cpt.GriTitoloColonne(3).Descrizione = "|Pressione interstiziale misurata alla base della punta conica|"
            gri_cpt.GriTitoloColonne(3).TipoDato() = MideVan.CtrGriStringhe.TabTipoDato.Numero
            gri_cpt.GriTitoloColonne(3).TipoDatoGrandezza = MideVan.UMisGrandezza.Pressione
            gri_cpt.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(MideVan.UMisConvenzioni.Tipologia.Pressione)
            gri_cpt.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = MideVan.UMis.OpzTestoNumero.MetodoArrotondamento.Arrotondamento
            gri_cpt.GriTitoloColonne(3).TipoDatoOpzioniNumero.Decimali = 3
        End If

        ' Row titles and values are rewritten on every call, even when the layout is kept, and
        ' nothing runs when gs_numcpt is 0.
        For irig As Integer = 0 To gs_numcpt - 1
            gri_cpt.GriTitoloRighe(irig).ColSfondo = Color.Azure
            gri_cpt.GriTitoloRighe(irig).Titolo = irig + 1
            gri_cpt.GriTitoloRighe(irig).Descrizione = "Punto " & irig + 1
            ' Stored values are scaled on the way in: depth by 100 and the three pressures by 10,
            ' so a gs_qc of 1.5 shows as 15.
            gri_cpt.GriValoreNumero(irig, 0) = gs_zcpt(irig) * 100
            gri_cpt.GriValoreNumero(irig, 1) = gs_qc(irig) * 10
            gri_cpt.GriValoreNumero(irig, 2) = gs_fs(irig) * 10
            gri_cpt.GriValoreNumero(irig, 3) = gs_u2(irig) * 10
        Next irig


    End Sub

    Private Sub gri_cpt_ISGriSelectedIndexChanged(ByVal sender As Object, _
                                                  ByVal e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_cpt.ISGriSelectedIndexChanged
        ' A negative row index does not trigger a redraw.
        If e.IRig >= 0 Then
            c_img.Invalidate()
        End If
    End Sub

    Private Sub rb_puntuale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_puntuale.CheckedChanged
        ' Both buttons fire CheckedChanged when the choice moves, so only the newly checked one
        ' updates the mode.
        If rb_puntuale.Checked = True Then
            gs_pun_rober90 = 1
            c_img.Invalidate()
        End If

    End Sub

    Private Sub rb_centro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_centro.CheckedChanged

        If rb_centro.Checked = True Then
            gs_pun_rober90 = 0
            c_img.Invalidate()
        End If

    End Sub

    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        ' OK and the toolbar exit both just close the form, because the mode has already been
        ' written to gs_pun_rober90 as it changed.
        Me.Close()
    End Sub

    Private Sub tsb_esci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_esci.Click
        Me.Close()
    End Sub
End Class
