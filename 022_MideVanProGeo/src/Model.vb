Namespace Global.MideVan.Model

    ''' <summary>
    ''' Indicazioni comuni con cui un modello presenta i risultati (disegno, relazione): le
    ''' convenzioni delle unità di misura.
    ''' </summary>
    <Serializable()> _
    Public Class IndicazioniBase

        ''' <summary>
        ''' Unit-of-measure conventions. This is the only state held by the base class, and the only
        ''' thing Equals looks at.
        ''' </summary>
        Private m_um As UMisConvenzioni

        Public Sub New()
            m_um = New UMisConvenzioni
        End Sub

        ''' <summary>
        ''' Copy constructor used by Clone and by the derived copy constructors. It takes the
        ''' source's m_um instead of creating new conventions, as the parameterless constructor
        ''' does.
        ''' </summary>
        Public Sub New(ByVal ib As IndicazioniBase)
            m_um = ib.m_um
        End Sub

        Public Property UMConvenzioni() As UMisConvenzioni
            Get
                Return m_um
            End Get
            Set(ByVal value As UMisConvenzioni)
                m_um = value
            End Set
        End Property

        ''' <summary>
        ''' Each derived class overrides Clone to call its own copy constructor, so a clone keeps
        ''' its runtime type. For example, cloning an IndicazioniRelazione gives an
        ''' IndicazioniRelazione with all its picture and style settings.
        ''' </summary>
        Public Overridable Function Clone() As IndicazioniBase
            Return New IndicazioniBase(Me)
        End Function

        ''' <summary>
        ''' Any IndicazioniBase or derived object passes the type test, so an IndicazioniDisegno can
        ''' equal an IndicazioniRelazione. Only the identity of the conventions object is compared.
        ''' The derived classes do not override Equals, so two IndicazioniRelazione with different
        ''' picture sizes or fonts compare equal when they hold the same conventions.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing OrElse Not TypeOf obj Is IndicazioniBase Then Return False
            Return Object.ReferenceEquals(m_um, CType(obj, IndicazioniBase).m_um)
        End Function

        ''' <summary>
        ''' A constant hash always gives equal objects the same hash code, as Equals requires. Every
        ''' instance falls in the same bucket of a hash table.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return 0
        End Function

    End Class

    ''' <summary>Indicazioni per il disegno di un modello.</summary>
    <Serializable()> _
    Public Class IndicazioniDisegno
        Inherits IndicazioniBase

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal id As IndicazioniDisegno)
            MyBase.New(id)
        End Sub

        Public Overrides Function Clone() As IndicazioniBase
            Return New IndicazioniDisegno(Me)
        End Function

    End Class

    ''' <summary>
    ''' Indicazioni per la relazione di un modello: immagini (se inserirle, risoluzione e misure
    ''' massime in cm) e stili di immagini, paragrafi e tabelle (altezza del testo in punti e
    ''' carattere; 0 e testo vuoto lasciano quelli predefiniti).
    ''' </summary>
    <Serializable()> _
    Public Class IndicazioniRelazione
        Inherits IndicazioniBase

        ''' <summary>
        ''' Picture defaults are 800 pixels and at most 16 by 12 cm. The three text heights start at
        ''' 0 and the three font names at String.Empty.
        ''' </summary>
        Public Property InserisciImmagini() As Boolean = True
        Public Property PixelImmagini() As Integer = 800
        Public Property MaxLarghezzaImmagini() As Double = 16.0
        Public Property MaxAltezzaImmagini() As Double = 12.0
        Public Property StiImgAllineamento() As RelStileImg.RelAllImmagine = RelStileImg.RelAllImmagine.Centro
        Public Property StiImgAltezzaTesto() As Integer
        Public Property StiImgNomeFont() As String = String.Empty
        Public Property StiParAltezzaTesto() As Integer
        Public Property StiParNomeFont() As String = String.Empty
        Public Property StiTabAltezzaTesto() As Integer
        Public Property StiTabNomeFont() As String = String.Empty

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Copies every property of the source after the base copy. A property added to the class
        ''' must also be added here, or Clone will reset it to its default.
        ''' </summary>
        Public Sub New(ByVal ir As IndicazioniRelazione)
            MyBase.New(ir)
            InserisciImmagini = ir.InserisciImmagini
            PixelImmagini = ir.PixelImmagini
            MaxLarghezzaImmagini = ir.MaxLarghezzaImmagini
            MaxAltezzaImmagini = ir.MaxAltezzaImmagini
            StiImgAllineamento = ir.StiImgAllineamento
            StiImgAltezzaTesto = ir.StiImgAltezzaTesto
            StiImgNomeFont = ir.StiImgNomeFont
            StiParAltezzaTesto = ir.StiParAltezzaTesto
            StiParNomeFont = ir.StiParNomeFont
            StiTabAltezzaTesto = ir.StiTabAltezzaTesto
            StiTabNomeFont = ir.StiTabNomeFont
        End Sub

        Public Overrides Function Clone() As IndicazioniBase
            Return New IndicazioniRelazione(Me)
        End Function

        ''' <summary>Assegna alla relazione gli stili standard di paragrafi, tabelle e immagini.</summary>
        Public Sub AssegnaStili(ByVal r As RelRelazione)
            ' Each standard style gets its own group of settings: paragraphs take the StiPar pair,
            ' tables the StiTab pair, and images the StiImg pair plus the alignment.
            Rel.AssegnaStileParagrafoStandard(r, StiParAltezzaTesto, StiParNomeFont)
            Rel.AssegnaStileTabellaStandard(r, StiTabAltezzaTesto, StiTabNomeFont)
            Rel.AssegnaStileImmagineStandard(r, StiImgAltezzaTesto, StiImgNomeFont, StiImgAllineamento)
        End Sub

    End Class

End Namespace
