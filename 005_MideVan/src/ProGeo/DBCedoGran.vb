' Wraps a ModCedoGran model together with its DatiCedoGran origin record, and fills the model from
' structural data read through the p_leggi3D readers (struttur.str, constraints, sections,
' orientations, thicknesses, load cases, reactions and displacements in dp.DirLavoro). Each full
' import runs four steps in order: geometry, loads, soil tests and stratigraphy, then verification
' and method settings. ControllaOgniDatoInserito is switched off for the whole run and switched
' back on at every exit. The origin kind and ID stored in m_du let ImportaDaPrineraSollecitazioni
' later redo only the load and verification steps. SalvaFile, SalvaTutto and ApriFile move the
' pair to and from XML, and SalvaTutto also writes RTF and TXT reports.
Imports MideVan.AppSalvaFile, MideVan.Model
Imports p_leggi3D

Namespace Global.MideVan.ProGeo
''' <summary>
''' Holds one model (m_mod) and its origin data (m_du). Every import and file method reads and
''' writes these two fields, and Clone, Equals and the operators copy or compare exactly this pair.
''' </summary>
<Serializable()> _
Public NotInheritable Class DBCedoGran
    Implements ICloneable

    ''' <summary>
    ''' Document name passed to both ModelSalvaXML and ModelApriXML, so saving and opening must keep
    ''' using the same value.
    ''' </summary>
    Private Const s_nome As String = "IS_CedoGran"
#Region "Opzioni"

    ''' <summary>
    ''' Import options chosen by the caller: which combination types to read, which calculation
    ''' methods to enable, and how the foundation level is placed for nodes, beams and shells.
    ''' </summary>
    <Serializable()> _
    Public NotInheritable Class OpzioniPrinera

        ''' <summary>
        ''' Read by AssegnaDaPrineraVerificheCasi. ProvaSPT enables Burland only, ProvaCPT enables
        ''' Schmertmann only, and ProveSPTeCPT (or any other value) enables both and disables
        ''' ProvaDiretta.
        ''' </summary>
        Public Enum MetodoCalcoloCedimenti
            ProveSPTeCPT
            ProvaSPT
            ProvaCPT
        End Enum

        ''' <summary>
        ''' By default only quasi-permanent cases are read. If all three flags are off, the load
        ''' steps find no case and the import fails with an error.
        ''' </summary>
        Private m_imp_rara As Boolean = False
        Private m_imp_freq As Boolean = False
        Private m_imp_qper As Boolean = True
        Private m_imp_mcal As MetodoCalcoloCedimenti = MetodoCalcoloCedimenti.ProveSPTeCPT

        ''' <summary>
        ''' Level codes for FonZ0, read in the geometry steps: 1 subtracts half the height, 2
        ''' subtracts the full height, 3 subtracts the full height and then adds the matching delta,
        ''' and 0 or any other value uses the level as read. Beams start at code 1, nodes and shells
        ''' at 0.
        ''' </summary>
        Private m_nod_qz As Integer = 0
        Private m_tra_qz As Integer = 1
        Private m_gus_qz As Integer = 0

        ''' <summary>
        ''' Offsets added to the level only when the matching code above is 3; every other code
        ''' ignores them.
        ''' </summary>
        Private m_nod_sqz As Double = 0
        Private m_tra_sqz As Double = 0
        Private m_gus_sqz As Double = 0

        Public Property ImportaSollRara() As Boolean
            Get
                Return m_imp_rara
            End Get
            Set(ByVal value As Boolean)
                m_imp_rara = value
            End Set
        End Property
        Public Property ImportaSollFreq() As Boolean
            Get
                Return m_imp_freq
            End Get
            Set(ByVal value As Boolean)
                m_imp_freq = value
            End Set
        End Property
        Public Property ImportaSollQPerm() As Boolean
            Get
                Return m_imp_qper
            End Get
            Set(ByVal value As Boolean)
                m_imp_qper = value
            End Set
        End Property

        Public Property MetodoCalcolo() As MetodoCalcoloCedimenti
            Get
                Return m_imp_mcal
            End Get
            Set(ByVal value As MetodoCalcoloCedimenti)
                m_imp_mcal = value
            End Set
        End Property

        Public Property NodoQuotaZ() As Integer
            Get
                Return m_nod_qz
            End Get
            Set(ByVal value As Integer)
                m_nod_qz = value
            End Set
        End Property
        Public Property TravataQuotaZ() As Integer
            Get
                Return m_tra_qz
            End Get
            Set(ByVal value As Integer)
                m_tra_qz = value
            End Set
        End Property
        Public Property MacroguscioQuotaZ() As Integer
            Get
                Return m_gus_qz
            End Get
            Set(ByVal value As Integer)
                m_gus_qz = value
            End Set
        End Property

        Public Property NodoDeltaZ() As Double
            Get
                Return m_nod_sqz
            End Get
            Set(ByVal value As Double)
                m_nod_sqz = value
            End Set
        End Property
        Public Property TravataDeltaZ() As Double
            Get
                Return m_tra_sqz
            End Get
            Set(ByVal value As Double)
                m_tra_sqz = value
            End Set
        End Property
        Public Property MacroguscioDeltaZ() As Double
            Get
                Return m_gus_sqz
            End Get
            Set(ByVal value As Double)
                m_gus_sqz = value
            End Set
        End Property

    End Class

#End Region

#Region "Campi dati e costruttori"

    ''' <summary>
    ''' The model and origin data this object wraps. The constructors that take arguments store the
    ''' given instances as they are, so the caller and this object then share them.
    ''' </summary>
    Private m_mod As ModCedoGran
    Private m_du As DatiCedoGran

    Public Sub New()
        m_mod = New ModCedoGran()
        m_du = New DatiCedoGran()
    End Sub

    ''' <summary>
    ''' Pairs the given model with a fresh DatiCedoGran, so the origin starts from that class's
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal m As ModCedoGran)
        Me.New(m, New DatiCedoGran())
    End Sub

    Public Sub New(ByVal m As ModCedoGran, ByVal du As DatiCedoGran)
        m_mod = m
        m_du = du
    End Sub

    ''' <summary>
    ''' Copy constructor behind Clone. The model is cloned through a Clone that returns Object,
    ''' hence the DirectCast; the data's Clone is used directly as typed.
    ''' </summary>
    Public Sub New(ByVal db As DBCedoGran)
        m_mod = DirectCast(db.m_mod.Clone(), ModCedoGran)
        m_du = db.m_du.Clone()
    End Sub

    ''' <summary>
    ''' Returns the stored instance itself, so changes made through it reach this object.
    ''' </summary>
    Public Property Modello() As ModCedoGran
        Get
            Return m_mod
        End Get
        Set(ByVal value As ModCedoGran)
            m_mod = value
        End Set
    End Property

    Public Property Dati() As DatiCedoGran
        Get
            Return m_du
        End Get
        Set(ByVal value As DatiCedoGran)
            m_du = value
        End Set
    End Property

#End Region

#Region "File: salva, salva tutto, apri"

    ''' <summary>
    ''' Saves model and origin data to fn under s_nome with the program release. Unlike SalvaTutto,
    ''' it passes no InfoEsploraProgetto (Nothing).
    ''' </summary>
    Public Sub SalvaFile(ByVal fn As String, ByVal dp As EstDatiProgramma)
        AppMod.ModelSalvaXML(Me.m_mod, fn, s_nome, dp.Release, Nothing, m_du)
    End Sub

    ''' <summary>
    ''' Writes the full output set: computes the model, derives file names from the origin
    ''' description, then writes the RTF report, the XML project and a TXT report. sc is passed to
    ''' the second name call only.
    ''' </summary>
    Public Sub SalvaTutto(ByVal dp As EstDatiProgramma, ByVal sc As String, ByVal inif As String, ByVal estf As String)
        ' The model is computed before anything else so that the reports and the verified flag
        ' reflect current data. The return value is not checked here; TuttoVerificato calls
        ' Calcola again and does check it.
        m_mod.Calcola()
        ' Base name for all files: the prefix "ced_" followed by whatever OriDwDescFile returns
        ' for the current origin.
        Dim nomedat As String = "ced_" & m_du.OriDwDescFile()
        Dim dirl As String = String.Empty
        Dim diso As String = String.Empty
        Dim frel As String = String.Empty
        Dim frtx As String = String.Empty
        ' First name call, with the False flag and an empty string. comin below is filled from
        ' dirl, frel and frtx as they stand after this call.
        dp.NomiFileSalvaTutto(nomedat, inif, estf, "rtf", Nothing, False, String.Empty, dirl, diso, frel, frtx)
        Dim comin As New InfoEsploraProgetto
        comin.DirLavoro = dirl
        comin.NomeFileRelazione = frel
        comin.NomeFileDisegno = frtx
        ' TuttoVerificato returns Nothing when no method is active, and If maps that case to
        ' False, so comin.Verificato is True only when every check passed.
        comin.Verificato = If(TuttoVerificato(), False)
        ' Second name call, now with True and sc. The report, the XML and the TXT all use the
        ' names as they stand after this call, not the values already stored in comin.
        dp.NomiFileSalvaTutto(nomedat, inif, estf, "rtf", Nothing, True, sc, dirl, diso, frel, frtx)
        Dim indr As New Model.IndicazioniRelazione()
        ' The report follows the unit convention in dp.UnitaMisura.
        indr.UMConvenzioni = dp.UnitaMisura
        ' The same IndicazioniRelazione serves both reports; the TXT one is built by a second
        ' CreaRelazione call with an extra True argument.
        Dim cutr As RelRelazione = m_mod.CreaRelazione(indr)
        App.RelGeneraRtf(cutr, frel, False)
        ' The project XML goes to diso and carries comin, which SalvaFile does not provide.
        AppMod.ModelSalvaXML(Me.m_mod, diso, s_nome, dp.Release, comin, Me.m_du)
        ' Replaces the last three characters of the report name, e.g. "ced_x.rtf" becomes
        ' "ced_x.txt". frel must be at least three characters long, or Substring throws.
        Dim nfiletxt As String = frel.Substring(0, frel.Length - 3) & "txt"
        cutr = m_mod.CreaRelazione(indr, True)
        App.RelGeneraTxt(cutr, nfiletxt, False)
    End Sub

    ''' <summary>
    ''' Three-state result. It is Nothing when no calculation method is active, and False when
    ''' Calcola fails or when either the immediate or the long-term check fails. It is True only
    ''' when Calcola succeeds and both checks pass.
    ''' </summary>
    Public Function TuttoVerificato() As Boolean?
        ' Checked before Calcola, so with no active method the model is not computed here.
        If m_mod.Dati.NumeroMetodiAttivi() <= 0 Then Return Nothing
        If Not m_mod.Calcola() Then Return False
        Dim risp As Integer = 0
        ' risp becomes 1 only when both VerCedImmTutteSuperate and VerCedLunTerTutteSuperate
        ' return True; CBool then turns 0/1 into False/True.
        If Not m_mod.Risultati.VerCedImmTutteSuperate() OrElse Not m_mod.Risultati.VerCedLunTerTutteSuperate() Then risp = 0 Else risp = 1
        Return CBool(risp)
    End Function

    ''' <summary>
    ''' Loads model and origin data from fn. dp may be Nothing, in which case an empty release
    ''' string is passed.
    ''' </summary>
    Public Sub ApriFile(ByVal fn As String, ByVal dp As EstDatiProgramma)
        Dim relStr As String = String.Empty
        If dp IsNot Nothing Then relStr = dp.Release
        ' On a failed read only the origin data is reset to defaults; m_mod stays in whatever
        ' state ModelApriXML left it.
        If Not AppMod.ModelApriXML(Me.m_mod, fn, s_nome, relStr, m_du) Then
            m_du = New DatiCedoGran()
        End If
    End Sub

#End Region

#Region "Prinera: importa prinera"

    ''' <summary>
    ''' Full import for a single node. It records the node as origin, reads geometry and loads, and
    ''' fills soil tests and stratigraphy from the program's local default controls or from built-in
    ''' values. It then sets up verifications. On failure it returns False after telling the error
    ''' listener, and the data may be left half-filled.
    ''' </summary>
    Public Function ImportaDaPrineraNodo(ByVal nnod As Integer, ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                        ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        ' The origin is recorded before any step can fail, so a failed import still leaves Origine
        ' and the node name set for a later ImportaDaPrineraSollecitazioni.
        m_du.Origine = DatiCedoGran.OrigineDati.NodoPrinera
        m_du.OriDWNodoNome = nnod
        ' Per-value checking is off while values are written in bulk. Every return path below
        ' turns it back on, and any new exit must do the same.
        m_mod.Dati.ControllaOgniDatoInserito = False
        ' Geometry comes first because the default tests and layer below are placed from the FonZ0
        ' and FonRetBase it writes.
        If Not ImportaDaPrineraNodoGeometria(nnod, dp, opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        ' Loads must be in place before AssegnaDaPrineraVerificheCasi, which reads their durations.
        If Not ImportaDaPrineraNodoSollecitazioni(nnod, dp, opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        ' Each control is requested only when its flag is set. A flag left off, or a method
        ' returning Nothing, leads to the built-in defaults in the matching Else branch.
        Dim ctlspt As CtlProvaSpt = Nothing
        If imps Then ctlspt = dp.CtlProvaSptPredefinitaLocale()
        Dim ctlcpt As CtlProvaCpt = Nothing
        If impc Then ctlcpt = dp.CtlProvaCptPredefinitaLocale()
        Dim ctlstr As CtlStratigrafia = Nothing
        If imst Then ctlstr = dp.CtlStratigrafiaPredefinitaLocale()
        If ctlspt IsNot Nothing Then
            m_mod.Dati.SptCopiaDatiCtl(ctlspt)
        Else
            ' Two SPT points: N 10 at the foundation level and N 20 two base widths lower. For
            ' example, FonZ0 = -1 and FonRetBase = 1.5 place them at -1 and -4.
            m_mod.Dati.SptNum = 2
            m_mod.Dati.SptZ(0) = m_mod.Dati.FonZ0
            m_mod.Dati.SptN(0) = 10
            m_mod.Dati.SptZ(1) = m_mod.Dati.FonZ0 - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.SptN(1) = 20
        End If
        If ctlcpt IsNot Nothing Then
            m_mod.Dati.CptCopiaDatiCtl(ctlcpt)
        Else
            ' Same two depths as the SPT default, with Qc 10 and 20.
            m_mod.Dati.CptNum = 2
            m_mod.Dati.CptZ(0) = m_mod.Dati.FonZ0
            m_mod.Dati.CptQc(0) = 10
            m_mod.Dati.CptZ(1) = m_mod.Dati.FonZ0 - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.CptQc(1) = 20
        End If
        If ctlstr IsNot Nothing Then
            m_mod.Dati.StrCopiaDatiCtl(ctlstr)
        Else
            ' One layer from FonZ0 down two base widths, with OCR 1.0 and StrGd and StrGt entered
            ' divided by 1000.
            m_mod.Dati.StrNumero = 1
            m_mod.Dati.StrZ0(0) = m_mod.Dati.FonZ0
            m_mod.Dati.StrZ1(0) = m_mod.Dati.StrZ0(0) - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.StrOCR(0) = 1.0
            m_mod.Dati.StrGd(0) = 1.85 / 1000
            m_mod.Dati.StrGt(0) = 2.15 / 1000
            ' One water table entry, inactive, from the top to the bottom of the single layer.
            m_mod.Dati.FalNumero = 1
            m_mod.Dati.FalAttiva(0) = False
            m_mod.Dati.FalZ0(0) = m_mod.Dati.StrZ0(0)
            m_mod.Dati.FalZ1(0) = m_mod.Dati.StrZ1(0)
            ' Default limits for the immediate and the long-term check. They are set only in this
            ' no-stratigraphy branch, so an imported stratigraphy leaves the current limits
            ' unchanged.
            m_mod.Dati.CedimentoImmMax = 4.0
            m_mod.Dati.CedimentoLunTerMax = 7.0
        End If
        ' Runs after the loads, since the verification types depend on each load's duration.
        If Not AssegnaDaPrineraVerificheCasi(opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        m_mod.Dati.ControllaOgniDatoInserito = True
        Return True
    End Function

    ''' <summary>
    ''' Full import for a beam identified by idtr. It follows the same order and defaults as
    ''' ImportaDaPrineraNodo, with beam geometry and beam pressures in place of node data.
    ''' </summary>
    Public Function ImportaDaPrineraTravata(ByVal idtr As Integer, ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                           ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        ' Same sequence as ImportaDaPrineraNodo. The description is cleared here and filled in by
        ' the geometry step.
        m_du.Origine = DatiCedoGran.OrigineDati.TravataPrinera
        m_du.OriDWTravataId = idtr
        m_du.OriDWTravataDesc = String.Empty
        m_mod.Dati.ControllaOgniDatoInserito = False
        ' If the beam or its members cannot be found, OriDWTravataDesc stays empty as set above,
        ' because the geometry step writes the description only after both lookups succeed.
        If Not ImportaDaPrineraTravataGeometria(idtr, dp, opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        If Not ImportaDaPrineraTravataSollecitazioni(idtr, dp, opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        Dim ctlspt As CtlProvaSpt = Nothing
        If imps Then ctlspt = dp.CtlProvaSptPredefinitaLocale()
        Dim ctlcpt As CtlProvaCpt = Nothing
        If impc Then ctlcpt = dp.CtlProvaCptPredefinitaLocale()
        Dim ctlstr As CtlStratigrafia = Nothing
        If imst Then ctlstr = dp.CtlStratigrafiaPredefinitaLocale()
        If ctlspt IsNot Nothing Then
            m_mod.Dati.SptCopiaDatiCtl(ctlspt)
        Else
            m_mod.Dati.SptNum = 2
            m_mod.Dati.SptZ(0) = m_mod.Dati.FonZ0
            m_mod.Dati.SptN(0) = 10
            m_mod.Dati.SptZ(1) = m_mod.Dati.FonZ0 - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.SptN(1) = 20
        End If
        If ctlcpt IsNot Nothing Then
            m_mod.Dati.CptCopiaDatiCtl(ctlcpt)
        Else
            m_mod.Dati.CptNum = 2
            m_mod.Dati.CptZ(0) = m_mod.Dati.FonZ0
            m_mod.Dati.CptQc(0) = 10
            m_mod.Dati.CptZ(1) = m_mod.Dati.FonZ0 - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.CptQc(1) = 20
        End If
        If ctlstr IsNot Nothing Then
            m_mod.Dati.StrCopiaDatiCtl(ctlstr)
        Else
            m_mod.Dati.StrNumero = 1
            m_mod.Dati.StrZ0(0) = m_mod.Dati.FonZ0
            m_mod.Dati.StrZ1(0) = m_mod.Dati.StrZ0(0) - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.StrOCR(0) = 1.0
            m_mod.Dati.StrGd(0) = 1.85 / 1000
            m_mod.Dati.StrGt(0) = 2.15 / 1000
            m_mod.Dati.FalNumero = 1
            m_mod.Dati.FalAttiva(0) = False
            m_mod.Dati.FalZ0(0) = m_mod.Dati.StrZ0(0)
            m_mod.Dati.FalZ1(0) = m_mod.Dati.StrZ1(0)
            m_mod.Dati.CedimentoImmMax = 4.0
            m_mod.Dati.CedimentoLunTerMax = 7.0
            m_mod.Dati.CedimentoLunTerMax = 7.0
        End If
        ' Shared with the other import paths: sets verification types from the load durations and
        ' the chosen methods.
        If Not AssegnaDaPrineraVerificheCasi(opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        m_mod.Dati.ControllaOgniDatoInserito = True
        Return True
    End Function

    ''' <summary>
    ''' Full import for a macro-shell identified by idmg. It uses the same order and defaults as
    ''' ImportaDaPrineraNodo, with geometry and loads taken from the shells that belong to the
    ''' macro-shell.
    ''' </summary>
    Public Function ImportaDaPrineraMacroguscio(ByVal idmg As Integer, ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                               ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        ' Only the macro-shell ID is stored; its shells are looked up again in each step,
        ' including a later load refresh.
        m_du.Origine = DatiCedoGran.OrigineDati.MacroguscioPrinera
        m_du.OriDWMacroguscioId = idmg
        m_mod.Dati.ControllaOgniDatoInserito = False
        If Not ImportaDaPrineraMacroguscioGeometria(idmg, dp, opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        If Not ImportaDaPrineraMacroguscioSollecitazioni(idmg, dp, opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        Dim ctlspt As CtlProvaSpt = Nothing
        If imps Then ctlspt = dp.CtlProvaSptPredefinitaLocale()
        Dim ctlcpt As CtlProvaCpt = Nothing
        If impc Then ctlcpt = dp.CtlProvaCptPredefinitaLocale()
        Dim ctlstr As CtlStratigrafia = Nothing
        If imst Then ctlstr = dp.CtlStratigrafiaPredefinitaLocale()
        If ctlspt IsNot Nothing Then
            m_mod.Dati.SptCopiaDatiCtl(ctlspt)
        Else
            m_mod.Dati.SptNum = 2
            m_mod.Dati.SptZ(0) = m_mod.Dati.FonZ0
            m_mod.Dati.SptN(0) = 10
            m_mod.Dati.SptZ(1) = m_mod.Dati.FonZ0 - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.SptN(1) = 20
        End If
        If ctlcpt IsNot Nothing Then
            m_mod.Dati.CptCopiaDatiCtl(ctlcpt)
        Else
            m_mod.Dati.CptNum = 2
            m_mod.Dati.CptZ(0) = m_mod.Dati.FonZ0
            m_mod.Dati.CptQc(0) = 10
            m_mod.Dati.CptZ(1) = m_mod.Dati.FonZ0 - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.CptQc(1) = 20
        End If
        If ctlstr IsNot Nothing Then
            m_mod.Dati.StrCopiaDatiCtl(ctlstr)
        Else
            m_mod.Dati.StrNumero = 1
            m_mod.Dati.StrZ0(0) = m_mod.Dati.FonZ0
            m_mod.Dati.StrZ1(0) = m_mod.Dati.StrZ0(0) - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.StrOCR(0) = 1.0
            m_mod.Dati.StrGd(0) = 1.85 / 1000
            m_mod.Dati.StrGt(0) = 2.15 / 1000
            m_mod.Dati.FalNumero = 1
            m_mod.Dati.FalAttiva(0) = False
            m_mod.Dati.FalZ0(0) = m_mod.Dati.StrZ0(0)
            m_mod.Dati.FalZ1(0) = m_mod.Dati.StrZ1(0)
            m_mod.Dati.CedimentoImmMax = 4.0
            m_mod.Dati.CedimentoLunTerMax = 7.0
        End If
        If Not AssegnaDaPrineraVerificheCasi(opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        m_mod.Dati.ControllaOgniDatoInserito = True
        Return True
    End Function

    ''' <summary>
    ''' Full import for an explicit set of shell IDs. Unlike the other paths, struttur.str is read
    ''' once here, and the same LegStr serves both the geometry and the load step.
    ''' </summary>
    Public Function ImportaDaPrineraGusci(ByVal idgus() As Integer, ByVal imps As Boolean, ByVal impc As Boolean, ByVal imst As Boolean, _
                                         ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        m_du.Origine = DatiCedoGran.OrigineDati.GusciPrinera
        ' The IDs are stored, not the resolved indices, so ImportaDaPrineraSollecitazioni resolves
        ' them again against the structure file as it is at that time.
        m_du.OriDWGusciId = idgus
        m_mod.Dati.ControllaOgniDatoInserito = False
        Dim indgus() As Integer
        Dim lst As LegStr
        Dim ret As Integer = 0
        Dim indcas As New List(Of Integer)
        Dim indsol As New List(Of Integer)
        Dim valsol As New List(Of Double)
        ' An empty array stops here, before any file is read, and the flag is restored as on every
        ' other exit.
        If idgus.Length <= 0 Then
            eer.Errore("L'insieme di gusci è vuoto.", Err.LivelloErrore.errore)
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        ' Read with the same arguments as in every other step of this class.
        lst = New LegStr()
        lst.legstr(dp.DirLavoro, "struttur.str", ret, 1, 0)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.errore)
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        ' Each ID is resolved to its index in lst. The first ID that is not found ends the import,
        ' so a partial shell set is never used.
        ReDim indgus(idgus.Length - 1)
        For i As Integer = 0 To idgus.Length - 1
            indgus(i) = EstPLeggi3D.Dol3dCercaGuscioDaNome(idgus(i), lst)
            If indgus(i) < 0 Then
                eer.Errore("Nessun guscio ha l'ID specificato.", Err.LivelloErrore.errore)
                m_mod.Dati.ControllaOgniDatoInserito = True
                Return False
            End If
        Next
        ' The resolved indices and lst are passed on, so the geometry and load steps work on the
        ' same structure read.
        If Not ImportaDaPrineraGusciGeometria(indgus, lst, dp, opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        If Not ImportaDaPrineraGusciSollecitazioni(indgus, lst, dp, opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        Dim ctlspt As CtlProvaSpt = Nothing
        If imps Then ctlspt = dp.CtlProvaSptPredefinitaLocale()
        Dim ctlcpt As CtlProvaCpt = Nothing
        If impc Then ctlcpt = dp.CtlProvaCptPredefinitaLocale()
        Dim ctlstr As CtlStratigrafia = Nothing
        If imst Then ctlstr = dp.CtlStratigrafiaPredefinitaLocale()
        If ctlspt IsNot Nothing Then
            m_mod.Dati.SptCopiaDatiCtl(ctlspt)
        Else
            m_mod.Dati.SptNum = 2
            m_mod.Dati.SptZ(0) = m_mod.Dati.FonZ0
            m_mod.Dati.SptN(0) = 10
            m_mod.Dati.SptZ(1) = m_mod.Dati.FonZ0 - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.SptN(1) = 20
        End If
        If ctlcpt IsNot Nothing Then
            m_mod.Dati.CptCopiaDatiCtl(ctlcpt)
        Else
            m_mod.Dati.CptNum = 2
            m_mod.Dati.CptZ(0) = m_mod.Dati.FonZ0
            m_mod.Dati.CptQc(0) = 10
            m_mod.Dati.CptZ(1) = m_mod.Dati.FonZ0 - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.CptQc(1) = 20
        End If
        If ctlstr IsNot Nothing Then
            m_mod.Dati.StrCopiaDatiCtl(ctlstr)
        Else
            m_mod.Dati.StrNumero = 1
            m_mod.Dati.StrZ0(0) = m_mod.Dati.FonZ0
            m_mod.Dati.StrZ1(0) = m_mod.Dati.StrZ0(0) - 2 * m_mod.Dati.FonRetBase
            m_mod.Dati.StrOCR(0) = 1.0
            m_mod.Dati.StrGd(0) = 1.85 / 1000
            m_mod.Dati.StrGt(0) = 2.15 / 1000
            m_mod.Dati.FalNumero = 1
            m_mod.Dati.FalAttiva(0) = False
            m_mod.Dati.FalZ0(0) = m_mod.Dati.StrZ0(0)
            m_mod.Dati.FalZ1(0) = m_mod.Dati.StrZ1(0)
            m_mod.Dati.CedimentoImmMax = 4.0
            m_mod.Dati.CedimentoLunTerMax = 7.0
        End If
        If Not AssegnaDaPrineraVerificheCasi(opzd, eer) Then
            m_mod.Dati.ControllaOgniDatoInserito = True
            Return False
        End If
        m_mod.Dati.ControllaOgniDatoInserito = True
        Return True
    End Function

    ''' <summary>
    ''' Re-reads only the loads for the origin stored by an earlier full import, then reassigns
    ''' verification types and methods. Geometry, soil tests, stratigraphy and limits stay as they
    ''' are.
    ''' </summary>
    Public Function ImportaDaPrineraSollecitazioni(ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        ' Any origin other than the four import kinds is rejected before the check flag is
        ' touched, so this early return needs no restore.
        If m_du.Origine <> DatiCedoGran.OrigineDati.NodoPrinera AndAlso m_du.Origine <> DatiCedoGran.OrigineDati.TravataPrinera _
            AndAlso m_du.Origine <> DatiCedoGran.OrigineDati.MacroguscioPrinera AndAlso m_du.Origine <> DatiCedoGran.OrigineDati.GusciPrinera Then
            eer.Errore("Occorre importare i dati completi almeno una volta, prima di poter aggiornare le sollecitazioni.", Err.LivelloErrore.errore)
            Return False
        End If
        m_mod.Dati.ControllaOgniDatoInserito = False
        ' The check above ensures that one of these cases always matches. The flag set to False is
        ' therefore restored either inside a failing case or after the Select.
        Select Case m_du.Origine
            Case DatiCedoGran.OrigineDati.NodoPrinera
                If Not ImportaDaPrineraNodoSollecitazioni(m_du.OriDWNodoNome, dp, opzd, eer) Then
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
                If Not AssegnaDaPrineraVerificheCasi(opzd, eer) Then
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
            Case DatiCedoGran.OrigineDati.TravataPrinera
                If Not ImportaDaPrineraTravataSollecitazioni(m_du.OriDWTravataId, dp, opzd, eer) Then
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
                If Not AssegnaDaPrineraVerificheCasi(opzd, eer) Then
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
            Case DatiCedoGran.OrigineDati.MacroguscioPrinera
                If Not ImportaDaPrineraMacroguscioSollecitazioni(m_du.OriDWMacroguscioId, dp, opzd, eer) Then
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
                If Not AssegnaDaPrineraVerificheCasi(opzd, eer) Then
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
            ' Shell sets have no separate lookup step here, so the structure file is read and the
            ' stored IDs are resolved in place, as in ImportaDaPrineraGusci.
            Case DatiCedoGran.OrigineDati.GusciPrinera
                Dim lst As New LegStr()
                Dim ret As Integer = 0
                lst.legstr(dp.DirLavoro, "struttur.str", ret, 1, 0)
                If ret = 0 Then
                    eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.errore)
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
                Dim idgus As IList(Of Integer) = m_du.OriDWGusciId
                ' Sized from the stored ID list; e.g. three stored IDs give indices 0 to 2.
                Dim indgus(idgus.Count - 1) As Integer
                For i As Integer = 0 To idgus.Count - 1
                    indgus(i) = EstPLeggi3D.Dol3dCercaGuscioDaNome(idgus(i), lst)
                    If indgus(i) < 0 Then
                        eer.Errore("Nessun guscio ha l'ID specificato.", Err.LivelloErrore.errore)
                        m_mod.Dati.ControllaOgniDatoInserito = True
                        Return False
                    End If
                Next
                If Not ImportaDaPrineraGusciSollecitazioni(indgus, lst, dp, opzd, eer) Then
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
                If Not AssegnaDaPrineraVerificheCasi(opzd, eer) Then
                    m_mod.Dati.ControllaOgniDatoInserito = True
                    Return False
                End If
        End Select
        m_mod.Dati.ControllaOgniDatoInserito = True
        Return True
    End Function

    ''' <summary>
    ''' Takes the node's level and, for constraint type "P", three dimensions from the constraint
    ''' row, then writes a rectangular foundation with FonX0 = 0. Dimensions not supplied by the
    ''' constraint keep the model's current values, because b, l and h start from them.
    ''' </summary>
    Private Function ImportaDaPrineraNodoGeometria(ByVal nnod As Integer, ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        Dim ret As Integer = 0
        Dim q As Double = m_mod.Dati.FonZ0
        Dim b As Double = m_mod.Dati.FonRetBase
        Dim l As Double = m_mod.Dati.FonRetLunghezza
        Dim h As Double = m_mod.Dati.FonAltezza
        ' A negative name is rejected before any file is read.
        If nnod < 0 Then
            eer.Errore("Il nome del nodo non è valido.", Err.LivelloErrore.errore)
            Return False
        End If
        Dim lst As New LegStr()
        lst.legstr(dp.DirLavoro, "struttur.str", ret, 1, 0)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        ' Maps the node name to its index in the structure arrays; a negative result means there
        ' is no such node.
        Dim indnod As Integer = EstPLeggi3D.Dol3dCercaNodoDaNome(nnod, lst)
        If indnod < 0 Then
            eer.Errore("Nessun nodo ha il nome specificato.", Err.LivelloErrore.errore)
            Return False
        End If
        Dim vin As New LegVin()
        vin.LegVin(dp.DirLavoro, ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file vincoli di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        ' A node whose constraint type is "L" is refused with the "not constrained" error.
        If vin.tipvin(lst.m3d_vinnod(indnod)) = "L"c Then
            eer.Errore("Il nodo selezionato non è vincolato.", Err.LivelloErrore.errore)
            Return False
        End If
        ' The level always comes from the z of the node's point, whatever the constraint type.
        q = lst.m3d_z(lst.m3d_punnod(indnod))
        If vin.tipvin(lst.m3d_vinnod(indnod)) = "P"c Then
            ' Values 2 and 3 of the constraint row are ordered so that b is the smaller and l the
            ' larger; e.g. 2.0 and 1.5 give b = 1.5 and l = 2.0. Value 4 becomes the height.
            b = Math.Min(vin.datvin(lst.m3d_vinnod(indnod), 2), vin.datvin(lst.m3d_vinnod(indnod), 3))
            l = Math.Max(vin.datvin(lst.m3d_vinnod(indnod), 2), vin.datvin(lst.m3d_vinnod(indnod), 3))
            h = vin.datvin(lst.m3d_vinnod(indnod), 4)
        End If
        ' Replaces the model description; the node path stores no separate description in the
        ' origin data.
        m_mod.Descrizione = EstPLeggi3D.Dol3dDescrizioneNodo(nnod)
        ' Example with q = 10, h = 1.2 and NodoDeltaZ = 0.3: code 1 gives 9.4, code 2 gives 8.8,
        ' code 3 gives 9.1, and any other code gives 10.
        Select Case opzd.NodoQuotaZ
            Case 1  ' Quota inserita: mezzeria
                m_mod.Dati.FonZ0 = q - 0.5 * h
            Case 2  ' Quota inserita: superiore
                m_mod.Dati.FonZ0 = q - h
            Case 3  ' Quota inserita: superiore + delta
                m_mod.Dati.FonZ0 = q - h + opzd.NodoDeltaZ
            Case Else   ' Quota inserita: inferiore
                m_mod.Dati.FonZ0 = q
        End Select
        m_mod.Dati.FonX0 = 0
        ' Min and max are applied again so that base never exceeds length, even when b and l came
        ' from the model rather than from the constraint.
        m_mod.Dati.FonRetBase = Math.Min(b, l)
        m_mod.Dati.FonRetLunghezza = Math.Max(b, l)
        m_mod.Dati.FonAltezza = h
        m_mod.Dati.FonForma = G2d.Forma.Rettangolare
        Return True
    End Function
    ''' <summary>
    ''' Builds one load per selected case. For each case of each enabled combination type, it reads
    ''' the node's reactions and keeps the solution with the largest positive NorZ. The structure,
    ''' constraint and node checks repeat those of the geometry step because this method also runs
    ''' on its own during a load refresh.
    ''' </summary>
    Private Function ImportaDaPrineraNodoSollecitazioni(ByVal nnod As Integer, ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        Dim ret As Integer = 0
        Dim indcas As New List(Of Integer)
        Dim indsol As New List(Of Integer)
        Dim valsol As New List(Of Double)
        Dim durcar As New List(Of ModCedoGran.DurataCarico)
        If nnod < 0 Then
            eer.Errore("Il nome del nodo non è valido.", Err.LivelloErrore.errore)
            Return False
        End If
        Dim lst As New LegStr()
        lst.legstr(dp.DirLavoro, "struttur.str", ret, 1, 0)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        Dim indnod As Integer = EstPLeggi3D.Dol3dCercaNodoDaNome(nnod, lst)
        If indnod < 0 Then
            eer.Errore("Nessun nodo ha il nome specificato.", Err.LivelloErrore.errore)
            Return False
        End If
        Dim vin As New LegVin()
        vin.LegVin(dp.DirLavoro, ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file vincoli di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        If vin.tipvin(lst.m3d_vinnod(indnod)) = "L"c Then
            eer.Errore("Il nodo selezionato non è vincolato.", Err.LivelloErrore.errore)
            Return False
        End If
        ' The case file supplies the case names used to open each reaction file and the types used
        ' to list cases.
        Dim cas As New LegCas
        cas.legcas(dp.DirLavoro, "", ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file casi di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        ' Types are processed in the fixed order rare, frequent, quasi-permanent, so the loads
        ' appear in the model in that order.
        If opzd.ImportaSollRara Then
            ' Returns the cases of the given type; Nothing or an empty array skips the type
            ' without error.
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("rara", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                Dim rea As New LegRea()
                For i As Integer = 0 To idcas.Length - 1
                    ' The same LegRea is reused for every case, and each call reads that case's
                    ' reaction file. A failed read stops the whole import.
                    rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(idcas(i)), ret)
                    If ret = 0 Then
                        eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.", Err.LivelloErrore.errore)
                        Return False
                    End If
                    ' imax stays -1 until a solution with positive NorZ is found; e.g. NorZ values
                    ' -5, 12 and 8 give imax = 1 and maxR = 12.
                    Dim imax As Integer = -1
                    Dim maxR As Double = 0
                    Dim sols() As SdcSestettoSol = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, rea)
                    If sols IsNot Nothing Then
                        For j As Integer = 0 To sols.Length - 1
                            If sols(j).NorZ > 0 Then
                                If imax < 0 OrElse sols(j).NorZ > maxR Then
                                    imax = j
                                    maxR = sols(j).NorZ
                                End If
                            End If
                        Next
                    End If
                    ' A case whose reactions are all zero or negative adds nothing, so only
                    ' compressive reactions become loads.
                    If imax >= 0 AndAlso maxR > 0 Then
                        indcas.Add(idcas(i))
                        indsol.Add(imax)
                        valsol.Add(maxR)
                        durcar.Add(ModCedoGran.DurataCarico.Rara)
                    End If
                Next
            End If
        End If
        If opzd.ImportaSollFreq Then
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("freq", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                Dim rea As New LegRea()
                For i As Integer = 0 To idcas.Length - 1
                    rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(idcas(i)), ret)
                    If ret = 0 Then
                        eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.", Err.LivelloErrore.errore)
                        Return False
                    End If
                    Dim imax As Integer = -1
                    Dim maxR As Double = 0
                    Dim sols() As SdcSestettoSol = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, rea)
                    If sols IsNot Nothing Then
                        For j As Integer = 0 To sols.Length - 1
                            If sols(j).NorZ > 0 Then
                                If imax < 0 OrElse sols(j).NorZ > maxR Then
                                    imax = j
                                    maxR = sols(j).NorZ
                                End If
                            End If
                        Next
                    End If
                    If imax >= 0 AndAlso maxR > 0 Then
                        indcas.Add(idcas(i))
                        indsol.Add(imax)
                        valsol.Add(maxR)
                        durcar.Add(ModCedoGran.DurataCarico.Frequente)
                    End If
                Next
            End If
        End If
        If opzd.ImportaSollQPerm Then
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("qperm", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                Dim rea As New LegRea()
                For i As Integer = 0 To idcas.Length - 1
                    rea.LegRea(dp.DirLavoro, 1, cas.nomcas_cas(idcas(i)), ret)
                    If ret = 0 Then
                        eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.", Err.LivelloErrore.errore)
                        Return False
                    End If
                    Dim imax As Integer = -1
                    Dim maxR As Double = 0
                    Dim sols() As SdcSestettoSol = EstPLeggi3D.Dol3dCercaReazioniVincolari(nnod, rea)
                    If sols IsNot Nothing Then
                        For j As Integer = 0 To sols.Length - 1
                            If sols(j).NorZ > 0 Then
                                If imax < 0 OrElse sols(j).NorZ > maxR Then
                                    imax = j
                                    maxR = sols(j).NorZ
                                End If
                            End If
                        Next
                    End If
                    If imax >= 0 AndAlso maxR > 0 Then
                        indcas.Add(idcas(i))
                        indsol.Add(imax)
                        valsol.Add(maxR)
                        durcar.Add(ModCedoGran.DurataCarico.QuasiPermanente)
                    End If
                Next
            End If
        End If
        ' Fails when no enabled type produced a compressive reaction, including when every import
        ' flag is off.
        If indcas.Count <= 0 Then
            eer.Errore("Non vi sono sforzi di compressione.", Err.LivelloErrore.errore)
            Return False
        End If
        ' SolNumero = 0 clears the previous loads and SolAggiungi then appends, so index i in the
        ' four lists matches the i-th new load.
        m_mod.Dati.SolNumero = 0
        For i As Integer = 0 To indcas.Count - 1
            m_mod.Dati.SolAggiungi(valsol(i))
            m_mod.Dati.SolDurata(i) = durcar(i)
            ' The name joins the case name, the one-based solution number and the node name; e.g.
            ' case "Q1", imax 1 and node "N5" give "Caso Q1-2 Nodo N5".
            m_mod.Dati.SolNome(i) = String.Format("Caso {0}-{1} Nodo {2}", cas.nomcas_cas(indcas(i)), indsol(i) + 1, lst.m3d_nomnod(indnod))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds the foundation from a beam. Width and height come from the first member's section and
    ''' are swapped when that member's orientation is near vertical. Length comes from the whole
    ''' beam, and the level from the lower end of the first member.
    ''' </summary>
    Private Function ImportaDaPrineraTravataGeometria(ByVal idtr As Integer, ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        Dim indtr As Integer = -1
        Dim indast() As Integer
        Dim lst As LegStr
        Dim ori As LegOri
        Dim sez As LegSez
        Dim l, h, z, lun As Double
        Dim cma, cmi As G3dPunto
        Dim ang, angc As Double
        Dim ret As Integer = 0
        If idtr < 0 Then
            eer.Errore("L'ID della travata non è valido.", Err.LivelloErrore.errore)
            Return False
        End If
        lst = New LegStr()
        lst.legstr(dp.DirLavoro, "struttur.str", ret, 1, 0)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        ' idtr is an ID, turned here into the beam's index in lst.
        indtr = EstPLeggi3D.Dol3dCercaTravataDaId(idtr, lst)
        If indtr < 0 Then
            eer.Errore("Nessuna travata ha l'ID specificato.", Err.LivelloErrore.errore)
            Return False
        End If
        ' Lists the members of the beam; only the first is used for the section, the orientation
        ' and the level.
        indast = EstPLeggi3D.Dol3dListaAsteDaTravata(indtr, lst)
        If indast.Length <= 0 Then
            eer.Errore("La travata specificata è vuota.", Err.LivelloErrore.errore)
            Return False
        End If
        ' The description is stored as soon as the beam is known to be non-empty, before the later
        ' checks that can still fail.
        m_du.OriDWTravataDesc = lst.m3d_trvdes(indtr)
        l = 0
        h = 0
        If indast(0) < 0 Then
            eer.Errore("La prima asta della travata non esiste.", Err.LivelloErrore.errore)
            Return False
        End If
        sez = New LegSez()
        sez.legsez(dp.DirLavoro, ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file sezioni di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        ' Fills l and h with the section's overall extents; a zero or negative extent means the
        ' section cannot be used.
        EstPLeggi3D.Dol3dIngombroSezione(lst.m3d_punsez(indast(0)), sez, l, h)
        If l <= 0 OrElse h <= 0 Then
            eer.Errore("La sezione della prima asta della travata non è compatibile.", Err.LivelloErrore.errore)
            Return False
        End If
        ori = New LegOri()
        ori.legori(dp.DirLavoro, ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file orientamenti di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        ang = ori.angolo_ori(lst.m3d_punori(indast(0)))
        ' Folds the angle into the range 0 to 90 degrees: IEEERemainder subtracts the nearest
        ' multiple of 180, so 90 gives 90, 200 gives 20 and -100 gives |100 - 180| = 80. Angles
        ' from 45 to 135 swap the extents.
        angc = Math.Abs(Math.IEEERemainder(Math.Abs(ang), 180))
        If angc >= 45 AndAlso angc <= 135 Then
            Gen.Scambia(l, h)
        End If
        z = 0
        EstPLeggi3D.Dol3dCoordinateAsta(indast(0), lst, cma, cmi)
        ' The lower of the member's two end levels is taken as z.
        z = Math.Min(cma.z, cmi.z)
        ' Errors inside the length calculation go to eer; this method then stops on a zero or
        ' negative total.
        lun = EstPLeggi3D.Dol3dLunghezzaTotaleTravata(indast, lst, eer)
        If lun <= 0 Then
            eer.Errore("La travata ha lunghezza negativa o nulla.", Err.LivelloErrore.errore)
            Return False
        End If
        ' The model description is built from the beam ID and is separate from OriDWTravataDesc
        ' set above.
        m_mod.Descrizione = EstPLeggi3D.Dol3dDescrizioneTravata(idtr, lst)
        ' Same level codes as for nodes, using TravataQuotaZ and TravataDeltaZ. The beam default
        ' is code 1, which gives z - h/2.
        Select Case opzd.TravataQuotaZ
            Case 1  ' Quota inserita: mezzeria
                m_mod.Dati.FonZ0 = z - 0.5 * h
            Case 2  ' Quota inserita: superiore
                m_mod.Dati.FonZ0 = z - h
            Case 3  ' Quota inserita: superiore + delta
                m_mod.Dati.FonZ0 = z - h + opzd.TravataDeltaZ
            Case Else   ' Quota inserita: inferiore
                m_mod.Dati.FonZ0 = z
        End Select
        m_mod.Dati.FonX0 = 0
        ' Base is the section extent (after any swap) and length is the beam's total length;
        ' unlike the node and shell paths, they are not ordered by min and max.
        m_mod.Dati.FonRetBase = l
        m_mod.Dati.FonRetLunghezza = lun
        m_mod.Dati.FonAltezza = h
        m_mod.Dati.FonForma = G2d.Forma.Rettangolare
        Return True
    End Function
    ''' <summary>
    ''' Turns the beam's maximum ground pressures into loads. For each enabled type the library
    ''' fills four parallel lists (case, member, node, pressure), and each pressure is multiplied by
    ''' the total length and the section width.
    ''' </summary>
    Private Function ImportaDaPrineraTravataSollecitazioni(ByVal idtr As Integer, ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        Dim indtr As Integer = -1
        Dim indast() As Integer
        Dim lst As LegStr
        Dim sez As LegSez
        Dim base, alt, lun As Double
        Dim cas As LegCas
        Dim ret As Integer = 0
        Dim indcas As New List(Of Integer)
        Dim indastp As New List(Of Integer)
        Dim indnod As New List(Of Integer)
        Dim press As New List(Of Double)
        If idtr < 0 Then
            eer.Errore("L'ID della travata non è valido.", Err.LivelloErrore.errore)
            Return False
        End If
        lst = New LegStr()
        lst.legstr(dp.DirLavoro, "struttur.str", ret, 1, 0)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        indtr = EstPLeggi3D.Dol3dCercaTravataDaId(idtr, lst)
        If indtr < 0 Then
            eer.Errore("Nessuna travata ha l'ID specificato.", Err.LivelloErrore.errore)
            Return False
        End If
        indast = EstPLeggi3D.Dol3dListaAsteDaTravata(indtr, lst)
        If indast.Length <= 0 Then
            eer.Errore("La travata specificata è vuota.", Err.LivelloErrore.errore)
            Return False
        End If
        base = 0
        alt = 0
        If indast(0) < 0 Then
            eer.Errore("La prima asta della travata non esiste.", Err.LivelloErrore.errore)
            Return False
        End If
        sez = New LegSez()
        sez.legsez(dp.DirLavoro, ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file sezioni di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        ' Only the first member's section supplies the width used below; a zero width makes every
        ' load zero.
        EstPLeggi3D.Dol3dIngombroSezione(lst.m3d_punsez(indast(0)), sez, base, alt)
        lun = EstPLeggi3D.Dol3dLunghezzaTotaleTravata(indast, lst, eer)
        If lun <= 0 Then
            eer.Errore("La travata ha lunghezza negativa o nulla.", Err.LivelloErrore.errore)
            Return False
        End If
        cas = New LegCas()
        cas.legcas(dp.DirLavoro, "", ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file casi di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        If opzd.ImportaSollRara Then
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("rara", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                ' The four lists are passed in and grow across all three types, so entries from
                ' rare, frequent and quasi-permanent cases end up in one sequence. A False return
                ' stops the import.
                If Not EstPLeggi3D.Dol3dPressioneMassimaTravata(indast, idcas, lst, sez, cas, dp, indcas, indastp, indnod, press, eer) Then
                    Return False
                End If
            End If
        End If
        If opzd.ImportaSollFreq Then
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("freq", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                If Not EstPLeggi3D.Dol3dPressioneMassimaTravata(indast, idcas, lst, sez, cas, dp, indcas, indastp, indnod, press, eer) Then
                    Return False
                End If
            End If
        End If
        If opzd.ImportaSollQPerm Then
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("qperm", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                If Not EstPLeggi3D.Dol3dPressioneMassimaTravata(indast, idcas, lst, sez, cas, dp, indcas, indastp, indnod, press, eer) Then
                    Return False
                End If
            End If
        End If
        ' The import ends when no enabled type yields a suitable case.
        If indcas.Count <= 0 Then
            eer.Errore("Non sono stati trovati casi di carico adatti.", Err.LivelloErrore.errore)
            Return False
        End If
        m_mod.Dati.SolNumero = 0
        Dim val As Double
        For i As Integer = 0 To indcas.Count - 1
            ' Pressure times beam length times width; e.g. 0.15 × 6 × 0.8 = 0.72.
            val = press(i) * lun * base
            m_mod.Dati.SolAggiungi(val)
            ' The duration comes from the case's own type, checked first as rare, then as
            ' quasi-permanent; everything else is taken as frequent.
            If EstPLeggi3D.Dol3dCasoTipo(indcas(i), "rara", cas) Then
                m_mod.Dati.SolDurata(i) = ModCedoGran.DurataCarico.Rara
            ElseIf EstPLeggi3D.Dol3dCasoTipo(indcas(i), "qperm", cas) Then
                m_mod.Dati.SolDurata(i) = ModCedoGran.DurataCarico.QuasiPermanente
            Else
                m_mod.Dati.SolDurata(i) = ModCedoGran.DurataCarico.Frequente
            End If
            ' The name joins the case name, the one-based member position returned by the library
            ' and the name of the node where the pressure was found.
            m_mod.Dati.SolNome(i) = String.Format("Caso {0}-{1} Nodo {2}", cas.nomcas_cas(indcas(i)), indastp(i) + 1, lst.m3d_nomnod(indnod(i)))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Sets the description and delegates to ImportaDaPrineraGusciGeometria with the shells of the
    ''' macro-shell. The load counterpart sets no description.
    ''' </summary>
    Private Function ImportaDaPrineraMacroguscioGeometria(ByVal idmg As Integer, ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        Dim indmg As Integer = -1
        Dim indgus() As Integer
        Dim lst As LegStr
        Dim ret As Integer = 0
        ' The ID checks and lookups match the load counterpart below, so both steps reject the
        ' same bad inputs.
        If idmg < 0 Then
            eer.Errore("L'ID del macroguscio non è valido.", Err.LivelloErrore.errore)
            Return False
        End If
        lst = New LegStr()
        lst.legstr(dp.DirLavoro, "struttur.str", ret, 1, 0)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        indmg = EstPLeggi3D.Dol3dCercaMacroguscioDaId(idmg, lst)
        If indmg < 0 Then
            eer.Errore("Nessun macroguscio ha l'ID specificato.", Err.LivelloErrore.errore)
            Return False
        End If
        indgus = EstPLeggi3D.Dol3dListaGusciDaMacroguscio(indmg, lst)
        If indgus.Length <= 0 Then
            eer.Errore("Il macroguscio specificato è vuoto.", Err.LivelloErrore.errore)
            Return False
        End If
        ' The description is set before the shell geometry step, so it remains even if that step
        ' fails.
        m_mod.Descrizione = EstPLeggi3D.Dol3dDescrizioneMacroguscio(idmg)
        Return ImportaDaPrineraGusciGeometria(indgus, lst, dp, opzd, eer)
    End Function
    ''' <summary>
    ''' Resolves the macro-shell's shells exactly as the geometry step does, then passes them with
    ''' the same LegStr to the shell load step.
    ''' </summary>
    Private Function ImportaDaPrineraMacroguscioSollecitazioni(ByVal idmg As Integer, ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        Dim indmg As Integer = -1
        Dim indgus() As Integer
        Dim lst As LegStr
        Dim ret As Integer = 0
        If idmg < 0 Then
            eer.Errore("L'ID del macroguscio non è valido.", Err.LivelloErrore.errore)
            Return False
        End If
        lst = New LegStr()
        lst.legstr(dp.DirLavoro, "struttur.str", ret, 1, 0)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file struttura di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        indmg = EstPLeggi3D.Dol3dCercaMacroguscioDaId(idmg, lst)
        If indmg < 0 Then
            eer.Errore("Nessun macroguscio ha l'ID specificato.", Err.LivelloErrore.errore)
            Return False
        End If
        indgus = EstPLeggi3D.Dol3dListaGusciDaMacroguscio(indmg, lst)
        If indgus.Length <= 0 Then
            eer.Errore("Il macroguscio specificato è vuoto.", Err.LivelloErrore.errore)
            Return False
        End If
        Return ImportaDaPrineraGusciSollecitazioni(indgus, lst, dp, opzd, eer)
    End Function

    ''' <summary>
    ''' Builds the foundation from a set of shells. Dol3dIngombroGusci gives four values and a
    ''' quadrilateral: the quadrilateral's first two sides give base and length, and averages of the
    ''' values give level and height.
    ''' </summary>
    Private Function ImportaDaPrineraGusciGeometria(ByVal indgus As IList(Of Integer), ByVal lst As LegStr, ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        Dim ret As Integer = 0
        If indgus.Count <= 0 Then
            eer.Errore("L'insieme di gusci è vuoto.", Err.LivelloErrore.errore)
            Return False
        End If
        ' The thickness file is read on each call; the load step reads it again on its own.
        Dim spe As New legSpe()
        spe.legspe(dp.DirLavoro, ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file spessori di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        Dim h As Double
        Dim d As Double = 0
        Dim b As Double = 0
        Dim l As Double = 0
        Dim s As Double = 0
        Dim lato1 As Double = 0
        Dim lato2 As Double = 0
        Dim pq As G2dQuadrilatero = Nothing
        If Not EstPLeggi3D.Dol3dIngombroGusci(indgus, lst, spe, b, d, s, l, pq, eer) Then
            Return False
        End If
        ' Only d is checked here; the quadrilateral's sides are checked next.
        If d <= 0 Then
            eer.Errore("L'insieme di gusci ha spessore negativo o nullo.", Err.LivelloErrore.errore)
            Return False
        End If
        ' Sides 0-1 and 1-2 of the quadrilateral; e.g. lengths 4 and 2.5 give base 2.5 and length
        ' 4.
        lato1 = G2d.DistanzaPuntoPunto(pq.Vertice(0), pq.Vertice(1))
        lato2 = G2d.DistanzaPuntoPunto(pq.Vertice(1), pq.Vertice(2))
        If lato1 <= 0 OrElse lato2 <= 0 Then
            eer.Errore("L'insieme di gusci ha base o lunghezza negativa o nulla.", Err.LivelloErrore.errore)
            Return False
        End If
        ' zm is the average of s and l, and h the average of b and d; e.g. s = 2, l = 3, b = 0.3
        ' and d = 0.5 give zm = 2.5 and h = 0.4.
        Dim zm As Double = 0.5 * (s + l)
        h = 0.5 * (b + d)
        ' Same codes as for nodes and beams, using MacroguscioQuotaZ and MacroguscioDeltaZ; with
        ' the values above, code 2 gives 2.1.
        Select Case opzd.MacroguscioQuotaZ
            Case 1  ' Quota inserita: mezzeria
                m_mod.Dati.FonZ0 = zm - 0.5 * h
            Case 2  ' Quota inserita: superiore
                m_mod.Dati.FonZ0 = zm - h
            Case 3  ' Quota inserita: superiore + delta
                m_mod.Dati.FonZ0 = zm - h + opzd.MacroguscioDeltaZ
            Case Else   ' Quota inserita: inferiore
                m_mod.Dati.FonZ0 = zm
        End Select
        m_mod.Dati.FonX0 = 0
        m_mod.Dati.FonRetBase = Math.Min(lato1, lato2)
        m_mod.Dati.FonRetLunghezza = Math.Max(lato1, lato2)
        m_mod.Dati.FonAltezza = h
        m_mod.Dati.FonForma = G2d.Forma.Rettangolare
        Return True
    End Function
    ''' <summary>
    ''' For each case of each enabled type, reads the displacements and, for every solution in that
    ''' file, asks the library for the resultant pressure of the shell set about a point at the
    ''' quadrilateral's centroid. The solution with the largest positive NorZ becomes a load.
    ''' </summary>
    Private Function ImportaDaPrineraGusciSollecitazioni(ByVal indgus As IList(Of Integer), ByVal lst As LegStr, ByVal dp As EstDatiProgramma, ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        Dim ret As Integer = 0
        Dim indcas As New List(Of Integer)
        Dim indgusp As New List(Of Integer)
        Dim valsol As New List(Of Double)
        If indgus.Count <= 0 Then
            eer.Errore("L'insieme di gusci è vuoto.", Err.LivelloErrore.errore)
            Return False
        End If
        Dim spe As New legSpe()
        spe.legspe(dp.DirLavoro, ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file spessori di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        Dim h As Double = 0
        Dim d As Double = 0
        Dim l As Double = 0
        Dim s As Double = 0
        Dim pq As G2dQuadrilatero = Nothing
        If Not EstPLeggi3D.Dol3dIngombroGusci(indgus, lst, spe, d, h, s, l, pq, eer) Then
            Return False
        End If
        ' The reference point lies at the centroid in plan, with z = s as returned for this shell
        ' set.
        Dim c As G2dPunto = pq.Baricentro()
        Dim p As New G3dPunto(c.x, c.y, s)
        Dim cas As New LegCas()
        cas.legcas(dp.DirLavoro, "", ret)
        If ret = 0 Then
            eer.Errore("Impossibile leggere il file casi di PrineraWin.", Err.LivelloErrore.errore)
            Return False
        End If
        ' As in the node path, types run rare, frequent, quasi-permanent, and each case re-reads
        ' its displacement file into the same LegSpo.
        If opzd.ImportaSollRara Then
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("rara", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                Dim spo As New LegSpo()
                For i As Integer = 0 To idcas.Length - 1
                    spo.LegSpo(dp.DirLavoro, 1, cas.nomcas_cas(idcas(i)), ret)
                    If ret = 0 Then
                        eer.Errore("Impossibile leggere il file spostamenti di PrineraWin (caso " & cas.nomcas_cas(idcas(i)) & ").", Err.LivelloErrore.errore)
                        Return False
                    End If
                    Dim imax As Integer = -1
                    Dim maxF As Double = 0
                    ' Every one of the nroses solutions is scanned; a solution that cannot be
                    ' resolved ends the import rather than being skipped.
                    For j As Integer = 0 To spo.nroses - 1
                        Dim sol As SdcSestettoSol = EstPLeggi3D.Dol3dPressioneGusci(indgus, idcas(i), j, lst, spe, spo, p, eer)
                        If sol Is Nothing Then
                            eer.Errore("Impossibile calcolare la risultante delle pressioni dell'insieme di gusci.", Err.LivelloErrore.errore)
                            Return False
                        End If
                        ' maxF starts at 0, so only a positive NorZ can be kept; e.g. -3, 0 and 7
                        ' give imax = 2.
                        If sol.NorZ > maxF Then
                            imax = j
                            maxF = sol.NorZ
                        End If
                    Next
                    ' Unlike the node path, no duration list is built here; durations are set
                    ' later from each case's type.
                    If imax >= 0 AndAlso maxF > 0 Then
                        indcas.Add(idcas(i))
                        indgusp.Add(imax)
                        valsol.Add(maxF)
                    End If
                Next
            End If
        End If
        If opzd.ImportaSollFreq Then
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("freq", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                Dim spo As New LegSpo()
                For i As Integer = 0 To idcas.Length - 1
                    spo.LegSpo(dp.DirLavoro, 1, cas.nomcas_cas(idcas(i)), ret)
                    If ret = 0 Then
                        eer.Errore("Impossibile leggere il file spostamenti di PrineraWin (caso " & cas.nomcas_cas(idcas(i)) & ").", Err.LivelloErrore.errore)
                        Return False
                    End If
                    Dim imax As Integer = -1
                    Dim maxF As Double = 0
                    For j As Integer = 0 To spo.nroses - 1
                        Dim sol As SdcSestettoSol = EstPLeggi3D.Dol3dPressioneGusci(indgus, idcas(i), j, lst, spe, spo, p, eer)
                        If sol Is Nothing Then
                            eer.Errore("Impossibile calcolare la risultante delle pressioni dell'insieme di gusci.", Err.LivelloErrore.errore)
                            Return False
                        End If
                        If sol.NorZ > maxF Then
                            imax = j
                            maxF = sol.NorZ
                        End If
                    Next
                    If imax >= 0 AndAlso maxF > 0 Then
                        indcas.Add(idcas(i))
                        indgusp.Add(imax)
                        valsol.Add(maxF)
                    End If
                Next
            End If
        End If
        If opzd.ImportaSollQPerm Then
            Dim idcas() As Integer = EstPLeggi3D.Dol3dListaCasiDaTipo("qperm", cas)
            If idcas IsNot Nothing AndAlso idcas.Length > 0 Then
                Dim spo As New LegSpo()
                For i As Integer = 0 To idcas.Length - 1
                    spo.LegSpo(dp.DirLavoro, 1, cas.nomcas_cas(idcas(i)), ret)
                    If ret = 0 Then
                        eer.Errore("Impossibile leggere il file spostamenti di PrineraWin (caso " & cas.nomcas_cas(idcas(i)) & ").", Err.LivelloErrore.errore)
                        Return False
                    End If
                    Dim imax As Integer = -1
                    Dim maxF As Double = 0
                    For j As Integer = 0 To spo.nroses - 1
                        Dim sol As SdcSestettoSol = EstPLeggi3D.Dol3dPressioneGusci(indgus, idcas(i), j, lst, spe, spo, p, eer)
                        If sol Is Nothing Then
                            eer.Errore("Impossibile calcolare la risultante delle pressioni dell'insieme di gusci.", Err.LivelloErrore.errore)
                            Return False
                        End If
                        If sol.NorZ > maxF Then
                            imax = j
                            maxF = sol.NorZ
                        End If
                    Next
                    If imax >= 0 AndAlso maxF > 0 Then
                        indcas.Add(idcas(i))
                        indgusp.Add(imax)
                        valsol.Add(maxF)
                    End If
                Next
            End If
        End If
        ' The import ends when no enabled type yields a positive resultant.
        If indcas.Count <= 0 Then
            eer.Errore("Non sono stati trovati casi di carico adatti.", Err.LivelloErrore.errore)
            Return False
        End If
        ' Clears the previous loads before appending, as in the node and beam paths.
        m_mod.Dati.SolNumero = 0
        For i As Integer = 0 To indcas.Count - 1
            m_mod.Dati.SolAggiungi(valsol(i))
            If EstPLeggi3D.Dol3dCasoTipo(indcas(i), "rara", cas) Then
                m_mod.Dati.SolDurata(i) = ModCedoGran.DurataCarico.Rara
            ElseIf EstPLeggi3D.Dol3dCasoTipo(indcas(i), "qperm", cas) Then
                m_mod.Dati.SolDurata(i) = ModCedoGran.DurataCarico.QuasiPermanente
            Else
                m_mod.Dati.SolDurata(i) = ModCedoGran.DurataCarico.Frequente
            End If
            ' No node or member name is added for shells, only the case name and the one-based
            ' solution number, e.g. "Caso Q1-3".
            m_mod.Dati.SolNome(i) = String.Format("Caso {0}-{1}", cas.nomcas_cas(indcas(i)), indgusp(i) + 1)
        Next
        Return True
    End Function

#End Region

#Region "Verifiche"

    ''' <summary>
    ''' Sets verification types from the durations of the current loads, picks the calculation
    ''' methods from the options and writes fixed method parameters. It always returns True and runs
    ''' after every load import and refresh.
    ''' </summary>
    Private Function AssegnaDaPrineraVerificheCasi(ByVal opzd As OpzioniPrinera, ByVal eer As IErrAscoltatore) As Boolean
        ' Interpolation of test data is switched on by every import, overriding any earlier
        ' choice.
        m_mod.Dati.InterpolaDatiProve = True
        ' Reset to None so that types from a previous import do not carry over before the flags
        ' are OR'ed below.
        m_mod.Dati.TipoVerifica = ModCedoGranDati.ModTipoVerifica.None
        For i As Integer = 0 To m_mod.Dati.SolNumero - 1
            ' Rare adds SLE, frequent adds SLE and SLU, and quasi-permanent adds SLU; e.g. one
            ' rare and one quasi-permanent load give SLE Or SLU.
            Select Case m_mod.Dati.SolDurata(i)
                Case ModCedoGran.DurataCarico.Rara
                    m_mod.Dati.TipoVerifica = m_mod.Dati.TipoVerifica Or ModCedoGranDati.ModTipoVerifica.SLE
                Case ModCedoGran.DurataCarico.Frequente
                    m_mod.Dati.TipoVerifica = m_mod.Dati.TipoVerifica Or ModCedoGranDati.ModTipoVerifica.SLE
                    m_mod.Dati.TipoVerifica = m_mod.Dati.TipoVerifica Or ModCedoGranDati.ModTipoVerifica.SLU
                Case ModCedoGran.DurataCarico.QuasiPermanente
                    m_mod.Dati.TipoVerifica = m_mod.Dati.TipoVerifica Or ModCedoGranDati.ModTipoVerifica.SLU
            End Select
        Next
        ' With no loads, or only durations outside the three cases above, SLE is used.
        If m_mod.Dati.TipoVerifica = ModCedoGranDati.ModTipoVerifica.None Then
            m_mod.Dati.TipoVerifica = ModCedoGranDati.ModTipoVerifica.SLE
        End If
        ' ProvaSPT and ProvaCPT go through UsaMetodoSolo, while the default branch switches the
        ' three methods one by one.
        Select Case opzd.MetodoCalcolo
            Case OpzioniPrinera.MetodoCalcoloCedimenti.ProvaSPT
                m_mod.Dati.UsaMetodoSolo(ModCedoGran.ModMetodo.Burland)
            Case OpzioniPrinera.MetodoCalcoloCedimenti.ProvaCPT
                m_mod.Dati.UsaMetodoSolo(ModCedoGran.ModMetodo.Schmertmann)
            Case Else
                m_mod.Dati.UsaMetodo(ModCedoGran.ModMetodo.Burland) = True
                m_mod.Dati.UsaMetodo(ModCedoGran.ModMetodo.Schmertmann) = True
                m_mod.Dati.UsaMetodo(ModCedoGran.ModMetodo.ProvaDiretta) = False
        End Select
        ' Fixed parameters written on every import, overriding any values set by hand: 30 for both
        ' time spans, reduction 2.0 and step 5.
        m_mod.Dati.MetBurApplicaFh = False
        m_mod.Dati.MetBurApplicaFs = True
        m_mod.Dati.MetBurApplicaFt = True
        m_mod.Dati.MetBurApplicaFtAnni = 30
        m_mod.Dati.MetBurApplicaTerzaghiPeck = False
        m_mod.Dati.MetBurCarichiCiclici = False
        m_mod.Dati.MetSchApplicaC2 = True
        m_mod.Dati.MetSchApplicaC2Anni = 30
        m_mod.Dati.MetSchRiduzioneOC = 2.0
        m_mod.Dati.MetSchPasso = 5
        Return True
    End Function

#End Region

#Region "ICloneable, Equals"

    ''' <summary>
    ''' Private ICloneable implementation, so callers of the interface receive the same copy as the
    ''' typed Clone.
    ''' </summary>
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' Returns a new instance built by the copy constructor from clones of both fields.
    ''' </summary>
    Public Function Clone() As DBCedoGran
        Return New DBCedoGran(Me)
    End Function

    ''' <summary>
    ''' Two instances are equal when both the model and the data compare equal under Object.Equals.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Not TypeOf obj Is DBCedoGran Then Return False
        Dim db As DBCedoGran = DirectCast(obj, DBCedoGran)
        ' Object.Equals treats two Nothing fields as equal and otherwise calls the field's own
        ' Equals.
        If Not Object.Equals(m_mod, db.m_mod) Then Return False
        If Not Object.Equals(m_du, db.m_du) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Shared Operator =(ByVal a As DBCedoGran, ByVal b As DBCedoGran) As Boolean
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    ''' <summary>
    ''' Defined as the negation of =, so the two operators always agree.
    ''' </summary>
    Public Shared Operator <>(ByVal a As DBCedoGran, ByVal b As DBCedoGran) As Boolean
        Return Not (a = b)
    End Operator

#End Region

End Class
End Namespace
