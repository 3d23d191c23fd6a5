' A dialog for editing the layer profile kept in the shared gs_* arrays: top elevation, lithology
' text, unit weight, fill pattern index and OCR of each layer, plus the thickness of the last
' layer. On load it snapshots those globals, fills the grid from them, and sizes the form by layer
' count. Each accepted grid or field edit is written straight into the globals, and most edits
' then redraw the main window through FormPrincipale. Annulla puts the snapshot back, while
' Conferma closes only once the first layer's top is zero.
Imports MideVan
Imports System.Windows.Forms

Public Class stratigrafia_new

#Region " Variabili "
    ''' <summary>
    ''' Set while AggiornaControlli writes values into the controls; the grid edit handler returns
    ''' at once while it is True.
    ''' </summary>
    Private b_eventoff As Boolean
    ''' <summary>
    ''' Snapshot taken by backup_crea and written back by backup_ripristina; only the first
    ''' bk_nrostr entries of the arrays below are meaningful.
    ''' </summary>
    Dim bk_nrostr As Integer
    ''' <summary>
    ''' Bounds of 0 to 100 give 101 slots, which covers the 100-layer limit enforced by
    ''' tasto_agg_Click.
    ''' </summary>
    Dim bk_quosup(100) As Double
    Dim bk_litolo(100) As String
    Dim bk_gamma(100) As Double
    Dim bk_punret(100) As Integer
    Dim bk_OCR(100) As Double
    Dim bk_hultst As Double
    ''' <summary>
    ''' Copies of the per-layer choices, which EliminaStrato and AggiungiStrato move with the layers.
    ''' </summary>
    Dim bk_scelte() As Array
    ''' <summary>
    ''' Main window redrawn after edits; it is used by AggiornaPrincipale and Conferma_Click, so it
    ''' must be assigned before the user edits or confirms.
    ''' </summary>
    Dim m_pri As Principale
#End Region

#Region " Properties "
    Public Property FormPrincipale() As Principale
        Get
            Return m_pri
        End Get
        Set(ByVal Value As Principale)
            m_pri = Value
        End Set
    End Property
#End Region

#Region " Sub varie "
    ''' <summary>
    ''' The backup is taken first, so a profile generated from CPT data just below is discarded
    ''' again by Annulla. The grid is then filled and the form resized.
    ''' </summary>
    Private Sub stratigrafia_new_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        ' ****** Backup ******
        backup_crea()

        ' Both Conferma and Annulla clear gs_classif, so this generation runs only on the first
        ' opening after the flag has been set.
        If gs_punpro = TipoProva.cpt And gs_classif = True Then
            ModuleCPT.CreaStratigrafiaCpt()
        End If

        ' ****** Tabella ******
        AggiornaTabella()

        ' ****** Aggiorna controlli ******
        AggiornaControlli()

        ' ****** Ridimensiona form ******
        If gs_nrostr > 5 Then
            ' Taller layout when there are more than five layers, so more grid rows show without
            ' scrolling.
            Me.Size = New System.Drawing.Size(750, 485)
        Else
            Me.Size = New System.Drawing.Size(750, 335)
        End If

        ' ****** Blocca per demo se attivo ******
        If g_dp.DemoAttiva Then
            ' In demo mode, adding layers is blocked here, and AggiornaTabella also makes the top
            ' and weight columns read-only.
            tasto_agg.Enabled = False
        Else
            tasto_agg.Enabled = True
        End If
    End Sub

    Public Sub AggiornaPrincipale()
        m_pri.CadDisegnaTutto(True)
    End Sub

    ''' <summary>
    ''' Shows the last layer thickness in centimetres (for example 3 m becomes 300), clears any
    ''' earlier error mark on that field, and shows the layer count.
    ''' </summary>
    Public Sub AggiornaControlli()
        b_eventoff = True

        ' ****** Unita' di misura ******
        num_spesultimo.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)

        ' ****** Spessore ultimo strato ******
        num_spesultimo.NumValore = UMis.ConvertiLunghezza(gs_hultst, UMis.UnitaLunghezza.Metri, UMis.UnitaLunghezza.Centimetri)
        Err.SetError(num_spesultimo, "")

        ' ****** Num. dati strati ******
        NumeroDati.Text = "Il numero di strati inseriti è: " & " " & gs_nrostr

        b_eventoff = False
    End Sub

    ''' <summary>
    ''' Copies the first gs_nrostr values of each per-layer array and the last-layer thickness. It
    ''' must run before anything changes the globals, because Annulla restores exactly this state.
    ''' </summary>
    Private Sub backup_crea()
        Dim i As Integer

        bk_nrostr = gs_nrostr
        For i = 0 To gs_nrostr - 1
            bk_quosup(i) = gs_quosup(i)
            bk_litolo(i) = gs_litolo(i)
            bk_gamma(i) = gs_gamma(i)
            bk_punret(i) = gs_punret(i)
            bk_OCR(i) = gs_OCR(i)
        Next i
        bk_hultst = gs_hultst
        ' Each choice array is cloned, so later writes into the live arrays do not reach the
        ' backup.
        bk_scelte = Array.ConvertAll(ScelteStrato(), Function(a) CType(a.Clone, Array))
    End Sub

    ''' <summary>
    ''' Returns the live global arrays themselves, in a fixed order. backup_ripristina pairs backup
    ''' and live arrays by position in this list, so an array added here is saved and restored
    ''' automatically.
    ''' </summary>
    Private Function ScelteStrato() As Array()
        Return New Array() {gs_straip, gs_spt_vs_etageo, gs_spt_dr, gs_spt_fi, gs_spt_e, gs_spt_eu, gs_spt_g, gs_spt_cu, gs_spt_m,
                            gs_spt_vs, gs_spt_liq, gs_cpt_dr, gs_cpt_fi, gs_cpt_e, gs_cpt_su, gs_cpt_g, gs_cpt_m, gs_cpt_ocr,
                            gs_cpt_k0, gs_dp_dr, gs_dp_fi, gs_dp_e, gs_dp_cu, gs_dp_m, gs_dp_g, gs_dp_eu, gs_dp_vs}
    End Function

    ''' <summary>
    ''' Restores the count, the first bk_nrostr values, the thickness and every choice array.
    ''' Entries beyond the restored count are left as they are, but they fall outside gs_nrostr.
    ''' </summary>
    Private Sub backup_ripristina()
        Dim i As Integer

        gs_nrostr = bk_nrostr
        For i = 0 To bk_nrostr - 1
            gs_quosup(i) = bk_quosup(i)
            gs_litolo(i) = bk_litolo(i)
            gs_gamma(i) = bk_gamma(i)
            gs_punret(i) = bk_punret(i)
            gs_OCR(i) = bk_OCR(i)
        Next i
        gs_hultst = bk_hultst
        For i = 0 To bk_scelte.Length - 1
            ' Copies into the existing global arrays instead of replacing them, so any other code
            ' holding those arrays sees the restored values.
            Array.Copy(bk_scelte(i), ScelteStrato()(i), bk_scelte(i).Length)
        Next i
    End Sub

    ''' <summary>
    ''' Column layout is rebuilt only when the row count differs from gs_nrostr or the grid lacks
    ''' six columns. The cell values are rewritten from the globals on every call, which makes this
    ''' the refresh step after adding, deleting or shifting layers.
    ''' </summary>
    Private Sub AggiornaTabella()
        Dim i As Integer

        ' For example, after deleting one of 4 layers GriNumRig is 4 and gs_nrostr is 3, so the
        ' grid is set up again with 3 rows.
        If gri_stratigrafia.GriNumRig <> gs_nrostr Or gri_stratigrafia.GriNumCol <> 6 Then

            ' ****** Proprieta' tabella ******
            gri_stratigrafia.GriTitoloRigAlt = 28
            gri_stratigrafia.GriTitoloColLar = 28
            gri_stratigrafia.GriImposta(gs_nrostr, 6, False)

            ' ***** Colonna - quota superiore ******
            gri_stratigrafia.GriTitoloColonne(0).Larghezza = 90
            gri_stratigrafia.GriTitoloColonne(0).ColSfondo = Color.FromArgb(255, 206, 255, 206)
            gri_stratigrafia.GriTitoloColonne(0).Titolo = "z sup."
            gri_stratigrafia.GriTitoloColonne(0).Descrizione = "|Quota superiore dello strato|"
            gri_stratigrafia.GriTitoloColonne(0).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_stratigrafia.GriTitoloColonne(0).TipoDatoGrandezza = UMisGrandezza.Lunghezza
            gri_stratigrafia.GriTitoloColonne(0).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Lunghezza)
            gri_stratigrafia.GriTitoloColonne(0).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
            gri_stratigrafia.GriTitoloColonne(0).TipoDatoOpzioniNumero.Decimali = 2
            ' Demo mode locks the top and weight columns. Lithology, pattern and OCR stay
            ' editable.
            If g_dp.DemoAttiva Then
                gri_stratigrafia.GriTitoloColonne(0).SolaLettura = True
            Else
                gri_stratigrafia.GriTitoloColonne(0).SolaLettura = False
            End If

            ' ****** Colonna - litologia ******
            gri_stratigrafia.GriTitoloColonne(1).Larghezza = 150
            gri_stratigrafia.GriTitoloColonne(1).ColSfondo = Color.FromArgb(255, 206, 255, 206)
            gri_stratigrafia.GriTitoloColonne(1).Titolo = "Descrizione litologica"
            gri_stratigrafia.GriTitoloColonne(1).Descrizione = "|Descrizione della litologia|"
            gri_stratigrafia.GriTitoloColonne(1).TipoDato = CtrGriStringhe.TabTipoDato.Stringa

            ' ****** Colonna - peso per unita' di volume ******
            gri_stratigrafia.GriTitoloColonne(2).Larghezza = 115
            gri_stratigrafia.GriTitoloColonne(2).ColSfondo = Color.FromArgb(255, 206, 255, 206)
            gri_stratigrafia.GriTitoloColonne(2).Titolo = "Peso"
            gri_stratigrafia.GriTitoloColonne(2).Descrizione = "|Peso per unità di volume|"
            gri_stratigrafia.GriTitoloColonne(2).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_stratigrafia.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.PesoDiVolume
            gri_stratigrafia.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.PesoDiVolume)
            gri_stratigrafia.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
            gri_stratigrafia.GriTitoloColonne(2).TipoDatoOpzioniNumero.Decimali = 4
            If g_dp.DemoAttiva Then
                gri_stratigrafia.GriTitoloColonne(2).SolaLettura = True
            Else
                gri_stratigrafia.GriTitoloColonne(2).SolaLettura = False
            End If

            ' ****** Colonna - riempimento, nome retino ******
            gri_stratigrafia.GriTitoloColonne(3).Larghezza = 125
            gri_stratigrafia.GriTitoloColonne(3).ColSfondo = Color.FromArgb(255, 206, 255, 206)
            gri_stratigrafia.GriTitoloColonne(3).Titolo = "Nome Retino"
            gri_stratigrafia.GriTitoloColonne(3).Descrizione = "|Riempimento - nome retino|"
            gri_stratigrafia.GriTitoloColonne(3).TipoDato = CtrGriStringhe.TabTipoDato.Elenco
            ' The grid stores the position chosen in this list, and that position is the index
            ' kept in gs_punret.
            gri_stratigrafia.GriTitoloColonne(3).TipoDatoElenco = ArrayRetini()

            ' ****** Colonna - riempimento, immagine retino ******
            gri_stratigrafia.GriTitoloColonne(4).Larghezza = 125
            gri_stratigrafia.GriTitoloColonne(4).ColSfondo = Color.FromArgb(255, 206, 255, 206)
            gri_stratigrafia.GriTitoloColonne(4).Titolo = "Immag. Retino"
            gri_stratigrafia.GriTitoloColonne(4).Descrizione = "|Riempimento - immagine retino|"
            ' This column holds no stored value; gri_stratigrafia_ISGriUserPaint draws its image
            ' from the row's pattern index.
            gri_stratigrafia.GriTitoloColonne(4).SolaLettura = True
            gri_stratigrafia.GriTitoloColonne(4).TipoDato = CtrGriStringhe.TabTipoDato.PittoGrafica

            ' ****** Colonna - OCR ******
            gri_stratigrafia.GriTitoloColonne(5).Larghezza = 45
            gri_stratigrafia.GriTitoloColonne(5).ColSfondo = Color.FromArgb(255, 206, 255, 206)
            gri_stratigrafia.GriTitoloColonne(5).Titolo = "OCR"
            gri_stratigrafia.GriTitoloColonne(5).Descrizione = "|Grado di sovraconsolidazione|"
            gri_stratigrafia.GriTitoloColonne(5).TipoDato = CtrGriStringhe.TabTipoDato.Numero
            gri_stratigrafia.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Nessuna
            gri_stratigrafia.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.Normale
            gri_stratigrafia.GriTitoloColonne(5).TipoDatoOpzioniNumero.Decimali = 1
        End If

        ' ****** Descrizione righe ******
        For i = 0 To gs_nrostr - 1
            ' Tops are kept in metres and given in centimetres, and weights are given as the
            ' stored value divided by 10000. For example -2.5 becomes -250 and 18000 becomes 1.8.
            ' The edit handler converts back with the same factors.
            gri_stratigrafia.GriTitoloRighe(i).Altezza = 50
            gri_stratigrafia.GriTitoloRighe(i).ColSfondo = Color.FromArgb(255, 206, 255, 206)
            gri_stratigrafia.GriTitoloRighe(i).Titolo = i + 1
            gri_stratigrafia.GriTitoloRighe(i).Descrizione = "Strato " & CType(i + 1, String)

            ' ****** Colonna 0 : quota superiore, z sup. ******
            gri_stratigrafia.GriValoreNumero(i, 0) = (gs_quosup(i) * 100)

            ' ****** Colonna 1 : litologia ******
            gri_stratigrafia.GriValoreStringa(i, 1) = gs_litolo(i)

            ' ****** Colonna 2 : peso spec. ******
            gri_stratigrafia.GriValoreNumero(i, 2) = (gs_gamma(i) / 10000)

            ' ****** Colonna 3 : riempimento, punto retino ******
            gri_stratigrafia.GriValoreIndice(i, 3) = gs_punret(i)

            ' ****** Colonna 5 : OCR ******
            gri_stratigrafia.GriValoreNumero(i, 5) = gs_OCR(i)

        Next i

        ' --------x-------- Fine modulo -------x-------

    End Sub

    ''' <summary>
    ''' Validates each grid edit by column. An accepted value is written at once into the matching
    ''' global array, and e.ConsentiModifica tells the grid whether to keep the new text.
    ''' </summary>
    Private Sub gri_stratigrafia_ISGriTextChanging(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriTextChangingEventArgs) Handles gri_stratigrafia.ISGriTextChanging
        Dim cond_errore As Boolean

        ' While controls are being filled, it returns before checking anything and before writing
        ' to the globals.
        If b_eventoff Then Exit Sub
        cond_errore = False

        Select Case e.ICol
            ' ****** Quota superiore ******
            Case 0
                ' Tops are zero or negative, and each top must lie strictly between its
                ' neighbours. With tops 0, -2 and -5 m, typing -300 in row 1 gives -3 m and is
                ' accepted. Typing -600 gives -6 m, which is not above -5, so it is rejected.
                ' Positive input is always refused.
                If e.ValoreNumeroNuovo <= 0 Then
                    ' Row 0 is refused for every value, so the first layer's top can only change
                    ' through the shift offered in Conferma_Click.
                    If e.IRig = 0 Then
                        e.ConsentiModifica = False
                        cond_errore = True
                    End If
                    ' The new top must be strictly lower than the top of the layer above.
                    If e.IRig > 0 AndAlso e.ValoreNumeroNuovo / 100 >= gs_quosup(e.IRig - 1) Then
                        e.ConsentiModifica = False
                        cond_errore = True
                    End If
                    ' The new top must be strictly higher than the top of the layer below, unless
                    ' this is the last layer.
                    If e.IRig < gs_nrostr - 1 AndAlso e.ValoreNumeroNuovo / 100 <= gs_quosup(e.IRig + 1) Then
                        e.ConsentiModifica = False
                        cond_errore = True
                    End If

                    If Not cond_errore Then
                        gs_quosup(e.IRig) = e.ValoreNumeroNuovo / 100
                        e.ConsentiModifica = True
                        AggiornaPrincipale()
                    End If

                Else
                    e.ConsentiModifica = False
                End If

                ' ****** Litologia ******
            Case 1
                ' An empty lithology text is refused, so every layer keeps a non-empty
                ' description.
                If e.ValoreStringaNuovo <> "" Then
                    gs_litolo(e.IRig) = e.ValoreStringaNuovo
                    e.ConsentiModifica = True
                    AggiornaPrincipale()
                Else
                    e.ConsentiModifica = False
                End If

                ' ****** Peso specifico ******
            Case 2
                If e.ValoreNumeroNuovo > 0 Then
                    e.ConsentiModifica = True
                    ' Weight must be positive and is stored times 10000. Weight and OCR edits
                    ' update the globals without calling AggiornaPrincipale.
                    gs_gamma(e.IRig) = e.ValoreNumeroNuovo * 10000

                Else
                    e.ConsentiModifica = False
                End If

                ' ******  Riempimento - punto retino ******
            Case 3
                ' The list selection becomes the layer's pattern index. The grid is refreshed so
                ' column 4 repaints with the new image.
                gs_punret(e.IRig) = e.ValoreElencoStringheNuovo
                e.ConsentiModifica = True
                gri_stratigrafia.Refresh()
                AggiornaPrincipale()

                ' ****** Riempimento - immagine retino ******
            Case 4
                ' non faccio niente

                ' ****** OCR ******
            Case 5
                ' OCR accepts zero and any positive number.
                If e.ValoreNumeroNuovo >= 0 Then
                    e.ConsentiModifica = True
                    gs_OCR(e.IRig) = e.ValoreNumeroNuovo
                Else
                    e.ConsentiModifica = False
                End If

            Case Else
                e.ConsentiModifica = False
        End Select
    End Sub

    ''' <summary>
    ''' Fills each cell of column 4 with the image for that row's pattern index, stretched to the
    ''' cell rectangle.
    ''' </summary>
    Private Sub gri_stratigrafia_ISGriUserPaint(ByVal sender As Object, ByVal e As MideVan.CtrGriStringhe.ISGriUserPaintEventArgs) Handles gri_stratigrafia.ISGriUserPaint
        Dim img_imm As Image
        ' ****** Riempimento - immagine retino ******
        If e.ICol = 4 Then
            img_imm = RetinoImmagine(gs_punret(e.IRig))
            e.Graphics.DrawImage(img_imm, e.Rettangolo)
        End If
    End Sub

    ''' <summary>
    ''' Returns 64 pattern names. The position of each name is the index saved in gs_punret and
    ''' passed to RetinoImmagine, so reordering or inserting entries changes the pattern of layers
    ''' already saved.
    ''' </summary>
    Private Function ArrayRetini() As String()
        Dim s(63) As String

        s(0) = "Arenarie"
        s(1) = "Argilla alt.plast."
        s(2) = "Argilla bas.plast."
        s(3) = "Argilla limosa"
        s(4) = "Argilla marnosa"
        s(5) = "Argilla med.plast."
        s(6) = "Argilla sabbiosa"
        s(7) = "Argilliti"
        s(8) = "Argilliti scagl."
        s(9) = "Fossili"
        s(10) = "Ghiaia 1"
        s(11) = "Ghiaia 2"
        s(12) = "Ghiaia 3"
        s(13) = "Ghiaia 4"
        s(14) = "Ghiaia 5"
        s(15) = "Ghiaia eterom 1"
        s(16) = "Ghiaia eterom 2"
        s(17) = "Limo"
        s(18) = "Limo sabbioso 1"
        s(19) = "Limo sabbioso 2"
        s(20) = "Limo argilloso"
        s(21) = "Marna"
        s(22) = "Marna argillosa"
        s(23) = "Marna calcarea"
        s(24) = "Roccia 1"
        s(25) = "Roccia 2"
        s(26) = "Roccia 3"
        s(27) = "Roccia 4"
        s(28) = "Roccia 5"
        s(29) = "Roccia 6"
        s(30) = "Roccia calcarea"
        s(31) = "Roccia ignea 1"
        s(32) = "Roccia ignea 2"
        s(33) = "Roccia scistosa 1"
        s(34) = "Roccia scistosa 2"
        s(35) = "Sabbia argillosa"
        s(36) = "Sabbia e ghiaia"
        s(37) = "Sabbia fine 1"
        s(38) = "Sabbia fine 2"
        s(39) = "Sabbia fine 3"
        s(40) = "Sabbia grossa 1"
        s(41) = "Sabbia grossa 2"
        s(42) = "Sabbia grossa 3"
        s(43) = "Sabbia limosa"
        s(44) = "Sabbia media 1"
        s(45) = "Sabbia media 2"
        s(46) = "Sabbia media 3"
        s(47) = "Sab Con Fine Plast"
        s(48) = "Terra 1"
        s(49) = "Terra 2"
        s(50) = "Terra 3"
        s(51) = "Terra 4"
        s(52) = "Terra 5"
        s(53) = "Terra piroclastica"
        s(54) = "Terra riporto 1"
        s(55) = "Terra riporto 2"
        s(56) = "Terra vegetale 1"
        s(57) = "Terra vegetale 2"
        s(58) = "Terreno organico"
        s(59) = "Torba 1"
        s(60) = "Torba 2"
        s(61) = "Travertino"
        s(62) = "Tufo vulcanico 1"
        s(63) = "Tufo vulcanico 2"

        Return s
    End Function


    ''' <summary>
    ''' The field is in centimetres and gs_hultst is kept in metres.
    ''' </summary>
    Private Sub num_spesultimo_ISNumTextChanging(ByVal sender As System.Object, ByVal e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles num_spesultimo.ISNumTextChanging
        Err.SetError(num_spesultimo, "")
        ' Accepts 50 up to but not including 10000 cm, that is 0.5 m to just under 100 m. For
        ' example 250 is stored as 2.5 m. Other values leave gs_hultst unchanged and show an error
        ' mark on the field.
        If e.ValoreNuovo >= 50 And e.ValoreNuovo < 10000 Then
            e.ConsentiModifica = True
            gs_hultst = UMis.ConvertiLunghezza(e.ValoreNuovo, UMis.UnitaLunghezza.Centimetri, UMis.UnitaLunghezza.Metri)
            AggiornaControlli()
            AggiornaPrincipale()
        Else
            Err.SetError(num_spesultimo, "Valore non corretto")
        End If
    End Sub

    Private Sub tasto_agg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tasto_agg.Click
        Dim i_rigda As Integer, i_rigsel As Integer

        ' ****** Se raggiunto il nro. max di strati stop ******
        If gs_nrostr = 100 Then
            ' Stops at 100 layers, the limit of the fixed-size global and backup arrays.
            MessageBox.Show("Raggiunto il numero limite di strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' ****** Cerco di ottenere le righe selezionate ******
        If gri_stratigrafia.GriSelRighe(i_rigda, i_rigsel) > 0 Then
            ' With a selection, the new layer goes in at the first selected row. A selection
            ' starting at row 0 is refused, because no layer can sit above the zero top.
            If i_rigda = 0 Then
                MessageBox.Show("Impossibile aggiungere strati sopra la quota 0 m.", "IS GeoStrati", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            AggiungiStrato(i_rigda)
        Else
            ' Without a selection, a layer is appended 3 m below the previous top, copying its
            ' weight, pattern and OCR. For example, a last top of -6 m gives -9 m.
            gs_litolo(gs_nrostr) = "Strato " & CType(gs_nrostr + 1, String)
            gs_quosup(gs_nrostr) = gs_quosup(gs_nrostr - 1) - 3
            gs_gamma(gs_nrostr) = gs_gamma(gs_nrostr - 1)
            gs_punret(gs_nrostr) = gs_punret(gs_nrostr - 1)
            gs_OCR(gs_nrostr) = gs_OCR(gs_nrostr - 1)
            gs_nrostr = gs_nrostr + 1
            i_rigda = gs_nrostr - 1
        End If

        ' Refreshes the grid, the drawing and the count label, then activates the new or inserted
        ' row's first cell. Row 0 is not reselected.
        AggiornaTabella()
        gri_stratigrafia.Invalidate()
        AggiornaPrincipale()
        ' ****** Num. dati strati ******
        NumeroDati.Text = "Il numero di strati inseriti è: " & " " & gs_nrostr

        ' ****** Cerco di ripristinare le righe selezionate ******
        If i_rigda > 0 Then
            gri_stratigrafia.GriAttivaCella(i_rigda, 0)
        End If

    End Sub

    ''' <summary>
    ''' Removes layers according to the grid selection but never goes below one layer. Afterwards it
    ''' refreshes the grid, the drawing and the count, then reselects a row.
    ''' </summary>
    Private Sub tasto_eli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tasto_eli.Click
        Dim i_rigda As Integer = -1, i_rigsel As Integer, i As Integer, j As Integer

        ' ****** Se raggiunto il nro. minimo di strati stop ******
        If gs_nrostr = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' ****** Cerco di ottenere le righe selezionate ******
        If gri_stratigrafia.GriSelRighe(i_rigda, i_rigsel) = gs_nrostr Then
            MessageBox.Show("Impossibile eliminare tutti gli strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' When every row is selected, a warning is shown and all layers except the first are
            ' removed. It runs from the last index down, so indexes not yet deleted keep their
            ' positions.
            For i = gs_nrostr - 1 To 1 Step -1
                EliminaStrato(i)
            Next i
            i_rigda = 0
        ElseIf gri_stratigrafia.GriSelRighe(i_rigda, i_rigsel) > 0 Then
            ' Deletes at the same index once for each selected row, because each deletion moves
            ' the following layers up into it. For example, selecting rows 2 to 4 deletes index 2
            ' three times.
            For j = i_rigda To i_rigsel
                EliminaStrato(i_rigda)
            Next j
            ' If the removed block ended the profile, the first selected index no longer exists,
            ' so selection falls back to row 0, which is not reselected.
            If i_rigda > gs_nrostr - 1 Then
                i_rigda = 0
            End If
        Else
            ' With no selection, the last layer is dropped by lowering the count alone; its values
            ' stay in the arrays.
            gs_nrostr = gs_nrostr - 1
            ' The grid still has the old row count here, so this is the index of the new last
            ' layer.
            i_rigda = gri_stratigrafia.GriNumRig - 2
        End If

        AggiornaTabella()
        gri_stratigrafia.Invalidate()
        AggiornaPrincipale()

        ' ****** Num. dati strati ******
        NumeroDati.Text = "Il numero di strati inseriti è: " & " " & gs_nrostr

        ' ****** Cerco di ripristinare le righe selezionate ******
        If i_rigda > 0 Then
            gri_stratigrafia.GriAttivaCella(i_rigda, 0)
        End If


    End Sub

    ''' <summary>
    ''' Keeps only the first layer by setting the count to 1. The other values stay in the arrays
    ''' until they are overwritten.
    ''' </summary>
    Private Sub ElimTutti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ElimTutti.Click
        ' ****** Se raggiunto il nro. minimo di strati stop ******
        If gs_nrostr = 1 Then
            MessageBox.Show("Raggiunto il numero minimo di strati.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        gs_nrostr = 1
        AggiornaTabella()
        AggiornaPrincipale()
        ' ****** Num. dati strati ******
        NumeroDati.Text = "Il numero di strati inseriti è: " & " " & gs_nrostr

    End Sub

    ''' <summary>
    ''' The dialog closes only when the first top is exactly zero. Otherwise the user may shift the
    ''' whole profile and then confirm again.
    ''' </summary>
    Private Sub Conferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Conferma.Click
        Dim i_eli As DialogResult, i As Integer, d_tra As Double

        If gs_quosup(0) <> 0 Then
            i_eli = MessageBox.Show("La quota del primo strato deve essere uguale a zero." & ControlChars.NewLine & _
                "Si vuole che il programma ricalcoli automaticamente le quote?" & ControlChars.NewLine & _
                "Rispondendo no non verrà modificato niente.", "IS GeoStrati", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If i_eli = DialogResult.Yes Then
                ' Adds the same offset to every top, so thicknesses and order are kept. For
                ' example, tops of -1 and -3 m become 0 and -2 m.
                d_tra = gs_quosup(0) * -1
                For i = 0 To gs_nrostr - 1
                    gs_quosup(i) = gs_quosup(i) + d_tra
                Next
                AggiornaTabella()
            End If
        Else
            ' Confirming keeps the edited globals and clears gs_classif, so the next load does not
            ' rebuild the profile from CPT data.
            gs_classif = False
            m_pri.CadDisegnaTutto(True)
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Puts back the state saved when the form loaded, clears gs_classif, redraws the main window
    ''' and closes.
    ''' </summary>
    Private Sub Annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Annulla.Click

        gs_classif = False
        Call backup_ripristina()
        ' **** Aggiornamento ******
        AggiornaPrincipale()
        Me.Close()
    End Sub


#End Region

    Private Sub bt_maunale1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_maunale1.Click
        ' ****** Apertura file su manuale puntuale ******
        Try
            ' Any exception while opening the manual at this reference is caught and reported to
            ' the user.
            MideVan03.Module1.ApriManuale("", "[Rif.1]", "75")
        Catch ex As Exception
            MessageBox.Show("Errore nell'apertura puntuale del manuale, aprire la versione .pdf con l'apposito tasto.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
