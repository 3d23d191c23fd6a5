''' <summary>
''' Analisi 2D di caduta massi con il metodo "lumped mass": il masso è un punto dotato di massa che
''' si muove in volo (parabola) o ad attrito lungo il profilo del pendio; negli urti con il profilo
''' e con le barriere la velocità normale è ridotta del coefficiente Rn e quella tangenziale del
''' coefficiente Rt, nello scivolamento la resistenza è data dall'angolo di attrito Delta.
''' Unità: lunghezze in cm, tempi in s, velocità in cm/s, accelerazioni in cm/s², densità in
''' kg/cm³, masse in kg, energie in J.
''' </summary>
Public Class GeoCadutaMassi2D

#Region "Tipi"

    ''' <summary>Comportamento di una barriera all'urto.</summary>
    Public Enum TipoBarriera
        ''' <summary>Anelastica (Rn = 0, Rt = 0): il masso si arresta sulla barriera.</summary>
        Solida = 0
        ''' <summary>Il masso attraversa la barriera, che ne registra l'energia.</summary>
        SfondamentoConsentito = 1
        ''' <summary>Urto con i coefficienti del tipo di terreno della barriera.</summary>
        Plastica = 2
    End Enum

    ''' <summary>Origine dei massi: un punto o un segmento su cui sono distribuiti.</summary>
    Public Enum TipoOrigine
        Punto = 0
        Segmento = 1
    End Enum

    ''' <summary>
    ''' Scarto dei parametri: nessuno (valori medi), estratto una volta per la vita di un masso
    ''' (Normale) o ad ogni evento (SiDallaMedia), con distribuzione normale.
    ''' </summary>
    Public Enum TipoScarto
        No = 0
        Normale = 1
        SiDallaMedia = 2
    End Enum

    ''' <summary>Tipo di un evento della traiettoria.</summary>
    Public Enum TipoEvento
        Origine = 0
        CollisioneSuSegmento = 1
        CollisioneSuBarriera = 2
        DistaccoDaSegmento = 3
        InversioneMoto = 4
        Arresto = 5
    End Enum

    ''' <summary>Moto che segue un evento.</summary>
    Public Enum TipoMoto
        Nessuno = 0
        Volo = 1
        Attritivo = 2
    End Enum

    ''' <summary>Causa della fine di una traiettoria.</summary>
    Public Enum TipoArresto
        Nessuno = 0
        EsecuzioneErrore = 1
        EnergiaTrasversaleInsufficiente = 2
        ModuloVelocitàInsufficiente = 3
        RaggiuntoLimiteAreaAnalisi = 4
        RaggiuntoMinimoAltezza = 5
        SuperamentoTempoMaxConsentito = 6
        SuperamentoNumeroMaxEventi = 7
    End Enum

    ''' <summary>Tipo di terreno: coefficienti di restituzione e angolo di attrito [°] con le deviazioni standard.</summary>
    Public Class DatiTerreno
        Public Nome As String = String.Empty
        Public Rn As Double
        Public DevRn As Double
        Public Rt As Double
        Public DevRt As Double
        Public Delta As Double
        Public DevDelta As Double
    End Class

    ''' <summary>Profilo del pendio: vertici da sinistra verso destra, ciascuno con il terreno del segmento che inizia da esso.</summary>
    Public Class DatiProfilo
        Private m_v As New List(Of G2dPunto)
        Private m_t As New List(Of Integer)

        Public Sub Svuota()
            m_v.Clear()
            m_t.Clear()
        End Sub

        Public Sub AggiungiVertice(ByVal p As G2dPunto, ByVal terreno As Integer)
            m_v.Add(p)
            m_t.Add(terreno)
        End Sub

        Public ReadOnly Property NumeroVertici() As Integer
            Get
                Return m_v.Count
            End Get
        End Property

        Public ReadOnly Property Vertice(ByVal i As Integer) As G2dPunto
            Get
                Return m_v(i)
            End Get
        End Property

        Public ReadOnly Property Terreno(ByVal i As Integer) As Integer
            Get
                Return m_t(i)
            End Get
        End Property
    End Class

    Public Class DatiBarriera
        Public Nome As String = String.Empty
        Public Punto0 As G2dPunto
        Public Punto1 As G2dPunto
        Public Tipo As TipoBarriera = TipoBarriera.Solida
        Public TipoTerreno As Integer = -1
    End Class

    ''' <summary>Masso: diametro [cm], densità [kg/cm³], velocità iniziale [cm/s] e deviazioni standard.</summary>
    Public Class DatiMasso
        Public Diametro As Double
        Public DevDiametro As Double
        Public Densita As Double
        Public Velocita As G2dVettore
        Public DevVelocita As G2dVettore

        ''' <summary>Massa della sfera [kg].</summary>
        Public ReadOnly Property Massa() As Double
            Get
                Return Densita * Math.PI * Diametro ^ 3 / 6.0
            End Get
        End Property
    End Class

    Public Class DatiPuntoDisgaggio
        Public Tipo As TipoOrigine = TipoOrigine.Punto
        Public Punto0 As G2dPunto
        Public Punto1 As G2dPunto
        Public Masso As New DatiMasso
        Public NumeroMassi As Integer = 1
    End Class

    Public Class DatiOpzioni
        ''' <summary>Accelerazione di gravità [cm/s²].</summary>
        Public Gn As Double = 981.0
        Public MaxTempo As Double = 600.0
        Public MaxEventi As Integer = 2000
        Public ScartoOrigineMassi As TipoScarto = TipoScarto.No
        Public ScartoDiametroMassi As TipoScarto = TipoScarto.No
        Public ScartoVelocitaMassi As TipoScarto = TipoScarto.No
        Public ScartoRtTerreno As TipoScarto = TipoScarto.No
        Public ScartoRnTerreno As TipoScarto = TipoScarto.No
        Public ScartoDeltaTerreno As TipoScarto = TipoScarto.No
        ''' <summary>Passa da volo ad attrito se il tempo fra due rimbalzi è minore di questo [s].</summary>
        Public ScivolaTmin As Double
        ''' <summary>... o se la distanza del rimbalzo divisa per il diametro è minore di questo.</summary>
        Public ScivolaSmin As Double
        ''' <summary>... o se la velocità normale al profilo dopo l'urto è minore di questa [cm/s].</summary>
        Public ScivolaVmin As Double
        Public VelocitaArresto As Double = 0.00000001
        Public EnergiaArresto As Double = 0.00000001
        Public CalcoloParallelo As Boolean
    End Class

    ''' <summary>Evento della traiettoria e moto che lo segue fino all'evento successivo.</summary>
    Public Class DatiEvento
        Public Tipo As TipoEvento
        ''' <summary>Segmento del profilo o barriera dell'evento, -1 se nessuno.</summary>
        Public Indice As Integer = -1
        ''' <summary>Segmento del profilo su cui scivola il masso dopo l'evento, -1 in volo.</summary>
        Public Segmento As Integer = -1
        Public Punto As G2dPunto
        Public Tempo As Double
        Public Velocita0 As G2dVettore
        Public Velocita1 As G2dVettore
        ''' <summary>Accelerazione del moto che segue l'evento.</summary>
        Public Accelerazione As G2dVettore
        Public Moto1 As TipoMoto
        Public Energia0 As Double
        Public Energia1 As Double
        Public ParamRn As Double
        Public ParamRt As Double
        Public ParamDelta1 As Double
    End Class

    Public Class DatiTraiettoria
        Friend m_ev As New List(Of DatiEvento)
        Public Masso As New DatiMasso
        Public Arresto As TipoArresto = TipoArresto.Nessuno

        Public ReadOnly Property NumeroEventi() As Integer
            Get
                Return m_ev.Count
            End Get
        End Property

        Public ReadOnly Property Evento(ByVal i As Integer) As DatiEvento
            Get
                Return m_ev(i)
            End Get
        End Property
    End Class

    Public Class InsTraiettorie
        Friend m_tr As New List(Of DatiTraiettoria)

        Public ReadOnly Property NumeroTraiettorie() As Integer
            Get
                Return m_tr.Count
            End Get
        End Property

        Public ReadOnly Property Traiettoria(ByVal i As Integer) As DatiTraiettoria
            Get
                Return m_tr(i)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Valori estremi dei passaggi delle traiettorie per una sezione verticale: energia cinetica
    ''' [J], velocità [cm/s], altezza sul profilo [cm]; l'indice della traiettoria è -1 se nessuna
    ''' traiettoria passa dalla sezione.
    ''' </summary>
    Public Class DatiSezione
        Public X As Double
        Public NumTr As Integer
        Public IndMaxEcin As Integer = -1
        Public MaxEcin As Double
        Public IndMinEcin As Integer = -1
        Public MinEcin As Double
        Public IndMaxVtr As Integer = -1
        Public MaxVtr As Double
        Public IndMinVtr As Integer = -1
        Public MinVtr As Double
        Public IndMaxHpr As Integer = -1
        Public MaxHpr As Double
        Public IndMinHpr As Integer = -1
        Public MinHpr As Double
    End Class

    Public Class InsSezioni
        Friend m_sz As New List(Of DatiSezione)

        Public ReadOnly Property NumeroSezioni() As Integer
            Get
                Return m_sz.Count
            End Get
        End Property

        Public ReadOnly Property Sezione(ByVal i As Integer) As DatiSezione
            Get
                Return m_sz(i)
            End Get
        End Property
    End Class

    ''' <summary>Massima energia d'urto [J] su ogni barriera.</summary>
    Public Class InsBarriere
        Friend m_em As New List(Of Double)

        Public ReadOnly Property MaxEcin(ByVal i As Integer) As Double
            Get
                Return m_em(i)
            End Get
        End Property
    End Class

    ''' <summary>Risultati dell'analisi.</summary>
    Public Class DatiAnalisi
        Public DatiTraiettorie As New InsTraiettorie
        Public DatiSezioni As New InsSezioni
        Public DatiBarriere As New InsBarriere

        ''' <summary>Durata della traiettoria im [s].</summary>
        Public Function TempoTraiettoria(ByVal im As Integer) As Double
            Dim tr As DatiTraiettoria = DatiTraiettorie.Traiettoria(im)
            If tr.NumeroEventi = 0 Then Return 0
            Return tr.Evento(tr.NumeroEventi - 1).Tempo
        End Function

        ''' <summary>Durata del tratto fra l'evento iev e il successivo [s].</summary>
        Public Function TempoTraiettoria(ByVal im As Integer, ByVal iev As Integer) As Double
            Dim tr As DatiTraiettoria = DatiTraiettorie.Traiettoria(im)
            If iev + 1 >= tr.NumeroEventi Then Return 0
            Return tr.Evento(iev + 1).Tempo - tr.Evento(iev).Tempo
        End Function

        ''' <summary>Durata della traiettoria più lunga [s].</summary>
        Public Function TempoMassimo() As Double
            Dim t As Double = 0
            For i As Integer = 0 To DatiTraiettorie.NumeroTraiettorie - 1
                t = Math.Max(t, TempoTraiettoria(i))
            Next i
            Return t
        End Function

        ''' <summary>Posizione, velocità ed energia cinetica al tempo t contato dall'evento iev.</summary>
        Public Sub PuntoSuTraiettoriaEvento(ByVal im As Integer, ByVal iev As Integer, ByVal t As Double, ByRef Xt As G2dPunto, ByRef Vt As G2dVettore, ByRef P As Double)
            Dim tr As DatiTraiettoria = DatiTraiettorie.Traiettoria(im)
            Dim ev As DatiEvento = tr.Evento(iev)
            Xt = ev.Punto + ev.Velocita1 * t + ev.Accelerazione * (0.5 * t * t)
            Vt = ev.Velocita1 + ev.Accelerazione * t
            P = EnergiaCinetica(tr.Masso.Massa, Vt)
        End Sub

        ''' <summary>
        ''' Posizione, velocità ed energia cinetica al tempo assoluto t, con l'indice dell'evento
        ''' del tratto; oltre la fine il masso resta nell'ultimo punto.
        ''' </summary>
        Public Sub PuntoSuTraiettoria(ByVal im As Integer, ByVal t As Double, ByRef Xt As G2dPunto, ByRef Vt As G2dVettore, ByRef P As Double, ByRef iev As Integer)
            Dim tr As DatiTraiettoria = DatiTraiettorie.Traiettoria(im)
            iev = -1
            If tr.NumeroEventi = 0 Then Exit Sub
            For i As Integer = tr.NumeroEventi - 1 To 0 Step -1
                If tr.Evento(i).Tempo <= t Then
                    iev = i
                    Exit For
                End If
            Next i
            If iev < 0 Then iev = 0
            If iev = tr.NumeroEventi - 1 Then
                Xt = tr.Evento(iev).Punto
                Vt = tr.Evento(iev).Velocita1
                P = EnergiaCinetica(tr.Masso.Massa, Vt)
            Else
                PuntoSuTraiettoriaEvento(im, iev, Math.Max(t - tr.Evento(iev).Tempo, 0), Xt, Vt, P)
            End If
        End Sub

        ''' <summary>Valore della grandezza g (0 tempo, 1 velocità, 2 energia, 3 distanza) per la traiettoria im, con l'evento in cui si raggiunge.</summary>
        Private Function Valore(ByVal im As Integer, ByVal g As Integer, ByRef iev As Integer) As Double
            Dim tr As DatiTraiettoria = DatiTraiettorie.Traiettoria(im)
            iev = Math.Max(tr.NumeroEventi - 1, 0)
            Select Case g
                Case 0
                    Return TempoTraiettoria(im)
                Case 3
                    If tr.NumeroEventi < 2 Then Return 0
                    Return Math.Abs(tr.Evento(tr.NumeroEventi - 1).Punto.x - tr.Evento(0).Punto.x)
                Case Else
                    Dim vm As Double = 0
                    For i As Integer = 0 To tr.NumeroEventi - 1
                        ' Massimi agli eventi e, nei voli, nel punto più basso del tratto.
                        Dim v As Double = Math.Max(tr.Evento(i).Velocita0.Modulo, tr.Evento(i).Velocita1.Modulo)
                        If i + 1 < tr.NumeroEventi Then v = Math.Max(v, tr.Evento(i + 1).Velocita0.Modulo)
                        If v > vm Then
                            vm = v
                            iev = i
                        End If
                    Next i
                    If g = 1 Then Return vm
                    Return EnergiaCinetica(tr.Masso.Massa, New G2dVettore(vm, 0))
            End Select
        End Function

        Private Sub Estremi(ByVal g As Integer, ByRef iwem As Integer, ByRef iwmm As Integer, ByRef wem As Double, ByRef iwer As Integer, ByRef iwdm As Integer, ByRef wdm As Double)
            iwem = -1 : iwdm = -1 : iwmm = -1 : iwer = -1
            wem = 0 : wdm = 0
            For i As Integer = 0 To DatiTraiettorie.NumeroTraiettorie - 1
                Dim iev As Integer
                Dim w As Double = Valore(i, g, iev)
                If iwem < 0 OrElse w > wem Then
                    iwem = i : iwmm = iev : wem = w
                End If
                If iwdm < 0 OrElse w < wdm Then
                    iwdm = i : iwer = iev : wdm = w
                End If
            Next i
        End Sub

        ''' <summary>
        ''' Traiettoria di durata massima (iwem, con l'evento finale iwmm e il valore wem) e
        ''' minima (iwdm, con l'evento iwer e il valore wdm).
        ''' </summary>
        Public Sub TraiettoriaTmax(ByRef iwem As Integer, ByRef iwmm As Integer, ByRef wem As Double, ByRef iwer As Integer, ByRef iwdm As Integer, ByRef wdm As Double)
            Estremi(0, iwem, iwmm, wem, iwer, iwdm, wdm)
        End Sub

        ''' <summary>Come TraiettoriaTmax per la velocità massima raggiunta da ogni traiettoria.</summary>
        Public Sub TraiettoriaVmax(ByRef iwem As Integer, ByRef iwmm As Integer, ByRef wem As Double, ByRef iwer As Integer, ByRef iwdm As Integer, ByRef wdm As Double)
            Estremi(1, iwem, iwmm, wem, iwer, iwdm, wdm)
        End Sub

        ''' <summary>Come TraiettoriaTmax per l'energia cinetica massima di ogni traiettoria.</summary>
        Public Sub TraiettoriaEmax(ByRef iwem As Integer, ByRef iwmm As Integer, ByRef wem As Double, ByRef iwer As Integer, ByRef iwdm As Integer, ByRef wdm As Double)
            Estremi(2, iwem, iwmm, wem, iwer, iwdm, wdm)
        End Sub

        ''' <summary>Come TraiettoriaTmax per la distanza orizzontale dall'origine.</summary>
        Public Sub TraiettoriaDmax(ByRef iwem As Integer, ByRef iwmm As Integer, ByRef wem As Double, ByRef iwer As Integer, ByRef iwdm As Integer, ByRef wdm As Double)
            Estremi(3, iwem, iwmm, wem, iwer, iwdm, wdm)
        End Sub

        Public Function TraiettoriaTmax(ByVal im As Integer) As Double
            Return Valore(im, 0, 0)
        End Function

        Public Function TraiettoriaVmax(ByVal im As Integer) As Double
            Return Valore(im, 1, 0)
        End Function

        Public Function TraiettoriaEmax(ByVal im As Integer) As Double
            Return Valore(im, 2, 0)
        End Function

        Public Function TraiettoriaDmax(ByVal im As Integer) As Double
            Return Valore(im, 3, 0)
        End Function
    End Class

#End Region

    Private Const NUM_SEZIONI As Integer = 101
    Private Const T_MIN As Double = 0.000001
    Private Const TOLL As Double = 0.000000001

    Private m_ter As New List(Of DatiTerreno)
    Private m_bar As New List(Of DatiBarriera)
    Private m_dis As New List(Of DatiPuntoDisgaggio)
    Private m_pro As New DatiProfilo
    Private m_opz As New DatiOpzioni

#Region "Dati"

    Public Sub SvuotaTerreni()
        m_ter.Clear()
    End Sub

    Public Sub AggiungiTerreno()
        m_ter.Add(New DatiTerreno)
    End Sub

    Public ReadOnly Property NumeroTerreni() As Integer
        Get
            Return m_ter.Count
        End Get
    End Property

    Public ReadOnly Property TipoTerreno(ByVal i As Integer) As DatiTerreno
        Get
            Return m_ter(i)
        End Get
    End Property

    Public ReadOnly Property Profilo() As DatiProfilo
        Get
            Return m_pro
        End Get
    End Property

    Public Sub SvuotaBarriere()
        m_bar.Clear()
    End Sub

    Public Sub AggiungiBarriera()
        m_bar.Add(New DatiBarriera)
    End Sub

    Public ReadOnly Property NumeroBarriere() As Integer
        Get
            Return m_bar.Count
        End Get
    End Property

    Public ReadOnly Property Barriera(ByVal i As Integer) As DatiBarriera
        Get
            Return m_bar(i)
        End Get
    End Property

    Public Sub SvuotaPuntiDisgaggio()
        m_dis.Clear()
    End Sub

    Public Sub AggiungiPuntoDisgaggio()
        m_dis.Add(New DatiPuntoDisgaggio)
    End Sub

    Public ReadOnly Property PuntoDisgaggio(ByVal i As Integer) As DatiPuntoDisgaggio
        Get
            Return m_dis(i)
        End Get
    End Property

    Public ReadOnly Property OpzioniDiCalcolo() As DatiOpzioni
        Get
            Return m_opz
        End Get
    End Property

#End Region

#Region "Calcolo"

    ''' <summary>Energia cinetica [J] di una massa [kg] alla velocità [cm/s].</summary>
    Public Shared Function EnergiaCinetica(ByVal massa As Double, ByVal v As G2dVettore) As Double
        Return 0.5 * massa * v.Modulo2 / 10000.0
    End Function

    ''' <summary>Numero casuale con distribuzione normale (Box-Muller).</summary>
    Private Shared Function Gauss(ByVal rnd As Random, ByVal media As Double, ByVal dev As Double) As Double
        If dev <= 0 Then Return media
        Dim u1 As Double = 1.0 - rnd.NextDouble()
        Dim u2 As Double = rnd.NextDouble()
        Return media + dev * Math.Sqrt(-2.0 * Math.Log(u1)) * Math.Cos(2.0 * Math.PI * u2)
    End Function

    ''' <summary>Parametri d'urto di un terreno per un evento, secondo lo scarto scelto.</summary>
    Private Structure ParamTerreno
        Public Rn As Double
        Public Rt As Double
        Public Delta As Double
    End Structure

    ''' <summary>Stato del calcolo di un masso.</summary>
    Private Class StatoMasso
        Public Rnd As Random
        ' Scarti fissi per la vita del masso, in deviazioni standard.
        Public ZRn As Double
        Public ZRt As Double
        Public ZDe As Double
        Public Tr As DatiTraiettoria
    End Class

    Private Function Parametri(ByVal st As StatoMasso, ByVal iter As Integer) As ParamTerreno
        Dim p As ParamTerreno
        If iter < 0 OrElse iter >= m_ter.Count Then Return p
        Dim te As DatiTerreno = m_ter(iter)
        p.Rn = ValoreScarto(st, m_opz.ScartoRnTerreno, te.Rn, te.DevRn, st.ZRn)
        p.Rt = ValoreScarto(st, m_opz.ScartoRtTerreno, te.Rt, te.DevRt, st.ZRt)
        p.Delta = ValoreScarto(st, m_opz.ScartoDeltaTerreno, te.Delta, te.DevDelta, st.ZDe)
        p.Rn = Math.Min(Math.Max(p.Rn, 0), 1)
        p.Rt = Math.Min(Math.Max(p.Rt, 0), 1)
        p.Delta = Math.Min(Math.Max(p.Delta, 0), 89.9)
        Return p
    End Function

    Private Shared Function ValoreScarto(ByVal st As StatoMasso, ByVal ts As TipoScarto, ByVal media As Double, ByVal dev As Double, ByVal zfisso As Double) As Double
        Select Case ts
            Case TipoScarto.Normale
                Return media + dev * zfisso
            Case TipoScarto.SiDallaMedia
                Return Gauss(st.Rnd, media, dev)
            Case Else
                Return media
        End Select
    End Function

    ''' <summary>
    ''' Calcola tutte le traiettorie e ne ricava i valori per sezioni e barriere.
    ''' </summary>
    Public Function CalcolaCadutaMassi() As DatiAnalisi
        If m_pro.NumeroVertici < 2 Then Throw New InvalidOperationException("Il profilo richiede almeno due vertici.")
        Dim ris As New DatiAnalisi

        ' Un masso dopo l'altro, ciascuno con il proprio generatore, così i risultati non
        ' dipendono dall'ordine del calcolo parallelo.
        Dim elenco As New List(Of Object())
        Dim nmas As Integer = 0
        For Each pd As DatiPuntoDisgaggio In m_dis
            For k As Integer = 0 To pd.NumeroMassi - 1
                elenco.Add(New Object() {pd, k, nmas})
                nmas += 1
            Next k
        Next pd
        Dim trs(nmas - 1) As DatiTraiettoria
        Dim calc As Action(Of Integer) = Sub(i As Integer)
                                             trs(i) = CalcolaMasso(DirectCast(elenco(i)(0), DatiPuntoDisgaggio), CInt(elenco(i)(1)), CInt(elenco(i)(2)))
                                         End Sub
        If m_opz.CalcoloParallelo Then
            Parallel.For(0, nmas, calc)
        Else
            For i As Integer = 0 To nmas - 1
                calc(i)
            Next i
        End If
        ris.DatiTraiettorie.m_tr.AddRange(trs)

        CalcolaSezioni(ris)
        CalcolaBarriere(ris)
        Return ris
    End Function

    Private Function CalcolaMasso(ByVal pd As DatiPuntoDisgaggio, ByVal k As Integer, ByVal seme As Integer) As DatiTraiettoria
        Dim st As New StatoMasso
        st.Rnd = New Random(seme + 1)
        st.ZRn = Gauss(st.Rnd, 0, 1)
        st.ZRt = Gauss(st.Rnd, 0, 1)
        st.ZDe = Gauss(st.Rnd, 0, 1)
        st.Tr = New DatiTraiettoria

        ' Masso e punto di partenza
        Dim ms As DatiMasso = st.Tr.Masso
        ms.Densita = pd.Masso.Densita
        ms.Diametro = pd.Masso.Diametro
        ms.Velocita = pd.Masso.Velocita
        If m_opz.ScartoDiametroMassi <> TipoScarto.No Then ms.Diametro = Math.Max(Gauss(st.Rnd, pd.Masso.Diametro, pd.Masso.DevDiametro), pd.Masso.Diametro * 0.01)
        If m_opz.ScartoVelocitaMassi <> TipoScarto.No Then
            ms.Velocita = New G2dVettore(Gauss(st.Rnd, pd.Masso.Velocita.u, pd.Masso.DevVelocita.u), Gauss(st.Rnd, pd.Masso.Velocita.v, pd.Masso.DevVelocita.v))
        End If
        Dim p0 As G2dPunto = pd.Punto0
        If pd.Tipo = TipoOrigine.Segmento Then
            Dim f As Double
            If m_opz.ScartoOrigineMassi <> TipoScarto.No Then
                f = st.Rnd.NextDouble()
            ElseIf pd.NumeroMassi > 1 Then
                f = k / CDbl(pd.NumeroMassi - 1)
            Else
                f = 0.5
            End If
            p0 = pd.Punto0 + (pd.Punto1 - pd.Punto0) * f
        End If

        Dim ev As New DatiEvento
        ev.Tipo = TipoEvento.Origine
        ev.Punto = p0
        ev.Tempo = 0
        ev.Velocita0 = ms.Velocita
        ev.Velocita1 = ms.Velocita
        ev.Energia0 = EnergiaCinetica(ms.Massa, ms.Velocita)
        ev.Energia1 = ev.Energia0
        ev.Moto1 = TipoMoto.Volo
        ev.Accelerazione = New G2dVettore(0, -m_opz.Gn)
        st.Tr.m_ev.Add(ev)

        Try
            Moto(st)
        Catch ex As Exception
            st.Tr.Arresto = TipoArresto.EsecuzioneErrore
        End Try
        Return st.Tr
    End Function

    ''' <summary>Segue il masso di evento in evento fino all'arresto.</summary>
    Private Sub Moto(ByVal st As StatoMasso)
        Dim tr As DatiTraiettoria = st.Tr
        Do
            Dim ev As DatiEvento = tr.m_ev(tr.m_ev.Count - 1)
            If tr.m_ev.Count >= m_opz.MaxEventi Then
                Arresta(st, TipoArresto.SuperamentoNumeroMaxEventi)
                Exit Do
            End If
            If ev.Tempo > m_opz.MaxTempo Then
                Arresta(st, TipoArresto.SuperamentoTempoMaxConsentito)
                Exit Do
            End If
            Dim nuovo As DatiEvento
            If ev.Moto1 = TipoMoto.Volo Then
                nuovo = Volo(st, ev)
            Else
                nuovo = Scivolamento(st, ev)
            End If
            If nuovo Is Nothing Then Exit Do
            tr.m_ev.Add(nuovo)
            If nuovo.Moto1 = TipoMoto.Nessuno Then Exit Do
            ' Criteri di arresto sul moto che segue l'evento
            If nuovo.Velocita1.Modulo < m_opz.VelocitaArresto Then
                Arresta(st, TipoArresto.ModuloVelocitàInsufficiente)
                Exit Do
            End If
            If nuovo.Energia1 < m_opz.EnergiaArresto Then
                Arresta(st, TipoArresto.EnergiaTrasversaleInsufficiente)
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>Chiude la traiettoria: l'ultimo evento diventa un arresto senza moto.</summary>
    Private Sub Arresta(ByVal st As StatoMasso, ByVal ta As TipoArresto)
        Dim ev As DatiEvento = st.Tr.m_ev(st.Tr.m_ev.Count - 1)
        If ev.Moto1 <> TipoMoto.Nessuno Then
            If st.Tr.m_ev.Count = 1 Then
                Dim ea As New DatiEvento
                ea.Tipo = TipoEvento.Arresto
                ea.Punto = ev.Punto
                ea.Tempo = ev.Tempo
                ea.Velocita0 = ev.Velocita1
                ea.Energia0 = ev.Energia1
                st.Tr.m_ev.Add(ea)
                ev = ea
            End If
            ev.Moto1 = TipoMoto.Nessuno
            ev.Velocita1 = G2dVettore.Zero
            ev.Accelerazione = G2dVettore.Zero
            ev.Energia1 = 0
        End If
        st.Tr.Arresto = ta
    End Sub

    Private Function Segmento(ByVal i As Integer, ByRef a As G2dPunto, ByRef b As G2dPunto) As Boolean
        a = m_pro.Vertice(i)
        b = m_pro.Vertice(i + 1)
        Return G2d.DistanzaPuntoPunto(a, b) > TOLL
    End Function

    ''' <summary>Normale unitaria a sinistra di a→b: con il profilo da sinistra a destra punta verso l'alto.</summary>
    Private Shared Function Normale(ByVal a As G2dPunto, ByVal b As G2dPunto) As G2dVettore
        Dim n As G2dVettore = (b - a).Ruotato90a()
        n.Versore()
        Return n
    End Function

    ''' <summary>
    ''' Primo tempo t &gt; 0 in cui il moto p0 + v t + a t²/2 attraversa il segmento a-b (con il
    ''' parametro sul segmento), -1 se non lo attraversa. Con soloEntrante conta solo
    ''' l'attraversamento verso il lato opposto alla normale.
    ''' </summary>
    Private Shared Function Attraversamento(ByVal p0 As G2dPunto, ByVal v As G2dVettore, ByVal acc As G2dVettore, ByVal a As G2dPunto, ByVal b As G2dPunto, ByVal soloEntrante As Boolean, ByRef par As Double) As Double
        Dim n As G2dVettore = Normale(a, b)
        Dim c0 As Double = n * (p0 - a)
        Dim c1 As Double = n * v
        Dim c2 As Double = 0.5 * (n * acc)
        Dim rad(1) As Double
        Dim nr As Integer = 0
        If Math.Abs(c2) < 0.000000000001 Then
            If Math.Abs(c1) > 0.000000000001 Then
                rad(0) = -c0 / c1
                nr = 1
            End If
        Else
            Dim dis As Double = c1 * c1 - 4 * c2 * c0
            If dis >= 0 Then
                Dim sq As Double = Math.Sqrt(dis)
                rad(0) = (-c1 - sq) / (2 * c2)
                rad(1) = (-c1 + sq) / (2 * c2)
                nr = 2
                If rad(0) > rad(1) Then
                    Dim tmp As Double = rad(0) : rad(0) = rad(1) : rad(1) = tmp
                End If
            End If
        End If
        Dim lg2 As Double = (b - a).Modulo2
        For i As Integer = 0 To nr - 1
            Dim t As Double = rad(i)
            If t <= T_MIN Then Continue For
            If soloEntrante AndAlso c1 + 2 * c2 * t >= 0 Then Continue For
            Dim p As G2dPunto = p0 + v * t + acc * (0.5 * t * t)
            par = ((p - a) * (b - a)) / lg2
            If par >= -TOLL AndAlso par <= 1 + TOLL Then Return t
        Next i
        Return -1
    End Function

    ''' <summary>Quota del profilo in x, NaN fuori dal profilo.</summary>
    Private Function QuotaProfilo(ByVal x As Double) As Double
        For i As Integer = 0 To m_pro.NumeroVertici - 2
            Dim a As G2dPunto = m_pro.Vertice(i), b As G2dPunto = m_pro.Vertice(i + 1)
            Dim x0 As Double = Math.Min(a.x, b.x), x1 As Double = Math.Max(a.x, b.x)
            If x >= x0 AndAlso x <= x1 Then
                If x1 - x0 < TOLL Then Return Math.Max(a.y, b.y)
                Return a.y + (b.y - a.y) * (x - a.x) / (b.x - a.x)
            End If
        Next i
        Return Double.NaN
    End Function

    Private Sub LimitiX(ByRef xmin As Double, ByRef xmax As Double, ByRef zmin As Double)
        xmin = Double.MaxValue : xmax = Double.MinValue : zmin = Double.MaxValue
        For i As Integer = 0 To m_pro.NumeroVertici - 1
            xmin = Math.Min(xmin, m_pro.Vertice(i).x)
            xmax = Math.Max(xmax, m_pro.Vertice(i).x)
            zmin = Math.Min(zmin, m_pro.Vertice(i).y)
        Next i
    End Sub

    ''' <summary>Nuovo evento nel punto p al tempo t, con la velocità prima dell'urto.</summary>
    Private Function NuovoEvento(ByVal st As StatoMasso, ByVal tipo As TipoEvento, ByVal ind As Integer, ByVal p As G2dPunto, ByVal t As Double, ByVal v0 As G2dVettore) As DatiEvento
        Dim ev As New DatiEvento
        ev.Tipo = tipo
        ev.Indice = ind
        ev.Punto = p
        ev.Tempo = t
        ev.Velocita0 = v0
        ev.Velocita1 = v0
        ev.Energia0 = EnergiaCinetica(st.Tr.Masso.Massa, v0)
        ev.Energia1 = ev.Energia0
        Return ev
    End Function

    ''' <summary>Fissa il moto che segue l'evento e l'energia dopo l'evento.</summary>
    Private Sub ImpostaMoto(ByVal st As StatoMasso, ByVal ev As DatiEvento, ByVal mt As TipoMoto, ByVal v1 As G2dVettore, ByVal acc As G2dVettore)
        ev.Moto1 = mt
        ev.Velocita1 = v1
        ev.Accelerazione = acc
        ev.Energia1 = EnergiaCinetica(st.Tr.Masso.Massa, v1)
    End Sub

    ''' <summary>Volo dall'evento ev fino al primo urto con il profilo o con una barriera.</summary>
    Private Function Volo(ByVal st As StatoMasso, ByVal ev As DatiEvento) As DatiEvento
        Dim g As New G2dVettore(0, -m_opz.Gn)
        Dim tmin As Double = Double.MaxValue, imin As Integer = -1, bar As Boolean = False
        Dim par As Double
        For i As Integer = 0 To m_pro.NumeroVertici - 2
            Dim a As G2dPunto, b As G2dPunto
            If Not Segmento(i, a, b) Then Continue For
            Dim t As Double = Attraversamento(ev.Punto, ev.Velocita1, g, a, b, True, par)
            If t > 0 AndAlso t < tmin Then
                tmin = t : imin = i : bar = False
            End If
        Next i
        For i As Integer = 0 To m_bar.Count - 1
            If ev.Tipo = TipoEvento.CollisioneSuBarriera AndAlso ev.Indice = i Then Continue For
            Dim t As Double = Attraversamento(ev.Punto, ev.Velocita1, g, m_bar(i).Punto0, m_bar(i).Punto1, False, par)
            If t > 0 AndAlso t < tmin Then
                tmin = t : imin = i : bar = True
            End If
        Next i

        ' Uscita dall'area: il masso oltrepassa le estremità del profilo senza urtarlo
        Dim xmin, xmax, zmin As Double
        LimitiX(xmin, xmax, zmin)
        Dim tusc As Double = Double.MaxValue
        If ev.Velocita1.u > TOLL Then tusc = (xmax - ev.Punto.x) / ev.Velocita1.u
        If ev.Velocita1.u < -TOLL Then tusc = (xmin - ev.Punto.x) / ev.Velocita1.u
        If imin < 0 OrElse tusc < tmin Then
            If tusc = Double.MaxValue Then
                ' Caduta verticale senza profilo sotto: si ferma alla quota minima del profilo
                tusc = Math.Sqrt(Math.Max(2 * (ev.Punto.y - zmin) / m_opz.Gn, 0) + (ev.Velocita1.v / m_opz.Gn) ^ 2) + ev.Velocita1.v / m_opz.Gn
            End If
            tusc = Math.Max(tusc, 0)
            Dim pu As G2dPunto = ev.Punto + ev.Velocita1 * tusc + g * (0.5 * tusc * tusc)
            Dim eu As DatiEvento = NuovoEvento(st, TipoEvento.Arresto, -1, pu, ev.Tempo + tusc, ev.Velocita1 + g * tusc)
            st.Tr.m_ev.Add(eu)
            eu.Moto1 = TipoMoto.Volo
            Arresta(st, TipoArresto.RaggiuntoLimiteAreaAnalisi)
            Return Nothing
        End If

        Dim pi As G2dPunto = ev.Punto + ev.Velocita1 * tmin + g * (0.5 * tmin * tmin)
        Dim vi As G2dVettore = ev.Velocita1 + g * tmin
        If bar Then
            Return UrtoBarriera(st, imin, pi, ev.Tempo + tmin, vi, -1)
        End If

        ' Urto sul segmento imin
        Dim sa As G2dPunto = m_pro.Vertice(imin), sb As G2dPunto = m_pro.Vertice(imin + 1)
        Dim n As G2dVettore = Normale(sa, sb)
        Dim tg As G2dVettore = sb - sa
        tg.Versore()
        Dim ne As DatiEvento = NuovoEvento(st, TipoEvento.CollisioneSuSegmento, imin, pi, ev.Tempo + tmin, vi)
        Dim pt As ParamTerreno = Parametri(st, m_pro.Terreno(imin))
        ne.ParamRn = pt.Rn : ne.ParamRt = pt.Rt : ne.ParamDelta1 = pt.Delta
        Dim vn As Double = -(vi * n) * pt.Rn
        Dim vt As Double = (vi * tg) * pt.Rt
        ' Da volo ad attrito: rimbalzo breve nel tempo, corto rispetto al diametro o lento
        Dim dist As Double = G2d.DistanzaPuntoPunto(ev.Punto, pi)
        Dim scivola As Boolean = tmin < m_opz.ScivolaTmin OrElse dist / Math.Max(st.Tr.Masso.Diametro, TOLL) < m_opz.ScivolaSmin OrElse vn < Math.Max(m_opz.ScivolaVmin, 0.001)
        If scivola Then
            ImpostaScivolamento(st, ne, imin, tg * vt)
        Else
            ImpostaMoto(st, ne, TipoMoto.Volo, n * vn + tg * vt, g)
        End If
        Return ne
    End Function

    ''' <summary>
    ''' Urto sulla barriera ib nel punto p al tempo t con velocità v; un masso che scivola sul
    ''' segmento iseg (-1 in volo) dopo l'urto continua a scivolarvi con la velocità lungo il
    ''' segmento.
    ''' </summary>
    Private Function UrtoBarriera(ByVal st As StatoMasso, ByVal ib As Integer, ByVal p As G2dPunto, ByVal t As Double, ByVal v As G2dVettore, ByVal iseg As Integer) As DatiEvento
        Dim g As New G2dVettore(0, -m_opz.Gn)
        Dim br As DatiBarriera = m_bar(ib)
        Dim ne As DatiEvento = NuovoEvento(st, TipoEvento.CollisioneSuBarriera, ib, p, t, v)
        Dim n As G2dVettore = Normale(br.Punto0, br.Punto1)
        ' Normale rivolta verso il lato da cui arriva il masso
        If v * n > 0 Then n = -n
        Dim tg As G2dVettore = n.Ruotato270a()
        Dim pt As ParamTerreno
        Select Case br.Tipo
            Case TipoBarriera.SfondamentoConsentito
                pt.Rn = 1 : pt.Rt = 1
                ne.ParamRn = 1 : ne.ParamRt = 1
                If iseg >= 0 Then
                    ImpostaScivolamento(st, ne, iseg, v)
                Else
                    ImpostaMoto(st, ne, TipoMoto.Volo, v, g)
                End If
                Return ne
            Case TipoBarriera.Plastica
                pt = Parametri(st, br.TipoTerreno)
            Case Else
                pt.Rn = 0 : pt.Rt = 0
        End Select
        ne.ParamRn = pt.Rn : ne.ParamRt = pt.Rt : ne.ParamDelta1 = pt.Delta
        Dim v1 As G2dVettore = n * (-(v * n) * pt.Rn) + tg * ((v * tg) * pt.Rt)
        If iseg >= 0 Then
            Dim d As G2dVettore = m_pro.Vertice(iseg + 1) - m_pro.Vertice(iseg)
            d.Versore()
            ImpostaScivolamento(st, ne, iseg, d * (v1 * d))
        Else
            ImpostaMoto(st, ne, TipoMoto.Volo, v1, g)
        End If
        Return ne
    End Function

    ''' <summary>Moto ad attrito lungo il segmento iseg con velocità v (parallela al segmento).</summary>
    Private Sub ImpostaScivolamento(ByVal st As StatoMasso, ByVal ev As DatiEvento, ByVal iseg As Integer, ByVal v As G2dVettore)
        Dim sa As G2dPunto = m_pro.Vertice(iseg), sb As G2dPunto = m_pro.Vertice(iseg + 1)
        Dim d As G2dVettore = sb - sa
        d.Versore()
        Dim s As Double = v * d
        If s < 0 OrElse (Math.Abs(s) < TOLL AndAlso d.v > 0) Then d = -d
        Dim pt As ParamTerreno = Parametri(st, m_pro.Terreno(iseg))
        ev.ParamDelta1 = pt.Delta
        If ev.Tipo <> TipoEvento.CollisioneSuSegmento AndAlso ev.Tipo <> TipoEvento.CollisioneSuBarriera Then
            ev.ParamRn = pt.Rn : ev.ParamRt = pt.Rt
        End If
        ' Accelerazione: componente della gravità lungo il moto meno l'attrito
        Dim acc As Double = -m_opz.Gn * d.v - m_opz.Gn * Math.Abs(d.u) * Math.Tan(pt.Delta * Math.PI / 180.0)
        ev.Segmento = iseg
        ImpostaMoto(st, ev, TipoMoto.Attritivo, d * Math.Abs(s), d * acc)
    End Sub

    ''' <summary>Scivolamento dall'evento ev fino alla fine del segmento, a una barriera o all'arresto.</summary>
    Private Function Scivolamento(ByVal st As StatoMasso, ByVal ev As DatiEvento) As DatiEvento
        Dim iseg As Integer = ev.Segmento
        Dim sa As G2dPunto = m_pro.Vertice(iseg), sb As G2dPunto = m_pro.Vertice(iseg + 1)
        Dim d As G2dVettore
        Dim v0 As Double = ev.Velocita1.Modulo
        If v0 > TOLL Then
            d = ev.Velocita1 / v0
        Else
            d = ev.Accelerazione
            d.Versore()
        End If
        Dim a As G2dVettore = ev.Accelerazione
        Dim acc As Double = a * d
        ' Estremo del segmento verso cui va il masso
        Dim pfine As G2dPunto, ivert As Integer
        If d * (sb - sa) >= 0 Then
            pfine = sb : ivert = iseg + 1
        Else
            pfine = sa : ivert = iseg
        End If
        Dim lrim As Double = Math.Max((pfine - ev.Punto) * d, 0)

        ' Tempo per raggiungere la fine del segmento (o per fermarsi)
        Dim tfine As Double = -1
        If Math.Abs(acc) < TOLL Then
            If v0 > TOLL Then tfine = lrim / v0
        Else
            Dim dis As Double = v0 * v0 + 2 * acc * lrim
            If dis >= 0 Then tfine = (-v0 + Math.Sqrt(dis)) / acc
        End If
        Dim tstop As Double = -1
        If acc < 0 Then tstop = -v0 / acc

        ' Barriere lungo il percorso
        Dim tcorsa As Double = If(tfine >= 0, tfine, tstop)
        If tcorsa < 0 Then tcorsa = 0
        Dim pcorsa As G2dPunto = ev.Punto + d * (v0 * tcorsa + 0.5 * acc * tcorsa * tcorsa)
        Dim tb As Double = Double.MaxValue, ib As Integer = -1
        For i As Integer = 0 To m_bar.Count - 1
            If ev.Tipo = TipoEvento.CollisioneSuBarriera AndAlso ev.Indice = i Then Continue For
            Dim ip As New G2dPunto(0, 0)
            If IntersezioneSegmenti(ev.Punto, pcorsa, m_bar(i).Punto0, m_bar(i).Punto1, ip) Then
                Dim sdist As Double = (ip - ev.Punto) * d
                If sdist <= TOLL Then Continue For
                Dim t As Double
                If Math.Abs(acc) < TOLL Then
                    t = sdist / Math.Max(v0, TOLL)
                Else
                    t = (-v0 + Math.Sqrt(Math.Max(v0 * v0 + 2 * acc * sdist, 0))) / acc
                End If
                If t > 0 AndAlso t < tb Then
                    tb = t : ib = i
                End If
            End If
        Next i
        If ib >= 0 Then
            Dim pb As G2dPunto = ev.Punto + d * (v0 * tb + 0.5 * acc * tb * tb)
            Return UrtoBarriera(st, ib, pb, ev.Tempo + tb, d * (v0 + acc * tb), iseg)
        End If

        If tfine < 0 Then
            ' Il masso si ferma sul segmento
            tstop = Math.Max(tstop, 0)
            Dim ps As G2dPunto = ev.Punto + d * (v0 * tstop + 0.5 * acc * tstop * tstop)
            Dim ne As DatiEvento = NuovoEvento(st, TipoEvento.Arresto, iseg, ps, ev.Tempo + tstop, G2dVettore.Zero)
            st.Tr.m_ev.Add(ne)
            ne.Moto1 = TipoMoto.Attritivo
            ' Se stava risalendo e la pendenza supera l'attrito ricadrebbe nella conca da cui viene
            Dim pend As Double = Math.Atan2(Math.Abs((sb - sa).v), Math.Abs((sb - sa).u)) * 180.0 / Math.PI
            If d.v > TOLL AndAlso pend > ev.ParamDelta1 Then
                Arresta(st, TipoArresto.RaggiuntoMinimoAltezza)
            Else
                Arresta(st, TipoArresto.ModuloVelocitàInsufficiente)
            End If
            Return Nothing
        End If

        ' Fine del segmento con velocità vf
        Dim vf As Double = v0 + acc * tfine
        Dim pv As G2dPunto = pfine
        Dim tv As Double = ev.Tempo + tfine
        Dim inext As Integer = If(ivert = iseg + 1, iseg + 1, iseg - 1)
        If inext < 0 OrElse inext > m_pro.NumeroVertici - 2 Then
            Dim eu As DatiEvento = NuovoEvento(st, TipoEvento.Arresto, -1, pv, tv, d * vf)
            st.Tr.m_ev.Add(eu)
            eu.Moto1 = TipoMoto.Attritivo
            Arresta(st, TipoArresto.RaggiuntoLimiteAreaAnalisi)
            Return Nothing
        End If
        Dim na As G2dPunto = m_pro.Vertice(inext), nb As G2dPunto = m_pro.Vertice(inext + 1)
        Dim d2 As G2dVettore = nb - na
        d2.Versore()
        If d2 * d < 0 Then d2 = -d2
        ' Spigolo convesso (il profilo scende più del moto): il masso si stacca in volo
        Dim cross As Double = d.ProdVett(d2)
        If (d.u >= 0 AndAlso cross < -TOLL) OrElse (d.u < 0 AndAlso cross > TOLL) Then
            Dim ne As DatiEvento = NuovoEvento(st, TipoEvento.DistaccoDaSegmento, iseg, pv, tv, d * vf)
            ImpostaMoto(st, ne, TipoMoto.Volo, d * vf, New G2dVettore(0, -m_opz.Gn))
            Return ne
        End If
        ' Spigolo concavo: prosegue ad attrito sul segmento successivo con la velocità proiettata
        Dim nc As DatiEvento = NuovoEvento(st, TipoEvento.CollisioneSuSegmento, inext, pv, tv, d * vf)
        ImpostaScivolamento(st, nc, inext, d2 * (vf * (d * d2)))
        Return nc
    End Function

    Private Shared Function IntersezioneSegmenti(ByVal p0 As G2dPunto, ByVal p1 As G2dPunto, ByVal q0 As G2dPunto, ByVal q1 As G2dPunto, ByRef ip As G2dPunto) As Boolean
        Dim r As G2dVettore = p1 - p0, s As G2dVettore = q1 - q0
        Dim den As Double = r.ProdVett(s)
        If Math.Abs(den) < TOLL Then Return False
        Dim t As Double = (q0 - p0).ProdVett(s) / den
        Dim u As Double = (q0 - p0).ProdVett(r) / den
        If t < -TOLL OrElse t > 1 + TOLL OrElse u < -TOLL OrElse u > 1 + TOLL Then Return False
        ip = p0 + r * t
        Return True
    End Function

    ''' <summary>Valori estremi delle traiettorie nelle sezioni verticali equidistanti del profilo.</summary>
    Private Sub CalcolaSezioni(ByVal ris As DatiAnalisi)
        Dim xmin, xmax, zmin As Double
        LimitiX(xmin, xmax, zmin)
        For k As Integer = 0 To NUM_SEZIONI - 1
            Dim sz As New DatiSezione
            sz.X = xmin + (xmax - xmin) * k / (NUM_SEZIONI - 1)
            Dim zp As Double = QuotaProfilo(sz.X)
            For im As Integer = 0 To ris.DatiTraiettorie.NumeroTraiettorie - 1
                Dim tr As DatiTraiettoria = ris.DatiTraiettorie.Traiettoria(im)
                Dim passa As Boolean = False
                For iev As Integer = 0 To tr.NumeroEventi - 2
                    Dim ev As DatiEvento = tr.Evento(iev)
                    Dim dt As Double = tr.Evento(iev + 1).Tempo - ev.Tempo
                    ' x(t) = x0 + vx t + ax t²/2 = X
                    Dim c2 As Double = 0.5 * ev.Accelerazione.u, c1 As Double = ev.Velocita1.u, c0 As Double = ev.Punto.x - sz.X
                    Dim rad As New List(Of Double)
                    If Math.Abs(c2) < 0.000000000001 Then
                        If Math.Abs(c1) > 0.000000000001 Then rad.Add(-c0 / c1)
                    Else
                        Dim dis As Double = c1 * c1 - 4 * c2 * c0
                        If dis >= 0 Then
                            rad.Add((-c1 - Math.Sqrt(dis)) / (2 * c2))
                            rad.Add((-c1 + Math.Sqrt(dis)) / (2 * c2))
                        End If
                    End If
                    For Each t As Double In rad
                        If t < 0 OrElse t > dt Then Continue For
                        Dim Xt As G2dPunto, Vt As G2dVettore, P As Double
                        ris.PuntoSuTraiettoriaEvento(im, iev, t, Xt, Vt, P)
                        Dim h As Double = If(Double.IsNaN(zp), 0, Math.Max(Xt.y - zp, 0))
                        Dim vm As Double = Vt.Modulo
                        passa = True
                        If sz.IndMaxEcin < 0 OrElse P > sz.MaxEcin Then sz.IndMaxEcin = im : sz.MaxEcin = P
                        If sz.IndMinEcin < 0 OrElse P < sz.MinEcin Then sz.IndMinEcin = im : sz.MinEcin = P
                        If sz.IndMaxVtr < 0 OrElse vm > sz.MaxVtr Then sz.IndMaxVtr = im : sz.MaxVtr = vm
                        If sz.IndMinVtr < 0 OrElse vm < sz.MinVtr Then sz.IndMinVtr = im : sz.MinVtr = vm
                        If sz.IndMaxHpr < 0 OrElse h > sz.MaxHpr Then sz.IndMaxHpr = im : sz.MaxHpr = h
                        If sz.IndMinHpr < 0 OrElse h < sz.MinHpr Then sz.IndMinHpr = im : sz.MinHpr = h
                    Next t
                Next iev
                If passa Then sz.NumTr += 1
            Next im
            ris.DatiSezioni.m_sz.Add(sz)
        Next k
    End Sub

    ''' <summary>Massima energia prima dell'urto su ogni barriera.</summary>
    Private Sub CalcolaBarriere(ByVal ris As DatiAnalisi)
        For ib As Integer = 0 To m_bar.Count - 1
            Dim em As Double = 0
            For im As Integer = 0 To ris.DatiTraiettorie.NumeroTraiettorie - 1
                Dim tr As DatiTraiettoria = ris.DatiTraiettorie.Traiettoria(im)
                For iev As Integer = 0 To tr.NumeroEventi - 1
                    If tr.Evento(iev).Tipo = TipoEvento.CollisioneSuBarriera AndAlso tr.Evento(iev).Indice = ib Then
                        em = Math.Max(em, tr.Evento(iev).Energia0)
                    End If
                Next iev
            Next im
            ris.DatiBarriere.m_em.Add(em)
        Next ib
    End Sub

#End Region

End Class
