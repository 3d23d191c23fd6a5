' Partial class of a Windows Forms user control that edits a stratigraphy held in m_str and adapts
' its layout to the mode in m_mut. CtrImposta runs once to configure the numeric fields, the layer
' grid c_str, the water-table grid c_fal and the legend panels. It then calls CtrAggiorna and
' CtrAggiornaStrato. CtrAggiorna can be called again at any time to copy m_str into the controls
' and to enable or disable each control from its current state. The grids must be configured by
' CtrImposta before CtrAggiorna writes into them, because GriImposta fixes the column count that
' CtrAggiorna later indexes.
Partial Public Class CtrCtlStratigrafia
    Inherits System.Windows.Forms.UserControl

#Region " Area Dichiarazioni "

    ' ----------------------------------------------------------------------------- Dichiarazioni

#End Region

#Region " Area Imposta "

    ' -------------------------------------- Imposta (inizializzazione dei componenti funzionali)
    Private Sub CtrImposta()
        ' ------------------------------------------------------- Imposta (Singolo oggetto file)
        c_z0.NumGrandezza = UMisGrandezza.Lunghezza
        ' Every numeric field in this method uses the same rounding method, so a value shown here
        ' is formatted the same way whichever field holds it; only the physical quantity differs.
        c_z0.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        ' The period field is the only file-level field measured as time; the others in this block
        ' are lengths.
        c_pfd.NumGrandezza = UMisGrandezza.Tempo
        c_pfd.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        ' The three fields c_ctu, c_cta and c_ctl are configured identically as lengths and are
        ' later filled from the three CedimTot properties of m_str.
        c_ctu.NumGrandezza = UMisGrandezza.Lunghezza
        c_ctu.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_cta.NumGrandezza = UMisGrandezza.Lunghezza
        c_cta.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_ctl.NumGrandezza = UMisGrandezza.Lunghezza
        c_ctl.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        ' --------------------------------------------------------- Imposta (Singolo strato terreno)
        c_stra_coeter.NumGrandezza = UMisGrandezza.Pressione
        ' Single-layer fields start here; each one gets a physical quantity that decides which
        ' units it can show.
        c_stra_coeter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_fiter.NumGrandezza = UMisGrandezza.AngoloPiano
        c_stra_fiter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_suter.NumGrandezza = UMisGrandezza.Pressione
        c_stra_suter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_quter.NumGrandezza = UMisGrandezza.Pressione
        c_stra_quter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        ' UMisGrandezza.Nessuna marks a dimensionless value, so this field shows no unit.
        c_stra_rqdter.NumGrandezza = UMisGrandezza.Nessuna
        c_stra_rqdter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_mode1ter.NumGrandezza = UMisGrandezza.Pressione
        c_stra_mode1ter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_modg1ter.NumGrandezza = UMisGrandezza.Pressione
        c_stra_modg1ter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        ' Dimensionless like the other Nessuna fields in this block.
        c_stra_conu1ter.NumGrandezza = UMisGrandezza.Nessuna
        c_stra_conu1ter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_modeuter.NumGrandezza = UMisGrandezza.Pressione
        c_stra_modeuter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_modguter.NumGrandezza = UMisGrandezza.Pressione
        c_stra_modguter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_gdter.NumGrandezza = UMisGrandezza.PesoDiVolume
        c_stra_gdter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_gtter.NumGrandezza = UMisGrandezza.PesoDiVolume
        c_stra_gtter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_ocrter.NumGrandezza = UMisGrandezza.Nessuna
        c_stra_ocrter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        ' Both velocity fields share the quantity, but only c_stra_vester below overrides the unit
        ' index.
        c_stra_kidter.NumGrandezza = UMisGrandezza.Velocita
        c_stra_kidter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_vester.NumGrandezza = UMisGrandezza.Velocita
        ' Only field in this method given an explicit unit index, so it starts in unit 2 of the
        ' velocity list instead of the default.
        c_stra_vester.NumIndiceUnita = 2
        c_stra_vester.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_drter.NumGrandezza = UMisGrandezza.Nessuna
        c_stra_drter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_d50ter.NumGrandezza = UMisGrandezza.Lunghezza
        c_stra_d50ter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_wlter.NumGrandezza = UMisGrandezza.Nessuna
        c_stra_wlter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        c_stra_wpter.NumGrandezza = UMisGrandezza.Nessuna
        c_stra_wpter.NumOpzioni.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.OttimizzazioneBirrario

        ' ---------------------------------------------------- Imposta (Griglia elenco di stringhe)
        c_str.GriImposta(CtrGriStringhe.TabModo.EstesaColonna, 2, False)
        ' GriImposta above created two columns, so only indexes 0 and 1 are valid here; column 0
        ' holds text and column 1 a number.
        c_str.GriTitoloColonne(0).Titolo = "Nome"
        c_str.GriTitoloColonne(0).Descrizione = "Nome dello strato"
        c_str.GriTitoloColonne(0).Larghezza = 120
        c_str.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Testo
        c_str.GriTitoloColonne(1).Titolo = "H"
        c_str.GriTitoloColonne(1).Descrizione = "Altezza dello strato"
        c_str.GriTitoloColonne(1).Larghezza = 70
        c_str.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_str.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        ' The height column is a length shown in unit index 0 with the Partenza rounding method,
        ' unlike the separate fields above.
        c_str.GriTitoloColonne(1).TipoDatoIndiceUnita = 0
        c_str.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Partenza
        ' OrdineBase is set per numeric column; the lengths here and in c_fal use -2 and the gw
        ' column uses -5.
        c_str.GriTitoloColonne(1).TipoDatoOpzioniNumero.OrdineBase = -2

        ' ------------------------------------- Imposta (Griglia elenco delle superfici di falda)
        c_fal.GriImposta(CtrGriStringhe.TabModo.EstesaColonna, 6, False)
        ' Six columns were created for c_fal, and CtrAggiorna fills indexes 0 to 5 in this order:
        ' start level, end level, gw flag, gw, Zp flag, piezometric level.
        c_fal.GriTitoloColonne(0).Titolo = "Z. ini."
        c_fal.GriTitoloColonne(0).Descrizione = "Quota iniziale"
        c_fal.GriTitoloColonne(0).Larghezza = 70
        c_fal.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_fal.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_fal.GriTitoloColonne(0).TipoDatoIndiceUnita = 0
        c_fal.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Partenza
        c_fal.GriTitoloColonne(0).TipoDatoOpzioniNumero.OrdineBase = -2
        c_fal.GriTitoloColonne(1).Titolo = "Z. fin."
        c_fal.GriTitoloColonne(1).Descrizione = "Quota finale"
        c_fal.GriTitoloColonne(1).Larghezza = 70
        c_fal.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_fal.GriTitoloColonne(1).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_fal.GriTitoloColonne(1).TipoDatoIndiceUnita = 0
        c_fal.GriTitoloColonne(1).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Partenza
        c_fal.GriTitoloColonne(1).TipoDatoOpzioniNumero.OrdineBase = -2
        c_fal.GriTitoloColonne(2).Titolo = "gw nota"
        c_fal.GriTitoloColonne(2).Descrizione = "Stabilisce se il peso di volume è noto"
        c_fal.GriTitoloColonne(2).Larghezza = 70
        ' Boolean column filled from GwDef; it is paired with the numeric gw column 3.
        c_fal.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Booleano
        c_fal.GriTitoloColonne(3).Titolo = "gw"
        c_fal.GriTitoloColonne(3).Descrizione = "Peso di volume"
        c_fal.GriTitoloColonne(3).Larghezza = 70
        c_fal.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_fal.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.PesoDiVolume
        c_fal.GriTitoloColonne(3).TipoDatoIndiceUnita = 0
        c_fal.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Partenza
        ' Differs from the length columns, which use -2.
        c_fal.GriTitoloColonne(3).TipoDatoOpzioniNumero.OrdineBase = -5
        c_fal.GriTitoloColonne(4).Titolo = "Usa Zp"
        c_fal.GriTitoloColonne(4).Descrizione = "Usa quota piezometrica"
        c_fal.GriTitoloColonne(4).Larghezza = 70
        ' Boolean column filled from UsaZp; it is paired with the piezometric level in column 5.
        c_fal.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.Booleano
        c_fal.GriTitoloColonne(5).Titolo = "Z. piez."
        c_fal.GriTitoloColonne(5).Descrizione = "Quota piezometrica"
        c_fal.GriTitoloColonne(5).Larghezza = 70
        c_fal.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.Numero
        c_fal.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Lunghezza
        c_fal.GriTitoloColonne(5).TipoDatoIndiceUnita = 0
        c_fal.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Partenza
        c_fal.GriTitoloColonne(5).TipoDatoOpzioniNumero.OrdineBase = -2

        ' ------------------------------------------------------------- Imposta (Legenda colori)
        Me.c_pan_ter0.BackColor = AppColoriStandard.ColoreTerrenoNonCoesivo
        ' The legend panels follow a repeating pattern: 0, 3 and 6 use the non-cohesive colour, 1,
        ' 4 and 7 the cohesive colour, 2 the rock colour, and 5 the application's light background
        ' colour.
        Me.c_pan_ter1.BackColor = AppColoriStandard.ColoreTerrenoCoesivo
        Me.c_pan_ter2.BackColor = AppColoriStandard.ColoreRoccia
        Me.c_pan_ter3.BackColor = AppColoriStandard.ColoreTerrenoNonCoesivo
        Me.c_pan_ter4.BackColor = AppColoriStandard.ColoreTerrenoCoesivo
        Me.c_pan_ter5.BackColor = App.ColoreSfondoOmniaChiaro
        Me.c_pan_ter6.BackColor = AppColoriStandard.ColoreTerrenoNonCoesivo
        Me.c_pan_ter7.BackColor = AppColoriStandard.ColoreTerrenoCoesivo

        ' ------------------------------------------- Imposta (controlli che compongono la finestra)
        CtrAggiorna()

        ' --------------------------------------------- Imposta (controlli relativi agli oggetti selezionati)
        CtrAggiornaStrato()
    End Sub

#End Region
#Region " Area Aggiorna "

    ' ------------------------------------------- Aggiorna (controlli che compongono la finestra)
    Private Sub CtrAggiorna()

        ' The mode decides the layout: Selezione collapses both split containers' first panels and
        ' hides tab c_tab0, and every other mode shows them.
        Select Case m_mut

            Case Modalita.Selezione
                ' ------------------------------------------------------------------------------ 
                c_spl0.Panel1Collapsed = True
                ' c_spl0 and c_spl1 are always collapsed or expanded together.
                c_spl1.Panel1Collapsed = True
                ' The Contains check lets CtrAggiorna run repeatedly in this mode without trying
                ' to remove a page that is already gone.
                If c_tab.TabPages.Contains(c_tab0) Then c_tab.TabPages.Remove(c_tab0)

            Case Else
                ' ------------------------------------------------------------------------------ 
                c_spl0.Panel1Collapsed = False
                c_spl1.Panel1Collapsed = False
                ' The page is inserted only when absent, so repeated refreshes never add it twice.
                If c_tab.TabPages.Contains(c_tab0) = False Then
                    ' The page is inserted at index 0 and selected only when it is re-added; a
                    ' refresh that finds it already present leaves the user's current tab alone.
                    c_tab.TabPages.Insert(0, c_tab0)
                    c_tab.SelectedIndex = 0
                End If

        End Select

        ' With no stratigraphy loaded, every field is blanked and disabled; with one loaded, the
        ' fields are enabled first and then filled.
        If m_str Is Nothing Then
            ' ----------------------------------------------------------    AREA STRATIGRAFIA  
            c_nom.Text = String.Empty
            c_nom.Enabled = False
            c_nom_lbl.Enabled = False

            c_note.Text = String.Empty
            c_note.Enabled = False
            c_note_lbl.Enabled = False

            ' Numeric fields are reset to 0 rather than left showing the values of a previously
            ' loaded stratigraphy.
            c_z0.NumValore = 0
            c_z0.Enabled = False
            c_z0_lbl.Enabled = False

            c_pfd.NumValore = 0
            c_pfd.Enabled = False
            c_pfd_lbl.Enabled = False

            c_ctu.NumValore = 0
            c_ctu.Enabled = False
            c_ctu_lbl.Enabled = False

            c_cta.NumValore = 0
            c_cta.Enabled = False
            c_cta_lbl.Enabled = False

            c_ctl.NumValore = 0
            c_ctl.Enabled = False
            c_ctl_lbl.Enabled = False

            ' Setting the row count to 0 empties the grid, so no stale layers remain while it is
            ' disabled.
            c_str.GriNumRig = 0
            c_str.Enabled = False

            ' In this branch every layer and water-table button is disabled, including add,
            ' because there is nothing to add to.
            c_str_agg.Enabled = False
            c_str_eli.Enabled = False

            c_str_ins.Enabled = False
            c_str_su.Enabled = False
            c_str_giu.Enabled = False

            c_str_svu.Enabled = False

            ' The water-table grid is emptied and disabled the same way as the layer grid.
            c_fal.GriNumRig = 0
            c_fal.Enabled = False

            c_fal_agg.Enabled = False
            c_fal_eli.Enabled = False

            c_fal_svu.Enabled = False

        Else
            ' Only the fields and grids are enabled here; the buttons are enabled at the end,
            ' after the grid selection is settled.
            c_nom.Enabled = True
            c_nom_lbl.Enabled = True

            c_note.Enabled = True
            c_note_lbl.Enabled = True

            c_z0.Enabled = True
            c_z0_lbl.Enabled = True

            c_pfd.Enabled = True
            c_pfd_lbl.Enabled = True

            c_ctu.Enabled = True
            c_ctu_lbl.Enabled = True

            c_cta.Enabled = True
            c_cta_lbl.Enabled = True

            c_ctl.Enabled = True
            c_ctl_lbl.Enabled = True

            c_str.Enabled = True

            c_fal.Enabled = True

            ' Values are copied straight from m_str; no conversion happens here, because the
            ' numeric controls were configured with quantity and rounding in CtrImposta.
            c_nom.Text = m_str.Nome
            c_note.Text = m_str.Note

            ' The numeric fields map to z0, PeriodoFondamentale, CedimTotSlu, CedimTotSleImm and
            ' CedimTotSleLun in order.
            c_z0.NumValore = m_str.z0

            c_pfd.NumValore = m_str.PeriodoFondamentale

            c_ctu.NumValore = m_str.CedimTotSlu

            c_cta.NumValore = m_str.CedimTotSleImm

            c_ctl.NumValore = m_str.CedimTotSleLun

            ' ------------------------------------------------------------------ Aggiorna (strato)
            c_str.GriNumRig = m_str.StrNumero
            ' The row count is set to StrNumero before the loop, so indexes 0 to StrNumero - 1 are
            ' valid. Each row gets a 1-based title and a description, the layer name in column 0
            ' and its height in column 1.
            Dim i As Integer
            For i = 0 To m_str.StrNumero - 1
                ' Row titles are 1-based; for example StrNumero = 3 gives rows 0, 1 and 2 titled
                ' "1", "2" and "3".
                c_str.GriTitoloRighe(i).Titolo = (i + 1).ToString
                c_str.GriTitoloRighe(i).Descrizione = String.Format("Strato {0}", (i + 1))
                c_str.GriValoreStringa(i, 0) = m_str(i).Nome
                c_str.GriValoreNumero(i, 1) = m_str(i).Altezza
                ' Even indexes are shaded: with three layers, rows 0 and 2 get black text on
                ' lavender and row 1 keeps the default colours.
                If i Mod 2 = 0 Then
                    c_str.GriTitoloRighe(i).UsaColoriCelle = True
                    c_str.GriTitoloRighe(i).ColTestoCelle = Color.Black
                    c_str.GriTitoloRighe(i).ColSfondoCelle = Color.Lavender
                Else
                    ' Odd rows have custom colours turned off explicitly, so they show the grid's
                    ' default colours whatever was set on that row before.
                    c_str.GriTitoloRighe(i).UsaColoriCelle = False
                End If
            Next i
            ' If layers exist but no row is selected, the first row is activated; an existing
            ' selection is kept. The button states below depend on this choice.
            If m_str.StrNumero > 0 AndAlso c_str.GriSelRig < 0 Then c_str.GriAttivaRiga(0)

            ' ------------------------------------------------------------------ Aggiorna (falda)
            c_fal.GriNumRig = m_str.FalNumero
            ' Same pattern as the layer loop, but the rows come from m_str.Falda(j) and fill six
            ' columns, with booleans in columns 2 and 4.
            Dim j As Integer
            For j = 0 To m_str.FalNumero - 1
                c_fal.GriTitoloRighe(j).Titolo = (j + 1).ToString
                c_fal.GriTitoloRighe(j).Descrizione = String.Format("Falda {0}", (j + 1))
                ' Layers are read through m_str's default indexer, while water tables are read
                ' through the Falda property.
                c_fal.GriValoreNumero(j, 0) = m_str.Falda(j).z0
                c_fal.GriValoreNumero(j, 1) = m_str.Falda(j).z1
                c_fal.GriValoreBooleano(j, 2) = m_str.Falda(j).GwDef
                c_fal.GriValoreNumero(j, 3) = m_str.Falda(j).Gw
                c_fal.GriValoreBooleano(j, 4) = m_str.Falda(j).UsaZp
                c_fal.GriValoreNumero(j, 5) = m_str.Falda(j).zp
                If j Mod 2 = 0 Then
                    c_fal.GriTitoloRighe(j).UsaColoriCelle = True
                    c_fal.GriTitoloRighe(j).ColTestoCelle = Color.Black
                    c_fal.GriTitoloRighe(j).ColSfondoCelle = Color.Lavender
                Else
                    c_fal.GriTitoloRighe(j).UsaColoriCelle = False
                End If
            Next j
            ' Same rule as for layers: the first water table is selected only when rows exist and
            ' none is selected.
            If m_str.FalNumero > 0 AndAlso c_fal.GriSelRig < 0 Then c_fal.GriAttivaRiga(0)

            ' Adding a layer is always possible while a stratigraphy is loaded, even when the grid
            ' is empty.
            c_str_agg.Enabled = True
            ' Delete and insert need a selected row; GriSelRig is negative when nothing is
            ' selected.
            c_str_eli.Enabled = (c_str.GriSelRig >= 0)

            c_str_ins.Enabled = c_str.GriSelRig >= 0
            ' Moving up needs a row above the selection, so it is disabled at row 0.
            c_str_su.Enabled = c_str.GriSelRig > 0
            ' Moving down needs a row below the selection: with 3 rows and row 2 selected, 2 < 3 -
            ' 1 is false, so it is disabled, while row 1 enables it.
            c_str_giu.Enabled = c_str.GriSelRig >= 0 AndAlso c_str.GriSelRig < c_str.GriNumRig - 1

            ' Clearing is offered only when the grid has at least one row.
            c_str_svu.Enabled = (c_str.GriNumRig > 0)

            ' The water-table buttons follow the layer rules, without insert or move.
            c_fal_agg.Enabled = True
            c_fal_eli.Enabled = (c_fal.GriSelRig >= 0)

            ' Clearing the water tables is offered only when at least one row exists.
            c_fal_svu.Enabled = (c_fal.GriNumRig > 0)
        End If

    End Sub

#End Region

End Class
