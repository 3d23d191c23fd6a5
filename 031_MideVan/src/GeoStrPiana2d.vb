Option Strict On
Option Explicit On

Imports System.Math
Imports System.Runtime.Serialization
Imports System.Xml
Imports MideVan.Gen

''' <summary>
''' Stratigrafia di un suolo costituita da strati
''' orizzontali indefiniti con inclinazione costante.
''' </summary>
<Serializable()> _
Partial Public Class GeoStrPiana2d
    Implements IList(Of Global.MideVan.GeoStrPiana2d.GeoStrato)
    Implements IList(Of Global.MideVan.GeoStrPiana2d.GeoFalda)
    Implements ICloneable
    Implements ISerializable
    Implements IGeoStratigrafia
    Implements IErrAutoDiagnosi
    Implements IXmlConvertibile

    '==========================================================================================
    ' Costruttori e distruttori
    '==========================================================================================

    ''' <summary>Crea una stratigrafia con uno strato e una falda.</summary>
    Public Sub New()
        ' Starts with one layer and one water table so that every query has data to work on.
        Resetta()
    End Sub

    ''' <summary>
    ''' Struttura della classe a partire dalle informazioni serializzate.
    ''' </summary>
    ''' <param name="info">
    ''' Oggetto contenente le informazioni da utilizzare
    ''' per la serializzazione. Deve essere pieno.
    ''' </param>
    ''' <param name="context">
    ''' Informazioni sulla sorgente o la destinazione
    ''' </param>
    ''' <remarks>
    ''' Costruttore richiesto da <see cref="System.Runtime.Serialization.ISerializable"/>.
    ''' </remarks>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' numero strati
        Dim num_strati As Integer = info.GetInt32("NumStrati")
        ' crea strati
        m_strati = New List(Of GeoStrato)(num_strati)
        ' deserializza strati
        For i As Integer = 0 To num_strati - 1
            ' il codice per la deserializzazione di uno strato è codificato
            ' in GeoStrato
            m_strati.Add(DirectCast(info.GetValue("Strato" & i.ToString, GetType(GeoStrato)), GeoStrato))
        Next
        ' numero falde
        Dim num_falde As Integer = info.GetInt32("NumFalde")
        ' crea falde
        m_falde = New List(Of GeoFalda)(num_falde)
        ' deserializza falde
        For i As Integer = 0 To num_falde - 1
            ' il codice per la deserializzazione di una falda è codificato
            ' in GeoFalda
            m_falde.Add(DirectCast(info.GetValue("Falda" & i.ToString, GetType(GeoFalda)), GeoFalda))
        Next
        ' The keys must match those written in GetObjectData. The lists are fully rebuilt from
        ' the stream, without calling Resetta.
        m_aus = info.GetDouble("hUltimo")
        m_xc = info.GetDouble("xCentrale")
        m_i = info.GetDouble("Inclinazione")
    End Sub

    ''' <summary>
    ''' Serializza l'oggetto
    ''' </summary>
    ''' <param name="info">
    ''' Oggetto contenente le info da usare per la serializzazione.
    ''' Viene riempito con la serializzazione dell'oggetto.
    ''' </param>
    ''' <param name="context">
    ''' Informazioni sulla destinazione
    ''' </param>
    ''' <remarks>Richiesta dall'interfaccia <see cref="System.Runtime.Serialization.ISerializable"/></remarks>
    Private Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' numero strati
        info.AddValue("NumStrati", m_strati.Count)
        ' serializza strati
        For i As Integer = 0 To m_strati.Count - 1
            ' Keys are Strato0, Strato1 and so on, 0-based, and read back in the same order.
            info.AddValue("Strato" & i.ToString, m_strati(i), GetType(GeoStrato))
        Next
        ' numero falde
        info.AddValue("NumFalde", m_falde.Count)
        ' serializza falde
        For i As Integer = 0 To m_falde.Count - 1
            ' Keys are Falda0, Falda1 and so on, 0-based.
            info.AddValue("Falda" & i.ToString, m_falde(i), GetType(GeoFalda))
        Next
        info.AddValue("hUltimo", m_aus)
        info.AddValue("xCentrale", m_xc)
        info.AddValue("Inclinazione", m_i)
    End Sub


    '==========================================================================================
    ' Proprietà e funzioni membro
    '==========================================================================================

#Region " Proprietà comuni "

    ''' <summary>Ascissa di riferimento, assegnata automaticamente dalla classe contenitore.</summary>
    Private m_xc As Double

    ''' <summary>Ascissa del piano a cui si riferisce la stratigrafia.</summary>
    ''' <remarks>L'insieme degli strati e delle falde fornisce l'estensione
    ''' verticale mentre la proprietà <see cref="XCentrale">XCentrale</see>,
    ''' assegnata automaticamente dalla classe contenitore tramite la funzione
    ''' <see cref="Centra">Centra(Double,Double)</see> fornisce le informazioni
    ''' che consentono il corretto utilizzo della proprietà <see cref="StrInclinazione">inclinazione</see>
    ''' degli strati.</remarks>
    Public ReadOnly Property XCentrale() As Double
        Get
            ' Every stored top is an elevation at this abscissa, and the x-dependent queries
            ' extrapolate from it along the inclination.
            Return m_xc
        End Get
    End Property

    ''' <summary>Altezza virtuale dell'ultimo strato.</summary>
    ''' <remarks>
    ''' L'inserimento degli oggetti avviene in modo sequenziale dall'alto verso
    ''' il basso: una volta conosciuta la quota della superficie e la posizione
    ''' assoluta dello strato si dovrebbe conoscere lo spessore dello strato
    ''' e nxt.sz0 sarebbe uguale a (this.sz0-this.Altezza).
    ''' L'ultimo strato però non è definito in modo così diretto perchè non
    ''' esistono informazioni su quale sia la reale quota del letto. Quindi è
    ''' l'utente a dover fornire una quota abbastanza bassa (può anche non
    ''' essere quella del letto in quanto la sua posizione non è considerata
    ''' rilevante). Questa proprietà fa riferimento a questo scopo.
    ''' Può essere variata a seconda del problema da risolvere.
    ''' </remarks>
    Public Property HUltimo() As Double
        Get
            Return m_aus
        End Get
        Set(ByVal Value As Double)
            ' Only the last layer's base moves; the tops are unchanged.
            m_aus = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the height of the last layer, the only thickness not derived from the next
    ''' layer's top. Every query of the profile's bottom uses it.
    ''' </summary>
    Private m_aus As Double

#End Region

#Region " Strati "

    ''' <summary>Strati della stratigrafia, dall'alto verso il basso.</summary>
    Private m_strati As List(Of GeoStrato)

    ''' <summary>Accede agli strati per valutare la classe del terreno e le relative proprietà.</summary>
    Default Public ReadOnly Property Strato(ByVal i As Integer) As GeoStrato
        Get
            ' Layers are indexed top-down from 0; an index outside 0..Count-1 fails in the
            ' list.
            Return m_strati(i)
        End Get
    End Property

    ''' <summary>Strato più superiore.</summary>
    Public ReadOnly Property StrPrimo() As GeoStrato
        Get
            ' At least one layer is required.
            Return m_strati(0)
        End Get
    End Property

    ''' <summary>Strato più inferiore.</summary>
    Public ReadOnly Property StrUltimo() As GeoStrato
        Get
            ' At least one layer is required.
            Return m_strati(m_strati.Count - 1)
        End Get
    End Property

    ''' <summary>Numero di strati.</summary>
    ''' <value>
    ''' Valori minori o uguali a uno sono considerati identici a uno.
    ''' </value>
    Public Property StrNumero() As Integer
        Get
            Return m_strati.Count
        End Get
        Set(ByVal n As Integer)
            ' Any value ≤ 1 resets to one default layer, as StrImposta does.
            StrImposta(n)
        End Set
    End Property

    ''' <summary>Angolo di inclinazione degli strati rispetto all'orizzontale.</summary>
    ''' <remarks>Positivo con la falda che si innalza verso destra.</remarks>
    Public Property StrInclinazione() As Double
        Get
            Return m_i
        End Get
        Set(ByVal rad As Double)
            ' The value is stored as is; StrInclinazioneRad reads m_i as degrees.
            m_i = rad
        End Set
    End Property

    ''' <summary>Angolo di inclinazione degli strati rispetto all'orizzontale in radianti.</summary>
    ''' <remarks>Positivo con la falda che si innalza verso destra.</remarks>
    Public Property StrInclinazioneRad() As Double
        Get
            ' m_i is held in degrees, and every x-dependent query uses this radian value. For
            ' example, 30 gives about 0.5236.
            Return m_i * PI / 180
        End Get
        Set(ByVal rad As Double)
            ' The value is converted from radians back to degrees before it is stored in m_i.
            StrInclinazione = rad * 180 / PI
        End Set
    End Property

    ''' <summary>
    ''' The inclination is in degrees; every layer shares it, so all boundaries are parallel
    ''' planes.
    ''' </summary>
    Private m_i As Double

    ''' <summary>Chiave della collezione di strati</summary>
    ''' <param name="ind">Indice dello strato.</param>
    ''' <returns>Stringa utile a identificare gli strati nella collezione.</returns>
    Public ReadOnly Property StrId(ByVal ind As Integer) As String
        Get
            ' For example, index 3 gives "s3".
            Return String.Format("s{0}", ind)
        End Get
    End Property

    ''' <summary>Quota assoluta dello strato.</summary>
    ''' <param name="ind">Indice dello strato.</param>
    Public Property StrZ0(ByVal ind As Integer) As Double
        Get
            Return m_strati(ind).z0
        End Get
        Set(ByVal z0 As Double)
            m_strati(ind).z0 = z0
        End Set
    End Property
    ''' <summary>Quota assoluta dello strato nell'ascissa specificata.</summary>
    ''' <param name="ind">Indice dello strato.</param>
    ''' <param name="x">Ascissa di riferimento.</param>
    Public Property StrZ0(ByVal ind As Integer, ByVal x As Double) As Double
        Get
            Dim ang As Double = StrInclinazioneRad
            ' This is the elevation of layer ind's top on its plane at x.
            Return m_strati(ind)._z0(m_xc, ang, x)
        End Get
        Set(ByVal Value As Double)
            Dim ang As Double = StrInclinazioneRad
            ' This shifts the layer's plane vertically so that it passes through Value at x;
            ' the stored top at m_xc changes accordingly.
            m_strati(ind)._z0(m_xc, ang, x) = Value
        End Set
    End Property

    ''' <summary>Quota assoluta del letto dello strato.</summary>
    ''' <param name="ind">Indice dello strato.</param>
    Public Property StrZ1(ByVal ind As Integer) As Double
        Get
            ' caso particolare di ultimo strato
            If ind = m_strati.Count - 1 Then
                ' The last layer has no layer below it, so its base is its own top minus
                ' HUltimo. With a top of -1000 and m_aus = 300, the base is -1300.
                Return m_strati(ind).z0 - m_aus
                ' caso generale, basta consultare lo strato successivo
            Else
                ' A layer's base is the next layer's top, so layers never leave gaps.
                Return m_strati(ind + 1).z0
            End If
        End Get
        Set(ByVal Value As Double)
            ' caso particolare di ultimo strato
            If ind = m_strati.Count - 1 Then
                ' For the last layer, setting the base only changes m_aus. A base above the
                ' top gives a negative m_aus, which Controlla reports.
                m_aus = m_strati(ind).z0 - Value
                ' caso generale, basta consultare lo strato successivo
            Else
                ' A base is the next layer's top, so moving it also changes the thickness of
                ' the layer below. With tops 0, -1000 and -1500, setting StrZ1(0) = -800 makes
                ' layer 0 800 thick and layer 1 700 thick.
                m_strati(ind + 1).z0 = Value
            End If
        End Set
    End Property

    ''' <summary>Quota del letto dello strato nell'ascissa specificata.</summary>
    ''' <param name="ind">Indice dello strato.</param>
    ''' <param name="x">Ascissa sulla quale viene valutata la quota.</param>
    Public Property StrZ1(ByVal ind As Integer, ByVal x As Double) As Double
        Get
            Dim ang As Double = StrInclinazioneRad
            ' caso particolare di ultimo strato
            If ind = m_strati.Count - 1 Then
                ' The last base lies m_aus below its top at every x.
                Return m_strati(ind)._z0(m_xc, ang, x) - m_aus
                ' caso generale, basta consultare lo strato successivo
            Else
                Return m_strati(ind + 1)._z0(m_xc, ang, x)
            End If
        End Get
        Set(ByVal Value As Double)
            Dim ang As Double = StrInclinazioneRad
            ' caso particolare di ultimo strato
            If ind = m_strati.Count - 1 Then
                ' The last layer's base is parallel to its top, so m_aus is the same vertical
                ' height at every x.
                m_aus = m_strati(ind)._z0(m_xc, ang, x) - Value
                ' caso generale, basta consultare lo strato successivo
            Else
                ' This moves the whole plane of the next layer so that it passes through Value
                ' at x; its slope stays StrInclinazione.
                m_strati(ind + 1)._z0(m_xc, ang, x) = Value
            End If
        End Set
    End Property

#End Region

#Region " Falde "

    ''' <summary>Falde della stratigrafia.</summary>
    Private m_falde As List(Of GeoFalda)

    ''' <summary>Accede alle falde per valutare i parametri.</summary>
    Public ReadOnly Property Falda(ByVal i As Integer) As GeoFalda
        Get
            Return m_falde(i)
        End Get
    End Property

    ''' <summary>Accede alla falda più superiore.</summary>
    Public ReadOnly Property FalPrimo() As GeoFalda
        Get
            ' At least one water table is required.
            Return m_falde(0)
        End Get
    End Property

    ''' <summary>Accede alla falda più inferiore.</summary>
    Public ReadOnly Property FalUltimo() As GeoFalda
        Get
            ' At least one water table is required.
            Return m_falde(m_falde.Count - 1)
        End Get
    End Property

    ''' <summary>Numero di falde.</summary>
    ''' <value>Valori minori o uguali a uno sono considerati identici a uno.</value>
    Public Property FalNumero() As Integer
        Get
            Return m_falde.Count
        End Get
        Set(ByVal n As Integer)
            ' Any value ≤ 1 resets to one default water table, as FalImposta does.
            FalImposta(n)
        End Set
    End Property

    ''' <summary>Chiave della collezione di falde</summary>
    ''' <param name="ind">Indice della falda.</param>
    ''' <returns>Stringa utile a identificare le falde nella collezione.</returns>
    Public ReadOnly Property FalId(ByVal ind As Integer) As String
        Get
            ' For example, index 2 gives "f2".
            Return String.Format("f{0}", ind)
        End Get
    End Property

    ''' <summary>Quota assoluta della superficie libera della falda.</summary>
    ''' <param name="ind">Indice della falda.</param>
    ''' <remarks>Accede alla quota z0 della falda.</remarks>
    Public Property FalZ0(ByVal ind As Integer) As Double
        Get
            Return Falda(ind).z0
        End Get
        Set(ByVal z0 As Double)
            ' Only the free surface moves, so the table's height changes.
            Falda(ind).z0 = z0
        End Set
    End Property

    ''' <summary>Quota assoluta della piezometrica inferiore.</summary>
    ''' <param name="ind">Indice della falda.</param>
    ''' <remarks>Accede alla quota z1 della falda.</remarks>
    Public Property FalZ1(ByVal ind As Integer) As Double
        Get
            Return Falda(ind).z1
        End Get
        Set(ByVal z1 As Double)

            ' Only the base moves. A base at or above z0 is reported by Controlla.
            Falda(ind).z1 = z1
        End Set
    End Property

#End Region

    ''' <summary>Importa i dati da uno oggetto <see cref="CtlStratigrafia">CtlStratigrafia</see>.</summary>
    ''' <param name="st">Oggetto <see cref="CtlStratigrafia">CtlStratigrafia</see> da cui importare i dati.</param>
    Public Sub CopiaDatiDaCtl(ByVal st As CtlStratigrafia)
        ' resetta gli strati
        m_strati.Clear()
        m_falde.Clear()
        ' The control gives a starting elevation and a height per layer. Tops are accumulated
        ' downward from it: with st.z0 = 0 and heights 2 and 3, the tops are 0 and -2, and
        ' m_aus = 3. With no layers in the control, m_aus keeps its previous value.
        Dim zt As Double = st.z0
        For i As Integer = 0 To st.StrNumero - 1
            m_strati.Add(New GeoStrato())
            ' copia il terreno
            m_strati(i).Terra.CopiaDatiDaCtl(st(i))
            m_strati(i).z0 = zt
            zt -= st(i).Altezza
            If i = st.StrNumero - 1 Then
                m_aus = st(i).Altezza
            End If
        Next
        For i As Integer = 0 To st.FalNumero - 1
            m_falde.Add(New GeoFalda)
            ' copia il fluido
            m_falde(i).Fluido.CopiaDatiDaCtl(st.Falda(i))
            ' Every imported water table becomes active. The active state is not taken from
            ' the control.
            m_falde(i).Attiva = True
            ' copia le piezometriche
            m_falde(i).z0 = st.Falda(i).z0
            m_falde(i).z1 = st.Falda(i).z1
            m_falde(i).zp = st.Falda(i).zp
            m_falde(i).UsaZp = st.Falda(i).UsaZp
            ' azzera il nome del fluido
            m_falde(i).Fluido.Nome = String.Empty
            ' The imported fluid is left unnamed, so the name does not travel with the data.
            m_falde(i).Fluido.NomeDef = False
        Next
        ' configura inclinazione  e proprietà
        m_xc = 0.0
        ' The imported profile is always horizontal and referred to abscissa 0, whatever this
        ' object held before.
        m_i = 0.0
    End Sub

    ''' <summary>Esporta i dati sulla <see cref="CtlStratigrafia">CtlStratigrafia</see>.</summary>
    ''' <param name="st">Oggetto <see cref="CtlStratigrafia">CtlStratigrafia</see> su cui esportare.</param>
    Public Sub CopiaDatiInCtl(ByVal st As CtlStratigrafia)
        Dim z0 As Double = Nothing, z1 As Double = Nothing
        st.StrSvuota()
        ' assegna la quota padre da cui cominciano gli strati
        st.z0 = 0.0
        ' With no layers, the control's starting elevation stays 0.
        If m_strati.Count > 0 Then
            st.z0 = m_strati(0).z0
        End If
        For i As Integer = 0 To m_strati.Count - 1
            ' assegna strato e ne imposta le proprietà
            st.StrAggiungi()
            st(i).Nome = String.Format("Strato {0}", i + 1)
            ' Heights are taken at m_xc only and the inclination is not written out. A round
            ' trip through the control therefore keeps layer heights and drops
            ' StrInclinazione.
            StrZInd(i, z0, z1)
            ' This is the top minus the base; for the last layer it equals HUltimo.
            st(i).Altezza = z0 - z1
            ' assegna il nome al terreno
            If m_strati(i).Terra.NomeDef Then st(i).Descrizione = m_strati(i).Terra.Nome
            ' esporta le proprietà del terreno
            m_strati(i).Terra.CopiaDatiInCtl(st(i))
        Next
        ' The water tables in the control are rebuilt from scratch so that indexes match
        ' m_falde one to one.
        st.FalSvuota()
        For i As Integer = 0 To m_falde.Count - 1
            ' assegna falda e ne imposta le proprietà
            st.FalAggiungi()
            st.Falda(i).z0 = m_falde(i).z0
            st.Falda(i).z1 = m_falde(i).z1
            st.Falda(i).UsaZp = m_falde(i).UsaZp
            st.Falda(i).zp = m_falde(i).zp
            ' copia il fluido
            m_falde(i).Fluido.CopiaDatiInCtl(st.Falda(i))
        Next
    End Sub

    ''' <summary>Crea un nuovo sondaggio verticale sotto il centro della stratigrafia.</summary>
    ''' <returns>
    ''' La geometria del sondaggio verticale.
    ''' </returns>
    ''' <remarks>
    ''' Il sondaggio parte dalla quota della campagna
    ''' nell'ascissa centrale; l'ordinata si assume pari a zero.
    ''' </remarks>
    Public Function SondaggioVerticale() As GeoSondStrPiana2d
        ' At x = XCentrale the offset x - xc is zero, so the sounding starts at the stored top
        ' of the first layer.
        Return New GeoSondStrPiana2d(Me, XCentrale, 0.0, ZCampagna(XCentrale))
    End Function
    ''' <summary>Crea un nuovo sondaggio verticale in un ascissa specificata.</summary>
    ''' <param name="x">Ascissa del sondaggio.</param>
    ''' <returns>La geometria del sondaggio verticale.</returns>
    ''' <remarks>
    ''' Il sondaggio parte dalla quota della campagna
    ''' nell'ascissa specificata; l'ordinata si assume pari a zero.
    ''' </remarks>
    Public Function SondaggioVerticale(ByVal x As Double) As GeoSondStrPiana2d
        ' The sounding starts at the inclined ground at x.
        Return New GeoSondStrPiana2d(Me, x, 0.0, ZCampagna(x))
    End Function

    '------------------------------------------------------------------------------------------
    ' Proprietà generali
    '------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Ripristina la stratigrafia iniziale.
    ''' </summary>
    ''' <remarks>
    ''' La stratigrafia risultante ha un solo strato e una sola falda.
    ''' </remarks>
    Public Sub Resetta()
        ' New lists replace the old ones, so lists held by earlier enumerators are left
        ' untouched.
        m_strati = New List(Of GeoStrato)
        m_falde = New List(Of GeoFalda)
        m_aus = 300.0
        m_xc = 0.0
        m_i = 0.0
        ' gli elementi base della stratigrafia a questo punto
        ' sono un solo strato con spessore finito e una falda
        ' le funzioni membro si devono poter comportare in
        ' modo corretto
        StrAggiungi(1000.0)
        ' The layer spans 0 to -1000 (m_aus = 1000), so this table is placed from -700 to
        ' -1000.
        FalAggiungi(300.0)
    End Sub

    ' pone un parametro uguale a quello richiesto su ogni strato
    ' funzioni pubbliche
    Public Sub ImpostaNome(ByVal Nome As String)
        '设置名称
        Dim gs As GeoStrato
        ' The same name is given to the terrain of every layer.
        For Each gs In m_strati
            gs.Terra.Nome = Nome
        Next
    End Sub
    Public Sub ImpostaClasseTerreno(ByRef cs As GeoClasseTerreno)
        ' 设置土类
        Dim gs As GeoStrato
        For Each gs In m_strati
            ' 不是岩体
            gs.Terra.Tipo = Geo.TipoTerreno.Terreno
            ' Every layer becomes plain soil and gets the same soil class.
            gs.Terra.ClasseTerreno = cs
        Next
    End Sub
    Public Sub ImpostaZ0(ByVal z0 As Double, Optional ByVal dz0 As Double = 300)
        ' 设置Z方向界限
        Dim gs As GeoStrato
        For Each gs In m_strati
            ' Tops are assigned in list order, each dz0 below the previous one, and m_aus
            ' becomes dz0. With z0 = 0, the default dz0 and three layers, the tops are 0, -300
            ' and -600.
            gs.z0 = z0
            z0 -= dz0
        Next
        m_aus = dz0
    End Sub
    Public Sub ImpostaC(ByVal c As Double)
        ' 设置内聚力C
        Dim gs As GeoStrato
        For Each gs In m_strati
            ' Setting the count to 1 first leaves a single cohesion value per layer, so any
            ' previous set of values is discarded.
            gs.Terra.CoeNumero = 1
            gs.Terra(0) = c
        Next
    End Sub
    Public Sub ImpostaFi(ByVal fi As Double)
        ' 设置内摩擦角
        Dim gs As GeoStrato
        For Each gs In m_strati
            ' This keeps a single friction angle per layer. Controlla compares it with the
            ' inclination.
            gs.Terra.FiNumero = 1
            gs.Terra.Fi(0) = fi
        Next
    End Sub
    Public Sub ImpostaSu(ByVal su As Double)
        ' 设置不排水剪切度
        Dim gs As GeoStrato
        For Each gs In m_strati
            ' This keeps a single undrained strength per layer.
            gs.Terra.SuNumero = 1
            gs.Terra.Su(0) = su
        Next
    End Sub
    Public Sub ImpostaGd(ByVal gd As Double)
        ' 设置干重Gd
        Dim gs As GeoStrato
        For Each gs In m_strati
            ' Every layer gets the same dry unit weight.
            gs.Terra.Gd = gd
        Next
    End Sub
    Public Sub ImpostaGt(ByVal gt As Double)
        ' Gt
        Dim gs As GeoStrato
        For Each gs In m_strati
            ' Every layer gets the same value.
            gs.Terra.Gt = gt
        Next
    End Sub
    Public Sub ImpostaOCR(ByVal ocr As Double)

        Dim gs As GeoStrato
        For Each gs In m_strati
            ' Every layer gets the same value.
            gs.Terra.OCR = ocr
        Next
    End Sub
    Public Sub ImpostaE(ByVal e As Double)
        ' 设置孔隙比e
        Dim gs As GeoStrato
        For Each gs In m_strati
            ' Every layer gets the same void ratio.
            gs.Terra.e = e
        Next
    End Sub

    ''' <summary>Trasla la stratigrafia e le falde lungo le coordinate date.</summary>
    ''' <param name="dx">Spostamento lungo l'ascissa.</param>
    ''' <param name="dz">Spostamento lungo la quota.</param>
    Public Sub Trasla(ByVal dx As Double, ByVal dz As Double)
        ' sposta lungo x
        m_xc += dx
        ' sposta strati lungo z
        For Each s As GeoStrato In m_strati
            ' Increasing m_xc while keeping the stored tops shifts every inclined layer
            ' boundary by dx along x, because the tops are elevations at m_xc. Water tables
            ' are horizontal and need no x shift.
            s.z0 += dz
        Next
        ' sposta falde lungo z
        For Each f As GeoFalda In m_falde
            f.z0 += dz
            f.z1 += dz
            ' zp moves with the table so that the piezometer stays at the same height relative
            ' to the free surface.
            f.zp += dz
        Next
    End Sub

    Public Sub Centra(ByVal xc As Double, ByVal z0 As Double)
        Dim dz As Double
        m_xc = xc
        ' The vertical shift is chosen so that the first layer's top ends exactly at z0. With
        ' no layers, StrZMax gives 0 and the shift is z0 itself. Unlike Trasla, m_xc is
        ' replaced rather than shifted, so the stored tops are now referred to the new xc.
        dz = z0 - StrZMax()
        ' sposta strati
        For Each s As GeoStrato In m_strati
            s.z0 += dz
        Next
        ' sposta falde
        For Each f As GeoFalda In m_falde
            f.z0 += dz
            f.z1 += dz
            f.zp += dz
        Next
    End Sub

    ''' <summary>Massima quota assoluta della stratigrafia.</summary>
    ''' <remarks>Considera solo le falde attive.</remarks>
    Public Function ZMax() As Double
        ' Layers come first: the start is the top of the first layer. Only without layers does
        ' the search start from the first active table. Active free surfaces above it then
        ' raise the result. With neither, the result is 0.
        Dim ris As Double
        Dim ini As Boolean
        ris = 0.0
        ini = False
        ' se ci sono strati 
        If m_strati.Count > 0 Then
            ris = m_strati(0).z0
            ini = True
            ' se non ci sono strati ma ci sono falde
        ElseIf m_falde.Count > 0 Then
            ' primo valore utile per inizializzare la ricerca
            For i As Integer = 0 To m_falde.Count - 1
                If m_falde(i).Attiva Then
                    ris = m_falde(i).z0
                    ini = True
                    Exit For
                End If
            Next
        End If
        ' controlla se ci sono falde in più in alto
        If Not ini Then Return ris
        ' Inactive tables are skipped, so a disabled table never raises the maximum.
        For i As Integer = 0 To m_falde.Count - 1
            If m_falde(i).Attiva Then ris = Max(ris, m_falde(i).z0)
        Next
        Return ris
    End Function

    ''' <summary>
    ''' Massima quota assoluta della stratigrafia in corrispondenza
    ''' dell'ascissa specificata.
    ''' </summary>
    ''' <remarks>Considera solo le falde attive.</remarks>
    Public Function ZMax(ByVal x As Double) As Double
        Dim ris As Double
        Dim ini As Boolean
        ris = 0.0
        ini = False
        ' se ci sono strati 
        If m_strati.Count > 0 Then
            ' Only the layer top depends on x. Water tables are horizontal, so their z0 is
            ' compared as stored.
            ris = m_strati(0)._z0(m_xc, StrInclinazioneRad, x)
            ini = True
            ' se non ci sono strati ma ci sono falde
        ElseIf m_falde.Count > 0 Then
            ' primo valore utile per inizializzare la ricerca
            For i As Integer = 0 To m_falde.Count - 1
                If m_falde(i).Attiva Then
                    ris = m_falde(i).z0
                    ini = True
                    Exit For
                End If
            Next
        End If
        ' controlla se ci sono falde in più in alto
        If Not ini Then Return ris
        For i As Integer = 0 To m_falde.Count - 1
            ' A free surface is the same at every x, so it can exceed the inclined ground on
            ' one side and not the other.
            If m_falde(i).Attiva Then ris = Max(ris, m_falde(i).z0)
        Next
        Return ris
    End Function

    ''' <summary>Minima quota assoluta della stratigrafia.</summary>
    ''' <remarks>Considera solo le falde attive.</remarks>
    Public Function ZMin() As Double
        Dim ris As Double
        Dim ini As Boolean
        ris = 0.0
        ini = False
        ' se ci sono strati nel primo caso
        If m_strati.Count > 0 Then
            ' With layers, the start is the base of the last layer (top minus HUltimo). Active
            ' bases below it then lower the result.
            ris = m_strati(m_strati.Count - 1).z0 - m_aus
            ini = True
            ' se non ci sono strati ma ci sono falde
        ElseIf m_falde.Count > 0 Then
            ' primo valore utile per inizializzare la ricerca
            For i As Integer = 0 To m_falde.Count - 1
                If m_falde(i).Attiva Then
                    ris = m_falde(i).z1
                    ini = True
                    Exit For
                End If
            Next
        End If
        ' controlla se ci sono falde in più in basso
        If Not ini Then Return ris
        For i As Integer = 0 To m_falde.Count - 1
            ' A table read from version 1.0 has base Double.MinValue and drives the minimum to
            ' that value.
            If m_falde(i).Attiva Then ris = Min(ris, m_falde(i).z1)
        Next
        Return ris
    End Function

    ''' <summary>
    ''' Minima quota assoluta della stratigrafia in corrispondenza
    ''' dell'ascissa specificata.
    ''' </summary>
    ''' <remarks>Considera solo le falde attive.</remarks>
    Public Function ZMin(ByVal x As Double) As Double
        Dim ris As Double
        Dim ini As Boolean
        ris = 0.0
        ini = False
        ' se ci sono strati nel primo caso
        If m_strati.Count > 0 Then
            ' The base of the last layer is taken at x and is parallel to its top.
            ris = m_strati(m_strati.Count - 1)._z0(m_xc, StrInclinazioneRad, x) - m_aus
            ini = True
            ' se non ci sono strati ma ci sono falde
        ElseIf m_falde.Count > 0 Then
            ' primo valore utile per inizializzare la ricerca
            For i As Integer = 0 To m_falde.Count - 1
                If m_falde(i).Attiva Then
                    ris = m_falde(i).z1
                    ini = True
                    Exit For
                End If
            Next
        End If
        ' controlla se ci sono falde in più in basso
        If Not ini Then Return ris
        For i As Integer = 0 To m_falde.Count - 1
            If m_falde(i).Attiva Then ris = Min(ris, m_falde(i).z1)
        Next
        Return ris
    End Function

    ''' <summary>Quota centrale della campagna.</summary>
    ''' <remarks>
    ''' Coincide con la quota del primo strato sotto l'ascissa <see cref="XCentrale">XCentrale</see>.
    ''' </remarks>
    Public Function ZCampagna() As Double
        ' The first layer's stored top is the ground level at XCentrale. With no layers, 0 is
        ' returned.
        If m_strati.Count > 0 Then
            Return m_strati(0).z0
        End If
        Return 0.0
    End Function
    ''' <summary>
    ''' Quota della campagna in corrispondenza dell'ascissa
    ''' specificata.
    ''' </summary>
    ''' <remarks>
    ''' Coincide con la quota del primo strato nell'ascissa specificata.
    ''' </remarks>
    Public Function ZCampagna(ByVal x As Double) As Double
        If m_strati.Count > 0 Then
            ' For an inclined profile the ground level changes with x, and equals ZCampagna()
            ' at x = XCentrale.
            Return m_strati(0)._z0(m_xc, StrInclinazioneRad, x)
        End If
        Return 0.0
    End Function
    ''' <summary>Profondità della quota specificata a partire dalla campagna <see cref="ZCampagna()">ZCampagna</see>.</summary>
    ''' <param name="z">Quota assoluta.</param>
    ''' <returns>Profondità alla quota specificata.</returns>
    ''' <remarks>Le profondità sono misurate verso il basso e sono positive.</remarks>
    Public Function ZApprof(ByVal z As Double) As Double
        ' Depths are positive downward: with ground at 0, z = -5 gives 5. Elevations above
        ' ground give negative depths.
        Return ZCampagna() - z
    End Function
    ''' <summary>Profondità nell'ascissa e alla quota specificati a partire dalla campagna.</summary>
    ''' <param name="x">Ascissa del punto.</param>
    ''' <param name="z">Quota assoluta.</param>
    ''' <returns>Profondità nell'ascissa e alla quota specificati.</returns>
    ''' <remarks>Le profondità sono misurate verso il basso e sono positive.</remarks>
    Public Function ZApprof(ByVal x As Double, ByVal z As Double) As Double
        ' The depth is measured from the inclined ground at x, not from ZCampagna().
        Return ZCampagna(x) - z
    End Function


    '------------------------------------------------------------------------------------------
    ' Strati
    '------------------------------------------------------------------------------------------

#Region "Strati"

    ''' <summary>
    ''' Any n ≤ 1 discards all layers, including their terrain, and leaves one default layer
    ''' with its top at 0 and height 300.
    ''' </summary>
    Public Sub StrImposta(ByVal n As Integer)
        Dim s As Integer
        ' se il nuovo numero è minore o uguale a uno
        If n <= 1 Then
            ' elimina gli strati
            m_strati.Clear()
            ' inserisce i marker
            StrAggiungi(300.0)
        Else
            ' differenza del numero degli strati
            s = m_strati.Count
            ' inserisce strati
            If n > s Then
                ' Each new layer copies the terrain of the current last layer and is 300 high;
                ' the previous last layer keeps the height it had.
                For i As Integer = s + 1 To n
                    StrAggiungi(300.0)
                Next
            ElseIf n < s Then
                ' Layers are removed from the bottom while m_aus is left unchanged, so the new
                ' last layer takes the removed one's height. With tops 0, -1000 and -1500 and
                ' m_aus = 200, going to 2 layers makes layer 1 span -1000 to -1200 instead of
                ' -1000 to -1500.
                For i As Integer = n + 1 To s
                    ' cancella l'ultimo strato
                    m_strati.RemoveAt(m_strati.Count - 1)
                Next
            End If
        End If
    End Sub

    ''' <summary>Aggiunge un nuovo strato sotto quello inferiore.</summary>
    ''' <param name="aus">Altezza dell'ultimo strato.</param>
    ''' <remarks>Per l'ultimo strato vale la funzione membro <see cref="HUltimo">HUltimo</see>.</remarks>
    Public Sub StrAggiungi(ByVal aus As Double)
        Dim s As GeoStrato
        s = Nothing
        If m_strati.Count > 0 Then
            s = m_strati(m_strati.Count - 1).Clone
            s.z0 = m_strati(m_strati.Count - 1).z0 - m_aus
        Else
            s = New GeoStrato
            s.z0 = 0.0
        End If
        ' Order matters here. The new top must be computed from the old m_aus, the height of
        ' the current last layer, before m_aus is overwritten with the new layer's height.
        ' With the last top at 0, m_aus = 1000 and aus = 300, the new layer spans -1000 to
        ' -1300.
        m_aus = aus
        ' controlla gli angoli di attrito
        For i As Integer = 0 To s.Terra.FiNumero - 1
            ' Each friction angle is raised to at least m_i. Controlla rejects an inclination
            ' above the smallest friction angle of all layers, so an added layer cannot
            ' trigger that error by itself. m_i is compared with friction angles directly, so
            ' they share its unit.
            If s.Terra.Fi(i) < m_i Then s.Terra.Fi(i) = m_i
        Next
        m_strati.Add(s)
    End Sub

    ''' <summary>Inserisce un nuovo strato sopra quello indicato.</summary>
    ''' <param name="ind">
    ''' indice dello strato sopra al quale avviene
    ''' l'inserimento.
    ''' </param>
    ''' <remarks>
    ''' Gli strati sottostanti vengono traslati verso
    ''' il basso per fare spazio allo strato inserito.
    ''' </remarks>
    Public Sub StrInserisci(ByVal ind As Integer)
        Dim s As GeoStrato
        Dim i As Integer
        ' se l'ultimo, usa la funzione apposita
        If ind = m_strati.Count Then
            ' Inserting at Count appends a 300-high layer below the last one.
            StrAggiungi(300.0)
            Exit Sub
        End If
        ' crea lo strato
        s = m_strati(ind).Clone
        ' controlla gli angoli di attrito
        For i = 0 To s.Terra.FiNumero - 1
            If s.Terra.Fi(i) < m_i Then s.Terra.Fi(i) = m_i
        Next
        ' The copy, with terrain cloned and friction angles clamped as in StrAggiungi, goes
        ' above the layer it was taken from.
        m_strati.Insert(ind, s)
        ' sposta gli strati sotto di 300, all'interno della zona del terreno
        For j As Integer = ind + 1 To m_strati.Count - 1
            ' The copy keeps the original's top and every layer below moves down 300, so the
            ' inserted layer is 300 thick and all other thicknesses are unchanged. When ind is
            ' the last layer, m_aus is left alone, so the original keeps its height.
            m_strati(j).z0 -= 300.0
        Next
    End Sub

    ''' <summary>Elimina lo strato specificato.</summary>
    ''' <param name="ind">
    ''' Indice dello strato da eliminare.
    ''' </param>
    Public Sub StrElimina(ByVal ind As Integer)
        ' The layer above the removed one now extends down to the next layer's top. If the
        ' last layer is removed, the previous layer becomes last and takes height HUltimo.
        m_strati.RemoveAt(ind)
    End Sub

    ''' <summary>Svuota la collezione di strati.</summary>
    ''' <remarks>
    ''' Il terreno viene definitivamente azzerato.
    ''' </remarks>
    Public Sub StrSvuota()
        ' With no layers, the queries that handle an empty profile return 0, -1 or 3, and
        ' those that index a layer fail.
        m_strati.Clear()
    End Sub

    ''' <summary>Indice dello strato corrispondente alla quota specificata.</summary>
    ''' <param name="z">Quota assoluta sulla quale avviene la ricerca.</param>
    ''' <returns>
    ''' Indice dello strato a cui appartiene la quota specificata.
    ''' Vale -1 se la quota non appartiene ad alcuno strato.
    ''' Il valore di ritorno dovrebbe essere utilizzato per accedere
    ''' alla stratigrafia.
    ''' </returns>
    ''' <remarks>Confronta z con le quote di superficie dei vari strati.</remarks>
    Public Function StrIndice(ByVal z As Double) As Integer
        Dim i As Integer
        i = 0
        For i = 0 To m_strati.Count - 1
            ' l'ultima uguaglianza consente di appartenere anche alla base dell'ultimo strato
            If m_strati(i).z0 < z Then Exit For
        Next
        ' completa il caso al limite
        If i = m_strati.Count AndAlso z < m_strati(m_strati.Count - 1).z0 - m_aus Then
            ' This is reached only when every top is at or above z. z then belongs to the last
            ' layer unless it lies below that layer's base (top - m_aus), and the base itself
            ' still counts as inside. At least one layer is assumed here.
            Return -1
        End If
        ' Layers must be ordered top-down, with strictly decreasing z0, for this scan to work.
        ' The loop stops at the first top below z, so the layer above it owns z. A z equal to
        ' a shared boundary goes to the lower layer. With tops 0 and -1000, z = -1000 gives 1
        ' and z = 0 gives 0. A z above the first top ends with i = 0 and returns -1.
        Return i - 1
    End Function

    ''' <summary>Indice dello strato corrispondente alla quota 
    ''' in corrispondenza dell'ascissa specificata.</summary>
    ''' <param name="z">Quota assoluta sulla quale avviene la ricerca.</param>
    ''' <param name="x">Ascissa sulla quale valutare la distanza.</param>
    ''' <returns>
    ''' Indice dello strato a cui appartiene la quota specificata
    ''' alla distanza indicata.
    ''' Vale -1 se la quota non appartiene ad alcuno strato.
    ''' Il valore di ritorno dovrebbe essere utilizzato per accedere
    ''' alla stratigrafia.
    ''' </returns>
    ''' <remarks>
    ''' Confronta z con le quote di superficie dei vari strati
    ''' ad una certa distanza.
    ''' </remarks>
    Public Function StrIndice(ByVal x As Double, ByVal z As Double) As Integer
        Dim i As Integer
        Dim ang As Double
        i = 0
        ang = StrInclinazioneRad
        For i = 0 To m_strati.Count - 1
            ' l'ultima uguaglianza consente di appartenere anche alla base dell'ultimo strato
            If m_strati(i)._z0(m_xc, ang, x) < z Then Exit For
        Next
        ' completa il caso al limite
        If i = m_strati.Count AndAlso z < m_strati(m_strati.Count - 1)._z0(m_xc, ang, x) - m_aus Then
            Return -1
        End If
        ' Same rule as StrIndice(z), with every top evaluated on its inclined plane at x. The
        ' result depends on x whenever StrInclinazione is not zero.
        Return i - 1
    End Function

    ''' <summary>
    ''' Minimo angolo di attrito fi tra i terreni degli strati.
    ''' </summary>
    Private Function StrFiMin() As Double
        ' With no layers this returns 0. Controlla uses it as the upper limit for the
        ' inclination.
        If m_strati.Count <= 0 Then Return 0.0
        Dim fiMin As Double
        fiMin = m_strati(0).Terra.FiMinimo
        For i As Integer = 1 To m_strati.Count - 1
            fiMin = Math.Min(fiMin, m_strati(i).Terra.FiMinimo)
        Next
        Return fiMin
    End Function

    ''' <summary>Massima quota assoluta degli strati.</summary>
    ''' <remarks>
    ''' Coincide con la quota z0 del primo strato.
    ''' </remarks>
    Public Function StrZMax() As Double
        ' Tops are stored top-down, so the first layer's z0 is the highest.
        If m_strati.Count > 0 Then Return m_strati(0).z0
        Return 0.0
    End Function

    ''' <summary>Massima quota assoluta degli strati in
    ''' corrispondenza dell'ascissa specificata.</summary>
    ''' <remarks>
    ''' Coincide con la quota del primo strato nell'ascissa specificata.
    ''' </remarks>
    Public Function StrZMax(ByVal x As Double) As Double
        If m_strati.Count > 0 Then Return m_strati(0)._z0(m_xc, StrInclinazioneRad, x)
        Return 0.0
    End Function

    ''' <summary>Minima quota assoluta degli strati.</summary>
    ''' <remarks>
    ''' z1 dell'ultimo strato dipende da HUltimo.
    ''' </remarks>
    Public Function StrZMin() As Double
        ' The lowest point of the layers is the last base, which depends on HUltimo.
        If m_strati.Count > 0 Then Return m_strati(m_strati.Count - 1).z0 - m_aus
        Return 0.0
    End Function

    ''' <summary>Minima quota assoluta degli strati
    ''' in corrispondenza dell'ascissa specificata.</summary>
    ''' <remarks>
    ''' z1 dell'ultimo strato dipende da HUltimo.
    ''' </remarks>
    Public Function StrZMin(ByVal x As Double) As Double
        If m_strati.Count > 0 Then Return m_strati(m_strati.Count - 1)._z0(m_xc, StrInclinazioneRad, x) - m_aus
        Return 0.0
    End Function

    ''' <summary>Orizzonte che contiene la quota o intersecato dalla quota.</summary>
    ''' <param name="z">Quota che determina l'orizzonte.</param>
    ''' <param name="z0">Quota superiore dell'orizzonte.</param>
    ''' <param name="z1">Quota inferiore dell'orizzonte.</param>
    ''' <returns>
    ''' 0 se appartiene ad uno strato.<br/>
    ''' 1 se non appartiene a nessuno strato ed è
    ''' al di sopra di tutti gli strati.<br/>
    ''' 2 se non appartiene a nessuno strato ed è
    ''' al di sotto di tutti gli strati.<br/>
    ''' 3 se non appartiene a nessuno strato perchè non ci sono strati.
    ''' </returns>
    Public Function StrZOrizzonte(ByVal z As Double, ByRef z0 As Double, ByRef z1 As Double) As Integer
        ' Code 3 comes first, so z0 and z1 are left untouched when there are no layers.
        If m_strati.Count <= 0 Then Return 3
        Dim i As Integer
        i = 0
        For Each s As GeoStrato In m_strati
            ' l'ultima uguaglianza consente di appartenere anche alla base dell'ultimo strato
            If s.z0 < z Then Exit For
            i += 1
        Next
        ' estremi della zona sopra tutti gli strati
        If i = 0 Then
            ' Above every layer, both bounds are set to the first top, giving a zero-thickness
            ' horizon.
            z1 = m_strati(0).z0
            z0 = z1
            Return 1
            ' estremi dell'ultimo strato e completamento di casi al limite
        ElseIf i = m_strati.Count Then
            ' controlla se la quota è sotto la base dell'ultimo strato
            If z < m_strati(m_strati.Count - 1).z0 - Me.m_aus Then
                ' estremi della zona sotto all'ultimo strato
                z0 = m_strati(m_strati.Count - 1).z0 - m_aus
                ' Below the last base, both bounds are set to that base.
                z1 = z0
                Return 2
                ' appartiene all'ultimo strato
            Else
                ' estremi dell'ultimo strato
                z0 = m_strati(m_strati.Count - 1).z0
                z1 = m_strati(m_strati.Count - 1).z0 - m_aus
                Return 0
            End If
            ' appartiene ad uno strato
        Else
            ' Same ownership rule as StrIndice: z equal to a top belongs to the layer under
            ' that top.
            z0 = m_strati(i - 1).z0
            z1 = m_strati(i).z0
            Return 0
        End If
    End Function

    ''' <summary>Orizzonte che contiene la quota o intersecato dalla quota.</summary>
    ''' <param name="x">Ascissa lungo la quale valutare le quote.</param>
    ''' <param name="z">Quota che determina l'orizzonte.</param>
    ''' <param name="z0">Quota superiore dell'orizzonte.</param>
    ''' <param name="z1">Quota inferiore dell'orizzonte.</param>
    ''' <returns>
    ''' 0 se appartiene ad uno strato.<br/>
    ''' 1 se non appartiene a nessuno strato ed è
    ''' al di sopra di tutti gli strati.<br/>
    ''' 2 se non appartiene a nessuno strato ed è
    ''' al di sotto di tutti gli strati.<br/>
    ''' 3 se non appartiene a nessuno strato perchè non ci sono strati.
    ''' </returns>
    Public Function StrZOrizzonte(ByVal x As Double, ByVal z As Double, ByRef z0 As Double, ByRef z1 As Double) As Integer
        If m_strati.Count <= 0 Then Return 3
        Dim i As Integer
        Dim ang As Double
        ang = StrInclinazioneRad
        i = 0
        For Each s As GeoStrato In m_strati
            ' l'ultima uguaglianza consente di appartenere anche alla base dell'ultimo strato
            If s._z0(m_xc, ang, x) < z Then Exit For
            i += 1
        Next
        ' estremi della zona sopra tutti gli strati
        If i = 0 Then
            ' Same cases as StrZOrizzonte(z), with every top evaluated at x.
            z1 = m_strati(0)._z0(m_xc, ang, x)
            z0 = z1
            Return 1
            ' estremi dell'ultimo strato e completamento di casi al limite
        ElseIf i = m_strati.Count Then
            ' controlla se la quota è sotto la base dell'ultimo strato
            If z < m_strati(m_strati.Count - 1)._z0(m_xc, ang, x) - Me.m_aus Then
                ' estremi della zona sotto all'ultimo strato
                z0 = m_strati(m_strati.Count - 1)._z0(m_xc, ang, x) - m_aus
                z1 = z0
                Return 2
                ' appartiene all'ultimo strato
            Else
                ' estremi dell'ultimo strato
                z0 = m_strati(m_strati.Count - 1)._z0(m_xc, ang, x)
                z1 = m_strati(m_strati.Count - 1)._z0(m_xc, ang, x) - m_aus
                Return 0
            End If
            ' appartiene ad uno strato
        Else
            z0 = m_strati(i - 1)._z0(m_xc, ang, x)
            z1 = m_strati(i)._z0(m_xc, ang, x)
            Return 0
        End If
    End Function

    ''' <summary>Quote ai bordi dello strato selezionato.</summary>
    ''' <param name="ind">Indice dell'orizzonte.</param>
    ''' <param name="z0">Quota assoluta al bordo superiore.</param>
    ''' <param name="z1">Quota assoluta al bordo inferiore.</param>
    ''' <seealso cref="StrZInd(Integer,Double,Double,Double)">StrZInd(Integer,Double,Double,Double)</seealso>
    ''' <remarks>Le quote al bordo sono le quote assolute: vale la proprietà z0>z1.</remarks>
    Public Sub StrZInd(ByVal ind As Integer, ByRef z0 As Double, ByRef z1 As Double)
        ' caso particolare di ultimo strato
        If ind = m_strati.Count - 1 Then
            ' The last layer's base comes from HUltimo rather than from a next top.
            z0 = m_strati(ind).z0
            z1 = z0 - m_aus
            ' caso generale, basta consultare lo strato successivo
        Else
            z0 = m_strati(ind).z0
            ' This requires a valid ind; ind must be below Count.
            z1 = m_strati(ind + 1).z0
        End If
    End Sub
    ''' <summary>Quote ai bordi dello strato selezionato in corrispondenza dell'ascissa specificata.</summary>
    ''' <param name="ind">Indice dell'orizzonte.</param>
    ''' <param name="x">Ascissa alla quale valutare le quote.</param>
    ''' <param name="z0">Quota assoluta al bordo superiore.</param>
    ''' <param name="z1">Quota assoluta al bordo inferiore.</param>
    ''' <seealso cref="StrZInd(Integer,Double,Double)">StrZInd(Integer,Double,Double)</seealso>
    ''' <remarks>Le quote al bordo sono le quote assolute: vale la proprietà z0>z1.</remarks>
    Public Sub StrZInd(ByVal ind As Integer, ByVal x As Double, ByRef z0 As Double, ByRef z1 As Double)
        Dim ang As Double
        ang = StrInclinazioneRad
        ' caso particolare di ultimo strato
        If ind = m_strati.Count - 1 Then
            ' Both bounds are taken at x; the base of the last layer is parallel to its top.
            z0 = m_strati(ind)._z0(m_xc, ang, x)
            z1 = z0 - m_aus
            ' caso generale, basta consultare lo strato successivo
        Else
            z0 = m_strati(ind)._z0(m_xc, ang, x)
            z1 = m_strati(ind + 1)._z0(m_xc, ang, x)
        End If
    End Sub
    ''' <summary>Quota intermedia nell'orizzonte.</summary>
    ''' <param name="ind">Indice dell'orizzonte.</param>
    ''' <param name="coef">
    ''' Coefficiente di interpolazione tra z0 e z1
    ''' tale che z=z0+(z1-z0)*<paramref name="coef"/>.
    ''' </param>
    ''' <seealso cref="StrZIntermedia(Integer,Double,Double)">StrZIntermedia(Integer,Double,Double)</seealso>
    ''' <remarks>
    ''' Le quote al bordo sono le quote assolute: vale la proprietà z0>z1;
    ''' risulta z=z0 per coef=0 e z=z1 per coef=1.
    ''' </remarks>
    Public Function StrZIntermedia(ByVal ind As Integer, ByVal coef As Double) As Double
        Dim z0 As Double, z1 As Double
        StrZInd(ind, z0, z1)
        ' coef = 0 gives the top and coef = 1 the base. For 0 to -1000, coef = 0.25 gives
        ' -250.
        Return z0 + (z1 - z0) * coef
    End Function
    ''' <summary>Quota intermedia nell'orizzonte e nell'ascissa specificata.</summary>
    ''' <param name="ind">Indice dell'orizzonte.</param>
    ''' <param name="x">Ascissa alla quale valutare le quote.</param>
    ''' <param name="coef">
    ''' Coefficiente di interpolazione tra z0 e z1
    ''' tale che z=z0+(z1-z0)*<paramref name="coef"/>.
    ''' </param>
    ''' <seealso cref="StrZIntermedia(Integer,Double)">StrZIntermedia(Integer,Double)</seealso>
    ''' <remarks>
    ''' Le quote al bordo sono le quote assolute: vale la proprietà z0>z1;
    ''' risulta z=z0 per coef=0 e z=z1 per coef=1.
    ''' </remarks>
    Public Function StrZIntermedia(ByVal ind As Integer, ByVal x As Double, ByVal coef As Double) As Double
        Dim z0 As Double, z1 As Double
        StrZInd(ind, x, z0, z1)
        Return z0 + (z1 - z0) * coef
    End Function

    ''' <summary>Calcola il numero di strati attraversati da un intervallo.</summary>
    ''' <param name="z0">Quota assoluta di inizio intervallo.</param>
    ''' <param name="z1">Quota assoluta di fine intervallo.</param>
    ''' <returns>Numero di strati attraversati dall'intervallo o zero.</returns>
    ''' <remarks>
    ''' Se <paramref name="z0"/> è minore di <paramref name="z1"/> allora i
    ''' due parametri vengono automaticamente invertiti.<br />
    ''' Ritorna zero se l'intervallo non attraversa alcuno strato o
    ''' se non ci sono strati.
    ''' </remarks>
    Public Function StrNumeroQuote(ByVal z0 As Double, ByVal z1 As Double) As Integer
        ' se non ci sono strati
        If m_strati.Count <= 0 Then Return 0
        ' inverte gli estremi se necessario
        If z1 > z0 Then Scambia(z0, z1)
        ' controlla caso (tutte le quote sopra la superficie della stratigrafia)
        If z1 > m_strati(0).z0 Then Return 0
        ' controlla caso (tutte le quote sotto l'ultimo strato)
        If z0 < (m_strati(m_strati.Count - 1).z0 - m_aus) Then Return 0
        ' conta gli strati attraversati
        Dim sz0, sz1 As Double
        Dim num As Integer
        num = 0
        ' A layer counts only if it overlaps the open interval, so just touching a boundary is
        ' not enough. With tops 0 and -1000 and m_aus = 300, the interval -1000 to -1200
        ' counts only layer 1, while 500 to -1100 counts both. The loop stops once the
        ' interval's lower end lies above a layer's top, because every later layer is deeper
        ' still.
        For i As Integer = 0 To m_strati.Count - 1
            StrZInd(i, sz0, sz1)
            ' l'intervallo è sotto lo strato corrente e i successivi
            If z1 > sz0 Then Exit For
            ' l'intervallo attraversa lo strato
            If z0 > sz1 Then num += 1
        Next
        Return num
    End Function
    ''' <summary>Calcola il numero di strati attraversati in corrispondenza di una certa 
    ''' ascissa da un intervallo .</summary>
    ''' <param name="x">Ascissa alla quale devono essere valutate le quote assolute
    ''' dei singoli strati.</param>
    ''' <param name="z0">Quota assoluta di inizio intervallo.</param>
    ''' <param name="z1">Quota assoluta di fine intervallo.</param>
    ''' <returns>Numero di strati attraversati dall'intervallo o zero.</returns>
    Public Function StrNumeroQuote(ByVal x As Double, ByVal z0 As Double, ByVal z1 As Double) As Integer
        Dim ang As Double
        ' modalità di funzionamento
        ang = StrInclinazioneRad
        ' se non ci sono strati
        If m_strati.Count <= 0 Then Return 0
        ' inverte gli estremi se necessario
        If z1 > z0 Then Scambia(z0, z1)
        ' controlla caso (tutte le quote sopra la superficie della stratigrafia)
        If z1 > m_strati(0)._z0(m_xc, ang, x) Then Return 0
        ' controlla caso (tutte le quote sotto l'ultimo strato)
        If z0 < (m_strati(m_strati.Count - 1)._z0(m_xc, ang, x) - m_aus) Then Return 0
        ' conta gli strati attraversati
        Dim sz0, sz1 As Double
        Dim num As Integer
        num = 0
        For i As Integer = 0 To m_strati.Count - 1
            StrZInd(i, x, sz0, sz1)
            ' l'intervallo è sotto lo strato corrente e i successivi
            If z1 > sz0 Then Exit For
            ' l'intervallo attraversa lo strato
            If z0 > sz1 Then num += 1
        Next
        Return num
    End Function

    ''' <summary>Verifica se l'intervallo interseca lo strato.</summary>
    ''' <param name="ind">Indice dell'orizzonte.</param>
    ''' <param name="z0">Quota assoluta al bordo superiore.</param>
    ''' <param name="z1">Quota assoluta al bordo inferiore.</param>
    ''' <seealso cref="StrZInterseca(Integer,Double,Double,Double)">StrZInterseca(Integer,Double,Double,Double)</seealso>
    ''' <returns>
    ''' <b>True</b> se l'intervallo interseca lo strato.
    ''' </returns>
    ''' <remarks>
    ''' Le quote al bordo sono le quote assolute: vale la proprietà z0&gt;z1.
    ''' </remarks>
    Public Function StrZInterseca(ByVal ind As Integer, ByVal z0 As Double, ByVal z1 As Double) As Boolean
        Dim z0s As Double, z1s As Double
        StrZInd(ind, z0s, z1s)
        ' An interval whose bottom equals the layer top counts as intersecting, while one
        ' whose top equals the layer base (next line) does not. Both ends are expected with z0
        ' > z1.
        If z1 > z0s Then Return False
        If z0 <= z1s Then Return False
        Return True
    End Function
    ''' <summary>Verifica se l'intervallo interseca lo strato
    ''' in corrispondenza dell'ascissa specificata.</summary>
    ''' <param name="ind">Indice dell'orizzonte.</param>
    ''' <param name="x">Ascissa alla quale vengono verificate le quote assolute.</param>
    ''' <param name="z0">Quota assoluta al bordo superiore.</param>
    ''' <param name="z1">Quota assoluta al bordo inferiore.</param>
    ''' <seealso cref="StrZInterseca(Integer,Double,Double)">StrZInterseca(Integer,Double,Double)</seealso>
    ''' <returns>
    ''' <b>True</b> se l'intervallo interseca lo strato.
    ''' </returns>
    Public Function StrZInterseca(ByVal ind As Integer, ByVal x As Double, ByVal z0 As Double, ByVal z1 As Double) As Boolean
        Dim z0s As Double, z1s As Double
        StrZInd(ind, x, z0s, z1s)
        If z1 > z0s Then Return False
        If z0 <= z1s Then Return False
        Return True
    End Function

    ''' <summary>Determina l'intervallo condiviso da quello dello strato e quello dato.</summary>
    ''' <param name="ind">Indice dell'orizzonte.</param>
    ''' <param name="z0">Quota assoluta al bordo superiore.</param>
    ''' <param name="z1">Quota assoluta al bordo inferiore.</param>
    ''' <param name="z0s">Quota assoluta al bordo superiore della sezione che si sovrappone.</param>
    ''' <param name="z1s">Quota assoluta al bordo inferiore della sezione che si sovrappone.</param>
    ''' <seealso cref="StrZSovrapposte(Integer,Double,Double,Double,Double,Double)">StrZSovrapposte(Integer,Double,Double,Double,Double,Double)</seealso>
    ''' <remarks>
    ''' Le quote al bordo sono le quote assolute: vale la proprietà z0&gt;z1;
    ''' z0 e z1 sono valori di ingresso e devono essere assegnati
    ''' mentre z0s e z1s sono valori di ritorno e non c'è bisogno di
    ''' inizializzarli.
    ''' </remarks>
    Public Sub StrZSovrapposte(ByVal ind As Integer, ByVal z0 As Double, ByVal z1 As Double, ByRef z0s As Double, ByRef z1s As Double)
        ' This clips the layer's own bounds to the given interval. With no overlap, both
        ' results collapse to the same elevation at the nearer layer edge, so a zero thickness
        ' means "no shared part". For layer 0 to -1000, the interval 200 to -300 gives 0 to
        ' -300, and -1200 to -1500 gives -1000 to -1000.
        StrZInd(ind, z0s, z1s)
        If z0s > z0 Then
            If z0 > z1s Then
                z0s = z0
            Else
                z0s = z1s
            End If
        End If
        ' z0s already holds the clipped top here, so the lower bound is clamped against it and
        ' never ends above it.
        If z1s < z1 Then
            If z1 < z0s Then
                z1s = z1
            Else
                z1s = z0s
            End If
        End If
    End Sub
    ''' <summary>Determina l'intervallo condiviso da quello dello strato 
    ''' e quello dato in corrispondenza dell'ascissa specificata.</summary>
    ''' <param name="ind">Indice dell'orizzonte.</param>
    ''' <param name="x">Ascissa alla quale vengono valutate le quote assolute.</param>
    ''' <param name="z0">Quota assoluta al bordo superiore.</param>
    ''' <param name="z1">Quota assoluta al bordo inferiore.</param>
    ''' <param name="z0s">Quota assoluta al bordo superiore della sezione che si sovrappone.</param>
    ''' <param name="z1s">Quota assoluta al bordo inferiore della sezione che si sovrappone.</param>
    ''' <seealso cref="StrZSovrapposte(Integer,Double,Double,Double,Double)">StrZSovrapposte(Integer,Double,Double,Double,Double)</seealso>
    Public Sub StrZSovrapposte(ByVal ind As Integer, ByVal x As Double, ByVal z0 As Double, ByVal z1 As Double, ByRef z0s As Double, ByRef z1s As Double)
        StrZInd(ind, x, z0s, z1s)
        If z0s > z0 Then
            If z0 > z1s Then
                z0s = z0
            Else
                z0s = z1s
            End If
        End If
        If z1s < z1 Then
            If z1 < z0s Then
                z1s = z1
            Else
                z1s = z0s
            End If
        End If
    End Sub

    ''' <summary>Interseca il bordo inferiore <paramref name="ind"/> con il segmento specificato.</summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="ps0">Primo estremo del segmento da intersecare.</param>
    ''' <param name="ps1">Secondo estremo del segmento da intersecare.</param>
    ''' <param name="pi">Punto di intersezione, di ritorno.</param>
    ''' <returns>
    ''' <b>True</b> se l'intersezione è avvenuta, <b>False</b> altrimenti.
    ''' </returns>
    ''' <remarks>L'intersezione può essere anche parziale.</remarks>
    Public Function StrIntersecaInf(ByVal ind As Integer, ByVal ps0 As G2dPunto, ByVal ps1 As G2dPunto, ByRef pi As G2dPunto) As Boolean
        Dim ris As Integer
        Dim p As G2dPunto, v As G2dVettore
        StrOrizzonteInf(ind, p, v)
        ' The boundary is the lower one of layer ind, given as a point and a direction by
        ' StrOrizzonteInf.
        ris = G2d.IntersecaSegmentoRetta(ps0, ps1, p, v, pi)
        Select Case ris
            ' intersezione
            Case 1
                Return True
                ' estremo a
            Case 2
                ' correzione errore numerico
                pi = p
                ' Result 2 is treated as a hit, and the point is replaced with p, the point
                ' that StrOrizzonteInf returned for the boundary. Any other code except 1
                ' means no intersection.
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Interseca il bordo inferiore <paramref name="ind"/> con la retta specificata.</summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="pr">Punto che individua assieme alla direzione la retta da intersecare.</param>
    ''' <param name="vr">Direzione che determina assieme al punto la retta da intersecare.</param>
    ''' <param name="pi">Punto di intersezione, di ritorno.</param>
    ''' <returns>
    ''' <b>True</b> se l'intersezione è avvenuta, <b>False</b> altrimenti.
    ''' </returns>
    ''' <remarks>L'intersezione può essere anche parziale.</remarks>
    Public Function StrIntersecaInf(ByVal ind As Integer, ByVal pr As G2dPunto, ByVal vr As G2dVettore, ByRef pi As G2dPunto) As Boolean
        Dim ris As Integer
        Dim p As G2dPunto, v As G2dVettore
        StrOrizzonteInf(ind, p, v)
        ris = G2d.IntersecaRette(p, v, pr, vr, pi)
        Select Case ris
            ' intersezione
            Case 1
                Return True
                ' estremo a
            Case 2
                ' correzione errore numerico
                pi = p
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Interseca il bordo inferiore <paramref name="ind"/> con la linea specificata.
    ''' </summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="lin">Linea da intersecare.</param>
    ''' <param name="ip">Intersezioni.</param>
    ''' <returns>
    ''' Numero di intersezioni trovate o costante <see cref="G2d.IP_ERRORE">IP_ERRORE</see>.
    ''' </returns>
    Public Function StrIntersecaInf(ByVal ind As Integer, ByVal lin As IG2dLinea, _
     ByVal ip As G2dInsPunti) As Integer
        Dim p As G2dPunto, v As G2dVettore
        StrOrizzonteInf(ind, p, v)
        ' The count or the error constant is returned as given by the line.
        Return lin.Interseca(p, v, ip, False)
    End Function

    ''' <summary>Interseca il bordo superiore <paramref name="ind"/> con il segmento specificato.</summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="ps0">Primo estremo del segmento da intersecare.</param>
    ''' <param name="ps1">Secondo estremo del segmento da intersecare.</param>
    ''' <param name="pi">Punto di intersezione, di ritorno.</param>
    ''' <returns>
    ''' <b>True</b> se l'intersezione è avvenuta, <b>False</b> altrimenti.
    ''' </returns>
    ''' <remarks>L'intersezione può essere anche parziale.</remarks>
    Public Function StrIntersecaSup(ByVal ind As Integer, ByVal ps0 As G2dPunto, ByVal ps1 As G2dPunto, ByRef pi As G2dPunto) As Boolean
        Dim ris As Integer
        Dim p As G2dPunto, v As G2dVettore
        StrOrizzonteSup(ind, p, v)
        ris = G2d.IntersecaSegmentoRetta(ps0, ps1, p, v, pi)
        Select Case ris
            ' intersezione
            Case 1
                Return True
                ' estremo a
            Case 2
                ' correzione errore numerico
                pi = p
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Interseca il bordo superiore <paramref name="ind"/> con la retta specificata.</summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="pr">Punto che individua assieme alla direzione la retta da intersecare.</param>
    ''' <param name="vr">Direzione che determina assieme al punto la retta da intersecare.</param>
    ''' <param name="pi">Punto di intersezione, di ritorno.</param>
    ''' <returns>
    ''' <b>True</b> se l'intersezione è avvenuta, <b>False</b> altrimenti.
    ''' </returns>
    ''' <remarks>L'intersezione può essere anche parziale.</remarks>
    Public Function StrIntersecaSup(ByVal ind As Integer, ByVal pr As G2dPunto, ByVal vr As G2dVettore, ByRef pi As G2dPunto) As Boolean
        Dim ris As Integer
        Dim p As G2dPunto, v As G2dVettore
        StrOrizzonteSup(ind, p, v)
        ris = G2d.IntersecaRette(p, v, pr, vr, pi)
        Select Case ris
            ' intersezione
            Case 1
                Return True
                ' estremo a
            Case 2
                ' correzione errore numerico
                pi = p
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Interseca il bordo superiore <paramref name="ind"/> con la linea specificata.
    ''' </summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="lin">Linea da intersecare.</param>
    ''' <param name="ip">Intersezioni.</param>
    ''' <returns>
    ''' Numero di intersezioni trovate o costante <see cref="G2d.IP_ERRORE">IP_ERRORE</see>.
    ''' </returns>
    Public Function StrIntersecaSup(ByVal ind As Integer, ByVal lin As IG2dLinea, _
     ByVal ip As G2dInsPunti) As Integer
        Dim p As G2dPunto, v As G2dVettore
        StrOrizzonteSup(ind, p, v)
        Return lin.Interseca(p, v, ip, False)
    End Function

#End Region

    '------------------------------------------------------------------------------------------
    ' Falde
    '------------------------------------------------------------------------------------------

#Region "Falde"

    ''' <summary>Imposta il numero delle falde.</summary>
    ''' <param name="n">Numero dele falde.</param>
    ''' <remarks>
    ''' Aggiunge o cancella falde se il numero proposto è differente.
    ''' Se viene assegnato un numero minore o uguale a uno,
    ''' cancella le falde e ne aggiunge una.
    ''' </remarks>
    Public Sub FalImposta(ByVal n As Integer)
        ' Any n ≤ 1 discards all water tables and creates one new table with a default fluid.
        ' Larger counts add 300-high tables below the last one or remove tables from the
        ' bottom.
        Dim s As Integer

        ' se il nuovo numero è minore o uguale a uno
        If n <= 1 Then
            ' elimina le falde
            m_falde.Clear()
            ' inserisce i marker
            FalAggiungi(300.0)
        Else
            ' differenza del numero delle falde
            s = m_falde.Count
            ' inserisce falde
            If n > s Then
                ' Each new table is 300 high and placed 100 below the previous one.
                For i As Integer = s + 1 To n
                    FalAggiungi(300.0)
                Next
            ElseIf n < s Then
                ' Tables are removed from the bottom of the list.
                For i As Integer = n + 1 To s
                    ' cancella l'ultima falda
                    m_falde.RemoveAt(m_falde.Count - 1)
                Next
            End If
        End If
    End Sub

    ''' <summary>Aggiunge una nuova falda sotto quella inferiore.</summary>
    ''' <param name="auf">
    ''' Altezza della nuova falda.
    ''' </param>
    Public Sub FalAggiungi(ByVal auf As Double)
        Dim f As GeoFalda
        f = Nothing

        ' se ci sono falde, aggiunge la falda sotto l'ultima
        If m_falde.Count > 0 Then
            ' ricava una falda con lo stesso fluido di quella precedente
            f = m_falde(m_falde.Count - 1).Clone
            ' posiziona la nuova falda sotto quella inferiore
            f.z0 = m_falde(m_falde.Count - 1).z1 - 100.0
            ' The new water table starts 100 below the base of the last one, so the two never
            ' overlap, which Controlla would report. With the last base at -1000 and auf =
            ' 300, the new table spans -1100 to -1400. Clone is memberwise, so the new table
            ' shares the same GeoFluido object as the one it was copied from.
            f.z1 = f.z0 - auf
            f.zp = f.z0
            ' se non ci sono falde, crea una nuova falda
        Else
            ' This is a first table with a default fluid.
            f = New GeoFalda

            ' statigrafie non vuote
            If m_strati.Count > 0 Then
                ' aggiunge la falda tangente al letto dell'ultimo strato
                f.z0 = Me.StrZ1(m_strati.Count - 1) + auf
            Else
                ' aggiunge la falda all'origine
                f.z0 = 0.0
            End If
            ' When layers exist, the base coincides with the base of the last layer and the
            ' free surface lies auf above it. In Resetta this gives a table from -700 to -1000
            ' inside the single layer that spans 0 to -1000.
            f.z1 = f.z0 - auf
            f.zp = f.z0
        End If

        ' aggiunge falda alla coda
        m_falde.Add(f)
    End Sub

    ''' <summary>Inserisce una nuova falda sopra quella indicata.</summary>
    ''' <param name="ind">
    ''' indice della falda sopra alla quale avviene
    ''' l'inserimento.
    ''' </param>
    ''' <remarks>
    ''' Le falde sottostanti vengono traslate verso
    ''' il basso per fare spazio alla falda inserita.
    ''' </remarks>
    Public Sub FalInserisci(ByVal ind As Integer)
        Dim f As GeoFalda
        Dim dalt As Double

        ' se l'ultima, usa la funzione apposita
        If ind = m_falde.Count Then
            ' Inserting at Count appends a table below the last one, using the same rule as
            ' FalAggiungi.
            FalAggiungi(300.0)
            Exit Sub
        End If

        ' crea il duplicato della falda da inserire
        f = m_falde(ind).Clone
        ' inserisce la falda
        m_falde.Insert(ind, f)
        ' valuta lo spostamento 
        dalt = m_falde(ind).z0 - m_falde(ind).z1
        ' sposta gli elementi sotto di dalt
        For j As Integer = ind + 1 To m_falde.Count - 1
            ' The copy takes the original slot. The original and everything below it move down
            ' by the copy's height, so the original sits right under the copy. For a table
            ' from -700 to -1000, the copy keeps -700 to -1000 and the original moves to -1000
            ' to -1300. The copy shares its GeoFluido with the original.
            m_falde(j).z0 -= dalt
            m_falde(j).z1 -= dalt
            m_falde(j).zp -= dalt
        Next
    End Sub

    ''' <summary>Elimina la falda specificata.</summary>
    ''' <param name="ind">
    ''' Indice dellla falda da eliminare.
    ''' </param>
    Public Sub FalElimina(ByVal ind As Integer)
        ' The tables below keep their elevations, so removing one can leave a dry gap.
        m_falde.RemoveAt(ind)
    End Sub

    ''' <summary>Svuota la collezione di falde.</summary>
    ''' <remarks>
    ''' Tutte le falde vengono definitivamente perse.
    ''' </remarks>
    Public Sub FalSvuota()
        ' With no water tables, FalIndice gives -1 and FalZMax and FalZMin give 0.
        m_falde.Clear()
    End Sub

    ''' <summary>Indice della prima falda attiva che bagna la quota specificata.</summary>
    ''' <param name="z">Quota assoluta sulla quale avviene la ricerca.</param>
    ''' <returns>
    ''' Indice della falda interessata.
    ''' Vale -1 se la quota non è bagnata da alcuna delle falde attive.
    ''' </returns>
    ''' <remarks>Confronta z con le quote delle superfici delle falde.</remarks>
    Public Function FalIndice(ByVal z As Double) As Integer
        For i As Integer = 0 To m_falde.Count - 1
            ' controlla che la falda sia attiva
            If Not m_falde(i).Attiva Then Continue For
            ' la quota è compresa tra z1 e z0
            If m_falde(i).z0 >= z AndAlso m_falde(i).z1 <= z Then Return i
        Next
        ' ritorna indice di default che corrisponde alla non esistenza
        Return -1
    End Function

    ''' <summary>Numero di falde attive.</summary>
    ''' <returns>Numero di falde attive.</returns>
    Public Function FalNumeroAttive() As Integer
        ' Inactive tables are skipped, matching every other query that uses Attiva.
        Dim ris As Integer
        ris = 0
        For i As Integer = 0 To m_falde.Count - 1
            If m_falde(i).Attiva Then ris += 1
        Next
        Return ris
    End Function
    ''' <summary>
    ''' Indice della <paramref name="i"/>-esima falda attiva.
    ''' </summary>
    ''' <param name="i">Indice della falda tra quelle attive.</param>
    ''' <returns>
    ''' L'indice della <paramref name="i"/>-esima falda attiva o -1 
    ''' se tale falda non esiste.
    ''' </returns>
    Public Function FalIndiceAttiva(ByVal i As Integer) As Integer
        Dim ris As Integer
        ris = -1
        For j As Integer = 0 To m_falde.Count - 1
            ' This counts active tables until the i-th (0-based) is reached. With flags False,
            ' True, True and i = 1, it returns 2.
            If m_falde(j).Attiva Then ris += 1
            If ris = i Then Return j
        Next
        Return -1
    End Function

    ''' <summary>Controlla se una falda è attiva e bagna una quota.</summary>
    ''' <param name="ind">Indice della falda da controllare.</param>
    ''' <param name="z">Quota candidata bagnata.</param>
    ''' <returns>
    ''' Restituisce True se la falda è attiva e la quota è bagnata,
    ''' False altrimenti.
    ''' </returns>
    ''' <remarks>
    ''' Controlla solo se z rientra tra z0 e z1.
    ''' </remarks>
    Public Function FalBagna(ByVal ind As Integer, ByVal z As Double) As Boolean
        ' Both ends are inclusive, so the free surface and the base are both wet.
        If m_falde(ind).Attiva AndAlso m_falde(ind).z0 >= z AndAlso m_falde(ind).z1 <= z Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Massima quota assoluta delle superfici
    ''' libere della falde.
    ''' </summary>
    ''' <remarks>
    ''' Considera solo le falde attive; in caso di assenza di falde
    ''' attive restituisce zero.
    ''' </remarks>
    Public Function FalZMax() As Double
        ' With no active table this returns 0, which cannot be told apart from a real free
        ' surface at 0. FalNumeroAttive tells the two cases apart.
        Dim ris As Double
        Dim ini As Boolean
        ris = 0.0
        ini = False
        For i As Integer = 0 To m_falde.Count - 1
            If Not m_falde(i).Attiva Then Continue For
            If Not ini Then
                ris = m_falde(i).z0
                ini = True
            Else
                ris = Max(ris, m_falde(i).z0)
            End If
        Next
        Return ris
    End Function

    ''' <summary>
    ''' Minima quota assoluta delle basi
    ''' della falde.
    ''' </summary>
    ''' <remarks>
    ''' Considera solo le falde attive; in caso di assenza di falde
    ''' attive restituisce zero.
    ''' </remarks>
    Public Function FalZMin() As Double
        ' With no active table this returns 0, which cannot be told apart from a real base at
        ' 0.
        Dim ris As Double
        Dim ini As Boolean
        ris = 0.0
        ini = False
        For i As Integer = 0 To m_falde.Count - 1
            If Not m_falde(i).Attiva Then Continue For
            If Not ini Then
                ris = m_falde(i).z1
                ini = True
            Else
                ris = Min(ris, m_falde(i).z1)
            End If
        Next
        Return ris
    End Function

    ''' <summary>Quote ai bordi della falda selezionata.</summary>
    ''' <param name="ind">Indice della falda.</param>
    ''' <param name="z0">Quota assoluta al bordo superiore.</param>
    ''' <param name="z1">Quota assoluta al bordo inferiore.</param>
    ''' <seealso cref="FalZIntermedia(Integer,Double)">FalZIntermedia(Integer,Double)</seealso>
    ''' <remarks>
    ''' Le quote al bordo sono le quote assolute della falda.
    ''' </remarks>
    Public Sub FalZInd(ByVal ind As Integer, ByRef z0 As Double, ByRef z1 As Double)
        z0 = m_falde(ind).z0
        z1 = m_falde(ind).z1
    End Sub
    ''' <summary>Quota intermedia nella falda.</summary>
    ''' <param name="ind">Indice della falda.</param>
    ''' <param name="coef">
    ''' Coefficiente di interpolazione tra z0 e z1
    ''' tale che z=z0+(z1-z0)*<paramref name="coef"/>.
    ''' </param>
    ''' <seealso cref="FalZInd(Integer,Double,Double)">FalZInd(Integer,Double,Double)</seealso>
    ''' <remarks>
    ''' Risulta z=z0 per coef=0 e z=z1 per coef=1.
    ''' </remarks>
    Public Function FalZIntermedia(ByVal ind As Integer, ByVal coef As Double) As Double
        Dim z0 As Double, z1 As Double
        FalZInd(ind, z0, z1)
        ' coef = 0 gives the free surface and coef = 1 the base; values outside 0..1
        ' extrapolate. For -700 to -1000, coef = 0.5 gives -850.
        Return z0 + (z1 - z0) * coef
    End Function

    ''' <summary>Interseca il bordo inferiore <paramref name="ind"/> con il segmento specificato.</summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="ps0">Primo estremo del segmento da intersecare.</param>
    ''' <param name="ps1">Secondo estremo del segmento da intersecare.</param>
    ''' <param name="pi">Punto di intersezione, di ritorno.</param>
    ''' <returns>
    ''' <b>True</b> se l'intersezione è avvenuta, <b>False</b> altrimenti
    ''' o se la falda non è attiva.
    ''' </returns>
    ''' <remarks>L'intersezione può essere anche parziale.</remarks>
    Public Function FalIntersecaInf(ByVal ind As Integer, ByVal ps0 As G2dPunto, ByVal ps1 As G2dPunto, ByRef pi As G2dPunto) As Boolean
        Dim ris As Integer
        Dim p As G2dPunto, v As G2dVettore
        ' An inactive table never intersects, whatever the geometry.
        If Not m_falde(ind).Attiva Then Return False
        FalOrizzonteInf(ind, p, v)
        ris = G2d.IntersecaSegmentoRetta(ps0, ps1, p, v, pi)
        Select Case ris
            ' intersezione
            Case 1
                Return True
                ' estremo a
            Case 2
                ' correzione errore numerico
                pi = p
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Interseca il bordo inferiore <paramref name="ind"/> con la retta specificata.</summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="pr">Punto che individua assieme alla direzione la retta da intersecare.</param>
    ''' <param name="vr">Direzione che determina assieme al punto la retta da intersecare.</param>
    ''' <param name="pi">Punto di intersezione, di ritorno.</param>
    ''' <returns>
    ''' <b>True</b> se l'intersezione è avvenuta, <b>False</b> altrimenti
    ''' o se la falda non è attiva.
    ''' </returns>
    ''' <remarks>L'intersezione può essere anche parziale.</remarks>
    Public Function FalIntersecaInf(ByVal ind As Integer, ByVal pr As G2dPunto, ByVal vr As G2dVettore, ByRef pi As G2dPunto) As Boolean
        Dim ris As Integer
        Dim p As G2dPunto, v As G2dVettore
        If Not m_falde(ind).Attiva Then Return False
        FalOrizzonteInf(ind, p, v)
        ris = G2d.IntersecaRette(p, v, pr, vr, pi)
        Select Case ris
            ' intersezione
            Case 1
                Return True
                ' estremo a
            Case 2
                ' correzione errore numerico
                pi = p
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Interseca il bordo inferiore <paramref name="ind"/> con la linea specificata.
    ''' </summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="lin">Linea da intersecare.</param>
    ''' <param name="ip">Intersezioni.</param>
    ''' <returns>
    ''' Numero di intersezioni trovate o costante <see cref="G2d.IP_ERRORE">IP_ERRORE</see>.
    ''' </returns>
    Public Function FalIntersecaInf(ByVal ind As Integer, ByVal lin As IG2dLinea, _
     ByVal ip As G2dInsPunti) As Integer
        Dim p As G2dPunto, v As G2dVettore
        ' An inactive table reports zero intersections without calling the line.
        If Not m_falde(ind).Attiva Then Return 0
        FalOrizzonteInf(ind, p, v)
        Return lin.Interseca(p, v, ip, False)
    End Function

    ''' <summary>Interseca il bordo superiore <paramref name="ind"/> con il segmento specificato.</summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="ps0">Primo estremo del segmento da intersecare.</param>
    ''' <param name="ps1">Secondo estremo del segmento da intersecare.</param>
    ''' <param name="pi">Punto di intersezione, di ritorno.</param>
    ''' <returns>
    ''' <b>True</b> se l'intersezione è avvenuta, <b>False</b> altrimenti
    ''' o se la falda non è attiva.
    ''' </returns>
    ''' <remarks>L'intersezione può essere anche parziale.</remarks>
    Public Function FalIntersecaSup(ByVal ind As Integer, ByVal ps0 As G2dPunto, ByVal ps1 As G2dPunto, ByRef pi As G2dPunto) As Boolean
        Dim ris As Integer
        Dim p As G2dPunto, v As G2dVettore
        If Not m_falde(ind).Attiva Then Return False
        FalOrizzonteSup(ind, p, v)
        ris = G2d.IntersecaSegmentoRetta(ps0, ps1, p, v, pi)
        Select Case ris
            ' intersezione
            Case 1
                Return True
                ' estremo a
            Case 2
                ' correzione errore numerico
                pi = p
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Interseca il bordo superiore <paramref name="ind"/> con la retta specificata.</summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="pr">Punto che individua assieme alla direzione la retta da intersecare.</param>
    ''' <param name="vr">Direzione che determina assieme al punto la retta da intersecare.</param>
    ''' <param name="pi">Punto di intersezione, di ritorno.</param>
    ''' <returns>
    ''' <b>True</b> se l'intersezione è avvenuta, <b>False</b> altrimenti
    ''' o se la falda non è attiva.
    ''' </returns>
    ''' <remarks>L'intersezione può essere anche parziale.</remarks>
    Public Function FalIntersecaSup(ByVal ind As Integer, ByVal pr As G2dPunto, ByVal vr As G2dVettore, ByRef pi As G2dPunto) As Boolean
        Dim ris As Integer
        Dim p As G2dPunto, v As G2dVettore
        If Not m_falde(ind).Attiva Then Return False
        FalOrizzonteSup(ind, p, v)
        ris = G2d.IntersecaRette(p, v, pr, vr, pi)
        Select Case ris
            ' intersezione
            Case 1
                Return True
                ' estremo a
            Case 2
                ' correzione errore numerico
                pi = p
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Interseca il bordo superiore <paramref name="ind"/> con la linea specificata.
    ''' </summary>
    ''' <param name="ind">Indice dell'oggetto.</param>
    ''' <param name="lin">Linea da intersecare.</param>
    ''' <param name="ip">Intersezioni.</param>
    ''' <returns>
    ''' Numero di intersezioni trovate o costante <see cref="G2d.IP_ERRORE">IP_ERRORE</see>.
    ''' </returns>
    Public Function FalIntersecaSup(ByVal ind As Integer, ByVal lin As IG2dLinea, _
     ByVal ip As G2dInsPunti) As Integer
        Dim p As G2dPunto, v As G2dVettore
        If Not m_falde(ind).Attiva Then Return 0
        FalOrizzonteSup(ind, p, v)
        Return lin.Interseca(p, v, ip, False)
    End Function

#End Region

    '==========================================================================================
    ' Interfaccia
    '==========================================================================================

#Region " INTERFACCE "

#Region "  IGeoStratigrafia  "

    ''' <summary>Calcola la pressione interstiziale.</summary>
    ''' <param name="x">Ascissa del punto.</param>
    ''' <param name="y">Ordinata del punto.</param>
    ''' <param name="z">Quota assoluta del punto.</param>
    ''' <returns>Valore della pressione interstiziale.</returns>
    Private Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensPressNeut
        ' Every call builds a new sounding at x. For many elevations at one x, one sounding
        ' from SondaggioVerticale(x) can be reused.
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensPressNeut(z)
    End Function

    ''' <summary>Calcola la pressione interstiziale.</summary>
    ''' <param name="x">Ascissa del punto.</param>
    ''' <param name="y">Ordinata del punto.</param>
    ''' <param name="z">Quota assoluta del punto.</param>
    ''' <param name="cgt">Coefficiente passato al sondaggio.</param>
    ''' <param name="cgf">Coefficiente passato al sondaggio.</param>
    ''' <returns>Valore della pressione interstiziale.</returns>
    Private Function TensPressNeut(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensPressNeut
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensPressNeut(z, cgt, cgf)
    End Function

    ''' <summary>Calcola la tensione laterale.</summary>
    Private Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigmah0
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensSigmah(z)
    End Function

    ''' <summary>Calcola la tensione laterale.</summary>
    Private Function TensSigmah0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigmah0
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensSigmah(z, cgt, cgf)
    End Function

    ''' <summary>Calcola la tensione laterale efficace.</summary>
    Private Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigma1h0
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensSigma1h(z)
    End Function

    ''' <summary>Calcola la tensione laterale efficace.</summary>
    Private Function TensSigma1h0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigma1h0
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensSigma1h(z, cgt, cgf)
    End Function

    ''' <summary>Calcola la tensione verticale.</summary>
    Private Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigmav0
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensSigmav(z)
    End Function

    ''' <summary>Calcola la tensione verticale.</summary>
    Private Function TensSigmav0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigmav0
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensSigmav(z, cgt, cgf)
    End Function

    ''' <summary>Calcola la tensione verticale efficace.</summary>
    Private Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double) As Double Implements IGeoStratigrafia.TensSigma1v0
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensSigma1v(z)
    End Function

    ''' <summary>Calcola la tensione verticale efficace.</summary>
    Private Function TensSigma1v0(ByVal x As Double, ByVal y As Double, ByVal z As Double, ByVal cgt As Double, ByVal cgf As Double) As Double Implements IGeoStratigrafia.TensSigma1v0
        Dim s As GeoSondStrPiana2d
        s = New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
        Return s.TensSigma1v(z, cgt, cgf)
    End Function


    ''' <summary>Terreno ad un punto con quota e ascissa specificati.</summary>
    ''' <param name="x">Ascissa del punto da esaminare.</param>
    ''' <param name="y">N.D.</param>
    ''' <param name="z">Quota del punto da esaminare.</param>
    ''' <returns>
    ''' Riferimento a <see cref="GeoTerreno">GeoTerreno</see>.
    ''' Ritorna Nothing se il punto non appartiene ad alcuno strato.
    ''' <paramref name="y"/> è ignorata.
    ''' </returns>
    Private Function TerrenoPunto( _
     ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoTerreno Implements IGeoStratigrafia.TerrenoPunto
        ' The layer is found at x on the inclined planes; y is not used. Points outside every
        ' layer give Nothing.
        Dim ind As Integer
        ind = StrIndice(x, z)
        If ind < 0 Then Return Nothing
        Return Strato(ind).Terra
    End Function

    ''' <summary>Fluido in un punto con quota specificata.</summary>
    ''' <param name="x">Ascissa del punto da esaminare.</param>
    ''' <param name="y">N.D.</param>
    ''' <param name="z">Quota del punto da esaminare.</param>
    ''' <returns>
    ''' Riferimento a <see cref="GeoFluido">GeoFluido</see>.
    ''' Ritorna Nothing se il punto non è bagnato da alcuna falda
    ''' attiva.
    ''' <paramref name="x"/> è ignorata.
    ''' </returns>
    Private Function FluidoPunto(ByVal x As Double, ByVal y As Double, ByVal z As Double) As GeoFluido Implements IGeoStratigrafia.FluidoPunto
        ' Water tables are horizontal, so only z matters. The first active table wetting z
        ' wins.
        Dim ind As Integer
        ind = FalIndice(z)
        If ind < 0 Then Return Nothing
        Return Falda(ind).Fluido
    End Function

    ''' <summary>
    ''' The sounding starts at ground level at x.
    ''' </summary>
    Private Function SondaggioVerticale(ByVal x As Double, ByVal y As Double) As IGeoSondaggioVerticale Implements IGeoStratigrafia.SondaggioVerticale
        Return New GeoSondStrPiana2d(Me, x, y, ZCampagna(x))
    End Function

#End Region

#Region " Controllo dei dati "

    ''' <summary>Controlla una stratigrafia.</summary>
    ''' <returns>Il numero di errori rilevati.</returns>
    ''' <remarks>
    ''' Dovrebbe controllare tutti gli aspetti dell'oggetto e quelli
    ''' tra oggetti contenuti.
    ''' </remarks>
    Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
        ' The listener is created with default settings, so only the returned error count
        ' reaches the caller.
        Dim aee As ErrAscoltaEccezione
        aee = New ErrAscoltaEccezione(Nothing, False)
        Return Controlla(aee)
    End Function
    ''' <summary>Controlla una stratigrafia.</summary>
    ''' <param name="aee">Classe che riceve gli errori.</param>
    ''' <returns>Il numero di errori rilevati.</returns>
    ''' <remarks>
    ''' Dovrebbe controllare tutti gli aspetti dell'oggetto e quelli
    ''' tra oggetti contenuti.
    ''' </remarks>
    Public Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer _
     Implements IErrAutoDiagnosi.Controlla
        ' The baseline is taken before any check so that the return value excludes earlier
        ' errors.
        Dim nerr As Integer
        nerr = aee.NumeroErrori
        Dim maxinc As Double

        ' controlla inclinazione degli strati
        maxinc = StrFiMin()
        ' Valid inclinations lie from 0 up to the smallest friction angle over all layers.
        ' With no layers StrFiMin gives 0, so any positive inclination is reported.
        If m_i < 0.0 Or m_i > maxinc Then
            aee.ErroreNumeroOltreLimiti( _
            "Stratigrafia: inclinazione inadatta.", _
            m_i, 0.0, maxinc, UMisGrandezza.AngoloPiano, Err.LivelloErrore.Errore)
        End If

        ' controlla che gli strati siano in ordine alla coordinata z di riferimento
        For i As Integer = 0 To m_strati.Count - 2
            ' Tops must strictly decrease downward. Two equal tops give a zero-thickness layer
            ' and are reported too.
            If m_strati(i).z0 <= m_strati(i + 1).z0 Then
                aee.ErroreNumeroOltreLimiteInf( _
                String.Format("Stratigrafia: strati {0},{1} in ordine errato.", i + 1, i + 2), _
                m_strati(i).z0, m_strati(i + 1).z0, UMisGrandezza.Lunghezza, Err.LivelloErrore.Errore)
            End If
        Next
        ' controlla l'ultimo spessore introdotto
        If m_aus <= 0.0 Then
            ' The last layer has no lower neighbour, so its height must be positive on its
            ' own.
            aee.ErroreNumeroOltreLimiteInf( _
            "Stratigrafia: altezza dell'ultimo strato negativa o nulla.", _
            m_aus, 0.0, UMisGrandezza.Lunghezza, Err.LivelloErrore.Errore)
        End If
        ' controlla che le falde abbiano quota z0 maggiore della z1
        For i As Integer = 0 To m_falde.Count - 1
            ' deve essere assolutamente z0>z1 per ogni falda
            If m_falde(i).z0 < m_falde(i).z1 Then
                ' A free surface below the base is reported here, and a zero-height table on
                ' the next branch. Both must hold strictly, z0 > z1.
                aee.Errore(String.Format("Stratigrafia: le quote della falda {0} sono in ordine errato.", i + 1), Err.LivelloErrore.Errore)
            ElseIf m_falde(i).z0 = m_falde(i).z1 Then
                aee.Errore(String.Format("Stratigrafia: la falda {0} ha altezza nulla.", i + 1), Err.LivelloErrore.Errore)
            End If
        Next
        ' controllo che le falde non si sovrappongano
        For i As Integer = 0 To m_falde.Count - 1
            Dim z0, z1 As Double
            FalZInd(i, z0, z1)
            For j As Integer = i + 1 To m_falde.Count - 1
                Dim z0_, z1_ As Double
                FalZInd(j, z0_, z1_)
                ' se non sono sovrapposte
                If z1 >= z0_ OrElse z0 <= z1_ Then Continue For
                ' Tables that only touch, such as -700 to -1000 and -1000 to -1300, are not
                ' reported; any shared thickness is.
                aee.Errore(String.Format("Stratigrafia: falde {0},{1} sovrapposte.", i + 1, j + 1), Err.LivelloErrore.Errore)
            Next
        Next
        ' The listener may already hold errors, so only those added by this call are counted.
        Return aee.NumeroErrori - nerr
    End Function

#End Region

#Region "Oggetti base"

    ''' <summary>Clona la stratigrafia.</summary>
    ''' <returns>Un duplicato di this.</returns>
    Private Function Clone1() As Object Implements ICloneable.Clone
        Return Me.Clone
    End Function
    ''' <summary>Clona la stratigrafia.</summary>
    ''' <returns>Un duplicato di this, con strati e falde duplicati.</returns>
    Public Shadows Function Clone() As GeoStrPiana2d
        Dim ris As GeoStrPiana2d
        Dim s As GeoStrato
        Dim f As GeoFalda
        ' MemberwiseClone copies m_aus, m_xc and m_i, but the lists are replaced below;
        ' otherwise both objects would share the same lists.
        ris = DirectCast(Me.MemberwiseClone(), GeoStrPiana2d)
        ' clona strati
        ris.m_strati = New List(Of GeoStrato)
        For i As Integer = 0 To m_strati.Count - 1
            ' Each layer gets its own terrain through GeoStrato.Clone.
            s = m_strati(i).Clone
            ' inserisce lo strato nella stratigrafia
            ris.m_strati.Add(s)
        Next
        ' clona falde
        ris.m_falde = New List(Of GeoFalda)
        For i As Integer = 0 To m_falde.Count - 1
            ' Water tables are cloned memberwise, so the new profile shares every GeoFluido
            ' with this one. A change to a fluid shows in both.
            f = m_falde(i).Clone
            ' inserisce la falda nella stratigrafia
            ris.m_falde.Add(f)
        Next

        ' The copy is independent of this profile, except for the water-table fluids.
        Return ris
    End Function

    ''' <summary>
    ''' Determina se due oggetti <see cref="GeoStrPiana2d">GeoStrPiana2d</see>
    ''' sono uguali.
    ''' </summary>
    ''' <param name="obj">Oggetto da comparare.</param>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing Then Return False
        If Not TypeOf obj Is GeoStrPiana2d Then Return False
        Dim s As GeoStrPiana2d
        s = DirectCast(obj, GeoStrPiana2d)

        ' The comparison is order-sensitive and uses exact equality on all elevations, so
        ' profiles that differ only by rounding are not equal.
        If Me.m_strati.Count <> s.m_strati.Count Then Return False
        For i As Integer = 0 To Me.m_strati.Count - 1
            If Not m_strati(i).Equals(s.m_strati(i)) Then Return False
        Next
        If Me.m_falde.Count <> s.m_falde.Count Then Return False
        For i As Integer = 0 To Me.m_falde.Count - 1
            If Not Me.m_falde(i).Equals(s.m_falde(i)) Then Return False
        Next

        ' Exact equality is used on the scalars as well.
        If Me.m_aus <> s.m_aus Then Return False
        If Me.m_xc <> s.m_xc Then Return False
        If Me.m_i <> s.m_i Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Determina se due oggetti <see cref="GeoStrPiana2d">GeoStrPiana2d</see>
    ''' sono uguali.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal a As GeoStrPiana2d, ByVal b As GeoStrPiana2d) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator
    ''' <summary>
    ''' Determina se due oggetti <see cref="GeoStrPiana2d">GeoStrPiana2d</see>
    ''' sono diversi.
    ''' </summary>
    Public Overloads Shared Operator <>(ByVal a As GeoStrPiana2d, ByVal b As GeoStrPiana2d) As Boolean
        Return Not (a = b)
    End Operator

#End Region

#Region " Input/Output "

    ''' <summary>Scrive su un flusso xml un oggetto <see cref="GeoStrPiana2d">GeoStrPiana2d</see>.</summary>
    ''' <param name="wrt">Il flusso xml su cui scrivere.</param>
    ''' <param name="ns_uri">Il namespace uri.</param>
    Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        ' ConvertiDaXml reads the attributes by position, in the order versione, ns, nf, aus,
        ' xc, i. Changing the order written here breaks reading.
        wrt.WriteStartElement("GeoStrPiana2d", ns_uri)
        wrt.WriteAttributeString("versione", ns_uri, "3.0")
        ' The counts are written before the children so that the reader knows how many layer
        ' and table elements follow.
        wrt.WriteAttributeString("ns", ns_uri, XmlConvert.ToString(m_strati.Count))
        wrt.WriteAttributeString("nf", ns_uri, XmlConvert.ToString(m_falde.Count))
        wrt.WriteAttributeString("aus", ns_uri, XmlConvert.ToString(m_aus))
        wrt.WriteAttributeString("xc", ns_uri, XmlConvert.ToString(m_xc))
        wrt.WriteAttributeString("i", ns_uri, XmlConvert.ToString(m_i))
        ' scrive gli strati
        For i As Integer = 0 To m_strati.Count - 1
            m_strati(i).ConvertiInXml(wrt, ns_uri)
        Next
        ' scrive le falde
        For i As Integer = 0 To m_falde.Count - 1
            m_falde(i).ConvertiInXml(wrt, ns_uri)
        Next
        wrt.WriteEndElement()
    End Sub

    ''' <summary>Legge un oggetto <see cref="GeoStrPiana2d">GeoStrPiana2d</see> da un flusso xml.</summary>
    ''' <param name="rdr">Il flusso xml da cui leggere.</param>
    ''' <param name="ns_uri">Il namespace uri.</param>
    Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        Dim nomeelem, ver As String
        Dim rdr_depth As Integer
        Dim num_strati, num_falde As Integer
        Dim s As GeoStrato
        Dim f As GeoFalda
        ' legge il tag iniziale
        If rdr.NodeType <> XmlNodeType.Element OrElse _
         (rdr.LocalName <> "GeoStratigrafia" AndAlso rdr.LocalName <> "GeoStrPiana2d") Then _
         Throw New ErrXmlConvNomeElementoException("GeoStrPiana2d", rdr.LocalName)
        ' conserva il nome dell'elemento per distinguere il set di variabili
        nomeelem = rdr.LocalName
        ' deve esistere l'attributo versione
        If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then _
         Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d", "versione")
        ' versioni ammesse
        If (nomeelem <> "GeoStratigrafia" OrElse rdr.Value <> "1.0") AndAlso _
         (nomeelem <> "GeoStrPiana2d" OrElse (rdr.Value <> "2.0" AndAlso rdr.Value <> "3.0")) Then _
         Throw New ErrXmlConvVersioneException("GeoStrPiana2d", rdr.Value)
        ' The version decides below whether nf and aus are present.
        ver = rdr.Value
        ' numero di strati
        If Not rdr.MoveToNextAttribute OrElse rdr.LocalName <> "ns" Then _
         Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d", "ns")
        num_strati = XmlConvert.ToInt32(rdr.Value)
        ' Only version 3.0 writes nf and aus. Older files default to one water table and a
        ' last-layer height of 300.
        num_falde = 1
        m_aus = 300.0
        ' numero di falde e altezza dell'ultimo strato
        If ver = "3.0" Then
            If Not rdr.MoveToNextAttribute OrElse rdr.LocalName <> "nf" Then _
             Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d", "nf")
            num_falde = XmlConvert.ToInt32(rdr.Value)
            If Not rdr.MoveToNextAttribute OrElse rdr.LocalName <> "aus" Then _
             Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d", "m_aus")
            m_aus = XmlConvert.ToDouble(rdr.Value)
        End If
        If Not rdr.MoveToNextAttribute OrElse rdr.LocalName <> "xc" Then _
         Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d", "xc")
        ' m_xc and m_i are replaced before the children are read. They stay replaced even if
        ' reading stops early.
        m_xc = XmlConvert.ToDouble(rdr.Value)
        If Not rdr.MoveToNextAttribute OrElse rdr.LocalName <> "i" Then _
         Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d", "i")
        m_i = XmlConvert.ToDouble(rdr.Value)

        rdr.MoveToElement()
        rdr_depth = rdr.Depth
        ' passa all'elemento successivo
        rdr.Read()
        ' An element with no children ends here. The existing layers and water tables stay in
        ' place, and only the scalar attributes have been replaced.
        If rdr.Depth <= rdr_depth Then Exit Sub

        ' legge gli strati
        m_strati.Clear()
        ' Layers are read in file order, which is the top-down order that the queries rely on.
        For i As Integer = 0 To num_strati - 1
            ' Text, whitespace and comments between children are skipped. If the element
            ' closes before all announced layers are read, the method returns with those read
            ' so far.
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= rdr_depth Then Exit Sub
            Loop
            s = New GeoStrato
            s.ConvertiDaXml(rdr, ns_uri)
            m_strati.Add(s)
        Next
        ' legge le falde
        m_falde.Clear()
        ' m_falde is cleared only after all layers are read. If reading stops inside the
        ' layers, the old water tables remain.
        For i As Integer = 0 To num_falde - 1
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= rdr_depth Then Exit Sub
            Loop
            f = New GeoFalda
            f.ConvertiDaXml(rdr, ns_uri)
            m_falde.Add(f)
        Next
        XmlConv.XmlEsciDaElemento(rdr, rdr_depth)
    End Sub

    ''' <summary>Nome dell'elemento xml corrispondente al tipo.</summary>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' This returns the name with a prefix when one is given, or the plain element name
        ' otherwise.
        If String.IsNullOrEmpty(ns_prefix) Then Return "GeoStrPiana2d"
        Return ns_prefix & ":" & "GeoStrPiana2d"
    End Function

#End Region

#Region "Classe GeoStrato"

    ''' <summary>Uno strato di terreno.</summary>
    ''' <remarks>
    ''' <seealso cref="GeoTerreno">GeoTerreno</seealso>
    ''' </remarks>
    <Serializable()> _
    Public Class GeoStrato
        Implements ICloneable
        Implements IXmlConvertibile

        '==========================================================================================
        ' Classi pubbliche
        '==========================================================================================

        ''' <summary>Confronta due strati in base alla quota.</summary>
        Public Class ConfrontaPerZ
            Implements System.Collections.IComparer

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
             Implements System.Collections.IComparer.Compare
                Dim s1, s2 As GeoStrato
                If x Is Nothing AndAlso y Is Nothing Then Return 0
                If x Is Nothing Then Return 1
                If y Is Nothing Then Return -1
                s1 = DirectCast(x, GeoStrato)
                s2 = DirectCast(y, GeoStrato)
                ' The sort is by ascending z0, so the deepest layer comes first, the reverse
                ' of the top-down order kept in m_strati. Nothing sorts after any layer.
                If s1.z0 < s2.z0 Then Return -1
                If s1.z0 > s2.z0 Then Return 1
                Return 0
            End Function

        End Class

        '==========================================================================================
        ' Costruttori
        '==========================================================================================

        Public Sub New()
            ' assegna il terreno
            m_ter = New GeoTerreno
            m_z0 = 0.0
        End Sub

        '==========================================================================================
        ' Proprietà e funzioni membro
        '==========================================================================================

        ''' <summary>Terreno dello strato.</summary>
        Public Property Terra() As GeoTerreno
            Get
                Return m_ter
            End Get
            Set(ByVal k As GeoTerreno)
                m_ter = k
            End Set
        End Property
        ''' <summary>Quota assoluta dello strato.</summary>
        Public Property z0() As Double
            Get
                Return m_z0
            End Get
            Set(ByVal k As Double)
                m_z0 = k
            End Set
        End Property
        ''' <summary>Quota assoluta dello strato nell'ascissa specificata.</summary>
        ''' <param name="xc">Ascissa di riferimento.</param>
        ''' <param name="ang">Angolo di inclinazione dello strato in radianti.</param>
        ''' <param name="x">Ascissa alla quale valutare la quota.</param>
        Friend Property _z0(ByVal xc As Double, ByVal ang As Double, ByVal x As Double) As Double
            Get
                ' A layer boundary is a plane. The stored m_z0 is its elevation at xc, and it
                ' rises by tan(ang) per unit of x. With m_z0 = 10, xc = 0 and ang = 45° in
                ' radians, x = 5 gives 10 + 5·1 = 15 and x = -5 gives 5. The tangent grows
                ' without bound as ang nears ±90°.
                Return Me.m_z0 + (x - xc) * Tan(ang)
            End Get
            Set(ByVal k As Double)
                ' This is the inverse of the getter. It stores the elevation at xc so that
                ' reading back at the same x returns k. The slope is untouched, so the whole
                ' plane moves vertically. With xc = 0, ang = 45° and x = 5, setting k = 15
                ' stores m_z0 = 10.
                Me.m_z0 = k - (x - xc) * Tan(ang)
            End Set
        End Property

        '------------------------------------------------------------------------------------------
        ' Variabili membro
        '------------------------------------------------------------------------------------------

        ' gestisce i parametri meccanici
        Private m_ter As GeoTerreno
        ' quota assoluta del bordo superiore
        Private m_z0 As Double


        '------------------------------------------------------------------------------------------
        ' Interfaccia
        '------------------------------------------------------------------------------------------

#Region " INTERFACCE "

#Region "Oggetti base"

        Private Function Clone1() As Object Implements ICloneable.Clone
            Return Me.Clone
        End Function

        ''' <summary>Crea una copia di this.</summary>
        Public Shadows Function Clone() As GeoStrPiana2d.GeoStrato
            Dim ris As GeoStrPiana2d.GeoStrato
            ris = DirectCast(Me.MemberwiseClone(), GeoStrPiana2d.GeoStrato)
            ' clona membri
            ris.m_ter = Me.m_ter.Clone
            ' The copy holds m_ter.Clone() instead of the source's terrain reference. z0 comes
            ' from the memberwise copy.
            Return ris
        End Function

        ''' <summary>
        ''' Determina se due oggetti <see cref="GeoStrato">GeoStrato</see>
        ''' sono uguali.
        ''' </summary>
        ''' <param name="obj">Oggetto da comparare.</param>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If Not TypeOf obj Is GeoStrPiana2d.GeoStrato Then Return False
            Dim s As GeoStrPiana2d.GeoStrato
            s = DirectCast(obj, GeoStrPiana2d.GeoStrato)

            ' This uses exact equality on z0, then terrain equality.
            If Me.m_z0 <> s.m_z0 Then Return False
            If Not Me.m_ter.Equals(s.m_ter) Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Determina se due oggetti <see cref="GeoStrato">GeoStrato</see>
        ''' sono uguali.
        ''' </summary>
        ''' <param name="a">Primo membro.</param>
        ''' <param name="b">Confronto col primo.</param>
        Public Overloads Shared Operator =(ByVal a As GeoStrPiana2d.GeoStrato, ByVal b As GeoStrPiana2d.GeoStrato) As Boolean
            ' A Nothing left operand equals only a Nothing right operand.
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator
        ''' <summary>
        ''' Determina se due oggetti <see cref="GeoStrato">GeoStrato</see>
        ''' sono diversi.
        ''' </summary>
        ''' <param name="a">Primo membro.</param>
        ''' <param name="b">Confronto col primo.</param>
        Public Overloads Shared Operator <>(ByVal a As GeoStrPiana2d.GeoStrato, ByVal b As GeoStrPiana2d.GeoStrato) As Boolean
            Return Not (a = b)
        End Operator

#End Region

#Region " Input/Output "

        ''' <summary>Scrive su un flusso xml un oggetto <see cref="GeoStrPiana2d.GeoStrato">GeoStrPiana2d.GeoStrato</see>.</summary>
        ''' <param name="wrt">Il flusso xml su cui scrivere.</param>
        ''' <param name="ns_uri">Il namespace uri.</param>
        Friend Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
            ' Attribute order matters: the reader expects versione followed by z0.
            wrt.WriteStartElement(NomeElementoXml(Nothing), ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "2.0")
            wrt.WriteAttributeString("z0", ns_uri, XmlConvert.ToString(Me.m_z0))
            Me.m_ter.ConvertiInXml(wrt, ns_uri)
            wrt.WriteEndElement()
        End Sub
        Private Sub ConvertiInXml1(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            Me.ConvertiInXml(wrt, ns_uri)
        End Sub

        ''' <summary>Legge un oggetto <see cref="GeoStrPiana2d.GeoStrato">GeoStrPiana2d.GeoStrato</see> da un flusso xml.</summary>
        ''' <param name="rdr">Il flusso xml da cui leggere.</param>
        ''' <param name="ns_uri">Il namespace uri.</param>
        Friend Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
            Dim ver, nomeelem As String
            Dim rdr_depth As Integer
            ' legge il tag iniziale
            If rdr.NodeType <> XmlNodeType.Element OrElse _
             (rdr.LocalName <> "GeoStratigrafia_GeoStrato" AndAlso rdr.LocalName <> "GeoStrPiana2d_GeoStrato") Then _
             Throw New ErrXmlConvNomeElementoException("GeoStrPiana2d_GeoStrato", rdr.LocalName)
            ' conserva il nome dell'elemento per distinguere il set di variabili
            nomeelem = rdr.LocalName
            ' deve esistere l'attributo versione
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then _
             Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d_GeoStrato", "versione")
            ' in previsione di cambiamenti di versione
            ver = rdr.Value
            ' The old element name is accepted only with version 1.0 and the current name only
            ' with 2.0.
            If (nomeelem <> "GeoStratigrafia_GeoStrato" OrElse ver <> "1.0") AndAlso _
             (nomeelem <> "GeoStrPiana2d_GeoStrato" OrElse ver <> "2.0") Then _
             Throw New ErrXmlConvVersioneException("GeoStrPiana2d_GeoStrato", rdr.Value)
            ' ricerca gli attributi
            If Not rdr.MoveToNextAttribute OrElse rdr.LocalName <> "z0" Then _
             Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d_GeoStrato", "z0")
            ' z0 must be the attribute right after versione.
            Me.m_z0 = XmlConvert.ToDouble(rdr.Value)

            rdr.MoveToElement()
            rdr_depth = rdr.Depth
            ' passa all'elemento successivo
            rdr.Read()
            ' A layer element with no children keeps the terrain created by the constructor.
            If rdr.Depth <= rdr_depth Then Exit Sub
            ' salta i nodi che non sono elementi
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= rdr_depth Then Exit Sub
            Loop

            ' The terrain is read into the existing m_ter object rather than into a new one.
            Me.m_ter.ConvertiDaXml(rdr, ns_uri)
            XmlConv.XmlEsciDaElemento(rdr, rdr_depth)
        End Sub
        Private Sub ConvertiDaXml1(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            Me.ConvertiDaXml(rdr, ns_uri)
        End Sub

        ''' <summary>Nome dell'elemento xml corrispondente al tipo.</summary>
        Friend Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' This is the element name used for a layer; the reader also accepts the older
            ' name.
            If String.IsNullOrEmpty(ns_prefix) Then Return "GeoStrPiana2d_GeoStrato"
            Return ns_prefix & ":" & "GeoStrPiana2d_GeoStrato"
        End Function

#End Region

#End Region

    End Class

#End Region

#Region "Classe GeoFalda"

    ''' <summary>Una falda.</summary>
    ''' <remarks>
    ''' <seealso cref="GeoFluido">GeoFluido</seealso>
    ''' </remarks>
    <Serializable()> _
    Public Class GeoFalda
        Implements ICloneable
        Implements IXmlConvertibile

        '==========================================================================================
        ' Costruttori e distruttori
        '==========================================================================================

        ' inizializza con valori di default
        Public Sub New()
            ' crea il fluido
            m_flu = New GeoFluido
            ' m_z1 is not assigned and stays 0, so a new table starts with zero height, which
            ' Controlla reports until a base is set.
            m_z0 = 0.0
            m_fa = True
            m_up = False
            ' The piezometer starts at the free surface.
            m_zp = m_z0
        End Sub

        '==========================================================================================
        ' Variabili e funzioni membro
        '==========================================================================================

#Region "Variabili"

        ''' <summary>
        ''' Fluido della falda.
        ''' <seealso cref="GeoFluido">GeoFluido</seealso>
        ''' </summary>
        Public Property Fluido() As GeoFluido
            Get
                Return Me.m_flu
            End Get
            Set(ByVal Value As GeoFluido)
                Me.m_flu = Value
            End Set
        End Property
        ''' <summary>Quota superficie piezometrica.</summary>
        Public Property z0() As Double
            Get
                Return Me.m_z0
            End Get
            Set(ByVal Value As Double)
                Me.m_z0 = Value
            End Set
        End Property
        ''' <summary>Quota della base della falda.</summary>
        Public Property z1() As Double
            Get
                Return Me.m_z1
            End Get
            Set(ByVal Value As Double)
                Me.m_z1 = Value
            End Set
        End Property
        ''' <summary>Falda attiva. Quando è falsa la falda non è considerata.</summary>
        Public Property Attiva() As Boolean
            Get
                Return Me.m_fa
            End Get
            Set(ByVal Value As Boolean)
                Me.m_fa = Value
            End Set
        End Property
        ''' <summary>Utilizzo del piezometro.</summary>
        Public Property UsaZp() As Boolean
            Get
                Return Me.m_up
            End Get
            Set(ByVal Value As Boolean)
                Me.m_up = Value
            End Set
        End Property
        ''' <summary>Punto di riferimento del piezometro.</summary>
        Public Property zp() As Double
            Get
                Return Me.m_zp
            End Get
            Set(ByVal Value As Double)
                Me.m_zp = Value
            End Set
        End Property

        '------------------------------------------------------------------------------------------
        ' Variabili membro
        '------------------------------------------------------------------------------------------

        ' fluido della falda
        Private m_flu As GeoFluido
        ' quota della superficie libera
        Private m_z0 As Double
        ' quota della base della falda
        Private m_z1 As Double
        ' true se deve essere considerata nei calcoli, false in caso contrario
        Private m_fa As Boolean
        ' true se si deve considerare la quota del piezometro
        Private m_up As Boolean
        ' quota del punto di riferimento del piezometro
        Private m_zp As Double

#End Region

        '==========================================================================================
        ' Interfaccia
        '==========================================================================================

#Region " INTERFACCE "

#Region "Oggetti base"

        Private Function Clone1() As Object Implements ICloneable.Clone
            Return Me.Clone
        End Function

        ' copia superficiale (il fluido è condiviso)
        Public Shadows Function Clone() As GeoStrPiana2d.GeoFalda
            ' Tables from FalAggiungi, FalInserisci and Clone of the profile therefore share
            ' the fluid with their source.
            Return DirectCast(Me.MemberwiseClone(), GeoStrPiana2d.GeoFalda)
        End Function

        ''' <summary>
        ''' Determina se due oggetti <see cref="GeoFalda">GeoFalda</see>
        ''' sono uguali.
        ''' </summary>
        ''' <param name="obj">Oggetto da comparare.</param>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If Not TypeOf obj Is GeoStrPiana2d.GeoFalda Then Return False
            Dim s As GeoStrPiana2d.GeoFalda
            s = DirectCast(obj, GeoStrPiana2d.GeoFalda)

            ' The fluids are compared through Object.Equals, so GeoFluido's own Equals
            ' decides.
            If Not Object.Equals(Me.m_flu, s.m_flu) Then Return False
            If Me.m_z0 <> s.m_z0 Then Return False
            If Me.m_z1 <> s.m_z1 Then Return False
            If Me.m_fa <> s.m_fa Then Return False
            If Me.m_up <> s.m_up Then Return False
            If Me.m_zp <> s.m_zp Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Determina se due oggetti <see cref="GeoFalda">GeoFalda</see>
        ''' sono uguali.
        ''' </summary>
        ''' <param name="a">Primo membro.</param>
        ''' <param name="b">Confronto col primo.</param>
        Public Overloads Shared Operator =(ByVal a As GeoStrPiana2d.GeoFalda, ByVal b As GeoStrPiana2d.GeoFalda) As Boolean
            ' A Nothing left operand equals only a Nothing right operand.
            If a Is Nothing Then Return b Is Nothing
            Return a.Equals(b)
        End Operator
        ''' <summary>
        ''' Determina se due oggetti <see cref="GeoFalda">GeoFalda</see>
        ''' sono diversi.
        ''' </summary>
        ''' <param name="a">Primo membro.</param>
        ''' <param name="b">Confronto col primo.</param>
        Public Overloads Shared Operator <>(ByVal a As GeoStrPiana2d.GeoFalda, ByVal b As GeoStrPiana2d.GeoFalda) As Boolean
            Return Not (a = b)
        End Operator

#End Region

#Region " Input/Output "

        ''' <summary>Scrive su un flusso xml un oggetto <see cref="GeoStrPiana2d.GeoFalda">GeoStrPiana2d.GeoFalda</see>.</summary>
        ''' <param name="wrt">Il flusso xml su cui scrivere.</param>
        ''' <param name="ns_uri">Il namespace uri.</param>
        Friend Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
            wrt.WriteStartElement(NomeElementoXml(Nothing), ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "2.0")
            wrt.WriteAttributeString("z0", ns_uri, XmlConvert.ToString(Me.m_z0))
            wrt.WriteAttributeString("z1", ns_uri, XmlConvert.ToString(Me.m_z1))
            ' The reader matches these attributes by name, so their order after versione is
            ' free.
            wrt.WriteAttributeString("fa", ns_uri, XmlConvert.ToString(Me.m_fa))
            wrt.WriteAttributeString("up", ns_uri, XmlConvert.ToString(Me.m_up))
            wrt.WriteAttributeString("zp", ns_uri, XmlConvert.ToString(Me.m_zp))
            Me.m_flu.ConvertiInXml(wrt, ns_uri)
            wrt.WriteEndElement()
        End Sub
        Private Sub ConvertiInXml1(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            Me.ConvertiInXml(wrt, ns_uri)
        End Sub

        ''' <summary>Legge un oggetto <see cref="GeoStrPiana2d.GeoFalda">GeoStrPiana2d.GeoFalda</see> da un flusso xml.</summary>
        ''' <param name="rdr">Il flusso xml da cui leggere.</param>
        ''' <param name="ns_uri">Il namespace uri.</param>
        Friend Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
            Dim nomeelem, ver As String
            Dim rdr_depth As Integer
            ' legge il tag iniziale
            If rdr.NodeType <> XmlNodeType.Element OrElse _
             (rdr.LocalName <> "GeoStratigrafia_GeoFalda" AndAlso rdr.LocalName <> "GeoStrPiana2d_GeoFalda") Then _
             Throw New ErrXmlConvNomeElementoException("GeoStrPiana2d_GeoFalda", rdr.LocalName)
            ' conserva il nome dell'elemento per distinguere il set di variabili
            nomeelem = rdr.LocalName
            ' deve esistere l'attributo versione
            If Not rdr.MoveToFirstAttribute OrElse rdr.LocalName <> "versione" Then _
             Throw New ErrXmlConvAttributoMancanteException("GeoStrPiana2d_GeoFalda", "versione")
            ' in previsione di cambiamenti di versione
            ver = rdr.Value
            If (nomeelem <> "GeoStratigrafia_GeoFalda" OrElse ver <> "1.0") AndAlso _
             (nomeelem <> "GeoStrPiana2d_GeoFalda" OrElse ver <> "2.0") Then _
             Throw New ErrXmlConvVersioneException("GeoStrPiana2d_GeoFalda", rdr.Value)
            ' ricerca gli attributi
            Select Case ver
                ' Version 1.0 has no base, piezometer or fluid element. Its attributes are
                ' read by name in any order and the unit weight goes into a new fluid.
                Case "1.0"
                    ' crea il fluido
                    m_flu = New GeoFluido
                    Dim anome As String
                    Do While rdr.MoveToNextAttribute
                        anome = rdr.LocalName
                        If anome = "z0" Then
                            m_z0 = XmlConvert.ToDouble(rdr.Value)
                        ElseIf anome = "gw" Then
                            m_flu.Gw = XmlConvert.ToDouble(rdr.Value)
                        ElseIf anome = "fa" Then
                            m_fa = XmlConvert.ToBoolean(rdr.Value)
                        End If
                    Loop
                    ' attributi nuovi
                    m_z1 = Double.MinValue
                    ' The base is unbounded below, so FalBagna and FalIndice treat every
                    ' elevation under z0 as wet. The piezometer starts at the free surface.
                    m_up = False
                    m_zp = m_z0

                    rdr.MoveToElement()
                    ' Version 1.0 has no child elements, so the reader leaves the element at
                    ' its own depth.
                    XmlConv.XmlEsciDaElemento(rdr, rdr.Depth)
                    Exit Sub
            End Select
            ' Version 2.0 attributes are matched by name in any order. A missing attribute
            ' keeps its current value, and for a new object m_z1 is 0.
            Do While rdr.MoveToNextAttribute
                Dim anome As String
                anome = rdr.LocalName
                If anome = "z0" Then
                    m_z0 = XmlConvert.ToDouble(rdr.Value)
                ElseIf anome = "z1" Then
                    m_z1 = XmlConvert.ToDouble(rdr.Value)
                ElseIf anome = "fa" Then
                    m_fa = XmlConvert.ToBoolean(rdr.Value)
                ElseIf anome = "up" Then
                    m_up = XmlConvert.ToBoolean(rdr.Value)
                ElseIf anome = "zp" Then
                    m_zp = XmlConvert.ToDouble(rdr.Value)
                End If
            Loop

            rdr.MoveToElement()
            rdr_depth = rdr.Depth
            ' passa all'elemento successivo
            rdr.Read()
            If rdr.Depth <= rdr_depth Then Exit Sub
            ' salta i nodi che non sono elementi
            Do While rdr.NodeType <> XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= rdr_depth Then Exit Sub
            Loop

            ' The fluid is read into the existing m_flu. In ConvertiDaXml of the profile each
            ' table is new, so no other table shares it.
            m_flu.ConvertiDaXml(rdr, ns_uri)
            XmlConv.XmlEsciDaElemento(rdr, rdr_depth)
        End Sub
        Private Sub ConvertiDaXml1(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            Me.ConvertiDaXml(rdr, ns_uri)
        End Sub

        ''' <summary>Nome dell'elemento xml corrispondente al tipo.</summary>
        Friend Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' This is the element name used for a water table; the reader also accepts the
            ' older name.
            If String.IsNullOrEmpty(ns_prefix) Then Return "GeoStrPiana2d_GeoFalda"
            Return ns_prefix & ":" & "GeoStrPiana2d_GeoFalda"
        End Function

#End Region

#End Region

    End Class

#End Region

    '------------------------------------------------------------------------------------------
    ' Implementazione dell'interfaccia IList(Of GeoStrPiana2d.GeoStrato)
    '------------------------------------------------------------------------------------------

#Region " Implementazione dell'interfaccia IList(Of GeoStrPiana2d.GeoStrato) "
    ' Delega l'implementazione all'oggetto privato

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' non serve
        Return Nothing
    End Function

    Private Function GetEnumerator2() As System.Collections.Generic.IEnumerator(Of Global.MideVan.GeoStrPiana2d.GeoStrato) Implements System.Collections.Generic.IEnumerable(Of Global.MideVan.GeoStrPiana2d.GeoStrato).GetEnumerator
        Return m_strati.GetEnumerator
    End Function

    Private Sub Add(ByVal item As Global.MideVan.GeoStrPiana2d.GeoStrato) Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoStrato).Add
        ' The item is appended as given. Unlike StrAggiungi, its top is not derived from the
        ' previous layer, m_aus is not changed and friction angles are not clamped.
        m_strati.Add(item)
    End Sub

    Private Sub ClearStrati() Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoStrato).Clear
        m_strati.Clear()
    End Sub

    Private Function Contains(ByVal item As Global.MideVan.GeoStrPiana2d.GeoStrato) As Boolean Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoStrato).Contains
        Return m_strati.Contains(item)
    End Function

    Private Sub CopyTo(ByVal array() As Global.MideVan.GeoStrPiana2d.GeoStrato, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoStrato).CopyTo
        m_strati.CopyTo(array, arrayIndex)
    End Sub

    Private ReadOnly Property CountStrati() As Integer Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoStrato).Count
        Get
            Return m_strati.Count
        End Get
    End Property

    Private ReadOnly Property IsReadOnlyStrati() As Boolean Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoStrato).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Private Function Remove(ByVal item As Global.MideVan.GeoStrPiana2d.GeoStrato) As Boolean Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoStrato).Remove
        Return m_strati.Remove(item)
    End Function

    Private Function IndexOf(ByVal item As Global.MideVan.GeoStrPiana2d.GeoStrato) As Integer Implements System.Collections.Generic.IList(Of Global.MideVan.GeoStrPiana2d.GeoStrato).IndexOf
        Return m_strati.IndexOf(item)
    End Function

    Private Sub Insert(ByVal index As Integer, ByVal item As Global.MideVan.GeoStrPiana2d.GeoStrato) Implements System.Collections.Generic.IList(Of Global.MideVan.GeoStrPiana2d.GeoStrato).Insert
        ' The layer is inserted as given; the layers below are not shifted as in StrInserisci.
        m_strati.Insert(index, item)
    End Sub

    Private Property Item1(ByVal index As Integer) As Global.MideVan.GeoStrPiana2d.GeoStrato Implements System.Collections.Generic.IList(Of Global.MideVan.GeoStrPiana2d.GeoStrato).Item
        Get
            Return m_strati(index)
        End Get
        Set(ByVal value As Global.MideVan.GeoStrPiana2d.GeoStrato)
            ' Replacing an item keeps its own z0, so the top-down order is the caller's
            ' responsibility.
            m_strati(index) = value
        End Set
    End Property

    Private Sub RemoveAtStrati(ByVal index As Integer) Implements System.Collections.Generic.IList(Of Global.MideVan.GeoStrPiana2d.GeoStrato).RemoveAt
        m_strati.RemoveAt(index)
    End Sub

#End Region

    '------------------------------------------------------------------------------------------
    ' Implementazione dell'interfaccia IList(Of GeoStrPiana2d.GeoFalda)
    '------------------------------------------------------------------------------------------

#Region " Implementazione dell'interfaccia IList(Of GeoStrPiana2d.GeoFalda) "
    ' Delega l'implementazione all'oggetto privato

    Private Function GetEnumerator3() As System.Collections.Generic.IEnumerator(Of Global.MideVan.GeoStrPiana2d.GeoFalda) Implements System.Collections.Generic.IEnumerable(Of Global.MideVan.GeoStrPiana2d.GeoFalda).GetEnumerator
        Return m_falde.GetEnumerator
    End Function

    Private Sub Add(ByVal item As Global.MideVan.GeoStrPiana2d.GeoFalda) Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoFalda).Add
        ' The table is appended as given, without the placement rules of FalAggiungi.
        m_falde.Add(item)
    End Sub

    Private Sub ClearFalde() Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoFalda).Clear
        m_falde.Clear()
    End Sub

    Private Function Contains(ByVal item As Global.MideVan.GeoStrPiana2d.GeoFalda) As Boolean Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoFalda).Contains
        Return m_falde.Contains(item)
    End Function

    Private Sub CopyTo(ByVal array() As Global.MideVan.GeoStrPiana2d.GeoFalda, ByVal arrayIndex As Integer) Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoFalda).CopyTo
        m_falde.CopyTo(array, arrayIndex)
    End Sub

    Private ReadOnly Property CountFalde() As Integer Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoFalda).Count
        Get
            Return m_falde.Count
        End Get
    End Property

    Private ReadOnly Property IsReadOnlyFalde() As Boolean Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoFalda).IsReadOnly
        Get
            Return False
        End Get
    End Property

    Private Function Remove(ByVal item As Global.MideVan.GeoStrPiana2d.GeoFalda) As Boolean Implements System.Collections.Generic.ICollection(Of Global.MideVan.GeoStrPiana2d.GeoFalda).Remove
        Return m_falde.Remove(item)
    End Function

    Private Function IndexOf(ByVal item As Global.MideVan.GeoStrPiana2d.GeoFalda) As Integer Implements System.Collections.Generic.IList(Of Global.MideVan.GeoStrPiana2d.GeoFalda).IndexOf
        Return m_falde.IndexOf(item)
    End Function

    Private Sub Insert(ByVal index As Integer, ByVal item As Global.MideVan.GeoStrPiana2d.GeoFalda) Implements System.Collections.Generic.IList(Of Global.MideVan.GeoStrPiana2d.GeoFalda).Insert
        ' The table is inserted as given; the tables below are not shifted as in FalInserisci.
        m_falde.Insert(index, item)
    End Sub

    Private Property Item2(ByVal index As Integer) As Global.MideVan.GeoStrPiana2d.GeoFalda Implements System.Collections.Generic.IList(Of Global.MideVan.GeoStrPiana2d.GeoFalda).Item
        Get
            Return m_falde(index)
        End Get
        Set(ByVal value As Global.MideVan.GeoStrPiana2d.GeoFalda)
            m_falde(index) = value
        End Set
    End Property

    Private Sub RemoveAtFalde(ByVal index As Integer) Implements System.Collections.Generic.IList(Of Global.MideVan.GeoStrPiana2d.GeoFalda).RemoveAt
        m_falde.RemoveAt(index)
    End Sub

#End Region

#End Region

End Class
