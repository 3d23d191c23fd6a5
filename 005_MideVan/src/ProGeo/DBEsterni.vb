Imports MideVan.ProGeo

Namespace Global.MideVan.ProGeo
    ''' <summary>
    ''' Classe per aggregare modello e dati per sistema ProGeo Esterni di porta pali.
    ''' </summary>
    ''' <remarks>I dati sono modello e dati satellite, per la gestione dei riferimenti al database con elementi esterni.<br/>
    ''' </remarks>
    <Serializable()>
    Public NotInheritable Class DBPortaPal
        Implements ICloneable
        'ambiente
        Private Const s_nome As String = "IS_PortaPalo"
        '
        'dati privati
        Private m_mod As ModPortaPal
        Private m_du As DatiPortaPal
        '
        ''' <summary>
        ''' Costruttore.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            Call Me.New(New ModPortaPal, New DatiPortaPal)
        End Sub
        ''' <summary>
        ''' Costruttore.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal m As ModPortaPal)
            Call Me.New(m, New DatiPortaPal)
        End Sub
        ''' <summary>
        ''' Costruttore.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal m As ModPortaPal, ByVal du As DatiPortaPal)
            ' References are stored as given; the caller keeps sharing them.
            m_mod = m
            m_du = du
        End Sub
        ''' <summary>
        ''' Costruttore di copia.
        ''' </summary>
        ''' <param name="db"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal db As DBPortaPal)
            ' Both parts are cloned rather than shared with the source object.
            m_mod = CType(db.m_mod.Clone, ModPortaPal)
            m_du = db.m_du.Clone
        End Sub
        '
        ''' <summary>
        ''' Proprietà per accedere al modello associato.
        ''' </summary>
        ''' <remarks>La classe è responsabile del modello ISModModello contenuto: la gestione dell'invalidazione e del ricalcolo del modello contenuto.</remarks>
        Public Property Modello() As ModPortaPal
            Get
                Return m_mod
            End Get
            Set(ByVal value As ModPortaPal)
                m_mod = value
            End Set
        End Property
        ''' <summary>
        ''' Proprietà per accedere ai dati necessari al inserimento o estrazione dal DB.
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Dati() As DatiPortaPal
            Get
                Return m_du
            End Get
            Set(ByVal value As DatiPortaPal)
                m_du = value
            End Set
        End Property
        ''' <summary>
        ''' Salva lo stato su file XML.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SalvaFile(ByVal fn As String, ByVal dp As MideVan.EstDatiProgramma)
            ' dp is dereferenced here, so it must not be Nothing. No project info is stored,
            ' unlike the XML written by SalvaTutto.
            MideVan.AppMod.ModelSalvaXML(m_mod, fn, s_nome, dp.Release, Nothing, m_du)
        End Sub
        Public Sub SalvaTutto(ByVal dp As MideVan.EstDatiProgramma, ByVal sc As String, ByVal inif As String, ByVal estf As String)
            Call m_mod.Calcola()

            ' Every output name is built from "pal_" plus the imported description file, e.g.
            ' "pal_" & "nodo" gives "pal_nodo".
            Dim sp As String = "pal_" & m_du.OriDwDescFile

            'determina directory e files...
            '
            '...calcolo output senza scarico
            Dim dirout As String = String.Empty
            Dim salvaxml As String = String.Empty
            Dim salvarel As String = String.Empty
            Dim salvadwg As String = String.Empty
            ' File names are worked out twice. This first pass, with the flag False and no sc,
            ' supplies the project info below. The second pass, with True and sc, supplies the
            ' names of the files actually written.
            Call dp.NomiFileSalvaTutto(sp, inif, estf, "rtf", Nothing, _
                                       False, _
                                       String.Empty, _
                                       dirout, salvaxml, salvarel, salvadwg)
            'imposta dati progetto
            Dim infprg As AppSalvaFile.InfoEsploraProgetto = New AppSalvaFile.InfoEsploraProgetto
            infprg.DirLavoro = dirout
            infprg.NomeFileRelazione = salvarel
            infprg.NomeFileDisegno = salvadwg
            ' TuttoVerificato calls Calcola itself, so the verified flag reflects a fresh
            ' calculation.
            infprg.Verificato = TuttoVerificato()
            'calcolo output con scarico
            Call dp.NomiFileSalvaTutto(sp, inif, estf, "rtf", Nothing, _
                                       True, _
                                       sc, _
                                       dirout, salvaxml, salvarel, salvadwg)

            'relazione principale
            Dim indrt As Model.IndicazioniRelazione = New Model.IndicazioniRelazione
            indrt.UMConvenzioni = dp.UnitaMisura
            ' The same indrt serves both the full report and the short text report, so both use
            ' dp's unit conventions.
            Dim rl As MideVan.RelRelazione = m_mod.CreaRelazione(indrt)

            'salva RTF
            MideVan.App.RelGeneraRtf(rl, salvarel, False)

            'salva XML
            MideVan.AppMod.ModelSalvaXML(m_mod, salvaxml, s_nome, dp.Release, infprg, m_du)

            'esporta testo asci mini relazione
            Dim sptxt As String = salvarel.Substring(0, salvarel.Length - 3) & "txt"
            ' With the second argument True the report is rebuilt for the text export, and rl is
            ' overwritten after the RTF was written.
            rl = m_mod.CreaRelazione(indrt, True)
            'salva TXT
            MideVan.App.RelGeneraTxt(rl, sptxt, False)

        End Sub
        Public Function TuttoVerificato() As Boolean
            ' When every load case has the Carrello verification type, the model counts as not
            ' verified before any calculation runs. With no load cases both counts are zero, so an
            ' empty case list also gives False.
            If m_mod.Dati.CasNumeroTipoVerifica(ModPortaPal.ModTipoVerifica.Carrello) = m_mod.Dati.CasNumero Then Return False
            ' Calcola runs again here, so a model whose calculation fails is reported as not
            ' verified.
            If Not m_mod.Calcola Then Return False
            ' Both the bearing-capacity checks and the settlement checks must all pass for True.
            If Not m_mod.Risultati.VerCapPorTutteSuperate OrElse _
               Not m_mod.Risultati.VerCedAmmTutteSuperate Then Return False
            Return True
        End Function


        ''' <summary>
        ''' Carica lo stato da file XML.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ApriFile(ByVal fn As String, _
                            ByVal dp As MideVan.EstDatiProgramma)
            '
            Dim rls As String = String.Empty
            ' Open tolerates a missing dp and passes an empty release string instead.
            If dp IsNot Nothing Then rls = dp.Release
            ' When the load fails only the satellite data is reset to defaults; m_mod is not
            ' replaced here.
            If Not MideVan.AppMod.ModelApriXML(m_mod, fn, s_nome, rls, m_du) Then
                m_du = New DatiPortaPal
            End If
        End Sub


        ''' <summary>
        ''' Importa i dati geometrici e sollecitazioni dal file struttura e sollecitazione.
        ''' </summary>
        ''' <param name="nnod">Numero del nodo coinvolto</param>
        ''' <param name="imps">Copia prova SPT da sito</param>
        ''' <param name="imst">Copia stratigrafia da sito</param>
        ''' <param name="immc">Assegna messa in carico secondo definizione prinera</param>
        ''' <param name="dp">Dati programma</param>
        ''' <param name="eer">Ausilio per segnalazione errori</param>
        ''' <param name="pplun">Consenti il proporre per lunghezza</param>
        ''' <returns>Vero in caso di successo</returns>
        ''' <remarks></remarks>
        Public Function ImportaDaPrineraNodo(ByVal nnod As Integer, _
                                            ByVal imps As Boolean, _
                                            ByVal imst As Boolean, _
                                            ByVal immc As Boolean, _
                                            ByVal pplun As Boolean, _
                                            ByVal dp As MideVan.EstDatiProgramma, _
                                            ByVal eer As MideVan.IErrAscoltatore) As Boolean
            Dim sptl As CtlProvaSpt = Nothing
            Dim strt As CtlStratigrafia = Nothing
            '
            m_du.Origine = DatiPortaPal.OrigineDati.NodoPrinera
            m_du.OriDWNodoNome = nnod
            'descrizione
            m_mod.Descrizione = EstPLeggi3D.Dol3dDescrizioneNodo(nnod)
            '
            m_mod.Dati.ControllaOgniDatoInserito = False
            '
            'Geometria
            If Not ImportaDaPrineraNodoGeometria(nnod, dp, eer) Then
                m_mod.Dati.ControllaOgniDatoInserito = True
                Return False
            End If
            'Sollecitazioni
            If Not ImportaDaPrineraNodoSollecitazioni(nnod, dp, eer) Then
                m_mod.Dati.ControllaOgniDatoInserito = True
                Return False
            End If
            '
            'prova SPT preferita
            If imps Then
                sptl = dp.CtlProvaSptPredefinitaLocale
            End If
            'cartella sito preferito
            'stratigrafia preferita
            If imst Then
                strt = dp.CtlStratigrafiaPredefinitaLocale
            End If
            '
            'copia dati geotecnici
            '...prova
            m_mod.Dati.SptNumero = 0
            If sptl IsNot Nothing Then
                m_mod.Dati.SptCopiaDatiCtl(sptl)
            End If
            '...stratigrafia
            If strt IsNot Nothing Then
                m_mod.Dati.StrCopiaDatiCtl(strt)
                '...correggi ultima profondità da muro (porta pali ha bisogno della quota testa palo e lunghezza infissione)
                If m_mod.Dati.StrNumero > 0 Then
                    ' The last layer must end below the pile toe (PalP0.y - PalLunghezza). If not,
                    ' it is pushed to 300 below the toe. Example: head 0, length 1500, toe -1500,
                    ' layer bottom -1800.
                    If m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) > (m_mod.Dati.PalP0.y - m_mod.Dati.PalLunghezza) Then
                        m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) = m_mod.Dati.PalP0.y - m_mod.Dati.PalLunghezza - 300
                    End If
                End If
            Else
                'default
                m_mod.Dati.FalSvuota()
                m_mod.Dati.StrSvuota()
                m_mod.Dati.StrAggiungi()
                m_mod.Dati.StrZ0(0) = m_mod.Dati.PalP0.y
                m_mod.Dati.StrZ1(0) = m_mod.Dati.PalP0.y - m_mod.Dati.PalLunghezza - 300
                m_mod.Dati.StrTipo(0) = 1
                m_mod.Dati.StrClasseTerreno(0) = GeoClasseTerreno.ClasseSabbiaMedia
                m_mod.Dati.StrCoe(0) = 0
                m_mod.Dati.StrFi(0) = 30
                m_mod.Dati.StrSu(0) = 0.2
                m_mod.Dati.StrQu(0) = 100
                m_mod.Dati.StrGd(0) = 0.00185
                m_mod.Dati.StrGt(0) = 0.00215
                m_mod.Dati.StrNome(0) = "Sabbia"
            End If
            '
            'messa in carico
            If immc Then
                If Not AssegnaDaPrineraVerificheCasi(eer) Then
                    ' Falling back to NodiArbitrari makes ImportaDaPrineraSollecitazioni refuse
                    ' later updates until a full import succeeds.
                    m_du.Origine = DatiPortaPal.OrigineDati.NodiArbitrari
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
            End If
            '
            'lunghezza do proposta
            If pplun Then
                'accorciamento per calcolo proposta
                If m_mod.Dati.StrNumero > 0 Then
                    ' Before the proposal the last layer is deepened to at least 300 below twice
                    ' the current length. Soil then exists over the whole range searched up to 2 *
                    ' PalLunghezza. Example: head 0, length 1500, bottom -3300.
                    If m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) > (m_mod.Dati.PalP0.y - 2 * m_mod.Dati.PalLunghezza - 300) Then
                        m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) = m_mod.Dati.PalP0.y - 2 * m_mod.Dati.PalLunghezza - 300
                    End If
                End If
                '
                If Not m_mod.ProponiLunghezza(100, 2 * m_mod.Dati.PalLunghezza, 5) Then
                    eer.Errore("Impossibile calcolare lunghezza di infissione", Err.LivelloErrore.Errore)
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
                If m_mod.Dati.StrNumero > 0 Then
                    ' The last layer is cut back to 300 below the toe only when its top is at or
                    ' above the toe. That keeps Z0 above Z1, so the layer never gets zero or
                    ' negative thickness.
                    If m_mod.Dati.StrZ0(m_mod.Dati.StrNumero - 1) >= (m_mod.Dati.PalP0.y - m_mod.Dati.PalLunghezza) Then
                        m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) = m_mod.Dati.PalP0.y - m_mod.Dati.PalLunghezza - 300
                    End If
                End If
            End If
            '
            m_mod.Dati.ControllaOgniDatoInserito = True

            'tutto bene e ora...
            Return True
        End Function
        Public Function ImportaDaPrineraSollecitazioni(ByVal dp As MideVan.EstDatiProgramma, _
                                                      ByVal eer As MideVan.IErrAscoltatore) As Boolean

            ' Updating loads reuses OriDWNodoNome, so it needs a prior full node import.
            If m_du.Origine <> DatiPortaPal.OrigineDati.NodoPrinera Then
                eer.Errore("Occorre importare i dati completi almeno una volta, prima di poter aggiornare le sollecitazioni.", Err.LivelloErrore.Errore)
                Return False
            End If

            m_mod.Dati.ControllaOgniDatoInserito = False
            '
            If Not ImportaDaPrineraNodoSollecitazioni(m_du.OriDWNodoNome, dp, eer) Then
                m_mod.Dati.ControllaOgniDatoInserito = True
                Return False
            End If
            If Not AssegnaDaPrineraVerificheCasi(eer) Then
                m_mod.Dati.ControllaOgniDatoInserito = True
                Return False
            End If

            m_mod.Dati.ControllaOgniDatoInserito = True
            Return True
        End Function
#Region " Allestimento modello da dati Prinera... "
        ''' <summary>
        ''' Starts from the current model values, so a node whose constraint is not of type "A"
        ''' keeps the existing diameter and length.
        ''' </summary>
        Private Function ImportaDaPrineraNodoGeometria(ByVal nnod As Integer, ByVal dp As MideVan.EstDatiProgramma, ByVal eer As MideVan.IErrAscoltatore) As Boolean
            Dim indice_nodo As Integer
            Dim d_punmat As p_leggi3D.LegStr
            Dim _VINceppi As p_leggi3D.LegVin 'LEGGE IL FILE VINCOLI
            Dim d_punmat_z, d_diap, d_lung As Double
            Dim _ris As Integer = 0


            ''''''''''''''''''''''''''''''''''
            d_punmat_z = m_mod.Dati.PalP0.y
            d_diap = m_mod.Dati.PalDiametro
            d_lung = m_mod.Dati.PalLunghezza
            ''''''''''''''''''''''''''''''''''

            '-------------------------------------------------------------------
            '      LETTURA DEI DATI NECESSARI ALL'AGGIORNAMENTO
            '-------------------------------------------------------------------
            'controllo sul nodo
            If nnod < 0 Then
                eer.Errore("Il nome del nodo non è valido.", Err.LivelloErrore.Errore)
                Return False
            End If

            'Apro il min_file STRUTTURA
            d_punmat = New p_leggi3D.LegStr
            ' _ris stays 0 when the structure file could not be read.
            Call d_punmat.legstr(dp.DirLavoro, "struttur.str", _ris, 1, 0)
            If _ris = 0 Then
                eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.Errore)
                Return False
            End If

            'cerca il nodo
            indice_nodo = EstPLeggi3D.Dol3dCercaNodoDaNome(nnod, d_punmat)
            ' A negative index means no node carries that name.
            If indice_nodo < 0 Then
                eer.Errore("Nessun nodo ha il nome specificato.", Err.LivelloErrore.Errore)
                Return False
            End If

            'VINCOLI
            '---------
            _VINceppi = New p_leggi3D.LegVin
            Call _VINceppi.LegVin(dp.DirLavoro, _ris)
            If _ris = 0 Then
                eer.Errore("Impossibile leggere il file vincoli di PrineraWin.", Err.LivelloErrore.Errore)
                Return False
            End If

            'Se il nodo è libero
            If _VINceppi.tipvin(d_punmat.m3d_vinnod(indice_nodo)) = "L"c Then
                eer.Errore("Il nodo selezionato non è vincolato.", Err.LivelloErrore.Errore)
                Return False
            End If

            '----------------------------
            ' PROFONDITA' (QUOTA MURETTO)
            '----------------------------
            d_punmat_z = d_punmat.m3d_z(d_punmat.m3d_punnod(indice_nodo))

            '----------------------
            ' ASTE
            '----------------------
            If _VINceppi.tipvin(d_punmat.m3d_vinnod(indice_nodo)) = "A"c Then
                d_diap = _VINceppi.datvin(d_punmat.m3d_vinnod(indice_nodo), 0)
                d_lung = _VINceppi.datvin(d_punmat.m3d_vinnod(indice_nodo), 1)
            End If
            '-------------------------------------------------------------------
            '      AGGIORNAMENTO DEI DATI
            '-------------------------------------------------------------------
            'coordinate muro sul piano di sviluppo
            m_mod.Dati.PalP0 = New MideVan.G2dPunto(0, d_punmat_z)
            m_mod.Dati.PalDiametro = d_diap
            m_mod.Dati.PalLunghezza = d_lung
            'In base al diametro
            If d_diap < 25 Then
                m_mod.Dati.PalTipologia = Geo.ModEsecPalo.INFISSO
            ElseIf d_diap < 60 Then
                m_mod.Dati.PalTipologia = Geo.ModEsecPalo.TRIVELLATO
            Else
                m_mod.Dati.PalTipologia = Geo.ModEsecPalo.Trivellato
            End If
            'Palo Verticale
            m_mod.Dati.PalInclinazione = 0

            Return True
        End Function
        ''' <summary>
        ''' Rebuilds the whole load case list from the case file: SLU and SLU FON, then SLU GEO for
        ''' approach 1, then quasi-permanent. Any failure returns False with the cases added so far
        ''' left in the model.
        ''' </summary>
        Private Function ImportaDaPrineraNodoSollecitazioni(ByVal nnod As Integer, ByVal dp As MideVan.EstDatiProgramma, ByVal eer As MideVan.IErrAscoltatore) As Boolean
            Dim indice_cas As Integer
            Dim d_cas As p_leggi3D.LegCas
            Dim d_rea As p_leggi3D.LegRea
            Dim sos_rea_nod() As MideVan.SdcSestettoSol
            Dim j As Integer
            Dim _ris As Integer = 0

            '-------------------------------------------------------------------
            '      LETTURA DEI DATI NECESSARI ALL'AGGIORNAMENTO
            '-------------------------------------------------------------------
            'controllo sul nodo
            If nnod < 0 Then
                eer.Errore("Il nome del nodo non è valido.", Err.LivelloErrore.Errore)
                Return False
            End If

            'Legge il file dei casi(lo metto una sola volta)
            m_mod.Dati.CasNumero = 0
            d_cas = New p_leggi3D.LegCas
            Call d_cas.legcas(dp.DirLavoro, , _ris)
            If _ris = 0 Then
                eer.Errore("Impossibile leggere il file casi di PrineraWin.", Err.LivelloErrore.Errore)
                Return False
            End If

            'ricerca dei casi (approcci desiderati)
            Dim ap_ntc As Integer = 0
            Dim sndns() As Integer = Nothing
            ' Approach 1 or 2 is taken from the file when stated. Otherwise approach 2 is used,
            ' unless slu_geo cases exist, which imply approach 1.
            Select Case d_cas.approccio_cas
                Case 1, 2
                    ap_ntc = d_cas.approccio_cas
                Case Else
                    ap_ntc = 2
                    sndns = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", d_cas)
                    If sndns IsNot Nothing Then
                        If sndns.Length > 0 Then
                            'simulazione che l'approccio 1 sta nei dati...
                            ap_ntc = 1
                        End If
                    End If
            End Select

            'LISTA DEI CASI DESIDERATI
            'SLU_FON-SLU
            sndns = EstPLeggi3D.Dol3dListaCasiDaTipo(New String() {"slu", "slu_fon"}, d_cas)
            If sndns Is Nothing OrElse sndns.Length <= 0 Then
                eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU o SLU FON).", Err.LivelloErrore.Errore)
                Return False
            End If
            For indice_cas = 0 To sndns.Length - 1
                ' Each new case is filled through index CasNumero - 1, the last entry after
                ' CasAggiungi.
                m_mod.Dati.CasAggiungi()
                'caso sismico
                If EstPLeggi3D.Dol3dCasoSismico(sndns(indice_cas), d_cas) Then
                    'caso sismico
                    If ap_ntc = 1 Then
                        m_mod.Dati.CasImpostaNTC08Approccio1Comb1(m_mod.Dati.CasNumero - 1, True)
                    Else
                        m_mod.Dati.CasImpostaNTC08Approccio2(m_mod.Dati.CasNumero - 1, True)
                    End If
                Else
                    If ap_ntc = 1 Then
                        m_mod.Dati.CasImpostaNTC08Approccio1Comb1(m_mod.Dati.CasNumero - 1, False)
                    Else
                        m_mod.Dati.CasImpostaNTC08Approccio2(m_mod.Dati.CasNumero - 1, False)
                    End If
                End If
                ' An empty description leaves the default case name untouched.
                Dim snc As String = d_cas.descas_cas(sndns(indice_cas)).Trim
                If snc.Length > 0 Then
                    If ap_ntc = 1 Then
                        m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = snc & " (SLU Appr.1 Comb.1)"
                    Else
                        m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = snc & " (SLU Appr.2)"
                    End If
                End If
                '
                'Legge le reazioni in base al caso
                d_rea = New p_leggi3D.LegRea
                Call d_rea.LegRea(dp.DirLavoro, 1, d_cas.nomcas_cas(sndns(indice_cas)), _ris)
                If _ris = 0 Then
                    eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.", Err.LivelloErrore.Errore)
                    Return False
                End If
                'comunque imposta azzeramento centri di applicazione (carichi in forze, pari a zero)
                m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
                sos_rea_nod = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, d_rea)
                If sos_rea_nod IsNot Nothing Then
                    '
                    m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = sos_rea_nod.Length
                    '
                    For j = 0 To sos_rea_nod.Length - 1
                        ' Example: case name "3", first reaction, node 12 gives "Caso 3-1 Nodo
                        ' 12".
                        m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = String.Format("Caso {0}-{1} Nodo {2}", d_cas.nomcas_cas(sndns(indice_cas)), j + 1, nnod)
                        ' The reaction's NorZ is negated to become the load on the pile and
                        ' rounded to 2 decimals, e.g. 123.456 gives -123.46. Math.Round rounds
                        ' exact midpoints to even.
                        m_mod.Dati.CasSolNor(m_mod.Dati.CasNumero - 1, j) = -Math.Round(sos_rea_nod(j).NorZ, 2)
                    Next
                End If
                'aggiungi approccio 1 combinazione 2
                If ap_ntc = 1 AndAlso EstPLeggi3D.Dol3dCasoSismico(sndns(indice_cas), d_cas) Then
                    m_mod.Dati.CasDuplica(m_mod.Dati.CasNumero - 1)
                    m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, True)
                    If snc.Length > 0 Then
                        m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = snc & " (SLU Appr.1 Comb.2)"
                    End If
                End If
            Next
            'SLU_GEO
            If ap_ntc = 1 Then
                sndns = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", d_cas)
                If sndns Is Nothing OrElse sndns.Length <= 0 Then
                    eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU GEO).", Err.LivelloErrore.Errore)
                    Return False
                End If
                For indice_cas = 0 To sndns.Length - 1
                    m_mod.Dati.CasAggiungi()
                    'caso sismico
                    If EstPLeggi3D.Dol3dCasoSismico(sndns(indice_cas), d_cas) Then
                        m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, True)
                    Else
                        m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, False)
                    End If
                    Dim snc As String = d_cas.descas_cas(sndns(indice_cas)).Trim
                    If snc.Length > 0 Then
                        m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = snc & " (SLU Appr.1 Comb.2)"
                    End If
                    'Legge le reazioni in base al caso
                    d_rea = New p_leggi3D.LegRea
                    Call d_rea.LegRea(dp.DirLavoro, 1, d_cas.nomcas_cas(sndns(indice_cas)), _ris)
                    If _ris = 0 Then
                        eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.", Err.LivelloErrore.Errore)
                        Return False
                    End If
                    'comunque imposta azzeramento centri di applicazione (carichi in forze, pari a zero)
                    m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
                    sos_rea_nod = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, d_rea)
                    If sos_rea_nod IsNot Nothing Then
                        '
                        m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = sos_rea_nod.Length
                        '
                        For j = 0 To sos_rea_nod.Length - 1
                            m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = String.Format("Caso {0}-{1} Nodo {2}", d_cas.nomcas_cas(sndns(indice_cas)), j + 1, nnod)
                            m_mod.Dati.CasSolNor(m_mod.Dati.CasNumero - 1, j) = -Math.Round(sos_rea_nod(j).NorZ, 2)
                        Next
                    End If
                Next
            End If
            'QUASI PERMANENTE
            sndns = EstPLeggi3D.Dol3dListaCasiDaTipo("qperm", d_cas)
            If sndns Is Nothing OrElse sndns.Length <= 0 Then
                eer.Errore("Non sono stati trovati casi di carico adatti (combinazione quasi permanente).", Err.LivelloErrore.Errore)
                Return False
            End If
            For indice_cas = 0 To sndns.Length - 1
                m_mod.Dati.CasAggiungi()
                Dim snc As String = d_cas.descas_cas(sndns(indice_cas)).Trim
                m_mod.Dati.CasImpostaNTC08QuasiPermanente(m_mod.Dati.CasNumero - 1)
                If snc.Length > 0 Then
                    m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = snc & " (SLE Quasi Permanente)"
                End If
                'Legge le reazioni in base al caso
                d_rea = New p_leggi3D.LegRea
                Call d_rea.LegRea(dp.DirLavoro, 1, d_cas.nomcas_cas(sndns(indice_cas)), _ris)
                If _ris = 0 Then
                    eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.", Err.LivelloErrore.Errore)
                    Return False
                End If
                'comunque imposta azzeramento centri di applicazione (carichi in forze, pari a zero)
                m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
                sos_rea_nod = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, d_rea)
                If sos_rea_nod IsNot Nothing Then
                    '
                    m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = sos_rea_nod.Length
                    '
                    For j = 0 To sos_rea_nod.Length - 1
                        m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = String.Format("Caso {0}-{1} Nodo {2}", d_cas.nomcas_cas(sndns(indice_cas)), j + 1, nnod)
                        m_mod.Dati.CasSolNor(m_mod.Dati.CasNumero - 1, j) = -Math.Round(sos_rea_nod(j).NorZ, 2)
                    Next
                End If
            Next

            'tutto bene e ora...
            Return True


        End Function
        Private Function AssegnaDaPrineraVerificheCasi(ByVal eer As MideVan.IErrAscoltatore) As Boolean

            'proponi metodi di calcolo
            If Not m_mod.ProponiMetodiCalcolo(Util.Scala5Valori.Normale, True) Then
                eer.Errore("Impossibile proporre i metodi di calcolo", Err.LivelloErrore.Errore)
                Return False
            End If

            'tutto bene e ora...
            Return True
        End Function

#End Region

        ''' <summary>
        ''' Implementazione interfaccia.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function
        ''' <summary>
        ''' Copia dell'oggetto.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As DBPortaPal
            Return New DBPortaPal(Me)
        End Function
        ''' <summary>
        ''' Confronto pieno di due oggetti.
        ''' </summary>
        ''' <param name="obj">Oggetto con cui confrontarsi.</param>
        ''' <returns>Vero o falso.</returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is DBPortaPal Then
                Dim oa As DBPortaPal = CType(obj, DBPortaPal)
                'controlli specifici
                If Not Object.Equals(m_mod, oa.m_mod) Then Return False
                If Not Object.Equals(m_du, oa.m_du) Then Return False
            Else
                Return False
            End If
            Return True
        End Function
        Public Shared Operator =(ByVal a As DBPortaPal, ByVal b As DBPortaPal) As Boolean
            ' A Nothing left operand equals only a Nothing right operand.
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator
        Public Shared Operator <>(ByVal a As DBPortaPal, ByVal b As DBPortaPal) As Boolean
            ' Defined as the negation of =.
            Return Not (a = b)
        End Operator

    End Class

    ''' <summary>
    ''' Classe per gestione dei dati che legano al database del modello associato a spinta muro.
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()>
    Public NotInheritable Class DatiSpintaMuro
        Implements ICloneable, IXmlConvertibile
        ''' <summary>
        ''' Costruttore.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Costruttore di copia
        ''' </summary>
        ''' <param name="d"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal d As DatiSpintaMuro)

        End Sub


        ''' <summary>
        ''' Implementazione interfaccia.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function
        ''' <summary>
        ''' Copia dell'oggetto.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As DatiSpintaMuro
            Return New DatiSpintaMuro(Me)
        End Function
        ''' <summary>
        ''' Confronto pieno di due oggetti.
        ''' </summary>
        ''' <param name="obj">Oggetto con cui confrontarsi.</param>
        ''' <returns>Vero o falso.</returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is DatiSpintaMuro Then
                Dim oa As DatiSpintaMuro = CType(obj, DatiSpintaMuro)
            Else
                Return False
            End If
            Return True
        End Function
        Public Shared Operator =(ByVal a As DatiSpintaMuro, ByVal b As DatiSpintaMuro) As Boolean
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator
        Public Shared Operator <>(ByVal a As DatiSpintaMuro, ByVal b As DatiSpintaMuro) As Boolean
            Return Not (a = b)
        End Operator
        '
        'XML I/O
        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            wrt.WriteStartElement("DatiSpintaMuro", ns_uri)
            ' ConvertiDaXml accepts only version "1.0", so this string and the reader's check must
            ' change together.
            wrt.WriteAttributeString("versione", ns_uri, "1.0")
            '
            wrt.WriteEndElement()

        End Sub
        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            'prima riga
            If Not (rdr.NodeType = System.Xml.XmlNodeType.Element AndAlso rdr.LocalName = "DatiSpintaMuro") Then
                Throw New ErrXmlConvNomeElementoException("DatiSpintaMuro", rdr.LocalName)
            End If
            ' The version must be the first attribute of the element; any other order is rejected.
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then
                Throw New ErrXmlConvAttributoMancanteException("DatiSpintaMuro", "versione")
            End If
            If rdr.Value <> "1.0" Then
                Throw New ErrXmlConvVersioneException("DatiSpintaMuro", rdr.Value)
            End If
            ' The element carries nothing beyond its version, so its content is skipped.
            rdr.Skip()
            '
        End Sub
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' An empty or Nothing prefix gives the bare name; otherwise "p" gives
            ' "p:DatiSpintaMuro".
            If String.IsNullOrEmpty(ns_prefix) Then
                Return "DatiSpintaMuro"
            Else
                Return ns_prefix & ":DatiSpintaMuro"
            End If
        End Function

    End Class

    ''' <summary>
    ''' Classe per aggregare modello e dati per sistema ProGeo Esterni di spinta muro.
    ''' </summary>
    ''' <remarks>I dati sono modello e dati satellite, per la gestione dei riferimenti al database con elementi esterni.<br/>
    ''' </remarks>
    <Serializable()>
    Public NotInheritable Class DBSpintaMuro
        Implements ICloneable
        'ambiente
        Private Const s_nome As String = "IS_SpintaMuro"
        '
        'dati privati
        Private m_mod As ModSpintaMuro
        Private m_du As DatiSpintaMuro
        '
        ''' <summary>
        ''' Costruttore.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            Call Me.New(New ModSpintaMuro, New DatiSpintaMuro)
        End Sub
        ''' <summary>
        ''' Costruttore.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal m As ModSpintaMuro)
            Call Me.New(m, New DatiSpintaMuro)
        End Sub
        ''' <summary>
        ''' Costruttore.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal m As ModSpintaMuro, ByVal du As DatiSpintaMuro)
            m_mod = m
            m_du = du
        End Sub
        ''' <summary>
        ''' Costruttore di copia.
        ''' </summary>
        ''' <param name="db"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal db As DBSpintaMuro)
            ' Both parts are cloned rather than shared with the source object.
            m_mod = CType(db.m_mod.Clone, ModSpintaMuro)
            m_du = db.m_du.Clone
        End Sub
        '
        ''' <summary>
        ''' Proprietà per accedere al modello associato.
        ''' </summary>
        ''' <remarks>La classe è responsabile del modello ISModModello contenuto: la gestione dell'invalidazione e del ricalcolo del modello contenuto.</remarks>
        Public Property Modello() As ModSpintaMuro
            Get
                Return m_mod
            End Get
            Set(ByVal value As ModSpintaMuro)
                m_mod = value
            End Set
        End Property
        ''' <summary>
        ''' Proprietà per accedere ai dati necessari al inserimento o estrazione dal DB.
        ''' </summary>
        ''' <remarks></remarks>
        Public Property Dati() As DatiSpintaMuro
            Get
                Return m_du
            End Get
            Set(ByVal value As DatiSpintaMuro)
                m_du = value
            End Set
        End Property
        ''' <summary>
        ''' Salva lo stato su file XML.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SalvaFile(ByVal fn As String, ByVal dp As MideVan.EstDatiProgramma)
            ' dp is dereferenced here, so it must not be Nothing. No project info is stored.
            MideVan.AppMod.ModelSalvaXML(m_mod, fn, s_nome, dp.Release, Nothing, m_du)
        End Sub
        ''' <summary>
        ''' Carica lo stato da file XML.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ApriFile(ByVal fn As String, _
                            ByVal dp As MideVan.EstDatiProgramma)
            '
            Dim rls As String = String.Empty
            ' Open tolerates a missing dp and passes an empty release string.
            If dp IsNot Nothing Then rls = dp.Release
            If Not MideVan.AppMod.ModelApriXML(m_mod, fn, s_nome, rls, m_du) Then
                ' When the load fails only the satellite data is reset; m_mod is not replaced
                ' here.
                m_du = New DatiSpintaMuro
            End If
        End Sub

        ''' <summary>
        ''' Implementazione interfaccia.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function
        ''' <summary>
        ''' Copia dell'oggetto.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As DBSpintaMuro
            Return New DBSpintaMuro(Me)
        End Function
        ''' <summary>
        ''' Confronto pieno di due oggetti.
        ''' </summary>
        ''' <param name="obj">Oggetto con cui confrontarsi.</param>
        ''' <returns>Vero o falso.</returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is DBSpintaMuro Then
                Dim oa As DBSpintaMuro = CType(obj, DBSpintaMuro)
                'controlli specifici
                If Not Object.Equals(m_mod, oa.m_mod) Then Return False
                If Not Object.Equals(m_du, oa.m_du) Then Return False
            Else
                Return False
            End If
            Return True
        End Function
        Public Shared Operator =(ByVal a As DBSpintaMuro, ByVal b As DBSpintaMuro) As Boolean
            ' A Nothing left operand equals only a Nothing right operand.
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator
        Public Shared Operator <>(ByVal a As DBSpintaMuro, ByVal b As DBSpintaMuro) As Boolean
            Return Not (a = b)
        End Operator


    End Class

End Namespace
