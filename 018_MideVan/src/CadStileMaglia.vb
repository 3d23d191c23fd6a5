' Holds a mesh style made of four drawing switches (border, background, outline, fill), line and
' tint data for the border and for the outline, and scale data for the fill, each paired with a
' flag choosing whether its fill data is used. Each data sub-object carries a Stile
' back-reference, which the constructor, Clone and the object-typed setters point at the owning
' instance. Setters call SegnalaStileCambiato only when something actually changes. AddObjectData
' writes the fields under string keys that the protected constructor reads back, so both must
' agree on names and types. Equals checks the base state first, then all twelve fields.
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace MideVan
''' <summary>
''' Stile maglia.
''' </summary>
<Serializable()> _
Public Class CadStileMaglia
	Inherits CadStile

	''' <summary>
	''' The four drawing switches, all True after the Friend constructor.
	''' </summary>
	Private m_db As Boolean
	Private m_ds As Boolean
	Private m_dc As Boolean
	Private m_dr As Boolean
	''' <summary>
	''' Border data: line style, a flag selecting the tint data, and the tint data itself.
	''' </summary>
	Private m_bdtr As CadDatiTratto
	Private m_buda As Boolean
	Private m_bdar As CadDatiTinta
	''' <summary>
	''' Outline data, laid out the same way as the border trio.
	''' </summary>
	Private m_cdtr As CadDatiTratto
	Private m_cuda As Boolean
	Private m_cdar As CadDatiTinta
	''' <summary>
	''' Fill flag and scale data; unlike the border and outline, the fill uses CadDatiScala rather
	''' than CadDatiTinta.
	''' </summary>
	Private m_ruda As Boolean
	Private m_rdar As CadDatiScala

	Public Sub New()
		' Forwards to the Friend constructor with an empty name, index -1 and both flags True, so
		' a public instance gets the same defaults as an internal one.
		Me.New(String.Empty, -1, True, True)
	End Sub 'New

    ''' <summary>
    ''' Base identity is set first, then each sub-object is created with Me so its Stile refers back
    ''' to this style; both line styles start from 0.2F.
    ''' </summary>
    Friend Sub New(ByVal nome As String, ByVal ind As Integer, ByVal vis As Boolean, ByVal pro As Boolean)
        MyBase.New(nome, ind, vis, pro)
		Me.m_db = True
		Me.m_ds = True
		Me.m_dc = True
		Me.m_dr = True
		Me.m_bdtr = New CadDatiTratto(Me, 0.2F)
		Me.m_buda = False
		Me.m_bdar = New CadDatiTinta(Me)
		Me.m_cdtr = New CadDatiTratto(Me, 0.2F)
		Me.m_cuda = False
		Me.m_cdar = New CadDatiTinta(Me)
		Me.m_ruda = False
		Me.m_rdar = New CadDatiScala(Me)
    End Sub 'New

	'''' <summary>
	'''' Costruttore per la serializzazione.
	'''' </summary>
	'''' <param name="info"></param>
	'''' <param name="context"></param>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Reads the same keys AddObjectData writes; SerializationInfo throws when a key is
		' missing, so renaming a key stops older streams from loading.
		MyBase.New(info, context)
		Me.m_db = info.GetBoolean("DisegnaBordo")
		Me.m_ds = info.GetBoolean("DisegnaSfondo")
		Me.m_dc = info.GetBoolean("DisegnaContorno")
		Me.m_dr = info.GetBoolean("DisegnaRiempimento")
		Me.m_bdtr = DirectCast(info.GetValue("BorDatiStileLinea", GetType(CadDatiTratto)), CadDatiTratto)
		Me.m_buda = info.GetBoolean("BorUsaDatiStileArea")
		Me.m_bdar = DirectCast(info.GetValue("BorDatiStileArea", GetType(CadDatiTinta)), CadDatiTinta)
		Me.m_cdtr = DirectCast(info.GetValue("ConDatiStileLinea", GetType(CadDatiTratto)), CadDatiTratto)
		Me.m_cuda = info.GetBoolean("ConUsaDatiStileArea")
		Me.m_cdar = DirectCast(info.GetValue("ConDatiStileArea", GetType(CadDatiTinta)), CadDatiTinta)
		' These two keys have no Bor/Con prefix; they hold m_ruda and m_rdar.
		Me.m_ruda = info.GetBoolean("UsaDatiStileArea")
		Me.m_rdar = DirectCast(info.GetValue("DatiStileArea", GetType(CadDatiScala)), CadDatiScala)
	End Sub 'New 

    ''' <summary>
    ''' Key names and declared types here must match the reads in the protected constructor one for
    ''' one.
    ''' </summary>
    Protected Overrides Sub AddObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		info.AddValue("DisegnaBordo", Me.m_db)
		info.AddValue("DisegnaSfondo", Me.m_ds)
		info.AddValue("DisegnaContorno", Me.m_dc)
		info.AddValue("DisegnaRiempimento", Me.m_dr)
        info.AddValue("BorDatiStileLinea", Me.m_bdtr, GetType(CadDatiTratto))
		info.AddValue("BorUsaDatiStileArea", Me.m_buda)
        info.AddValue("BorDatiStileArea", Me.m_bdar, GetType(CadDatiTinta))
        info.AddValue("ConDatiStileLinea", Me.m_cdtr, GetType(CadDatiTratto))
		info.AddValue("ConUsaDatiStileArea", Me.m_cuda)
        info.AddValue("ConDatiStileArea", Me.m_cdar, GetType(CadDatiTinta))
        info.AddValue("UsaDatiStileArea", Me.m_ruda)
        info.AddValue("DatiStileArea", Me.m_rdar, GetType(CadDatiScala))
	End Sub

    ''' <summary>
    ''' Restituisce la tipologia del tipo di stile. Dovuto alla DerivedSerializationBrowsable=false.
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Friend Overrides ReadOnly Property StileTipo() As CadStile.TipologiaStile
        Get
            ' Fixed value that depends on no field.
            Return CadStile.TipologiaStile.Maglia
        End Get
    End Property

	Friend Overrides Function Clone() As CadStile
		' MemberwiseClone copies the Booleans and the references as they are, so without the steps
		' below the clone would share its five sub-objects with the original, and an edit to one
		' style would show in the other.
		Dim cln As CadStileMaglia = DirectCast(Me.MemberwiseClone(), CadStileMaglia)
		cln.m_bdtr = Me.m_bdtr.Clone()
		' Each copied sub-object is repointed to the clone so its Stile names its new owner rather
		' than the original.
		cln.m_bdtr.Stile = cln
		cln.m_bdar = Me.m_bdar.Clone()
		cln.m_bdar.Stile = cln
		cln.m_cdtr = Me.m_cdtr.Clone()
		cln.m_cdtr.Stile = cln
		cln.m_cdar = Me.m_cdar.Clone()
		cln.m_cdar.Stile = cln
		cln.m_rdar = Me.m_rdar.Clone()
		cln.m_rdar.Stile = cln
		Return cln
	End Function

    Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
		' If the base comparison fails, no field of this class is read.
		If Not MyBase.Equals(obj) Then Return False

		' The type test also guards the DirectCast below; Nothing returns False.
		If obj Is Nothing OrElse (Not TypeOf (obj) Is CadStileMaglia) Then Return False
		Dim stl As CadStileMaglia = DirectCast(obj, CadStileMaglia)

		' Fields are checked in declaration order and the first mismatch returns False; two styles
		' that differ only in DisegnaRiempimento pass the first three checks and fail on the
		' fourth.
		If Me.m_db <> stl.m_db Then Return False
		If Me.m_ds <> stl.m_ds Then Return False
		If Me.m_dc <> stl.m_dc Then Return False
		If Me.m_dr <> stl.m_dr Then Return False
		' The shared two-argument Equals returns True when both are Nothing, False when only one
		' is, and otherwise defers to the sub-object's own Equals.
		If Not Equals(Me.m_bdtr, stl.m_bdtr) Then Return False
		If Me.m_buda <> stl.m_buda Then Return False
		If Not Equals(Me.m_bdar, stl.m_bdar) Then Return False
		If Not Equals(Me.m_cdtr, stl.m_cdtr) Then Return False
		If Me.m_cuda <> stl.m_cuda Then Return False
        If Not Equals(Me.m_cdar, stl.m_cdar) Then Return False
        If Me.m_ruda <> stl.m_ruda Then Return False
        If Not Equals(Me.m_rdar, stl.m_rdar) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Stabilisce se disegnare il bordo.
    ''' </summary>
    <Description("Stabilisce se disegnare il bordo."), Category("MideVan - Sfondo"), DefaultValue(True)> _
    Public Property DisegnaBordo() As Boolean
        Get
            Return Me.m_db
        End Get
        Set(ByVal value As Boolean)
            ' Assigning the current value returns without raising SegnalaStileCambiato.
            If Me.m_db <> value Then
                Me.m_db = value
                Me.SegnalaStileCambiato()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stabilisce se disegnare lo sfondo.
    ''' </summary>
    <Description("Stabilisce se disegnare lo sfondo."), Category("MideVan - Sfondo"), DefaultValue(True)> _
    Public Property DisegnaSfondo() As Boolean
        Get
            Return Me.m_ds
        End Get
        Set(ByVal value As Boolean)
            If Me.m_ds <> value Then
                Me.m_ds = value
                Me.SegnalaStileCambiato()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stabilisce se disegnare il contorno.
    ''' </summary>
    <Description("Stabilisce se disegnare il contorno."), Category("MideVan - Riempimento"), DefaultValue(True)> _
    Public Property DisegnaContorno() As Boolean
        Get
            Return Me.m_dc
        End Get
        Set(ByVal value As Boolean)
            If Me.m_dc <> value Then
                Me.m_dc = value
                Me.SegnalaStileCambiato()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stabilisce se disegnare il riempimento.
    ''' </summary>
    <Description("Stabilisce se disegnare il riempimento."), Category("MideVan - Riempimento"), DefaultValue(True)> _
    Public Property DisegnaRiempimento() As Boolean
        Get
            Return Me.m_dr
        End Get
        Set(ByVal value As Boolean)
            If Me.m_dr <> value Then
                Me.m_dr = value
                Me.SegnalaStileCambiato()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stile tratto per il bordo.
    ''' </summary>
    <Description("Stile tratto per il bordo."), Category("MideVan - Sfondo")> _
    Public Property Bordo() As CadDatiTratto
        Get
            Return Me.m_bdtr
        End Get
        Set(ByVal value As CadDatiTratto)
            ' A different instance alone is enough to pass, so an equal but distinct object still
            ' replaces the field and notifies; only the same instance is skipped (IsNot False,
            ' Equals True). The value must not be Nothing, because the next assignment
            ' dereferences it.
            If Me.m_bdtr IsNot value OrElse Not Equals(Me.m_bdtr, value) Then
                Me.m_bdtr = value
                ' The style adopts the assigned object, so an instance assigned to two styles ends
                ' up pointing at the last one.
                Me.m_bdtr.Stile = Me
				Me.SegnalaStileCambiato()
			End If
		End Set
	End Property

    ''' <summary>
    ''' Stabilisce se utilizzare lo stile riempimento per il bordo.
    ''' </summary>
    <Description("Stabilisce se utilizzare lo stile riempimento per il bordo."), Category("MideVan - Sfondo"), DefaultValue(False)> _
    Public Property UsaRiempimentoBordo() As Boolean
        Get
            Return Me.m_buda
        End Get
        Set(ByVal value As Boolean)
            ' Same change-only notification as DisegnaBordo.
            If Me.m_buda <> value Then
                Me.m_buda = value
                Me.SegnalaStileCambiato()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stile riempimento per il bordo.
    ''' </summary>
    <Description("Stile riempimento per il bordo."), Category("MideVan - Sfondo")> _
    Public Property RiempimentoBordo() As CadDatiTinta
        Get
            Return Me.m_bdar
        End Get
        Set(ByVal value As CadDatiTinta)
            ' Same replace-and-adopt rule as Bordo, applied to the border tint data.
            If Me.m_bdar IsNot value OrElse Not Equals(Me.m_bdar, value) Then
                Me.m_bdar = value
                Me.m_bdar.Stile = Me
				Me.SegnalaStileCambiato()
			End If
		End Set
	End Property

    ''' <summary>
    ''' Stile tratto per il contorno.
    ''' </summary>
    <Description("Stile tratto per il contorno."), Category("MideVan - Riempimento")> _
    Public Property Contorno() As CadDatiTratto
        Get
            Return Me.m_cdtr
        End Get
        Set(ByVal value As CadDatiTratto)
            ' Same replace-and-adopt rule as Bordo, applied to the outline line style.
            If Me.m_cdtr IsNot value OrElse Not Equals(Me.m_cdtr, value) Then
                Me.m_cdtr = value
                Me.m_cdtr.Stile = Me
				Me.SegnalaStileCambiato()
			End If
		End Set
	End Property

    ''' <summary>
    ''' Stabilisce se utilizzare lo stile riempimento per il contorno.
    ''' </summary>
    <Description("Stabilisce se utilizzare lo stile riempimento per il contorno."), Category("MideVan - Riempimento"), DefaultValue(False)> _
    Public Property UsaRiempimentoContorno() As Boolean
        Get
            Return Me.m_cuda
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change notifies.
            If Me.m_cuda <> value Then
                Me.m_cuda = value
                Me.SegnalaStileCambiato()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stile riempimento per il contorno.
    ''' </summary>
    <Description("Stile riempimento per il contorno."), Category("MideVan - Riempimento")> _
    Public Property RiempimentoContorno() As CadDatiTinta
        Get
            Return Me.m_cdar
        End Get
        Set(ByVal value As CadDatiTinta)
            ' Same replace-and-adopt rule as Bordo, applied to the outline tint data.
            If Me.m_cdar IsNot value OrElse Not Equals(Me.m_cdar, value) Then
                Me.m_cdar = value
                Me.m_cdar.Stile = Me
				Me.SegnalaStileCambiato()
			End If
		End Set
	End Property

    ''' <summary>
    ''' Stabilisce se utilizzare lo stile riempimento.
    ''' </summary>
    <Description("Stabilisce se utilizzare lo stile riempimento."), Category("MideVan - Riempimento"), DefaultValue(False)> _
    Public Property UsaRiempimento() As Boolean
        Get
            Return Me.m_ruda
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change notifies.
            If Me.m_ruda <> value Then
                Me.m_ruda = value
                Me.SegnalaStileCambiato()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stile riempimento.
    ''' </summary>
    <Description("Stile riempimento."), Category("MideVan - Riempimento")> _
    Public Property Riempimento() As CadDatiScala
        Get
            Return Me.m_rdar
        End Get
        Set(ByVal value As CadDatiScala)
            ' Same replace-and-adopt rule as Bordo, here for the scale fill data; it must not be
            ' Nothing either.
            If Me.m_rdar IsNot value OrElse Not Equals(Me.m_rdar, value) Then
                Me.m_rdar = value
                Me.m_rdar.Stile = Me
                Me.SegnalaStileCambiato()
            End If
        End Set
    End Property

End Class 'CadStileMaglia
End Namespace
