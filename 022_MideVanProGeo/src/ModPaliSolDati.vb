Imports System.Xml

''' <summary>
''' Dati di IS PaliSol: pali (testa in X0, Y0, Z0, diametro, lunghezza, inclinazione teta e azimut
''' beta in gradi, testa incernierata, modulo elastico e coefficiente di Poisson), terreno (modulo
''' di taglio alla testa, suo incremento con la profondità, coefficiente di Poisson) e
''' sollecitazioni (Nz, Mx, My, Tx, Ty) nel punto SolX0, SolY0, SolZ0.
''' </summary>
<Serializable()> _
Public NotInheritable Class ModPaliSolDati
    Inherits ModDati

    ''' <summary>
    ''' One pile's data, kept as public fields and handed whole to XmlCampi for copying, writing and
    ''' reading. The defaults are a pile 60 cm across and 1200 cm long with modulus 300000 daN/cm²,
    ''' so a newly added pile already passes the positive checks in Calcola.
    ''' </summary>
    <Serializable()> _
    Friend NotInheritable Class Palo
        Public Diametro As Double = 60.0
        Public Lunghezza As Double = 1200.0
        Public X0, Y0, Z0 As Double
        Public Beta As Double
        Public Teta As Double
        Public Incernierato As Boolean
        Public CoeffPoisson As Double = 0.15
        Public ModEl As Double = 300000.0
    End Class

    ''' <summary>
    ''' One load case; its position in m_sol is the index j used by the Sol properties and by the
    ''' results.
    ''' </summary>
    <Serializable()> _
    Friend NotInheritable Class Sollecitazione
        Public Nome As String = String.Empty
        Public Nz, Mx, My, Tx, Ty As Double
    End Class

    ''' <summary>
    ''' Settings held once per dataset: the load point and the soil parameters. They are written on
    ''' the opening ModPaliSolDati element rather than as a child element.
    ''' </summary>
    <Serializable()> _
    Private NotInheritable Class Generali
        Public SolX0, SolY0, SolZ0 As Double
        Public TerModG As Double = 200.0
        Public TerDeltaModG As Double = 0.0
        Public TerCoeffPoisson As Double = 0.3
    End Class

    ''' <summary>
    ''' The position of a pile in m_pal is the index i used by every Pal property.
    ''' ModPaliSolRisultati uses the same index for its j * PalNumero + i keys.
    ''' </summary>
    Private m_g As New Generali
    Private m_pal As New List(Of Palo)
    Private m_sol As New List(Of Sollecitazione)

#Region "Pali"
    ''' <summary>
    ''' Resizes from the end only, so surviving piles keep their index and data. Example: with 3
    ''' piles, setting 5 appends two default piles, and setting 1 removes the last two. A negative
    ''' value empties the list, because the first loop trims down to Math.Max(value, 0) and the
    ''' second loop never runs.
    ''' </summary>
    Public Property PalNumero() As Integer
        Get
            Return m_pal.Count
        End Get
        Set(ByVal value As Integer)
            While m_pal.Count > Math.Max(value, 0)
                m_pal.RemoveAt(m_pal.Count - 1)
            End While
            While m_pal.Count < value
                m_pal.Add(New Palo)
            End While
        End Set
    End Property
    ''' <summary>
    ''' The indexed Pal properties read and write the List entry directly, so an i outside 0 to
    ''' PalNumero - 1 raises the List's out-of-range exception. Values are not checked here; Calcola
    ''' rejects a non-positive diameter, length or modulus before computing.
    ''' </summary>
    Public Property PalDiametro(ByVal i As Integer) As Double
        Get
            Return m_pal(i).Diametro
        End Get
        Set(ByVal value As Double)
            m_pal(i).Diametro = value
        End Set
    End Property
    Public Property PalLunghezza(ByVal i As Integer) As Double
        Get
            Return m_pal(i).Lunghezza
        End Get
        Set(ByVal value As Double)
            m_pal(i).Lunghezza = value
        End Set
    End Property
    Public Property PalX0(ByVal i As Integer) As Double
        Get
            Return m_pal(i).X0
        End Get
        Set(ByVal value As Double)
            m_pal(i).X0 = value
        End Set
    End Property
    Public Property PalY0(ByVal i As Integer) As Double
        Get
            Return m_pal(i).Y0
        End Get
        Set(ByVal value As Double)
            m_pal(i).Y0 = value
        End Set
    End Property
    Public Property PalZ0(ByVal i As Integer) As Double
        Get
            Return m_pal(i).Z0
        End Get
        Set(ByVal value As Double)
            m_pal(i).Z0 = value
        End Set
    End Property
    ''' <summary>Azimut in pianta dell'inclinazione del palo [°].</summary>
    Public Property PalBeta(ByVal i As Integer) As Double
        Get
            Return m_pal(i).Beta
        End Get
        Set(ByVal value As Double)
            m_pal(i).Beta = value
        End Set
    End Property
    ''' <summary>Inclinazione del palo sulla verticale [°].</summary>
    Public Property PalTeta(ByVal i As Integer) As Double
        Get
            Return m_pal(i).Teta
        End Get
        Set(ByVal value As Double)
            m_pal(i).Teta = value
        End Set
    End Property
    ''' <summary>
    ''' When true, RigidezzePalo keeps only the lateral term 1/fhh and sets khm and kmm to zero, so
    ''' the pile head carries no moment.
    ''' </summary>
    Public Property PalIncernierato(ByVal i As Integer) As Boolean
        Get
            Return m_pal(i).Incernierato
        End Get
        Set(ByVal value As Boolean)
            m_pal(i).Incernierato = value
        End Set
    End Property
    Public Property PalCoeffPoisson(ByVal i As Integer) As Double
        Get
            Return m_pal(i).CoeffPoisson
        End Get
        Set(ByVal value As Double)
            m_pal(i).CoeffPoisson = value
        End Set
    End Property
    Public Property PalModEl(ByVal i As Integer) As Double
        Get
            Return m_pal(i).ModEl
        End Get
        Set(ByVal value As Double)
            m_pal(i).ModEl = value
        End Set
    End Property
#End Region

#Region "Terreno"
    ''' <summary>
    ''' Calcola checks the same condition again. A value loaded by ConvertiDaXml goes straight into
    ''' m_g without passing through this setter, so it is still checked before use.
    ''' </summary>
    Public Property TerModG() As Double
        Get
            Return m_g.TerModG
        End Get
        Set(ByVal value As Double)
            Controlla(value > 0.0, "Il modulo di taglio del terreno deve essere positivo.")
            m_g.TerModG = value
        End Set
    End Property
    ''' <summary>Incremento del modulo di taglio per unità di profondità.</summary>
    Public Property TerDeltaModG() As Double
        Get
            Return m_g.TerDeltaModG
        End Get
        Set(ByVal value As Double)
            m_g.TerDeltaModG = value
        End Set
    End Property
    ''' <summary>
    ''' Enters the pile stiffness formulas through the factors (1 - nu) and (1 + 0.75 nu). The same
    ''' soil value is used for every pile.
    ''' </summary>
    Public Property TerCoeffPoisson() As Double
        Get
            Return m_g.TerCoeffPoisson
        End Get
        Set(ByVal value As Double)
            m_g.TerCoeffPoisson = value
        End Set
    End Property
#End Region

#Region "Sollecitazioni"
    ''' <summary>
    ''' Pile head offsets are measured from this point, and the plinth displacements in the results
    ''' refer to it.
    ''' </summary>
    Public Property SolX0() As Double
        Get
            Return m_g.SolX0
        End Get
        Set(ByVal value As Double)
            m_g.SolX0 = value
        End Set
    End Property
    Public Property SolY0() As Double
        Get
            Return m_g.SolY0
        End Get
        Set(ByVal value As Double)
            m_g.SolY0 = value
        End Set
    End Property
    Public Property SolZ0() As Double
        Get
            Return m_g.SolZ0
        End Get
        Set(ByVal value As Double)
            m_g.SolZ0 = value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same end-only resize rule as PalNumero, so existing load cases keep their index j.
    ''' </summary>
    Public Property SolNumero() As Integer
        Get
            Return m_sol.Count
        End Get
        Set(ByVal value As Integer)
            While m_sol.Count > Math.Max(value, 0)
                m_sol.RemoveAt(m_sol.Count - 1)
            End While
            While m_sol.Count < value
                m_sol.Add(New Sollecitazione)
            End While
        End Set
    End Property
    ''' <summary>
    ''' A Nothing value is stored as an empty string, so Nome is never null after this setter.
    ''' </summary>
    Public Property SolNome(ByVal j As Integer) As String
        Get
            Return m_sol(j).Nome
        End Get
        Set(ByVal value As String)
            m_sol(j).Nome = If(value, String.Empty)
        End Set
    End Property
    ''' <summary>
    ''' Calcola places the five components in the load vector in the order Tx, Ty, Nz, Mx, My, and
    ''' sets the sixth entry, torsion, to zero.
    ''' </summary>
    Public Property SolNz(ByVal j As Integer) As Double
        Get
            Return m_sol(j).Nz
        End Get
        Set(ByVal value As Double)
            m_sol(j).Nz = value
        End Set
    End Property
    Public Property SolMx(ByVal j As Integer) As Double
        Get
            Return m_sol(j).Mx
        End Get
        Set(ByVal value As Double)
            m_sol(j).Mx = value
        End Set
    End Property
    Public Property SolMy(ByVal j As Integer) As Double
        Get
            Return m_sol(j).My
        End Get
        Set(ByVal value As Double)
            m_sol(j).My = value
        End Set
    End Property
    Public Property SolTx(ByVal j As Integer) As Double
        Get
            Return m_sol(j).Tx
        End Get
        Set(ByVal value As Double)
            m_sol(j).Tx = value
        End Set
    End Property
    Public Property SolTy(ByVal j As Integer) As Double
        Get
            Return m_sol(j).Ty
        End Get
        Set(ByVal value As Double)
            m_sol(j).Ty = value
        End Set
    End Property
#End Region

#Region "Copia e XML"
    ''' <summary>
    ''' ConvertAll builds new lists, so adding or removing piles or load cases in the clone does not
    ''' change this instance's lists. The check setting is carried over so that the clone validates
    ''' input the same way.
    ''' </summary>
    Public Overrides Function Clone() As ModDati
        Dim d As New ModPaliSolDati
        d.ControllaOgniDatoInserito = Me.ControllaOgniDatoInserito
        d.m_g = XmlCampi.Copia(m_g)
        d.m_pal = m_pal.ConvertAll(Function(p As Palo) XmlCampi.Copia(p))
        d.m_sol = m_sol.ConvertAll(Function(s As Sollecitazione) XmlCampi.Copia(s))
        Return d
    End Function

    ''' <summary>
    ''' ApriElemento leaves the element open so that every Palo child, then every Sollecitazione
    ''' child, can be written inside it. The final WriteEndElement closes that element.
    ''' </summary>
    Public Overrides Sub ConvertiInXml(ByVal wrt As XmlWriter, ByVal ns_uri As String)
        XmlCampi.ApriElemento(wrt, ns_uri, "ModPaliSolDati", m_g)
        For Each p As Palo In m_pal
            XmlCampi.Scrivi(wrt, ns_uri, "Palo", p)
        Next
        For Each s As Sollecitazione In m_sol
            XmlCampi.Scrivi(wrt, ns_uri, "Sollecitazione", s)
        Next
        wrt.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Both lists are cleared first so that reading replaces the data instead of appending to it,
    ''' while m_g is filled in place. Children are added in file order, which becomes the pile and
    ''' load-case index order.
    ''' </summary>
    Public Overrides Sub ConvertiDaXml(ByVal rdr As XmlReader, ByVal ns_uri As String)
        m_pal.Clear()
        m_sol.Clear()
        XmlCampi.LeggiConFigli(rdr, "ModPaliSolDati", m_g, _
            Sub(r As XmlReader)
                Select Case r.LocalName
                    Case "Palo"
                        Dim p As New Palo
                        XmlCampi.Leggi(r, "Palo", p)
                        m_pal.Add(p)
                    Case "Sollecitazione"
                        Dim s As New Sollecitazione
                        XmlCampi.Leggi(r, "Sollecitazione", s)
                        m_sol.Add(s)
                    Case Else
                        ' Any unknown child element is skipped whole, so the reader moves past it
                        ' and keeps going.
                        r.Skip()
                End Select
            End Sub)
    End Sub
#End Region

End Class
