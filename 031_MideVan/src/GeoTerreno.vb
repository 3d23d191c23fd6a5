' Holds the geotechnical properties of one soil or rock layer, pairing each stored value with a
' Boolean flag that records whether the value has been given. Every value setter raises its flag,
' and the matching ...Def property lets callers read or clear the flag on its own. Cohesion,
' friction angle, undrained strength and uniaxial compression are kept as arrays with resizable
' counts and mean, minimum and maximum helpers. The constructor starts from ImpostaPredefinito,
' CopiaDatiDaCtl and CopiaDatiInCtl move a subset of the values to and from a CtlStrato, and
' Controlla checks only flagged values through an error listener. Clone and Equals cover every
' field, and the XML methods write version 1.3 as attributes plus child elements while reading
' versions 1.0 to 1.3.
Imports System.Xml

<Serializable> Partial Public NotInheritable Class GeoTerreno
	Implements ICloneable
	Implements IErrAutoDiagnosi
	Implements IXmlConvertibile

    '  Caratteristiche geotecniche

    Private m_nome As String
	''' <summary>
	''' Each _def flag pairs with the field declared just above it; Controlla and CopiaDatiInCtl use
	''' a value only when its flag is True, so a field whose flag is False counts as not given even
	''' though it still holds a number.
	''' </summary>
	Private m_nome_def As Boolean
	Private m_desc As String
	Private m_desc_def As Boolean
	Private m_tip As Geo.TipoTerreno
	Private m_tip_def As Boolean
	Private m_cla As GeoClasseTerreno
	Private m_cla_def As Boolean
	Private m_clr As GeoClasseRoccia
	Private m_clr_def As Boolean

	''' <summary>
	''' The four per-sample quantities are arrays declared with one zero element. Their _def flags
	''' are kept apart from their lengths, and CoeDef and its siblings combine the two.
	''' </summary>
	Private m_c() As Double = New Double(0) {}
	Private m_c_def As Boolean
	Private m_fi() As Double = New Double(0) {}
	Private m_fi_def As Boolean
	Private m_su() As Double = New Double(0) {}
	Private m_su_def As Boolean
	Private m_qum() As Double = New Double(0) {}
	Private m_qum_def As Boolean
	Private m_gd As Double
	Private m_gd_def As Boolean
	Private m_gt As Double
	Private m_gt_def As Boolean
	Private m_ocr As Double
	Private m_ocr_def As Boolean
	Private m_e As Double
	Private m_e_def As Boolean
	Private m_emin As Double
	Private m_emin_def As Boolean
	Private m_emax As Double
	Private m_emax_def As Boolean
	Private m_dr As Double
	Private m_dr_def As Boolean
	Private m_d50 As Double
	Private m_d50_def As Boolean
	Private m_fc As Double
	Private m_fc_def As Boolean
	Private m_kid As Double
	Private m_kid_def As Boolean
	Private m_ws As Double
	Private m_ws_def As Boolean
	Private m_wp As Double
	Private m_wp_def As Boolean
	Private m_wl As Double
	Private m_wl_def As Boolean
	Private m_mode1 As Double
	Private m_mode1_def As Boolean
	Private m_modg1 As Double
	Private m_modg1_def As Boolean
	Private m_conu1 As Double
	Private m_conu1_def As Boolean
	Private m_modeu As Double
	Private m_modeu_def As Boolean
	Private m_modgu As Double
	Private m_modgu_def As Boolean
	Private m_rqd As Double
	Private m_rqd_def As Boolean
	Private m_ves As Double
	Private m_ves_def As Boolean
	Private m_liq As Boolean
	Private m_liq_def As Boolean
	Private m_mvmc As Geo.MCalMv
	Private m_mvmc_def As Boolean
	Private m_mv0mv As Double
	Private m_mv0mv_def As Boolean
	Private m_mv1rr As Double
	Private m_mv1rr_def As Boolean
	Private m_mv1cr As Double
	Private m_mv1cr_def As Boolean
	Private m_mv2cr As Double
	Private m_mv2cr_def As Boolean
	Private m_mv2cc As Double
	Private m_mv2cc_def As Boolean
	Private m_k0mc As Geo.MCalK0
	Private m_k0mc_def As Boolean
	Private m_k00k0 As Double
	Private m_k00k0_def As Boolean
	Private m_k01a As Double
	Private m_k01a_def As Boolean
	Private m_k02a As Double
	Private m_k02a_def As Boolean

#Region "OGGETTO"
	''' <summary>
	''' Resets every field through ImpostaPredefinito, the same reset CopiaDatiDaCtl performs before
	''' copying.
	''' </summary>
	Public Sub New()
		ImpostaPredefinito()
	End Sub

	Public Property Nome() As String
		Get
			Return m_nome
		End Get
		Set(ByVal value As String)
			m_nome = value
			' Any assignment marks the name as given, including an empty string, which Controlla
			' then reports as a warning.
			m_nome_def = True
		End Set
	End Property

	''' <summary>
	''' Writing False hides the name from CopiaDatiInCtl and Controlla without clearing m_nome;
	''' writing True marks whatever is stored as given.
	''' </summary>
	Public Property NomeDef() As Boolean
		Get
			Return m_nome_def
		End Get
		Set(ByVal value As Boolean)
			m_nome_def = value
		End Set
	End Property

	Public Property Descrizione() As String
		Get
			Return m_desc
		End Get
		Set(ByVal value As String)
			m_desc = value
			m_desc_def = True
		End Set
	End Property

	Public Property DescrizioneDef() As Boolean
		Get
			Return m_desc_def
		End Get
		Set(ByVal value As Boolean)
			m_desc_def = value
		End Set
	End Property

	''' <summary>
	''' In CopiaDatiDaCtl the type decides which of ClasseRoccia or ClasseTerreno is taken from the
	''' control; both class fields are still kept, compared and serialized whatever the type is.
	''' </summary>
	Public Property Tipo() As Geo.TipoTerreno
		Get
			Return m_tip
		End Get
		Set(ByVal value As Geo.TipoTerreno)
			m_tip = value
			m_tip_def = True
		End Set
	End Property

	Public Property TipoDef() As Boolean
		Get
			Return m_tip_def
		End Get
		Set(ByVal value As Boolean)
			m_tip_def = value
		End Set
	End Property

	Public Property ClasseTerreno() As GeoClasseTerreno
		Get
			Return m_cla
		End Get
		Set(ByVal value As GeoClasseTerreno)
			m_cla = value
			m_cla_def = True
		End Set
	End Property

	Public Property ClasseTerrenoDef() As Boolean
		Get
			Return m_cla_def
		End Get
		Set(ByVal value As Boolean)
			m_cla_def = value
		End Set
	End Property

	Public Property ClasseRoccia() As GeoClasseRoccia
		Get
			Return m_clr
		End Get
		Set(ByVal value As GeoClasseRoccia)
			m_clr = value
			m_clr_def = True
		End Set
	End Property

	Public Property ClasseRocciaDef() As Boolean
		Get
			Return m_clr_def
		End Get
		Set(ByVal value As Boolean)
			m_clr_def = value
		End Set
	End Property

	''' <summary>
	''' Default indexed property over the cohesion array, so instance(i) reads or writes m_c(i). An
	''' index outside 0 to CoeNumero - 1 raises IndexOutOfRangeException, and a write marks the
	''' whole array as given, not only element i.
	''' </summary>
	Default Public Property Coe(ByVal i As Integer) As Double
		Get
			Return m_c(i)
		End Get
		Set(ByVal value As Double)
			m_c(i) = value
			m_c_def = True
		End Set
	End Property

	Public Property CoeDef() As Boolean
		Get
			' Returns False for an empty array even when the flag is True, so callers that test
			' CoeDef never read element 0 of a zero-length array.
			If m_c_def = False OrElse m_c.Length <= 0 Then Return (False)
			Return (True)
		End Get
		Set(ByVal value As Boolean)
			m_c_def = value
		End Set
	End Property

	''' <summary>
	''' Resizing replaces m_c with the array Sda returns and leaves the flag untouched, so shrinking
	''' to zero makes CoeDef False while growing again makes it True once more if the flag was never
	''' cleared.
	''' </summary>
	Public Property CoeNumero() As Integer
		Get
			Return m_c.Length
		End Get
		Set(ByVal value As Integer)
			If m_c.Length < value Then
				' Growing from 1 to 3 asks Sda.ArrayAggiungiCodaN to add 3 - 1 = 2 elements at the
				' tail.
				m_c = Sda.ArrayAggiungiCodaN(m_c, value - m_c.Length)
			ElseIf m_c.Length > value Then
				' Shrinking from 4 to 1 passes the surplus count 4 - 1 = 3 together with the new
				' length 1.
				m_c = Sda.ArrayEliminaN(m_c, m_c.Length - value, value)
			End If
		End Set
	End Property

	''' <summary>
	''' Friction-angle samples, indexed and flagged like Coe; Controlla expects each in 0 to 90 and,
	''' when both flags are set, the same count as the cohesion array.
	''' </summary>
	Public Property Fi(ByVal i As Integer) As Double
		Get
			Return m_fi(i)
		End Get
		Set(ByVal value As Double)
			m_fi(i) = value
			m_fi_def = True
		End Set
	End Property

	Public Property FiDef() As Boolean
		Get
			' Same empty-array rule as CoeDef.
			If m_fi_def = False OrElse m_fi.Length <= 0 Then Return (False)
			Return (True)
		End Get
		Set(ByVal value As Boolean)
			m_fi_def = value
		End Set
	End Property

	Public Property FiNumero() As Integer
		Get
			Return m_fi.Length
		End Get
		Set(ByVal value As Integer)
			' Resized the same way as CoeNumero; changing the count here does not change the
			' cohesion count, so the two can drift apart until Controlla reports it.
			If m_fi.Length < value Then
				m_fi = Sda.ArrayAggiungiCodaN(m_fi, value - m_fi.Length)
			ElseIf m_fi.Length > value Then
				m_fi = Sda.ArrayEliminaN(m_fi, m_fi.Length - value, value)
			End If
		End Set
	End Property

	''' <summary>
	''' Undrained strength samples backed by m_su; unlike Coe and Fi, Controlla does not compare its
	''' count with any other array.
	''' </summary>
	Public Property Su(ByVal i As Integer) As Double
		Get
			Return m_su(i)
		End Get
		Set(ByVal value As Double)
			m_su(i) = value
			m_su_def = True
		End Set
	End Property

	Public Property SuDef() As Boolean
		Get
			If m_su_def = False OrElse m_su.Length <= 0 Then Return (False)
			Return (True)
		End Get
		Set(ByVal value As Boolean)
			m_su_def = value
		End Set
	End Property

	Public Property SuNumero() As Integer
		Get
			Return m_su.Length
		End Get
		Set(ByVal value As Integer)
			If m_su.Length < value Then
				m_su = Sda.ArrayAggiungiCodaN(m_su, value - m_su.Length)
			ElseIf m_su.Length > value Then
				m_su = Sda.ArrayEliminaN(m_su, m_su.Length - value, value)
			End If
		End Set
	End Property

	''' <summary>
	''' Backed by m_qum, the same field that the XML attribute qum and the QuMedio, QuMinimo and
	''' QuMassimo functions use.
	''' </summary>
	Public Property Qu(ByVal i As Integer) As Double
		Get
			Return m_qum(i)
		End Get
		Set(ByVal value As Double)
			m_qum(i) = value
			m_qum_def = True
		End Set
	End Property

	Public Property QuDef() As Boolean
		Get
			If m_qum_def = False OrElse m_qum.Length <= 0 Then Return (False)
			Return (True)
		End Get
		Set(ByVal value As Boolean)
			m_qum_def = value
		End Set
	End Property

	Public Property QuNumero() As Integer
		Get
			Return m_qum.Length
		End Get
		Set(ByVal value As Integer)
			If m_qum.Length < value Then
				m_qum = Sda.ArrayAggiungiCodaN(m_qum, value - m_qum.Length)
			ElseIf m_qum.Length > value Then
				m_qum = Sda.ArrayEliminaN(m_qum, m_qum.Length - value, value)
			End If
		End Set
	End Property

	''' <summary>
	''' Controlla rejects values below 1 here, not below 0 as for most other scalars.
	''' </summary>
	Public Property OCR() As Double
		Get
			Return m_ocr
		End Get
		Set(ByVal value As Double)
			m_ocr = value
			m_ocr_def = True
		End Set
	End Property

	Public Property OCRDef() As Boolean
		Get
			Return m_ocr_def
		End Get
		Set(ByVal value As Boolean)
			m_ocr_def = value
		End Set
	End Property

	''' <summary>
	''' e, eMin and eMax feed DrDaIndici, which reads the raw fields whatever their flags say.
	''' </summary>
	Public Property e() As Double
		Get
			Return m_e
		End Get
		Set(ByVal value As Double)
			m_e = value
			m_e_def = True
		End Set
	End Property

	Public Property eDef() As Boolean
		Get
			Return m_e_def
		End Get
		Set(ByVal value As Boolean)
			m_e_def = value
		End Set
	End Property

	Public Property eMin() As Double
		Get
			Return m_emin
		End Get
		Set(ByVal value As Double)
			m_emin = value
			m_emin_def = True
		End Set
	End Property

	Public Property eMinDef() As Boolean
		Get
			Return m_emin_def
		End Get
		Set(ByVal value As Boolean)
			m_emin_def = value
		End Set
	End Property

	Public Property eMax() As Double
		Get
			Return m_emax
		End Get
		Set(ByVal value As Double)
			m_emax = value
			m_emax_def = True
		End Set
	End Property

	Public Property eMaxDef() As Boolean
		Get
			Return m_emax_def
		End Get
		Set(ByVal value As Boolean)
			m_emax_def = value
		End Set
	End Property

	''' <summary>
	''' The stored relative density is checked in 0 to 100; DrDaIndici computes a value from the
	''' void ratios without writing it here.
	''' </summary>
	Public Property Dr() As Double
		Get
			Return m_dr
		End Get
		Set(ByVal value As Double)
			m_dr = value
			m_dr_def = True
		End Set
	End Property

	Public Property DrDef() As Boolean
		Get
			Return m_dr_def
		End Get
		Set(ByVal value As Boolean)
			m_dr_def = value
		End Set
	End Property

	Public Property D50() As Double
		Get
			Return m_d50
		End Get
		Set(ByVal value As Double)
			m_d50 = value
			m_d50_def = True
		End Set
	End Property

	Public Property D50Def() As Boolean
		Get
			Return m_d50_def
		End Get
		Set(ByVal value As Boolean)
			m_d50_def = value
		End Set
	End Property

	''' <summary>
	''' Checked in the inclusive range 0 to 100; an XML file without fc loads 5 with the flag False.
	''' </summary>
	Public Property FC() As Double
		Get
			Return m_fc
		End Get
		Set(ByVal value As Double)
			m_fc = value
			m_fc_def = True
		End Set
	End Property

	Public Property FCDef() As Boolean
		Get
			Return m_fc_def
		End Get
		Set(ByVal value As Boolean)
			m_fc_def = value
		End Set
	End Property

	Public Property Kid() As Double
		Get
			Return m_kid
		End Get
		Set(ByVal value As Double)
			m_kid = value
			m_kid_def = True
		End Set
	End Property

	Public Property KidDef() As Boolean
		Get
			Return m_kid_def
		End Get
		Set(ByVal value As Boolean)
			m_kid_def = value
		End Set
	End Property

	''' <summary>
	''' Only checked for sign and serialized; PiDaLimiti and the CtlStrato copies use Wl and Wp but
	''' never this value.
	''' </summary>
	Public Property Ws() As Double
		Get
			Return m_ws
		End Get
		Set(ByVal value As Double)
			m_ws = value
			m_ws_def = True
		End Set
	End Property

	Public Property WsDef() As Boolean
		Get
			Return m_ws_def
		End Get
		Set(ByVal value As Boolean)
			m_ws_def = value
		End Set
	End Property

	Public Property Wp() As Double
		Get
			Return m_wp
		End Get
		Set(ByVal value As Double)
			m_wp = value
			m_wp_def = True
		End Set
	End Property

	Public Property WpDef() As Boolean
		Get
			Return m_wp_def
		End Get
		Set(ByVal value As Boolean)
			m_wp_def = value
		End Set
	End Property

	Public Property Wl() As Double
		Get
			Return m_wl
		End Get
		Set(ByVal value As Double)
			m_wl = value
			m_wl_def = True
		End Set
	End Property

	Public Property WlDef() As Boolean
		Get
			Return m_wl_def
		End Get
		Set(ByVal value As Boolean)
			m_wl_def = value
		End Set
	End Property

	''' <summary>
	''' Gd and Gt only have to be non-negative in Controlla; nothing compares them with each other.
	''' </summary>
	Public Property Gd() As Double
		Get
			Return m_gd
		End Get
		Set(ByVal value As Double)
			m_gd = value
			m_gd_def = True
		End Set
	End Property

	Public Property GdDef() As Boolean
		Get
			Return m_gd_def
		End Get
		Set(ByVal value As Boolean)
			m_gd_def = value
		End Set
	End Property

	Public Property Gt() As Double
		Get
			Return m_gt
		End Get
		Set(ByVal value As Double)
			m_gt = value
			m_gt_def = True
		End Set
	End Property

	Public Property GtDef() As Boolean
		Get
			Return m_gt_def
		End Get
		Set(ByVal value As Boolean)
			m_gt_def = value
		End Set
	End Property

	''' <summary>
	''' ModE1, ModG1, ModEu and ModGu must be non-negative in Controlla, while CoefNu1 has no check
	''' at all.
	''' </summary>
	Public Property ModE1() As Double
		Get
			Return m_mode1
		End Get
		Set(ByVal value As Double)
			m_mode1 = value
			m_mode1_def = True
		End Set
	End Property

	Public Property ModE1Def() As Boolean
		Get
			Return m_mode1_def
		End Get
		Set(ByVal value As Boolean)
			m_mode1_def = value
		End Set
	End Property

	Public Property ModG1() As Double
		Get
			Return m_modg1
		End Get
		Set(ByVal value As Double)
			m_modg1 = value
			m_modg1_def = True
		End Set
	End Property

	Public Property ModG1Def() As Boolean
		Get
			Return m_modg1_def
		End Get
		Set(ByVal value As Boolean)
			m_modg1_def = value
		End Set
	End Property

	Public Property CoefNu1() As Double
		Get
			Return m_conu1
		End Get
		Set(ByVal value As Double)
			m_conu1 = value
			m_conu1_def = True
		End Set
	End Property

	Public Property CoefNu1Def() As Boolean
		Get
			Return m_conu1_def
		End Get
		Set(ByVal value As Boolean)
			m_conu1_def = value
		End Set
	End Property

	Public Property ModEu() As Double
		Get
			Return m_modeu
		End Get
		Set(ByVal value As Double)
			m_modeu = value
			m_modeu_def = True
		End Set
	End Property

	Public Property ModEuDef() As Boolean
		Get
			Return m_modeu_def
		End Get
		Set(ByVal value As Boolean)
			m_modeu_def = value
		End Set
	End Property

	Public Property ModGu() As Double
		Get
			Return m_modgu
		End Get
		Set(ByVal value As Double)
			m_modgu = value
			m_modgu_def = True
		End Set
	End Property

	Public Property ModGuDef() As Boolean
		Get
			Return m_modgu_def
		End Get
		Set(ByVal value As Boolean)
			m_modgu_def = value
		End Set
	End Property

	''' <summary>
	''' Checked in 0 to 1, a fraction rather than the 0 to 100 range used for Dr and FC.
	''' </summary>
	Public Property RQD() As Double
		Get
			Return m_rqd
		End Get
		Set(ByVal value As Double)
			m_rqd = value
			m_rqd_def = True
		End Set
	End Property

	Public Property RQDDef() As Boolean
		Get
			Return m_rqd_def
		End Get
		Set(ByVal value As Boolean)
			m_rqd_def = value
		End Set
	End Property

	''' <summary>
	''' An XML file without ves loads 100 here with the flag False.
	''' </summary>
	Public Property Vs() As Double
		Get
			Return m_ves
		End Get
		Set(ByVal value As Double)
			m_ves = value
			m_ves_def = True
		End Set
	End Property

	Public Property VsDef() As Boolean
		Get
			Return m_ves_def
		End Get
		Set(ByVal value As Boolean)
			m_ves_def = value
		End Set
	End Property

	''' <summary>
	''' Not validated and not exchanged with CtlStrato; it moves only through this property, XML,
	''' Clone and Equals.
	''' </summary>
	Public Property Liquef() As Boolean
		Get
			Return m_liq
		End Get
		Set(ByVal value As Boolean)
			m_liq = value
			m_liq_def = True
		End Set
	End Property

	Public Property LiquefDef() As Boolean
		Get
			Return m_liq_def
		End Get
		Set(ByVal value As Boolean)
			m_liq_def = value
		End Set
	End Property

	''' <summary>
	''' The method enum is written to XML as its integer value. Controlla checks only the numeric
	''' Mv0Mv, Mv1Rr, Mv1Cr, Mv2Cr and Mv2Cc values, each for sign, and none of these is exchanged
	''' with CtlStrato.
	''' </summary>
	Public Property MvMc() As Geo.MCalMv
		Get
			Return m_mvmc
		End Get
		Set(ByVal value As Geo.MCalMv)
			m_mvmc = value
			m_mvmc_def = True
		End Set
	End Property

	Public Property MvMcDef() As Boolean
		Get
			Return m_mvmc_def
		End Get
		Set(ByVal value As Boolean)
			m_mvmc_def = value
		End Set
	End Property

	Public Property Mv0Mv() As Double
		Get
			Return m_mv0mv
		End Get
		Set(ByVal value As Double)
			m_mv0mv = value
			m_mv0mv_def = True
		End Set
	End Property

	Public Property Mv0MvDef() As Boolean
		Get
			Return m_mv0mv_def
		End Get
		Set(ByVal value As Boolean)
			m_mv0mv_def = value
		End Set
	End Property

	Public Property Mv1Rr() As Double
		Get
			Return m_mv1rr
		End Get
		Set(ByVal value As Double)
			m_mv1rr = value
			m_mv1rr_def = True
		End Set
	End Property

	Public Property Mv1RrDef() As Boolean
		Get
			Return m_mv1rr_def
		End Get
		Set(ByVal value As Boolean)
			m_mv1rr_def = value
		End Set
	End Property

	Public Property Mv1Cr() As Double
		Get
			Return m_mv1cr
		End Get
		Set(ByVal value As Double)
			m_mv1cr = value
			m_mv1cr_def = True
		End Set
	End Property

	Public Property Mv1CrDef() As Boolean
		Get
			Return m_mv1cr_def
		End Get
		Set(ByVal value As Boolean)
			m_mv1cr_def = value
		End Set
	End Property

	Public Property Mv2Cr() As Double
		Get
			Return m_mv2cr
		End Get
		Set(ByVal value As Double)
			m_mv2cr = value
			m_mv2cr_def = True
		End Set
	End Property

	Public Property Mv2CrDef() As Boolean
		Get
			Return m_mv2cr_def
		End Get
		Set(ByVal value As Boolean)
			m_mv2cr_def = value
		End Set
	End Property

	Public Property Mv2Cc() As Double
		Get
			Return m_mv2cc
		End Get
		Set(ByVal value As Double)
			m_mv2cc = value
			m_mv2cc_def = True
		End Set
	End Property

	Public Property Mv2CcDef() As Boolean
		Get
			Return m_mv2cc_def
		End Get
		Set(ByVal value As Boolean)
			m_mv2cc_def = value
		End Set
	End Property

	''' <summary>
	''' K00K0, K01Alfa and K02Alfa must be non-negative in Controlla whatever method is selected
	''' here.
	''' </summary>
	Public Property K0Mc() As Geo.MCalK0
		Get
			Return m_k0mc
		End Get
		Set(ByVal value As Geo.MCalK0)
			m_k0mc = value
			m_k0mc_def = True
		End Set
	End Property

	Public Property K0McDef() As Boolean
		Get
			Return m_k0mc_def
		End Get
		Set(ByVal value As Boolean)
			m_k0mc_def = value
		End Set
	End Property

	Public Property K00K0() As Double
		Get
			Return m_k00k0
		End Get
		Set(ByVal value As Double)
			m_k00k0 = value
			m_k00k0_def = True
		End Set
	End Property

	Public Property K00K0Def() As Boolean
		Get
			Return m_k00k0_def
		End Get
		Set(ByVal value As Boolean)
			m_k00k0_def = value
		End Set
	End Property

	Public Property K01Alfa() As Double
		Get
			Return m_k01a
		End Get
		Set(ByVal value As Double)
			m_k01a = value
			m_k01a_def = True
		End Set
	End Property

	Public Property K01AlfaDef() As Boolean
		Get
			Return m_k01a_def
		End Get
		Set(ByVal value As Boolean)
			m_k01a_def = value
		End Set
	End Property

	Public Property K02Alfa() As Double
		Get
			Return m_k02a
		End Get
		Set(ByVal value As Double)
			m_k02a = value
			m_k02a_def = True
		End Set
	End Property

	Public Property K02AlfaDef() As Boolean
		Get
			Return m_k02a_def
		End Get
		Set(ByVal value As Boolean)
			m_k02a_def = value
		End Set
	End Property

	''' <summary>
	''' Arithmetic mean of all cohesion samples, ignoring CoeDef. An empty array gives 0, which
	''' cannot be told apart from a real mean of 0; for {10, 20, 30} the sum is 60 and the mean 60 /
	''' 3 = 20.
	''' </summary>
	Public Function CoeMedio() As Double
		If m_c.Length <= 0 Then Return 0#
		' A single sample is returned as is, skipping the division.
		If m_c.Length = 1 Then Return m_c(0)
		Dim tot As Double = m_c(0)
		For i As Integer = 1 To m_c.Length - 1
			tot = tot + m_c(i)
		Next
		tot = tot / m_c.Length
		Return tot
	End Function

	''' <summary>
	''' Linear scan keeping the index of the smallest value. The strict comparison keeps the first
	''' of equal values, so for {15, 8, 8} imin moves to 1 and stays there, giving 8. Any comparison
	''' with NaN is False, so a NaN at index 0 is returned while a later NaN is never chosen.
	''' </summary>
	Public Function CoeMinimo() As Double
		If m_c.Length <= 0 Then Return 0#
		Dim imin As Integer = 0
		For i As Integer = 1 To m_c.Length - 1
			If m_c(imin) > m_c(i) Then imin = i
		Next
		Return m_c(imin)
	End Function

	''' <summary>
	''' Mirror of CoeMinimo with a strict less-than, returning the first largest value and 0 for an
	''' empty array.
	''' </summary>
	Public Function CoeMassimo() As Double
		If m_c.Length <= 0 Then Return 0#
		Dim imax As Integer = 0
		For i As Integer = 1 To m_c.Length - 1
			If m_c(imax) < m_c(i) Then imax = i
		Next
		Return m_c(imax)
	End Function

	''' <summary>
	''' Same scheme as CoeMedio over the friction angles; for {30, 32} it returns 62 / 2 = 31.
	''' </summary>
	Public Function FiMedio() As Double
		If m_fi.Length <= 0 Then Return 0#
		If m_fi.Length = 1 Then Return m_fi(0)
		Dim tot As Double = m_fi(0)
		For i As Integer = 1 To m_fi.Length - 1
			tot = tot + m_fi(i)
		Next
		tot = tot / m_fi.Length
		Return tot
	End Function

	''' <summary>
	''' Smallest friction angle with the same tie and empty-array rules as CoeMinimo.
	''' </summary>
	Public Function FiMinimo() As Double
		If m_fi.Length <= 0 Then Return 0#
		Dim imin As Integer = 0
		For i As Integer = 1 To m_fi.Length - 1
			If m_fi(imin) > m_fi(i) Then imin = i
		Next
		Return m_fi(imin)
	End Function

	''' <summary>
	''' Largest friction angle; an empty array gives 0 rather than an error.
	''' </summary>
	Public Function FiMassimo() As Double
		If m_fi.Length <= 0 Then Return 0#
		Dim imax As Integer = 0
		For i As Integer = 1 To m_fi.Length - 1
			If m_fi(imax) < m_fi(i) Then imax = i
		Next
		Return m_fi(imax)
	End Function

	''' <summary>
	''' Mean undrained strength, ignoring SuDef; 0 for an empty array.
	''' </summary>
	Public Function SuMedio() As Double
		If m_su.Length <= 0 Then Return 0#
		If m_su.Length = 1 Then Return m_su(0)
		Dim tot As Double = m_su(0)
		For i As Integer = 1 To m_su.Length - 1
			tot = tot + m_su(i)
		Next
		tot = tot / m_su.Length
		Return tot
	End Function

	''' <summary>
	''' Smallest undrained strength, first occurrence on ties.
	''' </summary>
	Public Function SuMinimo() As Double
		If m_su.Length <= 0 Then Return 0#
		Dim imin As Integer = 0
		For i As Integer = 1 To m_su.Length - 1
			If m_su(imin) > m_su(i) Then imin = i
		Next
		Return m_su(imin)
	End Function

	''' <summary>
	''' Largest undrained strength, first occurrence on ties.
	''' </summary>
	Public Function SuMassimo() As Double
		If m_su.Length <= 0 Then Return 0#
		Dim imax As Integer = 0
		For i As Integer = 1 To m_su.Length - 1
			If m_su(imax) < m_su(i) Then imax = i
		Next
		Return m_su(imax)
	End Function

	''' <summary>
	''' Mean of the m_qum samples, ignoring QuDef; 0 for an empty array.
	''' </summary>
	Public Function QuMedio() As Double
		If m_qum.Length <= 0 Then Return 0#
		If m_qum.Length = 1 Then Return m_qum(0)
		Dim tot As Double = m_qum(0)
		For i As Integer = 1 To m_qum.Length - 1
			tot = tot + m_qum(i)
		Next
		tot = tot / m_qum.Length
		Return tot
	End Function

	''' <summary>
	''' Smallest m_qum sample, first occurrence on ties.
	''' </summary>
	Public Function QuMinimo() As Double
		If m_qum.Length <= 0 Then Return 0#
		Dim imin As Integer = 0
		For i As Integer = 1 To m_qum.Length - 1
			If m_qum(imin) > m_qum(i) Then imin = i
		Next
		Return m_qum(imin)
	End Function

	''' <summary>
	''' Largest m_qum sample, first occurrence on ties.
	''' </summary>
	Public Function QuMassimo() As Double
		If m_qum.Length <= 0 Then Return 0#
		Dim imax As Integer = 0
		For i As Integer = 1 To m_qum.Length - 1
			If m_qum(imax) < m_qum(i) Then imax = i
		Next
		Return m_qum(imax)
	End Function

	''' <summary>
	''' Delegates to Geo.DenRelIndici with the void ratio, maximum and minimum in that argument
	''' order, using the fields even when their flags are False. The result is returned, not stored
	''' in Dr.
	''' </summary>
	Public Function DrDaIndici() As Double
		Return (Geo.DenRelIndici(m_e, m_emax, m_emin))
	End Function

	''' <summary>
	''' Passes Wl first and Wp second to Geo.IndPlAtterberg, again ignoring the flags and leaving
	''' both fields unchanged.
	''' </summary>
	Public Function PiDaLimiti() As Double
		Return (Geo.IndPlAtterberg(m_wl, m_wp))
	End Function

	''' <summary>
	''' Rebuilds this object from a CtlStrato. The reset comes first, so anything the control does
	''' not mark as defined ends at its reset value, and each copied value raises its own flag
	''' through the property setter. Only one sample per array quantity is copied, into index 0,
	''' which needs each array to hold at least one element after the reset. e, eMin, eMax, Ws, Vs,
	''' Liquef and the Mv and K0 settings are not read from the control.
	''' </summary>
	Public Sub CopiaDatiDaCtl(ByVal st As CtlStrato)
		ImpostaPredefinito()
		' A Nothing or empty string from the control leaves the reset name and description in
		' place instead of marking them as given.
		If String.IsNullOrEmpty(st.Nome) = False Then Nome = st.Nome
		If String.IsNullOrEmpty(st.Descrizione) = False Then Descrizione = st.Descrizione
		If st.ClasseDef Then
			Tipo = st.Classe
			' The type is taken for any class, but only Roccia or Terreno brings along the
			' matching class object; for other types both class fields stay as the reset left
			' them.
			If st.Classe = Geo.TipoTerreno.Roccia Then
				ClasseRoccia = st.ClasseRoccia
			ElseIf st.Classe = Geo.TipoTerreno.Terreno Then
				ClasseTerreno = st.ClasseTerreno
			End If
		End If
		' Writing index 0 raises the flag for the whole array; any other elements are not touched.
		If st.CoeDef Then Coe(0) = st.Coe
		If st.FiDef Then Fi(0) = st.Fi
		If st.SuDef Then Su(0) = st.Su
		If st.QuDef Then Qu(0) = st.Qu
		If st.RQDDef Then RQD = st.RQD
		If st.DrDef Then Dr = st.Dr
		If st.D50Def Then D50 = st.D50
		If st.FCDef Then FC = st.FC
		If st.WlDef Then Wl = st.Wl
		If st.WpDef Then Wp = st.Wp
		If st.GdDef Then Gd = st.Gd
		If st.GtDef Then Gt = st.Gt
		If st.OCRDef Then OCR = st.OCR
		If st.ModE1Def Then ModE1 = st.ModE1
		If st.ModG1Def Then ModG1 = st.ModG1
		If st.CoefNu1Def Then CoefNu1 = st.CoefNu1
		If st.ModEuDef Then ModEu = st.ModEu
		If st.ModGuDef Then ModGu = st.ModGu
		If st.KidDef Then Kid = st.Kid
	End Sub

	''' <summary>
	''' Writes into the control after clearing its geotechnical data, so only values flagged here
	''' reach it. The same subset as CopiaDatiDaCtl is sent, and only element 0 of each sample array
	''' reaches the control, so a layer with three cohesion samples passes on just the first.
	''' </summary>
	Public Sub CopiaDatiInCtl(ByVal st As CtlStrato)
		st.ReimpostaDatiGeotecnici()
		If NomeDef Then st.Nome = Nome
		If DescrizioneDef Then st.Descrizione = Descrizione
		' Both class objects are written whenever the type is flagged, without looking at which
		' type is set, unlike the reverse copy.
		If TipoDef Then
			st.Classe = Tipo
			st.ClasseRoccia = ClasseRoccia
			st.ClasseTerreno = ClasseTerreno
		End If
		' CoeDef already implies a non-empty array, so the count test repeats that guard before
		' reading index 0.
		If CoeDef AndAlso CoeNumero > 0 Then st.Coe = Coe(0)
		If FiDef AndAlso FiNumero > 0 Then st.Fi = Fi(0)
		If SuDef AndAlso SuNumero > 0 Then st.Su = Su(0)
		If QuDef AndAlso QuNumero > 0 Then st.Qu = Qu(0)
		If RQDDef Then st.RQD = RQD
		If DrDef Then st.Dr = Dr
		If D50Def Then st.D50 = D50
		If FCDef Then st.FC = FC
		If WlDef Then st.Wl = Wl
		If WpDef Then st.Wp = Wp
		If GdDef Then st.Gd = Gd
		If GtDef Then st.Gt = Gt
		If OCRDef Then st.OCR = OCR
		If ModE1Def Then st.ModE1 = ModE1
		If ModG1Def Then st.ModG1 = ModG1
		If CoefNu1Def Then st.CoefNu1 = CoefNu1
		If ModEuDef Then st.ModEu = ModEu
		If ModGuDef Then st.ModGu = ModGu
		If KidDef Then st.Kid = Kid
	End Sub

#End Region

#Region "CONTROLLO"
	''' <summary>
	''' Runs the full check with a new ErrAscoltaEccezione built from Nothing and False, for
	''' IErrAutoDiagnosi callers that give no listener.
	''' </summary>
	Public Function Controlla() As Integer Implements IErrAutoDiagnosi.Controlla
		Dim aee As New ErrAscoltaEccezione(Nothing, False)
		Return Controlla(aee)
	End Function

	''' <summary>
	''' Reports each problem to aee and returns how many it added during this call, found by
	''' subtracting the count read at entry from the count at exit; errors already on a shared
	''' listener are not counted. Each check is skipped when the value's flag is False, so undefined
	''' values are never reported.
	''' </summary>
	Public Function Controlla(ByVal aee As IErrAscoltatoreEsteso) As Integer Implements IErrAutoDiagnosi.Controlla
		Dim nerr As Integer = aee.NumeroErrori
		' A flagged but empty name raises only an Avviso, while every range failure below is
		' raised at the Errore level.
		If m_nome_def AndAlso m_nome.Length <= 0 Then aee.Errore("Strato senza nome.", Err.LivelloErrore.Avviso)
		' Cohesion and friction angle must have the same number of samples when both are flagged;
		' 3 cohesions with 2 angles give one Errore here, apart from the per-value checks.
		If m_c_def AndAlso m_fi_def AndAlso m_c.Length <> m_fi.Length Then aee.Errore("Il numero di dati di coesione efficace e angolo di resistenza al taglio non è uguale", Err.LivelloErrore.Errore)
		If m_c_def Then
			For i As Integer = 0 To m_c.Length - 1
				' Each negative sample is reported on its own, so two negative cohesions add two
				' errors.
				If m_c(i) < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Coesione efficace non valida.", m_c(i), 0.0#, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
			Next
		End If
		If m_fi_def Then
			For i As Integer = 0 To m_fi.Length - 1
				' Both ends are inclusive: 0 and 90 pass, 90.5 fails.
				If m_fi(i) < 0.0# Or m_fi(i) > 90.0# Then aee.ErroreNumeroOltreLimiti("Angolo di resistenza al taglio non valido.", m_fi(i), 0.0#, 90.0#, UMisGrandezza.AngoloPiano, Err.LivelloErrore.Errore)
			Next
		End If
		If m_su_def Then
			For i As Integer = 0 To m_su.Length - 1
				If m_su(i) < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Resistenza al taglio non drenata non valida.", m_su(i), 0.0#, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
			Next
		End If
		If m_qum_def Then
			For i As Integer = 0 To m_qum.Length - 1
				If m_qum(i) < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Resistenza a compressione uniassiale non valida.", m_qum(i), 0.0#, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
			Next
		End If
		If m_gd_def AndAlso m_gd < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Peso di volume secco non valido.", m_gd, 0.0#, UMisGrandezza.PesoDiVolume, Err.LivelloErrore.Errore)
		If m_gt_def AndAlso m_gt < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Peso di volume saturo non valido.", m_gt, 0.0#, UMisGrandezza.PesoDiVolume, Err.LivelloErrore.Errore)
		' OCR uses 1 as its lower bound; a stored 0.8 is reported with the limit 1.
		If m_ocr_def AndAlso m_ocr < 1 Then aee.ErroreNumeroOltreLimiteInf("Grado di preconsolidazione non valido.", m_ocr, 1.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_e_def AndAlso m_e < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Indice dei vuoti non valido.", m_e, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_emin_def AndAlso m_emin < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Indice dei vuoti minimo non valido.", m_emin, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_emax_def AndAlso m_emax < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Indice dei vuoti massimo non valido.", m_emax, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_dr_def Then
			' Dr and FC share the inclusive range 0 to 100.
			If m_dr < 0.0# OrElse m_dr > 100.0# Then aee.ErroreNumeroOltreLimiti("Densità relativa non valida.", m_dr, 0.0#, 100.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		End If
		If m_d50_def AndAlso m_d50 < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Diametro al 50% di passante non valido.", m_d50, 0.0#, UMisGrandezza.Lunghezza, Err.LivelloErrore.Errore)
		If m_fc_def Then
			If m_fc < 0.0# OrElse m_fc > 100.0# Then aee.ErroreNumeroOltreLimiti("Frazione di fine non valida.", m_fc, 0.0#, 100.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		End If
		If m_kid_def AndAlso m_kid < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Coefficiente di conducibilità idraulica non valido.", m_kid, 0.0#, UMisGrandezza.Velocita, Err.LivelloErrore.Errore)
		If m_ws_def AndAlso m_ws < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Limite di ritiro o semisolido non valido.", m_ws, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_wp_def AndAlso m_wp < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Limite di plasticità o rotolamento non valido.", m_wp, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_wl_def AndAlso m_wl < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Limite di liquidità o fluidità non valido.", m_wl, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_mode1_def AndAlso m_mode1 < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Modulo elastico in condizioni drenate non valido.", m_mode1, 0.0#, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
		If m_modg1_def AndAlso m_modg1 < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Modulo di taglio in condizioni drenate non valido.", m_modg1, 0.0#, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
		If m_modeu_def AndAlso m_modeu < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Modulo elastico in condizioni non drenate non valido.", m_modeu, 0.0#, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
		If m_modgu_def AndAlso m_modgu < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Modulo di taglio in condizioni non drenate non valido.", m_modgu, 0.0#, UMisGrandezza.Pressione, Err.LivelloErrore.Errore)
		If m_rqd_def Then
			' RQD is expected as a fraction, so 75 fails here while 0.75 passes.
			If m_rqd < 0.0# OrElse m_rqd > 1.0# Then aee.ErroreNumeroOltreLimiti("Indice RQD non valido.", m_rqd, 0.0#, 1.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		End If
		' The test uses the stored value, but the number passed to the listener is first converted
		' from m/s to km/s with UMis.ConvertiVelocita, so a stored -200 is reported as -0.2.
		If m_ves_def AndAlso m_ves < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Velocità delle onde di talio non valido.", UMis.ConvertiVelocita(m_ves, UMis.UnitaVelocita.mDivS, UMis.UnitaVelocita.kmDivS), 0.0#, UMisGrandezza.Velocita, Err.LivelloErrore.Errore)
		If m_mv0mv_def AndAlso m_mv0mv < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Coefficiente di compressibilità non valido.", m_mv0mv, 0.0#, UMisGrandezza.InversoPressione, Err.LivelloErrore.Errore)
		If m_mv1rr_def AndAlso m_mv1rr < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Rapporto di ricompressione non valido.", m_mv1rr, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_mv1cr_def AndAlso m_mv1cr < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Rapporto di compressione non valido.", m_mv1cr, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_mv2cr_def AndAlso m_mv2cr < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Indice di ricompressione non valido.", m_mv2cr, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_mv2cc_def AndAlso m_mv2cc < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Indice di compressione non valido.", m_mv2cc, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		' K01Alfa and K02Alfa carry the same message text, so only the reported value tells them
		' apart.
		If m_k00k0_def AndAlso m_k00k0 < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Coefficiente di spinta a riposo non valido.", m_k00k0, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_k01a_def AndAlso m_k01a < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Esponente per spinta a riposo OCR non valido.", m_k01a, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		If m_k02a_def AndAlso m_k02a < 0.0# Then aee.ErroreNumeroOltreLimiteInf("Esponente per spinta a riposo OCR non valido.", m_k02a, 0.0#, UMisGrandezza.Nessuna, Err.LivelloErrore.Errore)
		Return aee.NumeroErrori - nerr
	End Function
#End Region

#Region "INTERFACCIA ICloneable"
	''' <summary>
	''' Explicit ICloneable member that returns the typed copy as Object.
	''' </summary>
	Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
		Return (Clone())
	End Function

	''' <summary>
	''' MemberwiseClone copies every field, then the four sample arrays are replaced with their own
	''' copies, so writing Coe(0) on the copy leaves the original unchanged. Other fields, including
	''' m_cla and m_clr, stay as MemberwiseClone copied them.
	''' </summary>
	Public Function Clone() As GeoTerreno
		Dim oth As GeoTerreno
		oth = CType(Me.MemberwiseClone, GeoTerreno)
		oth.m_c = CType(m_c.Clone, Double())
		oth.m_fi = CType(m_fi.Clone, Double())
		oth.m_su = CType(m_su.Clone, Double())
		oth.m_qum = CType(m_qum.Clone, Double())
		Return (oth)
	End Function
#End Region

#Region "OVERRIDE OBJECT"
	''' <summary>
	''' Field-by-field equality that includes each _def flag, so two layers with the same numbers
	''' but different flags are unequal, and arrays must match in length and element by element. VB
	''' string comparison treats Nothing and an empty string as equal for the name and description,
	''' while a NaN in any Double makes the objects unequal, even to themselves.
	''' </summary>
	Public Overrides Function Equals(ByVal obj As Object) As Boolean
		If obj Is Nothing Then Return (False)
		' The class is NotInheritable, so the type test accepts exactly GeoTerreno.
		If Not (TypeOf obj Is GeoTerreno) Then Return (False)
		Dim oth As GeoTerreno = CType(obj, GeoTerreno)
		If m_nome <> oth.m_nome Then Return (False)
		If m_nome_def <> oth.m_nome_def Then Return (False)
		If m_desc <> oth.m_desc Then Return (False)
		If m_desc_def <> oth.m_desc_def Then Return (False)
		If m_tip <> oth.m_tip Then Return (False)
		If m_tip_def <> oth.m_tip_def Then Return (False)
		' The class objects are compared through their own Equals.
		If Not (m_cla.Equals(oth.m_cla)) Then Return (False)
		If m_cla_def <> oth.m_cla_def Then Return (False)
		If Not (m_clr.Equals(oth.m_clr)) Then Return (False)
		If m_clr_def <> oth.m_clr_def Then Return (False)
		' The length test comes first so the loop never indexes past the end of the other array.
		If m_c.Length <> oth.m_c.Length Then Return (False)
		For i As Integer = 0 To m_c.Length - 1
			If m_c(i) <> oth.m_c(i) Then Return (False)
		Next
		If m_c_def <> oth.m_c_def Then Return (False)
		If m_fi.Length <> oth.m_fi.Length Then Return (False)
		For i As Integer = 0 To m_fi.Length - 1
			If m_fi(i) <> oth.m_fi(i) Then Return (False)
		Next
		If m_fi_def <> oth.m_fi_def Then Return (False)
		If m_su.Length <> oth.m_su.Length Then Return (False)
		For i As Integer = 0 To m_su.Length - 1
			If m_su(i) <> oth.m_su(i) Then Return (False)
		Next
		If m_su_def <> oth.m_su_def Then Return (False)
		If m_qum.Length <> oth.m_qum.Length Then Return (False)
		For i As Integer = 0 To m_qum.Length - 1
			If m_qum(i) <> oth.m_qum(i) Then Return (False)
		Next
		If m_qum_def <> oth.m_qum_def Then Return (False)
		If m_gd <> oth.m_gd Then Return (False)
		If m_gd_def <> oth.m_gd_def Then Return (False)
		If m_gt <> oth.m_gt Then Return (False)
		If m_gt_def <> oth.m_gt_def Then Return (False)
		If m_ocr <> oth.m_ocr Then Return (False)
		If m_ocr_def <> oth.m_ocr_def Then Return (False)
		If m_e <> oth.m_e Then Return (False)
		If m_e_def <> oth.m_e_def Then Return (False)
		If m_emin <> oth.m_emin Then Return (False)
		If m_emin_def <> oth.m_emin_def Then Return (False)
		If m_emax <> oth.m_emax Then Return (False)
		If m_emax_def <> oth.m_emax_def Then Return (False)
		If m_dr <> oth.m_dr Then Return (False)
		If m_dr_def <> oth.m_dr_def Then Return (False)
		If m_d50 <> oth.m_d50 Then Return (False)
		If m_d50_def <> oth.m_d50_def Then Return (False)
		If m_fc <> oth.m_fc Then Return (False)
		If m_fc_def <> oth.m_fc_def Then Return (False)
		If m_kid <> oth.m_kid Then Return (False)
		If m_kid_def <> oth.m_kid_def Then Return (False)
		If m_ws <> oth.m_ws Then Return (False)
		If m_ws_def <> oth.m_ws_def Then Return (False)
		If m_wp <> oth.m_wp Then Return (False)
		If m_wp_def <> oth.m_wp_def Then Return (False)
		If m_wl <> oth.m_wl Then Return (False)
		If m_wl_def <> oth.m_wl_def Then Return (False)
		If m_mode1 <> oth.m_mode1 Then Return (False)
		If m_mode1_def <> oth.m_mode1_def Then Return (False)
		If m_modg1 <> oth.m_modg1 Then Return (False)
		If m_modg1_def <> oth.m_modg1_def Then Return (False)
		If m_conu1 <> oth.m_conu1 Then Return (False)
		If m_conu1_def <> oth.m_conu1_def Then Return (False)
		If m_modeu <> oth.m_modeu Then Return (False)
		If m_modeu_def <> oth.m_modeu_def Then Return (False)
		If m_modgu <> oth.m_modgu Then Return (False)
		If m_modgu_def <> oth.m_modgu_def Then Return (False)
		If m_rqd <> oth.m_rqd Then Return (False)
		If m_rqd_def <> oth.m_rqd_def Then Return (False)
		If m_ves <> oth.m_ves Then Return (False)
		If m_ves_def <> oth.m_ves_def Then Return (False)
		If m_liq <> oth.m_liq Then Return (False)
		If m_liq_def <> oth.m_liq_def Then Return (False)
		If m_mvmc <> oth.m_mvmc Then Return (False)
		If m_mvmc_def <> oth.m_mvmc_def Then Return (False)
		If m_mv0mv <> oth.m_mv0mv Then Return (False)
		If m_mv0mv_def <> oth.m_mv0mv_def Then Return (False)
		If m_mv1rr <> oth.m_mv1rr Then Return (False)
		If m_mv1rr_def <> oth.m_mv1rr_def Then Return (False)
		If m_mv1cr <> oth.m_mv1cr Then Return (False)
		If m_mv1cr_def <> oth.m_mv1cr_def Then Return (False)
		If m_mv2cr <> oth.m_mv2cr Then Return (False)
		If m_mv2cr_def <> oth.m_mv2cr_def Then Return (False)
		If m_mv2cc <> oth.m_mv2cc Then Return (False)
		If m_mv2cc_def <> oth.m_mv2cc_def Then Return (False)
		If m_k0mc <> oth.m_k0mc Then Return (False)
		If m_k0mc_def <> oth.m_k0mc_def Then Return (False)
		If m_k00k0 <> oth.m_k00k0 Then Return (False)
		If m_k00k0_def <> oth.m_k00k0_def Then Return (False)
		If m_k01a <> oth.m_k01a Then Return (False)
		If m_k01a_def <> oth.m_k01a_def Then Return (False)
		If m_k02a <> oth.m_k02a Then Return (False)
		If m_k02a_def <> oth.m_k02a_def Then Return (False)
		Return (True)
	End Function

	''' <summary>
	''' A Nothing left operand equals only a Nothing right operand.
	''' </summary>
	Public Shared Operator =(ByVal a As GeoTerreno, ByVal b As GeoTerreno) As Boolean
		If a Is Nothing Then Return (b Is Nothing)
		' With a non-Nothing left side, a Nothing right side reaches Equals, which returns False.
		Return (a.Equals(b))
	End Operator

	Public Shared Operator <>(ByVal a As GeoTerreno, ByVal b As GeoTerreno) As Boolean
		' Defined as the negation of =, so the same Nothing rules apply.
		Return Not (a = b)
	End Operator
#End Region

#Region "INTERFACCIA IXmlConvertibile"
	''' <summary>
	''' Writes one GeoTerreno element in the namespace ns_uri: the version attribute first, then
	''' every scalar and flag as an attribute, then child content for the two class objects and the
	''' four sample arrays. Doubles and Booleans go through XmlConvert, so the text does not depend
	''' on the current culture, and enums are written as integers.
	''' </summary>
	Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
		wrt.WriteStartElement("GeoTerreno", ns_uri)
		' ConvertiDaXml requires this to be the first attribute and accepts only 1.0 to 1.3, so a
		' new number has to be added to that list and given a branch for its layout.
		wrt.WriteAttributeString("versione", ns_uri, "1.3")

		wrt.WriteAttributeString("nome", ns_uri, m_nome)
		wrt.WriteAttributeString("nome_def", ns_uri, XmlConvert.ToString(m_nome_def))
		wrt.WriteAttributeString("desc", ns_uri, m_desc)
		wrt.WriteAttributeString("desc_def", ns_uri, XmlConvert.ToString(m_desc_def))
		wrt.WriteAttributeString("tip", ns_uri, XmlConvert.ToString(CInt(m_tip)))
		wrt.WriteAttributeString("tip_def", ns_uri, XmlConvert.ToString(m_tip_def))

		' Only the array flags are attributes here; the sample values follow as child content,
		' while files before 1.3 carry single c, fi, su and qum attributes instead.
		wrt.WriteAttributeString("c_def", ns_uri, XmlConvert.ToString(m_c_def))
		wrt.WriteAttributeString("fi_def", ns_uri, XmlConvert.ToString(m_fi_def))
		wrt.WriteAttributeString("su_def", ns_uri, XmlConvert.ToString(m_su_def))
		wrt.WriteAttributeString("qum_def", ns_uri, XmlConvert.ToString(m_qum_def))
		wrt.WriteAttributeString("gd", ns_uri, XmlConvert.ToString(m_gd))
		wrt.WriteAttributeString("gd_def", ns_uri, XmlConvert.ToString(m_gd_def))
		wrt.WriteAttributeString("gt", ns_uri, XmlConvert.ToString(m_gt))
		wrt.WriteAttributeString("gt_def", ns_uri, XmlConvert.ToString(m_gt_def))
		wrt.WriteAttributeString("ocr", ns_uri, XmlConvert.ToString(m_ocr))
		wrt.WriteAttributeString("ocr_def", ns_uri, XmlConvert.ToString(m_ocr_def))
		wrt.WriteAttributeString("e", ns_uri, XmlConvert.ToString(m_e))
		wrt.WriteAttributeString("e_def", ns_uri, XmlConvert.ToString(m_e_def))
		wrt.WriteAttributeString("emin", ns_uri, XmlConvert.ToString(m_emin))
		wrt.WriteAttributeString("emin_def", ns_uri, XmlConvert.ToString(m_emin_def))
		wrt.WriteAttributeString("emax", ns_uri, XmlConvert.ToString(m_emax))
		wrt.WriteAttributeString("emax_def", ns_uri, XmlConvert.ToString(m_emax_def))
		wrt.WriteAttributeString("dr", ns_uri, XmlConvert.ToString(m_dr))
		wrt.WriteAttributeString("dr_def", ns_uri, XmlConvert.ToString(m_dr_def))
		wrt.WriteAttributeString("d50", ns_uri, XmlConvert.ToString(m_d50))
		wrt.WriteAttributeString("d50_def", ns_uri, XmlConvert.ToString(m_d50_def))
		wrt.WriteAttributeString("fc", ns_uri, XmlConvert.ToString(m_fc))
		wrt.WriteAttributeString("fc_def", ns_uri, XmlConvert.ToString(m_fc_def))
		wrt.WriteAttributeString("kid", ns_uri, XmlConvert.ToString(m_kid))
		wrt.WriteAttributeString("kid_def", ns_uri, XmlConvert.ToString(m_kid_def))
		wrt.WriteAttributeString("ws", ns_uri, XmlConvert.ToString(m_ws))
		wrt.WriteAttributeString("ws_def", ns_uri, XmlConvert.ToString(m_ws_def))
		wrt.WriteAttributeString("wp", ns_uri, XmlConvert.ToString(m_wp))
		wrt.WriteAttributeString("wp_def", ns_uri, XmlConvert.ToString(m_wp_def))
		wrt.WriteAttributeString("wl", ns_uri, XmlConvert.ToString(m_wl))
		wrt.WriteAttributeString("wl_def", ns_uri, XmlConvert.ToString(m_wl_def))
		wrt.WriteAttributeString("mode1", ns_uri, XmlConvert.ToString(m_mode1))
		wrt.WriteAttributeString("mode1_def", ns_uri, XmlConvert.ToString(m_mode1_def))
		wrt.WriteAttributeString("modg1", ns_uri, XmlConvert.ToString(m_modg1))
		wrt.WriteAttributeString("modg1_def", ns_uri, XmlConvert.ToString(m_modg1_def))
		wrt.WriteAttributeString("conu1", ns_uri, XmlConvert.ToString(m_conu1))
		wrt.WriteAttributeString("conu1_def", ns_uri, XmlConvert.ToString(m_conu1_def))
		wrt.WriteAttributeString("modeu", ns_uri, XmlConvert.ToString(m_modeu))
		wrt.WriteAttributeString("modeu_def", ns_uri, XmlConvert.ToString(m_modeu_def))
		wrt.WriteAttributeString("modgu", ns_uri, XmlConvert.ToString(m_modgu))
		wrt.WriteAttributeString("modgu_def", ns_uri, XmlConvert.ToString(m_modgu_def))
		wrt.WriteAttributeString("rqd", ns_uri, XmlConvert.ToString(m_rqd))
		wrt.WriteAttributeString("rqd_def", ns_uri, XmlConvert.ToString(m_rqd_def))
		wrt.WriteAttributeString("ves", ns_uri, XmlConvert.ToString(m_ves))
		wrt.WriteAttributeString("ves_def", ns_uri, XmlConvert.ToString(m_ves_def))
		wrt.WriteAttributeString("liq", ns_uri, XmlConvert.ToString(m_liq))
		wrt.WriteAttributeString("liq_def", ns_uri, XmlConvert.ToString(m_liq_def))
		wrt.WriteAttributeString("mvmc", ns_uri, XmlConvert.ToString(CInt(m_mvmc)))
		wrt.WriteAttributeString("mvmc_def", ns_uri, XmlConvert.ToString(m_mvmc_def))
		wrt.WriteAttributeString("mv0mv", ns_uri, XmlConvert.ToString(m_mv0mv))
		wrt.WriteAttributeString("mv0mv_def", ns_uri, XmlConvert.ToString(m_mv0mv_def))
		wrt.WriteAttributeString("mv1rr", ns_uri, XmlConvert.ToString(m_mv1rr))
		wrt.WriteAttributeString("mv1rr_def", ns_uri, XmlConvert.ToString(m_mv1rr_def))
		wrt.WriteAttributeString("mv1cr", ns_uri, XmlConvert.ToString(m_mv1cr))
		wrt.WriteAttributeString("mv1cr_def", ns_uri, XmlConvert.ToString(m_mv1cr_def))
		wrt.WriteAttributeString("mv2cr", ns_uri, XmlConvert.ToString(m_mv2cr))
		wrt.WriteAttributeString("mv2cr_def", ns_uri, XmlConvert.ToString(m_mv2cr_def))
		wrt.WriteAttributeString("mv2cc", ns_uri, XmlConvert.ToString(m_mv2cc))
		wrt.WriteAttributeString("mv2cc_def", ns_uri, XmlConvert.ToString(m_mv2cc_def))
		wrt.WriteAttributeString("k0mc", ns_uri, XmlConvert.ToString(CInt(m_k0mc)))
		wrt.WriteAttributeString("k0mc_def", ns_uri, XmlConvert.ToString(m_k0mc_def))
		wrt.WriteAttributeString("k00k0", ns_uri, XmlConvert.ToString(m_k00k0))
		wrt.WriteAttributeString("k00k0_def", ns_uri, XmlConvert.ToString(m_k00k0_def))
		wrt.WriteAttributeString("k01a", ns_uri, XmlConvert.ToString(m_k01a))
		wrt.WriteAttributeString("k01a_def", ns_uri, XmlConvert.ToString(m_k01a_def))
		wrt.WriteAttributeString("k02a", ns_uri, XmlConvert.ToString(m_k02a))
		wrt.WriteAttributeString("k02a_def", ns_uri, XmlConvert.ToString(m_k02a_def))

		' The reader expects these children in exactly this order, terrain class, rock class, then
		' c, fi, su and qum; reordering them would load each array into the wrong field.
		m_cla.ConvertiInXml(wrt, ns_uri)
		m_clr.ConvertiInXml(wrt, ns_uri)
		XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_c)
		XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_fi)
		XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_su)
		XmlConv.XmlArrayDoubleSalva(wrt, ns_uri, m_qum)

		wrt.WriteEndElement()
	End Sub

	''' <summary>
	''' Loads this object from the reader, which must be positioned on a GeoTerreno element whose
	''' first attribute is versione. A wrong element name, a missing or misplaced version or an
	''' unknown version throws before any field changes, while a malformed number later throws from
	''' XmlConvert with the fields read so far already changed. Attributes are matched by local
	''' name, so unknown ones are ignored and absent ones leave the field as it was, apart from the
	''' defaults set below.
	''' </summary>
	Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
		If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoTerreno" Then Throw (New ErrXmlConvNomeElementoException("GeoTerreno", rdr.LocalName))
		If rdr.MoveToFirstAttribute = False OrElse rdr.LocalName <> "versione" Then Throw (New ErrXmlConvAttributoMancanteException("GeoTerreno", "versione"))
		If rdr.Value <> "1.0" And rdr.Value <> "1.1" And rdr.Value <> "1.2" And rdr.Value <> "1.3" Then Throw (New ErrXmlConvVersioneException("GeoTerreno", rdr.Value))
		Dim depth As Integer
		' The version is parsed as a number so the child-element branches can compare it with 1.2
		' and 1.3 using >=.
		Dim ver As Double = XmlConvert.ToDouble(rdr.Value)
		' Holders for the single-value c, fi, su and qum attributes of files before 1.3; each
		' stays 0 when its attribute is missing.
		Dim c As Double = 0.0#
		Dim fiLetto As Double = 0.0#
		Dim quLetto As Double = 0.0#
		Dim suLetto As Double = 0.0#
		' Defaults for values an older file may lack: Vs 100, Liquef False, Dr 50, D50 0.03, FC 5
		' and an empty description, each with its flag False. They are set before the attribute
		' loop so any attribute present overwrites them.
		m_ves = 100.0#
		m_ves_def = False
		m_liq = False
		m_liq_def = False
		m_dr = 50.0#
		m_dr_def = False
		m_d50 = 0.03
		m_d50_def = False
		m_fc = 5.0#
		m_fc_def = False
		m_desc = String.Empty
		m_desc_def = False
		' MoveToNextAttribute continues after versione, so each remaining attribute is seen once,
		' in document order.
		Do While rdr.MoveToNextAttribute
			Select Case rdr.LocalName
				Case "nome" : m_nome = rdr.Value
				Case "nome_def" : m_nome_def = XmlConvert.ToBoolean(rdr.Value)
				Case "desc" : m_desc = rdr.Value
				Case "desc_def" : m_desc_def = XmlConvert.ToBoolean(rdr.Value)
				' The integer is cast to the enum without checking that it names a defined member;
				' mvmc and k0mc are read the same way.
				Case "tip" : m_tip = CType(XmlConvert.ToInt32(rdr.Value), Geo.TipoTerreno)
				Case "tip_def" : m_tip_def = XmlConvert.ToBoolean(rdr.Value)
				Case "c" : c = XmlConvert.ToDouble(rdr.Value)
				Case "c_def" : m_c_def = XmlConvert.ToBoolean(rdr.Value)
				Case "fi" : fiLetto = XmlConvert.ToDouble(rdr.Value)
				Case "fi_def" : m_fi_def = XmlConvert.ToBoolean(rdr.Value)
				Case "su" : suLetto = XmlConvert.ToDouble(rdr.Value)
				Case "su_def" : m_su_def = XmlConvert.ToBoolean(rdr.Value)
				Case "qum" : quLetto = XmlConvert.ToDouble(rdr.Value)
				Case "qum_def" : m_qum_def = XmlConvert.ToBoolean(rdr.Value)
				Case "gd" : m_gd = XmlConvert.ToDouble(rdr.Value)
				Case "gd_def" : m_gd_def = XmlConvert.ToBoolean(rdr.Value)
				Case "gt" : m_gt = XmlConvert.ToDouble(rdr.Value)
				Case "gt_def" : m_gt_def = XmlConvert.ToBoolean(rdr.Value)
				Case "ocr" : m_ocr = XmlConvert.ToDouble(rdr.Value)
				Case "ocr_def" : m_ocr_def = XmlConvert.ToBoolean(rdr.Value)
				Case "e" : m_e = XmlConvert.ToDouble(rdr.Value)
				Case "e_def" : m_e_def = XmlConvert.ToBoolean(rdr.Value)
				Case "emin" : m_emin = XmlConvert.ToDouble(rdr.Value)
				Case "emin_def" : m_emin_def = XmlConvert.ToBoolean(rdr.Value)
				Case "emax" : m_emax = XmlConvert.ToDouble(rdr.Value)
				Case "emax_def" : m_emax_def = XmlConvert.ToBoolean(rdr.Value)
				Case "dr" : m_dr = XmlConvert.ToDouble(rdr.Value)
				Case "dr_def" : m_dr_def = XmlConvert.ToBoolean(rdr.Value)
				Case "d50" : m_d50 = XmlConvert.ToDouble(rdr.Value)
				Case "d50_def" : m_d50_def = XmlConvert.ToBoolean(rdr.Value)
				Case "fc" : m_fc = XmlConvert.ToDouble(rdr.Value)
				Case "fc_def" : m_fc_def = XmlConvert.ToBoolean(rdr.Value)
				Case "kid" : m_kid = XmlConvert.ToDouble(rdr.Value)
				Case "kid_def" : m_kid_def = XmlConvert.ToBoolean(rdr.Value)
				Case "ws" : m_ws = XmlConvert.ToDouble(rdr.Value)
				Case "ws_def" : m_ws_def = XmlConvert.ToBoolean(rdr.Value)
				Case "wp" : m_wp = XmlConvert.ToDouble(rdr.Value)
				Case "wp_def" : m_wp_def = XmlConvert.ToBoolean(rdr.Value)
				Case "wl" : m_wl = XmlConvert.ToDouble(rdr.Value)
				Case "wl_def" : m_wl_def = XmlConvert.ToBoolean(rdr.Value)
				Case "mode1" : m_mode1 = XmlConvert.ToDouble(rdr.Value)
				Case "mode1_def" : m_mode1_def = XmlConvert.ToBoolean(rdr.Value)
				Case "modg1" : m_modg1 = XmlConvert.ToDouble(rdr.Value)
				Case "modg1_def" : m_modg1_def = XmlConvert.ToBoolean(rdr.Value)
				Case "conu1" : m_conu1 = XmlConvert.ToDouble(rdr.Value)
				Case "conu1_def" : m_conu1_def = XmlConvert.ToBoolean(rdr.Value)
				Case "modeu" : m_modeu = XmlConvert.ToDouble(rdr.Value)
				Case "modeu_def" : m_modeu_def = XmlConvert.ToBoolean(rdr.Value)
				Case "modgu" : m_modgu = XmlConvert.ToDouble(rdr.Value)
				Case "modgu_def" : m_modgu_def = XmlConvert.ToBoolean(rdr.Value)
				Case "rqd" : m_rqd = XmlConvert.ToDouble(rdr.Value)
				Case "rqd_def" : m_rqd_def = XmlConvert.ToBoolean(rdr.Value)
				Case "ves" : m_ves = XmlConvert.ToDouble(rdr.Value)
				Case "ves_def" : m_ves_def = XmlConvert.ToBoolean(rdr.Value)
				Case "liq" : m_liq = XmlConvert.ToBoolean(rdr.Value)
				Case "liq_def" : m_liq_def = XmlConvert.ToBoolean(rdr.Value)
				Case "mvmc" : m_mvmc = CType(XmlConvert.ToInt32(rdr.Value), Geo.MCalMv)
				Case "mvmc_def" : m_mvmc_def = XmlConvert.ToBoolean(rdr.Value)
				Case "mv0mv" : m_mv0mv = XmlConvert.ToDouble(rdr.Value)
				Case "mv0mv_def" : m_mv0mv_def = XmlConvert.ToBoolean(rdr.Value)
				Case "mv1rr" : m_mv1rr = XmlConvert.ToDouble(rdr.Value)
				Case "mv1rr_def" : m_mv1rr_def = XmlConvert.ToBoolean(rdr.Value)
				Case "mv1cr" : m_mv1cr = XmlConvert.ToDouble(rdr.Value)
				Case "mv1cr_def" : m_mv1cr_def = XmlConvert.ToBoolean(rdr.Value)
				Case "mv2cr" : m_mv2cr = XmlConvert.ToDouble(rdr.Value)
				Case "mv2cr_def" : m_mv2cr_def = XmlConvert.ToBoolean(rdr.Value)
				Case "mv2cc" : m_mv2cc = XmlConvert.ToDouble(rdr.Value)
				Case "mv2cc_def" : m_mv2cc_def = XmlConvert.ToBoolean(rdr.Value)
				Case "k0mc" : m_k0mc = CType(XmlConvert.ToInt32(rdr.Value), Geo.MCalK0)
				Case "k0mc_def" : m_k0mc_def = XmlConvert.ToBoolean(rdr.Value)
				Case "k00k0" : m_k00k0 = XmlConvert.ToDouble(rdr.Value)
				Case "k00k0_def" : m_k00k0_def = XmlConvert.ToBoolean(rdr.Value)
				Case "k01a" : m_k01a = XmlConvert.ToDouble(rdr.Value)
				Case "k01a_def" : m_k01a_def = XmlConvert.ToBoolean(rdr.Value)
				Case "k02a" : m_k02a = XmlConvert.ToDouble(rdr.Value)
				Case "k02a_def" : m_k02a_def = XmlConvert.ToBoolean(rdr.Value)
			End Select
		Loop
		' Returning to the element before reading Depth gives the element's own depth, the limit
		' every later loop tests to stop at the end of the element.
		rdr.MoveToElement()
		depth = rdr.Depth
		rdr.Read()
		' An element with no content ends loading here, leaving m_cla, m_clr and the four arrays
		' as they were before the call.
		If rdr.Depth <= depth Then Exit Sub
		' Skips whitespace and other non-element nodes up to the first child element.
		Do Until rdr.NodeType = XmlNodeType.Element
			rdr.Read()
			If rdr.Depth <= depth Then Exit Sub
		Loop
		m_cla.ConvertiDaXml(rdr, ns_uri)
		' Files at 1.2 or later carry a rock class element; older ones get a new GeoClasseRoccia.
		If ver >= 1.2 Then
			Do Until rdr.NodeType = XmlNodeType.Element
				rdr.Read()
				If rdr.Depth <= depth Then Exit Sub
			Loop
			m_clr.ConvertiDaXml(rdr, ns_uri)
		Else
			m_clr = New GeoClasseRoccia()
		End If
		' From 1.3 the four arrays are read as child elements in the order they were written. In
		' the Else branch, a 1.1 file with c set to 12.5 and no fi attribute ends with m_c =
		' {12.5} and m_fi = {0}.
		If ver >= 1.3 Then
			Do Until rdr.NodeType = XmlNodeType.Element
				rdr.Read()
				If rdr.Depth <= depth Then Exit Sub
			Loop
			m_c = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
			Do Until rdr.NodeType = XmlNodeType.Element
				rdr.Read()
				If rdr.Depth <= depth Then Exit Sub
			Loop
			m_fi = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
			Do Until rdr.NodeType = XmlNodeType.Element
				rdr.Read()
				If rdr.Depth <= depth Then Exit Sub
			Loop
			m_su = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
			Do Until rdr.NodeType = XmlNodeType.Element
				rdr.Read()
				If rdr.Depth <= depth Then Exit Sub
			Loop
			m_qum = XmlConv.XmlArrayDoubleLeggi(rdr, ns_uri)
		Else
			ReDim Me.m_c(0)
			m_c(0) = c
			ReDim Me.m_fi(0)
			m_fi(0) = fiLetto
			ReDim Me.m_su(0)
			m_su(0) = suLetto
			ReDim Me.m_qum(0)
			m_qum(0) = quLetto
		End If
		' Passes the recorded depth to XmlConv.XmlEsciDaElemento to leave the GeoTerreno element.
		XmlConv.XmlEsciDaElemento(rdr, depth)
	End Sub

	''' <summary>
	''' Builds the qualified element name: a Nothing or empty prefix gives GeoTerreno, and the
	''' prefix gt gives gt:GeoTerreno.
	''' </summary>
	Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
		If String.IsNullOrEmpty(ns_prefix) Then Return ("GeoTerreno")
		Return (ns_prefix & ":" & "GeoTerreno")
	End Function
#End Region

End Class
