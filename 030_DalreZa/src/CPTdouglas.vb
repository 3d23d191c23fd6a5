' Shows a table of CPT readings (depth, qc, fs) next to a Douglas classification chart drawn by
' ModuleCPT, and lets the user copy, save or print that chart. Drawing is driven by the shared
' flag gs_pun_douglas: zero draws all values, otherwise only the point picked in the grid, with
' gs_ind_douglas receiving that row. The radio buttons and grid selection only update these
' globals and invalidate c_img, so every redraw goes through the Paint handler. Creating a
' stratigraphy records the Douglas choice in shared globals and closes the form with OK.
Imports MideVan

Public Class CPTdouglas

    Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        '
        Call WGui.ScalaFontDpi(Me, 96)
    End Sub


    ''' <summary>
    ''' Repaints the chart from the current global state; it keeps no state of its own and is
    ''' triggered by the Invalidate calls in the handlers below.
    ''' </summary>
    Private Sub c_img_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles c_img.Paint
        Dim k As Integer
        Dim i As Integer

        If gs_pun_douglas = 0 Then
            'disegna tutti i valori, dalla porzione di stratigrafia o al centro dello strato
            Call ModuleCPT.DisegnaPuntiDouglas(e.Graphics)
        Else
            'disegna solo il punto selezionato

            If gri_cpt.GriSelRighe(i, k) > 0 Then
                'esiste una riga selezionata
                gs_ind_douglas = i
                'disegna sulla riga selezionata
                Call ModuleCPT.DisegnaPuntiDouglasNuovo(e.Graphics, i)
            Else
                ' With no selection, the first point, index 0, is drawn instead of leaving the
                ' chart empty.
                gs_ind_douglas = 0
                Call ModuleCPT.DisegnaPuntiDouglasNuovo(e.Graphics, 0)
            End If
        End If
    End Sub

#Region "Gestione pulsanti e menu"

    Private Sub tsb_copia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_copia.Click
        Call CopiaInAppunti()
    End Sub

    Private Sub tsb_salva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_salva.Click
        ' FilterIndex 1 selects the first filter pair, so the dialog opens on JPG files.
        SaveFileDialog1.Filter = "file JPG (*.jpg)|*.jpg|Tutti i file (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        SaveFileDialog1.DefaultExt = "jpg"
        SaveFileDialog1.FileName = "*.jpg"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Call ModuleCPT.SalvaImmagineDouglas(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub tsb_proppag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_proppag.Click
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub tsb_stampa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_stampa.Click
        PrintDocument1.DocumentName = "IS GeoStrati - ClassificazioneDouglas"
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh bitmap on each call, so the clipboard holds the chart as it is at that
    ''' moment.
    ''' </summary>
    Private Sub CopiaInAppunti()
        Dim bmp As Bitmap
        Dim photo As DataObject

        bmp = ModuleCPT.CreaImmagineDouglas()
        photo = New DataObject
        photo.SetData(bmp.GetType(), bmp)
        ' Passing True keeps the image on the clipboard after the application exits.
        System.Windows.Forms.Clipboard.SetDataObject(photo, True)

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim grafigs As Graphics = e.Graphics           ' Get the Graphics object
        Dim Area As Rectangle = e.MarginBounds              ' Get the size of the page
        Dim bmp As Bitmap

        bmp = ModuleCPT.CreaImmagineDouglas()
        ' The bitmap is drawn at the top-left of the page margins at its own size, with no scaling
        ' to fit the page.
        grafigs.DrawImage(bmp, Area.Left, Area.Top)
        bmp.Dispose()
    End Sub

#End Region

#Region "Gestione eventi form e controlli"

    ''' <summary>
    ''' The table is filled before the radio button is set, because setting Checked raises
    ''' CheckedChanged, which writes gs_pun_douglas again and invalidates the chart.
    ''' </summary>
    Private Sub CPTdouglas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call AggiornaTabella()
        If gs_pun_douglas = 0 Then
            rb_centro.Checked = True
        Else
            rb_puntuale.Checked = True
        End If
        c_img.Image = CPT3immagine()
    End Sub

    Private Sub AggiornaTabella()
        ' The columns are rebuilt only when the grid size no longer matches gs_Numcpt rows by 3
        ' columns. The values below are refilled on every call.
        If gri_cpt.GriNumRig <> gs_Numcpt Or gri_cpt.GriNumCol <> 3 Then
            With gri_cpt
                .GriTitoloRigAlt = 24
                .GriTitoloColLar = 25
                .GriImposta(gs_Numcpt, 3, False)

                .GriTitoloColonne(0).Larghezza = 40
                .GriTitoloColonne(0).ColSfondo = Color.Azure
                .GriTitoloColonne(0).Titolo = "Z"
                .GriTitoloColonne(0).Descrizione = "|Profondità sondaggio|"
                .GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
                .GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza_Media)
                .GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Per_Eccesso
                .GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2

                .GriTitoloColonne(1).Larghezza = 71
                .GriTitoloColonne(1).ColSfondo = Color.Azure
                .GriTitoloColonne(1).Titolo = "qc"
                .GriTitoloColonne(1).Descrizione = "|Resistenza alla punta|"
                .GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Pressione
                .GriTitoloColonne(1).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione_Piccola)
                .GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Per_Eccesso
                .GriTitoloColonne(1).TipoDatoOpzioniNumero.Decimali = 3

                .GriTitoloColonne(2).Larghezza = 71
                .GriTitoloColonne(2).ColSfondo = Color.Azure
                .GriTitoloColonne(2).Titolo = "fs"
                .GriTitoloColonne(2).Descrizione = "|Resistenza laterale|"
                .GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
                .GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Pressione
                .GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Pressione_Piccola)
                .GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Per_Eccesso
                .GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 3

            End With
        End If

        ' Row titles are 1-based, so index 0 shows as "Punto 1". When gs_Numcpt is 0, no row is
        ' written.
        For i As Integer = 0 To gs_Numcpt - 1
            gri_cpt.GriTitoloRighe(i).ColSfondo = Color.Azure
            gri_cpt.GriTitoloRighe(i).Titolo = i + 1
            gri_cpt.GriTitoloRighe(i).Descrizione = "Punto " & i + 1
            ' Stored values are scaled for display. For example, gs_zcpt = 1.5 shows as 150, and
            ' gs_qc = 2.5 shows as 25.
            gri_cpt.GriValoreNumero(i, 0) = gs_zcpt(i) * 100
            gri_cpt.GriValoreNumero(i, 1) = gs_qc(i) * 10
            gri_cpt.GriValoreNumero(i, 2) = gs_fs(i) * 10

        Next

    End Sub

    Private Sub gri_cpt_ISGriSelectedIndexChanged(ByVal sender As System.Object, ByVal e As MideVan.CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles gri_cpt.ISGriSelectedIndexChanged
        ' Negative row indexes, which mean no valid row, are ignored, so the chart is not redrawn
        ' for them.
        If e.IRig >= 0 Then
            c_img.Invalidate()
        End If
    End Sub


    ''' <summary>
    ''' Each radio handler acts only on the button being checked, so the uncheck event of the other
    ''' button does not overwrite the flag.
    ''' </summary>
    Private Sub rb_puntuale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_puntuale.CheckedChanged
        If rb_puntuale.Checked = True Then
            gs_pun_douglas = 1
            c_img.Invalidate()
        End If
    End Sub

    Private Sub rb_centro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_centro.CheckedChanged
        If rb_centro.Checked = True Then
            gs_pun_douglas = 0
            c_img.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult, so a caller that shows this form modally does not get
    ''' OK.
    ''' </summary>
    Private Sub c_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_ok.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Records Douglas as the chosen classification and returns OK, so the caller can build the
    ''' stratigraphy from these globals.
    ''' </summary>
    Private Sub CreaStratigrafia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreaStratigrafia.Click
        gs_punclass = Module1.CPTclassificazione.doubglas
        gs_classif = True
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region

End Class
