''' <summary>
''' Keeps the per-condition verification results of a foundation check, linked to the data and
''' options they belong to, and turns them into figures and text. Imposta sizes the result list with
''' blank entries, and Verifiche then reaches each entry by index. CondizionePeggiore picks the
''' condition whose drained and undrained bearing and sliding ratios are worst. The RisultatiXxx and
''' TestiXxx methods read one entry's drained (Rd) or undrained (Rnd) values. Clone deep-copies the
''' entries but drops the links to data and options, and the XML members write and read the version,
''' count, base fields and entries in a fixed order.
''' </summary>
<Serializable> _
Public NotInheritable Class ModSuperFondRisultati
    '
    Inherits ModRisultati
    'Indica se le verifiche sono possibili e possiede i risultati.       
    Private m_d As ModSuperFondDati
    Private m_o As ModSuperFondOpzioni
    ''' <summary>
    ''' Holds one entry per condition, indexed from 0. Every index-taking method expects an index
    ''' below VerNumero.
    ''' </summary>
    Private m_ris As Generic.List(Of ModSuperFond.RisVerifiche)
    '
#Region "Costruttori"
    '
    Friend Sub New(ByVal d As ModSuperFondDati, ByVal o As ModSuperFondOpzioni)
        '
        MyBase.New()
        '
        m_d = d          'Collegamento ai dati.
        m_o = o          'Collegamento alle opzioni.
        ' Starts empty with zero capacity. Only Imposta or ConvertiDerivataDaXml fill it.
        m_ris = New Generic.List(Of ModSuperFond.RisVerifiche)(0)
        '
    End Sub
    '
#End Region
    '
    Friend Property Dati() As ModSuperFondDati
        Get
            Return m_d
        End Get
        Set(ByVal value As ModSuperFondDati)
            '
            m_d = value
            '
        End Set
    End Property
    Friend Property Opzioni() As ModSuperFondOpzioni
        Get
            Return m_o
        End Get
        Set(ByVal value As ModSuperFondOpzioni)
            '
            m_o = value
            '
        End Set
    End Property
    '
#Region "Risultati"
    '
    Default Friend Property Verifiche(ByVal i As Integer) As ModSuperFond.RisVerifiche
        Get
            ' Uses the List indexer, so an index outside 0..VerNumero-1 throws
            ' ArgumentOutOfRangeException.
            Return m_ris.Item(i)
        End Get
        Set(ByVal value As ModSuperFond.RisVerifiche)
            m_ris.Item(i) = value
        End Set
    End Property
    Public ReadOnly Property VerNumero() As Integer
        Get
            Return m_ris.Count
        End Get
    End Property
    '
    Public Function CondizionePeggiore() As Integer
        '
        Dim i As Integer
        ' Holds the index of the worst condition found so far. It starts at entry 0 and is
        ' compared in turn with each later entry.
        Dim ip As Integer
        ' u1 counts the checks where candidate i is worse than ip, and u2 counts those where ip is
        ' worse. Both are reset for each candidate.
        Dim u1, u2, c1 As Integer
        Dim kg1, kg2 As Double
        '
        If Validi = False Then Return -1
        '
        ip = 0
        ' The loop starts at 1 because entry 0 is the first worst case.
        c1 = 1
        Dim R0 As ModSuperFond.RisVerifiche = Me.Verifiche(0)
        Dim R1 As ModSuperFond.RisVerifiche
        '
        For i = c1 To m_ris.Count - 1
            '
            u1 = 0
            u2 = 0
            '
            R0 = Me.Verifiche(ip)
            R1 = Me.Verifiche(i)
            '
            'Stato limite ultimo di collasso per carico limite.
            If R0.RdEse Then
                kg1 = R0.RdqQamm / R0.RdqQapp
            Else
                kg1 = Double.PositiveInfinity
            End If
            If R1.RdEse Then
                kg2 = R1.RdqQamm / R1.RdqQapp
            Else
                kg2 = Double.PositiveInfinity
            End If
            If kg2 < kg1 Then
                u1 = u1 + 1
            ElseIf kg1 < kg2 Then
                u2 = u2 + 1
            End If
            'Stato limite ultimo di collasso per scorrimento sul piano di posa.
            If R0.RdEse Then
                kg1 = Math.Abs((R0.RdvVbamm + R0.RdvVlamm) / R0.RdH)
            Else
                kg1 = Double.PositiveInfinity
            End If
            If R1.RdEse Then
                kg2 = Math.Abs((R1.RdvVbamm + R1.RdvVlamm) / R1.RdH)
            Else
                kg2 = Double.PositiveInfinity
            End If
            If kg2 < kg1 Then
                u1 = u1 + 1
            ElseIf kg1 < kg2 Then
                u2 = u2 + 1
            End If
            '
            'Stato limite ultimo di collasso per carico limite.
            If R0.RndEse Then
                kg1 = R0.RndqQamm / R0.RndqQapp
            Else
                kg1 = Double.PositiveInfinity
            End If
            If R1.RndEse Then
                kg2 = R1.RndqQamm / R1.RndqQapp
            Else
                kg2 = Double.PositiveInfinity
            End If
            If kg2 < kg1 Then
                u1 = u1 + 1
            ElseIf kg1 < kg2 Then
                u2 = u2 + 1
            End If
            'Stato limite ultimo di collasso per scorrimento sul piano di posa.
            If R0.RndEse Then
                kg1 = Math.Abs((R0.RndvVbamm + R0.RndvVlamm) / R0.RndH)
            Else
                kg1 = Double.PositiveInfinity
            End If
            If R1.RndEse Then
                kg2 = Math.Abs((R1.RndvVbamm + R1.RndvVlamm) / R1.RndH)
            Else
                kg2 = Double.PositiveInfinity
            End If
            If kg2 < kg1 Then
                u1 = u1 + 1
            ElseIf kg1 < kg2 Then
                u2 = u2 + 1
            End If
            'Controllo.
            If u1 > u2 Then
                ip = i
            End If
            '
        Next
        '
        Return ip
        '
    End Function
    ''' <summary>
    ''' Returns one entry's drained and undrained applied pressure, capacity and RdqBrid/RndqBrid
    ''' through ByRef. The outputs of a condition that was not run are reset to 0, so no values from
    ''' the caller survive.
    ''' </summary>
    Public Sub RisultatiCapPort( _
        ByVal ic As Integer, _
        ByRef d_qapp As Double, ByRef d_qamm As Double, ByRef d_Brid As Double, _
        ByRef nd_qapp As Double, ByRef nd_qamm As Double, ByRef nd_Brid As Double)
        '
        Dim ris As ModSuperFond.RisVerifiche
        '
        ris = Me.Verifiche(ic)
        '
        d_qapp = 0.0#
        d_qamm = 0.0#
        d_Brid = 0.0#
        If ris.RdEse Then
            d_qapp = ris.RdqQapp
            d_qamm = ris.RdqQamm
            d_Brid = ris.RdqBrid
        End If
        '
        nd_qapp = 0.0#
        nd_qamm = 0.0#
        nd_Brid = 0.0#
        If ris.RndEse Then
            nd_qapp = ris.RndqQapp
            nd_qamm = ris.RndqQamm
            nd_Brid = ris.RndqBrid
        End If
        '
    End Sub
    ''' <summary>
    ''' Gives the applied horizontal force and the resisting sum as absolute values, matching the
    ''' sliding ratio used by CondizionePeggiore and the texts. Conditions that were not run give 0.
    ''' </summary>
    Public Sub RisultatiScivolamento( _
        ByVal ic As Integer, _
        ByRef d_vapp As Double, ByRef d_vamm As Double, _
        ByRef nd_vapp As Double, ByRef nd_vamm As Double)
        '
        Dim ris As ModSuperFond.RisVerifiche
        '
        ris = Me.Verifiche(ic)
        '
        d_vapp = 0.0#
        d_vamm = 0.0#
        If ris.RdEse Then
            d_vapp = Math.Abs(ris.RdH)
            d_vamm = Math.Abs(ris.RdvVbamm + ris.RdvVlamm)
        End If
        '
        nd_vapp = 0.0#
        nd_vamm = 0.0#
        If ris.RndEse Then
            nd_vapp = Math.Abs(ris.RndH)
            nd_vamm = Math.Abs(ris.RndvVbamm + ris.RndvVlamm)
        End If
        '
    End Sub
    '
#End Region
    '
    Friend Sub Imposta(ByVal n As Integer)
        '
        Dim i As Integer
        '
        m_ris.Clear()
        '
        m_ris.Capacity = n
        ' Clearing first makes the list exactly n fresh entries. n = 0 leaves it empty, and a
        ' negative n makes the Capacity setter above throw ArgumentOutOfRangeException.
        For i = 0 To n - 1
            m_ris.Add(New ModSuperFond.RisVerifiche)
        Next
        '
    End Sub
    ''' <summary>
    ''' Returns True as soon as any entry has its drained checks run. It returns False for an empty
    ''' list.
    ''' </summary>
    Friend Function VerificheDrenateEseguite() As Boolean
        '
        Dim k As Integer
        '
        VerificheDrenateEseguite = False
        For k = 0 To m_ris.Count - 1
            If m_ris.Item(k).RdEse Then
                '
                VerificheDrenateEseguite = True
                Exit Function
                '
            End If
        Next
        '
    End Function
    ''' <summary>
    ''' Undrained counterpart of VerificheDrenateEseguite, with the same False result for an empty
    ''' list.
    ''' </summary>
    Friend Function VerificheNonDrenateEseguite() As Boolean
        '
        Dim k As Integer
        '
        VerificheNonDrenateEseguite = False
        For k = 0 To m_ris.Count - 1
            If m_ris.Item(k).RndEse Then
                '
                VerificheNonDrenateEseguite = True
                Exit Function
                '
            End If
        Next
        '
    End Function
    '
    Friend Function TestiRisultatiAzioniDrenato( _
        ByVal ind As Model.IndicazioniBase, ByVal ite As Integer) As String()
        '
        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        ' Builds three lines for entry ite: N and H, then M, then the working pressure range.
        ' Symbols and numbers are formatted by ind.UMConvenzioni with the default text options.
        ' RdEse is not consulted here, so the stored values are printed as they are.
        Dim Testi() As String, ts As System.Text.StringBuilder
        '
        ts = New System.Text.StringBuilder
        ' An upper bound of 2 gives three elements, one per line.
        ReDim Testi(2)
        '
        ts.Length = 0
        ts.Append("Risultante al centro della base (N ÷ H) ")
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Forza, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdN, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
        ts.Append(" ÷ ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdH, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
        Testi(0) = ts.ToString
        '
        ts.Length = 0
        ts.Append("Momento risultante al centro della base ")
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Momento, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdM, UMisConvenzioni.Tipologia.Momento, opz.OpzioniNumero))
        Testi(1) = ts.ToString
        '
        ts.Length = 0
        ts.Append("Pressione di esercizio (min ÷ max) ")
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Tensione, opz.OpzioniSimbolo))
        ts.Append(": ")
        ' Min and max are taken over the absolute values of the two pressures. For example, RdqS0
        ' = -120 and RdqS1 = 80 print as 80 ÷ 120.
        ts.Append(ind.UMConvenzioni.TestoNumero(Math.Min(Math.Abs(Me.Verifiche(ite).RdqS0), Math.Abs(Me.Verifiche(ite).RdqS1)), UMisConvenzioni.Tipologia.Tensione, opz.OpzioniNumero))
        ts.Append(" ÷ ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Math.Max(Math.Abs(Me.Verifiche(ite).RdqS0), Math.Abs(Me.Verifiche(ite).RdqS1)), UMisConvenzioni.Tipologia.Tensione, opz.OpzioniNumero))
        Testi(2) = ts.ToString
        '
        TestiRisultatiAzioniDrenato = Testi
        '
    End Function
    ''' <summary>
    ''' Builds the same three lines as TestiRisultatiAzioniDrenato, from the undrained (Rnd) fields.
    ''' </summary>
    Friend Function TestiRisultatiAzioniNonDrenato( _
        ByVal ind As Model.IndicazioniBase, ByVal ite As Integer) As String()
        '
        Dim opz As UMis.OpzTesto = UMis.OpzTesto.Predefinito
        Dim Testi() As String, ts As System.Text.StringBuilder
        '
        ts = New System.Text.StringBuilder
        ReDim Testi(2)
        '
        ts.Length = 0
        ts.Append("Risultante al centro della base (N ÷ H) ")
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Forza, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndN, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
        ts.Append(" ÷ ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndH, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
        Testi(0) = ts.ToString
        '
        ts.Length = 0
        ts.Append("Momento risultante al centro della base ")
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Momento, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndM, UMisConvenzioni.Tipologia.Momento, opz.OpzioniNumero))
        Testi(1) = ts.ToString
        '
        ts.Length = 0
        ts.Append("Pressione di esercizio (min ÷ max) ")
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Tensione, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Math.Min(Math.Abs(Me.Verifiche(ite).RndqS0), Math.Abs(Me.Verifiche(ite).RndqS1)), UMisConvenzioni.Tipologia.Tensione, opz.OpzioniNumero))
        ts.Append(" ÷ ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Math.Max(Math.Abs(Me.Verifiche(ite).RndqS0), Math.Abs(Me.Verifiche(ite).RndqS1)), UMisConvenzioni.Tipologia.Tensione, opz.OpzioniNumero))
        Testi(2) = ts.ToString
        '
        TestiRisultatiAzioniNonDrenato = Testi
        '
    End Function
    ''' <summary>
    ''' Returns the single line "Verifiche non eseguite." when the drained checks were not run for
    ''' ite. Otherwise it returns five lines: applied pressure on the length RdqBrid, capacity,
    ''' bearing ratio with verdict, horizontal capacity, and sliding ratio with verdict.
    ''' </summary>
    Friend Function TestiRisultatiDrenato( _
        ByVal ind As Model.IndicazioniBase, ByVal ite As Integer) As String()
        '
        Dim opz As UMis.OpzTesto
        Dim Testi() As String, ts As System.Text.StringBuilder
        '
        If Me.Verifiche(ite).RdEse = False Then
            TestiRisultatiDrenato = New String() {"Verifiche non eseguite."}
            Exit Function
        End If
        '
        opz = UMis.OpzTesto.Predefinito
        ts = New System.Text.StringBuilder
        ' An upper bound of 4 gives five elements.
        ReDim Testi(4)
        '
        ts.Length = 0
        ts.Append("Pressione applicata (su B = ")
        ts.Append(ind.UMConvenzioni.TestoMisura(Me.Verifiche(ite).RdqBrid, UMisConvenzioni.Tipologia.Lunghezza, opz))
        ts.Append(") ")
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Tensione, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdqQapp, UMisConvenzioni.Tipologia.Tensione, opz.OpzioniNumero))
        Testi(0) = ts.ToString
        '
        ts.Length = 0
        ' The three listed methods label capacities as allowable (ammissibile), and any other
        ' value of m_d.Metodo labels them as limit values. The same choice repeats for every
        ' labelled line below. This needs the link to the data set, which Clone clears.
        Select Case m_d.Metodo
            Case ModSuperFond.ModMetodo.DMLLPP13mar88, ModSuperFond.ModMetodo.En1997p1, _
                 ModSuperFond.ModMetodo.NTC08
                ts.Append("Pressione ammissibile ")
            Case Else
                ts.Append("Pressione limite ")
        End Select
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Tensione, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdqQamm, UMisConvenzioni.Tipologia.Tensione, opz.OpzioniNumero))
        Testi(1) = ts.ToString
        '
        ts.Length = 0
        Select Case m_d.Metodo
            Case ModSuperFond.ModMetodo.DMLLPP13mar88, ModSuperFond.ModMetodo.En1997p1, _
                 ModSuperFond.ModMetodo.NTC08
                ts.Append("Rapporto ammissibile/applicata: ")
            Case Else
                ts.Append("Rapporto limite/applicata: ")
        End Select
        ' Prints the ratio with three decimals in the current culture. For example, RdqQamm 300
        ' over RdqQapp 200 prints 1.500. The verdict comes from the stored RdqOk flag and is not
        ' recomputed from this ratio.
        ts.AppendFormat("{0:N3}", Me.Verifiche(ite).RdqQamm / Me.Verifiche(ite).RdqQapp)
        If Me.Verifiche(ite).RdqOk = True Then
            ts.Append(" (VERIFICATO)")
        Else
            ts.Append(" (NON VERIFICATO)")
        End If
        Testi(2) = ts.ToString
        '
        ts.Length = 0
        Select Case m_d.Metodo
            Case ModSuperFond.ModMetodo.DMLLPP13mar88, ModSuperFond.ModMetodo.En1997p1, _
                 ModSuperFond.ModMetodo.NTC08
                ts.Append("H ammissibile ")
            Case Else
                ts.Append("H limite ")
        End Select
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Forza, opz.OpzioniSimbolo))
        ts.Append(": ")
        ' With a positive lateral part, the line shows both parts and their sum, e.g. 40 + 10 =
        ' 50. Otherwise it shows only the sum.
        If Me.Verifiche(ite).RdvVlamm > 0 Then
            ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdvVbamm, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
            ts.Append(" + ")
            ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdvVlamm, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
            ts.Append(" = ")
            ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdvVbamm + Me.Verifiche(ite).RdvVlamm, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
        Else
            ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RdvVbamm + Me.Verifiche(ite).RdvVlamm, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
        End If
        Testi(3) = ts.ToString
        '
        ts.Length = 0
        Select Case m_d.Metodo
            Case ModSuperFond.ModMetodo.DMLLPP13mar88, ModSuperFond.ModMetodo.En1997p1, _
                 ModSuperFond.ModMetodo.NTC08
                ts.Append("Rapporto ammissibile/applicata: ")
            Case Else
                ts.Append("Rapporto limite/applicata: ")
        End Select
        ' Takes the absolute value as CondizionePeggiore does, so a negative RdH still gives a
        ' positive ratio. The verdict again comes from the stored RdvOk flag.
        ts.AppendFormat("{0:N3}", Math.Abs((Me.Verifiche(ite).RdvVbamm + Me.Verifiche(ite).RdvVlamm) / Me.Verifiche(ite).RdH))
        If Me.Verifiche(ite).RdvOk = True Then
            ts.Append(" (VERIFICATO)")
        Else
            ts.Append(" (NON VERIFICATO)")
        End If
        Testi(4) = ts.ToString
        '
        TestiRisultatiDrenato = Testi
        '
    End Function
    ''' <summary>
    ''' Undrained mirror of TestiRisultatiDrenato. It reads RndEse and the Rnd fields, with the same
    ''' per-method wording and the same five-line layout.
    ''' </summary>
    Friend Function TestiRisultatiNonDrenato( _
        ByVal ind As Model.IndicazioniBase, ByVal ite As Integer) As String()
        '
        Dim opz As UMis.OpzTesto
        Dim Testi() As String, ts As System.Text.StringBuilder
        '
        If Me.Verifiche(ite).RndEse = False Then
            TestiRisultatiNonDrenato = New String() {"Verifiche non eseguite."}
            Exit Function
        End If
        '
        opz = UMis.OpzTesto.Predefinito
        ts = New System.Text.StringBuilder
        ReDim Testi(4)
        '
        ts.Length = 0
        ts.Append("Pressione applicata (su B = ")
        ts.Append(ind.UMConvenzioni.TestoMisura(Me.Verifiche(ite).RndqBrid, UMisConvenzioni.Tipologia.Lunghezza, opz))
        ts.Append(") ")
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Tensione, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndqQapp, UMisConvenzioni.Tipologia.Tensione, opz.OpzioniNumero))
        Testi(0) = ts.ToString
        '
        ts.Length = 0
        Select Case m_d.Metodo
            Case ModSuperFond.ModMetodo.DMLLPP13mar88, ModSuperFond.ModMetodo.En1997p1, _
                 ModSuperFond.ModMetodo.NTC08
                ts.Append("Pressione ammissibile ")
            Case Else
                ts.Append("Pressione limite ")
        End Select
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Tensione, opz.OpzioniSimbolo))
        ts.Append(": ")
        ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndqQamm, UMisConvenzioni.Tipologia.Tensione, opz.OpzioniNumero))
        Testi(1) = ts.ToString
        '
        ts.Length = 0
        Select Case m_d.Metodo
            Case ModSuperFond.ModMetodo.DMLLPP13mar88, ModSuperFond.ModMetodo.En1997p1, _
                 ModSuperFond.ModMetodo.NTC08
                ts.Append("Rapporto ammissibile/applicata: ")
            Case Else
                ts.Append("Rapporto limite/applicata: ")
        End Select
        ts.AppendFormat("{0:N3}", Me.Verifiche(ite).RndqQamm / Me.Verifiche(ite).RndqQapp)
        If Me.Verifiche(ite).RndqOk = True Then
            ts.Append(" (VERIFICATO)")
        Else
            ts.Append(" (NON VERIFICATO)")
        End If
        Testi(2) = ts.ToString
        '
        ts.Length = 0
        Select Case m_d.Metodo
            Case ModSuperFond.ModMetodo.DMLLPP13mar88, ModSuperFond.ModMetodo.En1997p1, _
                 ModSuperFond.ModMetodo.NTC08
                ts.Append("H ammissibile ")
            Case Else
                ts.Append("H limite ")
        End Select
        ts.Append(ind.UMConvenzioni.TestoSimbolo(UMisConvenzioni.Tipologia.Forza, opz.OpzioniSimbolo))
        ts.Append(": ")
        ' Uses the same breakdown rule as the drained text, based on RndvVlamm.
        If Me.Verifiche(ite).RndvVlamm > 0 Then
            ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndvVbamm, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
            ts.Append(" + ")
            ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndvVlamm, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
            ts.Append(" = ")
            ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndvVbamm + Me.Verifiche(ite).RndvVlamm, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
        Else
            ts.Append(ind.UMConvenzioni.TestoNumero(Me.Verifiche(ite).RndvVbamm + Me.Verifiche(ite).RndvVlamm, UMisConvenzioni.Tipologia.Forza, opz.OpzioniNumero))
        End If
        Testi(3) = ts.ToString
        '
        ts.Length = 0
        Select Case m_d.Metodo
            Case ModSuperFond.ModMetodo.DMLLPP13mar88, ModSuperFond.ModMetodo.En1997p1, _
                 ModSuperFond.ModMetodo.NTC08
                ts.Append("Rapporto ammissibile/applicata: ")
            Case Else
                ts.Append("Rapporto limite/applicata: ")
        End Select
        ts.AppendFormat("{0:N3}", Math.Abs((Me.Verifiche(ite).RndvVbamm + Me.Verifiche(ite).RndvVlamm) / Me.Verifiche(ite).RndH))
        If Me.Verifiche(ite).RndvOk = True Then
            ts.Append(" (VERIFICATO)")
        Else
            ts.Append(" (NON VERIFICATO)")
        End If
        Testi(4) = ts.ToString
        '
        TestiRisultatiNonDrenato = Testi
        '
    End Function
    '
#Region "XML"
    '
    'Nome dell'elemento XML
    Public Shared Function NomeElementoXml(ByVal ns_prefix As String) As String
        '
        If String.IsNullOrEmpty(ns_prefix) Then
            ' Both writing and reading below use the unprefixed form.
            Return "ModSuperFondRisultati"
        Else
            Return ns_prefix & ":" & "ModSuperFondRisultati"
        End If
        '
    End Function
    ''' <summary>
    ''' These two overrides give the base class access to the linked data and options.
    ''' </summary>
    Protected Overrides ReadOnly Property DatiCollegati() As ModDati
        Get
            Return m_d
        End Get
    End Property
    Protected Overrides ReadOnly Property OpzioniCollegate() As ModOpzioni
        Get
            Return m_o
        End Get
    End Property
    ''' <summary>
    ''' MemberwiseClone copies references only, so the list is rebuilt with cloned entries to keep
    ''' the copy's results independent of this object.
    ''' </summary>
    Public Overrides Function Clone() As ModRisultati
        '
        Dim i As Integer
        Dim c As ModSuperFondRisultati
        '
        c = CType(Me.MemberwiseClone, ModSuperFondRisultati)
        '
        c.m_ris = New Generic.List(Of ModSuperFond.RisVerifiche)(Me.m_ris.Count)
        For i = 0 To VerNumero - 1
            c.m_ris.Add(Me.Verifiche(i).Clone)
        Next
        '
        c.m_d = Nothing
        c.m_o = Nothing
        '
        Return c
        '
    End Function
    '
    Protected Overrides Sub ConvertiDerivataInXml(ByVal wrt As Xml.XmlWriter, ByVal ns_uri As String, ByVal c As ModRisultati.Campi)
        '
        Dim i As Integer
        '
        wrt.WriteStartElement(NomeElementoXml(CStr(Nothing)), ns_uri)
        ' Attributes are written as versione then nr. ConvertiDerivataDaXml checks them in exactly
        ' this order.
        wrt.WriteAttributeString("versione", ns_uri, "1.0")
        wrt.WriteAttributeString("nr", ns_uri, Xml.XmlConvert.ToString(Me.m_ris.Count))
        '
        c.ConvertiInXml(wrt, ns_uri)
        '
        For i = 0 To Me.m_ris.Count - 1
            ' Entries are written after the base fields, in index order, which is the order the
            ' reader expects.
            Me.Verifiche(i).ConvertiInXml(wrt, ns_uri)
        Next
        '
        wrt.WriteEndElement()
        '
    End Sub
    ''' <summary>
    ''' Reverses ConvertiDerivataInXml. It checks the element name, then that the first attribute is
    ''' versione with value 1.0 and the next one is nr, and any mismatch throws. It then reads the
    ''' base fields and up to nr entries.
    ''' </summary>
    Protected Overrides Sub ConvertiDerivataDaXml(ByVal rdr As Xml.XmlReader, ByVal ns_uri As String, ByVal c As ModRisultati.Campi)
        '
        Dim i, j As Integer
        Dim n As Integer
        Dim rv As ModSuperFond.RisVerifiche
        '
        If Not (rdr.NodeType = Xml.XmlNodeType.Element AndAlso _
                rdr.LocalName = NomeElementoXml(CStr(Nothing))) Then
            '
            Throw New ErrXmlConvNomeElementoException(NomeElementoXml(CStr(Nothing)), rdr.LocalName)
            '
        End If
        '
        If Not (rdr.MoveToFirstAttribute AndAlso rdr.LocalName = "versione") Then
            '
            Throw New ErrXmlConvAttributoMancanteException(NomeElementoXml(CStr(Nothing)), "versione")
            '
        End If
        '
        If rdr.Value <> "1.0" Then
            '
            Throw New ErrXmlConvVersioneException(NomeElementoXml(CStr(Nothing)), rdr.Value)
            '
        End If
        '
        If Not (rdr.MoveToNextAttribute AndAlso rdr.LocalName = "nr") Then
            '
            Throw New ErrXmlConvAttributoMancanteException(NomeElementoXml(CStr(Nothing)), "nr")
            '
        End If
        '
        n = Xml.XmlConvert.ToInt32(rdr.Value)
        '
        rdr.MoveToElement()
        ' The element's depth is used to detect leaving it. If the element has no child elements,
        ' the method returns with m_ris untouched.
        j = rdr.Depth
        '
        rdr.Read()
        If rdr.Depth <= j Then Exit Sub
        Do Until rdr.NodeType = Xml.XmlNodeType.Element
            rdr.Read()
            If rdr.Depth <= j Then Exit Sub
        Loop
        '
        c.ConvertiDaXml(rdr, ns_uri)
        ' Old entries are dropped only once a child element has been found. From here on, if the
        ' element ends early, the list holds fewer than n entries and the method returns.
        m_ris.Clear()
        ' A negative nr makes the Capacity setter throw ArgumentOutOfRangeException.
        m_ris.Capacity = n
        For i = 0 To n - 1
            ' Skips non-element nodes such as whitespace before each entry.
            Do Until rdr.NodeType = Xml.XmlNodeType.Element
                rdr.Read()
                If rdr.Depth <= j Then Exit Sub
            Loop
            rv = New ModSuperFond.RisVerifiche
            rv.ConvertiDaXml(rdr, ns_uri)
            m_ris.Add(rv)
        Next
        '
        XmlConv.XmlEsciDaElemento(rdr, j)
        '
    End Sub
    '
#End Region

#Region "Equals"

    ''' <summary>
    ''' After the base check, two objects are equal when they have the same entry count and pairwise
    ''' equal entries by Object.Equals, which also handles Nothing entries. m_d and m_o take no part
    ''' in this comparison.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        '
        Dim i As Integer
        Dim p As ModSuperFondRisultati
        '
        If Not MyBase.Equals(obj) Then Return False
        '
        If obj Is Nothing Then
            Return False
        End If
        If Not TypeOf (obj) Is ModSuperFondRisultati Then
            Return False
        End If
        p = CType(obj, ModSuperFondRisultati)
        '
        If m_ris.Count <> p.m_ris.Count Then Return False
        For i = 0 To m_ris.Count - 1
            If Not Object.Equals(Me.Verifiche(i), p.Verifiche(i)) Then Return False
        Next
        '
        Return True
        '
    End Function
    '
#End Region
    '
End Class
