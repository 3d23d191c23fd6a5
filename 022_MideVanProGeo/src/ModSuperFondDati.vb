Imports System.Xml

''' <summary>
''' Dati della fondazione superficiale nastriforme (sezione nel piano x-z, lunghezza L normale al
''' piano): geometria della fondazione e del sottofondo, terreno omogeneo con la falda, norma e
''' coefficienti di sicurezza, condizioni di carico. Le azioni di ogni condizione (N verso il basso
''' positivo, H secondo x, M attorno all'asse normale al piano, orario positivo) sono applicate al
''' centro della sommità della fondazione; il peso proprio si aggiunge nel calcolo.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModSuperFondDati
    Inherits ModDati

    ''' <summary>Geometria della fondazione e del sottofondo.</summary>
    <Serializable()> _
    Public NotInheritable Class DatiFondazione
        ''' <summary>Ascissa del centro e quota della sommità della fondazione.</summary>
        Public X0 As Double = 0.0
        Public Z0 As Double = 0.0
        Public Base As Double = 200.0
        Public Altezza As Double = 50.0
        ''' <summary>Lunghezza della fondazione normale al piano della sezione.</summary>
        Public Lunghezza As Double = 1000.0
        ''' <summary>Inclinazione del piano di posa sull'orizzontale [°].</summary>
        Public Inclinazione As Double = 0.0
        Public SottofondoAltezza As Double = 0.0
        Public SottofondoFuoriuscita As Double = 0.0
        Public PesoDiVolume As Double = 0.0025
        Public PesoDiVolumeSottofondo As Double = 0.0024

        ''' <summary>Larghezza del piano di posa (fondazione più le fuoriuscite del sottofondo).</summary>
        Public ReadOnly Property BaseSot() As Double
            Get
                If SottofondoAltezza > 0.0 Then Return Base + 2.0 * SottofondoFuoriuscita
                Return Base
            End Get
        End Property
        Public ReadOnly Property XMinFon() As Double
            Get
                Return X0 - 0.5 * Base
            End Get
        End Property
        Public ReadOnly Property XMaxFon() As Double
            Get
                Return X0 + 0.5 * Base
            End Get
        End Property
        Public ReadOnly Property XMinSot() As Double
            Get
                Return X0 - 0.5 * BaseSot
            End Get
        End Property
        Public ReadOnly Property XMaxSot() As Double
            Get
                Return X0 + 0.5 * BaseSot
            End Get
        End Property
        ''' <summary>Quota del piano di posa (base del sottofondo, o della fondazione senza sottofondo).</summary>
        Public ReadOnly Property Z0Sot() As Double
            Get
                Return Z0 - Altezza - Math.Max(SottofondoAltezza, 0.0)
            End Get
        End Property
        Public ReadOnly Property ZminSot() As Double
            Get
                Return Z0Sot
            End Get
        End Property
        Public ReadOnly Property PuntoInferioreSinistroSot() As G2dPunto
            Get
                Return New G2dPunto(XMinSot, Z0Sot)
            End Get
        End Property
        Public ReadOnly Property PuntoInferioreDestroSot() As G2dPunto
            Get
                Return New G2dPunto(XMaxSot, Z0Sot)
            End Get
        End Property
        ''' <summary>Peso proprio di fondazione e sottofondo.</summary>
        Public ReadOnly Property Peso() As Double
            Get
                Return (PesoDiVolume * Base * Altezza + PesoDiVolumeSottofondo * BaseSot * Math.Max(SottofondoAltezza, 0.0)) * Lunghezza
            End Get
        End Property
    End Class

    ''' <summary>Terreno omogeneo, dal piano campagna Z0 in giù, con l'eventuale falda.</summary>
    <Serializable()> _
    Public NotInheritable Class DatiTerreno
        Public Z0 As Double = 0.0
        ''' <summary>Inclinazione del piano campagna [°].</summary>
        Public Inclinazione As Double = 0.0
        Public Fi As Double = 30.0
        Public Coe As Double = 0.0
        ''' <summary>Resistenza al taglio non drenata.</summary>
        Public Cu As Double = 0.0
        Public Gd As Double = 0.0018
        Public Gt As Double = 0.002
        ''' <summary>Modulo di taglio (0: indice di rigidezza non calcolato).</summary>
        Public ModG As Double = 0.0
        Public FaldaAttiva As Boolean = False
        Public FaldaQuota As Double = 0.0
        Public FaldaGw As Double = 0.000981

        ''' <summary>
        ''' Tensione verticale efficace alla quota z: il peso del terreno sopra la falda è
        ''' moltiplicato per cs, quello immerso per ci. Sopra il piano campagna vale zero.
        ''' </summary>
        Public Function TensSigma1v0(ByVal z As Double, ByVal cs As Double, ByVal ci As Double) As Double
            If z >= Z0 Then Return 0.0
            If Not FaldaAttiva OrElse FaldaQuota <= z Then Return Gd * cs * (Z0 - z)
            Dim zf As Double = Math.Min(FaldaQuota, Z0)
            Return Gd * cs * (Z0 - zf) + (Gt - FaldaGw) * ci * (zf - z)
        End Function
    End Class

    ''' <summary>Coefficienti del D.M. 11/3/88 (tensioni ammissibili).</summary>
    <Serializable()> _
    Public NotInheritable Class CoefDM88
        Public FsQAmm As Double = 3.0
        Public FsScorrimento As Double = 1.3
        Public SismaKh As Double = 0.0
    End Class

    ''' <summary>Coefficienti parziali di EN 1997-1 (approccio 2: A1+M1+R2).</summary>
    <Serializable()> _
    Public NotInheritable Class CoefEC7
        Public GammaFi As Double = 1.0
        Public GammaCoe As Double = 1.0
        Public GammaCu As Double = 1.0
        Public GammaRv As Double = 1.4
        Public GammaRh As Double = 1.1

        ''' <summary>Angolo di resistenza di progetto: atan(tan fi / GammaFi).</summary>
        Public Function Fid(ByVal fi As Double) As Double
            Return Math.Atan(Math.Tan(fi * Math.PI / 180.0) / GammaFi) * 180.0 / Math.PI
        End Function
        Public Function Coed(ByVal c As Double) As Double
            Return c / GammaCoe
        End Function
        Public Function Cud(ByVal cu As Double) As Double
            Return cu / GammaCu
        End Function
    End Class

    ''' <summary>Coefficienti parziali delle NTC 2008 (approccio 2: A1+M1+R3).</summary>
    <Serializable()> _
    Public NotInheritable Class CoefNTC08
        Public GammaFi As Double = 1.0
        Public GammaCoe As Double = 1.0
        Public GammaCu As Double = 1.0
        ''' <summary>Coefficiente del peso del terreno di ricoprimento (sovraccarico al piano di posa).</summary>
        Public CoefQt As Double = 1.0
        ''' <summary>Coefficiente del peso del terreno a fianco della fondazione.</summary>
        Public CoefGtGf As Double = 1.0
        ''' <summary>Coefficienti parziali delle resistenze: capacità portante e scorrimento.</summary>
        Public FsResCPo As Double = 2.3
        Public FsResSco As Double = 1.1
        Public SismaKh As Double = 0.0

        Public Function Fid(ByVal fi As Double) As Double
            Return Math.Atan(Math.Tan(fi * Math.PI / 180.0) / GammaFi) * 180.0 / Math.PI
        End Function
        Public Function Coed(ByVal c As Double) As Double
            Return c / GammaCoe
        End Function
        Public Function Cud(ByVal cu As Double) As Double
            Return cu / GammaCu
        End Function
    End Class

    ''' <summary>Condizione di carico: nome e azioni al centro della sommità della fondazione.</summary>
    <Serializable()> _
    Public NotInheritable Class DatiCondizione
        Public Nome As String = String.Empty
        Public N As Double
        Public H As Double
        Public M As Double
    End Class

    ''' <summary>Opzioni del modello che stanno con i dati (norma e metodo sismico).</summary>
    <Serializable()> _
    Private NotInheritable Class DatiGenerali
        Public Metodo As ModSuperFond.ModMetodo = ModSuperFond.ModMetodo.NTC08
        Public MetodoSisma As Geo.MCalFondSupFattoriSisma = Geo.MCalFondSupFattoriSisma.Nessuno
        Public SismaSoloNgamma As Boolean = False
    End Class

    Private m_gen As New DatiGenerali
    Private m_fon As New DatiFondazione
    Private m_ter As New DatiTerreno
    Private m_dm As New CoefDM88
    Private m_ec As New CoefEC7
    Private m_ntc As New CoefNTC08
    Private m_cnd As New List(Of DatiCondizione)

    Public ReadOnly Property Fondazione() As DatiFondazione
        Get
            Return m_fon
        End Get
    End Property
    Public ReadOnly Property Terreno() As DatiTerreno
        Get
            Return m_ter
        End Get
    End Property
    Public ReadOnly Property DatiDM88() As CoefDM88
        Get
            Return m_dm
        End Get
    End Property
    Public ReadOnly Property DatiEC7() As CoefEC7
        Get
            Return m_ec
        End Get
    End Property
    Public ReadOnly Property DatiNTC08() As CoefNTC08
        Get
            Return m_ntc
        End Get
    End Property
    Public Property Metodo() As ModSuperFond.ModMetodo
        Get
            Return m_gen.Metodo
        End Get
        Set(ByVal value As ModSuperFond.ModMetodo)
            m_gen.Metodo = value
        End Set
    End Property
    Public Property MetodoSisma() As Geo.MCalFondSupFattoriSisma
        Get
            Return m_gen.MetodoSisma
        End Get
        Set(ByVal value As Geo.MCalFondSupFattoriSisma)
            m_gen.MetodoSisma = value
        End Set
    End Property
    ''' <summary>Vero se la riduzione sismica riguarda solo il termine di Ngamma.</summary>
    Public Property SismaSoloNgamma() As Boolean
        Get
            Return m_gen.SismaSoloNgamma
        End Get
        Set(ByVal value As Boolean)
            m_gen.SismaSoloNgamma = value
        End Set
    End Property

#Region "Condizioni"
    Public ReadOnly Property CndNumero() As Integer
        Get
            Return m_cnd.Count
        End Get
    End Property
    ''' <summary>Nome della condizione i.</summary>
    Default Public Property CndNome(ByVal i As Integer) As String
        Get
            Return m_cnd(i).Nome
        End Get
        Set(ByVal value As String)
            m_cnd(i).Nome = value
        End Set
    End Property
    Public Property CndN(ByVal i As Integer) As Double
        Get
            Return m_cnd(i).N
        End Get
        Set(ByVal value As Double)
            m_cnd(i).N = value
        End Set
    End Property
    Public Property CndH(ByVal i As Integer) As Double
        Get
            Return m_cnd(i).H
        End Get
        Set(ByVal value As Double)
            m_cnd(i).H = value
        End Set
    End Property
    Public Property CndM(ByVal i As Integer) As Double
        Get
            Return m_cnd(i).M
        End Get
        Set(ByVal value As Double)
            m_cnd(i).M = value
        End Set
    End Property
    ''' <summary>Accoda una condizione di carico.</summary>
    Public Sub CndAggiungi(ByVal nome As String, ByVal n As Double, ByVal h As Double, ByVal m As Double)
        Dim c As New DatiCondizione
        c.Nome = nome
        c.N = n
        c.H = h
        c.M = m
        m_cnd.Add(c)
    End Sub
#End Region

    ''' <summary>Controlla i dati; falso, con i messaggi inviati a eer, se non si possono verificare.</summary>
    Friend Function ControllaDati(ByVal eer As IErrAscoltatore) As Boolean
        Dim ok As Boolean = True
        If m_fon.Base <= 0.0 OrElse m_fon.Lunghezza <= 0.0 Then
            eer.Errore("La base e la lunghezza della fondazione devono essere positive.")
            ok = False
        End If
        If m_fon.Altezza < 0.0 OrElse m_fon.SottofondoAltezza < 0.0 OrElse m_fon.SottofondoFuoriuscita < 0.0 Then
            eer.Errore("Le altezze di fondazione e sottofondo e la fuoriuscita non possono essere negative.")
            ok = False
        End If
        If m_ter.Fi < 0.0 OrElse m_ter.Fi >= 90.0 OrElse m_ter.Coe < 0.0 OrElse m_ter.Cu < 0.0 Then
            eer.Errore("I parametri di resistenza del terreno non sono adatti.")
            ok = False
        End If
        If m_ter.Gd <= 0.0 OrElse m_ter.Gt <= 0.0 Then
            eer.Errore("I pesi di volume del terreno devono essere positivi.")
            ok = False
        End If
        Return ok
    End Function

    Public Overrides Function Clone() As ModDati
        Dim d As New ModSuperFondDati
        d.ControllaOgniDatoInserito = Me.ControllaOgniDatoInserito
        d.m_gen = XmlCampi.Copia(m_gen)
        d.m_fon = XmlCampi.Copia(m_fon)
        d.m_ter = XmlCampi.Copia(m_ter)
        d.m_dm = XmlCampi.Copia(m_dm)
        d.m_ec = XmlCampi.Copia(m_ec)
        d.m_ntc = XmlCampi.Copia(m_ntc)
        For Each c As DatiCondizione In m_cnd
            d.m_cnd.Add(XmlCampi.Copia(c))
        Next
        Return d
    End Function

#Region "XML"
    Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        XmlCampi.ApriElemento(wrt, ns_uri, "ModSuperFondDati", m_gen)
        XmlCampi.Scrivi(wrt, ns_uri, "Fondazione", m_fon)
        XmlCampi.Scrivi(wrt, ns_uri, "Terreno", m_ter)
        XmlCampi.Scrivi(wrt, ns_uri, "DM88", m_dm)
        XmlCampi.Scrivi(wrt, ns_uri, "EC7", m_ec)
        XmlCampi.Scrivi(wrt, ns_uri, "NTC08", m_ntc)
        For Each c As DatiCondizione In m_cnd
            XmlCampi.Scrivi(wrt, ns_uri, "Condizione", c)
        Next
        wrt.WriteEndElement()
    End Sub

    Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        m_cnd.Clear()
        XmlCampi.LeggiConFigli(rdr, "ModSuperFondDati", m_gen, _
            Sub(r As XmlReader)
                Select Case r.LocalName
                    Case "Fondazione" : XmlCampi.Leggi(r, "Fondazione", m_fon)
                    Case "Terreno" : XmlCampi.Leggi(r, "Terreno", m_ter)
                    Case "DM88" : XmlCampi.Leggi(r, "DM88", m_dm)
                    Case "EC7" : XmlCampi.Leggi(r, "EC7", m_ec)
                    Case "NTC08" : XmlCampi.Leggi(r, "NTC08", m_ntc)
                    Case "Condizione"
                        Dim c As New DatiCondizione
                        XmlCampi.Leggi(r, "Condizione", c)
                        m_cnd.Add(c)
                    Case Else : r.Skip()
                End Select
            End Sub)
    End Sub
#End Region

End Class

''' <summary>Opzioni delle verifiche della fondazione superficiale.</summary>
<Serializable()> _
Public NotInheritable Class ModSuperFondOpzioni
    Inherits ModOpzioni

    <Serializable()> _
    Private NotInheritable Class Campi
        Public VerificheDrenate As Boolean = True
        Public VerificheNonDrenate As Boolean = False
        Public ResistenzaLaterale As Boolean = False
    End Class

    Private m_c As New Campi

    ''' <summary>Esegue le verifiche in condizioni drenate.</summary>
    Public Property VerificheDrenate() As Boolean
        Get
            Return m_c.VerificheDrenate
        End Get
        Set(ByVal value As Boolean)
            m_c.VerificheDrenate = value
        End Set
    End Property
    ''' <summary>Esegue le verifiche in condizioni non drenate (con la resistenza Cu del terreno).</summary>
    Public Property VerificheNonDrenate() As Boolean
        Get
            Return m_c.VerificheNonDrenate
        End Get
        Set(ByVal value As Boolean)
            m_c.VerificheNonDrenate = value
        End Set
    End Property
    ''' <summary>Considera nello scorrimento la resistenza passiva del terreno a fianco della fondazione.</summary>
    Public Property ResistenzaLaterale() As Boolean
        Get
            Return m_c.ResistenzaLaterale
        End Get
        Set(ByVal value As Boolean)
            m_c.ResistenzaLaterale = value
        End Set
    End Property

    Public Overrides Function Clone() As ModOpzioni
        Dim o As New ModSuperFondOpzioni
        o.m_c = XmlCampi.Copia(m_c)
        Return o
    End Function

    Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        XmlCampi.Scrivi(wrt, ns_uri, "ModSuperFondOpzioni", m_c)
    End Sub

    Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        XmlCampi.Leggi(rdr, "ModSuperFondOpzioni", m_c)
    End Sub

End Class
