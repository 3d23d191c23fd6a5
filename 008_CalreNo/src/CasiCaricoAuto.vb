' Edits the load cases stored in the shared PL2_cascar_* arrays for the PL1_n_plinti points. The
' upper grid CtrGri_casiCarico has one row per case: name, type, description, coefficient and
' seismic flag. The lower grid CtrGri_caso shows N, Mx, My, Tx and Ty for every point and sextet
' of the case whose index is held in m_pca. For display, data goes from the arrays through the two
' AggiornaControlli* refresh methods into the grids; edits come back through the ISGriTextChanging
' handlers, which write each accepted value straight into the arrays. Add, duplicate, delete,
' reset and clipboard import change the arrays and the case count first and refresh afterwards,
' and each change clears RelazioneOk.
Option Strict On
Imports MideVan
Imports MideVan.CtrGriStringhe
Public Class CasiCaricoAuto
    ''' <summary>
    ''' Index of the case shown in the lower grid, or -1 when none is shown. The lower-grid edit
    ''' handler and the assign and zero buttons exit when it is negative. Selection, add and
    ''' duplicate set it; delete and reset put it back to -1.
    ''' </summary>
    Private m_pca As Integer = -1 'indice del caso di carico selezionato

#Region "Gestione Form"

    ''' <summary>
    ''' Form widths in pixels. WDT_MIN is the compact layout used on load and when the selection is
    ''' cleared. WDT_MAX is the wide layout, set whenever a case is selected, added or duplicated.
    ''' </summary>
    Const WDT_MIN As Integer = 433
    Const WDT_MAX As Integer = 888
    ''' <summary>
    ''' Main form, set from outside through FormPrincipale. Button1_Click and btn_casi_conf_Click
    ''' call through it, so it must be assigned before either button is used.
    ''' </summary>
    Private m_prc As Principale
    ''' <summary>
    ''' Gives the five single-value inputs used by bt_assegnaSoll the unit index of their quantity:
    ''' force for N, Tx and Ty, and moment for Mx and My. Then it fills the grids from the shared
    ''' arrays and opens narrow.
    ''' </summary>
    Private Sub CombCaricoAuto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' imposta unita di misura
        Me.c_N.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
        Me.c_Mx.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.CoppiaXForza)
        Me.c_My.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.CoppiaXForza)
        Me.c_Tx.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
        Me.c_Ty.NumIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)

        ' Mirrors the shared tamponature flag into the checkbox. If this changes the box's state,
        ' cb_tamp_CheckedChanged runs and clears RelazioneOk. The flag is written back only by
        ' btn_casi_conf_Click.
        If PL2_cascar_tamp_usa = True Then Me.cb_tamp.Checked = True Else Me.cb_tamp.Checked = False
        ' aggiorna controlli
        Me.AggiornaControlli()
        Me.Width = WDT_MIN
    End Sub

    Public Property FormPrincipale() As Principale
        Get
            Return m_prc
        End Get
        Set(ByVal value As Principale)
            m_prc = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the list shown in the type column, where the stored cell value is the position in
    ''' this list. The Select Case in AggiornaControlliGrigliaCombAuto and the one in
    ''' CtrGri_casiCarico_ISGriTextChanging both rely on exactly this order. Moving or inserting an
    ''' entry means changing both mappings; for example, picking "SLD" stores index 5, which becomes
    ''' tipo_cas.SLD.
    ''' </summary>
    Private Function ArrayTipiCasi() As String()
        Dim elenco(9) As String
        elenco(0) = "Tens.Amm."
        elenco(1) = "SLU"
        elenco(2) = "Rara"
        elenco(3) = "Frequente"
        elenco(4) = "Quasi Perm."
        elenco(5) = "SLD"
        elenco(6) = "Non Utiliz."
        elenco(7) = "Spost. Sism."
        elenco(8) = "SLU_Geo"
        elenco(9) = "SLU_EQU"
        Return elenco
    End Function


#End Region
#Region "Eventi Click"

    ''' <summary>
    ''' The two resize buttons only switch between the compact and wide widths; no data is touched.
    ''' </summary>
    Private Sub btn_ridim_meno_Click(sender As System.Object, e As System.EventArgs) Handles btn_ridim_meno.Click
        Me.Width = WDT_MIN
    End Sub

    Private Sub btn_ridim_piu_Click(sender As System.Object, e As System.EventArgs) Handles btn_ridim_piu.Click
        Me.Width = WDT_MAX
    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' In a single-line If, both statements after Then are conditional. The conventions form is
        ' therefore created and added to the main form's owned forms only once, and later clicks
        ' reuse and re-show the same instance without making it modal.
        If m_prc.of_convenzioni Is Nothing Then m_prc.of_convenzioni = New Convenzioni : m_prc.AddOwnedForm(m_prc.of_convenzioni)
        m_prc.of_convenzioni.Show()


    End Sub
    Private Sub btn_casi_conf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_casi_conf.Click
        ' The tamponature choice reaches the shared flag only on confirm. Grid edits have already
        ' been written to the arrays as they were typed, so closing by any other path keeps those
        ' edits but not this flag.
        If cb_tamp.Checked = True Then PL2_cascar_tamp_usa = True Else PL2_cascar_tamp_usa = False
        ' imposta forcedialogresult
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' aggiorna info...
        m_prc.TestoInfoGenerali(False)
        ' aggiorna semaforini
        m_prc.AggiornaSemaforini()
        ' esci.
        Me.Close()
    End Sub

#End Region

    ' aggiorna controlli
    Public Sub AggiornaControlli()
        Me.AggiornaControlliGrigliaCombAuto()
    End Sub
#Region "Aggiornamento Griglie Combinazioni Carico"

    ''' <summary>
    ''' Rebuilds the upper grid from PL2_cascar_num and the per-case arrays. Row i shows case i.
    ''' Column layout and titles are applied only when the grid size has changed, while cell values
    ''' are rewritten on every call, so it is cheap to call after any single edit.
    ''' </summary>
    Private Sub AggiornaControlliGrigliaCombAuto()
        Dim i As Integer
        ' pulisci griglia combinazioni
        If PL1_n_plinti = 0 Then
            Me.CtrGri_casiCarico.GriImposta(0, 0, False)
            Me.CtrGri_casiCarico.Enabled = False
            Exit Sub
        Else
            Me.CtrGri_casiCarico.Enabled = True
        End If
        ' imposta titoli e dimensioni griglia
        If Me.CtrGri_casiCarico.GriNumRig <> PL2_cascar_num Or Me.CtrGri_casiCarico.GriNumCol <> 5 Then
            ' dimensione
            Me.CtrGri_casiCarico.GriImposta(PL2_cascar_num, 5, False)
            ' titoli colonna
            Me.CtrGri_casiCarico.GriTitoloColonne(0).Titolo = "Nome"
            Me.CtrGri_casiCarico.GriTitoloColonne(0).Descrizione = "nome del caso di carico creato"
            Me.CtrGri_casiCarico.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
            Me.CtrGri_casiCarico.GriTitoloColonne(0).Larghezza = 50
            Me.CtrGri_casiCarico.GriTitoloColonne(1).Titolo = "Tipo"
            Me.CtrGri_casiCarico.GriTitoloColonne(1).Descrizione = "tipologia di caso di carico"
            Me.CtrGri_casiCarico.GriTitoloColonne(1).TipoDato = TabTipoDato.ElencoStringhe
            Me.CtrGri_casiCarico.GriTitoloColonne(1).TipoDatoElenco = ArrayTipiCasi()
            Me.CtrGri_casiCarico.GriTitoloColonne(1).Larghezza = 100
            Me.CtrGri_casiCarico.GriTitoloColonne(2).Titolo = "descrizione"
            Me.CtrGri_casiCarico.GriTitoloColonne(2).Descrizione = "descrizione del caso"
            Me.CtrGri_casiCarico.GriTitoloColonne(2).TipoDato = TabTipoDato.Stringa
            Me.CtrGri_casiCarico.GriTitoloColonne(2).Larghezza = 110
            Me.CtrGri_casiCarico.GriTitoloColonne(3).Titolo = "coeff.PP"
            ' The tooltip covers both uses of the coefficient; the cell itself is editable only
            ' for SLU cases, as enforced in CtrGri_casiCarico_ISGriTextChanging.
            Me.CtrGri_casiCarico.GriTitoloColonne(3).Descrizione = "- coeff. moltiplicatore peso proprio Plinto-Magrone-Rinterro (se Caso = SLU)" & vbCrLf & _
                "- coeff. moltiplicatore del carico dovuto alle tamponature, se presenti e se utilizzate"
            Me.CtrGri_casiCarico.GriTitoloColonne(3).TipoDato = TabTipoDato.NumeroIS
            Me.CtrGri_casiCarico.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NSignificativeZt
            Me.CtrGri_casiCarico.GriTitoloColonne(3).TipoDatoOpzioniNumero.OrdineBase = -2
            Me.CtrGri_casiCarico.GriTitoloColonne(3).Larghezza = 50
            Me.CtrGri_casiCarico.GriTitoloColonne(4).Titolo = "Sisma"
            Me.CtrGri_casiCarico.GriTitoloColonne(4).Descrizione = "Il caso di carico è SISMICO?"
            Me.CtrGri_casiCarico.GriTitoloColonne(4).Larghezza = 50
            Me.CtrGri_casiCarico.GriTitoloColonne(4).TipoDato = TabTipoDato.Booleano
            ' intestazione di riga
            For i = 0 To PL2_cascar_num - 1
                Me.CtrGri_casiCarico.GriTitoloColLar = 20
                Me.CtrGri_casiCarico.GriTitoloRighe(i).Titolo = (i + 1).ToString
                Me.CtrGri_casiCarico.GriTitoloRighe(i).Descrizione = (i + 1).ToString
            Next i
        End If
        ' inserisce dati
        For i = 0 To PL2_cascar_num - 1
            Me.CtrGri_casiCarico.GriValoreStringa(i, 0) = PL2_cascar_nome(i)
            Try
                ' Reverse of the mapping in CtrGri_casiCarico_ISGriTextChanging: each tipo_cas
                ' value goes to its position in ArrayTipiCasi, and tipo_cas.altro goes to 10. A
                ' value matching no case leaves the cell as it was.
                Select Case PL2_cascar_tipo(i)
                    Case tipo_cas.Tens_Amm
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 0
                    Case tipo_cas.SLU
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 1
                    Case tipo_cas.Rara
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 2
                    Case tipo_cas.Frequente
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 3
                    Case tipo_cas.Quasi_Perm
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 4
                    Case tipo_cas.SLD
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 5
                    Case tipo_cas.Non_Utiliz
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 6
                    Case tipo_cas.Spo_Sis
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 7
                    Case tipo_cas.SLU_GEO
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 8
                    Case tipo_cas.SLU_EQU
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 9
                    Case tipo_cas.altro
                        Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = 10
                    Case Else

                End Select
            Catch ex As Exception
                Me.CtrGri_casiCarico.GriValoreIndice(i, 1) = PL2_cascar_tipo(0)
            End Try
            Me.CtrGri_casiCarico.GriValoreStringa(i, 2) = PL2_cascar_desc(i)
            ' riporta il coeff. moltiplicatore SOLO se è SLU, altrimenti riporta 1
            If PL2_cascar_tipo(i) = tipo_cas.SLU Then
                Me.CtrGri_casiCarico.GriValoreNumero(i, 3) = PL2_coeffMolt(i)
            Else
                Me.CtrGri_casiCarico.GriValoreNumero(i, 3) = 1.0R
            End If
            Me.CtrGri_casiCarico.GriValoreBooleano(i, 4) = PL2_sism(i)
        Next i
    End Sub

    ''' <summary>
    ''' Rebuilds the lower grid for case indC. There is one row per point and sextet, grouped by
    ''' point: row = point * sextet count + sextet. Example: 4 points and 2 sextets give 8 rows, and
    ''' row 5 is point index 2, sextet index 1, titled "P3 S2" when imp_dw_nodobase is -1.
    ''' </summary>
    Private Sub AggiornaControlliGrigliaCombAutoValori(ByVal indC As Integer)
        Dim i As Integer
        Dim j As Integer
        '
        If PL1_n_plinti = 0 Or indC < 0 Then
            Me.CtrGri_caso.GriImposta(0, 0, False)
            Me.CtrGri_caso.Enabled = False
            Exit Sub
        Else
            Me.CtrGri_caso.Enabled = True
        End If
        ' imposta titoli e dimensioni griglia
        If Me.CtrGri_caso.GriNumRig <> PL1_n_plinti * PL2_cascar_numQuint(indC) Or Me.CtrGri_caso.GriNumCol <> 7 Then
            Me.CtrGri_caso.GriImposta(PL1_n_plinti * PL2_cascar_numQuint(indC), 7, False)
            ' titolo colonna
            Me.CtrGri_caso.GriTitoloColonne(0).Titolo = "Punto"
            Me.CtrGri_caso.GriTitoloColonne(0).Descrizione = "Punto maglia"
            Me.CtrGri_caso.GriTitoloColonne(0).TipoDato = TabTipoDato.Stringa
            Me.CtrGri_caso.GriTitoloColonne(0).Larghezza = 35
            Me.CtrGri_caso.GriTitoloColonne(1).Titolo = "Sestetto"
            Me.CtrGri_caso.GriTitoloColonne(1).Descrizione = "Sestetto agente per il caso di carico"
            Me.CtrGri_caso.GriTitoloColonne(1).TipoDato = TabTipoDato.Numero
            Me.CtrGri_caso.GriTitoloColonne(2).Titolo = "N"
            Me.CtrGri_caso.GriTitoloColonne(2).Descrizione = "Sforzo Normale"
            Me.CtrGri_caso.GriTitoloColonne(2).TipoDato = TabTipoDato.NumeroIS
            Me.CtrGri_caso.GriTitoloColonne(2).TipoDatoGrandezza = UMisGrandezza.Forza
            Me.CtrGri_caso.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
            Me.CtrGri_caso.GriTitoloColonne(2).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NSignificativeZt
            Me.CtrGri_caso.GriTitoloColonne(2).TipoDatoOpzioniNumero.OrdineBase = -2
            Me.CtrGri_caso.GriTitoloColonne(2).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
            Me.CtrGri_caso.GriTitoloColonne(3).Titolo = "Mx"
            Me.CtrGri_caso.GriTitoloColonne(3).Descrizione = "Momento lungo x"
            Me.CtrGri_caso.GriTitoloColonne(3).TipoDato = TabTipoDato.NumeroIS
            Me.CtrGri_caso.GriTitoloColonne(3).TipoDatoGrandezza = UMisGrandezza.Coppia
            Me.CtrGri_caso.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
            Me.CtrGri_caso.GriTitoloColonne(3).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NSignificativeZt
            Me.CtrGri_caso.GriTitoloColonne(3).TipoDatoOpzioniNumero.OrdineBase = -2
            Me.CtrGri_caso.GriTitoloColonne(3).Larghezza = 63
            Me.CtrGri_caso.GriTitoloColonne(3).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.CoppiaXForza)
            Me.CtrGri_caso.GriTitoloColonne(4).Titolo = "My"
            Me.CtrGri_caso.GriTitoloColonne(4).Descrizione = "Momento lungo y"
            Me.CtrGri_caso.GriTitoloColonne(4).TipoDato = TabTipoDato.NumeroIS
            Me.CtrGri_caso.GriTitoloColonne(4).TipoDatoGrandezza = UMisGrandezza.Coppia
            Me.CtrGri_caso.GriTitoloColonne(4).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
            Me.CtrGri_caso.GriTitoloColonne(4).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NSignificativeZt
            Me.CtrGri_caso.GriTitoloColonne(4).TipoDatoOpzioniNumero.OrdineBase = -2
            Me.CtrGri_caso.GriTitoloColonne(4).Larghezza = 63
            Me.CtrGri_caso.GriTitoloColonne(4).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.CoppiaXForza)

            Me.CtrGri_caso.GriTitoloColonne(5).Titolo = "Tx"
            Me.CtrGri_caso.GriTitoloColonne(5).Descrizione = "Taglio lungo x"
            Me.CtrGri_caso.GriTitoloColonne(5).TipoDato = TabTipoDato.NumeroIS
            Me.CtrGri_caso.GriTitoloColonne(5).TipoDatoGrandezza = UMisGrandezza.Forza
            Me.CtrGri_caso.GriTitoloColonne(5).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
            Me.CtrGri_caso.GriTitoloColonne(5).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NSignificativeZt
            Me.CtrGri_caso.GriTitoloColonne(5).TipoDatoOpzioniNumero.OrdineBase = -2
            Me.CtrGri_caso.GriTitoloColonne(5).Larghezza = 44
            Me.CtrGri_caso.GriTitoloColonne(5).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)

            Me.CtrGri_caso.GriTitoloColonne(6).Titolo = "Ty"
            Me.CtrGri_caso.GriTitoloColonne(6).Descrizione = "Taglio lungo y"
            Me.CtrGri_caso.GriTitoloColonne(6).TipoDato = TabTipoDato.NumeroIS
            Me.CtrGri_caso.GriTitoloColonne(6).TipoDatoGrandezza = UMisGrandezza.Forza
            Me.CtrGri_caso.GriTitoloColonne(6).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)
            Me.CtrGri_caso.GriTitoloColonne(6).TipoDatoOpzioniNumero.Arrotondamento = UMis.OpzTestoNumero.MetodoArrotondamento.NSignificativeZt
            Me.CtrGri_caso.GriTitoloColonne(6).TipoDatoOpzioniNumero.OrdineBase = -2
            Me.CtrGri_caso.GriTitoloColonne(6).Larghezza = 44
            Me.CtrGri_caso.GriTitoloColonne(6).TipoDatoIndiceUnita = g_dp.UnitaMisura.IndiceTipologia(UMisConvenzioni.Tipologia.Forza)

            ' intestazione di riga
            For i = 0 To PL1_n_plinti - 1
                For j = 0 To PL2_cascar_numQuint(indC) - 1
                    Me.CtrGri_caso.GriTitoloColLar = 55
                    ' When imp_dw_nodobase is not -1, each sextet row is titled with the case's
                    ' per-sextet text from PL2_cascar_descQuint. Otherwise the title is the
                    ' generic "P<point> S<sextet>" and the tooltip is the point's full name.
                    If imp_dw_nodobase <> -1 Then
                        Me.CtrGri_caso.GriTitoloRighe(i * PL2_cascar_numQuint(indC) + j).Titolo = PL2_cascar_descQuint(indC, j)
                        Me.CtrGri_caso.GriTitoloRighe(i * PL2_cascar_numQuint(indC) + j).Descrizione = "Sestetti ricavati dai nodi:" & vbCrLf & PL2_cascar_descQuint(indC, j)
                    Else
                        Me.CtrGri_caso.GriTitoloRighe(i * PL2_cascar_numQuint(indC) + j).Titolo = "P" & (i + 1).ToString & " S" & (j + 1).ToString
                        Me.CtrGri_caso.GriTitoloRighe(i * PL2_cascar_numQuint(indC) + j).Descrizione = NomePuntoMaglia(i, True, True, True)
                    End If
                    ' Every sextet row of a point whose type is tipo_plinto.nessuno is made
                    ' read-only; rows of all other point types are explicitly made editable again.
                    If PL1_tipo_plinto(i) = tipo_plinto.nessuno Then
                        Me.CtrGri_caso.GriTitoloRighe(i * PL2_cascar_numQuint(indC) + j).SolaLettura = True
                    Else
                        Me.CtrGri_caso.GriTitoloRighe(i * PL2_cascar_numQuint(indC) + j).SolaLettura = False
                    End If
                Next j
            Next i
        End If
        ' The arrays are indexed (case, sextet, point), the opposite order to the row layout,
        ' which groups sextets under each point. Column 1 shows the 1-based sextet number for
        ' reference and cannot be edited.
        For i = 0 To PL1_n_plinti - 1
            For j = 0 To PL2_cascar_numQuint(indC) - 1
                Me.CtrGri_caso.GriValoreStringa(i * PL2_cascar_numQuint(indC) + j, 0) = NomePuntoMaglia(i, True, False, False)
                Me.CtrGri_caso.GriValoreNumero(i * PL2_cascar_numQuint(indC) + j, 1) = j + 1
                Me.CtrGri_caso.GriValoreNumero(i * PL2_cascar_numQuint(indC) + j, 2) = PL2_cascar_N(indC, j, i)
                Me.CtrGri_caso.GriValoreNumero(i * PL2_cascar_numQuint(indC) + j, 3) = PL2_cascar_Mx(indC, j, i)
                Me.CtrGri_caso.GriValoreNumero(i * PL2_cascar_numQuint(indC) + j, 4) = PL2_cascar_My(indC, j, i)
                Me.CtrGri_caso.GriValoreNumero(i * PL2_cascar_numQuint(indC) + j, 5) = PL2_cascar_Tx(indC, j, i)

                Me.CtrGri_caso.GriValoreNumero(i * PL2_cascar_numQuint(indC) + j, 6) = PL2_cascar_Ty(indC, j, i)
            Next j
        Next i
    End Sub

    Private Sub CtrGri_casiCarico_ISGriSelectedIndexChanged(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriSelectedIndexChangedEventArgs) Handles CtrGri_casiCarico.ISGriSelectedIndexChanged
        Me.Width = WDT_MAX
        ' GriSelRig is the selected case row, or negative when none is selected; the form shrinks
        ' back and the lower grid is cleared in that case.
        Dim ical As Integer = Me.CtrGri_casiCarico.GriSelRig
        If ical >= 0 Then
            Me.lb_caso.Text = PL2_cascar_nome(ical) & " - " & PL2_cascar_tipo(ical).ToString & " - " & PL2_cascar_desc(ical)

        Else
            Me.lb_caso.Text = "Nessuno"
            Me.Width = WDT_MIN
        End If

        ' m_pca is kept in step with the selection before the lower grid is refreshed, because the
        ' lower-grid edit handler reads m_pca and not the selection.
        m_pca = ical
        AggiornaControlliGrigliaCombAutoValori(ical)
    End Sub

    Private Sub bt_cond_agg_Click(sender As System.Object, e As System.EventArgs) Handles bt_cond_agg.Click

        ' Opens CasiCaricoMan modally. The form widens only on OK, but both grids are refreshed
        ' whatever the result.
        If PL1_n_plinti = 0 Then Exit Sub
        ' apri finestra casi di carico
        Dim f As CasiCaricoMan
        Dim dr As System.Windows.Forms.DialogResult
        f = New CasiCaricoMan()
        dr = f.ShowDialog(Me)
        If f.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Me.Width = WDT_MAX
        End If

        ' aggiorna controlli
        Me.AggiornaControlli()
        Module1_plt.RelazioneOk = False

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        'simula la perdita del focus sul CheckBox di blocca tabelle
        Me.cb_casi_blocca.Checked = False
        Dim i As Integer
        ' controllo limite
        If PL1_n_plinti = 0 Then Exit Sub
        ' PL2_cascar_num is also the next free slot, so MAX_CASI caps it before any array is
        ' written.
        If PL2_cascar_num >= MAX_CASI Then
            MessageBox.Show("raggiunto massimo numero di dati!(" & MAX_CASI.ToString & ")", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.Width = WDT_MAX
        ' default
        PL2_cascar_tipo(PL2_cascar_num) = tipo_cas.SLU
        PL2_cascar_nome(PL2_cascar_num) = "Caso " & (PL2_cascar_num + 1).ToString
        PL2_cascar_desc(PL2_cascar_num) = "Nuovo caso"
        PL2_coeffMolt(PL2_cascar_num) = 1.0R
        PL2_sism(PL2_cascar_num) = False
        PL2_cascar_numQuint(PL2_cascar_num) = 1
        For i = 0 To PL1_n_plinti - 1
            PL2_cascar_N(PL2_cascar_num, 0, i) = 0.0R
            PL2_cascar_Mx(PL2_cascar_num, 0, i) = 0.0R
            PL2_cascar_My(PL2_cascar_num, 0, i) = 0.0R
            PL2_cascar_Tx(PL2_cascar_num, 0, i) = 0.0R
            PL2_cascar_Ty(PL2_cascar_num, 0, i) = 0.0R
        Next i
        ' incrementa il coutner
        PL2_cascar_num += 1
        ' interfaccia
        Me.lb_caso.Text = PL2_cascar_nome(PL2_cascar_num - 1) & " - " & PL2_cascar_desc(PL2_cascar_num - 1)
        ' aggiorna controlli
        AggiornaControlliGrigliaCombAuto()
        ' m_pca and the lower grid are set directly to the new case, and GriAttivaRiga then
        ' highlights it in the upper grid.
        m_pca = PL2_cascar_num - 1
        AggiornaControlliGrigliaCombAutoValori(PL2_cascar_num - 1)
        CtrGri_casiCarico.GriAttivaRiga(m_pca)
        ' aggiorna info...
        Module1_plt.RelazioneOk = False
    End Sub

    ''' <summary>
    ''' Locking makes both grids read-only and disables the gb_sollecXtutti group that feeds
    ''' bt_assegnaSoll; unlocking restores all three.
    ''' </summary>
    Private Sub cb_casi_blocca_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_casi_blocca.CheckedChanged
        If Me.cb_casi_blocca.Checked = True Then
            Me.CtrGri_casiCarico.GriSolaLettura = True

            Me.CtrGri_caso.GriSolaLettura = True

            Me.gb_sollecXtutti.Enabled = False
        Else
            Me.CtrGri_casiCarico.GriSolaLettura = False

            Me.CtrGri_caso.GriSolaLettura = False

            Me.gb_sollecXtutti.Enabled = True
        End If
    End Sub

    Private Sub btn_casi_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_casi_reset.Click
        ' Does nothing when there are no cases. After OK, EliminaTuttiCasiCarico runs, the upper
        ' grid shrinks, and the lower grid is refreshed from the current selection, which empties
        ' it when no row is selected. RelazioneOk is cleared even when the user cancels.
        If PL2_cascar_num <= 0 Then Exit Sub
        Dim dr As DialogResult = MessageBox.Show("Attenzione, eliminare tutti i casi di carico?", "Attenzione", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
        If dr = Windows.Forms.DialogResult.OK Then
            EliminaTuttiCasiCarico()
            ' aggiorna controlli
            AggiornaControlliGrigliaCombAuto()
            ' interfaccia
            Me.lb_caso.Text = "Nessuno"

            m_pca = -1
            AggiornaControlliGrigliaCombAutoValori(CtrGri_casiCarico.GriSelRig)

        End If
        ' aggiorna info...
        RelazioneOk = False
    End Sub

    ''' <summary>
    ''' Receives each edit in the upper grid before it is committed. It writes the new value into
    ''' the arrays for row e.IRig and sets e.ConsentiModifica to tell the grid whether to keep it.
    ''' </summary>
    Private Sub CtrGri_casiCarico_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGri_casiCarico.ISGriTextChanging
        ' esamina le varie colonne
        Select Case e.ICol
            Case 0 ' nome
                PL2_cascar_nome(e.IRig) = e.ValoreStringaNuovo
                If e.ValoreStringaNuovo <> "" Then e.ConsentiModifica = False
                e.ConsentiModifica = True

                lb_caso.Text = PL2_cascar_nome(e.IRig) & " - " & PL2_cascar_desc(e.IRig)
            Case 1 ' tipo
                ' Maps the list position chosen in the type column to tipo_cas, following
                ' ArrayTipiCasi; any position above 9 becomes tipo_cas.altro.
                Select Case e.ValoreElencoStringheNuovo
                    Case 0
                        PL2_cascar_tipo(e.IRig) = tipo_cas.Tens_Amm
                    Case 1
                        PL2_cascar_tipo(e.IRig) = tipo_cas.SLU
                    Case 2
                        PL2_cascar_tipo(e.IRig) = tipo_cas.Rara
                    Case 3
                        PL2_cascar_tipo(e.IRig) = tipo_cas.Frequente
                    Case 4
                        PL2_cascar_tipo(e.IRig) = tipo_cas.Quasi_Perm
                    Case 5
                        PL2_cascar_tipo(e.IRig) = tipo_cas.SLD
                    Case 6
                        PL2_cascar_tipo(e.IRig) = tipo_cas.Non_Utiliz
                    Case 7
                        PL2_cascar_tipo(e.IRig) = tipo_cas.Spo_Sis
                    Case 8
                        PL2_cascar_tipo(e.IRig) = tipo_cas.SLU_GEO
                    Case 9
                        PL2_cascar_tipo(e.IRig) = tipo_cas.SLU_EQU
                    Case Else
                        PL2_cascar_tipo(e.IRig) = tipo_cas.altro
                End Select
                ' For altro, Frequente, Non_Utiliz, Quasi_Perm, SLD and Spo_Sis, the description
                ' is overwritten with "(non utilizzato)". Tens_Amm, SLU, Rara, SLU_GEO and SLU_EQU
                ' keep their description.
                If PL2_cascar_tipo(e.IRig) = tipo_cas.altro _
                    Or PL2_cascar_tipo(e.IRig) = tipo_cas.Frequente _
                    Or PL2_cascar_tipo(e.IRig) = tipo_cas.Non_Utiliz _
                    Or PL2_cascar_tipo(e.IRig) = tipo_cas.Quasi_Perm _
                    Or PL2_cascar_tipo(e.IRig) = tipo_cas.SLD _
                    Or PL2_cascar_tipo(e.IRig) = tipo_cas.Spo_Sis Then
                    PL2_cascar_desc(e.IRig) = "(non utilizzato)"
                End If
                e.ConsentiModifica = True
                ' A full refresh follows a type change so that the coefficient column switches
                ' between the stored value and 1, and a replaced description appears.
                AggiornaControlliGrigliaCombAuto()
            Case 2 'descrizione
                PL2_cascar_desc(e.IRig) = e.ValoreStringaNuovo
                e.ConsentiModifica = True
                lb_caso.Text = PL2_cascar_nome(e.IRig) & " - " & PL2_cascar_tipo(e.IRig).ToString & " - " & PL2_cascar_desc(e.IRig)
            Case 3 ' coefficiente
                ' il controllo serve SOLO x case.SLU
                If PL2_cascar_tipo(e.IRig) = tipo_cas.SLU Then
                    If e.ValoreNumeroNuovo > 0.0R And e.ValoreNumeroNuovo < 10.0R Then
                        PL2_coeffMolt(e.IRig) = e.ValoreNumeroNuovo
                        e.ConsentiModifica = True
                    Else
                        e.ConsentiModifica = False
                    End If
                Else
                    e.ConsentiModifica = False
                End If
            Case 4 ' combinazione sismica
                PL2_sism(e.IRig) = e.ValoreBooleanoNuovo
            Case Else
                e.ConsentiModifica = False
        End Select
        ' aggiorna info...
        RelazioneOk = False
    End Sub

    Private Sub CtrGri_caso_ISGriPaste(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriClipboardEventArgs) Handles CtrGri_caso.ISGriPaste
        Dim i As Integer
        Dim j As Integer
        Dim rMx As Double
        Dim rMy As Double
        Dim rsx As Double
        Dim rsy As Double
        Dim rN As Double
        Dim dim_c As Integer
        Dim dim_r As Integer
        ' prendi matrice stringhe
        Call AppAppunti.CSVDimensioni(dim_r, dim_c)
        dim_r = e.NumRig
        dim_c = e.NumCol
        ' esamina csv
        Dim m As String(,) = e.Matrice
        ' aggiorna
        For i = 0 To PL1_n_plinti - 1
            For j = 0 To PL2_cascar_numQuint(CtrGri_casiCarico.GriSelRig) - 1
                Try
                    rN = Double.Parse(m(i, 2))
                    rMx = Double.Parse(m(i, 3))
                    rMy = Double.Parse(m(i, 4))
                    rsx = Double.Parse(m(i, 5))
                    rsy = Double.Parse(m(i, 6))
                Catch ex As Exception
                    ' set default
                    rN = 0.0
                    rMx = 0.0
                    rMy = 0.0
                    rsx = 0.0
                    rsy = 0.0
                End Try
            Next j
        Next i
        AggiornaControlliGrigliaCombAutoValori(CtrGri_casiCarico.GriSelRig)
    End Sub

    ''' <summary>
    ''' Receives each edit in the lower grid and stores it in the case held in m_pca. The point and
    ''' sextet are recovered from the row by integer division and remainder on the case's sextet
    ''' count. Columns 0 and 1 are display-only and are refused.
    ''' </summary>
    Private Sub CtrGri_caso_ISGriTextChanging(ByVal sender As Object, ByVal e As CtrGriStringhe.ISGriTextChangingEventArgs) Handles CtrGri_caso.ISGriTextChanging
        Dim iSoll As Integer
        Dim iPt As Integer
        Dim rigaCom As Integer = Me.m_pca
        Dim icar As Integer

        ' controlli base
        If rigaCom < 0 Then Exit Sub
        ' prendi indice di riga della combinazione
        icar = rigaCom
        ' iSoll receives the point index and iPt the sextet index. Example: with 3 sextets, row 7
        ' gives iSoll = 7 \ 3 = 2 and iPt = 7 Mod 3 = 1. Both are then used in the (case, sextet,
        ' point) order of the arrays.
        iSoll = e.IRig \ (PL2_cascar_numQuint(icar))
        iPt = e.IRig Mod (PL2_cascar_numQuint(icar))
        Select Case e.ICol
            Case 0
                e.ConsentiModifica = False
            Case 1
                e.ConsentiModifica = False
            Case 2 ' N
                PL2_cascar_N(icar, iPt, iSoll) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 3 ' Mx
                PL2_cascar_Mx(icar, iPt, iSoll) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 4 ' My
                PL2_cascar_My(icar, iPt, iSoll) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 5 ' Tx
                PL2_cascar_Tx(icar, iPt, iSoll) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
            Case 6 ' Ty
                PL2_cascar_Ty(icar, iPt, iSoll) = e.ValoreNumeroNuovo
                e.ConsentiModifica = True
        End Select
        ' aggiorna info...
        RelazioneOk = False
    End Sub

    ''' <summary>
    ''' Only the dialog result changes here: values edited in the grids are already in the shared
    ''' arrays, and the tamponature flag is left as it was.
    ''' </summary>
    Private Sub btn_casi_annulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_casi_annulla.Click
        ' imposta dialogresult
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Deletes the selected case, or the last one when no row is selected. The lower grid and m_pca
    ''' are then cleared, since the deletion may have shifted or removed the case they pointed to.
    ''' </summary>
    Private Sub bt_cond_elim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_cond_elim.Click
        If PL2_cascar_num <= 0 Then Exit Sub
        Dim acar As Integer
        acar = PL2_cascar_num - 1
        If Me.CtrGri_casiCarico.GriSelRig >= 0 Then
            acar = Me.CtrGri_casiCarico.GriSelRig
        End If
        EliminaCasoCarico(acar)
        ' aggiorna controlli
        AggiornaControlliGrigliaCombAuto()
        ' interfaccia
        Me.lb_caso.Text = "Nessuno"
        '
        m_pca = -1
        AggiornaControlliGrigliaCombAutoValori(CtrGri_casiCarico.GriSelRig)
        ' aggiorna info...
        RelazioneOk = False
    End Sub


    ''' <summary>
    ''' Hands the single-value inputs to AssegnaValoriCaso for the case in m_pca. Each value comes
    ''' with its checkbox and the rb_sollTuttiSVR choice, then the lower grid is reloaded to show
    ''' the result.
    ''' </summary>
    Private Sub bt_assegnaSoll_Click(sender As System.Object, e As System.EventArgs) Handles bt_assegnaSoll.Click
        If m_pca < 0 Then Exit Sub

        AssegnaValoriCaso(Me.m_pca, Me.c_coeff.NumValore, _
                          Me.rb_sollTuttiSVR.Checked, Me.c_N.NumValore, Me.cb_N.Checked, _
                          Me.c_Mx.NumValore, Me.cb_Mx.Checked, Me.c_My.NumValore, Me.cb_My.Checked, _
                          Me.c_Tx.NumValore, Me.cb_Tx.Checked, Me.c_Ty.NumValore, Me.cb_Ty.Checked)

        AggiornaControlliGrigliaCombAutoValori(m_pca)
        ' aggiorna info...
        Module1_plt.RelazioneOk = False

    End Sub

    ''' <summary>
    ''' The five single-value inputs accept any number typed; no range is enforced at entry.
    ''' </summary>
    Private Sub c_Mx_ISNumTextChanging(sender As System.Object, e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_Mx.ISNumTextChanging
        e.ConsentiModifica = True
    End Sub

    Private Sub c_My_ISNumTextChanging(sender As System.Object, e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_My.ISNumTextChanging
        e.ConsentiModifica = True
    End Sub

    Private Sub c_N_ISNumTextChanging(sender As System.Object, e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_N.ISNumTextChanging
        e.ConsentiModifica = True
    End Sub

    Private Sub c_Tx_ISNumTextChanging(sender As System.Object, e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_Tx.ISNumTextChanging
        e.ConsentiModifica = True
    End Sub

    Private Sub c_Ty_ISNumTextChanging(sender As System.Object, e As MideVan.CtrNumero.ISNumTextChangingEventArgs) Handles c_Ty.ISNumTextChanging
        e.ConsentiModifica = True
    End Sub

    ''' <summary>
    ''' Asks before zeroing the case in m_pca, numbering it 1-based in the prompt. On Yes, it calls
    ''' AssegnaValoriCaso with coefficient 1, the rb_sollTuttiSVR slot set to True, and every value
    ''' 0 with its flag set. The grid is refreshed and RelazioneOk cleared whatever the answer.
    ''' </summary>
    Private Sub bt_azzeraCaso_Click(sender As System.Object, e As System.EventArgs) Handles bt_azzeraCaso.Click
        If m_pca < 0 Then Exit Sub

        Dim dr As System.Windows.Forms.DialogResult = MessageBox.Show(String.Format("Azzerare tutte le sollecitazioni per il Caso {0}?", m_pca + 1), _
                        "Attenzione", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
        If dr = Windows.Forms.DialogResult.Yes Then
            AssegnaValoriCaso(Me.m_pca, 1, _
                              True, 0, True, _
                              0, True, 0, True, 0, True, 0, True)

        End If

        AggiornaControlliGrigliaCombAutoValori(m_pca)
        ' aggiorna info...
        Module1_plt.RelazioneOk = False
    End Sub

    ''' <summary>
    ''' Opens the Carichi_da_Excel dialog. Only after OK, at least one existing case, and a second
    ''' confirmation showing the expected column layout does it call IncollaExcel, which reads the
    ''' data from the clipboard.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim f As Carichi_da_Excel
        Dim dr As System.Windows.Forms.DialogResult

        f = New Carichi_da_Excel()
        dr = f.ShowDialog(Me)
        If dr = Windows.Forms.DialogResult.OK Then

            ' se non ci sono casi di carico non si possono 'incollare i sestetti'
            If PL2_cascar_num = 0 Then
                MessageBox.Show("Creare i  Casi di Carico che conterranno i sestetti!", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' incolla
            Dim di As DialogResult
            di = MessageBox.Show("Per ogni caso di carico creato verranno ""incollati"" da excel per ogni punto maglia i sestetti di sollecitazioni." & vbCrLf & "(Formato colonne: ind.Caso - punto maglia - ind. sestetto - N[daN] - Mx[daN*cm] - My[daN*cm] - Tx[daN] - Ty[daN]) " & vbCrLf & "Proseguire?", g_dp.TitoloProg, MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If di = Windows.Forms.DialogResult.OK Then
                IncollaExcel()
                Module1_plt.RelazioneOk = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Imports values from CSV clipboard data with exactly 8 columns: 1-based case, point and
    ''' sextet indices followed by N, Mx, My, Tx, Ty. Each row writes one (case, sextet, point)
    ''' cell. The sextet count of each case is rebuilt from the highest sextet index found for it.
    ''' </summary>
    Private Sub IncollaExcel()
        Dim i As Integer
        Dim j As Integer
        Dim s As Integer
        Dim e As Integer
        Dim icar As Integer
        Dim ipt As Integer
        Dim isoll As Integer
        Dim rVal As Double
        Dim dim_c As Integer
        Dim dim_r As Integer
        '
        If AppAppunti.CsvDisponibili() Then
            ' legge dimensioni appunti
            AppAppunti.CSVDimensioni(dim_r, dim_c)
            If dim_c = 8 Then
                ' prende appunti
                Dim m As String(,) = AppAppunti.CSVIncolla()
                ' tratta incollaggio
                CtrGri_caso.GriImposta(0, 8, False)
                ' opera su array
                m = CtrGri_caso.GriTraduciValoriStringhe(m)
                If Not m Is Nothing Then
                    ' calcola max numero dati
                    s = 0
                    e = 0
                    For i = 0 To dim_r - 1
                        If Integer.TryParse(m(i, 0), j) Then s = Math.Max(s, j)
                        If Integer.TryParse(m(i, 1), j) Then e = Math.Max(e, j)
                    Next i
                    ' controllo limiti
                    If s > PL2_cascar_num Then
                        MessageBox.Show(String.Format("Numero di Casi di carico da aggiornare maggiore di quelli presenti in IS Plinti ({0} > {1}).", s, PL2_cascar_num), g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    ElseIf e > PL1_n_plinti Then
                        MessageBox.Show(String.Format("Numero di Punti maglia da aggiornare maggiore di quelli presenti in IS Plinti ({0} > {1}).", e, PL1_n_plinti), g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    ' pulisci prima di incollare
                    For i = 0 To s - 1
                        PL2_cascar_numQuint(i) = 0
                    Next i
                    ' scrive dati da griglia
                    For i = 0 To dim_r - 1
                        ' carico
                        If Not Integer.TryParse(m(i, 0), j) Then Continue For
                        icar = j - 1
                        ' punto magla
                        If Not Integer.TryParse(m(i, 1), j) Then Continue For
                        ipt = j - 1
                        ' sestetto
                        If Not Integer.TryParse(m(i, 2), j) Then Continue For
                        isoll = j - 1

                        ' N
                        If Double.TryParse(m(i, 3), rVal) Then
                            PL2_cascar_N(icar, isoll, ipt) = rVal
                        Else
                            PL2_cascar_N(icar, isoll, ipt) = 0.0R
                        End If

                        ' Mx
                        If Double.TryParse(m(i, 4), rVal) Then
                            PL2_cascar_Mx(icar, isoll, ipt) = rVal
                        Else
                            PL2_cascar_Mx(icar, isoll, ipt) = 0.0R
                        End If
                        ' My
                        If Double.TryParse(m(i, 5), rVal) Then
                            PL2_cascar_My(icar, isoll, ipt) = rVal
                        Else
                            PL2_cascar_My(icar, isoll, ipt) = 0.0R
                        End If
                        ' Tx
                        If Double.TryParse(m(i, 6), rVal) Then
                            PL2_cascar_Tx(icar, isoll, ipt) = rVal
                        Else
                            PL2_cascar_Tx(icar, isoll, ipt) = 0.0R
                        End If
                        ' Ty
                        If Double.TryParse(m(i, 7), rVal) Then
                            PL2_cascar_Ty(icar, isoll, ipt) = rVal
                        Else
                            PL2_cascar_Ty(icar, isoll, ipt) = 0.0R
                        End If

                        ' The count only grows to the highest sextet seen. Example: rows for case
                        ' 2 with sextets 1 and 3 leave PL2_cascar_numQuint(1) = 3, and sextet 2,
                        ' absent from the data, keeps whatever the arrays already held.
                        PL2_cascar_numQuint(icar) = Math.Max(PL2_cascar_numQuint(icar), isoll + 1)
                    Next i
                Else
                    MessageBox.Show("Impossibile recuperare i dati dagli appunti.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show(String.Format("Le colonne da copiare devono essere 8 (ind.Caso,ind.PuntoMaglia,ind.Sestetto,N,Mx,My,Tx,Ty), ne ho trovate {0}.", dim_c), g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        ' aggiorna controlli

        AggiornaControlliGrigliaCombAutoValori(m_pca)
    End Sub

    Private Sub Label58_Click(sender As System.Object, e As System.EventArgs) Handles Label58.Click

    End Sub

    Private Sub c_coeff_ISNumTextChanged(sender As System.Object, e As System.EventArgs) Handles c_coeff.ISNumTextChanged

    End Sub
#End Region

    ''' <summary>
    ''' After the designer setup, font sizes are scaled relative to a 96 DPI base.
    ''' </summary>
    Public Sub New()
        ' chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' inserire il codice di inizializzazione nella parte successiva alla chiamata InitializeComponent()

        ' impostazioni autoscala
        MideVan.WGui.ScalaFontDpi(Me, 96)
    End Sub

    ''' <summary>
    ''' Opens the tamponature dialog modally when points exist, then refreshes the upper grid and
    ''' clears RelazioneOk whatever the dialog returned.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Dim f As CasiCarico_Tamp
        Dim dr As System.Windows.Forms.DialogResult
        If PL1_n_plinti = 0 Then Exit Sub

        f = New CasiCarico_Tamp()
        dr = f.ShowDialog(Me)
        ' aggiorna controlli
        Me.AggiornaControlli()
        ' aggiorna info...
        Module1_plt.RelazioneOk = False

    End Sub


    ''' <summary>
    ''' Ticking or unticking only clears RelazioneOk; the shared flag follows the box only when the
    ''' form is confirmed.
    ''' </summary>
    Private Sub cb_tamp_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cb_tamp.CheckedChanged

        ' aggiorna info...
        Module1_plt.RelazioneOk = False


    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs)
        MideVan03.Module1.ApriManuale("", "[Rif.1]", "75")
    End Sub

    ''' <summary>
    ''' Appends a copy of the selected case, with its values multiplied by coefficients. With
    ''' rb_coeff_1 one factor scales all five values. With rb_coeff_2, c_dup_N scales N, c_dup_M
    ''' scales both moments and c_dup_T scales both shears. Type, SLU coefficient, seismic flag and
    ''' sextet count are copied unchanged.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        If PL2_cascar_num <= 0 Then Exit Sub
        Dim acar As Integer
        If Me.CtrGri_casiCarico.GriSelRig >= 0 Then
            acar = Me.CtrGri_casiCarico.GriSelRig
        Else
            MessageBox.Show("Selezionare il caso di carico da duplicare.", g_dp.TitoloProg, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        cb_casi_blocca.Checked = False
        Me.Width = WDT_MAX
        PL2_cascar_tipo(PL2_cascar_num) = PL2_cascar_tipo(acar)
        ' The name uses the source case's number, so duplicating case 3 produces another case
        ' named "Caso 3". The description records the source and, with separate factors, the
        ' factors used.
        PL2_cascar_nome(PL2_cascar_num) = "Caso " & (acar + 1).ToString
        ' sceglie descrizione
        Dim icar As Integer
        Dim isoll As Integer
        If rb_coeff_1.Checked = True Then
            PL2_cascar_desc(PL2_cascar_num) = "duplicato (" & PL2_cascar_desc(acar) & ")"
        ElseIf rb_coeff_2.Checked Then
            PL2_cascar_desc(PL2_cascar_num) = "duplicato (" & PL2_cascar_desc(acar) & ")[N=" & Me.c_dup_N.NumValore.ToString & ";M=" & Me.c_dup_M.NumValore.ToString & ";T=" & Me.c_dup_T.NumValore.ToString & "]"
        End If

        PL2_coeffMolt(PL2_cascar_num) = PL2_coeffMolt(acar)
        PL2_sism(PL2_cascar_num) = PL2_sism(acar)
        PL2_cascar_numQuint(PL2_cascar_num) = PL2_cascar_numQuint(acar)
        ' icar runs over the points here, not over cases. Example with separate factors N=1.5, M=1
        ' and T=0: a source N of 100 becomes 150, moments are copied as they are, and both shears
        ' become 0.
        For icar = 0 To PL1_n_plinti - 1
            If rb_coeff_1.Checked = True Then
                For isoll = 0 To PL2_cascar_numQuint(PL2_cascar_num) - 1
                    PL2_cascar_N(PL2_cascar_num, isoll, icar) = PL2_cascar_N(acar, isoll, icar) * Me.c_duplica_coeff.NumValore
                    PL2_cascar_Mx(PL2_cascar_num, isoll, icar) = PL2_cascar_Mx(acar, isoll, icar) * Me.c_duplica_coeff.NumValore
                    PL2_cascar_My(PL2_cascar_num, isoll, icar) = PL2_cascar_My(acar, isoll, icar) * Me.c_duplica_coeff.NumValore
                    PL2_cascar_Tx(PL2_cascar_num, isoll, icar) = PL2_cascar_Tx(acar, isoll, icar) * Me.c_duplica_coeff.NumValore
                    PL2_cascar_Ty(PL2_cascar_num, isoll, icar) = PL2_cascar_Ty(acar, isoll, icar) * Me.c_duplica_coeff.NumValore
                Next isoll
            ElseIf rb_coeff_2.Checked = True Then
                For isoll = 0 To PL2_cascar_numQuint(PL2_cascar_num) - 1
                    PL2_cascar_N(PL2_cascar_num, isoll, icar) = PL2_cascar_N(acar, isoll, icar) * Me.c_dup_N.NumValore
                    PL2_cascar_Mx(PL2_cascar_num, isoll, icar) = PL2_cascar_Mx(acar, isoll, icar) * Me.c_dup_M.NumValore
                    PL2_cascar_My(PL2_cascar_num, isoll, icar) = PL2_cascar_My(acar, isoll, icar) * Me.c_dup_M.NumValore
                    PL2_cascar_Tx(PL2_cascar_num, isoll, icar) = PL2_cascar_Tx(acar, isoll, icar) * Me.c_dup_T.NumValore
                    PL2_cascar_Ty(PL2_cascar_num, isoll, icar) = PL2_cascar_Ty(acar, isoll, icar) * Me.c_dup_T.NumValore
                Next isoll
            End If
        Next icar
        ' incrementa il coutner
        PL2_cascar_num += 1
        ' interfaccia
        Me.lb_caso.Text = PL2_cascar_nome(PL2_cascar_num - 1) & " - " & PL2_cascar_desc(PL2_cascar_num - 1)
        ' aggiorna controlli
        AggiornaControlliGrigliaCombAuto()
        m_pca = PL2_cascar_num - 1
        AggiornaControlliGrigliaCombAutoValori(PL2_cascar_num - 1)
        CtrGri_casiCarico.GriAttivaRiga(m_pca)
        ' aggiorna info...
        Module1_plt.RelazioneOk = False
    End Sub


    Private Sub rb_coeff_1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_coeff_1.CheckedChanged
        Me.ControlalRbCoeff()
    End Sub

    Private Sub rb_coeff_2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_coeff_2.CheckedChanged
        Me.ControlalRbCoeff()
    End Sub

    ''' <summary>
    ''' Enables either the single duplication factor or the three separate N, M and T factors,
    ''' according to the radio button that is checked. Both radio handlers call it, and nothing
    ''' changes when neither is checked.
    ''' </summary>
    Private Sub ControlalRbCoeff()
        If rb_coeff_1.Checked Then
            Me.c_duplica_coeff.Enabled = True
            Me.c_dup_N.Enabled = False
            Me.c_dup_M.Enabled = False
            Me.c_dup_T.Enabled = False
        ElseIf rb_coeff_2.Checked Then
            Me.c_duplica_coeff.Enabled = False
            Me.c_dup_N.Enabled = True
            Me.c_dup_M.Enabled = True
            Me.c_dup_T.Enabled = True
        End If

    End Sub
End Class
