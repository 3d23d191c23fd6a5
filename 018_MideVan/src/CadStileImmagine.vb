Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace MideVan
''' <summary>
''' Stile immagine.
''' </summary>
<Serializable()> _
Public NotInheritable Class CadStileImmagine
	Inherits CadStile

	''' <summary>
	''' Holds the border flag and the border's stroke and fill data. This style owns both data
	''' objects, and each must point back to it through Stile.
	''' </summary>
	Private m_db As Boolean
	Private m_bdtr As CadDatiTratto
	Private m_buda As Boolean
	Private m_bdar As CadDatiTinta

	Public Sub New()
		' The field defaults set in the next constructor must match the DefaultValue attributes on
		' the properties, or the property panel shows untouched values as changed.
		Me.New(String.Empty, -1, True, True)
	End Sub 'New

    Friend Sub New(ByVal nome As String, ByVal ind As Integer, ByVal vis As Boolean, ByVal pro As Boolean)
        MyBase.New(nome, ind, vis, pro)
		Me.m_db = True
		Me.m_bdtr = New CadDatiTratto(Me, 0.2F)
		Me.m_buda = False
		Me.m_bdar = New CadDatiTinta(Me)
    End Sub 'New

	'''' <summary>
	'''' Costruttore per la serializzazione.
	'''' </summary>
	'''' <param name="info"></param>
	'''' <param name="context"></param>
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
		' These keys must match the ones written in AddObjectData exactly. A missing key makes
		' GetBoolean or GetValue throw, so renaming one stops saved styles from loading.
		Me.m_db = info.GetBoolean("DisegnaBordo")
		Me.m_bdtr = DirectCast(info.GetValue("BorDatiStileLinea", GetType(CadDatiTratto)), CadDatiTratto)
		Me.m_buda = info.GetBoolean("BorUsaDatiStileArea")
		Me.m_bdar = DirectCast(info.GetValue("BorDatiStileArea", GetType(CadDatiTinta)), CadDatiTinta)
	End Sub 'New 

	Protected Overrides Sub AddObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		info.AddValue("DisegnaBordo", Me.m_db)
		info.AddValue("BorDatiStileLinea", Me.m_bdtr, GetType(CadDatiTratto))
		info.AddValue("BorUsaDatiStileArea", Me.m_buda)
		info.AddValue("BorDatiStileArea", Me.m_bdar, GetType(CadDatiTinta))
	End Sub

''' <summary>
''' Restituisce la tipologia del tipo di stile. Dovuto alla DerivedSerializationBrowsable=false.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
Friend Overrides ReadOnly Property StileTipo() As CadStile.TipologiaStile
	Get
		Return CadStile.TipologiaStile.Immagine
	End Get
End Property

	Friend Overrides Function Clone() As CadStile
		' MemberwiseClone copies the flags but leaves both data objects shared with the original.
		' Each one is cloned and handed to the copy, so edits to the copy do not reach the source
		' style.
		Dim cln As CadStileImmagine = DirectCast(Me.MemberwiseClone(), CadStileImmagine)
		cln.m_bdtr = Me.m_bdtr.Clone()	   ' This.m_bdtr.Clone() non può funzionare perchè MemberwiseClone crea 
		cln.m_bdtr.Stile = cln			   ' un nuovo oggetto che per sua natura non ha nessun riferimento e quindi
		cln.m_bdar = Me.m_bdar.Clone()	   ' non ha un riferimento valido.
		cln.m_bdar.Stile = cln
		Return cln
	End Function

	Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
		' Base fields are compared first. The shared Object.Equals call on the data objects
		' returns False rather than throwing when only one side is Nothing.
		If Not MyBase.Equals(obj) Then Return False

		If obj Is Nothing OrElse (Not TypeOf (obj) Is CadStileImmagine) Then Return False
		Dim stl As CadStileImmagine = DirectCast(obj, CadStileImmagine)

		If Me.m_db <> stl.m_db Then Return False
		If Not Equals(Me.m_bdtr, stl.m_bdtr) Then Return False
		If Me.m_buda <> stl.m_buda Then Return False
		If Not Equals(Me.m_bdar, stl.m_bdar) Then Return False

		Return True
	End Function

	''' <summary>
	''' Stabilisce se disegnare il bordo.
	''' </summary>
	<Description("Stabilisce se disegnare il bordo."), Category("MideVan - Bordo"), DefaultValue(True)> _
	Public Property DisegnaBordo() As Boolean
		Get
			Return Me.m_db
		End Get
		Set(ByVal value As Boolean)
			' The change is raised only when the value actually differs, so assigning the current
			' value sends no notification.
			If Me.m_db <> value Then
				Me.m_db = value
				Me.SegnalaStileCambiato()
			End If
		End Set
	End Property

	''' <summary>
	''' Stile tratto per il bordo.
	''' </summary>
	<Description("Stile tratto per il bordo."), Category("MideVan - Bordo")> _
	Public Property Bordo() As CadDatiTratto
		Get
			Return Me.m_bdtr
		End Get
		Set(ByVal value As CadDatiTratto)
			' Assigning the current instance does nothing, but any other instance is adopted and
			' announced even if its content is equal. Value must not be Nothing, because its Stile
			' is set to this style.
			If Me.m_bdtr IsNot value OrElse Not Equals(Me.m_bdtr, value) Then
				Me.m_bdtr = value
				Me.m_bdtr.Stile = Me
				Me.SegnalaStileCambiato()
			End If
		End Set
	End Property

	''' <summary>
	''' Stabilisce se utilizzare lo stile riempimento per il bordo.
	''' </summary>
	<Description("Stabilisce se utilizzare lo stile riempimento per il bordo."), Category("MideVan - Bordo"), DefaultValue(False)> _
	Public Property UsaRiempimentoBordo() As Boolean
		Get
			Return Me.m_buda
		End Get
		Set(ByVal value As Boolean)
			If Me.m_buda <> value Then
				Me.m_buda = value
				Me.SegnalaStileCambiato()
			End If
		End Set
	End Property

	''' <summary>
	''' Stile riempimento per il bordo.
	''' </summary>
	<Description("Stile riempimento per il bordo."), Category("MideVan - Bordo")> _
	Public Property RiempimentoBordo() As CadDatiTinta
		Get
			Return Me.m_bdar
		End Get
		Set(ByVal value As CadDatiTinta)
			If Me.m_bdar IsNot value OrElse Not Equals(Me.m_bdar, value) Then
				Me.m_bdar = value
				Me.m_bdar.Stile = Me
				Me.SegnalaStileCambiato()
			End If
		End Set
	End Property

End Class 'CadStileImmagine
End Namespace
