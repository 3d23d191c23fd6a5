''' <summary>
''' Extends the base drawing indications with three settings: a Boolean flag that defaults to True,
''' a condition index that defaults to -1, and an undrained-conditions flag that defaults to False.
''' Three constructors set these settings: a plain one, one that copies only a base object, and one
''' that copies an instance of this class. Clone and the equality members both work on all three
''' settings.
''' </summary>
<Serializable> _
Public Class ModSuperFondIndicazioniDisegno
    '
    Inherits Model.IndicazioniDisegno

#Region "Campi"
    ''' <summary>
    ''' Exposed as CercaSituazionePeggiore. Both the plain and the base-copy constructors set it to
    ''' True.
    ''' </summary>
    Private m_dsp As Boolean  'Metodo di disegno.
    ''' <summary>
    ''' Exposed as IndiceCondizione. Both the plain and the base-copy constructors store -1 here.
    ''' </summary>
    Private m_icnd As Integer  'Indice della condizione.
    Private m_nondr As Boolean 'Disegno condizioni non drenate.
#End Region

#Region "Costruttori"

    Public Sub New()
        '
        MyBase.New()
        '
        m_dsp = True
        m_icnd = -1
        m_nondr = False
        '
    End Sub
    ''' <summary>
    ''' Copies only the base part, and the three settings get their defaults. An instance of this
    ''' class passed with the base static type lands here, so its settings are lost.
    ''' </summary>
    Public Sub New(ByVal id As Model.IndicazioniDisegno)
        '
        MyBase.New(id)
        '
        m_dsp = True
        m_icnd = -1
        m_nondr = False
        '
    End Sub
    ''' <summary>
    ''' Copies the base part and then all three settings.
    ''' </summary>
    Public Sub New(ByVal id As ModSuperFondIndicazioniDisegno)
        '
        MyBase.New(id)
        '
        m_dsp = id.m_dsp
        m_icnd = id.m_icnd
        m_nondr = id.m_nondr
        '
    End Sub

#End Region

#Region "Proprietà"

    Public Property CercaSituazionePeggiore() As Boolean
        Get
            Return m_dsp
        End Get
        Set(ByVal value As Boolean)
            m_dsp = value
        End Set
    End Property
    Public Property IndiceCondizione() As Integer
        Get
            Return m_icnd
        End Get
        Set(ByVal value As Integer)
            m_icnd = value
        End Set
    End Property
    Public Property CondizioniNonDrenate() As Boolean
        Get
            Return m_nondr
        End Get
        Set(ByVal value As Boolean)
            m_nondr = value
        End Set
    End Property

#End Region

#Region "Equals"

    ''' <summary>
    ''' Goes through the full-copy constructor, so the copy carries all three settings.
    ''' </summary>
    Public Overrides Function Clone() As Model.IndicazioniBase
        Return New ModSuperFondIndicazioniDisegno(Me)
    End Function
    '
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        '
        Dim o As ModSuperFondIndicazioniDisegno
        '
        If Not MyBase.Equals(obj) Then Return False
        '
        If obj Is Nothing Then
            Return False
        End If
        If Not TypeOf (obj) Is ModSuperFondIndicazioniDisegno Then
            Return False
        End If
        ' The base check runs first. The three fields are compared only after obj is known to be
        ' this type.
        o = CType(obj, ModSuperFondIndicazioniDisegno)
        '
        If m_dsp <> o.m_dsp Then Return False
        If m_icnd <> o.m_icnd Then Return False
        If m_nondr <> o.m_nondr Then Return False
        '
        Return True
        '
    End Function
    ''' <summary>
    ''' A Nothing left operand equals only a Nothing right operand.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal a As ModSuperFondIndicazioniDisegno, ByVal b As ModSuperFondIndicazioniDisegno) As Boolean
        '
        If a Is Nothing Then
            Return b Is Nothing
        Else
            Return a.Equals(b)
        End If
        '
    End Operator
    ''' <summary>
    ''' Built on =, so Nothing &lt;&gt; Nothing is False.
    ''' </summary>
    Public Overloads Shared Operator <>(ByVal a As ModSuperFondIndicazioniDisegno, ByVal b As ModSuperFondIndicazioniDisegno) As Boolean
        '
        Return Not (a = b)
        '
    End Operator

#End Region

End Class
