Imports MideVan

''' <summary>
''' Prova CPT di prova: letture alle quote z (decrescenti) con le loro qc; punta meccanica.
''' </summary>
Friend Class ProvaCpt
    Implements IGeoProvaCPT

    ''' <summary>
    ''' Reading depths, one per index. TrovaIntervallo expects them to decrease as the index grows,
    ''' as the class summary states.
    ''' </summary>
    Private ReadOnly m_z As Double()
    Private ReadOnly m_qc As Double()
    Private ReadOnly m_fs As Double()
    Private ReadOnly m_ds As New GeoDatiStrumentoCpt()

    Friend Sub New(ByVal z As Double(), ByVal qc As Double())
        m_z = z
        m_qc = qc
        ' Sleeve friction starts as zeros, one value per depth, so Fs(i) is valid for every index
        ' that has a depth. The z and qc arrays are stored by reference, so the Qc setter writes
        ' into the caller's array.
        m_fs = New Double(z.Length - 1) {}
    End Sub

    ''' <summary>
    ''' The default indexer returns the depth of reading i, not its qc.
    ''' </summary>
    Default Public ReadOnly Property Elemento(ByVal i As Integer) As Double Implements IGeoProvaCPT.Elemento
        Get
            Return m_z(i)
        End Get
    End Property

    Public ReadOnly Property DatiStrumento As GeoDatiStrumentoCpt Implements IGeoProvaCPT.DatiStrumento
        Get
            Return m_ds
        End Get
    End Property

    Public Property Qc(ByVal i As Integer) As Double Implements IGeoProvaCPT.Qc
        Get
            Return m_qc(i)
        End Get
        Set(ByVal value As Double)
            m_qc(i) = value
        End Set
    End Property

    Public Property Fs(ByVal i As Integer) As Double Implements IGeoProvaCPT.Fs
        Get
            Return m_fs(i)
        End Get
        Set(ByVal value As Double)
            m_fs(i) = value
        End Set
    End Property

    ''' <summary>
    ''' U1, U2 and U3 always read 0, and their setters discard the value.
    ''' </summary>
    Public Property U1(ByVal i As Integer) As Double Implements IGeoProvaCPT.U1
        Get
            Return 0.0
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    Public Property U2(ByVal i As Integer) As Double Implements IGeoProvaCPT.U2
        Get
            Return 0.0
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    Public Property U3(ByVal i As Integer) As Double Implements IGeoProvaCPT.U3
        Get
            Return 0.0
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    ''' <summary>
    ''' i0 ends as the last reading at or above z, and i1 as the first reading at or below it. With
    ''' depths -100, -300 and z = -200, this gives i0 = 0 and i1 = 1. With z = -100, both are 0. A z
    ''' above the first reading leaves i0 = -1, and a z below the last leaves i1 = -1, so the result
    ''' is False outside the readings.
    ''' </summary>
    Public Function TrovaIntervallo(ByVal z As Double, ByRef i0 As Integer, ByRef i1 As Integer) As Boolean Implements IGeoProvaCPT.TrovaIntervallo
        i0 = -1
        i1 = -1
        For i As Integer = 0 To m_z.Length - 1
            If m_z(i) >= z Then i0 = i
            If m_z(i) <= z AndAlso i1 < 0 Then i1 = i
        Next
        Return i0 >= 0 AndAlso i1 >= 0
    End Function

End Class

''' <summary>
''' Palo verticale trivellato di diametro costante, dalla testa alla quota zt alla base alla quota zb.
''' </summary>
Friend Class PaloVerticale
    Implements IGeoPalo

    ''' <summary>
    ''' Head and base lie on the vertical through the origin; only their z values differ.
    ''' </summary>
    Private ReadOnly m_p0 As G3dPunto
    Private ReadOnly m_p1 As G3dPunto
    Private ReadOnly m_d As Double

    Friend Sub New(ByVal zt As Double, ByVal zb As Double, ByVal d As Double)
        m_p0 = New G3dPunto(0, 0, zt)
        m_p1 = New G3dPunto(0, 0, zb)
        m_d = d
    End Sub

    Public ReadOnly Property P0 As G3dPunto Implements IGeoPalo.P0
        Get
            Return m_p0
        End Get
    End Property

    Public ReadOnly Property P1 As G3dPunto Implements IGeoPalo.P1
        Get
            Return m_p1
        End Get
    End Property

    ''' <summary>
    ''' This list has no entries, and the indexer below returns 0 for any index.
    ''' </summary>
    Public ReadOnly Property QnNum As Integer Implements IGeoPalo.QnNum
        Get
            Return 0
        End Get
    End Property

    Default Public ReadOnly Property QnVal(ByVal i As Integer) As Double Implements IGeoPalo.QnVal
        Get
            Return 0.0
        End Get
    End Property

    Public ReadOnly Property Lunghezza As Double Implements IGeoPalo.Lunghezza
        Get
            ' Length is head minus base: zt = 0 and zb = -1000 give 1000. It is positive only when
            ' the head is higher than the base.
            Return m_p0.z - m_p1.z
        End Get
    End Property

    Public ReadOnly Property Tipo As Geo.ModEsecPalo Implements IGeoPalo.Tipo
        Get
            ' The execution type is always Trivellato.
            Return Geo.ModEsecPalo.Trivellato
        End Get
    End Property

    ''' <summary>
    ''' Every diameter query returns the single constructor diameter, whatever section is passed.
    ''' </summary>
    Public Function Diametro() As Double Implements IGeoPalo.Diametro
        Return m_d
    End Function

    Public Function QbDiametro() As Double Implements IGeoPalo.QbDiametro
        Return m_d
    End Function

    Public Function QsMatAttrito(ByVal s As MatCoordLim) As Geo.TipoMatAttrito Implements IGeoPalo.QsMatAttrito
        ' The friction material is always ClsInOpera, for any section.
        Return Geo.TipoMatAttrito.ClsInOpera
    End Function

    Public Function QscDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.QscDiametro
        Return m_d
    End Function

    Public Function QstDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.QstDiametro
        Return m_d
    End Function

    Public Function PlDiametro(ByVal s As MatCoordLim) As Double Implements IGeoPalo.PlDiametro
        Return m_d
    End Function

    ''' <summary>
    ''' Both of these zone lists report zero entries, and their accessors return 0 for any index.
    ''' </summary>
    Public ReadOnly Property QaacNum As Integer Implements IGeoPalo.QaacNum
        Get
            Return 0
        End Get
    End Property

    Public Function QaacZ(ByVal i As Integer) As Double Implements IGeoPalo.QaacZ
        Return 0.0
    End Function

    Public Function QaacDi(ByVal i As Integer) As Double Implements IGeoPalo.QaacDi
        Return 0.0
    End Function

    Public Function QaacDe(ByVal i As Integer) As Double Implements IGeoPalo.QaacDe
        Return 0.0
    End Function

    Public ReadOnly Property QaatNum As Integer Implements IGeoPalo.QaatNum
        Get
            Return 0
        End Get
    End Property

    Public Function QaatZ(ByVal i As Integer) As Double Implements IGeoPalo.QaatZ
        Return 0.0
    End Function

    Public Function QaatDi(ByVal i As Integer) As Double Implements IGeoPalo.QaatDi
        Return 0.0
    End Function

    Public Function QaatDe(ByVal i As Integer) As Double Implements IGeoPalo.QaatDe
        Return 0.0
    End Function

    ''' <summary>
    ''' The pile's own weight is reported as 0.
    ''' </summary>
    Public Function Peso() As Double Implements IGeoPalo.Peso
        Return 0.0
    End Function

End Class
