' Keeps on/off switches for seven correlations that turn SPT blow counts into a friction angle,
' plus the coefficient used by the Hatanaka-Uchida one, and applies the active ones to the points
' of a vertical sounding. CalcolaFi works on one point, on a range of points or on every point
' inside a layer. The layer form fills the nested Risultati with each active correlation's mean N,
' angle statistics and two characteristic values. The report methods lay out their columns and
' rows from ElencoMetodiAttivi, so the switches should not change between calculating a Risultati
' and reporting it. Both classes store their scalar fields as XML attributes.
Imports System.Xml
Imports System.Drawing

''' <summary>
''' The switches are plain fields with no cross-checks between them, so any combination is allowed,
''' including none at all. Every calculation and report method branches on, or loops over, the
''' values the switches hold at call time. Instances are compared field by field through Equals and
''' the = operator, and copied with MemberwiseClone. That copy is enough because every field of this
''' class is a Boolean or a Double.
''' </summary>
<Serializable()> _
Public NotInheritable Class GeoIntSptFi
    Implements System.ICloneable, IXmlConvertibile

#Region "Variabili e dipendenze"
    ''' <summary>
    ''' There are seven switches, one per member of Geo.SptCorrelazioneFi handled here.
    ''' ElencoMetodiAttivi tests them in this same order, so the field order matches the order of
    ''' report columns and summary rows. Each switch is written to XML under the attribute whose
    ''' name is the field name without the m_ prefix.
    ''' </summary>
    Private m_dm71_a As Boolean
    Private m_ph74_a As Boolean
    Private m_sc75_a As Boolean
    Private m_mi78_a As Boolean
    Private m_sr82_a As Boolean
    Private m_sj82_a As Boolean
    Private m_hu96_a As Boolean
    ''' <summary>
    ''' This multiplier is passed as the last argument to SptFiHatanakaUchida96 wherever that
    ''' correlation is evaluated: the single point, the layer statistics and the point table.
    ''' ImpostaPredefinito sets it to 0.5. AttivaTutti and Attiva leave it as it is.
    ''' </summary>
    Private m_hu96_cmm As Double
#End Region

#Region "Costruttori e metodi relativi"
    Public Sub New()
        ' Because the constructor calls ImpostaPredefinito, a new instance starts with four
        ' correlations on and the coefficient at 0.5. ConvertiDaXml then overwrites only the
        ' attributes it finds, so any attribute missing from the file keeps these default values.
        ImpostaPredefinito()
    End Sub
#End Region

#Region "Interfaccia Property"

    ''' <summary>
    ''' Indica se la correlazione DeMello71 e' attiva o meno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DeMello71Attivo() As Boolean
        Get
            Return m_dm71_a
        End Get
        Set(ByVal value As Boolean)
            ' The property and Attiva(Geo.SptCorrelazioneFi.DeMello71, value) write the same
            ' field. Either way of setting it is seen by Attivo, by ElencoMetodiAttivi and by the
            ' layer calculation.
            m_dm71_a = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se la correlazione PeckHansonThornburn74 e' attiva o meno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PeckHansonThornburn74Attivo() As Boolean
        Get
            Return m_ph74_a
        End Get
        Set(ByVal value As Boolean)
            m_ph74_a = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se la correlazione Schmertmann75 e' attiva o meno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Schmertmann75Attivo() As Boolean
        Get
            Return m_sc75_a
        End Get
        Set(ByVal value As Boolean)
            m_sc75_a = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se la correlazione Mitchell78 e' attiva o meno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Mitchell78Attivo() As Boolean
        Get
            Return m_mi78_a
        End Get
        Set(ByVal value As Boolean)
            m_mi78_a = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se la correlazione ShioiFukuniRbs82 e' attiva o meno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShioiFukuniRbs82Attivo() As Boolean
        Get
            Return m_sr82_a
        End Get
        Set(ByVal value As Boolean)
            m_sr82_a = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se la correlazione ShioiFukuniJnr82 e' attiva o meno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShioiFukuniJnr82Attivo() As Boolean
        Get
            Return m_sj82_a
        End Get
        Set(ByVal value As Boolean)
            m_sj82_a = value
        End Set
    End Property

    ''' <summary>
    ''' Indica se la correlazione HatanakaUchida96 e' attiva o meno
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HatanakaUchida96Attivo() As Boolean
        Get
            Return m_hu96_a
        End Get
        Set(ByVal value As Boolean)
            m_hu96_a = value
        End Set
    End Property

    ''' <summary>
    ''' Indica il coefficente empirico che moltiplica N60 nella correlazione Hatanaka - Uchida 96
    ''' (suggerimento: coefficiente piu` veloce da calcolare e piu` appropriato ai sondaggi n.c.)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HatanakaUchida96CoeMinMax() As Double
        Get
            Return m_hu96_cmm
        End Get
        Set(ByVal value As Double)
            ' No check is made on the value. Zero, negative or non-finite numbers are stored as
            ' given and later passed unchanged to SptFiHatanakaUchida96 in every calculation path.
            m_hu96_cmm = value
        End Set
    End Property

    ''' <summary>
    ''' Imposta sulle correlazioni attive le correlazioni consigliate di default
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ImpostaPredefinito()
        ' With these values NumeroMetodiAttivi returns 4, and ElencoMetodiAttivi returns
        ' DeMello71, Schmertmann75, Mitchell78 and HatanakaUchida96 in that order. The point table
        ' therefore spans 4 + 4 = 8 columns. PeckHansonThornburn74 and both Shioi-Fukuni
        ' correlations start switched off.
        m_dm71_a = True
        m_ph74_a = False
        m_sc75_a = True
        m_mi78_a = True
        m_sr82_a = False
        m_sj82_a = False
        m_hu96_a = True
        ' Unlike AttivaTutti, this method also resets the Hatanaka-Uchida coefficient, so calling
        ' it replaces any coefficient set earlier with 0.5.
        m_hu96_cmm = 0.5
    End Sub

    ''' <summary>
    ''' Imposta sulle correlazioni attive le correlazioni consigliate, per i terreni incoerenti, di default
    ''' </summary>
    ''' <param name="cter">classificazione del terreno</param>
    ''' <remarks></remarks>
    Public Sub ImpostaPredefinito(ByVal cter As GeoClasseTerreno)
        ' Only coarse-grained soil gets the default set. Every other category switches all seven
        ' off, so the layer calculation then fills only the point count, and the reports get no
        ' correlation columns or rows. In that second branch the coefficient keeps its current
        ' value, because AttivaTutti does not assign it.
        If cter.Categoria = GeoClasseTerreno.SUCategoria.TerraAGranaGrossa Then
            ImpostaPredefinito()
        Else
            AttivaTutti(False)
        End If
    End Sub

    ''' <summary>
    ''' Attiva (at) o meno le correlazioni 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AttivaTutti(ByVal at As Boolean)
        ' All seven switches get the same value. m_hu96_cmm is not assigned here, so at = True
        ' gives seven active correlations that use whatever coefficient was set before.
        m_dm71_a = at
        m_ph74_a = at
        m_sc75_a = at
        m_mi78_a = at
        m_sr82_a = at
        m_sj82_a = at
        m_hu96_a = at
    End Sub

    ''' <summary>
    ''' Indica se un determinato metodo e' attivo o meno
    ''' </summary>
    ''' <param name="m"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Attivo(ByVal m As Geo.SptCorrelazioneFi) As Boolean
        ' Maps an enum value to its switch. A value outside the seven handled cases falls through
        ' to the final Return False, so it is reported as inactive instead of raising an error.
        Select Case m
            Case Geo.SptCorrelazioneFi.DeMello71
                Return m_dm71_a
            Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                Return m_ph74_a
            Case Geo.SptCorrelazioneFi.Schmertmann75
                Return m_sc75_a
            Case Geo.SptCorrelazioneFi.Mitchell78
                Return m_mi78_a
            Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                Return m_sr82_a
            Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                Return m_sj82_a
            Case Geo.SptCorrelazioneFi.HatanakaUchida96
                Return m_hu96_a
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Attiva un determinato metodo (at=true) o lo disattiva (at=false)
    ''' </summary>
    ''' <param name="m"></param>
    ''' <param name="at"></param>
    ''' <remarks></remarks>
    Public Sub Attiva(ByVal m As Geo.SptCorrelazioneFi, ByVal at As Boolean)
        ' This is the writing counterpart of Attivo. An enum value that matches none of the cases
        ' changes no field and raises nothing.
        Select Case m
            Case Geo.SptCorrelazioneFi.DeMello71
                m_dm71_a = at
            Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                m_ph74_a = at
            Case Geo.SptCorrelazioneFi.Schmertmann75
                m_sc75_a = at
            Case Geo.SptCorrelazioneFi.Mitchell78
                m_mi78_a = at
            Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                m_sr82_a = at
            Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                m_sj82_a = at
            Case Geo.SptCorrelazioneFi.HatanakaUchida96
                m_hu96_a = at
        End Select
    End Sub

    ''' <summary>
    ''' Calcola il numero delle correlazioni attive
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NumeroMetodiAttivi() As Integer
        ' Counts the switches that are on. After ImpostaPredefinito it is 1+0+1+1+0+0+1 = 4. The
        ' result always equals ElencoMetodiAttivi().Length, because both test the same seven
        ' fields.
        Dim n As Integer = 0

        If m_dm71_a Then n += 1
        If m_ph74_a Then n += 1
        If m_sc75_a Then n += 1
        If m_mi78_a Then n += 1
        If m_sr82_a Then n += 1
        If m_sj82_a Then n += 1
        If m_hu96_a Then n += 1

        Return n
    End Function

    ''' <summary>
    ''' Restituisce un array con i metodi attivi
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ElencoMetodiAttivi() As Geo.SptCorrelazioneFi()
        ' Builds a new array on each call, in the fixed order of these lines; an empty array comes
        ' back when nothing is active. TabellaFi, RelazioneMetodiFi and
        ' RelazioneCalcoloFiRigheValori all take their column and row order from this list.
        ' Reordering these lines therefore reorders the table headings, the value cells and the
        ' legend together.
        Dim l As New List(Of Geo.SptCorrelazioneFi)

        If m_dm71_a Then l.Add(Geo.SptCorrelazioneFi.DeMello71)
        If m_ph74_a Then l.Add(Geo.SptCorrelazioneFi.PeckHansonThornburn74)
        If m_sc75_a Then l.Add(Geo.SptCorrelazioneFi.Schmertmann75)
        If m_mi78_a Then l.Add(Geo.SptCorrelazioneFi.Mitchell78)
        If m_sr82_a Then l.Add(Geo.SptCorrelazioneFi.ShioiFukuniRbs82)
        If m_sj82_a Then l.Add(Geo.SptCorrelazioneFi.ShioiFukuniJnr82)
        If m_hu96_a Then l.Add(Geo.SptCorrelazioneFi.HatanakaUchida96)

        Return l.ToArray()
    End Function
#End Region

#Region "Interfaccia Calcolo"

    ''' <summary>
    ''' Calcola angolo d'attrito in base alla prova SPT, nel punto spt(i), 
    ''' del sondaggio str, usando le correlazioni del Metodo met, con le Opzioni opz
    ''' </summary>
    ''' <param name="str"></param>
    ''' <param name="spt"></param>
    ''' <param name="ispt"></param>
    ''' <param name="met"></param>
    ''' <param name="opz"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcolaFi(ByVal str As IGeoSondaggioVerticale, _
                              ByVal spt As IGeoProvaSPT, _
                              ByVal ispt As Integer, _
                              ByVal met As Geo.SptCorrelazioneFi, _
                              ByVal opz As GeoInterpretazione.OpzCalcoloSpt _
                              ) As Double
        ' fi keeps the Double default of 0 when met matches none of the seven cases, so an
        ' unhandled correlation gives an angle of 0 rather than an error.
        Dim fi As Double ' Valore del parametro fi del punto
        Dim nspt, n160, n78 As Double ' Valori di nspt, n160 e n78 del punto

        ' All three N variants are computed on every call, although each correlation below uses
        ' only one of them. All three take the same sounding, test, index and options, so the
        ' point being evaluated is the same for each.
        nspt = GeoInterpretazione.CalcolaNspt(str, spt, ispt, opz)
        n160 = GeoInterpretazione.CalcolaN160(str, spt, ispt, opz)
        n78 = GeoInterpretazione.CalcolaN78(str, spt, ispt, opz)

        Select Case met
            Case Geo.SptCorrelazioneFi.DeMello71
                ' DeMello71, Schmertmann75 and Mitchell78 take the raw Nspt together with
                ' str.TensSigma1v evaluated at spt(ispt). spt(ispt) is the point's depth, the same
                ' value the point table prints in its z column. These three correlations therefore
                ' depend on depth as well as on blow count.
                fi = GeoInterpretazione.SptFiDeMello71(nspt, str.TensSigma1v(spt(ispt)))
            Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                ' Peck-Hanson-Thornburn takes only N160 and no stress argument, so depth can reach
                ' it only through CalcolaN160.
                fi = GeoInterpretazione.SptFiPeckHansonThornburn74(n160)
            Case Geo.SptCorrelazioneFi.Schmertmann75
                fi = GeoInterpretazione.SptFiSchmertmann75(nspt, str.TensSigma1v(spt(ispt)))
            Case Geo.SptCorrelazioneFi.Mitchell78
                fi = GeoInterpretazione.SptFiMitchell78(nspt, str.TensSigma1v(spt(ispt)))
            Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                ' Both Shioi-Fukuni variants take the raw Nspt alone, so two points with equal
                ' Nspt get the same angle whatever their depth.
                fi = GeoInterpretazione.SptFiShioiFukuniRbs82(nspt)
            Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                fi = GeoInterpretazione.SptFiShioiFukuniJnr82(nspt)
            Case Geo.SptCorrelazioneFi.HatanakaUchida96
                ' Hatanaka-Uchida takes N78, the stress and this instance's coefficient. Two
                ' objects with the same switches but different coefficients therefore return
                ' different angles for the same point.
                fi = GeoInterpretazione.SptFiHatanakaUchida96(n78, str.TensSigma1v(spt(ispt)), m_hu96_cmm)
        End Select

        Return fi
    End Function

    ''' <summary>
    ''' Calcola angolo d'attrito in base alla prova SPT con le correlazioni del Metodo met, 
    ''' per tutti i punti spt(i) tra l'indice i0_spt e l'indice i1_spt del sondaggio str, e 
    ''' restituisce un array. In caso di anomalia la funzione restituisce un array zero elementi. 
    ''' </summary>
    ''' <param name="str"></param>
    ''' <param name="spt"></param>
    ''' <param name="i0_spt"></param>
    ''' <param name="i1_spt"></param>
    ''' <param name="met"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcolaFi(ByVal str As IGeoSondaggioVerticale, _
                              ByVal spt As IGeoProvaSPT, _
                              ByVal i0_spt As Integer, _
                              ByVal i1_spt As Integer, _
                              ByVal met As Geo.SptCorrelazioneFi, _
                              ByVal opz As GeoInterpretazione.OpzCalcoloSpt _
                              ) As Double()
        ' Returns one angle per index from i0_spt to i1_spt inclusive, each computed through the
        ' single-point overload, so every point goes through all three N calculations. For i0_spt
        ' = 3 and i1_spt = 6 the array has 6 - 3 + 1 = 4 slots, and fi(0) holds point 3. A
        ' reversed pair gives an empty array. Indices beyond the test's points are not checked
        ' here.
        Dim fi() As Double ' CalcolaFi
        Dim i As Integer ' Contatore

        ' Controllo parametri (per inciso anche safe A1) ----------------------
        If i1_spt < i0_spt Then Return New Double() {}
        ' ---------------------------------------------------------------------
        ReDim fi(i1_spt - i0_spt)
        ' The loop variable is the test index, and the slot index is shifted by i0_spt, so the
        ' returned array always starts at 0 whatever the first point of the range.
        For i = i0_spt To i1_spt
            fi(i - i0_spt) = CalcolaFi(str, spt, i, met, opz)
        Next
        Return fi
    End Function

    ''' <summary>
    ''' Calcola l'angolo d'attrito in base alla prova SPT (Metodo: Correlazioni Fi(SPT)) sullo strato ist
    ''' del sondaggio str 
    ''' </summary>
    ''' <param name="str"></param>
    ''' <param name="ist"></param>
    ''' <param name="spt"></param>
    ''' <param name="opz"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalcolaFi(ByVal str As IGeoSondaggioVerticale, _
                              ByVal ist As Integer, _
                              ByVal spt As IGeoProvaSPT, _
                              ByVal opz As GeoInterpretazione.OpzCalcolo _
                                ) As Risultati
        ' Builds a Risultati for layer ist. The layer's top and bottom depths select the SPT
        ' points, then each active correlation gets two statistics passes over those points and
        ' one characteristic-value step. Inactive correlations keep the zeros and empty statistics
        ' of a new Risultati, but their Attivo flags are still copied in, so the result records
        ' which switches were in force.
        Dim i0_spt, i1_spt As Integer ' Indici iniziali e finali dei punti della prova SPT compresi nello strato 
        Dim z0, z1 As Double ' Quote iniziali e finali dello strato
        Dim r As Risultati ' Risultati da restituire in uscita 

        ' Individuo le quote che delimitano lo strato ---------------------------------------------------
        str.ZStratoInd(ist, z0, z1)

        ' r is created before the index search, so the early return below still hands back a
        ' usable object: Numerosita 0, every Attivo False, and a fresh StatIndici for each of the
        ' seven correlations.
        r = New Risultati

        ' Individuo gli indici iniziale e finale della prova SPT, comprendenti che sono vincolati dallo strato 
        ' e dai parametri dati seguendo i criteri descritti nella procedura
        i0_spt = -1
        ' Both indices start at -1, so any index that Geo.IndiciDatiQuote leaves unset fails the
        ' check below and stops the calculation.
        i1_spt = -1
        Geo.IndiciDatiQuote(spt, z0, z1, i0_spt, i1_spt)
        ' A negative index or a reversed pair means the layer holds no usable point, and r goes
        ' back with nothing filled in. Otherwise the count set next is inclusive: indices 2 to 5
        ' give Numerosita 4.
        If i0_spt < 0 OrElse i1_spt < 0 OrElse i1_spt < i0_spt Then Return r

        ' Determino il numero dei dati ------------------------------------------------------------------ .
        r.Numerosita = i1_spt - i0_spt + 1


        ' Calcolo dei parametri --------------------------------------------------------------------------

        ' DeMello71
        r.DeMello71Attivo = m_dm71_a
        ' Every correlation block below has the same three steps. First, a pass over points i0_spt
        ' to i1_spt whose lambda returns the N variant the correlation uses; only the arithmetic
        ' mean of that pass is kept, as its N. Second, a pass whose lambda returns the angle at
        ' each point; that whole statistics object is kept. Third, CalcolaValoriCaratteristici
        ' turns those statistics, the statistical options and the layer's soil class into the 5%
        ' and 95% values. The two results are passed as property arguments, which Visual Basic
        ' copies back only when the parameters are ByRef.
        If m_dm71_a Then
            ' stt is declared inside the If, so each block has its own variable. It is overwritten
            ' between the two passes, which is why the mean is copied into r before the second
            ' call.
            Dim stt As StatIndici

            ' Calcolo dei valori medi per SPT ----------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  ' The lambda uses only its own parameters, not the
                                                                                                  ' outer str and spt, and returns the raw Nspt for
                                                                                                  ' point fnc_i. That makes the mean of this pass the
                                                                                                  ' average blow count over the layer.
                                                                                                  Return GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            ' Only the mean of the first pass is kept. It is the value that
            ' RelazioneCalcoloFiRigheValori prints in the mean-N column for this correlation.
            r.DeMello71N = stt.IndiciPosizione.MediaAritmetica

            ' Calcolo degli indici statistici ---------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Dim spt_n As Double = GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                                  ' The per-point angle uses the same inputs as the
                                                                                                  ' single-point CalcolaFi for DeMello71: Nspt and the
                                                                                                  ' stress at the point's depth. With the same SPT
                                                                                                  ' options, these statistics therefore summarise
                                                                                                  ' exactly the values the point table shows for the
                                                                                                  ' layer.
                                                                                                  Return GeoInterpretazione.SptFiDeMello71(spt_n, fnc_str.TensSigma1v(fnc_spt(fnc_i)))
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            ' ----------------------------------------------------------------------------------------------
            r.DeMello71IndiciStatistici = stt

            ' Calcolo dei valori caratteristici --------------------------------------------------------
            Call GeoInterpretazione.CalcolaValoriCaratteristici(r.DeMello71IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, r.DeMello71Caratteristico05, r.DeMello71Caratteristico95)
        End If


        ' PeckHansonThornburn74
        r.PeckHansonThornburn74Attivo = m_ph74_a
        ' In the Peck-Hanson-Thornburn block both passes work on N160. Its N in the summary is
        ' therefore the mean N160, which is why the report prints it through TestoN160 rather than
        ' TestoNspt.
        If m_ph74_a Then
            Dim stt As StatIndici

            ' Calcolo dei valori medi per SPT ----------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  ' This first pass returns N160 instead of Nspt,
                                                                                                  ' unlike the DeMello71, Schmertmann75, Mitchell78
                                                                                                  ' and Shioi-Fukuni blocks.
                                                                                                  Return GeoInterpretazione.CalcolaN160(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            r.PeckHansonThornburn74N = stt.IndiciPosizione.MediaAritmetica

            ' Calcolo degli indici statistici ---------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Dim spt_n160 As Double = GeoInterpretazione.CalcolaN160(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                                  ' There is no stress argument here, so the angle
                                                                                                  ' depends on the point only through its N160.
                                                                                                  Return GeoInterpretazione.SptFiPeckHansonThornburn74(spt_n160)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            ' ----------------------------------------------------------------------------------------------
            r.PeckHansonThornburn74IndiciStatistici = stt

            ' Calcolo dei valori caratteristici --------------------------------------------------------
            Call GeoInterpretazione.CalcolaValoriCaratteristici(r.PeckHansonThornburn74IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, r.PeckHansonThornburn74Caratteristico05, r.PeckHansonThornburn74Caratteristico95)
        End If


        ' Schmertmann75
        r.Schmertmann75Attivo = m_sc75_a
        ' The Schmertmann75 block has the same shape as DeMello71: a mean of Nspt, then per-point
        ' angles from Nspt and the stress at the point's depth.
        If m_sc75_a Then
            Dim stt As StatIndici

            ' Calcolo dei valori medi per SPT ----------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  ' This is another Nspt pass. DeMello71,
                                                                                                  ' Schmertmann75, Mitchell78 and both Shioi-Fukuni
                                                                                                  ' blocks each compute the same mean blow count in
                                                                                                  ' their own pass over the points.
                                                                                                  Return GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            r.Schmertmann75N = stt.IndiciPosizione.MediaAritmetica

            ' Calcolo degli indici statistici ---------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Dim spt_n As Double = GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                                  ' The inputs are the same as in the single-point
                                                                                                  ' overload for this correlation, so the layer
                                                                                                  ' statistics agree with CalcolaFi and TabellaFi
                                                                                                  ' point by point.
                                                                                                  Return GeoInterpretazione.SptFiSchmertmann75(spt_n, fnc_str.TensSigma1v(fnc_spt(fnc_i)))
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            ' ----------------------------------------------------------------------------------------------
            r.Schmertmann75IndiciStatistici = stt

            ' Calcolo dei valori caratteristici --------------------------------------------------------
            Call GeoInterpretazione.CalcolaValoriCaratteristici(r.Schmertmann75IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, r.Schmertmann75Caratteristico05, r.Schmertmann75Caratteristico95)
        End If


        ' Mitchell78
        r.Mitchell78Attivo = m_mi78_a
        ' The Mitchell78 block again averages Nspt and evaluates per-point angles from Nspt and
        ' stress.
        If m_mi78_a Then
            Dim stt As StatIndici

            ' Calcolo dei valori medi per SPT ----------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Return GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            r.Mitchell78N = stt.IndiciPosizione.MediaAritmetica

            ' Calcolo degli indici statistici ---------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Dim spt_n As Double = GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                                  ' The correlation function is named in three places:
                                                                                                  ' here, in the single-point CalcolaFi and in the
                                                                                                  ' private TabellaFi. Changing only one of them would
                                                                                                  ' make the layer statistics differ from the point
                                                                                                  ' values shown in the table.
                                                                                                  Return GeoInterpretazione.SptFiMitchell78(spt_n, fnc_str.TensSigma1v(fnc_spt(fnc_i)))
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            ' ----------------------------------------------------------------------------------------------
            r.Mitchell78IndiciStatistici = stt

            ' Calcolo dei valori caratteristici --------------------------------------------------------
            Call GeoInterpretazione.CalcolaValoriCaratteristici(r.Mitchell78IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, r.Mitchell78Caratteristico05, r.Mitchell78Caratteristico95)
        End If


        ' ShioiFukuniRbs82
        r.ShioiFukuniRbs82Attivo = m_sr82_a
        ' The ShioiFukuniRbs82 block averages Nspt and evaluates each angle from Nspt alone.
        If m_sr82_a Then
            Dim stt As StatIndici

            ' Calcolo dei valori medi per SPT ----------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Return GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            r.ShioiFukuniRbs82N = stt.IndiciPosizione.MediaAritmetica

            ' Calcolo degli indici statistici ---------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Dim spt_n As Double = GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                                  ' No stress is involved here, so points with equal
                                                                                                  ' Nspt at different depths contribute identical
                                                                                                  ' angles to the statistics.
                                                                                                  Return GeoInterpretazione.SptFiShioiFukuniRbs82(spt_n)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            ' ----------------------------------------------------------------------------------------------
            r.ShioiFukuniRbs82IndiciStatistici = stt

            ' Calcolo dei valori caratteristici --------------------------------------------------------
            Call GeoInterpretazione.CalcolaValoriCaratteristici(r.ShioiFukuniRbs82IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, r.ShioiFukuniRbs82Caratteristico05, r.ShioiFukuniRbs82Caratteristico95)
        End If


        ' ShioiFukuniJnr82
        r.ShioiFukuniJnr82Attivo = m_sj82_a
        ' The ShioiFukuniJnr82 block follows the Rbs82 block step for step; only the correlation
        ' function in the second pass differs.
        If m_sj82_a Then
            Dim stt As StatIndici

            ' Calcolo dei valori medi per SPT ----------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Return GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            r.ShioiFukuniJnr82N = stt.IndiciPosizione.MediaAritmetica

            ' Calcolo degli indici statistici ---------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Dim spt_n As Double = GeoInterpretazione.CalcolaNspt(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                                  ' The input is the same as in the Rbs82 variant. The
                                                                                                  ' two blocks produce different statistics only
                                                                                                  ' through their correlation functions.
                                                                                                  Return GeoInterpretazione.SptFiShioiFukuniJnr82(spt_n)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            ' ----------------------------------------------------------------------------------------------
            r.ShioiFukuniJnr82IndiciStatistici = stt

            ' Calcolo dei valori caratteristici --------------------------------------------------------
            Call GeoInterpretazione.CalcolaValoriCaratteristici(r.ShioiFukuniJnr82IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, r.ShioiFukuniJnr82Caratteristico05, r.ShioiFukuniJnr82Caratteristico95)
        End If


        ' HatanakaUchida96
        r.HatanakaUchida96Attivo = m_hu96_a
        ' The HatanakaUchida96 block works on N78, so its summary N is the mean N78 and the report
        ' prints it through TestoN78.
        If m_hu96_a Then
            Dim stt As StatIndici

            ' Calcolo dei valori medi per SPT ----------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  ' This first pass averages N78, the only block that
                                                                                                  ' uses that variant.
                                                                                                  Return GeoInterpretazione.CalcolaN78(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            r.HatanakaUchida96N = stt.IndiciPosizione.MediaAritmetica

            ' Calcolo degli indici statistici ---------------------------------------------------------
            stt = GeoInterpretazione.CalcolaIndiciStatistici(str, spt, opz.OpzioniSpt, Function(fnc_str As IGeoSondaggioVerticale, _
                                                                                                fnc_spt As IGeoProvaSPT, _
                                                                                                fnc_i As Integer, _
                                                                                                fnc_opz As GeoInterpretazione.OpzCalcoloSpt _
                                                                                                ) As Double
                                                                                                  Dim spt_n78 As Double = GeoInterpretazione.CalcolaN78(fnc_str, fnc_spt, fnc_i, fnc_opz)
                                                                                                  ' The lambda reads m_hu96_cmm from this instance
                                                                                                  ' each time CalcolaIndiciStatistici invokes it. The
                                                                                                  ' coefficient used is therefore the one in force
                                                                                                  ' while the calculation runs.
                                                                                                  Return GeoInterpretazione.SptFiHatanakaUchida96(spt_n78, fnc_str.TensSigma1v(fnc_spt(fnc_i)), m_hu96_cmm)
                                                                                              End Function, _
                                                                                              i0_spt, i1_spt)
            ' ----------------------------------------------------------------------------------------------
            r.HatanakaUchida96IndiciStatistici = stt

            ' Calcolo dei valori caratteristici --------------------------------------------------------
            Call GeoInterpretazione.CalcolaValoriCaratteristici(r.HatanakaUchida96IndiciStatistici, opz.OpzioniStatistica, str.StratoInd(ist).ClasseTerreno, Geo.Parametro.Fi, r.HatanakaUchida96Caratteristico05, r.HatanakaUchida96Caratteristico95)
        End If
        ' --------------------------------------------------------------------------------------------------

        ' ==================================================================================================

        Return r
    End Function

    ''' <summary>
    ''' Crea la tabella dei punti (spt nello strato) che mostra i risultati dei calcoli in base alla prova SPT (Metodo: Correlazioni Fi(SPT)) sullo strato ist
    ''' del sondaggio str
    ''' </summary>
    ''' <param name="str"></param>
    ''' <param name="ist"></param>
    ''' <param name="spt"></param>
    ''' <param name="opz"></param>
    ''' <param name="orel"></param>
    ''' <remarks></remarks>
    Public Sub TabellaFi(ByVal str As IGeoSondaggioVerticale, _
                         ByVal ist As Integer, _
                         ByVal spt As IGeoProvaSPT, _
                         ByVal opz As GeoInterpretazione.OpzCalcoloSpt, _
                         ByVal orel As GeoInterpretazione.OpzRelazione _
                         )
        ' Finds the layer's point range in the same way as the layer overload of CalcolaFi, then
        ' passes the indices to the private overload that writes the table.
        Dim i0_spt, i1_spt As Integer ' Indici iniziali e finali dei punti della prova SPT compresi nello strato 
        Dim z0, z1 As Double ' Quote iniziali e finali dello strato

        ' Individuo le quote che delimitano lo strato ---------------------------------------------------
        str.ZStratoInd(ist, z0, z1)

        ' Individuo gli indici iniziale e finale della prova SPT, comprendenti che sono vincolati dallo strato 
        ' e dai parametri dati seguendo i criteri descritti nella procedura
        i0_spt = -1
        i1_spt = -1
        Geo.IndiciDatiQuote(spt, z0, z1, i0_spt, i1_spt)
        ' An empty or unresolved layer returns before any table object is created, so not even a
        ' header row is added to the report.
        If i0_spt < 0 OrElse i1_spt < 0 OrElse i1_spt < i0_spt Then Return

        ' Creo la tabella ........................................................................................
        Call TabellaFi(str, spt, i0_spt, i1_spt, opz, orel)
    End Sub

    ''' <summary>
    ''' Crea la relazione sui metodi per ricerca NSpt
    ''' </summary>
    ''' <param name="opz"></param>
    ''' <param name="orel"></param>
    ''' <remarks></remarks>
    Public Sub RelazioneMetodiFi(ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                 ByVal orel As GeoInterpretazione.OpzRelazione _
                                 )
        ' For each active correlation this adds one paragraph holding its name and, after a line
        ' break, its description. With no correlation active, nothing is added to the report.
        Dim l() As Geo.SptCorrelazioneFi
        Dim rp As RelEParagrafo
        Dim i As Integer

        l = ElencoMetodiAttivi()
        For i = 0 To l.Length - 1
            ' Each correlation gets a new paragraph attached to orel.Relazione, so the paragraphs
            ' appear in ElencoMetodiAttivi order.
            rp = New RelEParagrafo(orel.Relazione)
            ' The name is inserted with RelStileTes(True, False), a different constructor setting
            ' from the (False, True) style used for the summary values in
            ' RelazioneCalcoloFiRigheValori.
            rp.Inserisci(GeoInterpretazione.SptFiNome(l(i)), New RelStileTes(True, False))
            rp.ACapo()
            ' SptFiDescrizione receives the paragraph itself, so the description is appended to
            ' the same paragraph after the line break.
            GeoInterpretazione.SptFiDescrizione(l(i), rp)
        Next
    End Sub

    ''' <summary>
    ''' Crea la relazione sui calcoli per ricerca angolo d'attrito Fi da Test Spt
    ''' </summary>
    ''' <param name="str">Sondaggio originale</param>
    ''' <param name="ist">Strato di riferimento</param>
    ''' <param name="spt">Prove SPT</param>
    ''' <param name="opz">Opzioni sulle modalita' di calcolo</param>
    ''' <param name="r">Risultati del calcolo</param>
    ''' <param name="orel">Opzioni sulla creazione della relazione</param>
    ''' <remarks></remarks>
    Public Sub RelazioneCalcoloFi(ByVal str As IGeoSondaggioVerticale, _
                                  ByVal ist As Integer, _
                                  ByVal spt As IGeoProvaSPT, _
                                  ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                  ByVal r As Risultati, _
                                  ByVal orel As GeoInterpretazione.OpzRelazione _
                                  )
        ' Builds the layer summary table from a Risultati computed earlier: a grey title cell, a
        ' heading row, one row per active correlation and, with two or more correlations, two
        ' summary rows. The title cell spans 5 columns in the reduced layout and 7 in the
        ' statistical layout. Those widths match the five base columns plus the two characteristic
        ' columns that the helper methods add under the same condition.
        Dim opz_t As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rtc As RelTabCella
        Dim rtr As RelTabRiga
        Dim rtab As RelETabella


        ' Crea la relazione
        rtab = New RelETabella(orel.Relazione)
        ' The first row holds only the title cell, whose span is set below once the layout is
        ' known.
        rtr = New RelTabRiga(rtab)

        ' Cella iniziale con dicitura metodo
        rtc = New RelTabCella(rtr)
        ' StileCrea is called before the background colour is set. Every grey header cell in these
        ' report methods follows the same order.
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("Prova SPT (Standard Penetration Test) - ")
        rtc.Inserisci("Correlazioni N - ")
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci(" ")
        ' The unit symbol for plane angle in the unit system chosen by orel follows the title
        ' text.
        rtc.Inserisci(UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniSimbolo)

        ' An Indefinito statistical situation selects the reduced layout: no sample-size note and
        ' no characteristic-value columns.
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione = GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
            ' Imposta le colonne in forma ridotta
            rtc.IntervalloColonne = 5
        Else
            ' The statistical layout adds the sample size and its large-or-small label on a new
            ' line of the title cell.
            rtc.ACapo()
            rtc.Inserisci(String.Format("Numerosità campionaria = {0} ", r.Numerosita))
            ' The sample is labelled large when Numeroso is forced, or when the setting is
            ' Indefinito and Numerosita is strictly above the threshold. With a threshold of 10, a
            ' count of 12 is large and a count of 10 is small. Every other case is labelled small.
            If opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Numeroso OrElse _
               (opz.OpzioniStatistica.ApproccioStatisticoNumerosita = GeoInterpretazione.MetodoStatisticoNumerosita.Indefinito AndAlso _
                r.Numerosita > opz.OpzioniStatistica.ApproccioStatisticoNumerositaDiscriminante) Then
                rtc.Inserisci("(analisi statistica con campione numeroso)")
            Else
                rtc.Inserisci("(analisi statistica con campione scarso)")
            End If

            ' Imposta le colonne in forma estesa statistica
            rtc.IntervalloColonne = 7
        End If

        ' Riga dei titoli
        Call RelazioneCalcoloFiRigaTitoli(rtab, opz, orel)
        ' Righe dei valori per ciascuna correlazione attiva
        Call RelazioneCalcoloFiRigheValori(rtab, opz, r, orel)

    End Sub

#End Region

#Region "Private"
    ''' <summary>
    ''' Crea la tabella dei punti che mostra i risultati dei calcoli in base alla prova SPT (Metodo: Correlazioni Fi(SPT)) sui punti specificati
    ''' </summary>
    ''' <param name="str"></param>
    ''' <param name="spt"></param>
    ''' <param name="i0_spt"></param>
    ''' <param name="i1_spt"></param>
    ''' <param name="opz"></param>
    ''' <param name="orel"></param>
    ''' <remarks></remarks>
    Private Sub TabellaFi(ByVal str As IGeoSondaggioVerticale, _
                          ByVal spt As IGeoProvaSPT, _
                          ByVal i0_spt As Integer, _
                          ByVal i1_spt As Integer, _
                          ByVal opz As GeoInterpretazione.OpzCalcoloSpt, _
                          ByVal orel As GeoInterpretazione.OpzRelazione _
                          )
        ' Writes one row per point from i0_spt to i1_spt: depth, stress, a corrected N, N160, then
        ' one angle per active correlation in ElencoMetodiAttivi order. The rows sit between two
        ' grey heading rows and a closing legend row. The column count is 4 plus the number of
        ' active correlations, and both the title cell and the legend cell span that count.
        Dim fis() As Geo.SptCorrelazioneFi
        Dim opz_t As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim i As Integer

        ' Individuo i metodi attivi
        fis = ElencoMetodiAttivi()

        ' Inizializzazione della relazione --------------------------------------------------------------- .
        Dim rtc As RelTabCella
        Dim rtr As RelTabRiga
        ' The table is attached to orel.Relazione when it is created, and rows appear in the order
        ' they are constructed.
        Dim rtab As New RelETabella(orel.Relazione)

        ' Riga iniziale
        rtr = New RelTabRiga(rtab)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' With the defaults this is 4 + 4 = 8. With no correlation active the span drops to the
        ' four fixed columns.
        rtc.IntervalloColonne = 4 + fis.Length
        rtc.Inserisci("Prova SPT (Standard Penetration Test) - ")
        rtc.Inserisci("Correlazioni N - ")
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci(" ")
        rtc.Inserisci(UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniSimbolo)

        ' The heading row holds four fixed headings, then one symbol per correlation taken from
        ' SptFiSimbolo.
        rtr = New RelTabRiga(rtab)
        ' Prima colonna: z (scritta)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("z")
        ' Seconda colonna: sigma'v0 (scritta)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' The stress heading is built from "s" in the Greek character style, an apostrophe and a
        ' subscript "v0".
        rtc.Inserisci("s", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("'")
        rtc.Inserisci("v0", RelStileTes.RelPosTesto.Pedice)
        ' Terza colonna: N (scritta)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("N")
        rtc.Inserisci("spt", RelStileTes.RelPosTesto.Pedice)
        ' Quarta colonna: N1(60) (scritta)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("(N")
        rtc.Inserisci("1", RelStileTes.RelPosTesto.Pedice)
        rtc.Inserisci(")")
        rtc.Inserisci("60", RelStileTes.RelPosTesto.Pedice)
        ' Colonne correlazioni: Fi(spt)
        For i = 0 To fis.Length - 1
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci(GeoInterpretazione.SptFiSimbolo(fis(i)))
        Next

        ' Seconda riga "Unita' di misura"
        rtr = New RelTabRiga(rtab)
        ' Prima colonna: m (scritta)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        ' The units row holds the depth unit and the pressure unit from the report conventions,
        ' dashes for the two dimensionless N columns, and the plane-angle unit for each
        ' correlation column.
        rtc.Inserisci(UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, opz_t.OpzioniSimbolo)
        ' Seconda colonna: kN/m2 (scritta)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci(UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opz_t.OpzioniSimbolo)
        ' Terza colonna: - (scritta)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("-")
        ' Quarta colonna: - (scritta)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("-")
        ' Colonne correlazioni: ° (angolo)
        For i = 0 To fis.Length - 1
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci(UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniSimbolo)
        Next

        ' Creazione della tabella propriamente detta ----------------------------------------------------- .
        Dim fir As Double
        Dim cn As Double
        Dim cn160, cn78 As Double
        Dim cr1, cr2, cr3, cr4, cr5 As Double ' Coefficienti di correzione
        Dim istr As Integer

        ' One row per test point. Every row has exactly 4 + fis.Length cells, matching the heading
        ' and units rows.
        For i = i0_spt To i1_spt
            rtr = New RelTabRiga(rtab)
            ' "z"
            rtc = New RelTabCella(rtr)
            ' spt(i) is the point's depth and is printed with the depth conventions of the report.
            rtc.Inserisci(spt(i), UMisConvenzioni.Tipologia.Quota, orel.UMConvenzioni, opz_t.OpzioniNumero)
            ' "s'v0"
            rtc = New RelTabCella(rtr)
            ' The stress at the point's depth is printed here; the depth-dependent correlations
            ' below receive the same value.
            rtc.Inserisci(str.TensSigma1v(spt(i)), UMisConvenzioni.Tipologia.Pressione, orel.UMConvenzioni, opz_t.OpzioniNumero)
            ' "N"
            cn = GeoInterpretazione.CalcolaNspt(str, spt, i, opz)
            ' "N160"
            cn160 = GeoInterpretazione.CalcolaN160(str, spt, i, opz)
            ' "N78"
            cn78 = GeoInterpretazione.CalcolaN78(str, spt, i, opz)
            ' "(N1)60"
            rtc = New RelTabCella(rtr)
            ' CalcolaCoefficientiCorrezione fills cr1 to cr5 for the point's depth from the
            ' instrument data. Only cr1, cr2 and cr3 are used in this row.
            GeoInterpretazione.CalcolaCoefficientiCorrezione(str, spt.DatiStrumento, spt(i), opz, cr1, cr2, cr3, cr4, cr5)
            ' The third cell is Geo.NInd(spt, i) times cr1·cr2·cr3, shown with one decimal. For
            ' example, 12 × 1.0 × 0.95 × 1.0 prints as 11.4, with the decimal separator of the
            ' current culture, since String.Format uses it. cn and cn78 feed the correlations but
            ' are not printed.
            rtc.Inserisci(String.Format("{0:N1}", Geo.NInd(spt, i) * cr1 * cr2 * cr3))
            ' "N160"
            rtc = New RelTabCella(rtr)
            ' The fourth cell is N160 with one decimal, the same value the Peck-Hanson-Thornburn
            ' column of this row uses.
            rtc.Inserisci(String.Format("{0:N1}", cn160))
            ' "Fis"
            For istr = 0 To fis.Length - 1
                ' fir is reset for each correlation, so a correlation that matches no case prints
                ' 0 instead of the previous column's angle.
                fir = 0.0
                ' The dispatch mirrors the single-point CalcolaFi. It reuses cn, cn160 and cn78,
                ' computed once per row, instead of recomputing them for every correlation.
                Select Case fis(istr)
                    Case Geo.SptCorrelazioneFi.DeMello71
                        fir = GeoInterpretazione.SptFiDeMello71(cn, str.TensSigma1v(spt(i)))
                    Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                        fir = GeoInterpretazione.SptFiPeckHansonThornburn74(cn160)
                    Case Geo.SptCorrelazioneFi.Schmertmann75
                        fir = GeoInterpretazione.SptFiSchmertmann75(cn, str.TensSigma1v(spt(i)))
                    Case Geo.SptCorrelazioneFi.Mitchell78
                        fir = GeoInterpretazione.SptFiMitchell78(cn, str.TensSigma1v(spt(i)))
                    Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                        fir = GeoInterpretazione.SptFiShioiFukuniRbs82(cn)
                    Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                        fir = GeoInterpretazione.SptFiShioiFukuniJnr82(cn)
                    Case Geo.SptCorrelazioneFi.HatanakaUchida96
                        fir = GeoInterpretazione.SptFiHatanakaUchida96(cn78, str.TensSigma1v(spt(i)), m_hu96_cmm)
                End Select
                rtc = New RelTabCella(rtr)
                ' Each angle is printed with the plane-angle unit and the number options of the
                ' report.
                rtc.Inserisci(fir, UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero)
            Next
        Next

        ' Nota conclusiva -------------------------------------------------------------------------------- .
        ' - Indica le correlazioni attive e utilizzate
        rtr = New RelTabRiga(rtab)
        ' The closing grey row holds one cell spanning every column, with the symbol and name of
        ' each active correlation.
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.IntervalloColonne = 4 + fis.Length
        For i = 0 To fis.Length - 1
            ' The separator goes before every pair except the first. With two correlations active
            ' the cell reads symbol1 = name1; symbol2 = name2.
            If i > 0 Then rtc.Inserisci("; ")
            rtc.Inserisci(GeoInterpretazione.SptFiSimbolo(fis(i)))
            rtc.Inserisci(" = ")
            rtc.Inserisci(GeoInterpretazione.SptFiNome(fis(i)))
        Next
    End Sub

    ''' <summary>
    ''' Prepara sulla tabella l'intestazione della sezione
    ''' </summary>
    ''' <param name="rtab"></param>
    ''' <param name="opz"></param>
    ''' <param name="orel"></param>
    ''' <remarks></remarks>
    Private Sub RelazioneCalcoloFiRigaTitoli(ByVal rtab As RelETabella, _
                                             ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                             ByVal orel As GeoInterpretazione.OpzRelazione _
                                             )
        ' Writes five fixed headings: reference, mean N, and minimum, maximum and mean angle. The
        ' k,05 and k,95 headings are added only in the statistical layout. The cells must stay in
        ' the same order and under the same condition as those written by
        ' RelazioneCalcoloFiRigheValori.
        Dim opz_t As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rtc As RelTabCella
        Dim rtr As RelTabRiga

        rtr = New RelTabRiga(rtab)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("Riferimento")
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("N")
        rtc.Inserisci("med", RelStileTes.RelPosTesto.Pedice)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("min", RelStileTes.RelPosTesto.Pedice)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("max", RelStileTes.RelPosTesto.Pedice)
        rtc = New RelTabCella(rtr)
        rtc.StileCrea()
        rtc.Stile.SfoColore = Color.LightGray
        rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
        rtc.Inserisci("med", RelStileTes.RelPosTesto.Pedice)

        ' This is the same condition that sets the title span to 7 and that adds the
        ' characteristic cells to each value row.
        If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
            rtc.Inserisci("k,05", RelStileTes.RelPosTesto.Pedice)
            rtc = New RelTabCella(rtr)
            rtc.StileCrea()
            rtc.Stile.SfoColore = Color.LightGray
            rtc.Inserisci("j", RelStileTes.RelCarTipo.Greco)
            rtc.Inserisci("k,95", RelStileTes.RelPosTesto.Pedice)
        End If
    End Sub

    ''' <summary>
    ''' Prepara sulla tabella una sezione con riassunto dei risultati
    ''' </summary>
    ''' <param name="rtab"></param>
    ''' <param name="opz"></param>
    ''' <param name="r"></param>
    ''' <param name="orel"></param>
    ''' <remarks></remarks>
    Private Sub RelazioneCalcoloFiRigheValori(ByVal rtab As RelETabella, _
                                              ByVal opz As GeoInterpretazione.OpzCalcolo, _
                                              ByVal r As GeoIntSptFi.Risultati, _
                                              ByVal orel As GeoInterpretazione.OpzRelazione _
                                              )
        Dim opz_t As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim rtc As RelTabCella
        Dim rtr As RelTabRiga
        Dim metodi() As Geo.SptCorrelazioneFi
        Dim ictm As Integer

        ' Rows follow this object's switches, not the flags recorded in r. A correlation that was
        ' off when r was calculated shows the zeros and empty statistics that a new Risultati
        ' starts with.
        metodi = ElencoMetodiAttivi()
        For ictm = 0 To metodi.Length - 1
            rtr = New RelTabRiga(rtab)
            rtc = New RelTabCella(rtr)
            rtc.Inserisci(GeoInterpretazione.SptFiNome(metodi(ictm)))
            rtc = New RelTabCella(rtr)
            ' The N cell uses the formatter for the variant averaged in CalcolaFi: N160 for
            ' Peck-Hanson-Thornburn, N78 for Hatanaka-Uchida and Nspt for the other five.
            If metodi(ictm) = Geo.SptCorrelazioneFi.PeckHansonThornburn74 Then
                GeoInterpretazione.TestoN160(r.N(metodi(ictm)), opz.OpzioniSpt, rtc, orel.UMConvenzioni)
            ElseIf metodi(ictm) = Geo.SptCorrelazioneFi.HatanakaUchida96 Then
                GeoInterpretazione.TestoN78(r.N(metodi(ictm)), opz.OpzioniSpt, rtc, orel.UMConvenzioni)
            Else
                GeoInterpretazione.TestoNspt(r.N(metodi(ictm)), opz.OpzioniSpt, rtc, orel.UMConvenzioni)
            End If
            rtc = New RelTabCella(rtr)
            ' Minimum, maximum and mean come from the second-pass statistics, so they describe the
            ' per-point angles of the layer, not the mean N.
            rtc.Inserisci(r.IndiciStatistici(metodi(ictm)).IndiciPosizione.Minimo, UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero)
            rtc = New RelTabCella(rtr)
            rtc.Inserisci(r.IndiciStatistici(metodi(ictm)).IndiciPosizione.Massimo, UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero)
            rtc = New RelTabCella(rtr)
            rtc.Inserisci(r.IndiciStatistici(metodi(ictm)).IndiciPosizione.MediaAritmetica, UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero)
            ' The 5% and 95% characteristic values are added only in the statistical layout,
            ' matching the headings written by RelazioneCalcoloFiRigaTitoli.
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico05(metodi(ictm)), UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero)
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(metodi(ictm)), UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero)
            End If
        Next

        ' Aggiungi riga riassuntiva, visibile solo con piu' di un metodo attivo
        If metodi.Length > 1 Then
            ' These two summary rows are written only with two or more active correlations. With a
            ' single correlation, both the average and the most cautious value would equal that
            ' correlation's own figures.
            rtr = New RelTabRiga(rtab)
            rtc = New RelTabCella(rtr)
            rtc.Inserisci("Valore medio (tra le correlazioni)")
            ' The label spans 5 columns plus two value cells, giving 7, or 4 columns plus one
            ' value cell, giving 5. Either way the row is as wide as the title cell.
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc.IntervalloColonne = 5
            Else
                rtc.IntervalloColonne = 4
            End If
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc = New RelTabCella(rtr)
                ' Average of the 5% values and of the 95% values across the correlations active in
                ' r. For example, 5% values of 30, 28 and 32 give 30.
                rtc.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.Medio), _
                              UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero, New RelStileTes(False, True))
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.Medio), _
                              UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero, New RelStileTes(False, True))
            Else
                ' In the reduced layout the single value cell holds the average of the
                ' per-correlation mean angles.
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.Medio), _
                              UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero, New RelStileTes(False, True))
            End If

            ' The most cautious row uses PiuSevero. That takes the lowest 5% value, the highest
            ' 95% value, or, in the reduced layout, the lowest mean angle.
            rtr = New RelTabRiga(rtab)
            rtc = New RelTabCella(rtr)
            rtc.Inserisci("Valore più cautelativo (tra le correlazioni)")
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc.IntervalloColonne = 5
            Else
                rtc.IntervalloColonne = 4
            End If
            If opz.OpzioniStatistica.ApproccioStatisticoSituazione <> GeoInterpretazione.MetodoStatisticoSituazione.Indefinito Then
                rtc = New RelTabCella(rtr)
                ' With 5% values of 30, 28 and 32 this cell shows 28. With 95% values of 36, 38
                ' and 35 the next cell shows 38.
                rtc.Inserisci(r.Caratteristico05(GeoInterpretazione.MetodoSceltaValore.PiuSevero), _
                              UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero, New RelStileTes(False, True))
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.Caratteristico95(GeoInterpretazione.MetodoSceltaValore.PiuSevero), _
                              UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero, New RelStileTes(False, True))
            Else
                rtc = New RelTabCella(rtr)
                rtc.Inserisci(r.MediaAritmetica(GeoInterpretazione.MetodoSceltaValore.PiuSevero), _
                              UMisGrandezza.AngoloPiano, orel.UMSistema, opz_t.OpzioniNumero, New RelStileTes(False, True))
            End If
        End If
    End Sub

#End Region

#Region "Generale"
    ''' <summary>
    ''' Metodo Clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
        ' The explicit ICloneable implementation forwards to the typed Clone, so both routes
        ' return the same kind of copy.
        Return Clone()
    End Function

    ''' <summary>
    ''' Metodo Clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As GeoIntSptFi
        ' MemberwiseClone copies all eight fields. All of them are Booleans or a Double, so the
        ' copy shares nothing with the original.
        Return CType(Me.MemberwiseClone(), GeoIntSptFi)
    End Function

    ''' <summary>
    ''' Overload della procedura Equals per usare questa classe nelle collections e consentire
    ''' eventuali ricerche
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim d As GeoIntSptFi

        ' Controlli preliminari
        If obj Is Nothing Then Return False
        ' The class is NotInheritable, so passing this test means obj is exactly a GeoIntSptFi.
        If Not (TypeOf obj Is GeoIntSptFi) Then Return False

        d = CType(obj, GeoIntSptFi)
        If m_dm71_a <> d.m_dm71_a Then Return False
        If m_ph74_a <> d.m_ph74_a Then Return False
        If m_sc75_a <> d.m_sc75_a Then Return False
        If m_mi78_a <> d.m_mi78_a Then Return False
        If m_sr82_a <> d.m_sr82_a Then Return False
        If m_sj82_a <> d.m_sj82_a Then Return False
        If m_hu96_a <> d.m_hu96_a Then Return False
        ' The coefficient is compared exactly, with no tolerance. A NaN coefficient never compares
        ' equal, because NaN <> NaN is True in Visual Basic.
        If m_hu96_cmm <> d.m_hu96_cmm Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Overload dell'operatore di uguaglianza
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator =(ByVal a As GeoIntSptFi, _
                             ByVal b As GeoIntSptFi _
                             ) As Boolean
        ' A Nothing left operand equals only a Nothing right operand.
        If a Is Nothing Then Return b Is Nothing
        ' When b is Nothing, Equals returns False at its first check, so a non-Nothing left
        ' operand never equals Nothing.
        Return a.Equals(b)
    End Operator

    ''' <summary>
    ''' Overload dell'operatore di diversita'
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Operator <>(ByVal a As GeoIntSptFi, _
                              ByVal b As GeoIntSptFi _
                              ) As Boolean
        ' Defined through =, so the two operators always give opposite results, including when
        ' either operand is Nothing.
        Return Not (a = b)
    End Operator
#End Region

#Region "Convertibile in XML"
    ''' <summary>
    ''' Scrive l'elemento e i suoi dati nello stream
    ''' </summary>
    ''' <param name="wrt"></param>
    ''' <remarks></remarks>
    Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
        ' The element name is the same literal that NomeElementoXml returns without a prefix and
        ' that ConvertiDaXml checks before reading.
        wrt.WriteStartElement("GeoIntSptFi", ns_uri)
        ' The version is written as the first attribute, because ConvertiDaXml reads it as the
        ' first attribute and rejects the element otherwise.
        wrt.WriteAttributeString("versione", ns_uri, "1.0")

        ' XmlConvert writes Booleans as "true" or "false" and Doubles in a culture-independent
        ' form, so a file reads back the same on any regional setting.
        wrt.WriteAttributeString("dm71_a", ns_uri, XmlConvert.ToString(m_dm71_a))
        wrt.WriteAttributeString("ph74_a", ns_uri, XmlConvert.ToString(m_ph74_a))
        wrt.WriteAttributeString("sc75_a", ns_uri, XmlConvert.ToString(m_sc75_a))
        wrt.WriteAttributeString("mi78_a", ns_uri, XmlConvert.ToString(m_mi78_a))
        wrt.WriteAttributeString("sr82_a", ns_uri, XmlConvert.ToString(m_sr82_a))
        wrt.WriteAttributeString("sj82_a", ns_uri, XmlConvert.ToString(m_sj82_a))
        wrt.WriteAttributeString("hu96_a", ns_uri, XmlConvert.ToString(m_hu96_a))
        wrt.WriteAttributeString("hu96_cmm", ns_uri, XmlConvert.ToString(m_hu96_cmm))

        ' The element has attributes only and no children, so it closes right after the last
        ' attribute.
        wrt.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Legge i propri dati dallo stream, si riposiziona sullo stesso nodo in cui era posizionato all'inizio,
    ''' e termina con l'XmlReader posizionato sullo stesso nodo in cui era posizionato all'inizio.
    ''' </summary>
    ''' <param name="rdr"></param>
    ''' <remarks></remarks>
    Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
        ' Controllo preliminare
        If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntSptFi" Then _
            Throw New ErrXmlConvNomeElementoException("GeoIntSptFi", rdr.LocalName)

        ' Leggi gli attributi
        If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntSptFi", "versione")
        ' Only version "1.0" is understood. Any other value goes to the Case Else branch and
        ' raises an error before any field is changed.
        Select Case rdr.Value
            Case "1.0"
                ' The loop starts on the version attribute itself, which matches no case. Unknown
                ' attributes are ignored, and attributes may come in any order. A missing
                ' attribute leaves its field at the value it had before the call.
                Do
                    Select Case rdr.LocalName
                        Case "dm71_a" : m_dm71_a = XmlConvert.ToBoolean(rdr.Value)
                        Case "ph74_a" : m_ph74_a = XmlConvert.ToBoolean(rdr.Value)
                        Case "sc75_a" : m_sc75_a = XmlConvert.ToBoolean(rdr.Value)
                        Case "mi78_a" : m_mi78_a = XmlConvert.ToBoolean(rdr.Value)
                        Case "sr82_a" : m_sr82_a = XmlConvert.ToBoolean(rdr.Value)
                        Case "sj82_a" : m_sj82_a = XmlConvert.ToBoolean(rdr.Value)
                        Case "hu96_a" : m_hu96_a = XmlConvert.ToBoolean(rdr.Value)
                        Case "hu96_cmm" : m_hu96_cmm = XmlConvert.ToDouble(rdr.Value)
                    End Select
                Loop While rdr.MoveToNextAttribute

            ' Reporting the version found lets the caller tell an unsupported version apart from a
            ' wrong element name or a missing version attribute.
            Case Else
                Throw New ErrXmlConvVersioneException("GeoIntSptFi", rdr.Value)
        End Select

        ' Scendi di livello
        rdr.Skip()
    End Sub

    ''' <summary>
    ''' Restituisce il nome dell'elemento
    ''' </summary>
    ''' <param name="ns_prefix"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        ' A Nothing or empty prefix gives the bare name. Otherwise the name is qualified as
        ' prefix:GeoIntSptFi.
        If String.IsNullOrEmpty(ns_prefix) Then
            Return "GeoIntSptFi"
        Else
            Return ns_prefix & ":GeoIntSptFi"
        End If
    End Function

#End Region

#Region "Risultati"

    ''' <summary>
    ''' Classe che descrive i riscontri dell'operazione svolta
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public NotInheritable Class Risultati
        Implements System.ICloneable, IXmlConvertibile


#Region "Variabili e dipendenze"

        ' Variabili
        Private m_n As Integer ' Numero dei punti finiti e infiniti
        '
        Private m_dm71_a As Boolean ' Selezione di DeMello71
        ''' <summary>
        ''' The fields form seven groups of five, one group per correlation, in the same order as
        ''' the outer switches. CalcolaFi copies the flag of every group, but fills the other four
        ''' fields only when that flag is on.
        ''' </summary>
        Private m_dm71_n As Double ' Valore di n con la correlazione DeMello71
        Private m_dm71_ind As StatIndici  ' Statistica degli indici relativi a DeMello71 con n
        Private m_dm71_k05 As Double ' Valore caratteristico con probabilita` del 5% con la correlazione DeMello71
        Private m_dm71_k95 As Double ' Valore caratteristico con probabilita` del 95% con la correlazione DeMello71
        '
        Private m_ph74_a As Boolean ' Selezione di PeckHansonThornburn74
        Private m_ph74_n As Double ' Valore di n con la correlazione PeckHansonThornburn74
        Private m_ph74_ind As StatIndici  ' Statistica degli indici relativi a PeckHansonThornburn74 con n
        Private m_ph74_k05 As Double ' Valore caratteristico con probabilita` del 5% con la correlazione PeckHansonThornburn74
        Private m_ph74_k95 As Double ' Valore caratteristico con probabilita` del 95% con la correlazione PeckHansonThornburn74
        '
        Private m_sc75_a As Boolean ' Selezione di Schmertmann75
        Private m_sc75_n As Double ' Valore di n con la correlazione Schmertmann75
        Private m_sc75_ind As StatIndici  ' Statistica degli indici relativi a Schmertmann75 con n
        Private m_sc75_k05 As Double ' Valore caratteristico con probabilita` del 5% con la correlazione Schmertmann75
        Private m_sc75_k95 As Double ' Valore caratteristico con probabilita` del 95% con la correlazione Schmertmann75
        '
        Private m_mi78_a As Boolean ' Selezione di Mitchell78
        Private m_mi78_n As Double ' Valore di n con la correlazione Mitchell78
        Private m_mi78_ind As StatIndici  ' Statistica degli indici relativi a Mitchell78 con n
        Private m_mi78_k05 As Double ' Valore caratteristico con probabilita` del 5% con la correlazione Mitchell78
        Private m_mi78_k95 As Double ' Valore caratteristico con probabilita` del 95% con la correlazione Mitchell78
        '
        Private m_sr82_a As Boolean ' Selezione di ShioiFukuniRbs82     
        Private m_sr82_n As Double ' Valore di n con la correlazione ShioiFukuniRbs82
        Private m_sr82_ind As StatIndici  ' Statistica degli indici relativi a ShioiFukuniRbs82 con n
        Private m_sr82_k05 As Double ' Valore caratteristico con probabilita` del 5% con la correlazione ShioiFukuniRbs82
        Private m_sr82_k95 As Double ' Valore caratteristico con probabilita` del 95% con la correlazione ShioiFukuniRbs82
        '
        Private m_sj82_a As Boolean ' Selezione di ShioiFukuniJnr82
        Private m_sj82_n As Double ' Valore di n con la correlazione ShioiFukuniJnr82
        Private m_sj82_ind As StatIndici  ' Statistica degli indici relativi a ShioiFukuniJnr82 con n
        Private m_sj82_k05 As Double ' Valore caratteristico con probabilita` del 5% con la correlazione ShioiFukuniJnr82
        Private m_sj82_k95 As Double ' Valore caratteristico con probabilita` del 95% con la correlazione ShioiFukuniJnr82
        '
        Private m_hu96_a As Boolean ' Selezione di HatanakaUchida96
        Private m_hu96_n As Double ' Valore di n con la correlazione HatanakaUchida96
        Private m_hu96_ind As StatIndici  ' Statistica degli indici relativi a HatanakaUchida96 con n
        Private m_hu96_k05 As Double ' Valore caratteristico con probabilita` del 5% con la correlazione HatanakaUchida96
        Private m_hu96_k95 As Double ' Valore caratteristico con probabilita` del 95% con la correlazione HatanakaUchida96

#End Region

#Region "Costruttori e metodi relativi"

        ''' <summary>
        ''' Starts every numeric field at zero and gives each correlation its own StatIndici. An
        ''' enum value handled by IndiciStatistici therefore never meets Nothing on a freshly built
        ''' object.
        ''' </summary>
        Public Sub New()
            ' Inizializzazione variabili --------------------------------------------------------------------- .
            ' - Prove mobili e di sondaggio
            m_n = 0
            m_dm71_a = False
            m_dm71_n = 0.0
            m_dm71_ind = New StatIndici
            m_dm71_k05 = 0.0
            m_dm71_k95 = 0.0
            m_ph74_a = False
            m_ph74_n = 0.0
            m_ph74_ind = New StatIndici
            m_ph74_k05 = 0.0
            m_ph74_k95 = 0.0
            m_sc75_a = False
            m_sc75_n = 0.0
            m_sc75_ind = New StatIndici
            m_sc75_k05 = 0.0
            m_sc75_k95 = 0.0
            m_mi78_a = False
            m_mi78_n = 0.0
            m_mi78_ind = New StatIndici
            m_mi78_k05 = 0.0
            m_mi78_k95 = 0.0
            m_sr82_a = False
            m_sr82_n = 0.0
            m_sr82_ind = New StatIndici
            m_sr82_k05 = 0.0
            m_sr82_k95 = 0.0
            m_sj82_a = False
            m_sj82_n = 0.0
            m_sj82_ind = New StatIndici
            m_sj82_k05 = 0.0
            m_sj82_k95 = 0.0
            m_hu96_a = False
            m_hu96_n = 0.0
            m_hu96_ind = New StatIndici
            m_hu96_k05 = 0.0
            m_hu96_k95 = 0.0
        End Sub

        ''' <summary>
        ''' Crea un nuovo oggetto duplicando un esemplare
        ''' </summary>
        ''' <param name="o"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal o As Risultati)
            ' - Prove mobili e di sondaggio
            m_n = o.m_n
            ' The copy constructor copies the scalar fields and builds new StatIndici from the
            ' source's, exactly as Clone does. The copy's statistics are separate instances from
            ' those of o.
            m_dm71_a = o.m_dm71_a
            m_dm71_n = o.m_dm71_n
            m_dm71_ind = New StatIndici(o.m_dm71_ind)
            m_dm71_k05 = o.m_dm71_k05
            m_dm71_k95 = o.m_dm71_k95
            m_ph74_a = o.m_ph74_a
            m_ph74_n = o.m_ph74_n
            m_ph74_ind = New StatIndici(o.m_ph74_ind)
            m_ph74_k05 = o.m_ph74_k05
            m_ph74_k95 = o.m_ph74_k95
            m_sc75_a = o.m_sc75_a
            m_sc75_n = o.m_sc75_n
            m_sc75_ind = New StatIndici(o.m_sc75_ind)
            m_sc75_k05 = o.m_sc75_k05
            m_sc75_k95 = o.m_sc75_k95
            m_mi78_a = o.m_mi78_a
            m_mi78_n = o.m_mi78_n
            m_mi78_ind = New StatIndici(o.m_mi78_ind)
            m_mi78_k05 = o.m_mi78_k05
            m_mi78_k95 = o.m_mi78_k95
            m_sr82_a = o.m_sr82_a
            m_sr82_n = o.m_sr82_n
            m_sr82_ind = New StatIndici(o.m_sr82_ind)
            m_sr82_k05 = o.m_sr82_k05
            m_sr82_k95 = o.m_sr82_k95
            m_sj82_a = o.m_sj82_a
            m_sj82_n = o.m_sj82_n
            m_sj82_ind = New StatIndici(o.m_sj82_ind)
            m_sj82_k05 = o.m_sj82_k05
            m_sj82_k95 = o.m_sj82_k95
            m_hu96_a = o.m_hu96_a
            m_hu96_n = o.m_hu96_n
            m_hu96_ind = New StatIndici(o.m_hu96_ind)
            m_hu96_k05 = o.m_hu96_k05
            m_hu96_k95 = o.m_hu96_k95
        End Sub

#End Region

#Region "Variabili membro"

        ''' <summary>
        ''' CalcolaFi sets this to the inclusive count of points in the layer. RelazioneCalcoloFi
        ''' prints it and compares it with the sample-size threshold.
        ''' </summary>
        Public Property Numerosita() As Integer
            Get
                Return m_n
            End Get
            Set(ByVal value As Integer)
                m_n = value
            End Set
        End Property

        Public Property DeMello71Attivo() As Boolean
            Get
                Return m_dm71_a
            End Get
            Set(ByVal value As Boolean)
                m_dm71_a = value
            End Set
        End Property
        Public Property DeMello71N() As Double
            Get
                Return m_dm71_n
            End Get
            Set(ByVal value As Double)
                m_dm71_n = value
            End Set
        End Property
        ''' <summary>
        ''' The getter returns the stored instance itself, and CalcolaFi stores the object returned
        ''' by CalcolaIndiciStatistici. Changes made through this reference therefore change the
        ''' result.
        ''' </summary>
        Public Property DeMello71IndiciStatistici() As StatIndici
            Get
                Return m_dm71_ind
            End Get
            Set(ByVal value As StatIndici)
                m_dm71_ind = value
            End Set
        End Property
        Public Property DeMello71Caratteristico05() As Double
            Get
                Return m_dm71_k05
            End Get
            Set(ByVal value As Double)
                m_dm71_k05 = value
            End Set
        End Property
        Public Property DeMello71Caratteristico95() As Double
            Get
                Return m_dm71_k95
            End Get
            Set(ByVal value As Double)
                m_dm71_k95 = value
            End Set
        End Property

        Public Property PeckHansonThornburn74Attivo() As Boolean
            Get
                Return m_ph74_a
            End Get
            Set(ByVal value As Boolean)
                m_ph74_a = value
            End Set
        End Property
        Public Property PeckHansonThornburn74N() As Double
            Get
                Return m_ph74_n
            End Get
            Set(ByVal value As Double)
                m_ph74_n = value
            End Set
        End Property
        Public Property PeckHansonThornburn74IndiciStatistici() As StatIndici
            Get
                Return m_ph74_ind
            End Get
            Set(ByVal value As StatIndici)
                m_ph74_ind = value
            End Set
        End Property
        Public Property PeckHansonThornburn74Caratteristico05() As Double
            Get
                Return m_ph74_k05
            End Get
            Set(ByVal value As Double)
                m_ph74_k05 = value
            End Set
        End Property
        Public Property PeckHansonThornburn74Caratteristico95() As Double
            Get
                Return m_ph74_k95
            End Get
            Set(ByVal value As Double)
                m_ph74_k95 = value
            End Set
        End Property

        Public Property Schmertmann75Attivo() As Boolean
            Get
                Return m_sc75_a
            End Get
            Set(ByVal value As Boolean)
                m_sc75_a = value
            End Set
        End Property
        Public Property Schmertmann75N() As Double
            Get
                Return m_sc75_n
            End Get
            Set(ByVal value As Double)
                m_sc75_n = value
            End Set
        End Property
        Public Property Schmertmann75IndiciStatistici() As StatIndici
            Get
                Return m_sc75_ind
            End Get
            Set(ByVal value As StatIndici)
                m_sc75_ind = value
            End Set
        End Property
        Public Property Schmertmann75Caratteristico05() As Double
            Get
                Return m_sc75_k05
            End Get
            Set(ByVal value As Double)
                m_sc75_k05 = value
            End Set
        End Property
        Public Property Schmertmann75Caratteristico95() As Double
            Get
                Return m_sc75_k95
            End Get
            Set(ByVal value As Double)
                m_sc75_k95 = value
            End Set
        End Property

        Public Property Mitchell78Attivo() As Boolean
            Get
                Return m_mi78_a
            End Get
            Set(ByVal value As Boolean)
                m_mi78_a = value
            End Set
        End Property
        Public Property Mitchell78N() As Double
            Get
                Return m_mi78_n
            End Get
            Set(ByVal value As Double)
                m_mi78_n = value
            End Set
        End Property
        Public Property Mitchell78IndiciStatistici() As StatIndici
            Get
                Return m_mi78_ind
            End Get
            Set(ByVal value As StatIndici)
                m_mi78_ind = value
            End Set
        End Property
        Public Property Mitchell78Caratteristico05() As Double
            Get
                Return m_mi78_k05
            End Get
            Set(ByVal value As Double)
                m_mi78_k05 = value
            End Set
        End Property
        Public Property Mitchell78Caratteristico95() As Double
            Get
                Return m_mi78_k95
            End Get
            Set(ByVal value As Double)
                m_mi78_k95 = value
            End Set
        End Property

        Public Property ShioiFukuniRbs82Attivo() As Boolean
            Get
                Return m_sr82_a
            End Get
            Set(ByVal value As Boolean)
                m_sr82_a = value
            End Set
        End Property
        Public Property ShioiFukuniRbs82N() As Double
            Get
                Return m_sr82_n
            End Get
            Set(ByVal value As Double)
                m_sr82_n = value
            End Set
        End Property
        Public Property ShioiFukuniRbs82IndiciStatistici() As StatIndici
            Get
                Return m_sr82_ind
            End Get
            Set(ByVal value As StatIndici)
                m_sr82_ind = value
            End Set
        End Property
        Public Property ShioiFukuniRbs82Caratteristico05() As Double
            Get
                Return m_sr82_k05
            End Get
            Set(ByVal value As Double)
                m_sr82_k05 = value
            End Set
        End Property
        Public Property ShioiFukuniRbs82Caratteristico95() As Double
            Get
                Return m_sr82_k95
            End Get
            Set(ByVal value As Double)
                m_sr82_k95 = value
            End Set
        End Property

        Public Property ShioiFukuniJnr82Attivo() As Boolean
            Get
                Return m_sj82_a
            End Get
            Set(ByVal value As Boolean)
                m_sj82_a = value
            End Set
        End Property
        Public Property ShioiFukuniJnr82N() As Double
            Get
                Return m_sj82_n
            End Get
            Set(ByVal value As Double)
                m_sj82_n = value
            End Set
        End Property
        Public Property ShioiFukuniJnr82IndiciStatistici() As StatIndici
            Get
                Return m_sj82_ind
            End Get
            Set(ByVal value As StatIndici)
                m_sj82_ind = value
            End Set
        End Property
        Public Property ShioiFukuniJnr82Caratteristico05() As Double
            Get
                Return m_sj82_k05
            End Get
            Set(ByVal value As Double)
                m_sj82_k05 = value
            End Set
        End Property
        Public Property ShioiFukuniJnr82Caratteristico95() As Double
            Get
                Return m_sj82_k95
            End Get
            Set(ByVal value As Double)
                m_sj82_k95 = value
            End Set
        End Property

        Public Property HatanakaUchida96Attivo() As Boolean
            Get
                Return m_hu96_a
            End Get
            Set(ByVal value As Boolean)
                m_hu96_a = value
            End Set
        End Property
        Public Property HatanakaUchida96N() As Double
            Get
                Return m_hu96_n
            End Get
            Set(ByVal value As Double)
                m_hu96_n = value
            End Set
        End Property
        Public Property HatanakaUchida96IndiciStatistici() As StatIndici
            Get
                Return m_hu96_ind
            End Get
            Set(ByVal value As StatIndici)
                m_hu96_ind = value
            End Set
        End Property
        Public Property HatanakaUchida96Caratteristico05() As Double
            Get
                Return m_hu96_k05
            End Get
            Set(ByVal value As Double)
                m_hu96_k05 = value
            End Set
        End Property
        Public Property HatanakaUchida96Caratteristico95() As Double
            Get
                Return m_hu96_k95
            End Get
            Set(ByVal value As Double)
                m_hu96_k95 = value
            End Set
        End Property

#End Region

#Region "Metodi"

        ''' <summary>
        ''' Indica se un determinato metodo e' attivo o meno
        ''' </summary>
        ''' <param name="m"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Attivo(ByVal m As Geo.SptCorrelazioneFi) As Boolean
            ' Reports the switches as they were when CalcolaFi filled this object, which can
            ' differ from the current switches of the outer class.
            Select Case m
                Case Geo.SptCorrelazioneFi.DeMello71
                    Return m_dm71_a
                Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                    Return m_ph74_a
                Case Geo.SptCorrelazioneFi.Schmertmann75
                    Return m_sc75_a
                Case Geo.SptCorrelazioneFi.Mitchell78
                    Return m_mi78_a
                Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                    Return m_sr82_a
                Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                    Return m_sj82_a
                Case Geo.SptCorrelazioneFi.HatanakaUchida96
                    Return m_hu96_a
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Restituisce un array con i metodi attivi
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ElencoMetodiAttivi() As Geo.SptCorrelazioneFi()
            ' This list comes from the flags stored in this object. The three summary choosers and
            ' the average and minimum routines below all iterate over it.
            Dim l As New List(Of Geo.SptCorrelazioneFi)

            If m_dm71_a Then l.Add(Geo.SptCorrelazioneFi.DeMello71)
            If m_ph74_a Then l.Add(Geo.SptCorrelazioneFi.PeckHansonThornburn74)
            If m_sc75_a Then l.Add(Geo.SptCorrelazioneFi.Schmertmann75)
            If m_mi78_a Then l.Add(Geo.SptCorrelazioneFi.Mitchell78)
            If m_sr82_a Then l.Add(Geo.SptCorrelazioneFi.ShioiFukuniRbs82)
            If m_sj82_a Then l.Add(Geo.SptCorrelazioneFi.ShioiFukuniJnr82)
            If m_hu96_a Then l.Add(Geo.SptCorrelazioneFi.HatanakaUchida96)

            Return l.ToArray()
        End Function

        ''' <summary>
        ''' Restituisce il valore di N relativo al metodo m (0 se il metodo non e' definito)
        ''' </summary>
        ''' <param name="m"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function N(ByVal m As Geo.SptCorrelazioneFi) As Double
            ' Returns the mean N stored for the correlation, whose variant depends on it: N160,
            ' N78 or Nspt. An unhandled value gives 0.
            Select Case m
                Case Geo.SptCorrelazioneFi.DeMello71
                    Return m_dm71_n
                Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                    Return m_ph74_n
                Case Geo.SptCorrelazioneFi.Schmertmann75
                    Return m_sc75_n
                Case Geo.SptCorrelazioneFi.Mitchell78
                    Return m_mi78_n
                Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                    Return m_sr82_n
                Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                    Return m_sj82_n
                Case Geo.SptCorrelazioneFi.HatanakaUchida96
                    Return m_hu96_n
            End Select
            Return 0.0
        End Function

        ''' <summary>
        ''' Restituisce gli indici statistici relativi al metodo m (Nothing se il metodo non e' definito)
        ''' </summary>
        ''' <param name="m"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function IndiciStatistici(ByVal m As Geo.SptCorrelazioneFi) As StatIndici
            ' An unhandled value returns Nothing. Callers that read IndiciPosizione from the
            ' result must therefore pass one of the seven handled correlations.
            Select Case m
                Case Geo.SptCorrelazioneFi.DeMello71
                    Return m_dm71_ind
                Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                    Return m_ph74_ind
                Case Geo.SptCorrelazioneFi.Schmertmann75
                    Return m_sc75_ind
                Case Geo.SptCorrelazioneFi.Mitchell78
                    Return m_mi78_ind
                Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                    Return m_sr82_ind
                Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                    Return m_sj82_ind
                Case Geo.SptCorrelazioneFi.HatanakaUchida96
                    Return m_hu96_ind
            End Select
            Return Nothing
        End Function

        ''' <summary>
        ''' Restituisce il valore caratteristico al 5% relativo al metodo m (0 se il metodo non e' definito)
        ''' </summary>
        ''' <param name="m"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Caratteristico05(ByVal m As Geo.SptCorrelazioneFi) As Double
            ' This overload takes a correlation, while the one further down takes a
            ' MetodoSceltaValore and combines all active correlations. An unhandled correlation
            ' gives 0.
            Select Case m
                Case Geo.SptCorrelazioneFi.DeMello71
                    Return m_dm71_k05
                Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                    Return m_ph74_k05
                Case Geo.SptCorrelazioneFi.Schmertmann75
                    Return m_sc75_k05
                Case Geo.SptCorrelazioneFi.Mitchell78
                    Return m_mi78_k05
                Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                    Return m_sr82_k05
                Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                    Return m_sj82_k05
                Case Geo.SptCorrelazioneFi.HatanakaUchida96
                    Return m_hu96_k05
            End Select
            Return 0.0
        End Function

        ''' <summary>
        ''' Restituisce il valore caratteristico al 95% relativo al metodo m (0 se il metodo non e' definito)
        ''' </summary>
        ''' <param name="m"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Caratteristico95(ByVal m As Geo.SptCorrelazioneFi) As Double
            Select Case m
                Case Geo.SptCorrelazioneFi.DeMello71
                    Return m_dm71_k95
                Case Geo.SptCorrelazioneFi.PeckHansonThornburn74
                    Return m_ph74_k95
                Case Geo.SptCorrelazioneFi.Schmertmann75
                    Return m_sc75_k95
                Case Geo.SptCorrelazioneFi.Mitchell78
                    Return m_mi78_k95
                Case Geo.SptCorrelazioneFi.ShioiFukuniRbs82
                    Return m_sr82_k95
                Case Geo.SptCorrelazioneFi.ShioiFukuniJnr82
                    Return m_sj82_k95
                Case Geo.SptCorrelazioneFi.HatanakaUchida96
                    Return m_hu96_k95
            End Select
            Return 0.0
        End Function

        ''' <summary>
        ''' Metodo che sceglie quale valore restituire.
        ''' </summary>
        ''' <param name="msv"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Caratteristico05(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            ' PiuSevero gives the smallest 5% value and Medio the average; any other choice
            ' returns 0.
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return Caratteristico05Min()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return Caratteristico05Med()
            End Select
            Return 0.0
        End Function

        ''' <summary>
        ''' Metodo che sceglie quale valore restituire.
        ''' </summary>
        ''' <param name="msv"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Caratteristico95(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            ' For the 95% value the severe choice is the largest one, the opposite direction from
            ' the 5% value.
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return Caratteristico95Max()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return Caratteristico95Med()
            End Select
            Return 0.0
        End Function

        ''' <summary>
        ''' Metodo che sceglie quale valore restituire.
        ''' </summary>
        ''' <param name="msv"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function MediaAritmetica(ByVal msv As GeoInterpretazione.MetodoSceltaValore) As Double
            ' For the mean angle the severe choice is the smallest mean, and Medio averages the
            ' means.
            Select Case msv
                Case GeoInterpretazione.MetodoSceltaValore.PiuSevero
                    Return MediaAritmeticaMin()
                Case GeoInterpretazione.MetodoSceltaValore.Medio
                    Return MediaAritmeticaMed()
            End Select
            Return 0.0
        End Function

        ''' <summary>
        ''' The result starts empty, so the first active correlation sets it rather than a seeded 0,
        ''' which would always win over positive angles. For 5% values of 30, 28 and 32 the result
        ''' is 28. With no active correlation the method returns 0.
        ''' </summary>
        Private Function Caratteristico05Min() As Double
            Dim fis() As Geo.SptCorrelazioneFi
            Dim ret As Nullable(Of Double)

            ret = Nothing ' Inizializza
            ' Calcola
            fis = ElencoMetodiAttivi()
            For i As Integer = 0 To fis.Length - 1
                If Not Attivo(fis(i)) Then Continue For
                If Not ret.HasValue Then
                    ret = Caratteristico05(fis(i))
                Else
                    ret = Math.Min(ret.Value, Caratteristico05(fis(i)))
                End If
            Next i
            ' Restituisce il risultato
            If Not ret.HasValue Then Return 0
            Return ret.Value
        End Function

        ''' <summary>
        ''' Sums the 5% values of the listed correlations and divides by their count. For 30, 28 and
        ''' 32 that is 90 / 3 = 30.
        ''' </summary>
        Private Function Caratteristico05Med() As Double
            Dim fis() As Geo.SptCorrelazioneFi
            Dim ret As Double

            ' Calcola
            ret = 0
            fis = ElencoMetodiAttivi()
            For i As Integer = 0 To fis.Length - 1
                If Not Attivo(fis(i)) Then Continue For
                ret += Caratteristico05(fis(i))
            Next i
            ' Restituisce il risultato
            If fis.Length <= 0 Then Return 0
            ' The length check just above returns 0 when nothing is active, so this division never
            ' has a zero divisor.
            Return ret / fis.Length
        End Function

        ''' <summary>
        ''' Works like Caratteristico05Min but keeps the maximum. For 95% values of 36, 38 and 35
        ''' the result is 38, and 0 when nothing is active.
        ''' </summary>
        Private Function Caratteristico95Max() As Double
            Dim fis() As Geo.SptCorrelazioneFi
            Dim ret As Nullable(Of Double)

            ret = Nothing ' Inizializza
            ' Calcola
            fis = ElencoMetodiAttivi()
            For i As Integer = 0 To fis.Length - 1
                If Not Attivo(fis(i)) Then Continue For
                If Not ret.HasValue Then
                    ret = Caratteristico95(fis(i))
                Else
                    ret = Math.Max(ret.Value, Caratteristico95(fis(i)))
                End If
            Next i
            ' Restituisce il risultato
            If Not ret.HasValue Then Return 0
            Return ret.Value
        End Function

        ''' <summary>
        ''' Average of the 95% values. For 36, 38 and 35 that is 109 / 3, about 36.33, and 0 when
        ''' nothing is active.
        ''' </summary>
        Private Function Caratteristico95Med() As Double
            Dim fis() As Geo.SptCorrelazioneFi
            Dim ret As Double

            ' Calcola
            ret = 0
            fis = ElencoMetodiAttivi()
            For i As Integer = 0 To fis.Length - 1
                If Not Attivo(fis(i)) Then Continue For
                ret += Caratteristico95(fis(i))
            Next i
            ' Restituisce il risultato
            If fis.Length <= 0 Then Return 0
            Return ret / fis.Length
        End Function

        ''' <summary>
        ''' Smallest mean angle among the active correlations, read from each one's stored
        ''' statistics. Returns 0 when nothing is active.
        ''' </summary>
        Private Function MediaAritmeticaMin() As Double
            Dim fis() As Geo.SptCorrelazioneFi
            Dim ret As Nullable(Of Double)

            ret = Nothing ' Inizializza
            ' Calcola
            fis = ElencoMetodiAttivi()
            For i As Integer = 0 To fis.Length - 1
                If Not Attivo(fis(i)) Then Continue For
                If Not ret.HasValue Then
                    ' The first active correlation seeds the result, so every later one is
                    ' compared with a real mean rather than with 0.
                    ret = IndiciStatistici(fis(i)).IndiciPosizione.MediaAritmetica
                Else
                    ret = Math.Min(ret.Value, IndiciStatistici(fis(i)).IndiciPosizione.MediaAritmetica)
                End If
            Next i
            ' Restituisce il risultato
            If Not ret.HasValue Then Return 0
            Return ret.Value
        End Function

        ''' <summary>
        ''' Average of the per-correlation mean angles. Mean angles of 31, 29 and 33 give 31.
        ''' </summary>
        Private Function MediaAritmeticaMed() As Double
            Dim fis() As Geo.SptCorrelazioneFi
            Dim ret As Double

            ' Calcola
            ret = 0
            fis = ElencoMetodiAttivi()
            For i As Integer = 0 To fis.Length - 1
                If Not Attivo(fis(i)) Then Continue For
                ret += IndiciStatistici(fis(i)).IndiciPosizione.MediaAritmetica
            Next i
            ' Restituisce il risultato
            If fis.Length <= 0 Then Return 0
            ' The divisor is the number of listed correlations, which is 1 or more here because of
            ' the length check above.
            Return ret / fis.Length
        End Function

#End Region

#Region "Generale"

        ''' <summary>
        ''' Metodo Clone
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

        ''' <summary>
        ''' Metodo Clone
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Clone() As Risultati
            ' MemberwiseClone copies the scalar fields. The seven statistics fields are then
            ' replaced with new instances built from this object's, just as the copy constructor
            ' builds them.
            Dim r As Risultati = CType(Me.MemberwiseClone(), Risultati)
            ' Variabili membro
            r.m_dm71_ind = New StatIndici(m_dm71_ind)
            ' The same replacement is repeated for every correlation. A statistics field added
            ' later needs its own line here and in the copy constructor.
            r.m_ph74_ind = New StatIndici(m_ph74_ind)
            r.m_sc75_ind = New StatIndici(m_sc75_ind)
            r.m_mi78_ind = New StatIndici(m_mi78_ind)
            r.m_sr82_ind = New StatIndici(m_sr82_ind)
            r.m_sj82_ind = New StatIndici(m_sj82_ind)
            r.m_hu96_ind = New StatIndici(m_hu96_ind)
            Return r
        End Function

        ''' <summary>
        ''' Overload della procedura Equals per usare questa classe nelle collections e consentire
        ''' eventuali ricerche
        ''' </summary>
        ''' <param name="obj"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Compares all 36 fields: the count plus five fields for each of the seven
            ' correlations. Doubles are compared exactly, so results that differ only by rounding
            ' are unequal.
            Dim o As Risultati

            ' Controlli preliminari
            If obj Is Nothing Then Return False
            If Not (TypeOf obj Is Risultati) Then Return False

            o = CType(obj, Risultati)
            If m_n <> o.m_n Then Return False
            If m_dm71_a <> o.m_dm71_a Then Return False
            If m_dm71_n <> o.m_dm71_n Then Return False
            ' Object.Equals treats two Nothing values, or two references to the same object, as
            ' equal. Otherwise StatIndici's own Equals decides.
            If Not Object.Equals(m_dm71_ind, o.m_dm71_ind) Then Return False
            If m_dm71_k05 <> o.m_dm71_k05 Then Return False
            If m_dm71_k95 <> o.m_dm71_k95 Then Return False
            If m_ph74_a <> o.m_ph74_a Then Return False
            If m_ph74_n <> o.m_ph74_n Then Return False
            If Not Object.Equals(m_ph74_ind, o.m_ph74_ind) Then Return False
            If m_ph74_k05 <> o.m_ph74_k05 Then Return False
            If m_ph74_k95 <> o.m_ph74_k95 Then Return False
            If m_sc75_a <> o.m_sc75_a Then Return False
            If m_sc75_n <> o.m_sc75_n Then Return False
            If Not Object.Equals(m_sc75_ind, o.m_sc75_ind) Then Return False
            If m_sc75_k05 <> o.m_sc75_k05 Then Return False
            If m_sc75_k95 <> o.m_sc75_k95 Then Return False
            If m_mi78_a <> o.m_mi78_a Then Return False
            If m_mi78_n <> o.m_mi78_n Then Return False
            If Not Object.Equals(m_mi78_ind, o.m_mi78_ind) Then Return False
            If m_mi78_k05 <> o.m_mi78_k05 Then Return False
            If m_mi78_k95 <> o.m_mi78_k95 Then Return False
            If m_sr82_a <> o.m_sr82_a Then Return False
            If m_sr82_n <> o.m_sr82_n Then Return False
            If Not Object.Equals(m_sr82_ind, o.m_sr82_ind) Then Return False
            If m_sr82_k05 <> o.m_sr82_k05 Then Return False
            If m_sr82_k95 <> o.m_sr82_k95 Then Return False
            If m_sj82_a <> o.m_sj82_a Then Return False
            If m_sj82_n <> o.m_sj82_n Then Return False
            If Not Object.Equals(m_sj82_ind, o.m_sj82_ind) Then Return False
            If m_sj82_k05 <> o.m_sj82_k05 Then Return False
            If m_sj82_k95 <> o.m_sj82_k95 Then Return False
            If m_hu96_a <> o.m_hu96_a Then Return False
            If m_hu96_n <> o.m_hu96_n Then Return False
            If Not Object.Equals(m_hu96_ind, o.m_hu96_ind) Then Return False
            If m_hu96_k05 <> o.m_hu96_k05 Then Return False
            If m_hu96_k95 <> o.m_hu96_k95 Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Overload dell'operatore di uguaglianza
        ''' </summary>
        ''' <param name="a"></param>
        ''' <param name="b"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Operator =(ByVal a As Risultati, _
                                 ByVal b As Risultati _
                                 ) As Boolean
            ' A Nothing left operand equals only a Nothing right operand.
            If a Is Nothing Then Return b Is Nothing
            ' A non-Nothing left operand compared with Nothing goes through Equals, whose first
            ' check returns False.
            Return a.Equals(b)
        End Operator

        ''' <summary>
        ''' Overload dell'operatore di diversita'
        ''' </summary>
        ''' <param name="a"></param>
        ''' <param name="b"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Operator <>(ByVal a As Risultati, _
                                  ByVal b As Risultati _
                                  ) As Boolean
            ' Defined as the negation of =, so the two operators can never disagree.
            Return Not (a = b)
        End Operator

#End Region

#Region "Convertibile in XML"

        ''' <summary>
        ''' Scrive l'elemento e i suoi dati nello stream
        ''' </summary>
        ''' <param name="wrt"></param>
        ''' <remarks></remarks>
        Public Sub ConvertiInXml(ByVal wrt As System.Xml.XmlWriter, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiInXml
            ' The element name contains a dot. ConvertiDaXml checks this same literal, and
            ' NomeElementoXml returns it.
            wrt.WriteStartElement("GeoIntSptFi.Risultati", ns_uri)
            wrt.WriteAttributeString("versione", ns_uri, "1.0")

            ' The scalar fields are written as thirty attributes: the version, the count and four
            ' per correlation. Attributes must come before any child element, so the statistics
            ' are written afterwards.
            wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(m_n))
            wrt.WriteAttributeString("dm71_a", ns_uri, XmlConvert.ToString(m_dm71_a))
            wrt.WriteAttributeString("dm71_n", ns_uri, XmlConvert.ToString(m_dm71_n))
            wrt.WriteAttributeString("dm71_k05", ns_uri, XmlConvert.ToString(m_dm71_k05))
            wrt.WriteAttributeString("dm71_k95", ns_uri, XmlConvert.ToString(m_dm71_k95))
            wrt.WriteAttributeString("ph74_a", ns_uri, XmlConvert.ToString(m_ph74_a))
            wrt.WriteAttributeString("ph74_n", ns_uri, XmlConvert.ToString(m_ph74_n))
            wrt.WriteAttributeString("ph74_k05", ns_uri, XmlConvert.ToString(m_ph74_k05))
            wrt.WriteAttributeString("ph74_k95", ns_uri, XmlConvert.ToString(m_ph74_k95))
            wrt.WriteAttributeString("sc75_a", ns_uri, XmlConvert.ToString(m_sc75_a))
            wrt.WriteAttributeString("sc75_n", ns_uri, XmlConvert.ToString(m_sc75_n))
            wrt.WriteAttributeString("sc75_k05", ns_uri, XmlConvert.ToString(m_sc75_k05))
            wrt.WriteAttributeString("sc75_k95", ns_uri, XmlConvert.ToString(m_sc75_k95))
            wrt.WriteAttributeString("mi78_a", ns_uri, XmlConvert.ToString(m_mi78_a))
            wrt.WriteAttributeString("mi78_n", ns_uri, XmlConvert.ToString(m_mi78_n))
            wrt.WriteAttributeString("mi78_k05", ns_uri, XmlConvert.ToString(m_mi78_k05))
            wrt.WriteAttributeString("mi78_k95", ns_uri, XmlConvert.ToString(m_mi78_k95))
            wrt.WriteAttributeString("sr82_a", ns_uri, XmlConvert.ToString(m_sr82_a))
            wrt.WriteAttributeString("sr82_n", ns_uri, XmlConvert.ToString(m_sr82_n))
            wrt.WriteAttributeString("sr82_k05", ns_uri, XmlConvert.ToString(m_sr82_k05))
            wrt.WriteAttributeString("sr82_k95", ns_uri, XmlConvert.ToString(m_sr82_k95))
            wrt.WriteAttributeString("sj82_a", ns_uri, XmlConvert.ToString(m_sj82_a))
            wrt.WriteAttributeString("sj82_n", ns_uri, XmlConvert.ToString(m_sj82_n))
            wrt.WriteAttributeString("sj82_k05", ns_uri, XmlConvert.ToString(m_sj82_k05))
            wrt.WriteAttributeString("sj82_k95", ns_uri, XmlConvert.ToString(m_sj82_k95))
            wrt.WriteAttributeString("hu96_a", ns_uri, XmlConvert.ToString(m_hu96_a))
            wrt.WriteAttributeString("hu96_n", ns_uri, XmlConvert.ToString(m_hu96_n))
            wrt.WriteAttributeString("hu96_k05", ns_uri, XmlConvert.ToString(m_hu96_k05))
            wrt.WriteAttributeString("hu96_k95", ns_uri, XmlConvert.ToString(m_hu96_k95))

            ' The seven statistics become child elements in this fixed order. ConvertiDaXml
            ' assigns children by position, so this order and the read order must stay the same.
            m_dm71_ind.ConvertiInXml(wrt, ns_uri)
            m_ph74_ind.ConvertiInXml(wrt, ns_uri)
            m_sc75_ind.ConvertiInXml(wrt, ns_uri)
            m_mi78_ind.ConvertiInXml(wrt, ns_uri)
            m_sr82_ind.ConvertiInXml(wrt, ns_uri)
            m_sj82_ind.ConvertiInXml(wrt, ns_uri)
            m_hu96_ind.ConvertiInXml(wrt, ns_uri)

            wrt.WriteEndElement()
        End Sub

        ''' <summary>
        ''' Legge i propri dati dallo stream, si riposiziona sullo stesso nodo in cui era posizionato all'inizio,
        ''' e termina con l'XmlReader posizionato sullo stesso nodo in cui era posizionato all'inizio.
        ''' </summary>
        ''' <param name="rdr"></param>
        ''' <remarks></remarks>
        Public Sub ConvertiDaXml(ByVal rdr As System.Xml.XmlReader, ByVal ns_uri As String) Implements IXmlConvertibile.ConvertiDaXml
            ' Holds the depth of this element, used to detect when reading has moved past its end.
            Dim dp0 As Integer

            ' Controllo preliminare
            If rdr.NodeType <> XmlNodeType.Element OrElse rdr.LocalName <> "GeoIntSptFi.Risultati" Then _
                Throw New ErrXmlConvNomeElementoException("GeoIntSptFi.Risultati", rdr.LocalName)

            ' Leggi gli attributi
            If Not rdr.MoveToFirstAttribute() OrElse rdr.LocalName <> "versione" Then Throw New ErrXmlConvAttributoMancanteException("GeoIntSptFi.Risultati", "versione")
            ' As in the outer class, only version "1.0" is accepted. The attribute loop ignores
            ' unknown names and leaves fields whose attributes are missing at their current
            ' values.
            Select Case rdr.Value
                Case "1.0"
                    Do
                        Select Case rdr.LocalName
                            Case "n" : m_n = XmlConvert.ToInt32(rdr.Value)
                            Case "dm71_a" : m_dm71_a = XmlConvert.ToBoolean(rdr.Value)
                            Case "dm71_n" : m_dm71_n = XmlConvert.ToDouble(rdr.Value)
                            Case "dm71_k05" : m_dm71_k05 = XmlConvert.ToDouble(rdr.Value)
                            Case "dm71_k95" : m_dm71_k95 = XmlConvert.ToDouble(rdr.Value)
                            Case "ph74_a" : m_ph74_a = XmlConvert.ToBoolean(rdr.Value)
                            Case "ph74_n" : m_ph74_n = XmlConvert.ToDouble(rdr.Value)
                            Case "ph74_k05" : m_ph74_k05 = XmlConvert.ToDouble(rdr.Value)
                            Case "ph74_k95" : m_ph74_k95 = XmlConvert.ToDouble(rdr.Value)
                            Case "sc75_a" : m_sc75_a = XmlConvert.ToBoolean(rdr.Value)
                            Case "sc75_n" : m_sc75_n = XmlConvert.ToDouble(rdr.Value)
                            Case "sc75_k05" : m_sc75_k05 = XmlConvert.ToDouble(rdr.Value)
                            Case "sc75_k95" : m_sc75_k95 = XmlConvert.ToDouble(rdr.Value)
                            Case "mi78_a" : m_mi78_a = XmlConvert.ToBoolean(rdr.Value)
                            Case "mi78_n" : m_mi78_n = XmlConvert.ToDouble(rdr.Value)
                            Case "mi78_k05" : m_mi78_k05 = XmlConvert.ToDouble(rdr.Value)
                            Case "mi78_k95" : m_mi78_k95 = XmlConvert.ToDouble(rdr.Value)
                            Case "sr82_a" : m_sr82_a = XmlConvert.ToBoolean(rdr.Value)
                            Case "sr82_n" : m_sr82_n = XmlConvert.ToDouble(rdr.Value)
                            Case "sr82_k05" : m_sr82_k05 = XmlConvert.ToDouble(rdr.Value)
                            Case "sr82_k95" : m_sr82_k95 = XmlConvert.ToDouble(rdr.Value)
                            Case "sj82_a" : m_sj82_a = XmlConvert.ToBoolean(rdr.Value)
                            Case "sj82_n" : m_sj82_n = XmlConvert.ToDouble(rdr.Value)
                            Case "sj82_k05" : m_sj82_k05 = XmlConvert.ToDouble(rdr.Value)
                            Case "sj82_k95" : m_sj82_k95 = XmlConvert.ToDouble(rdr.Value)
                            Case "hu96_a" : m_hu96_a = XmlConvert.ToBoolean(rdr.Value)
                            Case "hu96_n" : m_hu96_n = XmlConvert.ToDouble(rdr.Value)
                            Case "hu96_k05" : m_hu96_k05 = XmlConvert.ToDouble(rdr.Value)
                            Case "hu96_k95" : m_hu96_k95 = XmlConvert.ToDouble(rdr.Value)
                        End Select
                    Loop While rdr.MoveToNextAttribute

                ' An unsupported version raises an error before any attribute or child element is
                ' read.
                Case Else
                    Throw New ErrXmlConvVersioneException("GeoIntSptFi.Risultati", rdr.Value)
            End Select
            ' Inizializza
            rdr.MoveToElement()
            ' The reader is moved back from the attributes to the element just before this line,
            ' so dp0 is the element's own depth rather than an attribute's.
            dp0 = rdr.Depth
            ' Read steps into the element's content. For an empty element, or one with no
            ' children, the next node is not deeper, and the method returns with only the
            ' attributes applied.
            rdr.Read()
            If rdr.Depth <= dp0 Then Return

            ' Legge gli elementi figli
            Do Until rdr.NodeType = XmlNodeType.Element
                ' Non-element nodes such as whitespace are skipped. Reaching the element's end
                ' returns early, and the remaining statistics keep their previous values.
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            ' Children are matched by position, not by name. The first child element always goes
            ' to the DeMello71 statistics, whatever it is called.
            m_dm71_ind.ConvertiDaXml(rdr, ns_uri)
            Do Until rdr.NodeType = XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            ' Each later statistics object is read only after the loop has found the next element
            ' node that follows the previous child.
            m_ph74_ind.ConvertiDaXml(rdr, ns_uri)
            Do Until rdr.NodeType = XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_sc75_ind.ConvertiDaXml(rdr, ns_uri)
            Do Until rdr.NodeType = XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_mi78_ind.ConvertiDaXml(rdr, ns_uri)
            Do Until rdr.NodeType = XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_sr82_ind.ConvertiDaXml(rdr, ns_uri)
            Do Until rdr.NodeType = XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            m_sj82_ind.ConvertiDaXml(rdr, ns_uri)
            Do Until rdr.NodeType = XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= dp0 Then Return
            Loop
            ' The seventh child goes to Hatanaka-Uchida. XmlConv.XmlEsciDaElemento is then called
            ' with the depth recorded at the start.
            m_hu96_ind.ConvertiDaXml(rdr, ns_uri)

            ' Scendi di livello
            Call XmlConv.XmlEsciDaElemento(rdr, dp0)
        End Sub

        ''' <summary>
        ''' Restituisce il nome dell'elemento
        ''' </summary>
        ''' <param name="ns_prefix"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
            ' Same pattern as the outer class: the bare name without a prefix, otherwise
            ' prefix:GeoIntSptFi.Risultati.
            If String.IsNullOrEmpty(ns_prefix) Then
                Return "GeoIntSptFi.Risultati"
            Else
                Return ns_prefix & ":GeoIntSptFi.Risultati"
            End If
        End Function

#End Region

    End Class

#End Region

End Class
