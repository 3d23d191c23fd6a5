''' <summary>
''' Classificazione di un terreno secondo il sistema unificato (USCS): il sottogruppo determina la
''' categoria (grana grossa, grana fine, altamente organico).
''' </summary>
<Serializable()> _
Public Structure GeoClasseTerreno
  Implements IXmlConvertibile

  ''' <summary>Categorie del sistema unificato.</summary>
  <Serializable()> Public Enum SUCategoria
    Indefinito
    TerraAGranaGrossa
    TerraAGranaFine
    TerraAltamenteOrganica
  End Enum

  ''' <summary>Sottogruppi del sistema unificato.</summary>
  <Serializable()> Public Enum SUSottoGruppo
    ''' <summary>
    ''' Indefinito is the first member, so it has the value 0. A GeoClasseTerreno that was never
    ''' given a subgroup therefore reads as Indefinito, with category Indefinito and the description
    ''' "terreno non classificato". ConvertiInXml stores these members as integers, so reordering
    ''' them changes the meaning of saved files.
    ''' </summary>
    Indefinito
    GW
    GP
    GM
    GC
    SW
    SP
    SM
    SC
    ML
    CL
    OL
    MH
    CH
    OH
    Pt
  End Enum

  ''' <summary>
  ''' The only state of the structure: category, equality, hash code and XML form all derive from
  ''' this field.
  ''' </summary>
  Private m_sg As SUSottoGruppo

  Public Sub New(ByVal sg As SUSottoGruppo)
    m_sg = sg
  End Sub

  ''' <summary>Ghiaia di media qualità (GP).</summary>
  Public Shared ReadOnly Property ClasseGhiaiaMedia As GeoClasseTerreno
    Get
      ' Each read builds a new value; since this is a structure, changing Sottogruppo on the
      ' returned copy does not affect later reads.
      Return New GeoClasseTerreno(SUSottoGruppo.GP)
    End Get
  End Property

  ''' <summary>Sabbia di media qualità (SP).</summary>
  Public Shared ReadOnly Property ClasseSabbiaMedia As GeoClasseTerreno
    Get
      Return New GeoClasseTerreno(SUSottoGruppo.SP)
    End Get
  End Property

  ''' <summary>Argilla di media plasticità (CL).</summary>
  Public Shared ReadOnly Property ClasseArgillaMedia As GeoClasseTerreno
    Get
      Return New GeoClasseTerreno(SUSottoGruppo.CL)
    End Get
  End Property

  Public Property Sottogruppo As SUSottoGruppo
    Get
      Return m_sg
    End Get
    Set(ByVal value As SUSottoGruppo)
      m_sg = value
    End Set
  End Property

  ''' <summary>Categoria del sottogruppo.</summary>
  Public ReadOnly Property Categoria As SUCategoria
    Get
      ' Computed on each read rather than stored, so it always follows the current Sottogruppo.
      Return CategoriaSottoGruppo(m_sg)
    End Get
  End Property

  Public Shared Function CategoriaSottoGruppo(ByVal sg As SUSottoGruppo) As SUCategoria
    ' The eight G* and S* codes are coarse-grained, the six M/C/O codes are fine-grained and Pt is
    ' highly organic. Case Else covers Indefinito and any integer that is not a member, for
    ' example one cast from an XML attribute.
    Select Case sg
      Case SUSottoGruppo.GW, SUSottoGruppo.GP, SUSottoGruppo.GM, SUSottoGruppo.GC, _
           SUSottoGruppo.SW, SUSottoGruppo.SP, SUSottoGruppo.SM, SUSottoGruppo.SC
        Return SUCategoria.TerraAGranaGrossa
      Case SUSottoGruppo.ML, SUSottoGruppo.CL, SUSottoGruppo.OL, SUSottoGruppo.MH, SUSottoGruppo.CH, SUSottoGruppo.OH
        Return SUCategoria.TerraAGranaFine
      Case SUSottoGruppo.Pt
        Return SUCategoria.TerraAltamenteOrganica
      Case Else
        Return SUCategoria.Indefinito
    End Select
  End Function

  ''' <summary>
  ''' Descrizione del sottogruppo: breve (solo il nome del terreno) o completa (sigla e
  ''' descrizione).
  ''' </summary>
  Public Shared Function DescrizioneSottoGruppo(ByVal sg As SUSottoGruppo, ByVal breve As Boolean) As String
    Dim d As String
    Select Case sg
      Case SUSottoGruppo.GW : d = "ghiaia ben assortita"
      Case SUSottoGruppo.GP : d = "ghiaia poco assortita"
      Case SUSottoGruppo.GM : d = "ghiaia limosa"
      Case SUSottoGruppo.GC : d = "ghiaia argillosa"
      Case SUSottoGruppo.SW : d = "sabbia ben assortita"
      Case SUSottoGruppo.SP : d = "sabbia poco assortita"
      Case SUSottoGruppo.SM : d = "sabbia limosa"
      Case SUSottoGruppo.SC : d = "sabbia argillosa"
      Case SUSottoGruppo.ML : d = "limo inorganico di bassa plasticità"
      Case SUSottoGruppo.CL : d = "argilla inorganica di bassa o media plasticità"
      Case SUSottoGruppo.OL : d = "limo organico di bassa plasticità"
      Case SUSottoGruppo.MH : d = "limo inorganico di alta plasticità"
      Case SUSottoGruppo.CH : d = "argilla inorganica di alta plasticità"
      Case SUSottoGruppo.OH : d = "argilla organica di media o alta plasticità"
      Case SUSottoGruppo.Pt : d = "torba"
      ' Also reached by integers outside the enum that were read from XML.
      Case Else : d = "terreno non classificato"
    End Select
    ' Indefinito never gets a code prefix, even when breve is False.
    If breve OrElse sg = SUSottoGruppo.Indefinito Then Return d
    ' For example, CL with breve False gives "CL - argilla inorganica di bassa o media
    ' plasticità". An undefined value such as 99 formats as "99 - terreno non classificato",
    ' because Enum.ToString falls back to the number.
    Return String.Format("{0} - {1}", sg, d)
  End Function

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' Nothing and boxed values of other types, GeoClasseRoccia included, are never equal.
    If Not (TypeOf obj Is GeoClasseTerreno) Then Return False
    Return m_sg = CType(obj, GeoClasseTerreno).m_sg
  End Function

  Public Overrides Function GetHashCode() As Integer
    ' Hashes only m_sg, so it stays consistent with Equals and the = operator.
    Return m_sg.GetHashCode()
  End Function

  Public Shared Operator =(ByVal a As GeoClasseTerreno, ByVal b As GeoClasseTerreno) As Boolean
    Return a.m_sg = b.m_sg
  End Operator

  Public Shared Operator <>(ByVal a As GeoClasseTerreno, ByVal b As GeoClasseTerreno) As Boolean
    Return a.m_sg <> b.m_sg
  End Operator

  Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    wrt.WriteStartElement("GeoClasseTerreno", ns_uri)
    ' "versione" is written as the first attribute because ConvertiDaXml requires it to be first.
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    ' Stores the subgroup as its integer enum value, not its name.
    wrt.WriteAttributeString("sg", ns_uri, XmlConvert.ToString(CInt(m_sg)))
    wrt.WriteEndElement()
  End Sub

  Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    ' The reader must be positioned on the GeoClasseTerreno element itself; any other node or name
    ' throws.
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoClasseTerreno" Then Throw New ErrXmlConvNomeElementoException("GeoClasseTerreno", rdr.LocalName)
    ' Only the first attribute is accepted as the version, matching the order ConvertiInXml
    ' writes.
    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoClasseTerreno", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoClasseTerreno", rdr.Value)
    ' Unknown attributes are ignored. If "sg" is absent, m_sg keeps whatever value it had before
    ' the call. Integers that are not members are cast without a check.
    Do While rdr.MoveToNextAttribute()
      If rdr.LocalName = "sg" Then m_sg = CType(XmlConvert.ToInt32(rdr.Value), SUSottoGruppo)
    Loop
    ' Returns from the attribute to the element, so Skip moves past the whole element and any
    ' content, leaving the reader on the following node.
    rdr.MoveToElement()
    rdr.Skip()
  End Sub

End Structure

''' <summary>
''' Classificazione di un ammasso roccioso: classe di resistenza della roccia intatta e stato di
''' fratturazione.
''' </summary>
<Serializable()> _
Public Structure GeoClasseRoccia
  Implements IXmlConvertibile

  ''' <summary>Classi di resistenza a compressione monoassiale (ISRM).</summary>
  <Serializable()> Public Enum CRClasseResistenza
    ''' <summary>
    ''' MoltoBassa has the value 0, so a default GeoClasseRoccia is MoltoBassa and Intatta.
    ''' </summary>
    MoltoBassa
    Bassa
    Media
    Alta
    MoltoAlta
  End Enum

  ''' <summary>Stato di fratturazione dell'ammasso.</summary>
  <Serializable()> Public Enum CRClasseContinuita
    Intatta
    PocoFratturata
    Fratturata
    MoltoFratturata
    CompletamenteFratturata
  End Enum

  ''' <summary>
  ''' Equality, hash code and XML use exactly these two fields.
  ''' </summary>
  Private m_res As CRClasseResistenza
  Private m_con As CRClasseContinuita

  Public Sub New(ByVal res As CRClasseResistenza, ByVal con As CRClasseContinuita)
    m_res = res
    m_con = con
  End Sub

  ''' <summary>Roccia di media resistenza, fratturata.</summary>
  Public Shared ReadOnly Property ClasseRocciaMediaResistenza As GeoClasseRoccia
    Get
      ' A new value on each read, like the soil presets.
      Return New GeoClasseRoccia(CRClasseResistenza.Media, CRClasseContinuita.Fratturata)
    End Get
  End Property

  Public Property ClasseResistenza As CRClasseResistenza
    Get
      Return m_res
    End Get
    Set(ByVal value As CRClasseResistenza)
      m_res = value
    End Set
  End Property

  Public Property ClasseContinuita As CRClasseContinuita
    Get
      Return m_con
    End Get
    Set(ByVal value As CRClasseContinuita)
      m_con = value
    End Set
  End Property

  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If Not (TypeOf obj Is GeoClasseRoccia) Then Return False
    Dim o As GeoClasseRoccia = CType(obj, GeoClasseRoccia)
    ' Both classes must match; equal strength with different fracturing is not equal.
    Return m_res = o.m_res AndAlso m_con = o.m_con
  End Function

  Public Overrides Function GetHashCode() As Integer
    ' Strength times 16 plus continuity. For example, Media (2) and Fratturata (2) give 2*16+2 =
    ' 34. While continuity stays below 16, distinct pairs give distinct hashes.
    Return CInt(m_res) * 16 + CInt(m_con)
  End Function

  Public Shared Operator =(ByVal a As GeoClasseRoccia, ByVal b As GeoClasseRoccia) As Boolean
    Return a.m_res = b.m_res AndAlso a.m_con = b.m_con
  End Operator

  Public Shared Operator <>(ByVal a As GeoClasseRoccia, ByVal b As GeoClasseRoccia) As Boolean
    ' Defined through = so the two operators cannot disagree.
    Return Not (a = b)
  End Operator

  Public Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
    wrt.WriteStartElement("GeoClasseRoccia", ns_uri)
    wrt.WriteAttributeString("versione", ns_uri, "1.0")
    ' Both classes are written as integer enum values after the version.
    wrt.WriteAttributeString("res", ns_uri, XmlConvert.ToString(CInt(m_res)))
    wrt.WriteAttributeString("con", ns_uri, XmlConvert.ToString(CInt(m_con)))
    wrt.WriteEndElement()
  End Sub

  Public Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
    If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoClasseRoccia" Then Throw New ErrXmlConvNomeElementoException("GeoClasseRoccia", rdr.LocalName)
    If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoClasseRoccia", "versione")
    If rdr.Value <> "1.0" Then Throw New ErrXmlConvVersioneException("GeoClasseRoccia", rdr.Value)
    ' Attributes may follow "versione" in any order. A missing "res" or "con" leaves the previous
    ' value of that field unchanged, and unknown names are ignored.
    Do While rdr.MoveToNextAttribute()
      Select Case rdr.LocalName
        Case "res" : m_res = CType(XmlConvert.ToInt32(rdr.Value), CRClasseResistenza)
        Case "con" : m_con = CType(XmlConvert.ToInt32(rdr.Value), CRClasseContinuita)
      End Select
    Loop
    ' Back on the element so Skip consumes the whole element, as in GeoClasseTerreno.
    rdr.MoveToElement()
    rdr.Skip()
  End Sub

End Structure
