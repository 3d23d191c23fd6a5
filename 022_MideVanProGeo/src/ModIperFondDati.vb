Imports System.Xml

''' <summary>
''' Dati della fondazione superficiale tridimensionale (IS IperFond): geometria della fondazione
''' (rettangolare o circolare, col centro della faccia superiore in FonCentro) e del sottofondo,
''' stratigrafia e falde, casi di carico con le verifiche da eseguire, i coefficienti parziali e le
''' righe di sollecitazioni applicate nel punto FonCentro + FonScostamentoPuntoSollecitazioni
''' (forze verso l'alto positive: un carico verticale è una NorZ negativa).
''' </summary>
<Serializable()> _
Public NotInheritable Class ModIperFondDati
    Inherits ModDatiStrati

    <Serializable()> _
    Private NotInheritable Class Fondazione
        Public Centro As G3dPunto = New G3dPunto(0, 0, 0)
        Public Forma As G2d.Forma = G2d.Forma.Rettangolare
        Public RetLatoX As Double = 200.0
        Public RetLatoY As Double = 200.0
        Public RetAngoloRotazione As Double = 0.0
        Public RetAsseRotazione As G2d.AsseCartesiano = G2d.AsseCartesiano.AscQuadY
        Public CerDiametro As Double = 200.0
        Public Altezza As Double = 60.0
        Public SottofondoAltezza As Double = 0.0
        Public SottofondoFuoriuscita As Double = 0.0
        Public PesoDiVolumeFondazione As Double = 0.0025
        Public PesoDiVolumeSottofondo As Double = 0.0024
        Public Scostamento As G3dVettore = New G3dVettore(0, 0, 0)
        ''' <summary>Metodi di calcolo.</summary>
        Public McCapPorTrascuraCaricoLaterale As Boolean = False
        Public McResScoBaseDeltaSuFi As Double = 1.0
        Public McResScoBaseAderenzaSuCoe As Double = 0.0
        Public McResScoBaseAderenzaSuSu As Double = 1.0
    End Class

    ''' <summary>Riga di sollecitazioni di un caso di carico.</summary>
    <Serializable()> _
    Friend NotInheritable Class Sollecitazione
        Public Nome As String = String.Empty
        Public NorX, NorY, NorZ, MomX, MomY As Double
    End Class

    ''' <summary>Caso di carico: verifiche, coefficienti parziali e sollecitazioni.</summary>
    <Serializable()> _
    Friend NotInheritable Class Caso
        Public Nome As String = String.Empty
        Public TipoGeo As Geo.Comportamento = Geo.Comportamento.GeoDrenato
        Public TipoEqu As ModIperFond.ModTipoVerificaEqu = ModIperFond.ModTipoVerificaEqu.EquNoVerifica
        ''' <summary>Tensioni ammissibili (D.M. 11/3/88): FsCapPor sul carico limite netto.</summary>
        Public TensioniAmmissibili As Boolean = False
        Public GammaFi As Double = 1.0
        Public GammaCoe As Double = 1.0
        Public GammaCu As Double = 1.0
        Public FsCapPor As Double = 2.3
        Public FsResSco As Double = 1.1
        ''' <summary>Coefficiente delle azioni, applicato alle sollecitazioni se FattoreAzioni.</summary>
        Public GammaAzioni As Double = 1.0
        Public FattoreAzioni As Boolean = False
        Public PesoProprioFondazione As Boolean = True
        Public PesoProprioSottofondo As Boolean = True
        Public SismaAttivo As Boolean = False
        Public SismaKhX As Double
        Public SismaKhY As Double
        <NonSerialized()> Public Sol As New List(Of Sollecitazione)
    End Class

    Private m_fon As New Fondazione
    Friend m_cas As New List(Of Caso)

#Region "Fondazione"
    Public Property FonCentro() As G3dPunto
        Get
            Return m_fon.Centro
        End Get
        Set(ByVal value As G3dPunto)
            m_fon.Centro = value
        End Set
    End Property
    Public Property FonForma() As G2d.Forma
        Get
            Return m_fon.Forma
        End Get
        Set(ByVal value As G2d.Forma)
            m_fon.Forma = value
        End Set
    End Property
    Public Property FonRetLatoX() As Double
        Get
            Return m_fon.RetLatoX
        End Get
        Set(ByVal value As Double)
            ' Controlla throws only while ControllaOgniDatoInserito is on, so a non-positive side
            ' can still be stored when checking is off; ControllaDati repeats the size check
            ' before any calculation.
            Controlla(value > 0.0, "I lati della fondazione devono essere positivi.")
            m_fon.RetLatoX = value
        End Set
    End Property
    Public Property FonRetLatoY() As Double
        Get
            Return m_fon.RetLatoY
        End Get
        Set(ByVal value As Double)
            Controlla(value > 0.0, "I lati della fondazione devono essere positivi.")
            m_fon.RetLatoY = value
        End Set
    End Property
    ''' <summary>Rotazione in pianta [°] del lato X della fondazione rispetto all'asse X.</summary>
    Public Property FonRetAngoloRotazione() As Double
        Get
            Return m_fon.RetAngoloRotazione
        End Get
        Set(ByVal value As Double)
            m_fon.RetAngoloRotazione = value
        End Set
    End Property
    Public Property FonRetAsseRotazione() As G2d.AsseCartesiano
        Get
            Return m_fon.RetAsseRotazione
        End Get
        Set(ByVal value As G2d.AsseCartesiano)
            m_fon.RetAsseRotazione = value
        End Set
    End Property
    Public Property FonCerDiametro() As Double
        Get
            Return m_fon.CerDiametro
        End Get
        Set(ByVal value As Double)
            ' The diameter is checked only while ControllaOgniDatoInserito is on, like the
            ' rectangle sides; it is used only when FonForma is circular, and RetLatoX and
            ' RetLatoY are then ignored.
            Controlla(value > 0.0, "Il diametro della fondazione deve essere positivo.")
            m_fon.CerDiametro = value
        End Set
    End Property
    Public Property FonAltezza() As Double
        Get
            Return m_fon.Altezza
        End Get
        Set(ByVal value As Double)
            ' Zero is accepted here, unlike the plan dimensions, so a foundation with no height
            ' passes; the bearing level then coincides with Centro.z when there is no sub-base.
            Controlla(value >= 0.0, "L'altezza della fondazione non può essere negativa.")
            m_fon.Altezza = value
        End Set
    End Property
    Public Property FonSottofondoAltezza() As Double
        Get
            Return m_fon.SottofondoAltezza
        End Get
        Set(ByVal value As Double)
            Controlla(value >= 0.0, "L'altezza del sottofondo non può essere negativa.")
            m_fon.SottofondoAltezza = value
        End Set
    End Property
    Public Property FonSottofondoFuoriuscita() As Double
        Get
            Return m_fon.SottofondoFuoriuscita
        End Get
        Set(ByVal value As Double)
            ' The overhang is not checked; a zero or negative value makes FonConSottofondo false,
            ' so the sub-base height is then ignored by FonQuotaPosa, FonLati and FonArea.
            m_fon.SottofondoFuoriuscita = value
        End Set
    End Property
    Public Property FonPesoDiVolumeFondazione() As Double
        Get
            Return m_fon.PesoDiVolumeFondazione
        End Get
        Set(ByVal value As Double)
            m_fon.PesoDiVolumeFondazione = value
        End Set
    End Property
    Public Property FonPesoDiVolumeSottofondo() As Double
        Get
            Return m_fon.PesoDiVolumeSottofondo
        End Get
        Set(ByVal value As Double)
            m_fon.PesoDiVolumeSottofondo = value
        End Set
    End Property
    ''' <summary>Punto di applicazione delle sollecitazioni rispetto al centro della faccia superiore.</summary>
    Public Property FonScostamentoPuntoSollecitazioni() As G3dVettore
        Get
            Return m_fon.Scostamento
        End Get
        Set(ByVal value As G3dVettore)
            m_fon.Scostamento = value
        End Set
    End Property

    ''' <summary>Vero se il sottofondo c'è: altezza e fuoriuscita positive.</summary>
    Public ReadOnly Property FonConSottofondo() As Boolean
        Get
            ' Both values must be positive: with height 10 and overhang 0 there is no sub-base, so
            ' a single zero disables the sub-base everywhere.
            Return m_fon.SottofondoAltezza > 0.0 AndAlso m_fon.SottofondoFuoriuscita > 0.0
        End Get
    End Property
    ''' <summary>Quota del piano di posa.</summary>
    Public ReadOnly Property FonQuotaPosa() As Double
        Get
            ' The bearing level sits below the top face by the foundation height plus, when
            ' present, the sub-base height: with Centro.z = 0, Altezza = 60, sub-base 10 high with
            ' overhang 5, the result is -70; with overhang 0 it is -60.
            Return m_fon.Centro.z - m_fon.Altezza - If(FonConSottofondo, m_fon.SottofondoAltezza, 0.0)
        End Get
    End Property
    ''' <summary>Lati in pianta della fondazione (con la fuoriuscita del sottofondo se sot); per il cerchio il diametro.</summary>
    Friend Sub FonLati(ByVal sot As Boolean, ByRef lx As Double, ByRef ly As Double)
        ' The overhang counts on both sides, so it is doubled; it is added only when the caller
        ' asks for the sub-base and the sub-base exists. Example: a 200 x 200 foundation with
        ' overhang 10 gives 220 x 220 with sot true and 200 x 200 with sot false.
        Dim f As Double = If(sot AndAlso FonConSottofondo, 2.0 * m_fon.SottofondoFuoriuscita, 0.0)
        If m_fon.Forma = G2d.Forma.Circolare Then
            ' For a circle both outputs carry the diameter, widened by the same doubled overhang,
            ' so callers can treat lx and ly alike for either shape.
            lx = m_fon.CerDiametro + f
            ly = lx
        Else
            lx = m_fon.RetLatoX + f
            ly = m_fon.RetLatoY + f
        End If
    End Sub
    ''' <summary>Area in pianta della fondazione (o del sottofondo).</summary>
    Friend Function FonArea(ByVal sot As Boolean) As Double
        Dim lx, ly As Double
        FonLati(sot, lx, ly)
        ' The circle's area uses lx as diameter: 200 gives 3.14159 * 200 * 200 / 4, about 31416;
        ' the rectangle's area is lx * ly and does not depend on the rotation angle.
        If m_fon.Forma = G2d.Forma.Circolare Then Return Math.PI * lx * lx / 4.0
        Return lx * ly
    End Function
#End Region

#Region "Metodi di calcolo"
    ''' <summary>Trascura il terreno a lato della fondazione (sovraccarico nullo al piano di posa).</summary>
    Public Property McCapPorTrascuraCaricoLaterale() As Boolean
        Get
            Return m_fon.McCapPorTrascuraCaricoLaterale
        End Get
        Set(ByVal value As Boolean)
            m_fon.McCapPorTrascuraCaricoLaterale = value
        End Set
    End Property
    ''' <summary>Rapporto tra l'angolo d'attrito fondazione-terreno e quello del terreno.</summary>
    Public Property McResScoBaseDeltaSuFi() As Double
        Get
            Return m_fon.McResScoBaseDeltaSuFi
        End Get
        Set(ByVal value As Double)
            m_fon.McResScoBaseDeltaSuFi = value
        End Set
    End Property
    ''' <summary>Rapporto tra l'aderenza alla base e la coesione efficace.</summary>
    Public Property McResScoBaseAderenzaSuCoe() As Double
        Get
            Return m_fon.McResScoBaseAderenzaSuCoe
        End Get
        Set(ByVal value As Double)
            m_fon.McResScoBaseAderenzaSuCoe = value
        End Set
    End Property
    ''' <summary>Rapporto tra l'aderenza alla base e la resistenza non drenata.</summary>
    Public Property McResScoBaseAderenzaSuSu() As Double
        Get
            Return m_fon.McResScoBaseAderenzaSuSu
        End Get
        Set(ByVal value As Double)
            m_fon.McResScoBaseAderenzaSuSu = value
        End Set
    End Property
#End Region

#Region "Casi di carico"
    Public Property CasNumero() As Integer
        Get
            Return m_cas.Count
        End Get
        Set(ByVal value As Integer)
            ' Math.Max makes any negative value clear every case instead of failing; growth goes
            ' through CasAggiungi, so new cases get the NTC 2008 approach 2 coefficients, not the
            ' bare field initializers. Example: 3 cases set to 5 appends two cases named "SLU
            ' Appr.2"; set to -1 leaves none.
            While m_cas.Count > Math.Max(value, 0)
                m_cas.RemoveAt(m_cas.Count - 1)
            End While
            While m_cas.Count < value
                CasAggiungi()
            End While
        End Set
    End Property
    ''' <summary>Accoda un caso di carico (NTC 2008, approccio 2, senza sollecitazioni).</summary>
    Public Sub CasAggiungi()
        m_cas.Add(New Caso)
        ' The new case is last, so its index is Count - 1; CasImposta overwrites the initializers,
        ' e.g. GammaAzioni becomes 1.3 instead of 1.0, while TipoGeo, TipoEqu and the seismic
        ' coefficients keep their defaults.
        CasImpostaNTC08Approccio2(m_cas.Count - 1, False, False)
    End Sub
    ''' <summary>Accoda una copia del caso i.</summary>
    Public Sub CasDuplica(ByVal i As Integer)
        ' The copy is appended at the end, so existing indices do not shift; an index outside the
        ' list makes List throw.
        m_cas.Add(CopiaCaso(m_cas(i)))
    End Sub
    Private Shared Function CopiaCaso(ByVal c As Caso) As Caso
        ' Copia copies every public field, Sol included, so the copy would share the original's
        ' list of load rows; the next line replaces it with a new list.
        Dim n As Caso = XmlCampi.Copia(c)
        n.Sol = New List(Of Sollecitazione)
        For Each s As Sollecitazione In c.Sol
            ' Each row is copied by field, so editing a row of the duplicate does not change the
            ' original case.
            n.Sol.Add(XmlCampi.Copia(s))
        Next
        Return n
    End Function
    Public Property CasNome(ByVal i As Integer) As String
        Get
            Return m_cas(i).Nome
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so Nome is never Nothing for the XML writer or
            ' for name comparisons.
            m_cas(i).Nome = If(value, String.Empty)
        End Set
    End Property
    Public Property CasTipoVerificaGeo(ByVal i As Integer) As Geo.Comportamento
        Get
            Return m_cas(i).TipoGeo
        End Get
        Set(ByVal value As Geo.Comportamento)
            m_cas(i).TipoGeo = value
        End Set
    End Property
    Public Property CasTipoVerificaEqu(ByVal i As Integer) As ModIperFond.ModTipoVerificaEqu
        Get
            Return m_cas(i).TipoEqu
        End Get
        Set(ByVal value As ModIperFond.ModTipoVerificaEqu)
            m_cas(i).TipoEqu = value
        End Set
    End Property
    ''' <summary>Numero dei casi con le verifiche geotecniche di tipo t.</summary>
    Public Function CasNumeroTipoVerificaGeo(ByVal t As Geo.Comportamento) As Integer
        ' FindAll builds a temporary list only to count it; the result is 0 when no case has that
        ' verification type.
        Return m_cas.FindAll(Function(c As Caso) c.TipoGeo = t).Count
    End Function
    ''' <summary>Numero dei casi con le verifiche di equilibrio di tipo t.</summary>
    Public Function CasNumeroTipoVerificaEqu(ByVal t As ModIperFond.ModTipoVerificaEqu) As Integer
        Return m_cas.FindAll(Function(c As Caso) c.TipoEqu = t).Count
    End Function
    Public Property CasAggiungiPesoProprioFondazione(ByVal i As Integer) As Boolean
        Get
            Return m_cas(i).PesoProprioFondazione
        End Get
        Set(ByVal value As Boolean)
            m_cas(i).PesoProprioFondazione = value
        End Set
    End Property
    Public Property CasAggiungiPesoProprioSottofondo(ByVal i As Integer) As Boolean
        Get
            Return m_cas(i).PesoProprioSottofondo
        End Get
        Set(ByVal value As Boolean)
            m_cas(i).PesoProprioSottofondo = value
        End Set
    End Property
    Public Property CasSismaAttivo(ByVal i As Integer) As Boolean
        Get
            Return m_cas(i).SismaAttivo
        End Get
        Set(ByVal value As Boolean)
            m_cas(i).SismaAttivo = value
        End Set
    End Property
    ''' <summary>Coefficiente sismico orizzontale secondo X (forze d'inerzia e fattori sismici).</summary>
    Public Property CasSismaKhX(ByVal i As Integer) As Double
        Get
            Return m_cas(i).SismaKhX
        End Get
        Set(ByVal value As Double)
            m_cas(i).SismaKhX = value
        End Set
    End Property
    Public Property CasSismaKhY(ByVal i As Integer) As Double
        Get
            Return m_cas(i).SismaKhY
        End Get
        Set(ByVal value As Double)
            m_cas(i).SismaKhY = value
        End Set
    End Property

    ''' <summary>Coefficienti del caso: azioni, parametri del terreno e resistenze.</summary>
    Private Sub CasImposta(ByVal i As Integer, ByVal nome As String, ByVal ga As Double, ByVal gfi As Double, ByVal gcu As Double, _
                           ByVal fcp As Double, ByVal frs As Double, ByVal sisma As Boolean, ByVal azioni As Boolean)
        ' Only the name and coefficients change; the verification types, the load rows and
        ' SismaKhX/SismaKhY stay as they were, so a preset can be applied to a case that already
        ' has loads.
        With m_cas(i)
            .Nome = nome
            ' Every preset starts from limit states; only CasImpostaDM88 turns allowable stresses
            ' back on afterwards.
            .TensioniAmmissibili = False
            .GammaAzioni = ga
            .FattoreAzioni = azioni
            .GammaFi = gfi
            ' The same partial factor gfi is applied both to the friction angle and to effective
            ' cohesion; only the undrained strength has a separate factor gcu.
            .GammaCoe = gfi
            .GammaCu = gcu
            .FsCapPor = fcp
            .FsResSco = frs
            .SismaAttivo = sisma
        End With
    End Sub
    ''' <summary>D.M. 11/3/88: tensioni ammissibili, sicurezza 3 sul carico limite netto e 1.3 allo scorrimento.</summary>
    Public Sub CasImpostaDM88(ByVal i As Integer, ByVal sisma As Boolean)
        CasImposta(i, "D.M. 11/3/88", 1.0, 1.0, 1.0, 3.0, 1.3, sisma, False)
        ' This must come after CasImposta, which always resets TensioniAmmissibili to False.
        m_cas(i).TensioniAmmissibili = True
    End Sub
    ''' <summary>NTC 2008, approccio 1, combinazione 1 (A1+M1+R1).</summary>
    Public Sub CasImpostaNTC08Approccio1Comb1(ByVal i As Integer, ByVal sisma As Boolean, ByVal azioni As Boolean)
        CasImposta(i, "SLU Appr.1 Comb.1", 1.3, 1.0, 1.0, 1.0, 1.0, sisma, azioni)
    End Sub
    ''' <summary>NTC 2008, approccio 1, combinazione 2 (A2+M2+R2).</summary>
    Public Sub CasImpostaNTC08Approccio1Comb2(ByVal i As Integer, ByVal sisma As Boolean, ByVal azioni As Boolean)
        CasImposta(i, "SLU Appr.1 Comb.2", 1.0, 1.25, 1.4, 1.8, 1.1, sisma, azioni)
    End Sub
    ''' <summary>NTC 2008, approccio 2 (A1+M1+R3).</summary>
    Public Sub CasImpostaNTC08Approccio2(ByVal i As Integer, ByVal sisma As Boolean, ByVal azioni As Boolean)
        CasImposta(i, "SLU Appr.2", 1.3, 1.0, 1.0, 2.3, 1.1, sisma, azioni)
    End Sub
    ''' <summary>NTC 2008, equilibrio di corpo rigido (EQU+M2).</summary>
    Public Sub CasImpostaNTC08Equilibrio(ByVal i As Integer, ByVal sisma As Boolean)
        CasImposta(i, "SLU EQU", 1.1, 1.25, 1.4, 1.0, 1.0, sisma, False)
    End Sub
    ''' <summary>
    ''' Coefficienti sismici orizzontali kh = betas amax/g (NTC 2008, 7.11.3.5.2) per categoria
    ''' topografica ct e di sottosuolo cs, Fo e ag (in g), moltiplicati per fx e fy nelle due
    ''' direzioni.
    ''' </summary>
    Public Sub CasImpostaNTC08SismaKh(ByVal i As Integer, ByVal ct As NorNTC14gen08.CategoriaTopografica, ByVal cs As NorNTC14gen08.CategoriaSottosuolo, _
                                      ByVal fo As Double, ByVal ag As Double, ByVal fx As Double, ByVal fy As Double)
        ' The maximum acceleration is ag scaled by the subsoil coefficient (which depends on cs,
        ' fo and ag) and by the topographic coefficient; ag is in g, so amax and kh are too.
        Dim amax As Double = ag * NorNTC14gen08.CoefSsCap3p2pV(cs, fo, ag) * NorNTC14gen08.CoefStCap3p2pVI(ct)
        Dim kh As Double = NorNTC14gen08.CoefBetaEsseCap7p11pI(ag, cs) * amax
        ' fx and fy scale the same kh per direction: with kh = 0.1, fx = 1 and fy = 0.3 the case
        ' gets SismaKhX = 0.1 and SismaKhY = 0.03; SismaAttivo is not changed here.
        m_cas(i).SismaKhX = kh * fx
        m_cas(i).SismaKhY = kh * fy
    End Sub

    Public Property CasSolNumero(ByVal i As Integer) As Integer
        Get
            Return m_cas(i).Sol.Count
        End Get
        Set(ByVal value As Integer)
            Dim l As List(Of Sollecitazione) = m_cas(i).Sol
            ' Same resizing rule as CasNumero: a negative count empties the list, and added rows
            ' have an empty name and all forces and moments at zero.
            While l.Count > Math.Max(value, 0)
                l.RemoveAt(l.Count - 1)
            End While
            While l.Count < value
                l.Add(New Sollecitazione)
            End While
        End Set
    End Property
    Public Sub CasSolAggiungi(ByVal i As Integer)
        m_cas(i).Sol.Add(New Sollecitazione)
    End Sub
    Public Property CasSolNome(ByVal i As Integer, ByVal j As Integer) As String
        Get
            Return m_cas(i).Sol(j).Nome
        End Get
        Set(ByVal value As String)
            m_cas(i).Sol(j).Nome = If(value, String.Empty)
        End Set
    End Property
    Public Property CasSolNorX(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_cas(i).Sol(j).NorX
        End Get
        Set(ByVal value As Double)
            m_cas(i).Sol(j).NorX = value
        End Set
    End Property
    Public Property CasSolNorY(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_cas(i).Sol(j).NorY
        End Get
        Set(ByVal value As Double)
            m_cas(i).Sol(j).NorY = value
        End Set
    End Property
    Public Property CasSolNorZ(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_cas(i).Sol(j).NorZ
        End Get
        Set(ByVal value As Double)
            m_cas(i).Sol(j).NorZ = value
        End Set
    End Property
    Public Property CasSolMomX(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_cas(i).Sol(j).MomX
        End Get
        Set(ByVal value As Double)
            m_cas(i).Sol(j).MomX = value
        End Set
    End Property
    Public Property CasSolMomY(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Return m_cas(i).Sol(j).MomY
        End Get
        Set(ByVal value As Double)
            m_cas(i).Sol(j).MomY = value
        End Set
    End Property
#End Region

    ''' <summary>Controlla i dati; falso, con i messaggi a eer, se le verifiche non si possono eseguire.</summary>
    Friend Function ControllaDati(ByVal eer As IErrAscoltatore) As Boolean
        Dim lx, ly As Double
        FonLati(False, lx, ly)
        ' Checked here because the setters may have been bypassed with ControllaOgniDatoInserito
        ' off; the plan size is read without the sub-base, so a negative overhang cannot hide a
        ' bad foundation size.
        If lx <= 0.0 OrElse ly <= 0.0 Then
            eer.Errore("Le dimensioni della fondazione devono essere positive.")
            Return False
        End If
        ' The bearing level is computed once, since it does not depend on the case; the
        ' stratigraphy must contain it only when at least one case runs geotechnical
        ' verifications.
        Dim zp As Double = FonQuotaPosa
        For Each c As Caso In m_cas
            ' A negative StrIndiceQuota is treated as a level outside the stratigraphy; the check
            ' stops at the first such case, so eer gets at most one message, and with no cases
            ' only the size check applies.
            If c.TipoGeo <> Geo.Comportamento.GeoNoVerifica AndAlso StrIndiceQuota(zp) < 0 Then
                eer.Errore("La stratigrafia non comprende la quota del piano di posa della fondazione.")
                Return False
            End If
        Next
        Return True
    End Function

#Region "Copia e XML"
    Public Overrides Function Clone() As ModDati
        Dim d As New ModIperFondDati
        ' CopiaStrati copies the inherited strata and water tables; the foundation and the cases
        ' are copied below, so the clone shares no Fondazione, Caso or Sollecitazione object with
        ' this instance.
        CopiaStrati(d)
        d.m_fon = XmlCampi.Copia(m_fon)
        For Each c As Caso In m_cas
            d.m_cas.Add(CopiaCaso(c))
        Next
        Return d
    End Function

    Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        ' ApriElemento leaves the element open so that strata and cases can be written as
        ' children; fields of class type, such as the Sol list, are not written as attributes,
        ' which is why the rows are written below as child elements.
        XmlCampi.ApriElemento(wrt, ns_uri, "ModIperFondDati", m_fon)
        ScriviStratiXml(wrt, ns_uri)
        For Each c As Caso In m_cas
            ' Each case is an open element holding its Sollecitazione rows and must be closed
            ' after them, before the next case.
            XmlCampi.ApriElemento(wrt, ns_uri, "Caso", c)
            For Each s As Sollecitazione In c.Sol
                XmlCampi.Scrivi(wrt, ns_uri, "Sollecitazione", s)
            Next
            wrt.WriteEndElement()
        Next
        ' This closes the ModIperFondDati element opened by ApriElemento, after strata and cases.
        wrt.WriteEndElement()
    End Sub

    Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        ' Strata, water tables and cases are emptied first so that reading replaces the content
        ' instead of appending to it; m_fon is instead read in place, so a foundation attribute
        ' missing from the XML keeps its current value.
        m_str.Clear()
        m_fal.Clear()
        m_cas.Clear()
        XmlCampi.LeggiConFigli(rdr, "ModIperFondDati", m_fon, _
            Sub(r As XmlReader)
                ' Children claimed by LeggiStratiXml are strata or water tables; any other element
                ' that is not a Caso is skipped, so unknown elements do not stop the reading.
                If LeggiStratiXml(r) Then Return
                If r.LocalName <> "Caso" Then
                    r.Skip()
                    Return
                End If
                ' A new Caso starts from its field initializers, so attributes missing from the
                ' XML take those defaults rather than those of an NTC preset.
                Dim c As New Caso
                XmlCampi.LeggiConFigli(r, "Caso", c, _
                    Sub(rs As XmlReader)
                        ' Every child of a Caso is read as a Sollecitazione; a child with any
                        ' other name makes LeggiAttributi throw ErrXmlConvNomeElementoException.
                        Dim s As New Sollecitazione
                        XmlCampi.Leggi(rs, "Sollecitazione", s)
                        c.Sol.Add(s)
                    End Sub)
                ' The case is appended only after its rows have been read, so the file order of
                ' the cases gives the indices used by every Cas member.
                m_cas.Add(c)
            End Sub)
    End Sub
#End Region

End Class
