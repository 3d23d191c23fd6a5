' Combines a foundation model (ModIperFond, in m_mod) with the document data that records where
' its input came from (DatiIperFond, in m_du), and moves both between memory, disk and the
' structure files found in the program's working folder. SalvaFile and ApriFile do a plain XML
' save and load, while SalvaTutto recalculates the model and writes an RTF document, the XML
' document and a TXT document under names supplied by EstDatiProgramma. The four public imports (a
' node, a beam run, a macro-shell or a set of shells) all run the same sequence: record the origin
' in m_du, suspend per-entry checking on m_mod.Dati, import geometry, import load cases, build the
' stratigraphy, lower the bottom layer if needed, assign the checks, and restore checking on every
' exit. ImportaDaPrineraSollecitazioni later reads the recorded origin and refreshes only the load
' cases. The nested OpzioniPrinera carries the options that steer elevation, load point,
' equilibrium cases and check selection.
Imports p_leggi3D

Namespace Global.MideVan.ProGeo
  ''' <summary>
  ''' The attribute covers this class only; the nested OpzioniPrinera carries its own, and
  ''' serializing an instance also requires the types of m_mod and m_du to be serializable.
  ''' </summary>
  <Serializable()> _
  Public NotInheritable Class DBIperFond
    Implements ICloneable
    ''' <summary>
    ''' Tag passed as the name argument to both AppMod.ModelSalvaXML and AppMod.ModelApriXML, so
    ''' every save and every open here uses the same value; changing it for one side only would make
    ''' the two disagree.
    ''' </summary>
    Const s_nome = "IS_IperFond"

    ''' <summary>
    ''' Model that every import writes into through m_mod.Dati and that SalvaTutto and
    ''' TuttoVerificato calculate; the Modello setter replaces it wholesale.
    ''' </summary>
    Private m_mod As ModIperFond
    ''' <summary>
    ''' Origin record: each import sets Origine and the matching OriDW fields first, SalvaTutto
    ''' builds its base file name from OriDwDescFile, and ImportaDaPrineraSollecitazioni reads
    ''' Origine back to know which source to refresh.
    ''' </summary>
    Private m_du As DatiIperFond


#Region "Costruzione"
    ''' <summary>
    ''' Starts with a fresh model and fresh data, so neither field is Nothing after this
    ''' constructor.
    ''' </summary>
    Public Sub New()
      m_mod = New ModIperFond
      m_du = New DatiIperFond
    End Sub
    ''' <summary>
    ''' Chains to the two-argument constructor with new document data, so only the model comes from
    ''' the caller.
    ''' </summary>
    Public Sub New(ByVal m As ModIperFond)
      Me.New(m, New DatiIperFond)
    End Sub
    ''' <summary>
    ''' Stores both arguments as given, with no Nothing check; the methods below use m_mod and m_du
    ''' without testing them, so callers need to pass real instances.
    ''' </summary>
    Public Sub New(ByVal m As ModIperFond, ByVal du As DatiIperFond)
      m_mod = m
      m_du = du
    End Sub
    ''' <summary>
    ''' Copy constructor used by Clone: the model goes through its Object-returning Clone and a
    ''' cast, the data through its typed Clone. db itself must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal db As DBIperFond)
      m_mod = CType(db.m_mod.Clone, ModIperFond)
      m_du = db.m_du.Clone
    End Sub
#End Region

#Region "Proprietà"
    ''' <summary>
    ''' The setter accepts any value, Nothing included, and leaves m_du alone, so a model swapped in
    ''' this way keeps the origin data of the previous one.
    ''' </summary>
    Public Property Modello() As ModIperFond
      Get
        Return m_mod
      End Get
      Set(ByVal value As ModIperFond)
        m_mod = value
      End Set
    End Property
    ''' <summary>
    ''' Replacing the data changes which source ImportaDaPrineraSollecitazioni refreshes from and
    ''' which base name SalvaTutto builds.
    ''' </summary>
    Public Property Dati() As DatiIperFond
      Get
        Return m_du
      End Get
      Set(ByVal value As DatiIperFond)
        m_du = value
      End Set
    End Property
#End Region

#Region "Salvataggio e apertura"
    ''' <summary>
    ''' Plain save: unlike SalvaTutto it does not recalculate the model and passes Nothing in place
    ''' of the project information block.
    ''' </summary>
    Public Sub SalvaFile(ByVal fn As String, ByVal dp As EstDatiProgramma)
      AppMod.ModelSalvaXML(m_mod, fn, s_nome, dp.Release, Nothing, m_du)
    End Sub
    ''' <summary>
    ''' Produces three outputs from one calculated model: an RTF document at nre, the XML document
    ''' at ndi and a TXT document beside nre. The order matters: Calcola first so results are
    ''' current, the first NomiFileSalvaTutto call to build the project information, the second to
    ''' fix the file names actually written, then the three writes.
    ''' </summary>
    Public Sub SalvaTutto(ByVal dp As EstDatiProgramma, ByVal sc As String, ByVal inif As String, ByVal estf As String)
      ' fnp is the base name, fng the working folder, nre the RTF path, nre_vrf the TXT path
      ' derived from it, ndi the XML path, and ndi_vrf the name stored in NomeFileDisegno of the
      ' project information.
      Dim fnp, fng, nre, nre_vrf, ndi, ndi_vrf As String
      Dim ier As AppSalvaFile.InfoEsploraProgetto
      Dim ir As Model.IndicazioniRelazione
      Dim rll, rll_vrf As RelRelazione
      ' Its Boolean result is not checked here; a failed calculation still lets all outputs be
      ' written, and TuttoVerificato then reports False.
      m_mod.Calcola()

      ' Example: OriDwDescFile "plinto1" gives the base name "cpo_plinto1".
      fnp = "cpo_" & m_du.OriDwDescFile

      ' These four are filled by NomiFileSalvaTutto; they start empty so each call receives a
      ' defined value.
      fng = String.Empty
      ndi = String.Empty
      nre = String.Empty
      ndi_vrf = String.Empty
      ' First pass, with False and an empty string: its outputs only feed the InfoEsploraProgetto
      ' built next.
      dp.NomiFileSalvaTutto(fnp, inif, estf, "rtf", Nothing, False, String.Empty, _
                            fng, ndi, nre, ndi_vrf)
      ier = New AppSalvaFile.InfoEsploraProgetto
      ier.DirLavoro = fng
      ier.NomeFileRelazione = nre
      ier.NomeFileDisegno = ndi_vrf
      ' If maps Nothing to False, so Verificato is True only when TuttoVerificato returns True; a
      ' model with no checks at all and a failed calculation both give False. TuttoVerificato runs
      ' Calcola again.
      ier.Verificato = If(TuttoVerificato(), False)

      ' Second pass, with True and sc: it overwrites fng, ndi, nre and ndi_vrf, and these
      ' second-pass values are the paths written below, while ier keeps the first-pass values.
      dp.NomiFileSalvaTutto(fnp, inif, estf, "rtf", Nothing, True, sc, _
                            fng, ndi, nre, ndi_vrf)

      ir = New Model.IndicazioniRelazione
      ir.UMConvenzioni = dp.UnitaMisura
      ' The RTF document is built with the unit conventions taken from dp.
      rll = m_mod.CreaRelazione(ir)
      App.RelGeneraRtf(rll, nre, False)

      ' The XML document carries ier, built from the first pass, together with m_du.
      AppMod.ModelSalvaXML(m_mod, ndi, s_nome, dp.Release, ier, m_du)

      ' Replaces the last three characters of nre with "txt", so it relies on a three-letter
      ' extension: "rel.rtf" becomes "rel.txt". A name shorter than three characters makes
      ' Substring throw.
      nre_vrf = nre.Substring(0, nre.Length - 3) & "txt"
      ' Second CreaRelazione call, with True as the extra argument; its result goes to the TXT
      ' file, not the RTF.
      rll_vrf = m_mod.CreaRelazione(ir, True)
      App.RelGeneraTxt(rll_vrf, nre_vrf, False)

    End Sub
    ''' <summary>
    ''' Three-valued summary: Nothing when no case has any geotechnical or equilibrium check, False
    ''' when the calculation fails, otherwise True only if all four groups of checks passed. Each
    ''' call recalculates the model.
    ''' </summary>
    Public Function TuttoVerificato() As Boolean?
      ' Both counts must equal CasNumero for the Nothing result; one case with either kind of
      ' check is enough to go on. Example: 3 cases, all 3 without geo checks but only 2 without
      ' equilibrium checks, so the method calculates.
      If m_mod.Dati.CasNumeroTipoVerificaGeo(Geo.Comportamento.GeoNoVerifica) = m_mod.Dati.CasNumero AndAlso _
         m_mod.Dati.CasNumeroTipoVerificaEqu(ModIperFond.ModTipoVerificaEqu.EquNoVerifica) = m_mod.Dati.CasNumero Then
        'Non ci sono verifiche: niente da dire, quindi niente da aggiungere al nome del file
        Return Nothing
      End If
      ' Calcola is run here instead of relying on an earlier run, so the flags below always
      ' reflect the current data.
      If Not m_mod.Calcola Then
        'Errore nel calcolo: quindi la fondazione non è verificata
        Return False
      End If
      ' AndAlso stops at the first group that did not pass; all four must hold for True.
      Return m_mod.Risultati.VerCapPorTutteSuperate AndAlso _
             m_mod.Risultati.VerResScoTutteSuperate AndAlso _
             m_mod.Risultati.VerEquRibTutteSuperate AndAlso _
             m_mod.Risultati.VerEquSolTutteSuperate
    End Function

    ''' <summary>
    ''' Loads the XML into the existing m_mod and m_du. dp may be Nothing, in which case an empty
    ''' release string is passed.
    ''' </summary>
    Public Sub ApriFile(ByVal fn As String, ByVal dp As EstDatiProgramma)
      Dim rel As String = String.Empty
      If dp IsNot Nothing Then rel = dp.Release
      Dim fv As Boolean = AppMod.ModelApriXML(m_mod, fn, s_nome, rel, m_du)
      ' On a False result m_du is replaced with fresh data, so the document opens with default
      ' origin; m_mod stays as ModelApriXML left it.
      If Not fv Then m_du = New DatiIperFond
    End Sub

#End Region

#Region "PrineraWin"
    ''' <summary>
    ''' Aggiorno i dati della geometria prendendoli da un nodo di Prinera
    ''' </summary>
    ''' <param name="nnod">Nome del nodo</param>
    ''' <param name="imst">Inserisce stratigrafia predefinita</param>
    ''' <param name="dp">Dati del programma</param>
    ''' <param name="opzd">Opzioni della verifica da Prinera</param>
    ''' <param name="eer">Ascoltatore degli errori</param>
    ''' <returns>Esito della richiesta</returns>
    ''' <remarks></remarks>
    Public Function ImportaDaPrineraNodo( _
                       ByVal nnod As Integer, _
                       ByVal imst As Boolean, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim ctl As CtlStratigrafia
      Dim ok As Boolean
      Dim zsp As Double, dsp As Double

      ' The origin is recorded before anything is read, so even a failed import leaves Origine
      ' pointing at this node, and ImportaDaPrineraSollecitazioni will then accept a refresh.
      m_du.Origine = DatiIperFond.OrigineDati.NodoPrinera
      m_du.OriDWNodoNome = nnod

      'Disinserisco i controlli
      m_mod.Dati.ControllaOgniDatoInserito = False

      'Importo le dimensioni della fondazione
      ok = ImportaDaPrineraNodoGeometria(nnod, dp, opzd, eer)
      ' Geometry comes first because the stratigraphy steps below read FonCentro and the rectangle
      ' sides that it sets.
      If Not ok Then GoTo errore

      'Importo dei sollecitazioni
      ok = ImportaDaPrineraNodoSollecitazioni(nnod, dp, opzd, eer)
      If Not ok Then GoTo errore

      'Leggo la stratigrafia
      ctl = Nothing
      ' The predefined stratigraphy is used only when imst is True and dp actually provides one;
      ' otherwise the single default layer below is built.
      If imst Then ctl = dp.CtlStratigrafiaPredefinitaLocale

      If ctl IsNot Nothing Then
        m_mod.Dati.StrCopiaDatiCtl(ctl)
      Else
        ' Default path: FalSvuota and StrSvuota empty both collections, then StrAggiungi creates
        ' layer 0, whose top is the foundation centre elevation.
        m_mod.Dati.FalSvuota()
        m_mod.Dati.StrSvuota()
        m_mod.Dati.StrAggiungi()
        m_mod.Dati.StrZ0(0) = m_mod.Dati.FonCentro.z
        ' Layer bottom = centre z − 2 × shorter rectangle side − 300. Example: centre z −100 with
        ' sides 150 and 200 gives −100 − 300 − 300 = −700. The rectangle sides apply because every
        ' geometry import sets the shape to rectangular.
        m_mod.Dati.StrZ1(0) = m_mod.Dati.FonCentro.z - 2 * Math.Min(m_mod.Dati.FonRetLatoX, m_mod.Dati.FonRetLatoY) - 300
        m_mod.Dati.StrTipo(0) = Geo.TipoTerreno.Terreno
        ' The remaining properties of the default layer are fixed values repeated identically in
        ' all four import methods; any change has to be made in all four.
        m_mod.Dati.StrClasseTerreno(0) = GeoClasseTerreno.ClasseSabbiaMedia
        m_mod.Dati.StrCoe(0) = 0
        m_mod.Dati.StrFi(0) = 30
        m_mod.Dati.StrSu(0) = 0.2
        m_mod.Dati.StrQu(0) = 100
        m_mod.Dati.StrGd(0) = 0.00185
        m_mod.Dati.StrGt(0) = 0.00215
        m_mod.Dati.StrNome(0) = "Sabbia"
      End If

      ' Makes the bottom layer reach at least three times the foundation size below its base;
      ' applies to both the copied and the default stratigraphy.
      If m_mod.Dati.StrNumero > 0 Then
        zsp = m_mod.Dati.FonCentro.z
        ' The subbase height lowers the starting elevation only when both its height and its
        ' protrusion are positive.
        If (m_mod.Dati.FonSottofondoAltezza > 0 AndAlso _
            m_mod.Dati.FonSottofondoFuoriuscita > 0) Then zsp -= m_mod.Dati.FonSottofondoAltezza
        dsp = 0
        ' Shapes other than circular and rectangular leave dsp at 0, so only the base elevation
        ' counts.
        Select Case m_mod.Dati.FonForma
          Case G2d.Forma.Circolare
            dsp = m_mod.Dati.FonCerDiametro
          Case G2d.Forma.Rettangolare
            dsp = Math.Min(m_mod.Dati.FonRetLatoX, m_mod.Dati.FonRetLatoY)
        End Select
        zsp -= 3 * dsp
        ' Example: centre z −100, subbase 10 high and 10 out, rectangle 150 × 200: zsp = −100 − 10
        ' − 3 × 150 = −560. A bottom at −400 is lowered to −560, the default −700 stays; the
        ' bottom is only lowered, never raised.
        If m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) > zsp Then _
          m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) = zsp
      End If

      'Assegno le verifiche da compiere
      ok = AssegnaDaPrineraVerificheCasi(opzd, eer)
      If Not ok Then GoTo errore

      'Ricontrollo i dati
      m_mod.Dati.ControllaOgniDatoInserito = True

      Return True

' Shared failure exit: each step has already reported through eer, so this only restores checking.
' Stratigraphy or cases written before the failure stay in the model.
errore:
      'Errore: ricontrollo i dati e restituisco subito il controllo
      'L'errore dovrà essere dato dalla funzione di import/update utilizzate
      m_mod.Dati.ControllaOgniDatoInserito = True
      Return False

    End Function
    ''' <summary>
    ''' Aggiorno i dati della geometria prendendoli da una travata di Prinera
    ''' </summary>
    ''' <param name="idtr">ID della travata</param>
    ''' <param name="imst">Inserisce stratigrafia predefinita</param>
    ''' <param name="dp">Dati del programma</param>
    ''' <param name="opzd">Opzioni della verifica da Prinera</param>
    ''' <param name="eer">Ascoltatore degli errori</param>
    ''' <returns>Esito della richiesta</returns>
    ''' <remarks></remarks>
    Public Function ImportaDaPrineraTravata( _
                       ByVal idtr As Integer, _
                       ByVal imst As Boolean, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim ctl As CtlStratigrafia
      Dim ok As Boolean
      Dim zsp As Double, dsp As Double

      ' Same sequence as the node import; the description is cleared here and filled by the
      ' geometry step, so a failure before that step leaves it empty.
      m_du.Origine = DatiIperFond.OrigineDati.TravataPrinera
      m_du.OriDWTravataId = idtr
      m_du.OriDWTravataDesc = String.Empty

      'Disinserisco i controlli
      m_mod.Dati.ControllaOgniDatoInserito = False

      'Importo le dimensioni della fondazione
      ok = ImportaDaPrineraTravataGeometria(idtr, dp, opzd, eer)
      If Not ok Then GoTo errore

      'Importo dei sollecitazioni
      ok = ImportaDaPrineraTravataSollecitazioni(idtr, dp, opzd, eer)
      If Not ok Then GoTo errore

      'Leggo la stratigrafia
      ctl = Nothing
      If imst Then ctl = dp.CtlStratigrafiaPredefinitaLocale

      If ctl IsNot Nothing Then
        m_mod.Dati.StrCopiaDatiCtl(ctl)
      Else
        m_mod.Dati.FalSvuota()
        m_mod.Dati.StrSvuota()
        m_mod.Dati.StrAggiungi()
        m_mod.Dati.StrZ0(0) = m_mod.Dati.FonCentro.z
        m_mod.Dati.StrZ1(0) = m_mod.Dati.FonCentro.z - 2 * Math.Min(m_mod.Dati.FonRetLatoX, m_mod.Dati.FonRetLatoY) - 300
        m_mod.Dati.StrTipo(0) = Geo.TipoTerreno.Terreno
        m_mod.Dati.StrClasseTerreno(0) = GeoClasseTerreno.ClasseSabbiaMedia
        m_mod.Dati.StrCoe(0) = 0
        m_mod.Dati.StrFi(0) = 30
        m_mod.Dati.StrSu(0) = 0.2
        m_mod.Dati.StrQu(0) = 100
        m_mod.Dati.StrGd(0) = 0.00185
        m_mod.Dati.StrGt(0) = 0.00215
        m_mod.Dati.StrNome(0) = "Sabbia"
      End If

      ' Same bottom-layer extension as for a node; for a beam run the shorter side is normally the
      ' section width, so a width of 60 needs the bottom at least 180 below the base.
      If m_mod.Dati.StrNumero > 0 Then
        zsp = m_mod.Dati.FonCentro.z
        If (m_mod.Dati.FonSottofondoAltezza > 0 AndAlso _
            m_mod.Dati.FonSottofondoFuoriuscita > 0) Then zsp -= m_mod.Dati.FonSottofondoAltezza
        dsp = 0
        Select Case m_mod.Dati.FonForma
          Case G2d.Forma.Circolare
            dsp = m_mod.Dati.FonCerDiametro
          Case G2d.Forma.Rettangolare
            dsp = Math.Min(m_mod.Dati.FonRetLatoX, m_mod.Dati.FonRetLatoY)
        End Select
        zsp -= 3 * dsp
        If m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) > zsp Then _
          m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) = zsp
      End If

      'Assegno le verifiche da compiere
      ok = AssegnaDaPrineraVerificheCasi(opzd, eer)
      If Not ok Then GoTo errore

      'Ricontrollo i dati
      m_mod.Dati.ControllaOgniDatoInserito = True
      Return True

' Failure exit: restores checking exactly as the success path does.
errore:
      m_mod.Dati.ControllaOgniDatoInserito = True
      Return False

    End Function
    ''' <summary>
    ''' Aggiorno i dati della geometria prendendoli da un macroguscio di Prinera
    ''' </summary>
    ''' <param name="idmg">ID del macroguscio</param>
    ''' <param name="imst">Inserisce stratigrafia predefinita</param>
    ''' <param name="dp">Dati del programma</param>
    ''' <param name="opzd">Opzioni della verifica da Prinera</param>
    ''' <param name="eer">Ascoltatore degli errori</param>
    ''' <returns>Esito della richiesta</returns>
    ''' <remarks></remarks>
    Public Function ImportaDaPrineraMacroguscio( _
                       ByVal idmg As Integer, _
                       ByVal imst As Boolean, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim ctl As CtlStratigrafia
      Dim ok As Boolean
      Dim zsp As Double, dsp As Double

      ' The macro-shell ID is recorded before anything is read; after a failure Origine already
      ' points at this macro-shell.
      m_du.Origine = DatiIperFond.OrigineDati.MacroguscioPrinera
      m_du.OriDWMacroguscioId = idmg

      'Disinserisco i controlli
      m_mod.Dati.ControllaOgniDatoInserito = False

      'Importo le dimensioni della fondazione
      ok = ImportaDaPrineraMacroguscioGeometria(idmg, dp, opzd, eer)
      If Not ok Then GoTo errore

      'Importo dei sollecitazioni
      ok = ImportaDaPrineraMacroguscioSollecitazioni(idmg, dp, opzd, eer)
      If Not ok Then GoTo errore

      'Leggo la stratigrafia
      ctl = Nothing
      If imst Then ctl = dp.CtlStratigrafiaPredefinitaLocale

      If ctl IsNot Nothing Then
        m_mod.Dati.StrCopiaDatiCtl(ctl)
      Else
        m_mod.Dati.FalSvuota()
        m_mod.Dati.StrSvuota()
        m_mod.Dati.StrAggiungi()
        m_mod.Dati.StrZ0(0) = m_mod.Dati.FonCentro.z
        m_mod.Dati.StrZ1(0) = m_mod.Dati.FonCentro.z - 2 * Math.Min(m_mod.Dati.FonRetLatoX, m_mod.Dati.FonRetLatoY) - 300
        m_mod.Dati.StrTipo(0) = Geo.TipoTerreno.Terreno
        m_mod.Dati.StrClasseTerreno(0) = GeoClasseTerreno.ClasseSabbiaMedia
        m_mod.Dati.StrCoe(0) = 0
        m_mod.Dati.StrFi(0) = 30
        m_mod.Dati.StrSu(0) = 0.2
        m_mod.Dati.StrQu(0) = 100
        m_mod.Dati.StrGd(0) = 0.00185
        m_mod.Dati.StrGt(0) = 0.00215
        m_mod.Dati.StrNome(0) = "Sabbia"
      End If

      ' For a macro-shell the sides used here come from the footprint quadrilateral measured in
      ' ImportaDaPrineraGusciGeometria.
      If m_mod.Dati.StrNumero > 0 Then
        zsp = m_mod.Dati.FonCentro.z
        If (m_mod.Dati.FonSottofondoAltezza > 0 AndAlso _
            m_mod.Dati.FonSottofondoFuoriuscita > 0) Then zsp -= m_mod.Dati.FonSottofondoAltezza
        dsp = 0
        Select Case m_mod.Dati.FonForma
          Case G2d.Forma.Circolare
            dsp = m_mod.Dati.FonCerDiametro
          Case G2d.Forma.Rettangolare
            dsp = Math.Min(m_mod.Dati.FonRetLatoX, m_mod.Dati.FonRetLatoY)
        End Select
        zsp -= 3 * dsp
        If m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) > zsp Then _
          m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) = zsp
      End If

      'Assegno le verifiche da compiere
      ok = AssegnaDaPrineraVerificheCasi(opzd, eer)
      If Not ok Then GoTo errore

      'Ricontrollo i dati
      m_mod.Dati.ControllaOgniDatoInserito = True
      Return True

errore:
      m_mod.Dati.ControllaOgniDatoInserito = True
      Return False

    End Function
    ''' <summary>
    ''' Aggiorno i dati della geometria prendendoli da un gruppo di gusci di Prinera
    ''' </summary>
    ''' <param name="idgus">Array degli ID dei gusci</param>
    ''' <param name="imst">Inserisce stratigrafia predefinita</param>
    ''' <param name="dp">Dati del programma</param>
    ''' <param name="opzd">Opzioni della verifica da Prinera</param>
    ''' <param name="eer">Ascoltatore degli errori</param>
    ''' <returns>Esito della richiesta</returns>
    ''' <remarks></remarks>
    Public Function ImportaDaPrineraGusci( _
                       ByVal idgus() As Integer, _
                       ByVal imst As Boolean, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim indgus() As Integer
      Dim lst As p_leggi3D.LegStr
      Dim perr As Integer = 0
      Dim ctl As CtlStratigrafia
      Dim ok As Boolean
      Dim zsp As Double, dsp As Double

      ' The ID array itself is stored, so ImportaDaPrineraSollecitazioni can later map the same
      ' IDs to indices again.
      m_du.Origine = DatiIperFond.OrigineDati.GusciPrinera
      m_du.OriDWGusciId = idgus

      'Disinserisco i controlli
      m_mod.Dati.ControllaOgniDatoInserito = False

      'Leggo gli indici dei gusci
      If idgus.Length <= 0 Then
        eer.Errore("L'insieme di gusci è vuoto.")
        GoTo errore
      End If

      'LEGGO STR 
      lst = New p_leggi3D.LegStr
      ' Unlike the node and beam-run paths, the structure file is read once here and the same
      ' LegStr is passed to both the geometry and the load step. In every read in this class a
      ' perr of 0 after the call means failure.
      lst.legstr(dp.DirLavoro, "struttur.str", perr, 1, 0)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file struttura di PrineraWin.")
        GoTo errore
      End If

      ' indgus is parallel to idgus: position i holds the index of the shell whose ID is idgus(i).
      ReDim indgus(idgus.Length - 1)
      For i As Integer = 0 To idgus.Length - 1
        ' A negative result means not found, and a single unknown ID aborts the whole import.
        indgus(i) = EstPLeggi3D.Dol3dCercaGuscioDaNome(idgus(i), lst)
        If indgus(i) < 0 Then
          eer.Errore("Nessun guscio ha l'ID specificato.")
          GoTo errore
        End If
      Next i

      'Importo le dimensioni della fondazione
      ok = ImportaDaPrineraGusciGeometria(indgus, lst, dp, opzd, eer)
      If Not ok Then GoTo errore

      'Importo dei sollecitazioni
      ok = ImportaDaPrineraGusciSollecitazioni(indgus, lst, dp, opzd, eer)
      If Not ok Then GoTo errore

      'Leggo la stratigrafia
      ctl = Nothing
      If imst Then ctl = dp.CtlStratigrafiaPredefinitaLocale

      If ctl IsNot Nothing Then
        m_mod.Dati.StrCopiaDatiCtl(ctl)
      Else
        m_mod.Dati.FalSvuota()
        m_mod.Dati.StrSvuota()
        m_mod.Dati.StrAggiungi()
        m_mod.Dati.StrZ0(0) = m_mod.Dati.FonCentro.z
        m_mod.Dati.StrZ1(0) = m_mod.Dati.FonCentro.z - 2 * Math.Min(m_mod.Dati.FonRetLatoX, m_mod.Dati.FonRetLatoY) - 300
        m_mod.Dati.StrTipo(0) = Geo.TipoTerreno.Terreno
        m_mod.Dati.StrClasseTerreno(0) = GeoClasseTerreno.ClasseSabbiaMedia
        m_mod.Dati.StrCoe(0) = 0
        m_mod.Dati.StrFi(0) = 30
        m_mod.Dati.StrSu(0) = 0.2
        m_mod.Dati.StrQu(0) = 100
        m_mod.Dati.StrGd(0) = 0.00185
        m_mod.Dati.StrGt(0) = 0.00215
        m_mod.Dati.StrNome(0) = "Sabbia"
      End If

      If m_mod.Dati.StrNumero > 0 Then
        zsp = m_mod.Dati.FonCentro.z
        If (m_mod.Dati.FonSottofondoAltezza > 0 AndAlso _
            m_mod.Dati.FonSottofondoFuoriuscita > 0) Then zsp -= m_mod.Dati.FonSottofondoAltezza
        dsp = 0
        Select Case m_mod.Dati.FonForma
          Case G2d.Forma.Circolare
            dsp = m_mod.Dati.FonCerDiametro
          Case G2d.Forma.Rettangolare
            dsp = Math.Min(m_mod.Dati.FonRetLatoX, m_mod.Dati.FonRetLatoY)
        End Select
        zsp -= 3 * dsp
        If m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) > zsp Then _
          m_mod.Dati.StrZ1(m_mod.Dati.StrNumero - 1) = zsp
      End If

      'Assegno le verifiche da compiere
      ok = AssegnaDaPrineraVerificheCasi(opzd, eer)
      If Not ok Then GoTo errore

      'Ricontrollo i dati
      m_mod.Dati.ControllaOgniDatoInserito = True
      Return True

errore:
      m_mod.Dati.ControllaOgniDatoInserito = True
      Return False

    End Function
    ''' <summary>
    ''' Aggiorno i dati delle sollecitazioni prendendoli da una travata, macroguscio o gruppo di gusci di Prinera
    ''' </summary>
    ''' <param name="dp">Dati del programma</param>
    ''' <returns>Esito della richiesta</returns>
    ''' <remarks></remarks>
    Public Function ImportaDaPrineraSollecitazioni( _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim ok As Boolean

      'Importo le sollecitazioni 
      If (m_du.Origine <> DatiIperFond.OrigineDati.NodoPrinera AndAlso _
          m_du.Origine <> DatiIperFond.OrigineDati.TravataPrinera AndAlso _
          m_du.Origine <> DatiIperFond.OrigineDati.MacroguscioPrinera AndAlso _
          m_du.Origine <> DatiIperFond.OrigineDati.GusciPrinera) Then

        ' A refresh needs a source recorded by a full import; any other origin is rejected before
        ' checking is switched off, so nothing in the model changes.
        eer.Errore("Occorre importare i dati completi almeno una volta, " & _
                   "prima di poter aggiornare le sollecitazioni.")
        Return False
      End If

      ' From here on every exit, success or failure, restores checking.
      m_mod.Dati.ControllaOgniDatoInserito = False

      ' Each branch re-reads loads from the stored source and reassigns checks; geometry and
      ' stratigraphy are kept as they are.
      Select Case m_du.Origine
        Case DatiIperFond.OrigineDati.NodoPrinera
          ok = ImportaDaPrineraNodoSollecitazioni(m_du.OriDWNodoNome, dp, opzd, eer)
          If Not ok Then GoTo errore
          ok = AssegnaDaPrineraVerificheCasi(opzd, eer)
          If Not ok Then GoTo errore
        Case DatiIperFond.OrigineDati.TravataPrinera
          ok = ImportaDaPrineraTravataSollecitazioni(m_du.OriDWTravataId, dp, opzd, eer)
          If Not ok Then GoTo errore
          ok = AssegnaDaPrineraVerificheCasi(opzd, eer)
          If Not ok Then GoTo errore
        Case DatiIperFond.OrigineDati.MacroguscioPrinera
          ok = ImportaDaPrineraMacroguscioSollecitazioni(m_du.OriDWMacroguscioId, dp, opzd, eer)
          If Not ok Then GoTo errore
          ok = AssegnaDaPrineraVerificheCasi(opzd, eer)
          If Not ok Then GoTo errore
        Case DatiIperFond.OrigineDati.GusciPrinera
          ' For shells the structure file is read here, because the shared load routine takes the
          ' LegStr and indices, not IDs.
          Dim lst As New p_leggi3D.LegStr
          Dim perr As Integer = 0
          lst.legstr(dp.DirLavoro, "struttur.str", perr, 1, 0)
          If perr = 0 Then
            eer.Errore("Impossibile leggere il file struttura di PrineraWin.")
            GoTo errore
          End If
          'Dagli ID dei gusci ricavo gli indici
          Dim indgus(m_du.OriDWGusciId.Length - 1) As Integer
          For i As Integer = 0 To m_du.OriDWGusciId.Length - 1
            indgus(i) = EstPLeggi3D.Dol3dCercaGuscioDaNome(m_du.OriDWGusciId(i), lst)
            If indgus(i) < 0 Then
              eer.Errore("Nessun guscio ha l'ID specificato.")
              GoTo errore
            End If
          Next i
          ok = ImportaDaPrineraGusciSollecitazioni(indgus, lst, dp, opzd, eer)
          If Not ok Then GoTo errore
          ok = AssegnaDaPrineraVerificheCasi(opzd, eer)
          If Not ok Then GoTo errore
      End Select

      'Ricontrollo i dati
      m_mod.Dati.ControllaOgniDatoInserito = True

      'L'errore dovrà essere dato dalla funzione di import/update utilizzate
      Return True

' After a failure the model may hold a partly rebuilt case list, since the node and shell routines
' clear the cases before reading the cases file.
errore:
      'Errore: ricontrollo i dati e restituisco subito il controllo
      m_mod.Dati.ControllaOgniDatoInserito = True
      Return False

    End Function

    ''' <summary>
    ''' Takes the elevation of the node's point and, when its constraint type is "P", the sides,
    ''' height and eccentricity from the constraints file; with any other accepted type the model's
    ''' current sides and height are kept. The footprint is always a rectangle centred at the plan
    ''' origin.
    ''' </summary>
    Private Function ImportaDaPrineraNodoGeometria( _
                       ByVal nnod As Integer, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim zf As Double
      Dim rx As Double, ry As Double, hf As Double
      Dim indnod As Integer
      Dim lst As p_leggi3D.LegStr
      Dim vin As p_leggi3D.LegVin
      Dim perr As Integer = 0
      Dim exf As Double, eyf As Double
      ' Current model values are the defaults, which is what a node whose constraint type is not
      ' "P" ends up with.
      Dim pf As G3dPunto = m_mod.Dati.FonCentro

      zf = pf.z
      rx = m_mod.Dati.FonRetLatoX
      ry = m_mod.Dati.FonRetLatoY
      hf = m_mod.Dati.FonAltezza
      exf = 0
      eyf = 0

      'Leggo il nome del nodo
      If nnod < 0 Then
        ' A negative node name is rejected before any file is read.
        eer.Errore("Il nome del nodo non è valido.")
        GoTo errore
      End If

      'LEGGO STR 
      lst = New p_leggi3D.LegStr
      lst.legstr(dp.DirLavoro, "struttur.str", perr, 1, 0)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file struttura di PrineraWin.")
        GoTo errore
      End If

      ' A negative index means no node carries that name.
      indnod = EstPLeggi3D.Dol3dCercaNodoDaNome(nnod, lst)
      If indnod < 0 Then
        eer.Errore("Nessun nodo ha il nome specificato.")
        GoTo errore
      End If

      'LEGGO VIN 
      vin = New p_leggi3D.LegVin
      vin.LegVin(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file vincoli di PrineraWin.")
        GoTo errore
      End If

      ' A node whose constraint type is "L" is refused as unconstrained; the type is found through
      ' the node's constraint index.
      If vin.tipvin(lst.m3d_vinnod(indnod)) = "L"c Then
        eer.Errore("Il nodo selezionato non è vincolato.")
        GoTo errore
      End If

      ' zf always comes from the node's point, whatever the constraint type.
      zf = lst.m3d_z(lst.m3d_punnod(indnod))
      If vin.tipvin(lst.m3d_vinnod(indnod)) = "P"c Then
        ' For type "P", columns 2, 3 and 4 of the constraint data give side X, side Y and height;
        ' columns 5 and 6 give the eccentricities with their sign reversed.
        rx = vin.datvin(lst.m3d_vinnod(indnod), 2)
        ry = vin.datvin(lst.m3d_vinnod(indnod), 3)
        hf = vin.datvin(lst.m3d_vinnod(indnod), 4)
        exf = -vin.datvin(lst.m3d_vinnod(indnod), 5)
        eyf = -vin.datvin(lst.m3d_vinnod(indnod), 6)
      End If

      ' The description is built from the node name alone, without the structure data.
      m_mod.Descrizione = EstPLeggi3D.Dol3dDescrizioneNodo(nnod)

      'Inserisco i dati della geometria
      Select Case opzd.NodoQuotaZ
        ' Centre elevation by NodoQuotaZ. Example with zf 0 and hf 80: option 1 gives −40, option
        ' 2 −80, option 3 with NodoDeltaZ 10 gives −70, any other value 0.
        Case 1
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, zf - hf / 2)
        Case 2
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, zf - hf)
        Case 3
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, zf - hf + opzd.NodoDeltaZ)
        Case Else
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, zf)
      End Select

      ' The rectangle stays axis-aligned: rotation angle 0.
      m_mod.Dati.FonForma = G2d.Forma.Rettangolare
      m_mod.Dati.FonRetLatoX = rx
      m_mod.Dati.FonRetLatoY = ry
      m_mod.Dati.FonAltezza = hf
      m_mod.Dati.FonRetAngoloRotazione = 0
      m_mod.Dati.FonRetAsseRotazione = G2d.AsseCartesiano.AscQuadY

      'Inserisco i dati del sottofondo 
      'Vengono inseriti solo se non importo le stratigrafie predefinite (!!)
      m_mod.Dati.FonSottofondoAltezza = opzd.SottofondoAltezza
      m_mod.Dati.FonSottofondoFuoriuscita = opzd.SottofondoFuoriuscita

      'Inserisco i dati della quota delle sollecitazioni
      If opzd.QuotaSollecitazioniDaQuotaElemento Then
        ' In every branch centre z plus the offset z comes to zf − hf: with zf 0 and hf 80, option
        ' 1 gives −40 − 40, option 2 −80 + 0, option 3 with delta 10 gives −70 − 10, otherwise 0 −
        ' 80. The X and Y offsets carry the eccentricity.
        Select Case opzd.NodoQuotaZ
          Case 1
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(exf, eyf, -hf / 2)
          Case 2
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(exf, eyf, 0)
          Case 3
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(exf, eyf, -opzd.NodoDeltaZ)
          Case Else
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(exf, eyf, -hf)
        End Select
      Else
        ' Here the offset is chosen relative to the centre, independently of NodoQuotaZ: option 1
        ' half the height down, 2 at the centre, 3 NodoSollecitazioniDeltaZ added with its own
        ' sign, otherwise a full height down.
        Select Case opzd.NodoSollecitazioniQuotaZ
          Case 1
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(exf, eyf, -hf / 2)
          Case 2
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(exf, eyf, 0)
          Case 3
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(exf, eyf, opzd.NodoSollecitazioniDeltaZ)
          Case Else
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(exf, eyf, -hf)
        End Select
      End If

      Return True

errore:
      Return False

    End Function
    ''' <summary>
    ''' Rebuilds the model's cases from the node's constraint reactions: one case per "slu" or
    ''' "slu_fon" case, extra combination 2 cases when approach 1 applies, and "slu_equ" cases when
    ''' ImportaSollEqu is set. Each case gets one load entry per reaction sestetto found for the
    ''' node.
    ''' </summary>
    Private Function ImportaDaPrineraNodoSollecitazioni( _
                       ByVal nnod As Integer, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim accg As Double
      Dim coe As Double
      Dim cat As NorNTC14gen08.CategoriaSottosuolo
      Dim nca, indnod As Integer
      Dim casi() As Integer
      Dim cas As p_leggi3D.LegCas
      Dim lst As p_leggi3D.LegStr
      Dim vin As p_leggi3D.LegVin
      Dim perr As Integer = 0
      Dim sisma_kh, statica_sd As Double

      'Leggo il nome del nodo
      If nnod < 0 Then
        eer.Errore("Il nome del nodo non è valido.")
        GoTo errore
      End If

      'LEGGO STR 
      lst = New p_leggi3D.LegStr
      lst.legstr(dp.DirLavoro, "struttur.str", perr, 1, 0)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file struttura di PrineraWin.")
        GoTo errore
      End If

      indnod = EstPLeggi3D.Dol3dCercaNodoDaNome(nnod, lst)
      If indnod < 0 Then
        eer.Errore("Nessun nodo ha il nome specificato.")
        GoTo errore
      End If

      'LEGGO VIN 
      vin = New p_leggi3D.LegVin
      vin.LegVin(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file vincoli di PrineraWin.")
        GoTo errore
      End If

      If vin.tipvin(lst.m3d_vinnod(indnod)) = "L"c Then
        eer.Errore("Il nodo selezionato non è vincolato.")
        GoTo errore
      End If

      'Leggo ed inserisco i dati delle sollecitazioni
      sisma_kh = 0
      statica_sd = 0
      ' st and csst are read from the structure file and only scale the acceleration below; csst
      ' also picks the subsoil category.
      Dim st As Double = lst.m3d_s8_ST, csst As Double = lst.m3d_s8_SSori
      ' Converts the file's acceleration from m/s² to g, the unit in which it is passed to
      ' CoefBetaEsseCap7p11pI.
      accg = MideVan.UMis.ConvertiAccelerazione(lst.m3d_s8_ag_progetto, MideVan.UMis.UnitaAccelerazione.mOverSec2, MideVan.UMis.UnitaAccelerazione.g)
      cat = MideVan.NorNTC14gen08.CategoriaSottosuolo.A
      ' Only two categories are used: A when m3d_s8_SSori is exactly 1, C for any other value.
      If csst <> 1 Then cat = MideVan.NorNTC14gen08.CategoriaSottosuolo.C
      ' The coefficient is taken from the unscaled acceleration, before SSori and ST are applied.
      coe = MideVan.NorNTC14gen08.CoefBetaEsseCap7p11pI(accg, cat)
      accg *= csst * st
      ' Converting back undoes the first conversion, so sisma_kh is ag × SSori × ST in m/s² before
      ' the coefficient. Example: ag 2.0, SSori 1.2, ST 1.0 gives 2.4, then 2.4 × coe.
      sisma_kh = MideVan.UMis.ConvertiAccelerazione(accg, MideVan.UMis.UnitaAccelerazione.g, MideVan.UMis.UnitaAccelerazione.mOverSec2)
      ' Negative results are clamped to 0.
      sisma_kh = Math.Max(coe * sisma_kh, 0)
      statica_sd = Math.Max(lst.m3d_s8_statica_Sd, 0)

      ' Cases are cleared before the cases file is read, so a failure from here on leaves the
      ' model with only the cases built so far.
      m_mod.Dati.CasNumero = 0

      'Leggo i casi di carico
      cas = New p_leggi3D.LegCas
      cas.legcas(dp.DirLavoro, "", perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file casi di PrineraWin.")
        GoTo errore
      End If

      'Cerco i casi di carico adatti
      nca = 0
      casi = Nothing
      ' An approccio_cas of 1 or 2 is used directly; any other value defaults to 2 and becomes 1
      ' only when at least one "slu_geo" case exists.
      Select Case cas.approccio_cas
        Case 1, 2
          nca = cas.approccio_cas
        Case Else
          nca = 2
          casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", cas)
          If casi IsNot Nothing AndAlso casi.Length > 0 Then nca = 1
      End Select
      ' casi is overwritten: the "slu_geo" list only decided nca, and the cases used now are those
      ' of type "slu" or "slu_fon".
      casi = EstPLeggi3D.Dol3dListaCasiDaTipo(New String() {"slu", "slu_fon"}, cas)

      If casi Is Nothing OrElse casi.Length <= 0 Then
        eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU o SLU FON).")
        GoTo errore
      End If

      'Inserisco i dati delle sollecitazioni
      Dim nom, inf As String
      ' Each pass adds a case and then addresses it as CasNumero − 1, the case just added.
      For i As Integer = 0 To casi.Length - 1
        m_mod.Dati.CasAggiungi()
        ' The seismic flag picks the variant of the case setup; nca picks combination 1 of
        ' approach 1 or approach 2.
        If EstPLeggi3D.Dol3dCasoSismico(casi(i), cas) Then
          If nca = 1 Then
            m_mod.Dati.CasImpostaNTC08Approccio1Comb1(m_mod.Dati.CasNumero - 1, True, False)
          Else
            m_mod.Dati.CasImpostaNTC08Approccio2(m_mod.Dati.CasNumero - 1, True, False)
          End If
        Else
          If nca = 1 Then
            m_mod.Dati.CasImpostaNTC08Approccio1Comb1(m_mod.Dati.CasNumero - 1, False, False)
          Else
            m_mod.Dati.CasImpostaNTC08Approccio2(m_mod.Dati.CasNumero - 1, False, False)
          End If
        End If
        nom = cas.descas_cas(casi(i)).Trim
        inf = cas.infagg_cas(casi(i)).Trim
        ' The tag is appended only when the description is not empty; otherwise the case keeps the
        ' name CasAggiungi gave it.
        If nom.Length > 0 Then
          If nca = 1 Then
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU Appr.1 Comb.1)"
          Else
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU Appr.2)"
          End If
        End If
        ' The node import adds both self-weights, whereas the beam-run and shell imports add only
        ' the subbase.
        m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = True
        m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
        ' Dynamic seismic cases get sisma_kh. A "(sismaxp)" tag in the extra information, matched
        ' case-insensitively, gives full X and 0.3 × Y; "(sismayp)" the reverse; no tag gives the
        ' full value on both. Example: sisma_kh 2.4 with "(sismaxp)" gives X 2.4 and Y 0.72.
        If EstPLeggi3D.Dol3dCasoSismicoDin(casi(i), cas) Then
          If inf.ToLower.Contains("(sismaxp)") Then
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
          ElseIf inf.ToLower.Contains("(sismayp)") Then
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
          End If
        ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(casi(i), cas) Then
          'Inserisco la spinta sismica
          If inf.ToLower.Contains("(sismaxp)") Then
            ' Static seismic cases put statica_sd only on the tagged direction and 0 on the other,
            ' or on both when there is no tag.
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
          ElseIf inf.ToLower.Contains("(sismayp)") Then
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
          End If
        Else
          ' Non-seismic cases get no horizontal coefficient.
          m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
          m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
        End If

        'LEGGO REA 
        Dim rea As New p_leggi3D.LegRea
        Dim vet As MideVan.SdcSestettoSol()
        ' Reactions are read per case, by the case's file name.
        rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
        If perr = 0 Then
          eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
          GoTo errore
        End If
        ' Reset first, so a node with no reactions in this case ends with zero load entries.
        m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
        ' Every sestetto found for the node becomes one load entry.
        vet = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, rea)
        If vet IsNot Nothing Then
          m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = vet.Length
          For j As Integer = 0 To vet.Length - 1
            ' Entries are numbered from 1: the second sestetto of case "C1" on node 15 is named
            ' "Caso C1-2 Nodo 15".
            m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = _
              String.Format("Caso {0}-{1} Nodo {2}", cas.nomcas_cas(casi(i)), j + 1, nnod)
            ' Components are rounded to two decimals and their sign reversed; MomZ is not
            ' imported. Example: NorZ 1234.567 becomes −1234.57.
            m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorZ, 2)
            m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorX, 2)
            m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorY, 2)
            m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).MomX, 2)
            m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).MomY, 2)
          Next j
        End If

        'Inserisco i casi secondo la combinazione di carico 2
        If nca = 1 AndAlso EstPLeggi3D.Dol3dCasoSismico(casi(i), cas) Then

          ' Under approach 1 a seismic case is duplicated and the copy retyped as combination 2;
          ' reactions are not re-read for it, so it keeps what CasDuplica carried over, while
          ' weights and seismic values are set again.
          m_mod.Dati.CasDuplica(m_mod.Dati.CasNumero - 1)
          m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, True, False)
          If nom.Length > 0 Then m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU Appr.1 Comb.2)"
          m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = True
          m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
          If EstPLeggi3D.Dol3dCasoSismicoDin(casi(i), cas) Then
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            End If
          ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(casi(i), cas) Then
            'Inserisco la spinta sismica 
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            End If
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
          End If

        End If

      Next i

      'Cerco i casi per la combinazione di carico 2
      If nca = 1 Then
        ' With nca 1 these cases are required: an explicit approccio_cas of 1 with no "slu_geo"
        ' case fails here.
        casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", cas)
        If casi Is Nothing OrElse casi.Length <= 0 Then
          eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU GEO).")
          GoTo errore
        End If

        ' Same per-case steps as above, but every case here is set up as combination 2, seismic or
        ' not.
        For i As Integer = 0 To casi.Length - 1
          m_mod.Dati.CasAggiungi()
          If EstPLeggi3D.Dol3dCasoSismico(casi(i), cas) Then
            m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, True, False)
          Else
            m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, False, False)
          End If
          nom = cas.descas_cas(casi(i)).Trim
          inf = cas.infagg_cas(casi(i)).Trim
          If nom.Length > 0 Then m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU Appr.1 Comb.2)"
          m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = True
          m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
          If EstPLeggi3D.Dol3dCasoSismicoDin(casi(i), cas) Then
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            End If
          ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(casi(i), cas) Then
            'Inserisco la spinta sismica
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            End If
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
          End If

          'LEGGO REA 
          Dim rea As New p_leggi3D.LegRea
          Dim vet As MideVan.SdcSestettoSol()
          rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
          If perr = 0 Then
            eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
            GoTo errore
          End If
          m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
          vet = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, rea)
          If vet IsNot Nothing Then
            m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = vet.Length
            For j As Integer = 0 To vet.Length - 1
              m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = _
                String.Format("Caso {0}-{1} Nodo {2}", cas.nomcas_cas(casi(i)), j + 1, nnod)
              m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorZ, 2)
              m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorX, 2)
              m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorY, 2)
              m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).MomX, 2)
              m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).MomY, 2)
            Next j
          End If

        Next i
      End If

      'Cerco le sollecitazioni EQU
      If opzd.ImportaSollEqu Then
        ' Equilibrium cases are optional: an empty list adds nothing and is not an error.
        casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_equ", cas)
        For i As Integer = 0 To casi.Length - 1
          m_mod.Dati.CasAggiungi()
          If EstPLeggi3D.Dol3dCasoSismico(casi(i), cas) Then
            m_mod.Dati.CasImpostaNTC08Equilibrio(m_mod.Dati.CasNumero - 1, True)
          Else
            m_mod.Dati.CasImpostaNTC08Equilibrio(m_mod.Dati.CasNumero - 1, False)
          End If
          nom = cas.descas_cas(casi(i)).Trim
          inf = cas.infagg_cas(casi(i)).Trim
          If nom.Length > 0 Then
            ' The "(SLU EQU)" tag in the name is what AssegnaDaPrineraVerificheCasi uses to give a
            ' case equilibrium checks. For this reason EQU cases always get a tagged name, even
            ' when the description is empty.
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU EQU)"
          Else
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = "Equilibrio (SLU EQU)"
          End If
          m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = True
          m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
          If EstPLeggi3D.Dol3dCasoSismicoDin(casi(i), cas) Then
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            End If
          ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(casi(i), cas) Then
            'Inserisco la spinta sismica
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            End If
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
          End If

          'LEGGO REA 
          Dim rea As New p_leggi3D.LegRea
          Dim vet As MideVan.SdcSestettoSol()
          rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
          If perr = 0 Then
            eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
            GoTo errore
          End If
          m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
          vet = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, rea)
          If vet IsNot Nothing Then
            m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = vet.Length
            For j As Integer = 0 To vet.Length - 1
              m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = _
                String.Format("Caso {0}-{1} Nodo {2}", cas.nomcas_cas(casi(i)), j + 1, nnod)
              m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorZ, 2)
              m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorX, 2)
              m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).NorY, 2)
              m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).MomX, 2)
              m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet(j).MomY, 2)
            Next j
          End If

        Next i
      End If

      Return True

errore:
      Return False

    End Function


    ''' <summary>
    ''' Builds a rectangle from the beam run: width and height from the cross-section of its first
    ''' member, length from the total length of all members, elevation from the lower end of the
    ''' first member. The width lies along X and the length along Y.
    ''' </summary>
    Private Function ImportaDaPrineraTravataGeometria( _
                       ByVal idtr As Integer, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim rx As Double, ry As Double, hf As Double, zf As Double
      Dim p1, p2 As G3dPunto
      Dim indtr As Integer = -1
      Dim ind() As Integer
      Dim lst As p_leggi3D.LegStr
      Dim ori As p_leggi3D.LegOri
      Dim sez As p_leggi3D.LegSez
      Dim perr As Integer = 0
      Dim angr, rest As Double

      'Leggo l'ID della Trave
      If idtr < 0 Then
        eer.Errore("L'ID della travata non è valido.")
        GoTo errore
      End If

      'LEGGO STR 
      lst = New p_leggi3D.LegStr
      lst.legstr(dp.DirLavoro, "struttur.str", perr, 1, 0)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file struttura di PrineraWin.")
        GoTo errore
      End If

      'Cerco l'indice della trave in Prinera
      indtr = EstPLeggi3D.Dol3dCercaTravataDaId(idtr, lst)
      If indtr < 0 Then
        eer.Errore("Nessuna travata ha l'ID specificato.")
        GoTo errore
      End If

      'Leggo l'indice delle aste della trave (devo saperne il numero)
      ind = EstPLeggi3D.Dol3dListaAsteDaTravata(indtr, lst)

      If ind.Length <= 0 Then
        eer.Errore("La travata specificata è vuota.")
        GoTo errore
      End If
      ' Stored only after the run is known to have members.
      m_du.OriDWTravataDesc = lst.m3d_trvdes(indtr)

      rx = 0
      hf = 0

      ' A negative first entry means the first member does not exist.
      If ind(0) < 0 Then
        eer.Errore("La prima asta della travata non esiste.")
        GoTo errore
      End If

      'Inizializzo le variabili
      sez = New p_leggi3D.LegSez
      sez.legsez(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file sezioni di PrineraWin.")
        GoTo errore
      End If
      ' rx and hf receive the first member's section size; both must be positive.
      EstPLeggi3D.Dol3dIngombroSezione(lst.m3d_punsez(ind(0)), sez, rx, hf)
      If (rx <= 0 OrElse hf <= 0) Then
        eer.Errore("La sezione della prima asta della travata non è compatibile.")
        GoTo errore
      End If

      ori = New p_leggi3D.LegOri
      ori.legori(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file orientamenti di PrineraWin.")
        GoTo errore
      End If
      angr = ori.angolo_ori(lst.m3d_punori(ind(0)))
      ' IEEERemainder by 180 returns a value in [−90, 90], so rest lies in [0, 90]. Example: 100°
      ' gives −80, rest 80; 30° gives 30; 170° gives −10, rest 10.
      rest = Math.Abs(Math.IEEERemainder(Math.Abs(angr), 180))
      ' From a rest of 45 on the section is taken as turned, so width and height swap; in the
      ' examples only 100° swaps.
      If (rest >= 45 AndAlso rest <= 135) Then
        Gen.Scambia(rx, hf)
      End If

      'Cerco la z inferiore della trave
      zf = 0
      ' Only the first member is measured; zf is the lower of its two end elevations.
      EstPLeggi3D.Dol3dCoordinateAsta(ind(0), lst, p1, p2)
      zf = Math.Min(p1.z, p2.z)

      ' Side Y is the total length of all members, so the footprint runs along Y.
      ry = EstPLeggi3D.Dol3dLunghezzaTotaleTravata(ind, lst, eer)
      If ry <= 0 Then
        eer.Errore("La travata ha lunghezza negativa o nulla.")
        GoTo errore
      End If

      m_mod.Descrizione = EstPLeggi3D.Dol3dDescrizioneTravata(idtr, lst)

      'Inserisco i dati della geometria 
      Select Case opzd.TravataQuotaZ
        ' Same four options as for a node, read from TravataQuotaZ and TravataDeltaZ.
        Case 1
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, zf - hf / 2)
        Case 2
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, zf - hf)
        Case 3
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, zf - hf + opzd.TravataDeltaZ)
        Case Else
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, zf)
      End Select

      m_mod.Dati.FonForma = G2d.Forma.Rettangolare
      m_mod.Dati.FonRetLatoX = rx
      m_mod.Dati.FonRetLatoY = ry
      m_mod.Dati.FonAltezza = hf
      m_mod.Dati.FonRetAngoloRotazione = 0
      m_mod.Dati.FonRetAsseRotazione = G2d.AsseCartesiano.AscQuadY

      'Inserisco i dati del sottofondo 
      'Vengono inseriti solo se non importo le stratigrafie predefinite (!!)
      m_mod.Dati.FonSottofondoAltezza = opzd.SottofondoAltezza
      m_mod.Dati.FonSottofondoFuoriuscita = opzd.SottofondoFuoriuscita

      'Inserisco i dati della quota delle sollecitazioni
      If opzd.QuotaSollecitazioniDaQuotaElemento Then
        ' As for a node, every branch puts centre z plus offset at zf − hf; there is no
        ' eccentricity, so the X and Y offsets are 0.
        Select Case opzd.TravataQuotaZ
          Case 1
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -hf / 2)
          Case 2
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, 0)
          Case 3
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -opzd.TravataDeltaZ)
          Case Else
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -hf)
        End Select
      Else
        ' Options relative to the centre from the beam-run settings; option 3 adds
        ' TravataSollecitazioniDeltaZ with its own sign.
        Select Case opzd.TravataSollecitazioniQuotaZ
          Case 1
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -hf / 2)
          Case 2
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, 0)
          Case 3
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, opzd.TravataSollecitazioniDeltaZ)
          Case Else
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -hf)
        End Select
      End If

      Return True

errore:
      Return False

    End Function
    ''' <summary>
    ''' Turns each load combination into one load entry: Dol3dPressioneMassimaTravata picks per case
    ''' a sestetto, a node and a pressure, the vertical force is that pressure over width × length,
    ''' and the horizontal force is the reaction component across the run. Everything is gathered
    ''' into lists first, and the model's cases are replaced only at the end.
    ''' </summary>
    Private Function ImportaDaPrineraTravataSollecitazioni( _
                       ByVal idtr As Integer, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim larg, lung As Double
      Dim accg As Double
      Dim coe As Double
      Dim cat As NorNTC14gen08.CategoriaSottosuolo
      Dim indtr As Integer = -1
      Dim ind() As Integer
      Dim nca As Integer
      Dim casi() As Integer
      Dim cas As p_leggi3D.LegCas
      Dim sez As p_leggi3D.LegSez
      Dim lst As p_leggi3D.LegStr
      Dim lun As Double
      Dim indnodi() As Integer
      Dim vin As p_leggi3D.LegVin
      Dim perr As Integer = 0
      Dim p1, p2 As G3dPunto
      Dim sisma_kh, statica_sd As Double

      'Casi SLU (approccio 2 o approccio 1 combinazione 1)
      Dim slu_cas As New List(Of Integer)
      ' Each group of lists is parallel: position i of every list in a group describes the same
      ' entry. Dol3dPressioneMassimaTravata appends to cas, ses, nod and pre, and this method
      ' appends one value per entry to the others, so the counts must stay in step.
      Dim slu_ses As New List(Of Integer)
      Dim slu_nod As New List(Of Integer)
      Dim slu_pre As New List(Of Double)
      Dim slu_orz As New List(Of Double)
      Dim slu_nom As New List(Of String)
      Dim slu_sis As New List(Of Boolean)
      Dim slu_khx As New List(Of Double)
      Dim slu_khy As New List(Of Double)

      'Casi SLU approccio 1 combinazione 2
      Dim geo_cas As New List(Of Integer)
      ' Combination 2 entries: seismic combination 1 entries copied over, followed by the
      ' "slu_geo" cases.
      Dim geo_ses As New List(Of Integer)
      Dim geo_nod As New List(Of Integer)
      Dim geo_pre As New List(Of Double)
      Dim geo_orz As New List(Of Double)
      Dim geo_nom As New List(Of String)
      Dim geo_sis As New List(Of Boolean)
      Dim geo_khx As New List(Of Double)
      Dim geo_khy As New List(Of Double)

      'Casi SLU EQU
      Dim equ_cas As New List(Of Integer)
      ' Equilibrium entries, filled only when ImportaSollEqu is set.
      Dim equ_ses As New List(Of Integer)
      Dim equ_nod As New List(Of Integer)
      Dim equ_pre As New List(Of Double)
      Dim equ_orz As New List(Of Double)
      Dim equ_nom As New List(Of String)
      Dim equ_sis As New List(Of Boolean)
      Dim equ_khx As New List(Of Double)
      Dim equ_khy As New List(Of Double)


      'Leggo l'ID della Trave
      If idtr < 0 Then
        eer.Errore("L'ID della travata non è valido.")
        GoTo errore
      End If

      'LEGGO STR 
      lst = New p_leggi3D.LegStr
      lst.legstr(dp.DirLavoro, "struttur.str", perr, 1, 0)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file struttura di PrineraWin.")
        GoTo errore
      End If

      'Cerco l'indice della trave in Prinera
      indtr = EstPLeggi3D.Dol3dCercaTravataDaId(idtr, lst)
      If indtr < 0 Then
        eer.Errore("Nessuna travata ha l'ID specificato.")
        GoTo errore
      End If

      'Leggo l'indice delle aste della trave (devo saperne il numero)
      ind = EstPLeggi3D.Dol3dListaAsteDaTravata(indtr, lst)
      If ind.Length <= 0 Then
        eer.Errore("La travata specificata è vuota.")
        GoTo errore
      End If

      larg = 0
      lung = 0
      If ind(0) < 0 Then
        eer.Errore("La prima asta della travata non esiste.")
        GoTo errore
      End If

      'Inizializzo le variabili
      sez = New p_leggi3D.LegSez
      sez.legsez(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file sezioni di PrineraWin.")
        GoTo errore
      End If
      ' Only larg, the first output, is used later.
      EstPLeggi3D.Dol3dIngombroSezione(lst.m3d_punsez(ind(0)), sez, larg, lung)
      ' lun multiplies the pressure and spreads the horizontal force, so it must be positive.
      lun = EstPLeggi3D.Dol3dLunghezzaTotaleTravata(ind, lst, eer)
      If lun <= 0 Then
        eer.Errore("La travata ha lunghezza negativa o nulla.")
        GoTo errore
      End If

      'Cerco gli indici dei nodi 
      indnodi = EstPLeggi3D.Dol3dListaNodiDaTravata(indtr, lst)
      ' At least two nodes are needed; the first and last give the run's end points.
      If indnodi.Length < 2 Then
        eer.Errore("La travata non è collegata a dei nodi.")
        GoTo errore
      End If

      ' p1 and p2 fix both the horizontal direction across the run and the midpoint to which
      ' reactions are reduced.
      p1 = EstPLeggi3D.Dol3dCoordinateNodo(indnodi(0), lst)
      p2 = EstPLeggi3D.Dol3dCoordinateNodo(indnodi(indnodi.Length - 1), lst)

      'LEGGO VIN 
      vin = New p_leggi3D.LegVin
      vin.LegVin(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file vincoli di PrineraWin.")
        GoTo errore
      End If

      'Leggo ed inserisco i dati delle sollecitazioni
      sisma_kh = 0
      statica_sd = 0
      ' Same seismic coefficient derivation as in the node import.
      Dim st As Double = lst.m3d_s8_ST, csst As Double = lst.m3d_s8_SSori
      accg = MideVan.UMis.ConvertiAccelerazione(lst.m3d_s8_ag_progetto, MideVan.UMis.UnitaAccelerazione.mOverSec2, MideVan.UMis.UnitaAccelerazione.g)
      cat = MideVan.NorNTC14gen08.CategoriaSottosuolo.A
      If csst <> 1 Then cat = MideVan.NorNTC14gen08.CategoriaSottosuolo.C
      coe = MideVan.NorNTC14gen08.CoefBetaEsseCap7p11pI(accg, cat)
      accg *= csst * st
      sisma_kh = MideVan.UMis.ConvertiAccelerazione(accg, MideVan.UMis.UnitaAccelerazione.g, MideVan.UMis.UnitaAccelerazione.mOverSec2)
      sisma_kh = Math.Max(coe * sisma_kh, 0)
      statica_sd = Math.Max(lst.m3d_s8_statica_Sd, 0)

      'Caso di carico e combinazione
      cas = New p_leggi3D.LegCas
      cas.legcas(dp.DirLavoro, "", perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file casi di PrineraWin.")
        GoTo errore
      End If

      'Cerco i casi di carico adatti
      nca = 0
      casi = Nothing
      Select Case cas.approccio_cas
        Case 1, 2
          nca = cas.approccio_cas
        Case Else
          nca = 2
          casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", cas)
          If casi IsNot Nothing AndAlso casi.Length > 0 Then nca = 1
      End Select
      casi = EstPLeggi3D.Dol3dListaCasiDaTipo(New String() {"slu", "slu_fon"}, cas)
      If casi Is Nothing OrElse casi.Length <= 0 Then
        eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU o SLU FON).")
        GoTo errore
      End If
      ' Appends the chosen entries for the "slu" and "slu_fon" cases; a failure is reported
      ' through eer.
      If Not EstPLeggi3D.Dol3dPressioneMassimaTravata( _
                         ind, casi, lst, sez, cas, dp, _
                         slu_cas, slu_ses, slu_nod, slu_pre, eer) Then GoTo errore


      'LEGGO REA per le forze orizzontali dei casi SLU
      Dim rea As p_leggi3D.LegRea
      Dim vet As MideVan.SdcSestettoSol()
      Dim vet_n As Double
      Dim ag As G3dVettore
      For i As Integer = 0 To slu_cas.Count - 1
        rea = New p_leggi3D.LegRea
        ' Reactions are read again for each entry's own case.
        rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(slu_cas(i)), perr)
        If perr = 0 Then
          eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
          GoTo errore
        End If

        'Leggo i sestetti di forze vincolari dei nodi della travata
        vet = EstPLeggi3D.Dol3dReazioneNodi(indnodi, lst, vin, rea, G3d.PuntoMedio(p1, p2, 0.5))

        ' The sestetto index must lie inside the reactions array; otherwise the horizontal value
        ' is 0 so the lists stay parallel.
        If lun > 0 AndAlso slu_ses(i) >= 0 AndAlso slu_ses(i) < vet.Length Then
          'Leggo le forze vincolari normali alla direzione della trave e le ripartisco per unità di lunghezza
          ag = New G3dVettore(p1, p2)
          ' Rotating the run direction by 90° about Z and normalizing gives a unit vector across
          ' the run in plan.
          ag.Ruota(Math.PI / 2, G3dVettore.VersoreKz)
          ag.Versore()
          vet_n = vet(slu_ses(i)).ComponenteForze(ag)
          ' Stored per unit length and multiplied back by lun later, so the value written equals
          ' vet_n. Example: vet_n 50 over lun 500 gives 0.1, written back as 50.
          slu_orz.Add(vet_n / lun)
        Else
          slu_orz.Add(0)
        End If
      Next i

      'Copio i nomi e le azioni sismiche dei casi SLU
      Dim nom, inf As String
      ' Names, seismic flags and coefficients are appended once per entry, keeping the lists
      ' parallel.
      For i As Integer = 0 To slu_cas.Count - 1
        nom = cas.descas_cas(slu_cas(i)).Trim
        inf = cas.infagg_cas(slu_cas(i)).Trim
        slu_nom.Add(nom)
        ' The seismic coefficients below follow the same tag rules as in the node import.
        slu_sis.Add(EstPLeggi3D.Dol3dCasoSismico(slu_cas(i), cas))
        'Inserisco l'accelerazione sismica
        If EstPLeggi3D.Dol3dCasoSismicoDin(slu_cas(i), cas) Then

          If inf.ToLower.Contains("(sismaxp)") Then
            slu_khx.Add(sisma_kh)
            slu_khy.Add(sisma_kh * 0.3)
          ElseIf inf.ToLower.Contains("(sismayp)") Then
            slu_khx.Add(sisma_kh * 0.3)
            slu_khy.Add(sisma_kh)
          Else
            slu_khx.Add(sisma_kh)
            slu_khy.Add(sisma_kh)
          End If

        ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(slu_cas(i), cas) Then

          'Inserisco la spinta sismica
          If inf.ToLower.Contains("(sismaxp)") Then
            slu_khx.Add(statica_sd)
            slu_khy.Add(0)
          ElseIf inf.ToLower.Contains("(sismayp)") Then
            slu_khx.Add(0)
            slu_khy.Add(statica_sd)
          Else
            slu_khx.Add(statica_sd)
            slu_khy.Add(statica_sd)
          End If

        Else

          slu_khx.Add(0)
          slu_khy.Add(0)

        End If

        'Nell'approccio 1 i casi sismici valgono anche per la combinazione 2
        If nca = 1 AndAlso slu_sis(i) Then
          ' Under approach 1 each seismic entry is copied into the combination 2 lists with its
          ' already computed horizontal force and coefficients.
          geo_cas.Add(slu_cas(i))
          geo_ses.Add(slu_ses(i))
          geo_nod.Add(slu_nod(i))
          geo_pre.Add(slu_pre(i))
          geo_orz.Add(slu_orz(i))
          geo_nom.Add(nom)
          geo_sis.Add(True)
          geo_khx.Add(slu_khx(i))
          geo_khy.Add(slu_khy(i))
        End If
      Next i

      ' Checked after the lists are built, since Dol3dPressioneMassimaTravata may have appended
      ' nothing.
      If slu_cas.Count <= 0 Then
        eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU).")
        GoTo errore
      End If

      'Cerco i casi per la combinazione di carico 2
      Dim nini As Integer
      If nca = 1 Then
        casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", cas)
        If casi Is Nothing OrElse casi.Length <= 0 Then
          eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU GEO).")
          GoTo errore
        End If
        ' nini marks where the new "slu_geo" entries start, after any copied seismic entries; the
        ' loops below only touch those.
        nini = geo_cas.Count
        If Not EstPLeggi3D.Dol3dPressioneMassimaTravata( _
                           ind, casi, lst, sez, cas, dp, _
                           geo_cas, geo_ses, geo_nod, geo_pre, eer) Then GoTo errore

        ' Horizontal force for the newly appended entries only, with the same index guard as
        ' above.
        For i As Integer = nini To geo_cas.Count - 1
          rea = New p_leggi3D.LegRea
          rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(geo_cas(i)), perr)
          If perr = 0 Then
            eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
            GoTo errore
          End If

          vet = EstPLeggi3D.Dol3dReazioneNodi(indnodi, lst, vin, rea, G3d.PuntoMedio(p1, p2, 0.5))

          If lun > 0 AndAlso geo_ses(i) >= 0 AndAlso geo_ses(i) < vet.Length Then
            ag = New G3dVettore(p1, p2)
            ag.Ruota(Math.PI / 2, G3dVettore.VersoreKz)
            ag.Versore()
            vet_n = vet(geo_ses(i)).ComponenteForze(ag)
            geo_orz.Add(vet_n / lun)
          Else
            geo_orz.Add(0)
          End If
        Next i

        For i As Integer = nini To geo_cas.Count - 1
          nom = cas.descas_cas(geo_cas(i)).Trim
          geo_nom.Add(nom)
          ' The new combination 2 entries are all recorded as non-seismic with zero coefficients.
          geo_sis.Add(False)
          geo_khx.Add(0)
          geo_khy.Add(0)
        Next i

        ' Fails when no new entry was appended, even if copied seismic entries exist.
        If geo_cas.Count <= nini Then
          eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU GEO).")
          GoTo errore
        End If
      End If

      'Cerco le sollecitazioni EQU
      If opzd.ImportaSollEqu Then
        ' Equilibrium lists are still empty here, so nini is 0 and an empty case list is allowed.
        casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_equ", cas)
        nini = equ_cas.Count
        If Not EstPLeggi3D.Dol3dPressioneMassimaTravata( _
                           ind, casi, lst, sez, cas, dp, _
                           equ_cas, equ_ses, equ_nod, equ_pre, eer) Then GoTo errore

        For i As Integer = nini To equ_cas.Count - 1
          rea = New p_leggi3D.LegRea
          rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(equ_cas(i)), perr)
          If perr = 0 Then
            eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
            GoTo errore
          End If

          vet = EstPLeggi3D.Dol3dReazioneNodi(indnodi, lst, vin, rea, G3d.PuntoMedio(p1, p2, 0.5))

          If lun > 0 AndAlso equ_ses(i) >= 0 AndAlso equ_ses(i) < vet.Length Then
            ag = New G3dVettore(p1, p2)
            ag.Ruota(Math.PI / 2, G3dVettore.VersoreKz)
            ag.Versore()
            vet_n = vet(equ_ses(i)).ComponenteForze(ag)
            equ_orz.Add(vet_n / lun)
          Else
            equ_orz.Add(0)
          End If
        Next i

        ' Equilibrium entries are also recorded as non-seismic with zero coefficients.
        For i As Integer = nini To equ_cas.Count - 1
          nom = cas.descas_cas(equ_cas(i)).Trim
          equ_nom.Add(nom)
          equ_sis.Add(False)
          equ_khx.Add(0)
          equ_khy.Add(0)
        Next i
      End If

      'Inserisco nuovi casi
      Dim f1, f2, v1, v2 As Double
      ' Existing cases are dropped only now, after every read succeeded, so an earlier failure
      ' leaves the previous cases untouched.
      m_mod.Dati.CasNumero = 0
      'Inserisco i dati delle sollecitazioni
      For i As Integer = 0 To slu_cas.Count - 1
        ' Entries become cases in order: combination 1 or approach 2 first, then combination 2,
        ' then equilibrium.
        m_mod.Dati.CasAggiungi()
        If nca = 1 Then
          m_mod.Dati.CasImpostaNTC08Approccio1Comb1(m_mod.Dati.CasNumero - 1, slu_sis(i), False)
        Else
          m_mod.Dati.CasImpostaNTC08Approccio2(m_mod.Dati.CasNumero - 1, slu_sis(i), False)
        End If
        If slu_nom(i).Length > 0 Then
          If nca = 1 Then
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = slu_nom(i) & " (SLU Appr.1 Comb.1)"
          Else
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = slu_nom(i) & " (SLU Appr.2)"
          End If
        End If

        ' The foundation's own weight is not added for beam runs; only the subbase weight is.
        m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = False
        m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
        m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = slu_khx(i)
        m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = slu_khy(i)

        ' Vertical force = pressure × total length × width. Example: pressure 0.2, length 500,
        ' width 60 gives 6000, written as −6000.
        f1 = slu_pre(i) * lun * larg
        v1 = slu_orz(i) * lun
        ' Exactly one load entry per case, named after the case, the 1-based sestetto and the
        ' node's name.
        m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 1
        m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, 0) = _
              String.Format("Caso {0}-{1} Nodo {2}", cas.nomcas_cas(slu_cas(i)), slu_ses(i) + 1, lst.m3d_nomnod(slu_nod(i)))
        ' Only NorZ and NorX carry values, sign reversed and rounded to two decimals; the rest are
        ' 0.
        m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, 0) = -Math.Round(f1, 2)
        m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, 0) = -Math.Round(v1, 2)
        m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, 0) = 0
        m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, 0) = 0
        m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, 0) = 0
      Next i

      ' Combination 2 cases get the combination 2 tag when their description is not empty.
      For i As Integer = 0 To geo_cas.Count - 1
        m_mod.Dati.CasAggiungi()
        m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, geo_sis(i), False)
        If geo_nom(i).Length > 0 Then m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = geo_nom(i) & " (SLU Appr.1 Comb.2)"

        m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = False
        m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
        m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = geo_khx(i)
        m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = geo_khy(i)

        f2 = geo_pre(i) * lun * larg
        v2 = geo_orz(i) * lun
        m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 1
        m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, 0) = _
              String.Format("Caso {0}-{1} Nodo {2}", cas.nomcas_cas(geo_cas(i)), geo_ses(i) + 1, lst.m3d_nomnod(geo_nod(i)))
        m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, 0) = -Math.Round(f2, 2)
        m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, 0) = -Math.Round(v2, 2)
        m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, 0) = 0
        m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, 0) = 0
        m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, 0) = 0

      Next i
      ' Equilibrium cases always get the tag that AssegnaDaPrineraVerificheCasi looks for.
      For i As Integer = 0 To equ_cas.Count - 1
        m_mod.Dati.CasAggiungi()
        m_mod.Dati.CasImpostaNTC08Equilibrio(m_mod.Dati.CasNumero - 1, equ_sis(i))
        If equ_nom(i).Length > 0 Then
          m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = equ_nom(i) & " (SLU EQU)"
        Else
          m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = "Equilibrio (SLU EQU)"
        End If

        m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = False
        m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
        m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = equ_khx(i)
        m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = equ_khy(i)

        f2 = equ_pre(i) * lun * larg
        v2 = equ_orz(i) * lun
        m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 1
        m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, 0) = _
              String.Format("Caso {0}-{1} Nodo {2}", cas.nomcas_cas(equ_cas(i)), equ_ses(i) + 1, lst.m3d_nomnod(equ_nod(i)))
        m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, 0) = -Math.Round(f2, 2)
        m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, 0) = -Math.Round(v2, 2)
        m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, 0) = 0
        m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, 0) = 0
        m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, 0) = 0

      Next i


      Return True

errore:
      Return False

    End Function

    ''' <summary>
    ''' Validates the macro-shell, lists its shells, sets the description, then delegates to
    ''' ImportaDaPrineraGusciGeometria with the shell indices and the LegStr already read.
    ''' </summary>
    Private Function ImportaDaPrineraMacroguscioGeometria( _
                       ByVal idmg As Integer, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim indmg As Integer = -1
      Dim ind() As Integer
      Dim lst As p_leggi3D.LegStr
      Dim perr As Integer = 0

      'Leggo l'ID della macroguscio
      If idmg < 0 Then
        eer.Errore("L'ID del macroguscio non è valido.")
        GoTo errore
      End If

      'LEGGO STR 
      lst = New p_leggi3D.LegStr
      lst.legstr(dp.DirLavoro, "struttur.str", perr, 1, 0)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file struttura di PrineraWin.")
        GoTo errore
      End If

      'Cerco l'indice della macroguscio in Prinera
      indmg = EstPLeggi3D.Dol3dCercaMacroguscioDaId(idmg, lst)
      If indmg < 0 Then
        eer.Errore("Nessun macroguscio ha l'ID specificato.")
        GoTo errore
      End If

      'Leggo l'indice dei gusci del macroguscio (devo saperne il numero)
      ind = EstPLeggi3D.Dol3dListaGusciDaMacroguscio(indmg, lst)
      If ind.Length <= 0 Then
        eer.Errore("Il macroguscio specificato è vuoto.")
        GoTo errore
      End If

      m_mod.Descrizione = EstPLeggi3D.Dol3dDescrizioneMacroguscio(idmg)

      Return ImportaDaPrineraGusciGeometria(ind, lst, dp, opzd, eer)

errore:
      Return False

    End Function
    ''' <summary>
    ''' Repeats the lookup of the geometry step with its own file read, then delegates to
    ''' ImportaDaPrineraGusciSollecitazioni.
    ''' </summary>
    Private Function ImportaDaPrineraMacroguscioSollecitazioni( _
                       ByVal idmg As Integer, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim indmg As Integer = -1
      Dim ind() As Integer
      Dim lst As p_leggi3D.LegStr
      Dim perr As Integer = 0

      'Leggo l'ID della macroguscio
      If idmg < 0 Then
        eer.Errore("L'ID del macroguscio non è valido.")
        GoTo errore
      End If

      'LEGGO STR 
      lst = New p_leggi3D.LegStr
      lst.legstr(dp.DirLavoro, "struttur.str", perr, 1, 0)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file struttura di PrineraWin.")
        GoTo errore
      End If

      'Cerco l'indice della macroguscio in Prinera
      indmg = EstPLeggi3D.Dol3dCercaMacroguscioDaId(idmg, lst)
      If indmg < 0 Then
        eer.Errore("Nessun macroguscio ha l'ID specificato.")
        GoTo errore
      End If

      'Leggo l'indice dei gusci del macroguscio (devo saperne il numero)
      ind = EstPLeggi3D.Dol3dListaGusciDaMacroguscio(indmg, lst)
      If ind.Length <= 0 Then
        eer.Errore("Il macroguscio specificato è vuoto.")
        GoTo errore
      End If

      Return ImportaDaPrineraGusciSollecitazioni(ind, lst, dp, opzd, eer)

errore:
      Return False

    End Function

    ''' <summary>
    ''' Builds a rectangle from the bounding quadrilateral of the shells: sides from two consecutive
    ''' edges, height from the mean thickness, elevation from the mean z. Serves both macro-shells
    ''' and plain sets of shells, so both follow the Macroguscio options.
    ''' </summary>
    Private Function ImportaDaPrineraGusciGeometria( _
                       ByVal indgus As IList(Of Integer), _
                       ByVal lst As p_leggi3D.LegStr, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim rx As Double, ry As Double
      Dim ing As MideVan.G2dQuadrilatero
      Dim perr As Integer = 0
      Dim spe As p_leggi3D.legSpe

      'Leggo gli indici dei gusci
      If indgus.Count <= 0 Then
        eer.Errore("L'insieme di gusci è vuoto.")
        GoTo errore
      End If

      'LEGGO SPE 
      spe = New p_leggi3D.legSpe
      spe.legspe(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file spessori di PrineraWin.")
        GoTo errore
      End If

      Dim spma As Double = 0
      Dim spmi As Double = 0
      Dim zgma As Double = 0
      Dim zgmi As Double = 0
      rx = 0
      ry = 0
      ing = Nothing
      ' Fills minimum and maximum thickness, minimum and maximum elevation, and the footprint
      ' quadrilateral.
      If Not EstPLeggi3D.Dol3dIngombroGusci( _
        indgus, lst, spe, spmi, spma, zgmi, zgma, ing, eer) Then GoTo errore

      ' Only the larger thickness has to be positive.
      If spma <= 0 Then
        eer.Errore("I gusci hanno spessore negativo o nullo.")
        GoTo errore
      End If

      ' Side X is edge 0–1 and side Y edge 1–2; ImportaDaPrineraGusciSollecitazioni rotates loads
      ' by the angle of the same edge 0–1.
      rx = G2d.DistanzaPuntoPunto(ing.Vertice(0), ing.Vertice(1))
      ry = G2d.DistanzaPuntoPunto(ing.Vertice(1), ing.Vertice(2))

      If (rx <= 0 OrElse ry <= 0) Then
        eer.Errore("I gusci hanno base o lunghezza negativa o nulla.")
        GoTo errore
      End If


      'Inserisco i dati della geometria
      Dim za As Double = 0.5 * (zgmi + zgma)
      ' Example: zgmi −50 and zgma −30 give za −40; spmi 40 and spma 60 give ha 50; option 1 then
      ' puts the centre at −40 − 25 = −65.
      Dim ha As Double = 0.5 * (spmi + spma)
      Select Case opzd.MacroguscioQuotaZ
        Case 1
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, za - ha / 2)
        Case 2
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, za - ha)
        Case 3
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, za - ha + opzd.MacroguscioDeltaZ)
        Case Else
          m_mod.Dati.FonCentro = New G3dPunto(0, 0, za)
      End Select

      m_mod.Dati.FonForma = G2d.Forma.Rettangolare
      m_mod.Dati.FonRetLatoX = rx
      m_mod.Dati.FonRetLatoY = ry
      m_mod.Dati.FonAltezza = ha
      ' The footprint is stored unrotated; the rotation is applied to the loads instead.
      m_mod.Dati.FonRetAngoloRotazione = 0
      m_mod.Dati.FonRetAsseRotazione = G2d.AsseCartesiano.AscQuadY

      'Inserisco i dati del sottofondo 
      'Vengono inseriti solo se non importo le stratigrafie predefinite (!!)
      m_mod.Dati.FonSottofondoAltezza = opzd.SottofondoAltezza
      m_mod.Dati.FonSottofondoFuoriuscita = opzd.SottofondoFuoriuscita

      'Inserisco i dati della quota delle sollecitazioni
      If opzd.QuotaSollecitazioniDaQuotaElemento Then
        ' As for a node, centre z plus offset equals za − ha in every branch.
        Select Case opzd.MacroguscioQuotaZ
          Case 1
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -ha / 2)
          Case 2
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, 0)
          Case 3
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -opzd.MacroguscioDeltaZ)
          Case Else
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -ha)
        End Select
      Else
        ' Options relative to the centre; option 3 adds MacroguscioSollecitazioniDeltaZ with its
        ' own sign.
        Select Case opzd.MacroguscioSollecitazioniQuotaZ
          Case 1
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -ha / 2)
          Case 2
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, 0)
          Case 3
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, opzd.MacroguscioSollecitazioniDeltaZ)
          Case Else
            m_mod.Dati.FonScostamentoPuntoSollecitazioni = New G3dVettore(0, 0, -ha)
        End Select
      End If

      Return True

errore:
      Return False

    End Function
    ''' <summary>
    ''' For each case and each sestetto, the load entry combines the resultant of the shell
    ''' pressures with the resultant of the constraint reactions at the shell nodes, both reduced to
    ''' the same point and rotated by the footprint's angle. Pressure gives NorZ and the moments;
    ''' reactions give the horizontal forces and add to NorZ and the moments.
    ''' </summary>
    Private Function ImportaDaPrineraGusciSollecitazioni( _
                       ByVal indgus As IList(Of Integer), _
                       ByVal lst As p_leggi3D.LegStr, _
                       ByVal dp As EstDatiProgramma, _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      Dim perr As Integer = 0
      Dim spe As p_leggi3D.legSpe
      Dim accg As Double
      Dim coe As Double
      Dim cat As NorNTC14gen08.CategoriaSottosuolo
      Dim nca As Integer
      Dim casi() As Integer
      Dim cas As p_leggi3D.LegCas
      Dim ang, ad1, ad2, os0, os1 As Double
      Dim ing As G2dQuadrilatero
      Dim pgus As G2dPunto
      Dim pcg3 As G3dPunto
      Dim vgus As G2dVettore
      Dim indnodi() As Integer
      Dim vin As p_leggi3D.LegVin
      Dim sisma_kh, statica_sd As Double

      'Leggo gli indici dei gusci
      If indgus.Count <= 0 Then
        eer.Errore("L'insieme di gusci è vuoto.")
        GoTo errore
      End If

      'LEGGO SPE 
      spe = New p_leggi3D.legSpe
      spe.legspe(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file spessori di PrineraWin.")
        GoTo errore
      End If

      ad1 = 0
      ad2 = 0
      os0 = 0.0#
      os1 = 0.0#
      ing = Nothing
      ' By position, ad2 and ad1 receive minimum and maximum thickness and os1 and os0 minimum and
      ' maximum elevation, as spmi, spma, zgmi and zgma do in ImportaDaPrineraGusciGeometria; only
      ' os0 and os1 are used below.
      If Not EstPLeggi3D.Dol3dIngombroGusci(indgus, lst, spe, ad2, ad1, os1, os0, ing, eer) Then GoTo errore

      'Calcolo il baricentro e l'angolo di rotazione del guscio
      pgus = ing.Baricentro()
      ' Both the shell pressure resultant and the reaction resultant are reduced to this point:
      ' the quadrilateral centroid at the mean of os1 and os0.
      pcg3 = New G3dPunto(pgus.x, pgus.y, 0.5 * (os0 + os1)) 'Punto nel centro geometrico del macroguscio a quota media

      'Cerco l'angolo di rotazione di tutta la fondazione
      vgus = New G2dVettore(ing.Vertice(0), ing.Vertice(1))
      ' Components are rounded to four decimals before the angle, so differences below 0.0001 do
      ' not change it.
      vgus.u = Math.Round(vgus.u, 4)
      vgus.v = Math.Round(vgus.v, 4)
      ang = vgus.Angolo()

      'Cerco gli indici dei nodi 
      indnodi = EstPLeggi3D.Dol3dListaNodiDaGusci(indgus, lst)
      ' At least three nodes are required.
      If indnodi.Length < 3 Then
        eer.Errore("I gusci non sono collegati a dei nodi.")
        GoTo errore
      End If

      'LEGGO VIN 
      vin = New p_leggi3D.LegVin
      vin.LegVin(dp.DirLavoro, perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file vincoli di PrineraWin.")
        GoTo errore
      End If

      'Leggo ed inserisco i dati delle sollecitazioni
      sisma_kh = 0
      statica_sd = 0
      Dim st As Double = lst.m3d_s8_ST, csst As Double = lst.m3d_s8_SSori
      accg = MideVan.UMis.ConvertiAccelerazione(lst.m3d_s8_ag_progetto, MideVan.UMis.UnitaAccelerazione.mOverSec2, MideVan.UMis.UnitaAccelerazione.g)
      cat = MideVan.NorNTC14gen08.CategoriaSottosuolo.A
      If csst <> 1 Then cat = MideVan.NorNTC14gen08.CategoriaSottosuolo.C
      coe = MideVan.NorNTC14gen08.CoefBetaEsseCap7p11pI(accg, cat)
      accg *= csst * st
      sisma_kh = MideVan.UMis.ConvertiAccelerazione(accg, MideVan.UMis.UnitaAccelerazione.g, MideVan.UMis.UnitaAccelerazione.mOverSec2)
      sisma_kh = Math.Max(coe * sisma_kh, 0)
      statica_sd = Math.Max(lst.m3d_s8_statica_Sd, 0)

      'Caso di carico e combinazione
      m_mod.Dati.CasNumero = 0
      cas = New p_leggi3D.LegCas
      cas.legcas(dp.DirLavoro, "", perr)
      If perr = 0 Then
        eer.Errore("Impossibile leggere il file casi di PrineraWin.")
        GoTo errore
      End If

      'Cerco i casi di carico adatti
      nca = 0
      casi = Nothing
      Select Case cas.approccio_cas
        Case 1, 2
          nca = cas.approccio_cas
        Case Else
          nca = 2
          casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", cas)
          If casi IsNot Nothing AndAlso casi.Length > 0 Then nca = 1
      End Select
      casi = EstPLeggi3D.Dol3dListaCasiDaTipo(New String() {"slu", "slu_fon"}, cas)
      If casi Is Nothing OrElse casi.Length <= 0 Then
        eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU o SLU FON).")
        GoTo errore
      End If

      'Inserisco i dati delle sollecitazioni
      Dim spos As New p_leggi3D.LegSpo, rea As New p_leggi3D.LegRea
      Dim nom, inf As String, vet_rea, vet_spo As MideVan.SdcSestettoSol
      For i As Integer = 0 To casi.Length - 1
        spos.LegSpo(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
        If perr = 0 Then
          eer.Errore(String.Format("Impossibile leggere il file spostamenti di PrineraWin (caso {0}).", cas.nomcas_cas(casi(i))))
          GoTo errore
        End If
        rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
        If perr = 0 Then
          eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
          GoTo errore
        End If
        ' Both files must report the same number of sestetti, because j runs over both.
        If spos.nroses <> rea.nroses Then
          eer.Errore("Incongruenza nel numero di sestetti tra spostamenti nodali e reazioni vincolari.")
          GoTo errore
        End If
        m_mod.Dati.CasAggiungi()
        If EstPLeggi3D.Dol3dCasoSismico(casi(i), cas) Then
          If nca = 1 Then
            m_mod.Dati.CasImpostaNTC08Approccio1Comb1(m_mod.Dati.CasNumero - 1, True, False)
          Else
            m_mod.Dati.CasImpostaNTC08Approccio2(m_mod.Dati.CasNumero - 1, True, False)
          End If
        Else
          If nca = 1 Then
            m_mod.Dati.CasImpostaNTC08Approccio1Comb1(m_mod.Dati.CasNumero - 1, False, False)
          Else
            m_mod.Dati.CasImpostaNTC08Approccio2(m_mod.Dati.CasNumero - 1, False, False)
          End If
        End If
        nom = cas.descas_cas(casi(i)).Trim
        inf = cas.infagg_cas(casi(i)).Trim
        If nom.Length > 0 Then
          If nca = 1 Then
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU Appr.1 Comb.1)"
          Else
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU Appr.2)"
          End If
        End If
        ' Only the subbase weight is added, as for beam runs.
        m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = False
        m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
        If EstPLeggi3D.Dol3dCasoSismicoDin(casi(i), cas) Then
          If inf.ToLower.Contains("(sismaxp)") Then
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
          ElseIf inf.ToLower.Contains("(sismayp)") Then
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
          End If
        ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(casi(i), cas) Then
          'Inserisco la spinta sismica
          If inf.ToLower.Contains("(sismaxp)") Then
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
          ElseIf inf.ToLower.Contains("(sismayp)") Then
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
          End If
        Else
          m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
          m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
        End If

        'LEGGO REA 
        m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
        ' CasSolNumero was reset and CasSolAggiungi runs once per sestetto, so index j addresses
        ' the entry just added.
        For j As Integer = 0 To spos.nroses - 1

          'Spostamenti nodali
          vet_spo = EstPLeggi3D.Dol3dPressioneGusci(indgus, casi(i), j, lst, spe, spos, pcg3, eer)
          If vet_spo Is Nothing Then
            eer.Errore("Impossibile calcolare la risultante delle pressioni dei gusci.")
            GoTo errore
          End If
          ' Rotated by ang, the angle of edge 0–1, the same edge that gave side X.
          vet_spo.RuotaK(ang)

          m_mod.Dati.CasSolAggiungi(m_mod.Dati.CasNumero - 1)
          m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = _
              String.Format("Caso {0}-{1}", cas.nomcas_cas(casi(i)), j + 1)
          ' Pressure sets NorZ and the moments, sign reversed and rounded; horizontal forces start
          ' at 0.
          m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.NorZ, 2)
          m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = 0
          m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = 0
          m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.MomX, 2)
          m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.MomY, 2)

          'Reazioni vincolari
          vet_rea = EstPLeggi3D.Dol3dReazioneNodi(indnodi, lst, vin, j, rea, pcg3)
          vet_rea.RuotaK(ang)

          ' Reactions are subtracted after rounding each term. Example: pressure NorZ 1000 and
          ' reaction NorZ 200 give −1000 − 200 = −1200. Horizontal forces come from the reactions
          ' only.
          m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.NorZ, 2)
          m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_rea.NorX, 2)
          m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_rea.NorY, 2)
          m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.MomX, 2)
          m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.MomY, 2)

        Next j

        'Inserisco i casi secondo la combinazione di carico 2
        If nca = 1 AndAlso EstPLeggi3D.Dol3dCasoSismico(casi(i), cas) Then

          ' Same duplication rule as in the node import.
          m_mod.Dati.CasDuplica(m_mod.Dati.CasNumero - 1)
          m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, True, False)
          If nom.Length > 0 Then m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU Appr.1 Comb.2)"
          m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = False
          m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
          If EstPLeggi3D.Dol3dCasoSismicoDin(casi(i), cas) Then
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            End If
          ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(casi(i), cas) Then
            'Inserisco la spinta sismica 
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            End If
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
          End If

        End If

      Next i

      'Cerco i casi per la combinazione di carico 2
      If nca = 1 Then
        ' Required under approach 1, as in the node import.
        casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_geo", cas)
        If casi Is Nothing OrElse casi.Length <= 0 Then
          eer.Errore("Non sono stati trovati casi di carico adatti (combinazione SLU GEO).")
          GoTo errore
        End If

        For i As Integer = 0 To casi.Length - 1
          spos.LegSpo(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
          If perr = 0 Then
            eer.Errore(String.Format("Impossibile leggere il file spostamenti di PrineraWin (caso {0}).", cas.nomcas_cas(casi(i))))
            GoTo errore
          End If
          rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
          If perr = 0 Then
            eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
            GoTo errore
          End If
          If spos.nroses <> rea.nroses Then
            eer.Errore("Incongruenza nel numero di sestetti tra spostamenti nodali e reazioni vincolari.")
            GoTo errore
          End If
          m_mod.Dati.CasAggiungi()
          If EstPLeggi3D.Dol3dCasoSismico(casi(i), cas) Then
            m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, True, False)
          Else
            m_mod.Dati.CasImpostaNTC08Approccio1Comb2(m_mod.Dati.CasNumero - 1, False, False)
          End If
          nom = cas.descas_cas(casi(i)).Trim
          inf = cas.infagg_cas(casi(i)).Trim
          If nom.Length > 0 Then m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU Appr.1 Comb.2)"
          m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = False
          m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
          If EstPLeggi3D.Dol3dCasoSismicoDin(casi(i), cas) Then
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            End If
          ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(casi(i), cas) Then
            'Inserisco la spinta sismica
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            End If
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
          End If

          'LEGGO REA 
          m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
          For j As Integer = 0 To spos.nroses - 1

            'Spostamenti nodali
            vet_spo = EstPLeggi3D.Dol3dPressioneGusci(indgus, casi(i), j, lst, spe, spos, pcg3, eer)
            If vet_spo Is Nothing Then
              eer.Errore("Impossibile calcolare la risultante delle pressioni dei gusci.")
              GoTo errore
            End If
            vet_spo.RuotaK(ang)

            m_mod.Dati.CasSolAggiungi(m_mod.Dati.CasNumero - 1)
            m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = _
                String.Format("Caso {0}-{1}", cas.nomcas_cas(casi(i)), j + 1)
            m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.NorZ, 2)
            m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = 0
            m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = 0
            m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.MomX, 2)
            m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.MomY, 2)

            'Reazioni vincolari
            vet_rea = EstPLeggi3D.Dol3dReazioneNodi(indnodi, lst, vin, j, rea, pcg3)
            vet_rea.RuotaK(ang)

            m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.NorZ, 2)
            m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_rea.NorX, 2)
            m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_rea.NorY, 2)
            m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.MomX, 2)
            m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.MomY, 2)

          Next j

        Next i
      End If

      'Cerco le sollecitazioni EQU
      If opzd.ImportaSollEqu Then
        ' Equilibrium cases are optional; an empty list adds nothing.
        casi = EstPLeggi3D.Dol3dListaCasiDaTipo("slu_equ", cas)

        For i As Integer = 0 To casi.Length - 1
          spos.LegSpo(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
          If perr = 0 Then
            eer.Errore(String.Format("Impossibile leggere il file spostamenti di PrineraWin (caso {0}).", cas.nomcas_cas(casi(i))))
            GoTo errore
          End If
          rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(casi(i)), perr)
          If perr = 0 Then
            eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
            GoTo errore
          End If
          If spos.nroses <> rea.nroses Then
            eer.Errore("Incongruenza nel numero di sestetti tra spostamenti nodali e reazioni vincolari.")
            GoTo errore
          End If
          m_mod.Dati.CasAggiungi()
          If EstPLeggi3D.Dol3dCasoSismico(casi(i), cas) Then
            m_mod.Dati.CasImpostaNTC08Equilibrio(m_mod.Dati.CasNumero - 1, True)
          Else
            m_mod.Dati.CasImpostaNTC08Equilibrio(m_mod.Dati.CasNumero - 1, False)
          End If
          nom = cas.descas_cas(casi(i)).Trim
          inf = cas.infagg_cas(casi(i)).Trim
          If nom.Length > 0 Then
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = nom & " (SLU EQU)"
          Else
            m_mod.Dati.CasNome(m_mod.Dati.CasNumero - 1) = "Equilibrio (SLU EQU)"
          End If
          m_mod.Dati.CasAggiungiPesoProprioFondazione(m_mod.Dati.CasNumero - 1) = False
          m_mod.Dati.CasAggiungiPesoProprioSottofondo(m_mod.Dati.CasNumero - 1) = True
          If EstPLeggi3D.Dol3dCasoSismicoDin(casi(i), cas) Then
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh * 0.3
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = sisma_kh
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = sisma_kh
            End If
          ElseIf EstPLeggi3D.Dol3dCasoSismicoSta(casi(i), cas) Then
            'Inserisco la spinta sismica 
            If inf.ToLower.Contains("(sismaxp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
            ElseIf inf.ToLower.Contains("(sismayp)") Then
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            Else
              m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = statica_sd
              m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = statica_sd
            End If
          Else
            m_mod.Dati.CasSismaKhX(m_mod.Dati.CasNumero - 1) = 0
            m_mod.Dati.CasSismaKhY(m_mod.Dati.CasNumero - 1) = 0
          End If

          'LEGGO REA 
          m_mod.Dati.CasSolNumero(m_mod.Dati.CasNumero - 1) = 0
          For j As Integer = 0 To spos.nroses - 1

            'Spostamenti nodali
            vet_spo = EstPLeggi3D.Dol3dPressioneGusci(indgus, casi(i), j, lst, spe, spos, pcg3, eer)
            If vet_spo Is Nothing Then
              eer.Errore("Impossibile calcolare la risultante delle pressioni dei gusci.")
              GoTo errore
            End If
            vet_spo.RuotaK(ang)

            m_mod.Dati.CasSolAggiungi(m_mod.Dati.CasNumero - 1)
            m_mod.Dati.CasSolNome(m_mod.Dati.CasNumero - 1, j) = _
                String.Format("Caso {0}-{1}", cas.nomcas_cas(casi(i)), j + 1)
            m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.NorZ, 2)
            m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = 0
            m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = 0
            m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.MomX, 2)
            m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_spo.MomY, 2)

            'Reazioni vincolari
            vet_rea = EstPLeggi3D.Dol3dReazioneNodi(indnodi, lst, vin, j, rea, pcg3)
            vet_rea.RuotaK(ang)

            m_mod.Dati.CasSolNorZ(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.NorZ, 2)
            m_mod.Dati.CasSolNorX(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_rea.NorX, 2)
            m_mod.Dati.CasSolNorY(m_mod.Dati.CasNumero - 1, j) = -Math.Round(vet_rea.NorY, 2)
            m_mod.Dati.CasSolMomX(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.MomX, 2)
            m_mod.Dati.CasSolMomY(m_mod.Dati.CasNumero - 1, j) -= Math.Round(vet_rea.MomY, 2)

          Next j

        Next i
      End If

      Return True

errore:
      Return False

    End Function

    ''' <summary>
    ''' For every case picks its checks: names containing "(SLU EQU)" get ProponiVerificheEqu;
    ''' others follow MetodoAnalisiGeo, with 1 GeoDrenato, 2 GeoNonDrenato, 3 GeoDrenatoNonDrenato,
    ''' and any other value letting ProponiVerificheGeo propose.
    ''' </summary>
    Private Function AssegnaDaPrineraVerificheCasi( _
                       ByVal opzd As OpzioniPrinera, _
                       ByVal eer As IErrAscoltatore) _
                       As Boolean

      For i As Integer = 0 To m_mod.Dati.CasNumero - 1
        Dim verok As Boolean = True
        ' String.Contains is case-sensitive, so the tag must appear exactly as the import methods
        ' write it.
        If m_mod.Dati.CasNome(i).Contains("(SLU EQU)") Then
          verok = m_mod.ProponiVerificheEqu(i)
        Else
          'Inserisco  le verifiche da compiere
          Select Case opzd.MetodoAnalisiGeo
            ' The fixed choices always count as success; only proposals can fail.
            Case 1
              m_mod.AssegnaVerificheGeo(i, Geo.Comportamento.GeoDrenato)
              verok = True
            Case 2
              m_mod.AssegnaVerificheGeo(i, Geo.Comportamento.GeoNonDrenato)
              verok = True
            Case 3
              m_mod.AssegnaVerificheGeo(i, Geo.Comportamento.GeoDrenatoNonDrenato)
              verok = True
            Case Else
              verok = m_mod.ProponiVerificheGeo(i)
          End Select
        End If
        ' Stops at the first failing case; earlier cases keep the checks already assigned.
        If Not verok Then
          eer.Errore("Impossibile assegnare le verifiche da eseguire, controllare la stratigrafia e la quota della fondazione.")
          Return False
        End If
      Next i
      Return True

    End Function

#End Region

#Region "Interfaccia ICloneable"
    ''' <summary>
    ''' Routes ICloneable.Clone to the typed Clone below.
    ''' </summary>
    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
      Return Me.Clone
    End Function
    ''' <summary>
    ''' Copy built by the copy constructor, which clones both fields.
    ''' </summary>
    Public Shadows Function Clone() As DBIperFond
      Return New DBIperFond(Me)
    End Function
#End Region

#Region "Overrides Object"
    ''' <summary>
    ''' Equal when obj is a DBIperFond whose model and data match through Object.Equals, which
    ''' treats two Nothing values as equal and otherwise calls the left field's Equals.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing Then Return False
      If Not TypeOf (obj) Is DBIperFond Then Return False
      Dim d As DBIperFond = CType(obj, DBIperFond)
      If Not Object.Equals(m_mod, d.m_mod) Then Return False
      If Not Object.Equals(m_du, d.m_du) Then Return False
      Return True
    End Function
    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Shared Operator =(ByVal a As DBIperFond, ByVal b As DBIperFond) As Boolean
      If a Is Nothing Then Return b Is Nothing
      Return a.Equals(b)
    End Operator
    ''' <summary>
    ''' Defined through =, so Nothing operands behave the same way.
    ''' </summary>
    Public Shared Operator <>(ByVal a As DBIperFond, ByVal b As DBIperFond) As Boolean
      Return Not (a = b)
    End Operator
#End Region

#Region "Classe interna"
    ''' <summary>
    ''' Options read by the import methods; defaults come from the field initializers.
    ''' </summary>
    <Serializable()> _
    Public NotInheritable Class OpzioniPrinera

      ''' <summary>
      ''' Subbase height and protrusion, copied into the model by every geometry import; 10 each by
      ''' default.
      ''' </summary>
      Private m_mag_h As Double = 10.0
      Private m_mag_f As Double = 10.0

      ''' <summary>
      ''' Default 0 leaves the choice of checks to ProponiVerificheGeo.
      ''' </summary>
      Private m_met_ang As Integer = 0

      ''' <summary>
      ''' Elevation options 1, 2, 3 or any other value; defaults are 0 for nodes, 1 for beam runs
      ''' and 0 for shells.
      ''' </summary>
      Private m_nod_qz As Integer = 0
      Private m_tra_qz As Integer = 1
      Private m_gus_qz As Integer = 0

      ''' <summary>
      ''' Deltas used only by option 3 of the elevation settings.
      ''' </summary>
      Private m_nod_sqz As Double = 0.0
      Private m_tra_sqz As Double = 0.0
      Private m_gus_sqz As Double = 0.0

      ''' <summary>
      ''' True ties the load point to the elevation option; False uses the separate
      ''' SollecitazioniQuotaZ settings.
      ''' </summary>
      Private m_sz_da_qz As Boolean = True

      ''' <summary>
      ''' Default 2 puts a node's load point at the centre; beam runs and shells default to a full
      ''' height below.
      ''' </summary>
      Private m_nod_ssz As Integer = 2
      Private m_tra_ssz As Integer = 0
      Private m_gus_ssz As Integer = 0

      ''' <summary>
      ''' Deltas used only by option 3 of the load-point settings, added with their own sign.
      ''' </summary>
      Private m_nod_ssdz As Double = 0.0
      Private m_tra_ssdz As Double = 0.0
      Private m_gus_ssdz As Double = 0.0

      ''' <summary>
      ''' Equilibrium cases are not imported unless this is set.
      ''' </summary>
      Private m_imp_equ As Boolean = False

      Public Sub New()
      End Sub
      Public Property SottofondoAltezza() As Double
        Get
          Return m_mag_h
        End Get
        Set(ByVal v As Double)
          m_mag_h = v
        End Set
      End Property
      Public Property SottofondoFuoriuscita() As Double
        Get
          Return m_mag_f
        End Get
        Set(ByVal v As Double)
          m_mag_f = v
        End Set
      End Property

      Public Property MetodoAnalisiGeo() As Integer
        Get
          Return m_met_ang
        End Get
        Set(ByVal v As Integer)
          m_met_ang = v
        End Set
      End Property

      Public Property NodoQuotaZ() As Integer
        Get
          Return m_nod_qz
        End Get
        Set(ByVal v As Integer)
          m_nod_qz = v
        End Set
      End Property
      Public Property TravataQuotaZ() As Integer
        Get
          Return m_tra_qz
        End Get
        Set(ByVal v As Integer)
          m_tra_qz = v
        End Set
      End Property
      ''' <summary>
      ''' Also governs plain sets of shells, which share the macro-shell geometry routine.
      ''' </summary>
      Public Property MacroguscioQuotaZ() As Integer
        Get
          Return m_gus_qz
        End Get
        Set(ByVal v As Integer)
          m_gus_qz = v
        End Set
      End Property

      Public Property NodoDeltaZ() As Double
        Get
          Return m_nod_sqz
        End Get
        Set(ByVal v As Double)
          m_nod_sqz = v
        End Set
      End Property
      Public Property TravataDeltaZ() As Double
        Get
          Return m_tra_sqz
        End Get
        Set(ByVal v As Double)
          m_tra_sqz = v
        End Set
      End Property
      ''' <summary>
      ''' Also applies to plain sets of shells.
      ''' </summary>
      Public Property MacroguscioDeltaZ() As Double
        Get
          Return m_gus_sqz
        End Get
        Set(ByVal v As Double)
          m_gus_sqz = v
        End Set
      End Property

      Public Property QuotaSollecitazioniDaQuotaElemento() As Boolean
        Get
          Return m_sz_da_qz
        End Get
        Set(ByVal value As Boolean)
          m_sz_da_qz = value
        End Set
      End Property

      Public Property NodoSollecitazioniQuotaZ() As Integer
        Get
          Return m_nod_ssz
        End Get
        Set(ByVal v As Integer)
          m_nod_ssz = v
        End Set
      End Property
      Public Property TravataSollecitazioniQuotaZ() As Integer
        Get
          Return m_tra_ssz
        End Get
        Set(ByVal v As Integer)
          m_tra_ssz = v
        End Set
      End Property
      ''' <summary>
      ''' Also applies to plain sets of shells.
      ''' </summary>
      Public Property MacroguscioSollecitazioniQuotaZ() As Integer
        Get
          Return m_gus_ssz
        End Get
        Set(ByVal v As Integer)
          m_gus_ssz = v
        End Set
      End Property

      Public Property NodoSollecitazioniDeltaZ() As Double
        Get
          Return m_nod_ssdz
        End Get
        Set(ByVal v As Double)
          m_nod_ssdz = v
        End Set
      End Property
      Public Property TravataSollecitazioniDeltaZ() As Double
        Get
          Return m_tra_ssdz
        End Get
        Set(ByVal v As Double)
          m_tra_ssdz = v
        End Set
      End Property
      Public Property MacroguscioSollecitazioniDeltaZ() As Double
        Get
          Return m_gus_ssdz
        End Get
        Set(ByVal v As Double)
          m_gus_ssdz = v
        End Set
      End Property

      Public Property ImportaSollEqu() As Boolean
        Get
          Return m_imp_equ
        End Get
        Set(ByVal value As Boolean)
          m_imp_equ = value
        End Set
      End Property

    End Class
#End Region

  End Class
End Namespace
