' Holds the drawing style for vector entities: stroke and tint for the shaft, glyph, fill,
' background and border data for the label, and scalar settings for shaft length, arrowhead and
' text layout. The seven data objects are owned by the style, because every place that stores one,
' whether the constructor, the setters or Clone, first points its Stile back at this instance. The
' serialization constructor reads back exactly the keys that AddObjectData writes. Property
' setters call SegnalaStileCambiato only when the stored value really changes. The closing module
' builds a style, sets its font and height, and registers it in a CadInsStili collection.
Namespace MideVan

''' <summary>
''' Stile di testi, linee e riempimenti, utilizzate dai vettori.
''' </summary>
<Serializable()> _
Public NotInheritable Class CadStileVettore
  Inherits CadStile

#Region "Costruzione"

  ''' <summary>
  ''' Inizializza un nuovo stile con le proprietà predefinite.
  ''' </summary>
  Public Sub New()
    ' Delegates with an empty name, index -1, visible and protected; the extension methods below
    ' use the same call but pass False for protection.
    Me.New(String.Empty, -1, True, True)
  End Sub

  ''' <summary>
  ''' Inizializza un nuovo stile con le proprietà specificate.
  ''' </summary>
  ''' <param name="nome">Nome dello stile.</param>
  ''' <param name="ind">Posizione dello stile.</param>
  ''' <param name="vis">Visibilità dello stile.</param>
  ''' <param name="pro">Protezione dello stile.</param>
  Friend Sub New(ByVal nome As String, ByVal ind As Integer, ByVal vis As Boolean, ByVal pro As Boolean)
    ' The base constructor stores name, index, visibility and protection; the data objects are
    ' built after it and each receives Me as its owner.
    MyBase.New(nome, ind, vis, pro)

    ' Shaft stroke width 0.2, and the boolean is off, so the shaft's own stroke is used rather
    ' than its fill tint.
    m_litr = New CadDatiTratto(Me, 0.2F)
    m_liua = False
    m_lida = New CadDatiTinta(Me)

    ' Default label font is Arial at size 4.0; AggiungiStileVettore overwrites both right after
    ' construction.
    m_tedt = New CadDatiGlifo(Me, "Arial", 4.0F)
    m_teur = False
    m_tert = New CadDatiTinta(Me)
    m_teus = False
    m_teds = New CadDatiTinta(Me)
    m_teub = False
    m_tedbt = New CadDatiTratto(Me, 0.2F)
    m_tedbs = New CadDatiTinta(Me)

    ' These defaults must agree with the DefaultValue attributes on the properties (0, True, 2.0,
    ' 2, 0.1, 2.0, 40.0, False), because the designer compares against those attributes to decide
    ' what is default.
    m_dtl = 0.0F

    m_atd = True
    m_tdt = Cad.TipoDisposizioneTesto.Lettura

    m_dpf = 2.0F
    m_tpf = Cad.TipoPuntaFreccia.FrecciaPiena

    ' Two decimal places for automatic text, matching DefaultValue(CByte(2)).
    m_tand = 2

    ' Per the property description, a vector with modulus 50 in real units gets a shaft of 50 ×
    ' 0.1 = 5 style units; the min 2 and max 40 limits both start disabled.
    m_lsca = 0.1
    m_llmin = 2.0F
    m_ullmin = False
    m_llmax = 40.0F
    m_ullmax = False
  End Sub

  ''' <summary>
  ''' Inizializza un nuovo stile a partire da dati di seiralizzazione.
  ''' </summary>
  ''' <param name="info">Informazioni di serializzazione.</param>
  ''' <param name="context">Contesto di serializzazione.</param>
  Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
    ' The base part is read first; each key below must match the one written in AddObjectData,
    ' since SerializationInfo throws SerializationException for a missing key.
    MyBase.New(info, context)

    m_litr = DirectCast(info.GetValue("LinDatiStileLinea", GetType(CadDatiTratto)), CadDatiTratto)
    m_liua = info.GetBoolean("LinUsaDatiArea")
    m_lida = DirectCast(info.GetValue("LinDatiStileArea", GetType(CadDatiTinta)), CadDatiTinta)

    m_tedt = DirectCast(info.GetValue("TesDatiStileTesto", GetType(CadDatiGlifo)), CadDatiGlifo)
    m_teur = info.GetBoolean("TesUsaDatiAreaTesto")
    m_tert = DirectCast(info.GetValue("TesDatiAreaTesto", GetType(CadDatiTinta)), CadDatiTinta)
    m_teus = info.GetBoolean("TesUsaSfondo")
    m_teds = DirectCast(info.GetValue("TesDatiSfondo", GetType(CadDatiTinta)), CadDatiTinta)
    m_teub = info.GetBoolean("TesUsaBordo")
    m_tedbt = DirectCast(info.GetValue("TesDatiBordoLinea", GetType(CadDatiTratto)), CadDatiTratto)
    m_tedbs = DirectCast(info.GetValue("TesDatiBordoArea", GetType(CadDatiTinta)), CadDatiTinta)

    m_dtl = info.GetSingle("DistanzaTestoAsta")

    m_atd = info.GetBoolean("AdattaTesto")
    ' Enums are read with GetValue plus their type and then cast, mirroring the typed AddValue
    ' calls used to write them.
    m_tdt = DirectCast(info.GetValue("StileDisposizioneTesto", GetType(Cad.TipoDisposizioneTesto)), Cad.TipoDisposizioneTesto)

    m_dpf = info.GetSingle("DimensioniPuntaFreccia")
    m_tpf = DirectCast(info.GetValue("StilePuntaFreccia", GetType(Cad.TipoPuntaFreccia)), Cad.TipoPuntaFreccia)

    ' GetByte matches the Byte field; AddValue with a Byte stores it as a byte, so reading it as
    ' another width would fail the conversion or change the stored type.
    m_tand = info.GetByte("NumeroDecimali")

    m_lsca = info.GetDouble("ScalaAstaDaModulo")
    m_llmin = info.GetSingle("LunghezzaMinAsta")
    m_ullmin = info.GetBoolean("UsaLunghezzaMinAsta")
    m_llmax = info.GetSingle("LunghezzaMaxAsta")
    m_ullmax = info.GetBoolean("UsaLunghezzaMaxAsta")
  End Sub

  ''' <summary>
  ''' Serializza i dati nel contenitore.
  ''' </summary>
  ''' <param name="info">Informazioni di serializzazione.</param>
  ''' <param name="context">Contesto di serializzazione.</param>
  Protected Overrides Sub AddObjectData(ByVal info As Runtime.Serialization.SerializationInfo, _
                                        ByVal context As Runtime.Serialization.StreamingContext)
    ' The key strings are the stored format; renaming one here without renaming it in the
    ' serialization constructor makes saved data unreadable.
    info.AddValue("LinDatiStileLinea", m_litr, GetType(CadDatiTratto))
    info.AddValue("LinUsaDatiArea", m_liua)
    info.AddValue("LinDatiStileArea", m_lida, GetType(CadDatiTinta))

    info.AddValue("TesDatiStileTesto", m_tedt, GetType(CadDatiGlifo))
    info.AddValue("TesUsaDatiAreaTesto", m_teur)
    info.AddValue("TesDatiAreaTesto", m_tert, GetType(CadDatiTinta))
    info.AddValue("TesUsaSfondo", m_teus)
    info.AddValue("TesDatiSfondo", m_teds, GetType(CadDatiTinta))
    info.AddValue("TesUsaBordo", m_teub)
    info.AddValue("TesDatiBordoLinea", m_tedbt, GetType(CadDatiTratto))
    info.AddValue("TesDatiBordoArea", m_tedbs, GetType(CadDatiTinta))

    info.AddValue("DistanzaTestoAsta", m_dtl)

    info.AddValue("AdattaTesto", m_atd)
    info.AddValue("StileDisposizioneTesto", m_tdt, GetType(Cad.TipoDisposizioneTesto))

    info.AddValue("DimensioniPuntaFreccia", m_dpf)
    info.AddValue("StilePuntaFreccia", m_tpf, GetType(Cad.TipoPuntaFreccia))

    info.AddValue("NumeroDecimali", m_tand)

    info.AddValue("ScalaAstaDaModulo", m_lsca)
    info.AddValue("LunghezzaMinAsta", m_llmin)
    info.AddValue("UsaLunghezzaMinAsta", m_ullmin)
    info.AddValue("LunghezzaMaxAsta", m_llmax)
    info.AddValue("UsaLunghezzaMaxAsta", m_ullmax)
  End Sub

#End Region

  ''' <summary>
  ''' Ottiene la tipologia dello stile corrente.
  ''' </summary>
  <System.ComponentModel.DesignerSerializationVisibilityAttribute( _
    System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  <System.ComponentModel.Browsable(False)> _
  Friend Overrides ReadOnly Property StileTipo() As CadStile.TipologiaStile
    Get
      ' Identifies this subclass as the vector kind of style, so base-class code can tell it apart
      ' without type checks.
      Return CadStile.TipologiaStile.Vettore
    End Get
  End Property

  ''' <summary>
  ''' MemberwiseClone copies only references, so without the steps below the copy would share all
  ''' seven data objects with the original, and editing one style's stroke or tint would alter the
  ''' other.
  ''' </summary>
  Friend Overrides Function Clone() As CadStile
    Dim copia As CadStileVettore = DirectCast(Me.MemberwiseClone(), CadStileVettore)

    copia.m_litr = m_litr.Clone()
    ' Re-pointing the owner makes changes on the cloned stroke report to the copy instead of to
    ' the original style.
    copia.m_litr.Stile = copia

    copia.m_lida = m_lida.Clone()
    copia.m_lida.Stile = copia

    copia.m_tedt = m_tedt.Clone()
    copia.m_tedt.Stile = copia
    copia.m_tert = m_tert.Clone()
    copia.m_tert.Stile = copia
    copia.m_teds = m_teds.Clone()
    copia.m_teds.Stile = copia
    copia.m_tedbt = m_tedbt.Clone()
    copia.m_tedbt.Stile = copia
    copia.m_tedbs = m_tedbs.Clone()
    copia.m_tedbs.Stile = copia

    Return copia
  End Function

  ''' <summary>
  ''' Base state is compared first, then every field; the shared Object.Equals treats two Nothing
  ''' data objects as equal and one Nothing as different before calling the instance Equals.
  ''' </summary>
  Public Overloads Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not MyBase.Equals(obj) Then Return False

    ' Verifica lo stato attuale contro il parametro.
    If obj Is Nothing Then Return False
    If Not TypeOf obj Is CadStileVettore Then Return False

    Dim altro As CadStileVettore = DirectCast(obj, CadStileVettore)
    If Not Object.Equals(m_litr, altro.m_litr) Then Return False
    If m_liua <> altro.m_liua Then Return False
    If Not Object.Equals(m_lida, altro.m_lida) Then Return False
    If Not Object.Equals(m_tedt, altro.m_tedt) Then Return False
    If m_teur <> altro.m_teur Then Return False
    If Not Object.Equals(m_tert, altro.m_tert) Then Return False
    If m_teus <> altro.m_teus Then Return False
    If Not Object.Equals(m_teds, altro.m_teds) Then Return False
    If m_teub <> altro.m_teub Then Return False
    If Not Object.Equals(m_tedbt, altro.m_tedbt) Then Return False
    If Not Object.Equals(m_tedbs, altro.m_tedbs) Then Return False
    ' Single and Double fields are compared exactly, so 2.0 and 2.0000001 count as different
    ' styles.
    If m_dtl <> altro.m_dtl Then Return False
    If m_atd <> altro.m_atd Then Return False
    If m_tdt <> altro.m_tdt Then Return False
    If m_dpf <> altro.m_dpf Then Return False
    If m_tpf <> altro.m_tpf Then Return False
    If m_tand <> altro.m_tand Then Return False
    If m_lsca <> altro.m_lsca Then Return False
    If m_llmin <> altro.m_llmin Then Return False
    If m_ullmin <> altro.m_ullmin Then Return False
    If m_llmax <> altro.m_llmax Then Return False
    If m_ullmax <> altro.m_ullmax Then Return False

    Return True
  End Function

#Region "Campi privati"

  ''' <summary>
  ''' Data objects whose Stile must point back to this instance; the boolean flags next to them
  ''' select whether the matching tint or border is applied.
  ''' </summary>
  Private m_litr As CadDatiTratto
  Private m_liua As Boolean
  Private m_lida As CadDatiTinta
  Private m_tedt As CadDatiGlifo
  Private m_teur As Boolean
  Private m_tert As CadDatiTinta
  Private m_teus As Boolean
  Private m_teds As CadDatiTinta
  Private m_teub As Boolean
  Private m_tedbt As CadDatiTratto
  Private m_tedbs As CadDatiTinta

  ''' <summary>
  ''' Distance of text from shaft, text fitting and layout mode.
  ''' </summary>
  Private m_dtl As Single
  Private m_atd As Boolean
  Private m_tdt As Cad.TipoDisposizioneTesto

  Private m_dpf As Single
  Private m_tpf As Cad.TipoPuntaFreccia

  ''' <summary>
  ''' Byte limits the decimal count to 0..255.
  ''' </summary>
  Private m_tand As Byte

  ''' <summary>
  ''' Shaft scale from modulus, plus the optional minimum and maximum shaft lengths, each with its
  ''' own enable flag.
  ''' </summary>
  Private m_lsca As Double
  Private m_llmin As Single
  Private m_ullmin As Boolean
  Private m_llmax As Single
  Private m_ullmax As Boolean

#End Region

#Region "Proprietà del tratto"

  ''' <summary>
  ''' Tratto dell'asta.
  ''' </summary>
  <System.ComponentModel.Description("Stile tratto per la linea del vettore.")> _
  <System.ComponentModel.Category("MideVan - Asta")> _
  Public Property Asta() As CadDatiTratto
    Get
      Return m_litr
    End Get
    Set(ByVal value As CadDatiTratto)
      ' The update is skipped only when the very same instance is passed back; a different object
      ' with equal content still replaces the field and signals a change. A Nothing value is
      ' stored, and then the Stile access on the next line throws NullReferenceException.
      If (m_litr Is value AndAlso Object.Equals(m_litr, value)) = False Then
        m_litr = value
        ' Takes ownership: if the same object is then assigned to a second style, its Stile ends
        ' up pointing to whichever style set it last.
        m_litr.Stile = Me

        ' Signalled only after the new object has been stored and owned, so anything reacting to
        ' the change sees the final state.
        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stabilisce se utilizzare il tratto dell'area anche per la linea del vettore.
  ''' </summary>
  <System.ComponentModel.DefaultValue(False)> _
  <System.ComponentModel.Description("Stabilisce se utilizzare lo stile riempimento per la linea del vettore.")> _
  <System.ComponentModel.Category("MideVan - Asta")> _
  Public Property UsaRiempimentoAsta() As Boolean
    Get
      Return m_liua
    End Get
    Set(ByVal value As Boolean)
      ' Equal values are ignored, so no change is signalled for a redundant assignment.
      If m_liua <> value Then
        m_liua = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Tinta dell'area della linea del vettore.
  ''' </summary>
  <System.ComponentModel.Description("Stile riempimento per la linea del vettore.")> _
  <System.ComponentModel.Category("MideVan - Asta")> _
  Public Property RiempimentoAsta() As CadDatiTinta
    Get
      Return m_lida
    End Get
    Set(ByVal value As CadDatiTinta)
      ' Same identity check and ownership transfer as Asta.
      If (m_lida Is value AndAlso Object.Equals(m_lida, value)) = False Then
        m_lida = value
        m_lida.Stile = Me

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Glifo di testo.
  ''' </summary>
  <System.ComponentModel.Description("Stile testo.")> _
  <System.ComponentModel.Category("MideVan - Testo")> _
  Public Property Testo() As CadDatiGlifo
    Get
      Return m_tedt
    End Get
    Set(ByVal value As CadDatiGlifo)
      ' Replacing the glyph object discards the font and height set by AggiungiStileVettore unless
      ' the new object carries its own.
      If (m_tedt Is value AndAlso Object.Equals(m_tedt, value)) = False Then
        m_tedt = value
        m_tedt.Stile = Me

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stabilisce se utilizzare il tratto dell'area anche per il testo.
  ''' </summary>
  <System.ComponentModel.DefaultValue(False)> _
  <System.ComponentModel.Description("Stabilisce se utilizzare lo stile riempimento per il testo.")> _
  <System.ComponentModel.Category("MideVan - Testo")> _
  Public Property UsaRiempimentoTesto() As Boolean
    Get
      Return m_teur
    End Get
    Set(ByVal value As Boolean)
      If m_teur <> value Then
        m_teur = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Tinta dell'area del testo.
  ''' </summary>
  <System.ComponentModel.Description("Stile riempimento testo.")> _
  <System.ComponentModel.Category("MideVan - Testo")> _
  Public Property RiempimentoTesto() As CadDatiTinta
    Get
      Return m_tert
    End Get
    Set(ByVal value As CadDatiTinta)
      ' Same identity check and ownership transfer as Asta.
      If (m_tert Is value AndAlso Object.Equals(m_tert, value)) = False Then
        m_tert = value
        m_tert.Stile = Me

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stabilisce se utilizzare lo sfondo per il testo.
  ''' </summary>
  <System.ComponentModel.DefaultValue(False)> _
  <System.ComponentModel.Description("Stabilisce se attivare lo sfondo colorato per il testo.")> _
  <System.ComponentModel.Category("MideVan - Sfondo Testo")> _
  Public Property UsaSfondoTesto() As Boolean
    Get
      Return m_teus
    End Get
    Set(ByVal value As Boolean)
      If m_teus <> value Then
        m_teus = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Tinta per lo sfondo del testo.
  ''' </summary>
  <System.ComponentModel.Description("Stile riempimento sfondo per il testo.")> _
  <System.ComponentModel.Category("MideVan - Sfondo Testo")> _
  Public Property RiempimentoSfondoTesto() As CadDatiTinta
    Get
      Return m_teds
    End Get
    Set(ByVal value As CadDatiTinta)
      ' Same identity check and ownership transfer as Asta.
      If (m_teds Is value AndAlso Object.Equals(m_teds, value)) = False Then
        m_teds = value
        m_teds.Stile = Me

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stabilisce se utilizzare il bordo per il testo.
  ''' </summary>
  <System.ComponentModel.DefaultValue(False)> _
  <System.ComponentModel.Description("Stabilisce se attivare il bordo colorato per il testo.")> _
  <System.ComponentModel.Category("MideVan - Bordo Testo")> _
  Public Property UsaBordoTesto() As Boolean
    Get
      Return m_teub
    End Get
    Set(ByVal value As Boolean)
      ' Only toggles use of the border; TrattoBordoTesto and RiempimentoBordoTesto keep their
      ' values while it is off.
      If m_teub <> value Then
        m_teub = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Tratto per il bordo del testo.
  ''' </summary>
  <System.ComponentModel.Description("Stile tratto bordo per il testo.")> _
  <System.ComponentModel.Category("MideVan - Bordo Testo")> _
  Public Property TrattoBordoTesto() As CadDatiTratto
    Get
      Return m_tedbt
    End Get
    Set(ByVal value As CadDatiTratto)
      ' Same identity check and ownership transfer as Asta; the border stroke defaults to width
      ' 0.2 like the shaft.
      If (m_tedbt Is value AndAlso Object.Equals(m_tedbt, value)) = False Then
        m_tedbt = value
        m_tedbt.Stile = Me

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Tinta per il riempimento del bordo del testo.
  ''' </summary>
  <System.ComponentModel.Description("Stile riempimento bordo per il testo.")> _
  <System.ComponentModel.Category("MideVan - Bordo Testo")> _
  Public Property RiempimentoBordoTesto() As CadDatiTinta
    Get
      Return m_tedbs
    End Get
    Set(ByVal value As CadDatiTinta)
      ' Same identity check and ownership transfer as Asta.
      If (m_tedbs Is value AndAlso Object.Equals(m_tedbs, value)) = False Then
        m_tedbs = value
        m_tedbs.Stile = Me

        SegnalaStileCambiato()
      End If
    End Set
  End Property

#End Region

#Region "Proprietà del testo"

  ''' <summary>
  ''' Distanza tra il testo e l'asta.
  ''' </summary>
  <System.ComponentModel.DefaultValue(0.0F)> _
  <System.ComponentModel.Description("Distanza del testo dall'asta " & _
                                     "in dimensioni stile [mm, di solito].")> _
  <System.ComponentModel.Category("MideVan - Testo")> _
  Public Property DistanzaTestoLinea() As Single
    Get
      Return m_dtl
    End Get
    Set(ByVal value As Single)
      ' Exact Single comparison: any bit difference counts as a change.
      If m_dtl <> value Then
        m_dtl = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stabilisce se forzare le dimensioni del testo alle dimensioni del vettore.
  ''' </summary>
  <System.ComponentModel.Description("Adatta il testo alle dimensioni del vettore.")> _
  <System.ComponentModel.Category("MideVan - Testo")> _
  <System.ComponentModel.DefaultValue(True)> _
  Public Property AdattaTesto() As Boolean
    Get
      Return m_atd
    End Get
    Set(ByVal value As Boolean)
      ' Default True, matching the constructor and its DefaultValue attribute.
      If m_atd <> value Then
        m_atd = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Indica lo stile di disposizione del testo.
  ''' </summary>
  <System.ComponentModel.Description("Stile di disposizione del testo.")> _
  <System.ComponentModel.Category("MideVan - Testo")> _
  Public Property StileDisposizioneTesto() As Cad.TipoDisposizioneTesto
    Get
      Return m_tdt
    End Get
    Set(ByVal value As Cad.TipoDisposizioneTesto)
      ' This enum property has no DefaultValue attribute; its default is handled by the
      ' Reset/ShouldSerialize pair below.
      If m_tdt <> value Then
        m_tdt = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Found by name through the ComponentModel Reset convention; it sets the field directly, so no
  ''' change is signalled from here.
  ''' </summary>
  Friend Sub ResetStileDisposizioneTesto()
    m_tdt = Cad.TipoDisposizioneTesto.Lettura
  End Sub

  Friend Function ShouldSerializeStileDisposizioneTesto() As Boolean
    ' True only when the layout differs from Lettura, the value set by the main constructor, so
    ' only non-default values are persisted by the designer.
    Return (m_tdt <> Cad.TipoDisposizioneTesto.Lettura)
  End Function

  ''' <summary>
  ''' Stabilisce il numero di decimali da utilizzare per il testo (nel caso di testo automatico).
  ''' </summary>
  <System.ComponentModel.Description("Numero di cifre decimali per il testo " & _
                                     "(nel caso di testo automatico).")> _
  <System.ComponentModel.DefaultValue(CByte(2))> _
  <System.ComponentModel.Category("MideVan - Testo")> _
  Public Property NumeroDecimali() As Byte
    Get
      Return m_tand
    End Get
    Set(ByVal value As Byte)
      If m_tand <> value Then
        m_tand = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

#End Region

#Region "Proprietà dell'asta"

  ''' <summary>
  ''' Scala che moltiplica il modulo del vettore, in dimensioni reali, per ottenere
  ''' la lunghezza dell'asta in dimensioni stile [mm, di solito].
  ''' </summary>
  <System.ComponentModel.Description("Scala che moltiplica il modulo del vettore, " & _
                                     "in dimensioni reali, " & _
                                     "per ottenere la lunghezza dell'asta, " & _
                                     "in dimensioni stile [mm, di solito].")> _
  <System.ComponentModel.Category("MideVan - Asta")> _
  <System.ComponentModel.DefaultValue(0.1)> _
  Public Property ScalaAstaDaModulo() As Double
    Get
      Return m_lsca
    End Get
    Set(ByVal value As Double)
      ' Exact Double comparison; the value is a multiplier from real modulus to style length.
      If m_lsca <> value Then
        m_lsca = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Lunghezza minima dell'asta in dimensioni stile [mm, di solito].
  ''' </summary>
  <System.ComponentModel.DefaultValue(2.0F)> _
  <System.ComponentModel.Category("MideVan - Asta")> _
  <System.ComponentModel.Description("Lunghezza minima dell'asta " & _
                                     "in dimensioni stile [mm, di solito].")> _
  Public Property LunghezzaMinAsta() As Single
    Get
      Return m_llmin
    End Get
    Set(ByVal value As Single)
      ' Only the stored limit changes here; whether it applies is governed by UsaLunghezzaMinAsta.
      If m_llmin <> value Then
        m_llmin = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stabilisce se utilizzare la lunghezza minima dell'asta.
  ''' </summary>
  <System.ComponentModel.Description("Stabilisce se utilizzare la lunghezza minima dell'asta.")> _
  <System.ComponentModel.Category("MideVan - Asta")> _
  <System.ComponentModel.DefaultValue(False)> _
  Public Property UsaLunghezzaMinAsta() As Boolean
    Get
      Return m_ullmin
    End Get
    Set(ByVal value As Boolean)
      ' Enables or disables the minimum-length limit without touching its value.
      If m_ullmin <> value Then
        m_ullmin = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Lunghezza massima dell'asta in dimensioni stile [mm, di solito].
  ''' </summary>
  <System.ComponentModel.DefaultValue(40.0F)> _
  <System.ComponentModel.Description("Lunghezza massima dell'asta " & _
                                     "in dimensioni stile [mm, di solito].")> _
  <System.ComponentModel.Category("MideVan - Asta")> _
  Public Property LunghezzaMaxAsta() As Single
    Get
      Return m_llmax
    End Get
    Set(ByVal value As Single)
      ' Only the stored limit changes here; whether it applies is governed by UsaLunghezzaMaxAsta.
      If m_llmax <> value Then
        m_llmax = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stabilisce se utilizzare la lunghezza massima dell'asta.
  ''' </summary>
  <System.ComponentModel.DefaultValue(False)> _
  <System.ComponentModel.Category("MideVan - Asta")> _
  <System.ComponentModel.Description("Stabilisce se utilizzare la lunghezza massima dell'asta.")> _
  Public Property UsaLunghezzaMaxAsta() As Boolean
    Get
      Return m_ullmax
    End Get
    Set(ByVal value As Boolean)
      ' Enables or disables the maximum-length limit without touching its value.
      If m_ullmax <> value Then
        m_ullmax = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

#End Region

#Region "Proprietà della freccia"

  ''' <summary>
  ''' Dimensioni della punta della freccia in dimensioni stile [mm, di solito].
  ''' </summary>
  <System.ComponentModel.DefaultValue(2.0F)> _
  <System.ComponentModel.Description("Dimensioni della punta della freccia " & _
                                     "in dimensioni stile [mm, di solito].")> _
  <System.ComponentModel.Category("MideVan - Freccia")> _
  Public Property DimensioniPuntaFreccia() As Single
    Get
      Return m_dpf
    End Get
    Set(ByVal value As Single)
      ' Arrowhead size in style units, default 2.0 like the minimum shaft length.
      If m_dpf <> value Then
        m_dpf = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stile della punta della freccia.
  ''' </summary>
  <System.ComponentModel.Description("Stile della punta della freccia.")> _
  <System.ComponentModel.Category("MideVan - Freccia")> _
  Public Property StilePuntaFreccia() As Cad.TipoPuntaFreccia
    Get
      Return m_tpf
    End Get
    Set(ByVal value As Cad.TipoPuntaFreccia)
      ' Exact enum comparison; only a different head type signals a change.
      If m_tpf <> value Then
        m_tpf = value

        SegnalaStileCambiato()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Found by name through the ComponentModel Reset convention; it restores FrecciaPiena without
  ''' calling SegnalaStileCambiato.
  ''' </summary>
  Friend Sub ResetStilePuntaFreccia()
    m_tpf = Cad.TipoPuntaFreccia.FrecciaPiena
  End Sub

  ''' <summary>
  ''' True only when the head type differs from FrecciaPiena, the constructor default.
  ''' </summary>
  Friend Function ShouldSerializeStilePuntaFreccia() As Boolean
    Return (m_tpf <> Cad.TipoPuntaFreccia.FrecciaPiena)
  End Function

#End Region

End Class

''' <summary>
''' Stili vettore dell'insieme degli stili di un disegno: la classe dello stile è di questo
''' progetto, così lo crea qui e lo inserisce con CadInsStili.Aggiungi.
''' </summary>
Public Module CadInsStiliVettore

  ''' <summary>
  ''' Aggiunge uno stile vettore con testo di altezza alt e carattere nf; con attiva diventa lo
  ''' stile vettore attivo.
  ''' </summary>
  <System.Runtime.CompilerServices.Extension()> _
  Public Function AggiungiStileVettore(ByVal stili As CadInsStili, ByVal alt As Single, ByVal nf As String, ByVal attiva As Boolean) As CadStileVettore
    ' Builds the style unprotected (the public constructor makes it protected), then writes height
    ' and font directly into the glyph created by the constructor before handing the style to the
    ' collection.
    Dim st As New CadStileVettore(String.Empty, -1, True, False)
    st.Testo.Altezza = alt
    st.Testo.NomeFont = nf
    ' Registration happens after the text is configured, so the collection receives the finished
    ' style; attiva decides whether it becomes the active vector style.
    stili.Aggiungi(st, attiva)
    Return st
  End Function

  ''' <summary>
  ''' Come sopra, con il nome dello stile.
  ''' </summary>
  <System.Runtime.CompilerServices.Extension()> _
  Public Function AggiungiStileVettore(ByVal stili As CadInsStili, ByVal nome As String, ByVal alt As Single, ByVal nf As String, ByVal attiva As Boolean) As CadStileVettore
    ' Same steps as the overload above, except that the caller supplies the style name instead of
    ' an empty string.
    Dim st As New CadStileVettore(nome, -1, True, False)
    st.Testo.Altezza = alt
    st.Testo.NomeFont = nf
    stili.Aggiungi(st, attiva)
    Return st
  End Function

End Module

End Namespace
