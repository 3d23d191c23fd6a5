Imports System.Xml
Imports MideVan.IS_Risorse

''' <summary>
''' Interpretazione della prova CPT - valutazione della resistenza al taglio non drenata Su [impostazioni del calcolo]
''' </summary>
''' <remarks>Interpretazione della prova CPT - Valutazione della resistenza al taglio non drenata Su</remarks>
<Serializable()>
Public NotInheritable Class GeoIntCptSu
	Implements ICloneable
	Implements IXmlConvertibile

	''' <summary>
	''' Inizializza attribuendo le impostazioni predefinite
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()
		ImpostaPredefinito()
	End Sub

	''' <summary>
	''' Se vero il metodo correlativo Agi77 risulta attivo
	''' Se falso il metodo correlativo Agi77 risulta non attivo
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Agi77Attivo() As Boolean
		Get
			Return m_ag77_a
		End Get
		Set(ByVal value As Boolean)
			m_ag77_a = value
		End Set
	End Property
	Private m_ag77_a As Boolean
	''' <summary>
	''' Coefficiente moltiplicativo cmm0 per il calcolo della resistenza non drenata con il metodo Agi77, nel caso in cui non si effettui la ricerca del minimo e del massimo nella stratigrafia
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Agi77CoeMinMax() As Double
		Get
			Return m_ag77_cmm
		End Get
		Set(ByVal value As Double)
			m_ag77_cmm = value
		End Set
	End Property
	Private m_ag77_cmm As Double
	''' <summary>
	''' Se vero il metodo correlativo Baligh80 risulta attivo
	''' Se falso il metodo correlativo Baligh80 risulta non attivo
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Baligh80Attivo() As Boolean
		Get
			Return m_ba80_a
		End Get
		Set(ByVal value As Boolean)
			m_ba80_a = value
		End Set
	End Property
	Private m_ba80_a As Boolean
	''' <summary>
	''' Coefficiente Nk per la correlazione Baligh80
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Baligh80Nk() As Double
		Get
			Return m_ba80_nk
		End Get
		Set(ByVal value As Double)
			m_ba80_nk = value
		End Set
	End Property
	Private m_ba80_nk As Double
	''' <summary>
	''' Se vero il metodo correlativo Senneset82 risulta attivo
	''' Se falso il metodo correlativo Senneset82 risulta non attivo
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Senneset82Attivo() As Boolean
		Get
			Return m_se82_a
		End Get
		Set(ByVal value As Boolean)
			m_se82_a = value
		End Set
	End Property
	Private m_se82_a As Boolean
	''' <summary>
	''' Coefficiente Nke per la correlazione Senneset82
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Senneset82Nke() As Double
		Get
			Return m_se82_nke
		End Get
		Set(ByVal value As Double)
			m_se82_nke = value
		End Set
	End Property
	Private m_se82_nke As Double
	''' <summary>
	''' Se vero il metodo correlativo Karlsrud96 risulta attivo
	''' Se falso il metodo correlativo Karlsrud96 risulta non attivo
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Karlsrud96Attivo() As Boolean
		Get
			Return m_ka96_a
		End Get
		Set(ByVal value As Boolean)
			m_ka96_a = value
		End Set
	End Property
	Private m_ka96_a As Boolean
	''' <summary>
	''' Coefficiente moltiplicativo cmm0 per il calcolo della resistenza non drenata con il metodo Karlsrud96, nel caso in cui non si effettui la ricerca del minimo e del massimo nella stratigrafia
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Karlsrud96CoeMinMax() As Double
		Get
			Return m_ka96_cmm
		End Get
		Set(ByVal value As Double)
			m_ka96_cmm = value
		End Set
	End Property
	Private m_ka96_cmm As Double

	''' <summary>
	''' Imposta la configurazione predefinita
	''' </summary>
	''' <remarks>Configurazione proposta: Baligh80, Senneset82, Karlsrud96</remarks>
	Public Sub ImpostaPredefinito()
		' Agi77 is off by default but keeps its coefficient, so enabling it later needs no
		' further input.
		m_ag77_a = False
		m_ag77_cmm = 0.5
		m_ba80_a = True
		m_ba80_nk = 13
		m_se82_a = True
		m_se82_nke = 9
		m_ka96_a = True
		m_ka96_cmm = 0.5
	End Sub
	''' <summary>
	''' Imposta la configurazione predefinita basandosi sulla classificazione del terreno
	''' </summary>
	''' <param name="cter">Classificazione del terreno</param>
	''' <remarks>Configurazione proposta:
	''' Terreno a grana fine: Baligh80, Senneset82, Karlsrud96
	''' Terreno a grana grossa: nessun metodo attivo</remarks>
	Public Sub ImpostaPredefinito(ByVal cter As GeoClasseTerreno)
		' Only fine-grained soils get default methods. For any other category all methods are
		' switched off and the coefficients are left as they were.
		If (cter.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaFine) Then
			ImpostaPredefinito()
		Else
			AttivaTutti(False)
		End If
	End Sub

	''' <summary>
	''' Imposta tutti i metodi correlativi disponibili allo stato attivo (TRUE) o non attivo (FALSO)
	''' </summary>
	''' <param name="at">Se TRUE imposta lo stato a attivo, altrimenti imposta lo stato a non attivo</param>
	''' <remarks></remarks>
	Public Sub AttivaTutti(ByVal at As Boolean)
		' Only the active flags change; the coefficients are untouched.
		m_ag77_a = at
		m_ba80_a = at
		m_se82_a = at
		m_ka96_a = at
	End Sub

	''' <summary>
	''' Verifica lo stato di attivazione del metodo correlativo specificato
	''' </summary>
	''' <param name="m">Metodo correlativo considerato</param>
	''' <returns>Ritorna TRUE se il metodo correlativo risulta attivo, altrimenti ritorna FALSE</returns>
	''' <remarks></remarks>
	Public Function Attivo(ByVal m As Geo.CptCorrelazioneSu) As Boolean
		Select Case m
			Case Is = Geo.CptCorrelazioneSu.Agi77
				Return m_ag77_a
			Case Is = Geo.CptCorrelazioneSu.Baligh80
				Return m_ba80_a
			Case Is = Geo.CptCorrelazioneSu.Senneset82
				Return m_se82_a
			Case Is = Geo.CptCorrelazioneSu.Karlsrud96
				Return m_ka96_a
			' Values outside the four known methods report inactive.
			Case Else
				Return False
		End Select
	End Function

	''' <summary>
	''' Imposta lo stato di attivazione del metodo correlativo specificato
	''' </summary>
	''' <param name="m">Metodo correlativo considerato</param>
	''' <param name="at">Se TRUE imposta lo stato a attivo, altrimenti imposta lo stato a non attivo</param>
	''' <remarks></remarks>
	Public Sub Attiva(ByVal m As Geo.CptCorrelazioneSu, ByVal at As Boolean)
		' Values outside the four known methods are ignored.
		Select Case m
			Case Is = Geo.CptCorrelazioneSu.Agi77
				m_ag77_a = at
			Case Is = Geo.CptCorrelazioneSu.Baligh80
				m_ba80_a = at
			Case Is = Geo.CptCorrelazioneSu.Senneset82
				m_se82_a = at
			Case Is = Geo.CptCorrelazioneSu.Karlsrud96
				m_ka96_a = at
		End Select
	End Sub

	''' <summary>
	''' Restituisce il numero dei metodi correlativi attivi
	''' </summary>
	''' <remarks></remarks>
	Public Function NumeroMetodiAttivi() As Integer
		' This always equals the length of ElencoMetodiAttivi.
		Dim n As Integer = 0
		If (m_ag77_a) Then n += 1
		If (m_ba80_a) Then n += 1
		If (m_se82_a) Then n += 1
		If (m_ka96_a) Then n += 1
		Return n
	End Function

	''' <summary>
	''' Restituisce l'elenco dei metodi correlativi attivi
	''' </summary>
	''' <remarks></remarks>
	Public Function ElencoMetodiAttivi() As Geo.CptCorrelazioneSu()
		' The fixed order Agi77, Baligh80, Senneset82, Karlsrud96 sets the column order in
		' TabellaSu and the row order in the report tables.
		Dim l As New Generic.List(Of Geo.CptCorrelazioneSu)
		If (m_ag77_a) Then l.Add(Geo.CptCorrelazioneSu.Agi77)
		If (m_ba80_a) Then l.Add(Geo.CptCorrelazioneSu.Baligh80)
		If (m_se82_a) Then l.Add(Geo.CptCorrelazioneSu.Senneset82)
		If (m_ka96_a) Then l.Add(Geo.CptCorrelazioneSu.Karlsrud96)
		Return l.ToArray
	End Function

	''' <summary>
	''' Calcolo della resistenza non drenata secondo il metodo desiderato e basandosi sulle impostazioni in GeoIntCptSu e in GeoInterpretazione.OpzCalcoloCpt
	''' </summary>
	''' <param name="str">Oggetto sondaggio nel quale è inserita la prova CPT, necessario per ottenere le informazioni riguardanti la stratigrafia e il profilo delle pressioni interstiziali</param>
	''' <param name="cpt">Prova CPT</param>
	''' <param name="icpt">Indice del punto di misura della prova CPT</param>
	''' <param name="met">Metodo correlativo adottato per il calcolo della resistenza non drenata</param>
	''' <param name="opz">Opzioni per il calcolo</param>
	''' <returns>Ritorna il valore di Su, espresso in kPa</returns>
	''' <remarks></remarks>
	Public Function CalcolaSu(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal icpt As Integer, ByVal met As Geo.CptCorrelazioneSu, ByVal opz As GeoInterpretazione.OpzCalcoloCpt) As Double
		' Both qc and qt are computed on every call, although each method uses only one of
		' them.
		Dim qc As Double = GeoInterpretazione.CalcolaQc(str, cpt, icpt, opz)
		Dim qt As Double = GeoInterpretazione.CalcolaQt(str, cpt, icpt, opz)
		' An unknown method gives 0 rather than an error, so a Su of 0 can also mean an
		' unsupported value of met.
		Select Case met
			Case Is = Geo.CptCorrelazioneSu.Agi77
				Return GeoInterpretazione.CptSuAgi77(qc, m_ag77_cmm)
			Case Is = Geo.CptCorrelazioneSu.Baligh80
				' cpt(icpt) is the depth of the reading, used to read the borehole's stress
				' profile.
				Return GeoInterpretazione.CptSuBaligh80(qc, str.TensSigmav(cpt(icpt)), m_ba80_nk)
			Case Is = Geo.CptCorrelazioneSu.Senneset82
				Return GeoInterpretazione.CptSuSenneset82(qt, Geo.U2Ind(cpt, icpt), m_se82_nke)
			Case Is = Geo.CptCorrelazioneSu.Karlsrud96
				' Karlsrud96 needs Bq first, derived at the same reading from qt, u2,
				' TensSigmav and TensPressNeut.
				Return GeoInterpretazione.CptSuKarlsrud96(qt, Geo.U2Ind(cpt, icpt), GeoInterpretazione.CptCalcolaBq(qt, Geo.U2Ind(cpt, icpt), str.TensSigmav(cpt(icpt)), str.TensPressNeut(cpt(icpt))), m_ka96_cmm)
			Case Else
				Return 0
		End Select
	End Function

	''' <summary>
	''' Calcolo della resistenza non drenata secondo il metodo desiderato e basandosi sulle impostazioni in GeoIntCptSu e in GeoInterpretazione.OpzCalcoloCpt
	''' </summary>
	''' <param name="str">Oggetto sondaggio nel quale è inserita la prova CPT, necessario per ottenere le informazioni riguardanti la stratigrafia e il profilo delle pressioni interstiziali</param>
	''' <param name="cpt">Prova CPT</param>
	''' <param name="i0_cpt">Primo indice del punto di misura della prova CPT da considerare</param>
	''' <param name="i1_cpt">Ultimo indice del punto di misura della prova CPT da considerare</param>
	''' <param name="met">Metodo correlativo adottato per il calcolo della resistenza non drenata</param>
	''' <param name="opz">Opzioni per il calcolo</param>
	''' <returns>Ritorna i valori di Su, espressi in kPa</returns>
	''' <remarks></remarks>
	Public Function CalcolaSu(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal i0_cpt As Integer, ByVal i1_cpt As Integer, ByVal met As Geo.CptCorrelazioneSu, ByVal opz As GeoInterpretazione.OpzCalcoloCpt) As Double()
		' An inverted range returns an empty array, not an error.
		If (i1_cpt < i0_cpt) Then Return New Double() {}

		' The array holds i1_cpt - i0_cpt + 1 values. For readings 10 to 14 it holds five, and
		' r(0) belongs to reading 10.
		Dim r(i1_cpt - i0_cpt) As Double
		For i As Integer = i0_cpt To i1_cpt
			r(i - i0_cpt) = CalcolaSu(str, cpt, i, met, opz)
		Next
		Return r
	End Function

	''' <summary>
	''' Calcolo dei risultati dell'interpretazione di una prova CPT per determinare Su, per un assegnato strato, tenendo conto delle opzioni specificate nell'oggetto
	''' </summary>
	''' <param name="str">Oggetto sondaggio nel quale è inserita la prova CPT, necessario per ottenere le informazioni riguardanti la stratigrafia e il profilo delle pressioni interstiziali</param>
	''' <param name="ist">Indice dello strato di riferimento</param>
	''' <param name="cpt">Prova CPT</param>
	''' <param name="opz">Opzioni per il calcolo</param>
	''' <returns>Ritorna i risultati delle stime della resistenza non drenata Su [kPa]</returns>
	''' <remarks></remarks>
	Public Function CalcolaSu(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal cpt As IGeoProvaCPT, ByVal opz As GeoInterpretazione.OpzCalcolo) As Risultati
		Dim qz0 As Double, qz1 As Double
		str.ZStratoInd(ist, qz0, qz1)
		Dim r As New Risultati

		Dim i0_cpt As Integer = -1
		Dim i1_cpt As Integer = -1
		' The indices start at -1 so that the check below catches a layer with no CPT
		' readings, or one the test does not reach.
		Geo.IndiciDatiQuote(cpt, qz0, qz1, i0_cpt, i1_cpt)
		' When the layer has no readings, the result is a fresh Risultati: Numerosita is 0 and
		' every method is inactive, whatever the settings say.
		If (i0_cpt < 0) OrElse (i1_cpt < 0) OrElse (i1_cpt < i0_cpt) Then Return r

		' The sample size counts both end points: readings 12 to 30 give 19.
		r.Numerosita = i1_cpt - i0_cpt + 1
		' The active flag is copied whether or not the method runs. As a result, r later lists
		' exactly the methods that were enabled at calculation time.
		r.Agi77Attivo = m_ag77_a
		If (m_ag77_a) Then
			' First pass: the mean qc over the layer, stored as the reference resistance shown
			' next to the method.
			Dim ind As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQc, i0_cpt, i1_cpt)
			r.Agi77Qc = ind.IndiciPosizione.MediaAritmetica
			' Second pass: Su at each reading. The lambda reads the coefficient from this
			' instance, so the value in force during the call is the one used.
			Dim f As Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double) = Function(fnc_str As IGeoSondaggioVerticale, fnc_cpt As IGeoProvaCPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloCpt) As Double
																																							 Dim qc As Double = GeoInterpretazione.CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
																																							 Return GeoInterpretazione.CptSuAgi77(qc, m_ag77_cmm)
																																						 End Function
			Dim ind2 As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, f, i0_cpt, i1_cpt)
			r.Agi77IndiciStatistici = ind2
			Dim k05 As Double = 0
			Dim k95 As Double = 0
			' The characteristic values depend on the layer's soil class and on the
			' statistical options. They come back through the ByRef arguments k05 and k95.
			GeoInterpretazione.CalcolaValoriCaratteristici(r.Agi77IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Su, k05, k95)
			r.Agi77Caratteristico05 = k05
			r.Agi77Caratteristico95 = k95
		End If
		r.Baligh80Attivo = m_ba80_a
		If (m_ba80_a) Then
			Dim ind As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQc, i0_cpt, i1_cpt)
			r.Baligh80Qc = ind.IndiciPosizione.MediaAritmetica
			Dim f As Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double) = Function(fnc_str As IGeoSondaggioVerticale, fnc_cpt As IGeoProvaCPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloCpt) As Double
																																							 Dim qc As Double = GeoInterpretazione.CalcolaQc(fnc_str, fnc_cpt, fnc_i, fnc_opz)
																																							 ' Baligh80 uses qc and TensSigmav at the depth of
																																							 ' the reading, together with Nk.
																																							 Return GeoInterpretazione.CptSuBaligh80(qc, fnc_str.TensSigmav(fnc_cpt(fnc_i)), m_ba80_nk)
																																						 End Function
			Dim ind2 As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, f, i0_cpt, i1_cpt)
			r.Baligh80IndiciStatistici = ind2
			Dim k05 As Double = 0
			Dim k95 As Double = 0
			GeoInterpretazione.CalcolaValoriCaratteristici(r.Baligh80IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Su, k05, k95)
			r.Baligh80Caratteristico05 = k05
			r.Baligh80Caratteristico95 = k95
		End If
		r.Senneset82Attivo = m_se82_a
		If (m_se82_a) Then
			' Senneset82 works on qt, so the field named Qc for this method holds the mean of
			' qt, not of qc.
			Dim ind As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQt, i0_cpt, i1_cpt)
			r.Senneset82Qc = ind.IndiciPosizione.MediaAritmetica
			Dim f As Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double) = Function(fnc_str As IGeoSondaggioVerticale, fnc_cpt As IGeoProvaCPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloCpt) As Double
																																							 Dim qt As Double = GeoInterpretazione.CalcolaQt(fnc_str, fnc_cpt, fnc_i, fnc_opz)
																																							 Dim u2 As Double = Geo.U2Ind(fnc_cpt, fnc_i)
																																							 Return GeoInterpretazione.CptSuSenneset82(qt, u2, m_se82_nke)
																																						 End Function
			Dim ind2 As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, f, i0_cpt, i1_cpt)
			r.Senneset82IndiciStatistici = ind2
			Dim k05 As Double = 0
			Dim k95 As Double = 0
			GeoInterpretazione.CalcolaValoriCaratteristici(r.Senneset82IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Su, k05, k95)
			r.Senneset82Caratteristico05 = k05
			r.Senneset82Caratteristico95 = k95
		End If
		r.Karlsrud96Attivo = m_ka96_a
		If (m_ka96_a) Then
			' Karlsrud96 likewise stores the mean of qt in its Qc field.
			Dim ind As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, AddressOf GeoInterpretazione.CalcolaQt, i0_cpt, i1_cpt)
			r.Karlsrud96Qc = ind.IndiciPosizione.MediaAritmetica
			Dim f As Func(Of IGeoSondaggioVerticale, IGeoProvaCPT, Integer, GeoInterpretazione.OpzCalcoloCpt, Double) = Function(fnc_str As IGeoSondaggioVerticale, fnc_cpt As IGeoProvaCPT, fnc_i As Integer, fnc_opz As GeoInterpretazione.OpzCalcoloCpt) As Double
																																							 Dim qt As Double = GeoInterpretazione.CalcolaQt(fnc_str, fnc_cpt, fnc_i, fnc_opz)
																																							 Dim u2 As Double = Geo.U2Ind(fnc_cpt, fnc_i)
																																							 Dim sgv0 As Double = fnc_str.TensSigmav(fnc_cpt(fnc_i))
																																							 Dim u0 As Double = fnc_str.TensPressNeut(fnc_cpt(fnc_i))
																																							 ' Bq is recomputed at every reading from qt, u2 and
																																							 ' the TensSigmav and TensPressNeut values at that
																																							 ' depth. It therefore follows the profile rather
																																							 ' than a layer average.
																																							 Dim bq As Double = GeoInterpretazione.CptCalcolaBq(qt, u2, sgv0, u0)
																																							 Return GeoInterpretazione.CptSuKarlsrud96(qt, u2, bq, m_ka96_cmm)
																																						 End Function
			Dim ind2 As StatIndici = GeoInterpretazione.CalcolaIndiciStatistici(str, cpt, opz.OpzioniCpt, f, i0_cpt, i1_cpt)
			r.Karlsrud96IndiciStatistici = ind2
			Dim k05 As Double = 0
			Dim k95 As Double = 0
			GeoInterpretazione.CalcolaValoriCaratteristici(r.Karlsrud96IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Su, k05, k95)
			r.Karlsrud96Caratteristico05 = k05
			r.Karlsrud96Caratteristico95 = k95
		End If

		Return r
	End Function

	''' <summary>
	''' Crea una tabella con tutti i risultati della correlazione Su, calcolati a diverse profondità nello strato specificato, tenendo conto delle opzioni specificate nell'oggetto e aggiunge la tabella alla relazione
	''' </summary>
	''' <param name="str">Oggetto sondaggio nel quale è inserita la prova CPT, necessario per ottenere le informazioni riguardanti la stratigrafia e il profilo delle pressioni interstiziali</param>
	''' <param name="ist">Indice dello strato di riferimento</param>
	''' <param name="cpt">Prova CPT</param>
	''' <param name="opz">Opzioni per il calcolo</param>
	''' <param name="orel">Opzioni per la stampa della relazione risultante</param>
	''' <remarks></remarks>
	Public Sub TabellaSu(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal cpt As IGeoProvaCPT, ByVal opz As GeoInterpretazione.OpzCalcoloCpt, ByVal orel As GeoInterpretazione.OpzRelazione)
		Dim qz0 As Double, qz1 As Double
		str.ZStratoInd(ist, qz0, qz1)
		Dim i0_cpt As Integer = -1
		Dim i1_cpt As Integer = -1
		Geo.IndiciDatiQuote(cpt, qz0, qz1, i0_cpt, i1_cpt)
		' A layer without readings adds no table at all.
		If (i0_cpt < 0) OrElse (i1_cpt < 0) OrElse (i1_cpt < i0_cpt) Then Return

		TabellaSu(str, cpt, i0_cpt, i1_cpt, opz, orel)
	End Sub

	''' <summary>
	''' Crea una relazione per le valutazioni di Su, alla prova CPT
	''' da utilizzare prima delle rispettive tabelle
	''' </summary>
	''' <param name="opz">Opzioni per il calcolo</param>
	''' <param name="orel">Opzioni per la stampa della relazione risultante</param>
	''' <remarks></remarks>
	Public Sub RelazioneMetodiSu(ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal orel As GeoInterpretazione.OpzRelazione)
		Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()
		' One paragraph is written per active method, in ElencoMetodiAttivi order. With no
		' method active, nothing is written.
		For i As Integer = 0 To cmets.Length - 1
			Dim p As New RelEParagrafo(orel.Relazione)
			p.Inserisci(GeoInterpretazione.CptSuNome(cmets(i)), New RelStileTes(True, False))
			p.ACapo()
			GeoInterpretazione.CptSuDescrizione(cmets(i), p)
		Next
	End Sub

	''' <summary>
	''' Crea una tabella, aggiungendo una espressione o tabella prima di quella creata, 
	''' con tutte le stime di Su, e aggiunge la tabella alla relazione risultante
	''' </summary>
	''' <param name="str">Oggetto sondaggio nel quale è inserita la prova CPT, necessario per ottenere le informazioni riguardanti la stratigrafia e il profilo delle pressioni interstiziali</param>
	''' <param name="ist">Indice dello strato di riferimento</param>
	''' <param name="cpt">Prova CPT</param>
	''' <param name="opz">Opzioni per il calcolo</param>
	''' <param name="r">Risultati da riportare</param>
	''' <param name="orel">Opzioni per la stampa della relazione risultante</param>
	''' <remarks></remarks>
	Public Sub RelazioneCalcoloSu(ByVal str As IGeoSondaggioVerticale, ByVal ist As Integer, ByVal cpt As IGeoProvaCPT, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal r As Risultati, ByVal orel As GeoInterpretazione.OpzRelazione)
		Dim ustr As UMis.OpzTesto = UMis.OpzTesto.Predefinito

		Dim rtab As New RelETabella(orel.Relazione)
		Dim tr As New RelTabRiga(rtab)
		Dim tc As New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("Prova CPT (Cone Penetration Test) - ")
		tc.Inserisci("Correlazioni q")
		tc.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
		tc.Inserisci(" - ")
		tc.Inserisci("s")
		tc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
		tc.Inserisci(" ")
		tc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniSimbolo)
		If (opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito) Then
			tc.ACapo()
			tc.Inserisci(String.Format("Numerosità campionaria = {0} ", r.Numerosita))
			' The sample counts as large when the option forces it, or when the option is
			' undefined and Numerosita is strictly greater than the threshold. With a
			' threshold of 30, 30 readings are reported as scarce and 31 as large.
			If (opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Numeroso) OrElse ((opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Indefinito) AndAlso (r.Numerosita > opz.OpzioniStatistica.ApproccioStatisticoNumerositaDiscriminante)) Then tc.Inserisci("(analisi statistica con campione numeroso)") Else tc.Inserisci("(analisi statistica con campione scarso)")
			' The title spans every column: reference, mean q, and Su min, max and mean make
			' 5. Adding the two characteristic values makes 7. This condition must stay in
			' step with RelazioneCalcoloSuRigaTitoli and RelazioneCalcoloSuRigheValori.
			tc.IntervalloColonne = 7
		Else
			tc.IntervalloColonne = 5
		End If

		' The tip type alone, together with the correction option, decides whether the mean
		' column is headed qt,med or qc,med.
		RelazioneCalcoloSuRigaTitoli(rtab, cpt.DatiStrumento.TipoPunta, opz, orel)
		RelazioneCalcoloSuRigheValori(rtab, opz, r, orel)
	End Sub

#Region "Privato"

	''' <summary>
	''' Crea una tabella con tutte le stime di Su calcolati nella prova CPT, in un intervallo specificato
	''' </summary>
	''' <param name="str">Oggetto sondaggio nel quale è inserita la prova CPT, necessario per ottenere le informazioni riguardanti la stratigrafia e il profilo delle pressioni interstiziali</param>
	''' <param name="cpt">Prova CPT</param>
	''' <param name="i0_cpt">Primo indice del punto di misura della prova CPT da riportare</param>
	''' <param name="i1_cpt">Ultimo indice del punto di misura della prova CPT da riportare</param>
	''' <param name="opz">Opzioni per il calcolo</param>
	''' <param name="orel">Opzioni per la stampa della relazione risultante</param>
	''' <remarks></remarks>
	Private Sub TabellaSu(ByVal str As IGeoSondaggioVerticale, ByVal cpt As IGeoProvaCPT, ByVal i0_cpt As Integer, ByVal i1_cpt As Integer, ByVal opz As GeoInterpretazione.OpzCalcoloCpt, ByVal orel As GeoInterpretazione.OpzRelazione)
		Dim ustr As UMis.OpzTesto = UMis.OpzTesto.Predefinito

		Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()

		Dim rtab As New RelETabella(orel.Relazione)
		Dim tr As New RelTabRiga(rtab)
		Dim tc As New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		' The columns are z, stress, qc and one per active method, plus one more when a
		' piezocone is used with qc correction. With three methods the table has 6 or 7
		' columns.
		If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then tc.IntervalloColonne = 4 + cmets.Length Else tc.IntervalloColonne = 3 + cmets.Length
		tc.Inserisci("Prova CPT (Cone Penetration Test) - ")
		tc.Inserisci("Correlazioni q")
		tc.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
		tc.Inserisci(" - ")
		tc.Inserisci("s")
		tc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
		tc.Inserisci(" ")
		tc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniSimbolo)
		tr = New RelTabRiga(rtab)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("z")
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("s", RelStileTes.RelCarTipo.Greco)
		tc.Inserisci("'")
		tc.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("q")
		tc.Inserisci("c", RelStileTes.RelPosTesto.Pedice)
		' This condition recurs in the title, header, unit and data rows. It must read the
		' same everywhere, or cells shift under the wrong heading.
		If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
			tc = New RelTabCella(tr)
			tc.StileCrea()
			tc.Stile.SfoColore = Drawing.Color.LightGray
			tc.Inserisci("q")
			tc.Inserisci("t", RelStileTes.RelPosTesto.Pedice)
		End If
		For i As Integer = 0 To cmets.Length - 1
			tc = New RelTabCella(tr)
			tc.StileCrea()
			tc.Stile.SfoColore = Drawing.Color.LightGray
			tc.Inserisci(GeoInterpretazione.CptSuSimbolo(cmets(i)))
		Next
		tr = New RelTabRiga(rtab)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci(UMisConvenzioni.Tipologia.LunghezzaCoord, orel.UMConvenzioni, ustr.OpzioniSimbolo)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniSimbolo)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniSimbolo)
		If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
			tc = New RelTabCella(tr)
			tc.StileCrea()
			tc.Stile.SfoColore = Drawing.Color.LightGray
			tc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniSimbolo)
		End If
		For i As Integer = 0 To cmets.Length - 1
			tc = New RelTabCella(tr)
			tc.StileCrea()
			tc.Stile.SfoColore = Drawing.Color.LightGray
			tc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniSimbolo)
		Next
		For ip As Integer = i0_cpt To i1_cpt
			tr = New RelTabRiga(rtab)
			tc = New RelTabCella(tr)
			tc.Inserisci(cpt(ip), UMisConvenzioni.Tipologia.LunghezzaCoord, orel.UMConvenzioni, ustr.OpzioniNumero)
			tc = New RelTabCella(tr)
			tc.Inserisci(str.TensSigma1v(cpt(ip)), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			' qc and qt are computed once per reading and shared by every method column in the
			' row.
			Dim qc As Double = GeoInterpretazione.CalcolaQc(str, cpt, ip, opz)
			Dim qt As Double = GeoInterpretazione.CalcolaQt(str, cpt, ip, opz)
			' With correction, the row shows the value from QcInd first and the value returned
			' by CalcolaQt second, filling the two columns opened in the header.
			If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then
				tc = New RelTabCella(tr)
				tc.Inserisci(Geo.QcInd(cpt, ip), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
				tc = New RelTabCella(tr)
				tc.Inserisci(qt, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			Else
				tc = New RelTabCella(tr)
				tc.Inserisci(qc, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			End If
			For i As Integer = 0 To cmets.Length - 1
				Dim tmp As Double = 0
				' These are the same formulas and coefficients as in the single-point
				' CalcolaSu. A method not listed here would leave 0 in its cell.
				Select Case cmets(i)
					Case Is = Geo.CptCorrelazioneSu.Agi77
						tmp = GeoInterpretazione.CptSuAgi77(qc, m_ag77_cmm)
					Case Is = Geo.CptCorrelazioneSu.Baligh80
						tmp = GeoInterpretazione.CptSuBaligh80(qc, str.TensSigmav(cpt(ip)), m_ba80_nk)
					Case Is = Geo.CptCorrelazioneSu.Senneset82
						tmp = GeoInterpretazione.CptSuSenneset82(qt, Geo.U2Ind(cpt, ip), m_se82_nke)
					Case Is = Geo.CptCorrelazioneSu.Karlsrud96
						tmp = GeoInterpretazione.CptSuKarlsrud96(qt, Geo.U2Ind(cpt, ip), GeoInterpretazione.CptCalcolaBq(qt, Geo.U2Ind(cpt, ip), str.TensSigmav(cpt(ip)), str.TensPressNeut(cpt(ip))), m_ka96_cmm)
				End Select
				tc = New RelTabCella(tr)
				tc.Inserisci(tmp, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			Next
		Next
		tr = New RelTabRiga(rtab)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		' The closing legend spans the full width, using the same count as the title row.
		If (cpt.DatiStrumento.TipoPunta = Geo.CptTipoPunta.Piezocono) AndAlso (opz.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno) Then tc.IntervalloColonne = 4 + cmets.Length Else tc.IntervalloColonne = 3 + cmets.Length
		For i As Integer = 0 To cmets.Length - 1
			' Legend entries are separated by "; ", with no separator before the first.
			If (i > 0) Then tc.Inserisci("; ")
			tc.Inserisci(GeoInterpretazione.CptSuSimbolo(cmets(i)))
			tc.Inserisci(" = ")
			tc.Inserisci(GeoInterpretazione.CptSuNome(cmets(i)))
		Next
	End Sub

	''' <summary>
	''' Crea la riga iniziale di titoli della tabella per l'interpretazione statistica per determinare Su
	''' </summary>
	''' <param name="rtab">Tabella in cui aggiungere la riga di titoli</param>
	''' <param name="tp">Tipologia di punta montata sullo strumento</param>
	''' <param name="opz">Opzioni di calcolo</param>
	''' <param name="orel">Opzioni per la stampa della relazione risultante</param>
	''' <remarks></remarks>
	Private Sub RelazioneCalcoloSuRigaTitoli(ByVal rtab As RelETabella, ByVal tp As Geo.CptTipoPunta, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal orel As GeoInterpretazione.OpzRelazione)
		Dim ustr As UMis.OpzTesto = UMis.OpzTesto.Predefinito

		Dim tr As New RelTabRiga(rtab)
		Dim tc As New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("Riferimento")
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("q")
		If tp = Geo.CptTipoPunta.Piezocono AndAlso opz.OpzioniCpt.MetCorrezioneQc <> Geo.CptuCorrezioneQc.Nessuno Then tc.Inserisci("t,med", RelStileTes.RelPosTesto.Pedice) Else tc.Inserisci("c,med", RelStileTes.RelPosTesto.Pedice)
		tc.Inserisci(" ")
		tc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniSimbolo)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("s")
		tc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
		tc.Inserisci(",min", RelStileTes.RelPosTesto.Pedice)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("s")
		tc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
		tc.Inserisci(",max", RelStileTes.RelPosTesto.Pedice)
		tc = New RelTabCella(tr)
		tc.StileCrea()
		tc.Stile.SfoColore = Drawing.Color.LightGray
		tc.Inserisci("s")
		tc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
		tc.Inserisci(",med", RelStileTes.RelPosTesto.Pedice)
		If (opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito) Then
			tc = New RelTabCella(tr)
			tc.StileCrea()
			tc.Stile.SfoColore = Drawing.Color.LightGray
			tc.Inserisci("s")
			tc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
			tc.Inserisci(",k,05", RelStileTes.RelPosTesto.Pedice)
			tc = New RelTabCella(tr)
			tc.StileCrea()
			tc.Stile.SfoColore = Drawing.Color.LightGray
			tc.Inserisci("s")
			tc.Inserisci("u", RelStileTes.RelPosTesto.Pedice)
			tc.Inserisci(",k,95", RelStileTes.RelPosTesto.Pedice)
		End If
	End Sub

	''' <summary>
	''' Crea le righe di valori della tabella per l'interpretazione statistica per determinare Su
	''' </summary>
	''' <param name="rtab">Tabella in cui aggiungere le righe</param>
	''' <param name="opz">Opzioni di calcolo</param>
	''' <param name="r">Risultati da inserire</param>
	''' <param name="orel">Opzioni per la stampa della relazione risultante</param>
	''' <remarks></remarks>
	Private Sub RelazioneCalcoloSuRigheValori(ByVal rtab As RelETabella, ByVal opz As GeoInterpretazione.OpzCalcolo, ByVal r As Risultati, ByVal orel As GeoInterpretazione.OpzRelazione)
		Dim ustr As UMis.OpzTesto = UMis.OpzTesto.Predefinito

		' Rows follow this instance's active methods, not those recorded in r. So r must come
		' from CalcolaSu with the same settings, or a row shows the zeros and empty statistics
		' of a method that was never computed.
		Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()
		Dim tr As RelTabRiga
		Dim tc As RelTabCella
		For i As Integer = 0 To cmets.Length - 1
			tr = New RelTabRiga(rtab)
			tc = New RelTabCella(tr)
			tc.Inserisci(GeoInterpretazione.CptSuNome(cmets(i)))
			tc = New RelTabCella(tr)
			tc.Inserisci(r.Qc(cmets(i)), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			tc = New RelTabCella(tr)
			tc.Inserisci(r.IndiciStatistici(cmets(i)).IndiciPosizione.Minimo, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			tc = New RelTabCella(tr)
			tc.Inserisci(r.IndiciStatistici(cmets(i)).IndiciPosizione.Massimo, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			tc = New RelTabCella(tr)
			tc.Inserisci(r.IndiciStatistici(cmets(i)).IndiciPosizione.MediaAritmetica, UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			If (opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito) Then
				tc = New RelTabCella(tr)
				tc.Inserisci(r.Caratteristico05(cmets(i)), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
				tc = New RelTabCella(tr)
				tc.Inserisci(r.Caratteristico95(cmets(i)), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero)
			End If
		Next
		' The summary rows across methods are added only when at least two methods are active.
		If (cmets.Length > 1) Then
			tr = New RelTabRiga(rtab)
			tc = New RelTabCella(tr)
			tc.Inserisci("Valore medio (tra le correlazioni)")
			' With statistics, the label spans 5 columns and two value cells follow, 7 in
			' total. Without, it spans 4 with one value cell, 5 in total. Either way the
			' values land under the characteristic-value columns or under Su,med.
			If (opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito) Then tc.IntervalloColonne = 5 Else tc.IntervalloColonne = 4
			If (opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito) Then
				tc = New RelTabCella(tr)
				' Medio averages the per-method values: k05 values of 20, 25 and 30 kPa give
				' 25 kPa.
				tc.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.Medio), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero, New RelStileTes(False, True))
				tc = New RelTabCella(tr)
				tc.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.Medio), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero, New RelStileTes(False, True))
			Else
				tc = New RelTabCella(tr)
				tc.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.Medio), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero, New RelStileTes(False, True))
			End If
			tr = New RelTabRiga(rtab)
			tc = New RelTabCella(tr)
			tc.Inserisci("Valore più cautelativo (tra le correlazioni)")
			If (opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito) Then tc.IntervalloColonne = 5 Else tc.IntervalloColonne = 4
			If (opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito) Then
				tc = New RelTabCella(tr)
				' PiuSevero takes the lowest lower value and the highest upper value. k05
				' values of 20, 25 and 30 give 20, and k95 values of 45, 50 and 58 give 58.
				tc.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero, New RelStileTes(False, True))
				tc = New RelTabCella(tr)
				tc.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero, New RelStileTes(False, True))
			Else
				tc = New RelTabCella(tr)
				' Without statistics, the cautious value is the lowest of the per-method
				' means.
				tc.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.PiuSevero), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, ustr.OpzioniNumero, New RelStileTes(False, True))
			End If
		End If
	End Sub

#End Region

#Region "ICloneable"

	Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
		Return Clone()
	End Function
	''' <summary>
	''' Crea una copia indipendente dell'oggetto corrente
	''' </summary>
	''' <returns>Ritorna un nuovo oggetto con le stesse proprietà</returns>
	''' <remarks></remarks>
	Public Shadows Function Clone() As GeoIntCptSu
		' Every field is a Boolean or a Double, so the memberwise copy is fully independent of
		' the original.
		Dim ris As GeoIntCptSu = CType(MemberwiseClone(), GeoIntCptSu)
		Return ris
	End Function

	''' <summary>
	''' Confronta l'oggetto corrente con uno specificato
	''' </summary>
	''' <param name="obj">L'oggetto da confrontare</param>
	''' <returns>Ritorna vero se l'oggetto ha le stesse proprietà, altrimenti ritorna falso</returns>
	''' <remarks></remarks>
	Public Overrides Function Equals(ByVal obj As Object) As Boolean
		' This compares the active flag and coefficient of all four methods. Double values are
		' compared exactly.
		If (obj Is Nothing) Then Return False
		If Not (TypeOf obj Is GeoIntCptSu) Then Return False
		Dim o As GeoIntCptSu = CType(obj, GeoIntCptSu)
		If (Me.m_ag77_a <> o.m_ag77_a) Then Return False
		If (Me.m_ag77_cmm <> o.m_ag77_cmm) Then Return False
		If (Me.m_ba80_a <> o.m_ba80_a) Then Return False
		If (Me.m_ba80_nk <> o.m_ba80_nk) Then Return False
		If (Me.m_se82_a <> o.m_se82_a) Then Return False
		If (Me.m_se82_nke <> o.m_se82_nke) Then Return False
		If (Me.m_ka96_a <> o.m_ka96_a) Then Return False
		If (Me.m_ka96_cmm <> o.m_ka96_cmm) Then Return False
		Return True
	End Function
	''' <summary>
	''' Controlla se due oggetti sono uguali
	''' </summary>
	''' <param name="a">Primo oggetto da confrontare</param>
	''' <param name="b">Secondo oggetto da confrontare</param>
	''' <returns>Ritorna vero se i due oggetti hanno le stesse proprietà, altrimenti ritorna falso</returns>
	''' <remarks></remarks>
	Public Shared Operator =(ByVal a As GeoIntCptSu, ByVal b As GeoIntCptSu) As Boolean
		If (a Is Nothing) Then Return b Is Nothing
		Return a.Equals(b)
	End Operator
	''' <summary>
	''' Controlla se due oggetti sono diversi
	''' </summary>
	''' <param name="a">Primo oggetto da confrontare</param>
	''' <param name="b">Secondo oggetto da confrontare</param>
	''' <returns>Ritorna vero se i due oggetti hanno almeno una proprietà diversa, altrimenti ritorna falso</returns>
	''' <remarks></remarks>
	Public Shared Operator <>(ByVal a As GeoIntCptSu, ByVal b As GeoIntCptSu) As Boolean
		Return Not (a = b)
	End Operator

#End Region

#Region "IXmlConvertibile"

	''' <summary>
	''' Converte l'oggetto in XML
	''' </summary>
	''' <param name="wrt">Oggetto da utilizzare per scrivere il documento XML</param>
	''' <param name="ns_uri">Namespace per i valori specifici dell'oggetto</param>
	''' <remarks></remarks>
	Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
		' XmlConvert writes numbers and booleans culture-invariantly, so the file reads back
		' the same whatever the regional settings.
		wrt.WriteStartElement("GeoIntCptSu", ns_uri)
		' Attributes are written in ns_uri, but the reader compares local names only, so the
		' namespace is not checked on read.
		wrt.WriteAttributeString("versione", ns_uri, "1.0")
		wrt.WriteAttributeString("ag77_a", ns_uri, XmlConvert.ToString(m_ag77_a))
		wrt.WriteAttributeString("ag77_cmm", ns_uri, XmlConvert.ToString(m_ag77_cmm))
		wrt.WriteAttributeString("ba80_a", ns_uri, XmlConvert.ToString(m_ba80_a))
		wrt.WriteAttributeString("ba80_nk", ns_uri, XmlConvert.ToString(m_ba80_nk))
		wrt.WriteAttributeString("se82_a", ns_uri, XmlConvert.ToString(m_se82_a))
		wrt.WriteAttributeString("se82_nke", ns_uri, XmlConvert.ToString(m_se82_nke))
		wrt.WriteAttributeString("ka96_a", ns_uri, XmlConvert.ToString(m_ka96_a))
		wrt.WriteAttributeString("ka96_cmm", ns_uri, XmlConvert.ToString(m_ka96_cmm))
		wrt.WriteEndElement()
	End Sub
	''' <summary>
	''' Rilegge da un XML
	''' </summary>
	''' <param name="rdr">Lettore da cui prendere i valori</param>
	''' <param name="ns_uri">Namespace per i valori specifici dell'oggetto</param>
	''' <remarks></remarks>
	Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
		If (rdr.NodeType <> XmlNodeType.Element) OrElse (rdr.LocalName <> "GeoIntCptSu") Then Throw New ErrXmlConvNomeElementoException("GeoIntCptSu", rdr.LocalName)
		' ConvertiInXml always writes the version first, and this check depends on it.
		If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then Throw New ErrXmlConvAttributoMancanteException("GeoIntCptSu", "versione")
		If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("GeoIntCptSu", rdr.Value)

		' The same tolerance applies here: unknown attributes are skipped and missing ones
		' keep the current value.
		Do
			Select Case rdr.LocalName
				Case Is = "ag77_a" : m_ag77_a = XmlConvert.ToBoolean(rdr.Value)
				Case Is = "ag77_cmm" : m_ag77_cmm = XmlConvert.ToDouble(rdr.Value)
				Case Is = "ba80_a" : m_ba80_a = XmlConvert.ToBoolean(rdr.Value)
				Case Is = "ba80_nk" : m_ba80_nk = XmlConvert.ToDouble(rdr.Value)
				Case Is = "se82_a" : m_se82_a = XmlConvert.ToBoolean(rdr.Value)
				Case Is = "se82_nke" : m_se82_nke = XmlConvert.ToDouble(rdr.Value)
				Case Is = "ka96_a" : m_ka96_a = XmlConvert.ToBoolean(rdr.Value)
				Case Is = "ka96_cmm" : m_ka96_cmm = XmlConvert.ToDouble(rdr.Value)
			End Select
		Loop While (rdr.MoveToNextAttribute)
		rdr.Skip()
	End Sub
	''' <summary>
	''' Restituisce il nome dell'elemento xml
	''' </summary>
	''' <param name="ns_prefix">[OPZIONALE] Prefisso per il namespace</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
		' A prefix of "geo" gives "geo:GeoIntCptSu"; a null or empty prefix gives the bare
		' name.
		If String.IsNullOrEmpty(ns_prefix) Then Return "GeoIntCptSu" Else Return ns_prefix & ":GeoIntCptSu"
	End Function

#End Region

	''' <summary>
	''' Risultati ottenuti da GeoIntCptSu.CalcolaSu
	''' </summary>
	''' <remarks></remarks>
	<Serializable()>
	Public NotInheritable Class Risultati
		Implements ICloneable
		Implements IXmlConvertibile

		''' <summary>
		''' Inizializza l'oggetto
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			m_n = 0
			' Each statistics object is created here, so IndiciStatistici never returns
			' Nothing for a known method unless a setter assigns it.
			m_ag77_a = False : m_ag77_qc = 0 : m_ag77_ind = New StatIndici : m_ag77_k05 = 0 : m_ag77_k95 = 0
			m_ba80_a = False : m_ba80_qc = 0 : m_ba80_ind = New StatIndici : m_ba80_k05 = 0 : m_ba80_k95 = 0
			m_se82_a = False : m_se82_qc = 0 : m_se82_ind = New StatIndici : m_se82_k05 = 0 : m_se82_k95 = 0
			m_ka96_a = False : m_ka96_qc = 0 : m_ka96_ind = New StatIndici : m_ka96_k05 = 0 : m_ka96_k95 = 0
		End Sub
		''' <summary>
		''' Crea una copia indipendente dall'oggetto specificato
		''' </summary>
		''' <param name="o">Oggetto da copiare</param>
		''' <remarks></remarks>
		Public Sub New(ByVal o As Risultati)
			m_n = o.m_n
			' The statistics objects are copied with New StatIndici, so the copy shares none
			' of them with o.
			m_ag77_a = o.m_ag77_a : m_ag77_qc = o.m_ag77_qc : m_ag77_ind = New StatIndici(o.m_ag77_ind) : m_ag77_k05 = o.m_ag77_k05 : m_ag77_k95 = o.m_ag77_k95
			m_ba80_a = o.m_ba80_a : m_ba80_qc = o.m_ba80_qc : m_ba80_ind = New StatIndici(o.m_ba80_ind) : m_ba80_k05 = o.m_ba80_k05 : m_ba80_k95 = o.m_ba80_k95
			m_se82_a = o.m_se82_a : m_se82_qc = o.m_se82_qc : m_se82_ind = New StatIndici(o.m_se82_ind) : m_se82_k05 = o.m_se82_k05 : m_se82_k95 = o.m_se82_k95
			m_ka96_a = o.m_ka96_a : m_ka96_qc = o.m_ka96_qc : m_ka96_ind = New StatIndici(o.m_ka96_ind) : m_ka96_k05 = o.m_ka96_k05 : m_ka96_k95 = o.m_ka96_k95
		End Sub

		''' <summary>
		''' Numerosità del campione
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Numerosita() As Integer
			Get
				Return m_n
			End Get
			Set(ByVal value As Integer)
				m_n = value
			End Set
		End Property
		Private m_n As Integer
		''' <summary>
		''' Se vero il metodo correlativo Agi77 risulta attivo
		''' Se falso il metodo correlativo Agi77 risulta non attivo
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Agi77Attivo() As Boolean
			Get
				Return m_ag77_a
			End Get
			Set(ByVal value As Boolean)
				m_ag77_a = value
			End Set
		End Property
		Private m_ag77_a As Boolean
		''' <summary>
		''' Valore della resistenza qc adottata per il calcolo della resistenza non drenata col metodo correlativo Agi77, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Agi77Qc() As Double
			Get
				Return m_ag77_qc
			End Get
			Set(ByVal value As Double)
				m_ag77_qc = value
			End Set
		End Property
		Private m_ag77_qc As Double
		''' <summary>
		''' Indici statistici per il parametro determinato col metodo correlativo Agi77, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Agi77IndiciStatistici() As StatIndici
			Get
				Return m_ag77_ind
			End Get
			Set(ByVal value As StatIndici)
				m_ag77_ind = value
			End Set
		End Property
		Private m_ag77_ind As StatIndici
		''' <summary>
		''' Valore caratteristico 0.95 del parametro col metodo correlativo Agi77, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Agi77Caratteristico05() As Double
			Get
				Return m_ag77_k05
			End Get
			Set(ByVal value As Double)
				m_ag77_k05 = value
			End Set
		End Property
		Private m_ag77_k05 As Double
		''' <summary>
		''' Valore caratteristico 1-0.95 del parametro col metodo correlativo Agi77, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Agi77Caratteristico95() As Double
			Get
				Return m_ag77_k95
			End Get
			Set(ByVal value As Double)
				m_ag77_k95 = value
			End Set
		End Property
		Private m_ag77_k95 As Double
		''' <summary>
		''' Se vero il metodo correlativo Baligh80 risulta attivo
		''' Se falso il metodo correlativo Baligh80 risulta non attivo
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Baligh80Attivo() As Boolean
			Get
				Return m_ba80_a
			End Get
			Set(ByVal value As Boolean)
				m_ba80_a = value
			End Set
		End Property
		Private m_ba80_a As Boolean
		''' <summary>
		''' Valore della resistenza qc adottata per il calcolo col metodo Baligh80, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Baligh80Qc() As Double
			Get
				Return m_ba80_qc
			End Get
			Set(ByVal value As Double)
				m_ba80_qc = value
			End Set
		End Property
		Private m_ba80_qc As Double
		''' <summary>
		''' Indici statistici per il parametro determinato col metodo correlativo Baligh80, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Baligh80IndiciStatistici() As StatIndici
			Get
				Return m_ba80_ind
			End Get
			Set(ByVal value As StatIndici)
				m_ba80_ind = value
			End Set
		End Property
		Private m_ba80_ind As StatIndici
		''' <summary>
		''' Valore caratteristico 0.95 del parametro col metodo correlativo Baligh80, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Baligh80Caratteristico05() As Double
			Get
				Return m_ba80_k05
			End Get
			Set(ByVal value As Double)
				m_ba80_k05 = value
			End Set
		End Property
		Private m_ba80_k05 As Double
		''' <summary>
		''' Valore caratteristico 1-0.95 del parametro col metodo correlativo Baligh80, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Baligh80Caratteristico95() As Double
			Get
				Return m_ba80_k95
			End Get
			Set(ByVal value As Double)
				m_ba80_k95 = value
			End Set
		End Property
		Private m_ba80_k95 As Double
		''' <summary>
		''' Se vero il metodo correlativo Senneset82 risulta attivo
		''' Se falso il metodo correlativo Senneset82 risulta non attivo
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Senneset82Attivo() As Boolean
			Get
				Return m_se82_a
			End Get
			Set(ByVal value As Boolean)
				m_se82_a = value
			End Set
		End Property
		Private m_se82_a As Boolean
		''' <summary>
		''' Valore della resistenza qc adottata per il calcolo col metodo Senneset82, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Senneset82Qc() As Double
			Get
				Return m_se82_qc
			End Get
			Set(ByVal value As Double)
				m_se82_qc = value
			End Set
		End Property
		Private m_se82_qc As Double
		''' <summary>
		''' Indici statistici per il parametro determinato col metodo correlativo Senneset82, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Senneset82IndiciStatistici() As StatIndici
			Get
				Return m_se82_ind
			End Get
			Set(ByVal value As StatIndici)
				m_se82_ind = value
			End Set
		End Property
		Private m_se82_ind As StatIndici
		''' <summary>
		''' Valore caratteristico 0.95 del parametro col metodo correlativo Senneset82, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Senneset82Caratteristico05() As Double
			Get
				Return m_se82_k05
			End Get
			Set(ByVal value As Double)
				m_se82_k05 = value
			End Set
		End Property
		Private m_se82_k05 As Double
		''' <summary>
		''' Valore caratteristico 1-0.95 del parametro col metodo correlativo Senneset82, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Senneset82Caratteristico95() As Double
			Get
				Return m_se82_k95
			End Get
			Set(ByVal value As Double)
				m_se82_k95 = value
			End Set
		End Property
		Private m_se82_k95 As Double
		''' <summary>
		''' Se vero il metodo correlativo Karlsrud96 risulta attivo
		''' Se falso il metodo correlativo Karlsrud96 risulta non attivo
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Karlsrud96Attivo() As Boolean
			Get
				Return m_ka96_a
			End Get
			Set(ByVal value As Boolean)
				m_ka96_a = value
			End Set
		End Property
		Private m_ka96_a As Boolean
		''' <summary>
		''' Valore della resistenza qc adottata per il calcolo col metodo Karlsrud96, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Karlsrud96Qc() As Double
			Get
				Return m_ka96_qc
			End Get
			Set(ByVal value As Double)
				m_ka96_qc = value
			End Set
		End Property
		Private m_ka96_qc As Double
		''' <summary>
		''' Indici statistici per il parametro determinato col metodo correlativo Karlsrud96, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Karlsrud96IndiciStatistici() As StatIndici
			Get
				Return m_ka96_ind
			End Get
			Set(ByVal value As StatIndici)
				m_ka96_ind = value
			End Set
		End Property
		Private m_ka96_ind As StatIndici
		''' <summary>
		''' Valore caratteristico 0.95 del parametro col metodo correlativo Karlsrud96, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Karlsrud96Caratteristico05() As Double
			Get
				Return m_ka96_k05
			End Get
			Set(ByVal value As Double)
				m_ka96_k05 = value
			End Set
		End Property
		Private m_ka96_k05 As Double
		''' <summary>
		''' Valore caratteristico 1-0.95 del parametro col metodo correlativo Karlsrud96, in kPa
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property Karlsrud96Caratteristico95() As Double
			Get
				Return m_ka96_k95
			End Get
			Set(ByVal value As Double)
				m_ka96_k95 = value
			End Set
		End Property
		Private m_ka96_k95 As Double

		''' <summary>
		''' Verifica lo stato di attivazione del metodo correlativo specificato
		''' </summary>
		''' <param name="m">Metodo correlativo considerato</param>
		''' <returns>Ritorna TRUE se il metodo correlativo risulta attivo, altrimenti ritorna FALSE</returns>
		''' <remarks></remarks>
		Public Function Attivo(ByVal m As Geo.CptCorrelazioneSu) As Boolean
			Select Case m
				Case Is = Geo.CptCorrelazioneSu.Agi77
					Return m_ag77_a
				Case Is = Geo.CptCorrelazioneSu.Baligh80
					Return m_ba80_a
				Case Is = Geo.CptCorrelazioneSu.Senneset82
					Return m_se82_a
				Case Is = Geo.CptCorrelazioneSu.Karlsrud96
					Return m_ka96_a
				Case Else
					Return False
			End Select
		End Function

		''' <summary>
		''' Restituisce l'elenco dei metodi correlativi attivi
		''' </summary>
		''' <remarks></remarks>
		Public Function ElencoMetodiAttivi() As Geo.CptCorrelazioneSu()
			Dim l As New Generic.List(Of Geo.CptCorrelazioneSu)
			' Same fixed order as GeoIntCptSu.ElencoMetodiAttivi, so report rows and stored
			' results line up.
			If (m_ag77_a) Then l.Add(Geo.CptCorrelazioneSu.Agi77)
			If (m_ba80_a) Then l.Add(Geo.CptCorrelazioneSu.Baligh80)
			If (m_se82_a) Then l.Add(Geo.CptCorrelazioneSu.Senneset82)
			If (m_ka96_a) Then l.Add(Geo.CptCorrelazioneSu.Karlsrud96)
			Return l.ToArray
		End Function
		''' <summary>
		''' Restituisce il valore assunto da qc nella stima col metodo correlativo specificato
		''' </summary>
		''' <param name="m">Metodo correlativo considerato</param>
		''' <returns>Ritorna il parametro, in kPa o 0 se il sistema correlativo non è previsto</returns>
		''' <remarks></remarks>
		Public Function Qc(ByVal m As Geo.CptCorrelazioneSu) As Double
			' For Senneset82 and Karlsrud96 the stored value is the mean of qt.
			Select Case m
				Case Is = Geo.CptCorrelazioneSu.Agi77
					Return m_ag77_qc
				Case Is = Geo.CptCorrelazioneSu.Baligh80
					Return m_ba80_qc
				Case Is = Geo.CptCorrelazioneSu.Senneset82
					Return m_se82_qc
				Case Is = Geo.CptCorrelazioneSu.Karlsrud96
					Return m_ka96_qc
				Case Else
					Return 0
			End Select
		End Function
		''' <summary>
		''' Restituisce i valori statistici relativi al parametro determinato con il metodo correlativo specificato
		''' </summary>
		''' <param name="m">Metodo correlativo considerato</param>
		''' <returns>Ritorna gli indici statistici o Nothing se il sistema correlativo non è previsto</returns>
		''' <remarks></remarks>
		Public Function IndiciStatistici(ByVal m As Geo.CptCorrelazioneSu) As StatIndici
			Select Case m
				Case Is = Geo.CptCorrelazioneSu.Agi77
					Return m_ag77_ind
				Case Is = Geo.CptCorrelazioneSu.Baligh80
					Return m_ba80_ind
				Case Is = Geo.CptCorrelazioneSu.Senneset82
					Return m_se82_ind
				Case Is = Geo.CptCorrelazioneSu.Karlsrud96
					Return m_ka96_ind
				Case Else
					' Unknown methods return Nothing, so callers must check before reading
					' IndiciPosizione.
					Return Nothing
			End Select
		End Function

		''' <summary>
		''' Restituisce il valore caratteristico inferiore per la resistenza al taglio ottenuto col metodo indicato
		''' </summary>
		''' <param name="m">Metodo correlativo considerato</param>
		''' <returns>Ritorna il valore caratteristico, in kPa</returns>
		''' <remarks></remarks>
		Public Function Caratteristico05(ByVal m As Geo.CptCorrelazioneSu) As Double
			Select Case m
				Case Is = Geo.CptCorrelazioneSu.Agi77
					Return m_ag77_k05
				Case Is = Geo.CptCorrelazioneSu.Baligh80
					Return m_ba80_k05
				Case Is = Geo.CptCorrelazioneSu.Senneset82
					Return m_se82_k05
				Case Is = Geo.CptCorrelazioneSu.Karlsrud96
					Return m_ka96_k05
				Case Else
					Return 0
			End Select
		End Function
		''' <summary>
		''' Restituisce il valore caratteristico superiore per la resistenza al taglio ottenuto col metodo indicato
		''' </summary>
		''' <param name="m">Metodo correlativo considerato</param>
		''' <returns>Ritorna il valore caratteristico, in kPa</returns>
		''' <remarks></remarks>
		Public Function Caratteristico95(ByVal m As Geo.CptCorrelazioneSu) As Double
			Select Case m
				Case Is = Geo.CptCorrelazioneSu.Agi77
					Return m_ag77_k95
				Case Is = Geo.CptCorrelazioneSu.Baligh80
					Return m_ba80_k95
				Case Is = Geo.CptCorrelazioneSu.Senneset82
					Return m_se82_k95
				Case Is = Geo.CptCorrelazioneSu.Karlsrud96
					Return m_ka96_k95
				Case Else
					Return 0
			End Select
		End Function

		''' <summary>
		''' Restituisce il valore caratteristico in accordo al metodo di scelta indicato considerando il valore caratteristico inferiore calcolato col 5° percentile
		''' </summary>
		''' <param name="msv">Metodo da utilizzare per la scelta del valore caratteristico inferiore</param>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Public Function Caratteristico05(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
			' This overload takes MetodoSceltaValore, while the one above takes
			' CptCorrelazioneSu. Both are enums, so the argument's type alone picks the
			' overload.
			Select Case msv
				Case Is = GeoInterpretazione.MetodoSceltaValore.PiuSevero
					Return Caratteristico05Min()
				Case Is = GeoInterpretazione.MetodoSceltaValore.Medio
					Return Caratteristico05Med()
				Case Else
					Return 0
			End Select
		End Function
		''' <summary>
		''' Restituisce il valore caratteristico inferiore considerando il metodo che da luogo al valore più estremo
		''' </summary>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Private Function Caratteristico05Min() As Double
			Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()
			Dim m As Nullable(Of Double) = Nothing
			For i As Integer = 0 To cmets.Length - 1
				If Not Attivo(cmets(i)) Then Continue For
				' The first active value seeds the minimum, so only real values take part.
				' With no active methods the result is 0.
				If (m Is Nothing) Then m = Caratteristico05(cmets(i)) Else m = Math.Min(m.Value, Caratteristico05(cmets(i)))
			Next
			If (m Is Nothing) Then Return 0
			Return m.Value
		End Function
		''' <summary>
		''' Restituisce il valore caratteristico inferiore considerando la media dei valori caratteristici calcolati con i metodi considerati
		''' </summary>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Private Function Caratteristico05Med() As Double
			Dim v As Double = 0
			Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()
			For i As Integer = 0 To cmets.Length - 1
				If Not Attivo(cmets(i)) Then Continue For
				v += Caratteristico05(cmets(i))
			Next
			' With no active methods the result is 0 instead of a division by zero. For
			' example, 20, 25 and 30 kPa give 25 kPa.
			If (cmets.Length <= 0) Then Return 0
			Return v / cmets.Length
		End Function

		''' <summary>
		''' Restituisce il valore caratteristico in accordo al metodo di scelta indicato considerando il valore caratteristico superiore calcolato col 5° percentile
		''' </summary>
		''' <param name="msv">Metodo da utilizzare per la scelta del valore caratteristico superiore</param>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Public Function Caratteristico95(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
			Select Case msv
				Case Is = GeoInterpretazione.MetodoSceltaValore.PiuSevero
					Return Caratteristico95Max()
				Case Is = GeoInterpretazione.MetodoSceltaValore.Medio
					Return Caratteristico95Med()
				Case Else
					Return 0
			End Select
		End Function
		''' <summary>
		''' Restituisce il valore caratteristico superiore considerando il metodo che da luogo al valore più estremo
		''' </summary>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Private Function Caratteristico95Max() As Double
			Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()
			Dim m As Nullable(Of Double) = Nothing
			For i As Integer = 0 To cmets.Length - 1
				If Not Attivo(cmets(i)) Then Continue For
				' For the upper characteristic value, the extreme is the largest one.
				If (m Is Nothing) Then m = Caratteristico95(cmets(i)) Else m = Math.Max(m.Value, Caratteristico95(cmets(i)))
			Next
			If (m Is Nothing) Then Return 0
			Return m.Value
		End Function
		''' <summary>
		''' Restituisce il valore caratteristico superiore considerando la media dei valori caratteristici calcolati con i metodi considerati
		''' </summary>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Private Function Caratteristico95Med() As Double
			Dim v As Double = 0
			Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()
			For i As Integer = 0 To cmets.Length - 1
				If Not Attivo(cmets(i)) Then Continue For
				v += Caratteristico95(cmets(i))
			Next
			If (cmets.Length <= 0) Then Return 0
			Return v / cmets.Length
		End Function

		''' <summary>
		''' Restituisce la media aritmetica, in accordo al metodo di scelta indicato e considerando il valore della media aritmetica
		''' </summary>
		''' <param name="msv">Metodo da utilizzare per la scelta della media aritmetica</param>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Public Function MediaAritmetica(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
			Select Case msv
				Case Is = GeoInterpretazione.MetodoSceltaValore.PiuSevero
					Return MediaAritmeticaMin()
				Case Is = GeoInterpretazione.MetodoSceltaValore.Medio
					Return MediaAritmeticaMed()
				Case Else
					Return 0
			End Select
		End Function
		''' <summary>
		''' Restituisce la media aritmetica considerando il metodo che da luogo al valore più estremo
		''' </summary>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Private Function MediaAritmeticaMin() As Double
			Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()
			Dim m As Nullable(Of Double) = Nothing
			For i As Integer = 0 To cmets.Length - 1
				If Not Attivo(cmets(i)) Then Continue For
				' This uses each method's arithmetic mean of Su and keeps the smallest.
				If (m Is Nothing) Then m = IndiciStatistici(cmets(i)).IndiciPosizione.MediaAritmetica Else m = Math.Min(m.Value, IndiciStatistici(cmets(i)).IndiciPosizione.MediaAritmetica)
			Next
			If (m Is Nothing) Then Return 0
			Return m.Value
		End Function
		''' <summary>
		''' Restituisce la media aritmetica considerando la media dei valori calcolati con i metodi considerati
		''' </summary>
		''' <returns>Ritorna il valore del parametro, in kPa</returns>
		''' <remarks></remarks>
		Private Function MediaAritmeticaMed() As Double
			Dim v As Double = 0
			Dim cmets As Geo.CptCorrelazioneSu() = ElencoMetodiAttivi()
			For i As Integer = 0 To cmets.Length - 1
				If Not Attivo(cmets(i)) Then Continue For
				v += IndiciStatistici(cmets(i)).IndiciPosizione.MediaAritmetica
			Next
			If (cmets.Length <= 0) Then Return 0
			Return v / cmets.Length
		End Function

#Region "ICloneable"

		Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
			Return Clone()
		End Function
		''' <summary>
		''' Crea una copia indipendente dell'oggetto corrente
		''' </summary>
		''' <returns>Ritorna un nuovo oggetto con le stesse proprietà</returns>
		''' <remarks></remarks>
		Public Shadows Function Clone() As Risultati
			Dim ris As Risultati = CType(MemberwiseClone(), Risultati)
			' MemberwiseClone shares the StatIndici references. Replacing them here keeps the
			' clone independent.
			ris.m_ag77_ind = New StatIndici(m_ag77_ind)
			ris.m_ba80_ind = New StatIndici(m_ba80_ind)
			ris.m_se82_ind = New StatIndici(m_se82_ind)
			ris.m_ka96_ind = New StatIndici(m_ka96_ind)
			Return ris
		End Function

		''' <summary>
		''' Confronta l'oggetto corrente con uno specificato
		''' </summary>
		''' <param name="obj">L'oggetto da confrontare</param>
		''' <returns>Ritorna vero se l'oggetto ha le stesse proprietà, altrimenti ritorna falso</returns>
		''' <remarks></remarks>
		Public Overrides Function Equals(ByVal obj As Object) As Boolean
			If (obj Is Nothing) Then Return False
			If Not (TypeOf obj Is Risultati) Then Return False
			Dim o As Risultati = CType(obj, Risultati)
			If (Me.m_n <> o.m_n) Then Return False
			If (Me.m_ag77_a <> o.m_ag77_a) Then Return False
			If (Me.m_ag77_qc <> o.m_ag77_qc) Then Return False
			' Object.Equals is true when both values are Nothing; otherwise it defers to the
			' Equals of StatIndici.
			If Not Object.Equals(Me.m_ag77_ind, o.m_ag77_ind) Then Return False
			If (Me.m_ag77_k05 <> o.m_ag77_k05) Then Return False
			If (Me.m_ag77_k95 <> o.m_ag77_k95) Then Return False
			If (Me.m_ba80_a <> o.m_ba80_a) Then Return False
			If (Me.m_ba80_qc <> o.m_ba80_qc) Then Return False
			If Not Object.Equals(Me.m_ba80_ind, o.m_ba80_ind) Then Return False
			If (Me.m_ba80_k05 <> o.m_ba80_k05) Then Return False
			If (Me.m_ba80_k95 <> o.m_ba80_k95) Then Return False
			If (Me.m_se82_a <> o.m_se82_a) Then Return False
			If (Me.m_se82_qc <> o.m_se82_qc) Then Return False
			If Not Object.Equals(Me.m_se82_ind, o.m_se82_ind) Then Return False
			If (Me.m_se82_k05 <> o.m_se82_k05) Then Return False
			If (Me.m_se82_k95 <> o.m_se82_k95) Then Return False
			If (Me.m_ka96_a <> o.m_ka96_a) Then Return False
			If (Me.m_ka96_qc <> o.m_ka96_qc) Then Return False
			If Not Object.Equals(Me.m_ka96_ind, o.m_ka96_ind) Then Return False
			If (Me.m_ka96_k05 <> o.m_ka96_k05) Then Return False
			If (Me.m_ka96_k95 <> o.m_ka96_k95) Then Return False
			Return True
		End Function
		''' <summary>
		''' Controlla se due oggetti sono uguali
		''' </summary>
		''' <param name="a">Primo oggetto da confrontare</param>
		''' <param name="b">Secondo oggetto da confrontare</param>
		''' <returns>Ritorna vero se i due oggetti hanno le stesse proprietà, altrimenti ritorna falso</returns>
		''' <remarks></remarks>
		Public Shared Operator =(ByVal a As Risultati, ByVal b As Risultati) As Boolean
			If (a Is Nothing) Then Return b Is Nothing
			Return a.Equals(b)
		End Operator
		''' <summary>
		''' Controlla se due oggetti sono diversi
		''' </summary>
		''' <param name="a">Primo oggetto da confrontare</param>
		''' <param name="b">Secondo oggetto da confrontare</param>
		''' <returns>Ritorna vero se i due oggetti hanno almeno una proprietà diversa, altrimenti ritorna falso</returns>
		''' <remarks></remarks>
		Public Shared Operator <>(ByVal a As Risultati, ByVal b As Risultati) As Boolean
			Return Not (a = b)
		End Operator

#End Region

#Region "IXmlConvertibile"

		''' <summary>
		''' Converte l'oggetto in XML
		''' </summary>
		''' <param name="wrt">Oggetto da utilizzare per scrivere il documento XML</param>
		''' <param name="ns_uri">Namespace per i valori specifici dell'oggetto</param>
		''' <remarks></remarks>
		Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
			' The element and attribute names must match those checked in ConvertiDaXml and
			' returned by NomeElementoXml, or files already saved can no longer be read.
			wrt.WriteStartElement("GeoIntCptSu.Risultati", ns_uri)
			wrt.WriteAttributeString("versione", ns_uri, "1.0")
			' n is written as an integer and read back with ToInt32.
			wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(m_n))
			wrt.WriteAttributeString("ag77_a", ns_uri, XmlConvert.ToString(m_ag77_a))
			wrt.WriteAttributeString("ag77_qc", ns_uri, XmlConvert.ToString(m_ag77_qc))
			wrt.WriteAttributeString("ag77_k05", ns_uri, XmlConvert.ToString(m_ag77_k05))
			wrt.WriteAttributeString("ag77_k95", ns_uri, XmlConvert.ToString(m_ag77_k95))
			wrt.WriteAttributeString("ba80_a", ns_uri, XmlConvert.ToString(m_ba80_a))
			wrt.WriteAttributeString("ba80_qc", ns_uri, XmlConvert.ToString(m_ba80_qc))
			wrt.WriteAttributeString("ba80_k05", ns_uri, XmlConvert.ToString(m_ba80_k05))
			wrt.WriteAttributeString("ba80_k95", ns_uri, XmlConvert.ToString(m_ba80_k95))
			wrt.WriteAttributeString("se82_a", ns_uri, XmlConvert.ToString(m_se82_a))
			wrt.WriteAttributeString("se82_qc", ns_uri, XmlConvert.ToString(m_se82_qc))
			wrt.WriteAttributeString("se82_k05", ns_uri, XmlConvert.ToString(m_se82_k05))
			wrt.WriteAttributeString("se82_k95", ns_uri, XmlConvert.ToString(m_se82_k95))
			wrt.WriteAttributeString("ka96_a", ns_uri, XmlConvert.ToString(m_ka96_a))
			wrt.WriteAttributeString("ka96_qc", ns_uri, XmlConvert.ToString(m_ka96_qc))
			wrt.WriteAttributeString("ka96_k05", ns_uri, XmlConvert.ToString(m_ka96_k05))
			wrt.WriteAttributeString("ka96_k95", ns_uri, XmlConvert.ToString(m_ka96_k95))
			' All four statistics blocks are written even for inactive methods, because the
			' reader expects exactly this fixed sequence.
			m_ag77_ind.ConvertiInXml(wrt, ns_uri)
			m_ba80_ind.ConvertiInXml(wrt, ns_uri)
			m_se82_ind.ConvertiInXml(wrt, ns_uri)
			m_ka96_ind.ConvertiInXml(wrt, ns_uri)
			wrt.WriteEndElement()
		End Sub
		''' <summary>
		''' Rilegge da un XML
		''' </summary>
		''' <param name="rdr">Lettore da cui prendere i valori</param>
		''' <param name="ns_uri">Namespace per i valori specifici dell'oggetto</param>
		''' <remarks></remarks>
		Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
			' The reader must be on the start of the element itself; any other node type is
			' rejected before any field changes.
			If (rdr.NodeType <> XmlNodeType.Element) OrElse (rdr.LocalName <> "GeoIntCptSu.Risultati") Then Throw New ErrXmlConvNomeElementoException("GeoIntCptSu.Risultati", rdr.LocalName)
			' The version must be the first attribute on the element. If it appears anywhere
			' else the read fails, even though it is present.
			If (Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione") Then Throw New ErrXmlConvAttributoMancanteException("GeoIntCptSu.Risultati", "versione")
			If (rdr.Value <> "1.0") Then Throw New ErrXmlConvVersioneException("GeoIntCptSu.Risultati", rdr.Value)

			' Unknown attributes are ignored and missing ones leave their field unchanged. A
			' fresh instance therefore keeps its constructor values for anything absent from
			' the file. The version attribute is also visited here, but no case matches it.
			Do
				Select Case rdr.LocalName
					' XmlConvert parses culture-invariantly and throws FormatException on
					' malformed text. A bad attribute stops the read part-way, with the fields
					' read before it already overwritten.
					Case Is = "n" : m_n = XmlConvert.ToInt32(rdr.Value)
					Case Is = "ag77_a" : m_ag77_a = XmlConvert.ToBoolean(rdr.Value)
					Case Is = "ag77_qc" : m_ag77_qc = XmlConvert.ToDouble(rdr.Value)
					Case Is = "ag77_k05" : m_ag77_k05 = XmlConvert.ToDouble(rdr.Value)
					Case Is = "ag77_k95" : m_ag77_k95 = XmlConvert.ToDouble(rdr.Value)
					Case Is = "ba80_a" : m_ba80_a = XmlConvert.ToBoolean(rdr.Value)
					Case Is = "ba80_qc" : m_ba80_qc = XmlConvert.ToDouble(rdr.Value)
					Case Is = "ba80_k05" : m_ba80_k05 = XmlConvert.ToDouble(rdr.Value)
					Case Is = "ba80_k95" : m_ba80_k95 = XmlConvert.ToDouble(rdr.Value)
					Case Is = "se82_a" : m_se82_a = XmlConvert.ToBoolean(rdr.Value)
					Case Is = "se82_qc" : m_se82_qc = XmlConvert.ToDouble(rdr.Value)
					Case Is = "se82_k05" : m_se82_k05 = XmlConvert.ToDouble(rdr.Value)
					Case Is = "se82_k95" : m_se82_k95 = XmlConvert.ToDouble(rdr.Value)
					Case Is = "ka96_a" : m_ka96_a = XmlConvert.ToBoolean(rdr.Value)
					Case Is = "ka96_qc" : m_ka96_qc = XmlConvert.ToDouble(rdr.Value)
					Case Is = "ka96_k05" : m_ka96_k05 = XmlConvert.ToDouble(rdr.Value)
					Case Is = "ka96_k95" : m_ka96_k95 = XmlConvert.ToDouble(rdr.Value)
				End Select
			Loop While (rdr.MoveToNextAttribute)

			' Scanning the attributes leaves the reader on the last one. This moves it back to
			' the element so that Depth and Read below start from the element itself.
			rdr.MoveToElement()
			' This depth marks the end of the element. After any Read, a node at this depth or
			' above means the element has closed, so the reader never walks into a sibling or
			' the parent.
			Dim depth As Integer = rdr.Depth
			rdr.Read()
			' An element with no children ends here. The four statistics objects then keep the
			' values they had before the call.
			If (rdr.Depth <= depth) Then Return
			' Whitespace, comments and other non-element nodes are stepped over until the
			' first child element.
			While (rdr.NodeType <> XmlNodeType.Element)
				rdr.Read()
				If (rdr.Depth <= depth) Then Return
			End While
			' Children are matched by position, not by name: Agi77 first, then Baligh80,
			' Senneset82 and Karlsrud96. This is the order ConvertiInXml writes them in, so
			' reordering either side swaps the statistics between methods.
			m_ag77_ind.ConvertiDaXml(rdr, ns_uri)
			' If the element closes after fewer than four children, the method returns here
			' and the remaining statistics keep their previous values.
			While (rdr.NodeType <> XmlNodeType.Element)
				rdr.Read()
				If (rdr.Depth <= depth) Then Return
			End While
			m_ba80_ind.ConvertiDaXml(rdr, ns_uri)
			While (rdr.NodeType <> XmlNodeType.Element)
				rdr.Read()
				If (rdr.Depth <= depth) Then Return
			End While
			m_se82_ind.ConvertiDaXml(rdr, ns_uri)
			While (rdr.NodeType <> XmlNodeType.Element)
				rdr.Read()
				If (rdr.Depth <= depth) Then Return
			End While
			m_ka96_ind.ConvertiDaXml(rdr, ns_uri)
			XmlConv.XmlEsciDaElemento(rdr, depth)
		End Sub
		''' <summary>
		''' Restituisce il nome dell'elemento xml
		''' </summary>
		''' <param name="ns_prefix">[OPZIONALE] Prefisso per il namespace</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
			If String.IsNullOrEmpty(ns_prefix) Then Return "GeoIntCptSu.Risultati" Else Return ns_prefix & ":GeoIntCptSu.Risultati"
		End Function

#End Region

	End Class

End Class
