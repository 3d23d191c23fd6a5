Imports System.Xml

Namespace MideVan
''' <summary>
''' Elemento trave.
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public NotInheritable Class Fs3EleTrave
    Inherits Fs3Elemento

#Region " Membri dati "

    ''' <summary>
    ''' Vincolo sul piano XY
    ''' </summary>
    ''' <remarks></remarks>
    Private m_tvy As TipoVincolo

    ''' <summary>
    ''' Vincolo sul piano XZ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_tvz As TipoVincolo

    ''' <summary>
    ''' Modulo elastico
    ''' </summary>
    ''' <remarks></remarks>
    Private m_E As Double

    ''' <summary>
    ''' Modulo di taglio
    ''' </summary>
    ''' <remarks></remarks>
    Private m_G As Double

    ''' <summary>
    ''' Area della sezione trasversale
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Ax As Double

    ''' <summary>
    ''' Momento d'inerzia lungo l'asse Z
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Jz As Double

    ''' <summary>
    ''' Momento d'inerzia lungo l'asse Y
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Jy As Double

    ''' <summary>
    ''' Momento d'inerzia polare rispetto all'asse X
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Jx As Double

    ''' <summary>
    ''' Rotazione intorno all'asse locale X (gradi sessagesimali)
    ''' </summary>
    ''' <remarks></remarks>
    Private m_teta As Double

    ''' <summary>
    ''' Carichi trapezoidali in direzione Y.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_qty As List(Of Fs3CarAstaTrapezio)

    ''' <summary>
    ''' Carichi trapezoidali in direzione Z.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_qtz As List(Of Fs3CarAstaTrapezio)

    ''' <summary>
    ''' Carichi trapezoidali lungo l'asse X.
    ''' </summary>
    ''' <remarks></remarks>
    Private m_qtx As List(Of Fs3CarAstaTrapezio)

#End Region

#Region " Enum "

    ''' <summary>
    ''' Tipi di vincolo
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Enum TipoVincolo
        ''' <summary>
        ''' The first word refers to the end at node 0 and the second to the end at node 1.
        ''' IncastroCerniera therefore releases the node-1 end, as SpostamentiNotiY shows by setting
        ''' only rz1.
        ''' </summary>
        IncastroIncastro
        IncastroCerniera
        CernieraIncastro
        CernieraCerniera
    End Enum

#End Region

#Region " Costruttori "

    ''' <summary>
    ''' Costruttore standard.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' All section data are zero, so such an element fails Controlla until real values are set.
        Me.New(0R, 0R, 0R, 0R, 0R, 0R)
    End Sub

    ''' <summary>
    ''' Costruttore.
    ''' </summary>
    ''' <param name="model">Modulo elastico.</param>
    ''' <param name="modg">Modulo di taglio.</param>
    ''' <param name="area">Area della superficie trasversale.</param>
    ''' <param name="momjz">Momento d'inerzia asse Z.</param>
    ''' <param name="momjy">Momento d'inerzia asse Y.</param>
    ''' <param name="momjx">Momento d'inerzia polare asse X.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal model As Double, ByVal modg As Double, ByVal area As Double, ByVal momjz As Double, ByVal momjy As Double, ByVal momjx As Double)
        Me.New(model, modg, area, momjz, momjy, momjx, String.Empty)
    End Sub

    ''' <summary>
    ''' Costruttore.
    ''' </summary>
    ''' <param name="model">Modulo elastico.</param>
    ''' <param name="modg">Modulo di taglio.</param>
    ''' <param name="area">Area della superficie trasversale.</param>
    ''' <param name="momjz">Momento d'inerzia asse Z.</param>
    ''' <param name="momjy">Momento d'inerzia asse Y.</param>
    ''' <param name="momjx">Momento d'inerzia polare asse X.</param>
    ''' <param name="n">Nome.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal model As Double, ByVal modg As Double, ByVal area As Double, ByVal momjz As Double, ByVal momjy As Double, ByVal momjx As Double, ByVal n As String)
        Me.New(model, modg, area, momjz, momjy, momjx, n, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Costruttore.
    ''' </summary>
    ''' <param name="model">Modulo elastico.</param>
    ''' <param name="modg">Modulo di taglio.</param>
    ''' <param name="area">Area della superficie trasversale.</param>
    ''' <param name="momjz">Momento d'inerzia asse Z.</param>
    ''' <param name="momjy">Momento d'inerzia asse Y.</param>
    ''' <param name="momjx">Momento d'inerzia polare asse X.</param>
    ''' <param name="n">Nome.</param>
    ''' <param name="n0">Nodo iniziale.</param>
    ''' <param name="n1">Nodo finale.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal model As Double, ByVal modg As Double, ByVal area As Double, ByVal momjz As Double, ByVal momjy As Double, ByVal momjx As Double, ByVal n As String, ByVal n0 As Fs3Nodo, ByVal n1 As Fs3Nodo)
        Me.new(model, modg, area, momjz, momjy, momjx, 0R, n, n0, n1)
    End Sub

    ''' <summary>
    ''' Costruttore.
    ''' </summary>
    ''' <param name="model">Modulo elastico.</param>
    ''' <param name="modg">Modulo di taglio.</param>
    ''' <param name="area">Area della superficie trasversale.</param>
    ''' <param name="momjz">Momento d'inerzia asse Z.</param>
    ''' <param name="momjy">Momento d'inerzia asse Y.</param>
    ''' <param name="momjx">Momento d'inerzia polare asse X.</param>
    ''' <param name="teta">Rotazione intorno all'asse X (gradi sessagesimali).</param>
    ''' <param name="n">Nome.</param>
    ''' <param name="n0">Nodo iniziale.</param>
    ''' <param name="n1">Nodo finale.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal model As Double, ByVal modg As Double, ByVal area As Double, ByVal momjz As Double, ByVal momjy As Double, ByVal momjx As Double, ByVal teta As Double, ByVal n As String, ByVal n0 As Fs3Nodo, ByVal n1 As Fs3Nodo)
        ' The element always has exactly two nodes.
        MyBase.New(2, n)

        'variabili modificabili dall'utente
        m_tvy = TipoVincolo.IncastroIncastro
        ' Both planes start with both ends fixed.
        m_tvz = TipoVincolo.IncastroIncastro
        m_E = model
        m_G = modg
        m_Ax = area
        m_Jz = momjz
        m_Jy = momjy
        m_Jx = momjx
        m_teta = teta
        ' The nodes may be Nothing. The geometry and result methods then return zero values
        ' instead of throwing.
        Me(0) = n0
        Me(1) = n1

        'variabili non modificabili dall'utente
        m_qty = New List(Of Fs3CarAstaTrapezio)
        ' The lists start empty, so Caricato is False.
        m_qtz = New List(Of Fs3CarAstaTrapezio)
        m_qtx = New List(Of Fs3CarAstaTrapezio)
    End Sub

    ''' <summary>
    ''' Costruttore di copia.
    ''' </summary>
    ''' <param name="t"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal t As Fs3EleTrave)
        MyBase.New(CType(t, Fs3Elemento))

        m_tvy = t.m_tvy
        m_tvz = t.m_tvz
        m_E = t.m_E
        m_G = t.m_G
        m_Ax = t.m_Ax
        m_Jz = t.m_Jz
        m_Jy = t.m_Jy
        m_Jx = t.m_Jx
        m_teta = t.m_teta
        ' Loads are cloned one by one, so changing a load in the copy does not affect the source.
        ' Each capacity is preset to the source count.
        m_qty = New List(Of Fs3CarAstaTrapezio)(t.m_qty.Count)
        For i As Integer = 0 To t.m_qty.Count - 1
            m_qty.Add(t.m_qty(i).Clone())
        Next
        m_qtz = New List(Of Fs3CarAstaTrapezio)(t.m_qtz.Count)
        For i As Integer = 0 To t.m_qtz.Count - 1
            m_qtz.Add(t.m_qtz(i).Clone())
        Next
        m_qtx = New List(Of Fs3CarAstaTrapezio)(t.m_qtx.Count)
        For i As Integer = 0 To t.m_qtx.Count - 1
            m_qtx.Add(t.m_qtx(i).Clone())
        Next
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Vincolo sul piano XY.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property VincoloPianoXY() As TipoVincolo
        Get
            Return m_tvy
        End Get
        Set(ByVal value As TipoVincolo)
            m_tvy = value
        End Set
    End Property

    ''' <summary>
    ''' Vincolo sul piano XZ.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property VincoloPianoXZ() As TipoVincolo
        Get
            Return m_tvz
        End Get
        Set(ByVal value As TipoVincolo)
            m_tvz = value
        End Set
    End Property

    ''' <summary>
    ''' Modulo elastico.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property ModEl() As Double
        Get
            Return m_E
        End Get
        Set(ByVal value As Double)
            m_E = value
        End Set
    End Property

    ''' <summary>
    ''' Modulo di taglio.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property ModG() As Double
        Get
            Return m_G
        End Get
        Set(ByVal value As Double)
            m_G = value
        End Set
    End Property

    ''' <summary>
    ''' Area della sezione trasversale.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property Area() As Double
        Get
            Return m_Ax
        End Get
        Set(ByVal value As Double)
            m_Ax = value
        End Set
    End Property

    ''' <summary>
    ''' Momento d'inerzia lungo l'asse Z.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property MomJz() As Double
        Get
            Return m_Jz
        End Get
        Set(ByVal value As Double)
            m_Jz = value
        End Set
    End Property

    ''' <summary>
    ''' Momento d'inerzia lungo l'asse Y.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property MomJy() As Double
        Get
            Return m_Jy
        End Get
        Set(ByVal value As Double)
            m_Jy = value
        End Set
    End Property

    ''' <summary>
    ''' Momento d'inerzia polare rispetto all'asse X.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property MomJx() As Double
        Get
            Return m_Jx
        End Get
        Set(ByVal value As Double)
            m_Jx = value
        End Set
    End Property

    ''' <summary>
    ''' Rotazione intorno all'asse X (gradi sessagesimali).
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property RotTeta() As Double
        Get
            Return m_teta
        End Get
        Set(ByVal value As Double)
            m_teta = value
        End Set
    End Property

    ''' <summary>
    ''' Restituisce o setta un carico trapezoidale nel piano XY.
    ''' </summary>
    ''' <param name="ind">Indice del carico trapezoidale.</param>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property CaricoTrapezioPianoXY(ByVal ind As Integer) As Fs3CarAstaTrapezio
        Get
            Return m_qty(ind)
        End Get
        Set(ByVal value As Fs3CarAstaTrapezio)
            ' This replaces an existing entry, so ind must be below Count.
            m_qty(ind) = value
        End Set
    End Property

    ''' <summary>
    ''' Numero di carichi trapezoidali nel piano XY.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property NumeroCarichiTrapeziPianoXY() As Integer
        Get
            Return m_qty.Count
        End Get
    End Property

    ''' <summary>
    ''' Restituisce o setta un carico trapezoidale nel piano XZ.
    ''' </summary>
    ''' <param name="ind">Indice del carico trapezoidale.</param>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property CaricoTrapezioPianoXZ(ByVal ind As Integer) As Fs3CarAstaTrapezio
        Get
            Return m_qtz(ind)
        End Get
        Set(ByVal value As Fs3CarAstaTrapezio)
            m_qtz(ind) = value
        End Set
    End Property

    ''' <summary>
    ''' Numero di carichi trapezoidali nel piano XZ.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property NumeroCarichiTrapeziPianoXZ() As Integer
        Get
            Return m_qtz.Count
        End Get
    End Property

    ''' <summary>
    ''' Restituisce o setta un carico trapezoidale lungo l'asse X.
    ''' </summary>
    ''' <param name="ind">Indice del carico trapezoidale.</param>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property CaricoTrapezioX(ByVal ind As Integer) As Fs3CarAstaTrapezio
        Get
            Return m_qtx(ind)
        End Get
        Set(ByVal value As Fs3CarAstaTrapezio)
            m_qtx(ind) = value
        End Set
    End Property

    ''' <summary>
    ''' Numero di carichi trapezoidali lungo l'asse X.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property NumeroCarichiTrapeziX() As Integer
        Get
            Return m_qtx.Count
        End Get
    End Property

#End Region

#Region " Funzioni pubbliche "

    ''' <summary>
    ''' Restituisce la lunghezza dell'elemento.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Lunghezza() As Double

        ' Missing nodes give a length of 0 instead of throwing.
        If NumeroNodi <> 2 OrElse Me(0) Is Nothing OrElse Me(1) Is Nothing Then
            Return 0
        Else
            Return G3d.DistanzaPuntoPunto(Me(0).Coordinate, Me(1).Coordinate)
        End If

    End Function

    ''' <summary>
    ''' Restituisce il versore dell'asse X lungo l'elemento.
    ''' L'asse va dal nodo iniziale al nodo finale.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function VersoreAsseX() As G3dVettore

        If NumeroNodi <> 2 OrElse Me(0) Is Nothing OrElse Me(1) Is Nothing Then
            Return G3dVettore.Zero
        Else
            Dim vx As New G3dVettore(Me(0).Coordinate, Me(1).Coordinate)
            vx.Versore()
            Return vx
        End If

    End Function

    ''' <summary>
    ''' Restituisce il versore dell'asse Z dell'elemento.
    ''' L'asse è perpendicolare a X ed è nel piano YZ globale.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function VersoreAsseZ(ByVal vix As G3dVettore) As G3dVettore

        If NumeroNodi <> 2 OrElse Me(0) Is Nothing OrElse Me(1) Is Nothing Then
            Return G3dVettore.Zero
        Else
            ' For a vertical beam the cross product vix × Kz below would vanish, so that case
            ' starts from global X as the Z axis instead. The test compares with exactly zero, so
            ' a beam only slightly off vertical takes the general branch.
            If Math.Abs(vix.u) = 0 AndAlso Math.Abs(vix.v) = 0 Then
                'caso particolare: asta parallela all'asse Z globale
                If vix.w = 0 Then
                    ' Coincident nodes give a zero axis, from which no Z axis can be built.
                    Return G3dVettore.Zero
                Else
                    Dim vz As New G3dVettore(1, 0, 0)
                    ' teta is in degrees; for example, teta = 90 rotates by π/2 about the beam
                    ' axis.
                    vz.Ruota(m_teta * Math.PI / 180.0, vix)
                    Return vz
                End If
            Else
                ' vix × Kz is horizontal and perpendicular to the beam, and its length equals the
                ' sine of the angle between the beam and global Z, so it is normalised. Example: a
                ' beam along global X gives (1,0,0) × (0,0,1) = (0,-1,0).
                Dim vz As G3dVettore = vix.ProdVett(G3dVettore.VersoreKz)
                vz.Ruota(m_teta * Math.PI / 180.0, vix)
                vz.Versore()
                Return vz
            End If
        End If

    End Function

    ''' <summary>
    ''' Restituisce il versore dell'asse Y dell'elemento.
    ''' L'asse è perpendicolare a X e Z secondo la regola della mano destra.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function VersoreAsseY(ByVal vix As G3dVettore, ByVal vkz As G3dVettore) As G3dVettore

        If NumeroNodi <> 2 OrElse Me(0) Is Nothing OrElse Me(1) Is Nothing Then
            Return G3dVettore.Zero
        Else
            ' z × x gives y, so the triad (x, y, z) is right-handed.
            Return vkz.ProdVett(vix)
        End If

    End Function

#Region " Carichi trapezoidali nel piano XY "

    ''' <summary>
    ''' Aggiunge un carico trapezoidale nel piano XY.
    ''' </summary>
    ''' <param name="q0">Valore del carico al nodo iniziale.</param>
    ''' <param name="q1">Valore del carico al nodo finale.</param>
    ''' <remarks></remarks>
    Public Sub AggiungiCaricoTrapezioPianoXY(ByVal q0 As Double, ByVal q1 As Double)
        Me.AggiungiCaricoTrapezioPianoXY(New Fs3CarAstaTrapezio(q0, q1))
    End Sub

    ''' <summary>
    ''' Aggiunge un carico trapezoidale nel piano XY.
    ''' </summary>
    ''' <param name="fn">Carico trapezoidale.</param>
    ''' <remarks></remarks>
    Public Sub AggiungiCaricoTrapezioPianoXY(ByVal fn As Fs3CarAstaTrapezio)
        ' The object is stored as given. Later changes to fn therefore act on this element.
        m_qty.Add(fn)
    End Sub

    ''' <summary>
    ''' Inserisce un carico trapezoidale nel piano XY in una posizione
    ''' specificata.
    ''' </summary>
    ''' <param name="q0">Valore del carico al nodo iniziale.</param>
    ''' <param name="q1">Valore del carico al nodo finale.</param>
    ''' <param name="ind">Indice.</param>
    ''' <remarks></remarks>
    Public Sub InserisciCaricoTrapezioPianoXY(ByVal q0 As Double, ByVal q1 As Double, ByVal ind As Integer)
        Me.InserisciCaricoTrapezioPianoXY(New Fs3CarAstaTrapezio(q0, q1), ind)
    End Sub

    ''' <summary>
    ''' Inserisce un carico trapezoidale nel piano XY in una posizione
    ''' specificata.
    ''' </summary>
    ''' <param name="fn">Carico trapezoidale.</param>
    ''' <param name="ind">Indice.</param>
    ''' <remarks></remarks>
    Public Sub InserisciCaricoTrapezioPianoXY(ByVal fn As Fs3CarAstaTrapezio, ByVal ind As Integer)
        ' ind must be between 0 and Count; Count appends.
        m_qty.Insert(ind, fn)
    End Sub

    ''' <summary>
    ''' Rimuove l'ultimo carico trapezoidale dell'elemento nel piano XY.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RimuoviCaricoTrapezioPianoXY()
        ' On an empty list this is RemoveAt(-1), which throws ArgumentOutOfRangeException.
        m_qty.RemoveAt(m_qty.Count - 1)
    End Sub

    ''' <summary>
    ''' Elimina il carico trapezoidale specificato nel piano XY.
    ''' </summary>
    ''' <param name="ind">Indice del carico da eliminare.</param>
    ''' <remarks></remarks>
    Public Sub EliminaCaricoTrapezioPianoXY(ByVal ind As Integer)
        m_qty.RemoveAt(ind)
    End Sub

    ''' <summary>
    ''' Svuota la collezione dei carichi trapezoidali nel piano XY.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SvuotaCarichiTrapeziPianoXY()
        m_qty.Clear()
    End Sub

#End Region

#Region " Carichi trapezoidali nel piano XZ "

    ''' <summary>
    ''' Aggiunge un carico trapezoidale nel piano XZ.
    ''' </summary>
    ''' <param name="q0">Valore del carico al nodo iniziale.</param>
    ''' <param name="q1">Valore del carico al nodo finale.</param>
    ''' <remarks></remarks>
    Public Sub AggiungiCaricoTrapezioPianoXZ(ByVal q0 As Double, ByVal q1 As Double)
        Me.AggiungiCaricoTrapezioPianoXZ(New Fs3CarAstaTrapezio(q0, q1))
    End Sub

    ''' <summary>
    ''' Aggiunge un carico trapezoidale nel piano XZ.
    ''' </summary>
    ''' <param name="fn">Carico trapezoidale.</param>
    ''' <remarks></remarks>
    Public Sub AggiungiCaricoTrapezioPianoXZ(ByVal fn As Fs3CarAstaTrapezio)
        m_qtz.Add(fn)
    End Sub

    ''' <summary>
    ''' Inserisce un carico trapezoidale nel piano XZ in una posizione
    ''' specificata.
    ''' </summary>
    ''' <param name="q0">Valore del carico al nodo iniziale.</param>
    ''' <param name="q1">Valore del carico al nodo finale.</param>
    ''' <param name="ind">Indice.</param>
    ''' <remarks></remarks>
    Public Sub InserisciCaricoTrapezioPianoXZ(ByVal q0 As Double, ByVal q1 As Double, ByVal ind As Integer)
        Me.InserisciCaricoTrapezioPianoXZ(New Fs3CarAstaTrapezio(q0, q1), ind)
    End Sub

    ''' <summary>
    ''' Inserisce un carico trapezoidale nel piano XZ in una posizione
    ''' specificata.
    ''' </summary>
    ''' <param name="fn">Carico trapezoidale.</param>
    ''' <param name="ind">Indice.</param>
    ''' <remarks></remarks>
    Public Sub InserisciCaricoTrapezioPianoXZ(ByVal fn As Fs3CarAstaTrapezio, ByVal ind As Integer)
        m_qtz.Insert(ind, fn)
    End Sub

    ''' <summary>
    ''' Rimuove l'ultimo carico trapezoidale dell'elemento nel piano XZ.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RimuoviCaricoTrapezioPianoXZ()
        m_qtz.RemoveAt(m_qtz.Count - 1)
    End Sub

    ''' <summary>
    ''' Elimina il carico trapezoidale specificato nel piano XZ.
    ''' </summary>
    ''' <param name="ind">Indice del carico da eliminare.</param>
    ''' <remarks></remarks>
    Public Sub EliminaCaricoTrapezioPianoXZ(ByVal ind As Integer)
        m_qtz.RemoveAt(ind)
    End Sub

    ''' <summary>
    ''' SVuota la collezione dei carichi trapezoidali nel piano XZ.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SvuotaCarichiTrapeziPianoXZ()
        m_qtz.Clear()
    End Sub

#End Region

#Region " Carichi trapezoidali lungo l'asse X "

    ''' <summary>
    ''' Aggiunge un carico trapezoidale lungo l'asse X.
    ''' </summary>
    ''' <param name="p0">Valore del carico al nodo iniziale.</param>
    ''' <param name="p1">Valore del carico al nodo finale.</param>
    ''' <remarks></remarks>
    Public Sub AggiungiCaricoTrapezioX(ByVal p0 As Double, ByVal p1 As Double)
        Me.AggiungiCaricoTrapezioX(New Fs3CarAstaTrapezio(p0, p1))
    End Sub

    ''' <summary>
    ''' Aggiunge un carico trapezoidale lungo l'asse X.
    ''' </summary>
    ''' <param name="fn">Carico trapezoidale.</param>
    ''' <remarks></remarks>
    Public Sub AggiungiCaricoTrapezioX(ByVal fn As Fs3CarAstaTrapezio)
        m_qtx.Add(fn)
    End Sub

    ''' <summary>
    ''' Inserisce un carico trapezoidale lungo l'asse X in una posizione
    ''' specificata.
    ''' </summary>
    ''' <param name="p0">Valore del carico al nodo iniziale.</param>
    ''' <param name="p1">Valore del carico al nodo finale.</param>
    ''' <param name="ind">Indice.</param>
    ''' <remarks></remarks>
    Public Sub InserisciCaricoTrapezioX(ByVal p0 As Double, ByVal p1 As Double, ByVal ind As Integer)
        Me.InserisciCaricoTrapezioX(New Fs3CarAstaTrapezio(p0, p1), ind)
    End Sub

    ''' <summary>
    ''' Inserisce un carico trapezoidale lungo l'asse X in una posizione
    ''' specificata.
    ''' </summary>
    ''' <param name="fn">Carico trapezoidale.</param>
    ''' <param name="ind">Indice.</param>
    ''' <remarks></remarks>
    Public Sub InserisciCaricoTrapezioX(ByVal fn As Fs3CarAstaTrapezio, ByVal ind As Integer)
        m_qtx.Insert(ind, fn)
    End Sub

    ''' <summary>
    ''' Rimuove l'ultimo carico trapezoidale dell'elemento lungo l'asse X.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RimuoviCaricoTrapezioX()
        m_qtx.RemoveAt(m_qtx.Count - 1)
    End Sub

    ''' <summary>
    ''' Elimina il carico trapezoidale specificato lungo l'asse X.
    ''' </summary>
    ''' <param name="ind">Indice del carico da eliminare.</param>
    ''' <remarks></remarks>
    Public Sub EliminaCaricoTrapezioX(ByVal ind As Integer)
        m_qtx.RemoveAt(ind)
    End Sub

    ''' <summary>
    ''' Svuota la collezione dei carichi trapezoidali lungo l'asse X.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SvuotaCarichiTrapeziX()
        m_qtx.Clear()
    End Sub

#End Region

    ''' <summary>
    ''' Restituisce lo spostamento rispetto al sistema locale.
    ''' </summary>
    ''' <param name="x">Ascissa rispetto al sistema locale.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Spostamento(ByVal x As Double) As G3dVettore
        If NumeroNodi <> 2 OrElse Me(0) Is Nothing OrElse Me(1) Is Nothing Then
            Return G3dVettore.Zero
        End If

        'spostamenti e rotazioni dei nodi
        Dim usx0 As Double, usy0 As Double, usz0 As Double, rsx0 As Double, rsy0 As Double, rsz0 As Double
        Dim usx1 As Double, usy1 As Double, usz1 As Double, rsx1 As Double, rsy1 As Double, rsz1 As Double
        SpostamentiLocali(usx0, usy0, usz0, rsx0, rsy0, rsz0, usx1, usy1, usz1, rsx1, rsy1, rsz1)
        Dim l As Double = Me.Lunghezza()

        'traslazione X
        Dim q0x As Double = 0
        Dim q1x As Double = 0
        ' Each load list is reduced to the single pair of end values used by the formulas.
        Fs3.RisultanteCarichiTrapezi(m_qtx, q0x, q1x)
        Dim usx As Double = Sdc.DeformazioneAssialeTrave(l, m_Ax, m_E, usx0, usx1, q0x, q1x, x)

        'spostamento piano XY
        Dim q0y As Double = 0
        Dim q1y As Double = 0
        Fs3.RisultanteCarichiTrapezi(m_qty, q0y, q1y)

        Dim rz0 As Double = 0
        Dim rz1 As Double = 0
        ' At a hinged end, the rotation that the span load produces there is added to the node
        ' rotation before the elastic line is evaluated. At a fixed end this term is 0.
        Me.SpostamentiNotiY(l, q0y, q1y, rz0, rz1)

        ' XY-plane deflection uses Jz and the rotations about local Z. The XZ plane below uses Jy
        ' and the rotations about local Y.
        Dim usy As Double = Sdc.LineaElasticaTrave(l, m_Jz, m_E, rsz0 + rz0, usy0, rsz1 + rz1, usy1, q0y, q1y, x)

        'spostamento piano XZ
        Dim q0z As Double = 0
        Dim q1z As Double = 0
        Fs3.RisultanteCarichiTrapezi(m_qtz, q0z, q1z)

        Dim ry0 As Double = 0
        Dim ry1 As Double = 0
        Me.SpostamentiNotiZ(l, q0z, q1z, ry0, ry1)

        Dim usz As Double = Sdc.LineaElasticaTrave(l, m_Jy, m_E, rsy0 + ry0, usz0, rsy1 + ry1, usz1, q0z, q1z, x)

        'restituisce il risultato
        Return New G3dVettore(usx, usy, usz)

    End Function

    ''' <summary>
    ''' Restituisce le sollecitazioni rispetto al sistema locale ad una ascissa.
    ''' </summary>
    ''' <param name="x">Ascissa rispetto al sistema locale.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Sollecitazioni(ByVal x As Double) As SdcSestettoSol

        Dim sest As New SdcSestettoSol(0, 0, 0, 0, 0, 0)

        'controlla se i dati sono sufficienti
        If NumeroNodi <> 2 OrElse Me(0) Is Nothing OrElse Me(1) Is Nothing Then
            Return sest
        End If

        'spostamenti e rotazioni dei nodi
        Dim usx0 As Double, usy0 As Double, usz0 As Double, rsx0 As Double, rsy0 As Double, rsz0 As Double
        Dim usx1 As Double, usy1 As Double, usz1 As Double, rsx1 As Double, rsy1 As Double, rsz1 As Double
        SpostamentiLocali(usx0, usy0, usz0, rsx0, rsy0, rsz0, usx1, usy1, usz1, rsx1, rsy1, rsz1)
        Dim l As Double = Me.Lunghezza()

        'sollecitazione piano X
        Dim q0x As Double = 0
        Dim q1x As Double = 0
        Fs3.RisultanteCarichiTrapezi(m_qtx, q0x, q1x)
        sest.NorX = Sdc.SforzoNormaleTrave(l, m_Ax, m_E, usx0, usx1, q0x, q1x, x)

        'sollecitazioni piano XY
        Dim q0y As Double = 0
        Dim q1y As Double = 0
        Fs3.RisultanteCarichiTrapezi(m_qty, q0y, q1y)

        Dim rz0 As Double = 0
        Dim rz1 As Double = 0
        Me.SpostamentiNotiY(l, q0y, q1y, rz0, rz1)

        ' MomZ and NorY come from the XY plane with Jz; MomY and NorZ below come from the XZ plane
        ' with Jy.
        sest.MomZ = Sdc.MomentoFlettenteTrave(l, m_Jz, m_E, rsz0 + rz0, usy0, rsz1 + rz1, usy1, q0y, q1y, x)
        sest.NorY = Sdc.SforzoDiTaglioTrave(l, m_Jz, m_E, rsz0 + rz0, usy0, rsz1 + rz1, usy1, q0y, q1y, x)

        'sollecitazioni piano XZ
        Dim q0z As Double = 0
        Dim q1z As Double = 0
        Fs3.RisultanteCarichiTrapezi(m_qtz, q0z, q1z)

        Dim ry0 As Double = 0
        Dim ry1 As Double = 0
        Me.SpostamentiNotiZ(l, q0z, q1z, ry0, ry1)

        sest.MomY = Sdc.MomentoFlettenteTrave(l, m_Jy, m_E, rsy0 + ry0, usz0, rsy1 + ry1, usz1, q0z, q1z, x)
        sest.NorZ = Sdc.SforzoDiTaglioTrave(l, m_Jy, m_E, rsy0 + ry0, usz0, rsy1 + ry1, usz1, q0z, q1z, x)

        'sollecitazione torcente
        Dim ss0 As Double = 0
        ' No distributed torque is modelled, so both end torque terms are zero.
        Dim ss1 As Double = 0
        sest.MomX = Sdc.MomentoTorcenteTrave(l, m_Jx, m_G, rsx0, rsx1, ss0, ss1, x)

        Return sest

    End Function

    ''' <summary>
    ''' Restituisce le coordinate di un punto lungo la trave.
    ''' Di default, come sistema riferimento nel quale fornire
    ''' l'ascissa, viene considerato il sistema locale della
    ''' trave.
    ''' </summary>
    ''' <param name="x">Ascissa rispetto al sistema locale.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PuntoSuTrave(ByVal x As Double) As G3dPunto
        If NumeroNodi <> 2 OrElse Me(0) Is Nothing OrElse Me(1) Is Nothing Then
            Return G3dPunto.Zero
        End If

        Dim l As Double = Me.Lunghezza()
        ' x is clamped to [0, l], and a zero-length beam returns node 0.
        If l <= 0 Then
            Return Me(0).Coordinate
        ElseIf x <= 0 Then
            Return Me(0).Coordinate
        ElseIf x >= l Then
            Return Me(1).Coordinate
        Else
            ' Example: with l = 4 and x = 1, the result is node 0 plus a quarter of the
            ' node-to-node vector.
            Dim d As G3dVettore = Me(1).Coordinate - Me(0).Coordinate
            Dim p As G3dPunto = Me(0).Coordinate
            p += d * (x / l)
            Return p
        End If
    End Function

    ''' <summary>
    ''' Restituisce le coordinate di un punto lungo la trave.
    ''' Di default, come sistema riferimento nel quale fornire
    ''' l'ascissa, viene considerato il sistema locale della
    ''' trave.
    ''' </summary>
    ''' <param name="x">Ascissa rispetto al sistema locale.</param>
    ''' <param name="coed">Coefficiente di amplificazione degli spostamenti.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PuntoSuTrave(ByVal x As Double, ByVal coed As Double) As G3dPunto
        If NumeroNodi <> 2 OrElse Me(0) Is Nothing OrElse Me(1) Is Nothing Then
            Return G3dPunto.Zero
        End If

        'punto senza spostamento
        Dim p0 As G3dPunto = Me.PuntoSuTrave(x)

        'restituisce sistema di riferimento locale della trave
        Dim vix As G3dVettore = Me.VersoreAsseX()
        Dim vkz As G3dVettore = Me.VersoreAsseZ(vix)
        Dim viy As G3dVettore = Me.VersoreAsseY(vix, vkz)

        'distanza del punto sotto carico
        Dim d As G3dVettore = Me.Spostamento(x) * coed

        ' The local displacement (axial, Y, Z) becomes a global offset along the local axes. coed
        ' scales only this offset, not the base point.
        Return p0 + (vix * d.u + viy * d.v + vkz * d.w)
    End Function

#End Region

#Region " Funzioni private "

    ''' <summary>
    ''' Restituisce i termini noti del sistema dovuti ai carichi trapezoidali nel piano XY.
    ''' </summary>
    ''' <param name="lun"></param>
    ''' <param name="tn1"></param>
    ''' <param name="tn5"></param>
    ''' <param name="tn7"></param>
    ''' <param name="tn11"></param>
    ''' <remarks></remarks>
    Private Sub TerminiNotiCarichiTrapeziXY(ByRef lun As Double, ByRef tn1 As Double, ByRef tn5 As Double, ByRef tn7 As Double, ByRef tn11 As Double)
        lun = Me.Lunghezza()
        tn1 = 0
        tn5 = 0
        tn7 = 0
        tn11 = 0
        Dim q0 As Double = 0
        Dim q1 As Double = 0
        Fs3.RisultanteCarichiTrapezi(m_qty, q0, q1)
        ' The fixed-end formula is chosen by the XY restraint. tn1 and tn7 are the terms at
        ' translation DOFs 1 and 7; tn5 and tn11 are the terms at rotation DOFs 5 and 11.
        Select Case m_tvy
            Case TipoVincolo.IncastroIncastro
                Fs2.TerminiNotiCarTraTraveIncInc(q0, q1, lun, tn1, tn5, tn7, tn11)
            Case TipoVincolo.IncastroCerniera
                Fs2.TerminiNotiCarTraTraveIncCer(q0, q1, lun, tn1, tn5, tn7, tn11)
            Case TipoVincolo.CernieraIncastro
                Fs2.TerminiNotiCarTraTraveCerInc(q0, q1, lun, tn1, tn5, tn7, tn11)
            Case Else 'TipoVincolo.CernieraCerniera
                Fs2.TerminiNotiCarTraTraveCerCer(q0, q1, lun, tn1, tn5, tn7, tn11)
        End Select
    End Sub

    ''' <summary>
    ''' Restituisce i termini noti del sistema dovuti ai carichi trapezoidali nel piano XZ.
    ''' </summary>
    ''' <param name="lun"></param>
    ''' <param name="tn2"></param>
    ''' <param name="tn4"></param>
    ''' <param name="tn8"></param>
    ''' <param name="tn10"></param>
    ''' <remarks></remarks>
    Private Sub TerminiNotiCarichiTrapeziXZ(ByRef lun As Double, ByRef tn2 As Double, ByRef tn4 As Double, ByRef tn8 As Double, ByRef tn10 As Double)
        lun = Me.Lunghezza()
        tn2 = 0
        tn4 = 0
        tn8 = 0
        tn10 = 0
        Dim q0 As Double = 0
        Dim q1 As Double = 0
        Fs3.RisultanteCarichiTrapezi(m_qtz, q0, q1)
        ' The XZ plane writes to DOFs 2, 4, 8 and 10 in the same output order as the XY plane.
        Select Case m_tvz
            Case TipoVincolo.IncastroIncastro
                Fs2.TerminiNotiCarTraTraveIncInc(q0, q1, lun, tn2, tn4, tn8, tn10)
            Case TipoVincolo.IncastroCerniera
                Fs2.TerminiNotiCarTraTraveIncCer(q0, q1, lun, tn2, tn4, tn8, tn10)
            Case TipoVincolo.CernieraIncastro
                Fs2.TerminiNotiCarTraTraveCerInc(q0, q1, lun, tn2, tn4, tn8, tn10)
            Case Else 'TipoVincolo.CernieraCerniera
                Fs2.TerminiNotiCarTraTraveCerCer(q0, q1, lun, tn2, tn4, tn8, tn10)
        End Select
    End Sub

    ''' <summary>
    ''' Restituisce i termini noti del sistema dovuti ai carichi trapezoidali lungo l'asse X.
    ''' </summary>
    ''' <param name="lun"></param>
    ''' <param name="tn0"></param>
    ''' <param name="tn6"></param>
    ''' <remarks></remarks>
    Private Sub TerminiNotiCarichiTrapeziX(ByRef lun As Double, ByRef tn0 As Double, ByRef tn6 As Double)
        Dim q0 As Double = 0
        Dim q1 As Double = 0
        Fs3.RisultanteCarichiTrapezi(m_qtx, q0, q1)
        lun = Me.Lunghezza()
        'poichè i carichi assiali non dipendono dalla presenza di cedevolezze,
        'posso usare la formula delle travi incastrate
        Fs2.TerminiNotiCarLonTraveIncInc(q0, q1, lun, tn0, tn6)
    End Sub

    ''' <summary>
    ''' Restituisce la matrice di rigidezza locale della trave.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MatriceLocale() As MatMatrice

        ' The local stiffness matrix has 12 degrees of freedom. Per node they are translation X,
        ' Y, Z and then rotation X, Y, Z: indices 0-5 belong to node 0 and indices 6-11 to node 1.
        Dim k As New MatMatrice(12, 12)

        'calcola la matrice longitudinale
        Dim lun As Double = Me.Lunghezza()
        Dim kll As Double
        Fs2.TerminiRigidezzaTraveLon(lun, m_Ax, m_E, kll)
        ' The axial terms from Ax and E couple only DOFs 0 and 6. The opposite signs mean that
        ' equal end displacements (a rigid translation) give no force.
        k(0, 0) = kll : k(0, 6) = -kll
        k(6, 0) = k(0, 6) : k(6, 6) = kll

        'calcola gli elementi nel piano XY
        Select Case m_tvy
            ' XY-plane bending uses Jz and couples translation Y (DOFs 1, 7) with rotation about Z
            ' (DOFs 5, 11). Only the upper triangle is computed; each lower entry copies its
            ' mirror, which keeps k symmetric.
            Case TipoVincolo.IncastroIncastro
                Dim ky1 As Double, ky5 As Double, ky7 As Double, ky11 As Double
                Fs2.TerminiRigidezzaTraveTraIncInc(lun, m_Jz, m_E, ky11, ky5, ky7, ky1)
                k(1, 1) = ky1 : k(1, 5) = ky7 : k(1, 7) = -ky1 : k(1, 11) = ky7
                k(5, 1) = k(1, 5) : k(5, 5) = ky5 : k(5, 7) = -ky7 : k(5, 11) = ky11
                k(7, 1) = k(1, 7) : k(7, 5) = k(5, 7) : k(7, 7) = ky1 : k(7, 11) = -ky7
                k(11, 1) = k(1, 11) : k(11, 5) = k(5, 11) : k(11, 7) = k(7, 11) : k(11, 11) = ky5
            ' With a hinge at node 1, rotation DOF 11 gets no stiffness and its row and column are
            ' zero. The remaining terms come from the fixed-hinged formulas.
            Case TipoVincolo.IncastroCerniera
                Dim ky1 As Double, ky5 As Double, ky7 As Double
                Fs2.TerminiRigidezzaTraveTraIncCer(lun, m_Jz, m_E, ky5, ky7, ky1)
                k(1, 1) = ky1 : k(1, 5) = ky7 : k(1, 7) = -ky1 : k(1, 11) = 0
                k(5, 1) = k(1, 5) : k(5, 5) = ky5 : k(5, 7) = -ky7 : k(5, 11) = 0
                k(7, 1) = k(1, 7) : k(7, 5) = k(5, 7) : k(7, 7) = ky1 : k(7, 11) = 0
                k(11, 1) = k(1, 11) : k(11, 5) = k(5, 11) : k(11, 7) = k(7, 11) : k(11, 11) = 0
            ' This mirrors the previous case. The hinge is at node 0, so row and column 5 are
            ' zero, and the rotational term returned in the first out slot goes to (11,11).
            Case TipoVincolo.CernieraIncastro
                Dim ky1 As Double, ky7 As Double, ky11 As Double
                Fs2.TerminiRigidezzaTraveTraIncCer(lun, m_Jz, m_E, ky11, ky7, ky1)
                k(1, 1) = ky1 : k(1, 5) = 0 : k(1, 7) = -ky1 : k(1, 11) = ky7
                k(5, 1) = k(1, 5) : k(5, 5) = 0 : k(5, 7) = 0 : k(5, 11) = 0
                k(7, 1) = k(1, 7) : k(7, 5) = k(5, 7) : k(7, 7) = ky1 : k(7, 11) = -ky7
                k(11, 1) = k(1, 11) : k(11, 5) = k(5, 11) : k(11, 7) = k(7, 11) : k(11, 11) = ky11
            ' With both ends hinged, this plane contributes no transverse or bending stiffness;
            ' only the axial and torsional terms remain.
            Case Else 'TipoVincolo.CernieraCerniera
                k(1, 1) = 0 : k(1, 5) = 0 : k(1, 7) = 0 : k(1, 11) = 0
                k(5, 1) = k(1, 5) : k(5, 5) = 0 : k(5, 7) = 0 : k(5, 11) = 0
                k(7, 1) = k(1, 7) : k(7, 5) = k(5, 7) : k(7, 7) = 0 : k(7, 11) = 0
                k(11, 1) = k(1, 11) : k(11, 5) = k(5, 11) : k(11, 7) = k(7, 11) : k(11, 11) = 0
        End Select

        'calcola gli elementi nel piano XZ
        Select Case m_tvz
            ' XZ-plane bending uses Jy and couples translation Z (DOFs 2, 8) with rotation about Y
            ' (DOFs 4, 10). The out arguments are passed in a different order than in the XY
            ' block, so kz7 and kz11 here receive the terms that ky11 and ky7 receive there.
            Case TipoVincolo.IncastroIncastro
                Dim kz1 As Double, kz5 As Double, kz7 As Double, kz11 As Double
                Fs2.TerminiRigidezzaTraveTraIncInc(lun, m_Jy, m_E, kz7, kz5, kz11, kz1)
                k(2, 2) = kz1 : k(2, 4) = kz11 : k(2, 8) = -kz1 : k(2, 10) = kz11
                k(4, 2) = k(2, 4) : k(4, 4) = kz5 : k(4, 8) = -kz11 : k(4, 10) = kz7
                k(8, 2) = k(2, 8) : k(8, 4) = k(4, 8) : k(8, 8) = kz1 : k(8, 10) = -kz11
                k(10, 2) = k(2, 10) : k(10, 4) = k(4, 10) : k(10, 8) = k(8, 10) : k(10, 10) = kz5
            Case TipoVincolo.IncastroCerniera
                Dim kz1 As Double, kz5 As Double, kz7 As Double
                Fs2.TerminiRigidezzaTraveTraIncCer(lun, m_Jy, m_E, kz5, kz7, kz1)
                k(2, 2) = kz1 : k(2, 4) = kz7 : k(2, 8) = -kz1 : k(2, 10) = 0
                k(4, 2) = k(2, 4) : k(4, 4) = kz5 : k(4, 8) = -kz7 : k(4, 10) = 0
                k(8, 2) = k(2, 8) : k(8, 4) = k(4, 8) : k(8, 8) = kz1 : k(8, 10) = 0
                k(10, 2) = k(2, 10) : k(10, 4) = k(4, 10) : k(10, 8) = k(8, 10) : k(10, 10) = 0
            Case TipoVincolo.CernieraIncastro
                Dim kz1 As Double, kz7 As Double, kz11 As Double
                Fs2.TerminiRigidezzaTraveTraIncCer(lun, m_Jy, m_E, kz11, kz7, kz1)
                k(2, 2) = kz1 : k(2, 4) = 0 : k(2, 8) = -kz1 : k(2, 10) = kz7
                k(4, 2) = k(2, 4) : k(4, 4) = 0 : k(4, 8) = 0 : k(4, 10) = 0
                k(8, 2) = k(2, 8) : k(8, 4) = k(4, 8) : k(8, 8) = kz1 : k(8, 10) = -kz7
                k(10, 2) = k(2, 10) : k(10, 4) = k(4, 10) : k(10, 8) = k(8, 10) : k(10, 10) = kz11
            Case Else 'TipoVincolo.CernieraCerniera
                k(2, 2) = 0 : k(2, 4) = 0 : k(2, 8) = 0 : k(2, 10) = 0
                k(4, 2) = k(2, 4) : k(4, 4) = 0 : k(4, 8) = 0 : k(4, 10) = 0
                k(8, 2) = k(2, 8) : k(8, 4) = k(4, 8) : k(8, 8) = 0 : k(8, 10) = 0
                k(10, 2) = k(2, 10) : k(10, 4) = k(4, 10) : k(10, 8) = k(8, 10) : k(10, 10) = 0
        End Select

        'calcola gli elementi lungo Tx
        Dim ktx As Double
        ' Torsion uses Jx and G and couples the rotation-X DOFs 3 and 9.
        Fs3.TerminiRigidezzaTraveTor(lun, m_Jx, m_G, ktx)
        k(3, 3) = ktx : k(3, 9) = -ktx
        k(9, 3) = k(3, 9) : k(9, 9) = ktx

        Return k
    End Function

    ''' <summary>
    ''' Restituisce la matrice di trasformazione nodale per l'elemento.
    ''' </summary>
    ''' <param name="dalag">True per la matrice dal sistema globale al
    ''' sistema locale.</param>
    ''' <remarks></remarks>
    Private Function MatriceTrasformazione(ByVal dalag As Boolean) As MatMatrice

        'restituisce sistema di riferimento locale della trave
        Dim vix As G3dVettore = Me.VersoreAsseX()
        Dim vkz As G3dVettore = Me.VersoreAsseZ(vix)
        Dim viy As G3dVettore = Me.VersoreAsseY(vix, vkz)

        Return Fs3.MatriceTrasformazioneAsta(vix, viy, vkz, dalag)
    End Function

    ''' <summary>
    ''' Restituisce gli spostamenti e le rotazioni dei due nodi
    ''' di estremità. Tutti i parametri sono trasmessi per riferimento,
    ''' e sono modificati dalla funzione.
    ''' Il sistema di riferimento è quello locale dell'elemento.
    ''' </summary>
    ''' <param name="sx0">Spostamento X al nodo iniziale.</param>
    ''' <param name="sy0">Spostamento Y al nodo iniziale.</param>
    ''' <param name="sz0">Spostamento Z al nodo iniziale.</param>
    ''' <param name="rx0">Rotazione X al nodo iniziale.</param>
    ''' <param name="ry0">Rotazione Y al nodo iniziale.</param>
    ''' <param name="rz0">Rotazione Z al nodo iniziale.</param>
    ''' <param name="sx1">Spostamento X al nodo finale.</param>
    ''' <param name="sy1">Spostamento Y al nodo finale.</param>
    ''' <param name="sz1">Spostamento Z al nodo finale.</param>
    ''' <param name="rx1">Rotazione X al nodo finale.</param>
    ''' <param name="ry1">Rotazione Y al nodo finale.</param>
    ''' <param name="rz1">Rotazione Z al nodo finale.</param>
    ''' <remarks></remarks>
    Private Sub SpostamentiLocali(ByRef sx0 As Double, ByRef sy0 As Double, ByRef sz0 As Double, _
                                  ByRef rx0 As Double, ByRef ry0 As Double, ByRef rz0 As Double, _
                                  ByRef sx1 As Double, ByRef sy1 As Double, ByRef sz1 As Double, _
                                  ByRef rx1 As Double, ByRef ry1 As Double, ByRef rz1 As Double)

        'restituisce sistema di riferimento locale della trave
        Dim vix As G3dVettore = Me.VersoreAsseX()
        Dim vkz As G3dVettore = Me.VersoreAsseZ(vix)
        Dim viy As G3dVettore = Me.VersoreAsseY(vix, vkz)

        'spostamento nodo iniziale
        sx0 = vix.u * Me(0).SpostamentoX + vix.v * Me(0).SpostamentoY + vix.w * Me(0).SpostamentoZ
        ' Each local component is the dot product of a node's global displacement with one local
        ' axis; rotations use the same projection. Both nodes must be non-null, and every caller
        ' checks this first.
        sy0 = viy.u * Me(0).SpostamentoX + viy.v * Me(0).SpostamentoY + viy.w * Me(0).SpostamentoZ
        sz0 = vkz.u * Me(0).SpostamentoX + vkz.v * Me(0).SpostamentoY + vkz.w * Me(0).SpostamentoZ

        rx0 = vix.u * Me(0).RotazioneX + vix.v * Me(0).RotazioneY + vix.w * Me(0).RotazioneZ
        ry0 = viy.u * Me(0).RotazioneX + viy.v * Me(0).RotazioneY + viy.w * Me(0).RotazioneZ
        rz0 = vkz.u * Me(0).RotazioneX + vkz.v * Me(0).RotazioneY + vkz.w * Me(0).RotazioneZ

        'spostamento nodo finale
        sx1 = vix.u * Me(1).SpostamentoX + vix.v * Me(1).SpostamentoY + vix.w * Me(1).SpostamentoZ
        sy1 = viy.u * Me(1).SpostamentoX + viy.v * Me(1).SpostamentoY + viy.w * Me(1).SpostamentoZ
        sz1 = vkz.u * Me(1).SpostamentoX + vkz.v * Me(1).SpostamentoY + vkz.w * Me(1).SpostamentoZ

        rx1 = vix.u * Me(1).RotazioneX + vix.v * Me(1).RotazioneY + vix.w * Me(1).RotazioneZ
        ry1 = viy.u * Me(1).RotazioneX + viy.v * Me(1).RotazioneY + viy.w * Me(1).RotazioneZ
        rz1 = vkz.u * Me(1).RotazioneX + vkz.v * Me(1).RotazioneY + vkz.w * Me(1).RotazioneZ
    End Sub

    ''' <summary>
    ''' Restituisce la rotazione nodale locale noti i carichi trasversali q0,q1.
    ''' </summary>
    ''' <param name="lun">Lunghezza dell'asta.</param>
    ''' <param name="q0y">Carico nodo iniziale Y.</param>
    ''' <param name="q1y">Carico nodo finale Y.</param>
    ''' <param name="rz0">Rotazione locale Z al nodo iniziale.</param>
    ''' <param name="rz1">Rotazione locale Z al nodo finale.</param>
    ''' <remarks></remarks>
    Private Sub SpostamentiNotiY(ByVal lun As Double, ByVal q0y As Double, ByVal q1y As Double, ByRef rz0 As Double, ByRef rz1 As Double)
        ' Both rotations are reset first, so IncastroIncastro, which matches no case below,
        ' returns zero rotations.
        rz0 = 0
        rz1 = 0

        ' Worked numbers for a uniform load q0 = q1 = q. IncastroCerniera gives rz1 = -5 q l³/(240
        ' EJ) = -q l³/(48 EJ). CernieraCerniera gives rz0 = 15 q l³/(360 EJ) = q l³/(24 EJ), and
        ' rz1 is its negative. A zero Jz or E divides by zero here, which is why Controlla reports
        ' such values.
        Dim l3 As Double = lun * lun * lun
        Dim je As Double = m_Jz * m_E

        'secondo il tipo di vincolo modifica le sollecitazioni
        'di estremità
        Select Case m_tvy
            Case TipoVincolo.IncastroCerniera
                'm(l)=0
                rz1 = -l3 * (2 * q0y + 3 * q1y) / (240 * je)
            Case TipoVincolo.CernieraIncastro
                'm(0)=0
                rz0 = l3 * (3 * q0y + 2 * q1y) / (240 * je)
            Case TipoVincolo.CernieraCerniera
                'm(0)=0
                rz0 = l3 * (8 * q0y + 7 * q1y) / (360 * je)
                'm(l)=0
                rz1 = -l3 * (7 * q0y + 8 * q1y) / (360 * je)
        End Select

    End Sub

    ''' <summary>
    ''' Restituisce la rotazione nodale locale noti i carichi trasversali q0,q1.
    ''' </summary>
    ''' <param name="lun">Lunghezza dell'asta.</param>
    ''' <param name="q0z">Carico nodo iniziale Z.</param>
    ''' <param name="q1z">Carico nodo finale Z.</param>
    ''' <param name="ry0">Rotazione locale Y al nodo iniziale.</param>
    ''' <param name="ry1">Rotazione locale Y al nodo finale.</param>
    ''' <remarks></remarks>
    Private Sub SpostamentiNotiZ(ByVal lun As Double, ByVal q0z As Double, ByVal q1z As Double, ByRef ry0 As Double, ByRef ry1 As Double)
        ' These are the same formulas as SpostamentiNotiY, using Jy and the XZ restraint. The two
        ' routines must be kept in step.
        ry0 = 0
        ry1 = 0

        Dim l3 As Double = lun * lun * lun
        Dim je As Double = m_Jy * m_E

        'secondo il tipo di vincolo modifica le sollecitazioni
        'di estremità
        Select Case m_tvz
            Case TipoVincolo.IncastroCerniera
                'm(l)=0
                ry1 = -l3 * (2 * q0z + 3 * q1z) / (240 * je)
            Case TipoVincolo.CernieraIncastro
                'm(0)=0
                ry0 = l3 * (3 * q0z + 2 * q1z) / (240 * je)
            Case TipoVincolo.CernieraCerniera
                'm(0)=0
                ry0 = l3 * (8 * q0z + 7 * q1z) / (360 * je)
                'm(l)=0
                ry1 = -l3 * (7 * q0z + 8 * q1z) / (360 * je)
        End Select

    End Sub

#End Region

#Region " Funzioni redefinibili "

    ''' <summary>
    ''' Indica se sull'elemento è agente o meno un sistema di forze.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Protected Friend Overrides ReadOnly Property Caricato() As Boolean
        Get
            ' This is True as soon as any list has an entry, even one whose values are zero.
            Return (m_qty.Count > 0 OrElse m_qtz.Count > 0 OrElse m_qtx.Count > 0)
        End Get
    End Property

    ''' <summary>
    ''' Calcola il contributo dell'elemento alla matrice di rigidezza.
    ''' </summary>
    ''' <param name="m">Matrice di rigidezza.</param>
    ''' <remarks></remarks>
    Protected Friend Overrides Sub CalcolaRigidezza(ByVal m As MatMatrice)
        'inizializza la matrice della rigidezza dell'elemento
        Dim kl As MatMatrice = Me.MatriceLocale()

        'calcola la matrice di trasformazione
        Dim trn As MatMatrice = Me.MatriceTrasformazione(True)

        'trasforma la matrice di rigidezza nel sistema globale
        MatMatrici.MoltiplicaMatriciBCBt(m, trn, kl, False)
    End Sub

    ''' <summary>
    ''' Calcola il contributo dell'elemento alle forze nodali.
    ''' </summary>
    ''' <param name="v"></param>
    ''' <remarks></remarks>
    Protected Friend Overrides Sub CalcolaForzeNodali(ByVal v As MatVettore)
        'inizializza le forze nodali dell'elemento
        v(0) = 0 : v(1) = 0 : v(2) = 0
        ' Together with the line above, all twelve entries are reset first, so an unloaded element
        ' returns zeros rather than values already in v.
        v(3) = 0 : v(4) = 0 : v(5) = 0
        v(6) = 0 : v(7) = 0 : v(8) = 0
        v(9) = 0 : v(10) = 0 : v(11) = 0

        'verifica la presenza di carichi
        If Me.Caricato = False Then Exit Sub

        'calcola le azioni dovute ai carichi locali uniformemente
        'variabili
        Dim lun As Double, tnx0 As Double, tnx6 As Double
        ' lun is set here and again by the next two calls; all three compute the same length.
        Me.TerminiNotiCarichiTrapeziX(lun, tnx0, tnx6)

        'calcola le azioni dovute ai carichi locali uniformemente
        'variabili
        Dim tny1 As Double, tny5 As Double, tny7 As Double, tny11 As Double
        TerminiNotiCarichiTrapeziXY(lun, tny1, tny5, tny7, tny11)

        'calcola le azioni dovute ai carichi localli uniformemente
        'variabili
        Dim tnz2 As Double, tnz4 As Double, tnz8 As Double, tnz10 As Double
        TerminiNotiCarichiTrapeziXZ(lun, tnz2, tnz4, tnz8, tnz10)

        'calcola i momenti dovuti ai carichi lungo Tx
        Dim mtx0 As Double = 0
        ' Without a distributed torque, the nodal moments about local X stay zero at both ends.
        Dim mtx As Double = 0

        'restituisce sistema di riferimento locale della trave
        Dim vix As G3dVettore = Me.VersoreAsseX()
        Dim vkz As G3dVettore = Me.VersoreAsseZ(vix)
        Dim viy As G3dVettore = Me.VersoreAsseY(vix, vkz)

        'trasforma tutto nel sistema nodale globale
        v(0) += vix.u * tnx0 + viy.u * tny1 + vkz.u * tnz2
        v(1) += vix.v * tnx0 + viy.v * tny1 + vkz.v * tnz2
        v(2) += vix.w * tnx0 + viy.w * tny1 + vkz.w * tnz2

        ' Moments about local Y come from the XZ-plane loads (tnz4) and moments about local Z from
        ' the XY-plane loads (tny5). Swapping them would put the end moments in the wrong plane.
        v(3) += vix.u * mtx0 + viy.u * tnz4 + vkz.u * tny5
        v(4) += vix.v * mtx0 + viy.v * tnz4 + vkz.v * tny5
        v(5) += vix.w * mtx0 + viy.w * tnz4 + vkz.w * tny5

        v(6) += vix.u * tnx6 + viy.u * tny7 + vkz.u * tnz8
        v(7) += vix.v * tnx6 + viy.v * tny7 + vkz.v * tnz8
        v(8) += vix.w * tnx6 + viy.w * tny7 + vkz.w * tnz8

        v(9) += vix.u * mtx + viy.u * tnz10 + vkz.u * tny11
        v(10) += vix.v * mtx + viy.v * tnz10 + vkz.v * tny11
        v(11) += vix.w * mtx + viy.w * tnz10 + vkz.w * tny11
    End Sub

    ''' <summary>
    ''' Controlla i dati memorizzati nell'elemento.
    ''' Se riscontra irregolarità genera un errore
    ''' tramite l'ascoltatore degli errori.
    ''' </summary>
    ''' <returns>Numero di errori riscontrati.</returns>
    ''' <remarks></remarks>
    Public Overrides Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer
        'numero errori iniziali
        Dim nerr0 As Integer = DirectCast(aee, IErrAscoltatore).NumeroErrori

        'controlla che il numero di nodi sia pari a 2
        MyBase.Controlla(aee)

        'controlla il modulo elastico
        If Double.IsNaN(m_E) = False AndAlso Double.IsInfinity(m_E) = False AndAlso m_E > 0R Then
        Else
            ' The test is written positively with an empty Then, so that NaN, which fails every
            ' comparison, lands in the Else; infinities are excluded explicitly. Every property is
            ' checked, so one call may report several errors. Because the count is taken before
            ' MyBase.Controlla, the returned number includes the base-class errors.
            DirectCast(aee, IErrAscoltatore).Errore( _
                String.Format("Elemento Id ""{0}"", Nome ""{1}"", Tipo ""Trave"": modulo elastico negativo o nullo.", Me.Id, Me.Nome), Err.LivelloErrore.Errore)
        End If

        'controlla il modulo di taglio
        If Double.IsNaN(m_G) = False AndAlso Double.IsInfinity(m_G) = False AndAlso m_G > 0R Then
        Else
            DirectCast(aee, IErrAscoltatore).Errore( _
                String.Format("Elemento Id ""{0}"", Nome ""{1}"", Tipo ""Trave"": modulo di taglio negativo o nullo.", Me.Id, Me.Nome), Err.LivelloErrore.Errore)
        End If

        'controlla l'area della superficie trasversale
        If Double.IsNaN(m_Ax) = False AndAlso Double.IsInfinity(m_Ax) = False AndAlso m_Ax > 0R Then
        Else
            DirectCast(aee, IErrAscoltatore).Errore( _
                String.Format("Elemento Id ""{0}"", Nome ""{1}"", Tipo ""Trave"": area trasversale negativa o nulla.", Me.Id, Me.Nome), Err.LivelloErrore.Errore)
        End If

        'controlla il momento d'inerzia sull'asse z
        If Double.IsNaN(m_Jz) = False AndAlso Double.IsInfinity(m_Jz) = False AndAlso m_Jz > 0R Then
        Else
            DirectCast(aee, IErrAscoltatore).Errore( _
                String.Format("Elemento Id ""{0}"", Nome ""{1}"", Tipo ""Trave"": momento d'inerzia asse Z negativo o nullo.", Me.Id, Me.Nome), Err.LivelloErrore.Errore)
        End If

        'controlla il momento d'inerzia sull'asse y
        If Double.IsNaN(m_Jy) = False AndAlso Double.IsInfinity(m_Jy) = False AndAlso m_Jy > 0R Then
        Else
            DirectCast(aee, IErrAscoltatore).Errore( _
                String.Format("Elemento Id ""{0}"", Nome ""{1}"", Tipo ""Trave"": momento d'inerzia asse Y negativo o nullo.", Me.Id, Me.Nome), Err.LivelloErrore.Errore)
        End If

        'controlla il momento d'inerzia rispetto all'asse x
        If Double.IsNaN(m_Jx) = False AndAlso Double.IsInfinity(m_Jx) = False AndAlso m_Jx > 0R Then
        Else
            DirectCast(aee, IErrAscoltatore).Errore( _
                String.Format("Elemento Id ""{0}"", Nome ""{1}"", Tipo ""Trave"": momento d'inerzia polare negativo o nullo.", Me.Id, Me.Nome), Err.LivelloErrore.Errore)
        End If

        'restituisce il numero di errori aggiunti
        Return DirectCast(aee, IErrAscoltatore).NumeroErrori - nerr0
    End Function

    ''' <summary>
    ''' Restituisce una copia dell'elemento.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As Fs3Elemento
        Return New Fs3EleTrave(Me)
    End Function

    ''' <summary>
    ''' Indica se l'oggetto passato come argomento contiene
    ''' gli stessi dati dell'oggetto corrente.
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        'chiama direttamente la funzione della classe base
        If MyBase.Equals(obj) = False Then Return False

        'controlla che l'oggetto non sia nullo
        If obj Is Nothing Then Return False

        'controlla che l'oggetto sia dello stesso tipo
        If TypeOf obj Is Fs3EleTrave = False Then Return False

        'controlla i membri dati
        Dim elett As Fs3EleTrave = DirectCast(obj, Fs3EleTrave)
        If m_tvy <> elett.m_tvy Then Return False

        If m_tvz <> elett.m_tvz Then Return False

        If m_E <> elett.m_E Then Return False

        If m_G <> elett.m_G Then Return False

        If m_Ax <> elett.m_Ax Then Return False

        If m_Jz <> elett.m_Jz Then Return False

        If m_Jy <> elett.m_Jy Then Return False

        If m_Jx <> elett.m_Jx Then Return False

        If m_teta <> elett.m_teta Then Return False

        ' Doubles are compared exactly, and loads are compared position by position. The same
        ' loads in a different order make two elements unequal.
        If m_qty.Count <> elett.m_qty.Count Then Return False
        For i As Integer = 0 To m_qty.Count - 1
            If Object.Equals(m_qty(i), elett.m_qty(i)) = False Then Return False
        Next

        If m_qtz.Count <> elett.m_qtz.Count Then Return False
        For i As Integer = 0 To m_qtz.Count - 1
            If Object.Equals(m_qtz(i), elett.m_qtz(i)) = False Then Return False
        Next

        If m_qtx.Count <> elett.m_qtx.Count Then Return False
        For i As Integer = 0 To m_qtx.Count - 1
            If Object.Equals(m_qtx(i), elett.m_qtx(i)) = False Then Return False
        Next

        'tutto risulta uguale
        Return True
    End Function

    ''' <summary>
    ''' Indica se due elementi sono uguali.
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator =(ByVal a As Fs3EleTrave, ByVal b As Fs3EleTrave) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing
        Return a.Equals(b)
    End Operator

    ''' <summary>
    ''' Indica se due elementi sono diversi.
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator <>(ByVal a As Fs3EleTrave, ByVal b As Fs3EleTrave) As Boolean
        ' Defined as the negation of =, so the two operators never agree.
        Return Not a = b
    End Operator

    ''' <summary>
    ''' Converte i dati della classe in Xml.
    ''' </summary>
    ''' <param name="wrt">Oggetto che scrive i dati.</param>
    ''' <param name="ns_uri">Namespace uri.</param>
    ''' <remarks></remarks>
    Public Overrides Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String)
        'scrive l'elemento iniziale
        wrt.WriteStartElement("Fs3EleTrave", ns_uri)

        'scrittura attributi
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        ' ConvertiDaXml requires "versione" as the first attribute and "tipo" as the second. All
        ' attributes are written before the base call and the collections, because XmlWriter
        ' accepts no attributes once child content has started.
        wrt.WriteAttributeString("tipo", ns_uri, Me.GetType.FullName)
        wrt.WriteAttributeString("tvy", ns_uri, XmlConvert.ToString(CInt(Me.m_tvy)))
        wrt.WriteAttributeString("tvz", ns_uri, XmlConvert.ToString(CInt(Me.m_tvz)))
        ' XmlConvert writes doubles independently of the current culture, so the decimal separator
        ' does not depend on the machine that reads the file.
        wrt.WriteAttributeString("E", ns_uri, XmlConvert.ToString(Me.m_E))
        wrt.WriteAttributeString("G", ns_uri, XmlConvert.ToString(Me.m_G))
        wrt.WriteAttributeString("Ax", ns_uri, XmlConvert.ToString(Me.m_Ax))
        wrt.WriteAttributeString("Jz", ns_uri, XmlConvert.ToString(Me.m_Jz))
        wrt.WriteAttributeString("Jy", ns_uri, XmlConvert.ToString(Me.m_Jy))
        wrt.WriteAttributeString("Jx", ns_uri, XmlConvert.ToString(Me.m_Jx))
        wrt.WriteAttributeString("teta", ns_uri, XmlConvert.ToString(Me.m_teta))

        'chiamata funzione classe base
        MyBase.ConvertiInXml(wrt, ns_uri)

        'scrittura carichi
        XmlConv.XmlTCollectionSalva(Of Fs3CarAstaTrapezio)(wrt, ns_uri, Me.m_qty)
        ' The three collections are told apart only by their position. ConvertiDaXml reads them
        ' back after the base data in the order XY, XZ, X, so this order must stay the same in
        ' both methods.
        XmlConv.XmlTCollectionSalva(Of Fs3CarAstaTrapezio)(wrt, ns_uri, Me.m_qtz)
        XmlConv.XmlTCollectionSalva(Of Fs3CarAstaTrapezio)(wrt, ns_uri, Me.m_qtx)

        'scrive chiusura elemento iniziale
        wrt.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Legge i dati della classe da Xml.
    ''' </summary>
    ''' <param name="rdr">Oggetto che legge i dati.</param>
    ''' <param name="ns_uri">Namespace uri.</param>
    ''' <remarks></remarks>
    Public Overrides Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String)
        'controlla che ci sia l'elemento iniziale
        If rdr.NodeType <> Xml.XmlNodeType.Element OrElse rdr.LocalName <> "Fs3EleTrave" Then _
            Throw New ErrXmlConvNomeElementoException("Fs3EleTrave", rdr.LocalName)

        'legge i dati dell'elemento
        If rdr.MoveToFirstAttribute() = False OrElse rdr.LocalName <> "versione" Then _
            Throw New ErrXmlConvAttributoMancanteException("Fs3EleTrave", "versione")
        ' Only version "1.0" is accepted. Any other value throws before any field of this element
        ' has been changed.
        If rdr.Value <> "1.0" Then _
            Throw New ErrXmlConvVersioneException("Fs3EleTrave", rdr.Value)
        If rdr.MoveToNextAttribute() = False OrElse rdr.LocalName <> "tipo" Then _
            Throw New ErrXmlConvAttributoMancanteException("Fs3EleTrave", "tipo")
        ' The loop starts on the "tipo" attribute, which matches no case and is skipped; its value
        ' is never checked. After it, the remaining attributes may come in any order, unknown
        ' names are ignored, and a missing attribute leaves its field at the current value.
        Do
            Select Case rdr.LocalName
                Case "tvy"
                    ' The cast accepts any integer. A value outside 0..3 takes the Case Else
                    ' (hinged-hinged) branch in MatriceLocale and in the known-term routines. It
                    ' matches no case in SpostamentiNotiY/Z, so there it adds no end rotation.
                    Me.m_tvy = CType(XmlConvert.ToInt32(rdr.Value), Fs3EleTrave.TipoVincolo)
                Case "tvz"
                    Me.m_tvz = CType(XmlConvert.ToInt32(rdr.Value), Fs3EleTrave.TipoVincolo)
                Case "E"
                    Me.m_E = XmlConvert.ToDouble(rdr.Value)
                Case "G"
                    Me.m_G = XmlConvert.ToDouble(rdr.Value)
                Case "Ax"
                    Me.m_Ax = XmlConvert.ToDouble(rdr.Value)
                Case "Jz"
                    Me.m_Jz = XmlConvert.ToDouble(rdr.Value)
                Case "Jy"
                    Me.m_Jy = XmlConvert.ToDouble(rdr.Value)
                Case "Jx"
                    Me.m_Jx = XmlConvert.ToDouble(rdr.Value)
                Case "teta"
                    Me.m_teta = XmlConvert.ToDouble(rdr.Value)
            End Select
        Loop While rdr.MoveToNextAttribute()
        ' This moves the reader back from the last attribute to the element node, so that Depth
        ' and Read act on the element itself.
        rdr.MoveToElement()

        'memorizza la profondità corrente per gestire gli elementi aggiunti in versioni successive
        Dim d As Integer = rdr.Depth

        'legge il contenuto dell'elemento
        rdr.Read()

        'interrompe subito se la profondità è diminuita
        If rdr.Depth <= d Then Exit Sub

        'prosegue la lettura fino al primo elemento
        Do While rdr.NodeType <> Xml.XmlNodeType.Element
            ' Every skip step re-checks the depth. A depth at or above d means the element has
            ' closed, so an element with fewer children ends the read here without error.
            rdr.Read()
            If rdr.Depth <= d Then Exit Sub
        Loop

        'legge la classe base
        MyBase.ConvertiDaXml(rdr, ns_uri)

        'prosegue la lettura fino al contenuto del prossimo elemento
        Do While rdr.NodeType <> Xml.XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then Exit Sub
        Loop

        'carichi trapezoidali lungo Y
        Me.m_qty.Clear()
        ' The list is cleared just above only when reading gets this far. An earlier exit leaves
        ' the previous loads of this list in place.
        XmlConv.XmlTCollectionLeggi(Of Fs3CarAstaTrapezio)(rdr, ns_uri, Me.m_qty)
        Do While rdr.NodeType <> Xml.XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then Exit Sub
        Loop

        'carichi trapezoidali lungo Z
        Me.m_qtz.Clear()
        XmlConv.XmlTCollectionLeggi(Of Fs3CarAstaTrapezio)(rdr, ns_uri, Me.m_qtz)
        Do While rdr.NodeType <> Xml.XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= d Then Exit Sub
        Loop

        'carichi trapezoidali lungo X
        Me.m_qtx.Clear()
        XmlConv.XmlTCollectionLeggi(Of Fs3CarAstaTrapezio)(rdr, ns_uri, Me.m_qtx)

        'legge eventuale chiusura dell'ultimo elemento
        XmlConv.XmlEsciDaElemento(rdr, d)
    End Sub

    ''' <summary>
    ''' Nome dell'elemento per la scrittura.
    ''' </summary>
    ''' <param name="ns_prefix">Prefisso del namespace in cui ci troviamo.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' An empty prefix gives the unprefixed name.
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "Fs3EleTrave"
        Else
            Return ns_prefix & ":Fs3EleTrave"
        End If
    End Function

#End Region

End Class
End Namespace
