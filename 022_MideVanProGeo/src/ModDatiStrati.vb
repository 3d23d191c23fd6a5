Imports System.Xml

''' <summary>
''' Dati comuni ai modelli ProGeo che poggiano su una stratigrafia: strati orizzontali (quote di
''' sommità Z0 e di base Z1, dal più alto) con i parametri geotecnici, e falde (superficie Z0 e
''' base Z1). Le quote sono verso l'alto; i pesi di volume sono quelli secco (Gd) e saturo (Gt).
''' </summary>
<Serializable()> _
Public MustInherit Class ModDatiStrati
    Inherits ModDati

    ''' <summary>Peso di volume dell'acqua delle falde.</summary>
    Public Const PesoDiVolumeAcqua As Double = 0.000981

    ''' <summary>
    ''' One horizontal layer, with Z0 as its top and Z1 as its base. A layer with Z1 above Z0 is
    ''' never matched by StrIndiceQuota and adds no weight in TensioneVerticale. Unset parameters
    ''' keep these field defaults: for example Fi 30, OCR 1, and Coe, Su, Qu and RQD at zero.
    ''' </summary>
    <Serializable()> _
    Friend NotInheritable Class Strato
        Public Nome As String = String.Empty
        Public Z0 As Double
        Public Z1 As Double
        Public Tipo As Geo.TipoTerreno = Geo.TipoTerreno.Terreno
        Public ClasseTerreno As GeoClasseTerreno.SUSottoGruppo = GeoClasseTerreno.SUSottoGruppo.SP
        Public ClasseRocciaRes As GeoClasseRoccia.CRClasseResistenza = GeoClasseRoccia.ClasseRocciaMediaResistenza.ClasseResistenza
        Public ClasseRocciaCon As GeoClasseRoccia.CRClasseContinuita = GeoClasseRoccia.ClasseRocciaMediaResistenza.ClasseContinuita
        Public Coe As Double
        Public Fi As Double = 30.0
        Public Su As Double
        Public Qu As Double
        Public Gd As Double = 0.0018
        Public Gt As Double = 0.002
        Public OCR As Double = 1.0
        Public RQD As Double
    End Class

    ''' <summary>
    ''' One aquifer, with Z0 as its water surface and Z1 as its base. An aquifer with Attiva set to
    ''' False is skipped by QuotaFalda, so it does not affect the stresses.
    ''' </summary>
    <Serializable()> _
    Friend NotInheritable Class Falda
        Public Attiva As Boolean = True
        Public Z0 As Double
        Public Z1 As Double
    End Class

    ''' <summary>
    ''' Layers in index order from the top: StrAggiungi appends at the bottom and chains the new top
    ''' to the previous base. Reading XML appends in document order, so the index order is the order
    ''' of the Strato elements.
    ''' </summary>
    Friend m_str As New List(Of Strato)
    ''' <summary>
    ''' Aquifers are kept in list order but nothing depends on that order. QuotaFalda scans them all
    ''' and keeps the highest qualifying surface.
    ''' </summary>
    Friend m_fal As New List(Of Falda)

#Region "Strati"
    Public Property StrNumero() As Integer
        Get
            Return m_str.Count
        End Get
        Set(ByVal value As Integer)
            Controlla(value >= 0, "Il numero degli strati non può essere negativo.")
            ' Math.Max clamps the target to zero, so a negative count that gets past the check
            ' empties the list instead of looping forever. Shrinking always drops layers from the
            ' bottom.
            While m_str.Count > Math.Max(value, 0)
                m_str.RemoveAt(m_str.Count - 1)
            End While
            While m_str.Count < value
                ' Added layers come from StrAggiungi, so each one starts with zero thickness at
                ' the base of the layer above it.
                StrAggiungi()
            End While
        End Set
    End Property
    ''' <summary>Accoda uno strato che parte dalla base dell'ultimo.</summary>
    Public Sub StrAggiungi()
        Dim s As New Strato
        ' The first layer keeps Z0 = Z1 = 0. Later layers get Z0 = Z1 = previous Z1. For example,
        ' after a layer from 0 to -3, the new one spans -3 to -3 until StrZ1 is set.
        If m_str.Count > 0 Then
            s.Z0 = m_str(m_str.Count - 1).Z1
            s.Z1 = s.Z0
        End If
        m_str.Add(s)
    End Sub
    Public Sub StrSvuota()
        m_str.Clear()
    End Sub
    Public Property StrNome(ByVal i As Integer) As String
        Get
            Return m_str(i).Nome
        End Get
        Set(ByVal value As String)
            ' A null name is stored as an empty string, so Nome is never Nothing.
            m_str(i).Nome = If(value, String.Empty)
        End Set
    End Property
    Public Property StrZ0(ByVal i As Integer) As Double
        Get
            Return m_str(i).Z0
        End Get
        Set(ByVal value As Double)
            m_str(i).Z0 = value
        End Set
    End Property
    Public Property StrZ1(ByVal i As Integer) As Double
        Get
            Return m_str(i).Z1
        End Get
        Set(ByVal value As Double)
            m_str(i).Z1 = value
        End Set
    End Property
    Public Property StrTipo(ByVal i As Integer) As Geo.TipoTerreno
        Get
            Return m_str(i).Tipo
        End Get
        Set(ByVal value As Geo.TipoTerreno)
            m_str(i).Tipo = value
        End Set
    End Property
    ''' <summary>
    ''' Only the subgroup is stored, and the getter builds a new object each time. Changing the
    ''' returned object has no effect on the layer unless it is assigned back.
    ''' </summary>
    Public Property StrClasseTerreno(ByVal i As Integer) As GeoClasseTerreno
        Get
            Return New GeoClasseTerreno(m_str(i).ClasseTerreno)
        End Get
        Set(ByVal value As GeoClasseTerreno)
            m_str(i).ClasseTerreno = value.Sottogruppo
        End Set
    End Property
    ''' <summary>
    ''' Resistance and continuity classes are stored separately and recombined into a new object on
    ''' each read. The same rule applies: the value must be assigned back to take effect.
    ''' </summary>
    Public Property StrClasseRoccia(ByVal i As Integer) As GeoClasseRoccia
        Get
            Return New GeoClasseRoccia(m_str(i).ClasseRocciaRes, m_str(i).ClasseRocciaCon)
        End Get
        Set(ByVal value As GeoClasseRoccia)
            m_str(i).ClasseRocciaRes = value.ClasseResistenza
            m_str(i).ClasseRocciaCon = value.ClasseContinuita
        End Set
    End Property
    Public Property StrCoe(ByVal i As Integer) As Double
        Get
            Return m_str(i).Coe
        End Get
        Set(ByVal value As Double)
            Controlla(value >= 0.0, "La coesione non può essere negativa.")
            m_str(i).Coe = value
        End Set
    End Property
    Public Property StrFi(ByVal i As Integer) As Double
        Get
            Return m_str(i).Fi
        End Get
        Set(ByVal value As Double)
            ' 90 degrees is excluded. The angle is later passed through Math.Tan when design
            ' values are derived from it.
            Controlla(value >= 0.0 AndAlso value < 90.0, "L'angolo di resistenza al taglio deve essere tra 0° e 90°.")
            m_str(i).Fi = value
        End Set
    End Property
    Public Property StrSu(ByVal i As Integer) As Double
        Get
            Return m_str(i).Su
        End Get
        Set(ByVal value As Double)
            Controlla(value >= 0.0, "La resistenza non drenata non può essere negativa.")
            m_str(i).Su = value
        End Set
    End Property
    Public Property StrQu(ByVal i As Integer) As Double
        Get
            Return m_str(i).Qu
        End Get
        Set(ByVal value As Double)
            m_str(i).Qu = value
        End Set
    End Property
    Public Property StrGd(ByVal i As Integer) As Double
        Get
            Return m_str(i).Gd
        End Get
        Set(ByVal value As Double)
            ' Dry and saturated unit weights must be strictly positive. Zero is rejected, unlike
            ' cohesion and undrained strength, which accept zero.
            Controlla(value > 0.0, "Il peso di volume deve essere positivo.")
            m_str(i).Gd = value
        End Set
    End Property
    Public Property StrGt(ByVal i As Integer) As Double
        Get
            Return m_str(i).Gt
        End Get
        Set(ByVal value As Double)
            Controlla(value > 0.0, "Il peso di volume deve essere positivo.")
            m_str(i).Gt = value
        End Set
    End Property
    Public Property StrOCR(ByVal i As Integer) As Double
        Get
            Return m_str(i).OCR
        End Get
        Set(ByVal value As Double)
            m_str(i).OCR = value
        End Set
    End Property
    Public Property StrRQD(ByVal i As Integer) As Double
        Get
            Return m_str(i).RQD
        End Get
        Set(ByVal value As Double)
            m_str(i).RQD = value
        End Set
    End Property

    ''' <summary>
    ''' Sostituisce strati e falde con quelli della stratigrafia ctl (strati dalla quota z0 in giù,
    ''' ciascuno con la sua altezza).
    ''' </summary>
    Public Sub StrCopiaDatiCtl(ByVal ctl As CtlStratigrafia)
        Dim z0, z1 As Double
        ' The existing layers and aquifers are discarded first, so the result mirrors the control
        ' exactly.
        m_str.Clear()
        For i As Integer = 0 To ctl.StrNumero - 1
            Dim c As CtlStrato = ctl.Strato(i)
            Dim s As New Strato
            ' QuoteStrato returns the top and base of layer i through its ByRef arguments.
            ctl.QuoteStrato(i, z0, z1)
            s.Z0 = z0
            s.Z1 = z1
            s.Nome = c.Nome
            s.Tipo = c.Classe
            s.ClasseTerreno = c.ClasseTerreno.Sottogruppo
            s.ClasseRocciaRes = c.ClasseRoccia.ClasseResistenza
            s.ClasseRocciaCon = c.ClasseRoccia.ClasseContinuita
            ' Each parameter is copied only when its flag marks it as defined. Otherwise the layer
            ' keeps the Strato field default, for example Fi 30. Fields are written directly, so
            ' the range checks in the property setters are not applied here.
            If c.CoeDef Then s.Coe = c.Coe
            If c.FiDef Then s.Fi = c.Fi
            If c.SuDef Then s.Su = c.Su
            If c.QuDef Then s.Qu = c.Qu
            If c.RQDDef Then s.RQD = c.RQD
            If c.GdDef Then s.Gd = c.Gd
            If c.GtDef Then s.Gt = c.Gt
            If c.OCRDef Then s.OCR = c.OCR
            m_str.Add(s)
        Next
        m_fal.Clear()
        For i As Integer = 0 To ctl.FalNumero - 1
            ' Copied aquifers take the Falda default and are therefore all active.
            Dim f As New Falda
            f.Z0 = ctl.Falda(i).z0
            f.Z1 = ctl.Falda(i).z1
            m_fal.Add(f)
        Next
    End Sub
#End Region

#Region "Falde"
    Public Property FalNumero() As Integer
        Get
            Return m_fal.Count
        End Get
        Set(ByVal value As Integer)
            ' As with StrNumero, a negative value empties the list. New aquifers are active with
            ' Z0 = Z1 = 0.
            While m_fal.Count > Math.Max(value, 0)
                m_fal.RemoveAt(m_fal.Count - 1)
            End While
            While m_fal.Count < value
                m_fal.Add(New Falda)
            End While
        End Set
    End Property
    Public Sub FalSvuota()
        m_fal.Clear()
    End Sub
    Public Property FalAttiva(ByVal i As Integer) As Boolean
        Get
            Return m_fal(i).Attiva
        End Get
        Set(ByVal value As Boolean)
            m_fal(i).Attiva = value
        End Set
    End Property
    Public Property FalZ0(ByVal i As Integer) As Double
        Get
            Return m_fal(i).Z0
        End Get
        Set(ByVal value As Double)
            m_fal(i).Z0 = value
        End Set
    End Property
    Public Property FalZ1(ByVal i As Integer) As Double
        Get
            Return m_fal(i).Z1
        End Get
        Set(ByVal value As Double)
            m_fal(i).Z1 = value
        End Set
    End Property
#End Region

#Region "Tensioni"
    ''' <summary>Indice dello strato che contiene la quota z (-1 se nessuno).</summary>
    Public Function StrIndiceQuota(ByVal z As Double) As Integer
        ' The first pass uses the half-open range (Z1, Z0], so a level on a shared boundary goes
        ' to the lower layer. With layers 0..-2 and -2..-5, z = -2 returns index 1.
        For i As Integer = 0 To m_str.Count - 1
            If z <= m_str(i).Z0 AndAlso z > m_str(i).Z1 Then Return i
        Next
        ' The second pass includes the base, which catches the base of the deepest layer (z = -5
        ' above returns 1) and zero-thickness layers.
        For i As Integer = 0 To m_str.Count - 1
            If z <= m_str(i).Z0 AndAlso z >= m_str(i).Z1 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Quota della superficie della falda attiva più alta che arriva alla quota z
    ''' (Double.NegativeInfinity se non ce n'è).
    ''' </summary>
    Public Function QuotaFalda(ByVal z As Double) As Double
        Dim zf As Double = Double.NegativeInfinity
        For Each f As Falda In m_fal
            ' An active aquifer qualifies when its base is at or below z; its surface does not
            ' have to reach z. With aquifers (-1, -10) and (-3, -4), z = -6 gives -1, because the
            ' second aquifer's base -4 lies above z.
            If f.Attiva AndAlso f.Z1 <= z AndAlso f.Z0 > zf Then zf = f.Z0
        Next
        Return zf
    End Function

    ''' <summary>
    ''' Tensione verticale alla quota z dovuta al peso degli strati sovrastanti (saturi sotto la
    ''' falda): totale, o efficace togliendo la pressione dell'acqua.
    ''' </summary>
    Public Function TensioneVerticale(ByVal z As Double, ByVal efficace As Boolean) As Double
        Dim zf As Double = QuotaFalda(z)
        Dim sv As Double = 0.0
        For Each s As Strato In m_str
            Dim za As Double = s.Z0
            ' Only the part of the layer above z counts. When zb >= za, the layer lies wholly
            ' below z or has no thickness, so it is skipped.
            Dim zb As Double = Math.Max(s.Z1, z)
            If zb >= za Then Continue For
            'parte sopra la falda (peso secco) e parte sotto (peso saturo)
            Dim zm As Double = Math.Min(Math.Max(zf, zb), za)
            ' Worked example: layer 0..-10 with Gd 0.0018 and Gt 0.002, water at -2, z = -5. Then
            ' zm = -2, and sv = 0.0018*2 + 0.002*3 = 0.0096.
            sv += s.Gd * (za - zm) + s.Gt * (zm - zb)
        Next
        ' Pore pressure is subtracted only when the water surface is above z. In the example it
        ' removes 0.000981*3, giving 0.006657. The result is clamped at zero.
        If efficace AndAlso zf > z Then sv -= PesoDiVolumeAcqua * (zf - z)
        Return Math.Max(sv, 0.0)
    End Function
#End Region

#Region "Copia e XML"
    ''' <summary>Copia strati e falde in d.</summary>
    Protected Sub CopiaStrati(ByVal d As ModDatiStrati)
        d.ControllaOgniDatoInserito = Me.ControllaOgniDatoInserito
        ' d gets new lists rather than references to this model's lists, so adding or removing
        ' layers in either model leaves the other unchanged.
        d.m_str = New List(Of Strato)
        For Each s As Strato In m_str
            d.m_str.Add(XmlCampi.Copia(s))
        Next
        d.m_fal = New List(Of Falda)
        For Each f As Falda In m_fal
            d.m_fal.Add(XmlCampi.Copia(f))
        Next
    End Sub

    ''' <summary>
    ''' All layers are written before all aquifers, and each group in list order. Reading dispatches
    ''' on the element name, so either order is accepted back.
    ''' </summary>
    Protected Sub ScriviStratiXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        For Each s As Strato In m_str
            XmlCampi.Scrivi(wrt, ns_uri, "Strato", s)
        Next
        For Each f As Falda In m_fal
            XmlCampi.Scrivi(wrt, ns_uri, "Falda", f)
        Next
    End Sub

    ''' <summary>Legge l'elemento corrente se è uno strato o una falda; falso altrimenti.</summary>
    Protected Function LeggiStratiXml(ByVal rdr As XmlReader) As Boolean
        Select Case rdr.LocalName
            Case "Strato"
                Dim s As New Strato
                XmlCampi.Leggi(rdr, "Strato", s)
                ' Elements are appended, not replaced. Reading into a model that already has
                ' layers or aquifers adds to them, so the lists should be emptied with StrSvuota
                ' and FalSvuota first.
                m_str.Add(s)
            Case "Falda"
                Dim f As New Falda
                XmlCampi.Leggi(rdr, "Falda", f)
                m_fal.Add(f)
            Case Else
                ' False tells the caller that the element belongs to some other part of the model
                ' and has not been consumed.
                Return False
        End Select
        Return True
    End Function
#End Region

End Class
