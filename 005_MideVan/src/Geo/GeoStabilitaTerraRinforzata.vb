''' <summary>
''' Verifiche di un'opera in terra rinforzata considerata come un muro a gravità largo L e alto H
''' (cm, daN, per metro di opera): esterne (eccentricità, ribaltamento, scorrimento sulla base,
''' capacità portante) con la spinta attiva di Rankine del terreno a tergo, e interne per ogni
''' livello di rinforzo (scorrimento diretto, trazione, sfilamento oltre il cuneo di Rankine).
''' </summary>
Public Class GeoStabilitaTerraRinforzata

    ''' <summary>Geometria e materiali dell'opera.</summary>
    Public Class DatiOpera
        ''' <summary>Larghezza (lunghezza dei rinforzi) e altezza [cm].</summary>
        Public L, H As Double
        Public NumeroStrati As Integer = 1
        ''' <summary>Peso di volume [daN/cm3] e angolo d'attrito [°] del riempimento.</summary>
        Public GammaRiempimento, FiRiempimento As Double
        ''' <summary>Resistenza a trazione dei rinforzi [daN/cm].</summary>
        Public ResistenzaRinforzo As Double
        ''' <summary>Coefficiente d'interazione tra rinforzo e riempimento.</summary>
        Public CoefficienteInterazione As Double = 0.8
        ''' <summary>Terreno a tergo e di fondazione: peso di volume [daN/cm3], attrito [°], coesione [daN/cm2].</summary>
        Public GammaTerreno, FiTerreno, CoesioneTerreno As Double
        ''' <summary>Sovraccarico in sommità [daN/cm2].</summary>
        Public Sovraccarico As Double
    End Class

    Public Class DatiVerificheEsterne
        Public Eccentricita As Double
        Public RibaltamentoFs, RibaltamentoMrd, RibaltamentoMsd As Double
        Public ScorrimentoBaseFs, ScorrimentoBaseEd, ScorrimentoBaseRd As Double
        Public CapPortFs, CapPortQed, CapPortQrd As Double
    End Class

    Public Class DatiVerificheInterne
        Public ScorrimentoFs(), ScorrimentoEd(), ScorrimentoRd() As Double
        Public ResTrazioneFs(), ResTrazioneEd(), ResTrazioneRd() As Double
        Public SfilamentoFs(), SfilamentoEd(), SfilamentoRd() As Double
    End Class

    Public Class DatiAltezze
        ''' <summary>Quota di ogni livello di rinforzo dalla base [cm].</summary>
        Public Hr() As Double
    End Class

    Public Class DatiAnalisi
        Public VerificheEsterne As New DatiVerificheEsterne
        Public VerificheInterne As New DatiVerificheInterne
        Public Altezze As New DatiAltezze
    End Class

    Private m_opera As New DatiOpera

    Public ReadOnly Property Opera() As DatiOpera
        Get
            Return m_opera
        End Get
    End Property

    Private Shared Function Rad(ByVal g As Double) As Double
        Return g * Math.PI / 180
    End Function

    ' Coefficiente di spinta attiva di Rankine.
    Private Shared Function Ka(ByVal fi As Double) As Double
        Return Math.Tan(Rad(45 - fi / 2)) ^ 2
    End Function

    ''' <summary>Esegue le verifiche; Nothing quando l'opera non ha dimensioni.</summary>
    Public Function EseguiVerifiche() As DatiAnalisi
        Dim o As DatiOpera = m_opera
        If o.L <= 0 OrElse o.H <= 0 OrElse o.NumeroStrati <= 0 Then Return Nothing
        Dim d As New DatiAnalisi
        Const B As Double = 100   ' metro di opera [cm]
        Dim q As Double = o.Sovraccarico
        ' esterne
        Dim w As Double = o.GammaRiempimento * o.L * o.H * B
        Dim kat As Double = Ka(o.FiTerreno)
        Dim pg As Double = 0.5 * kat * o.GammaTerreno * o.H ^ 2 * B
        Dim pq As Double = kat * q * o.H * B
        With d.VerificheEsterne
            .RibaltamentoMrd = w * o.L / 2
            .RibaltamentoMsd = pg * o.H / 3 + pq * o.H / 2
            .RibaltamentoFs = .RibaltamentoMrd / Math.Max(.RibaltamentoMsd, 0.000001)
            .ScorrimentoBaseEd = pg + pq
            .ScorrimentoBaseRd = w * Math.Tan(Rad(Math.Min(o.FiRiempimento, o.FiTerreno))) + o.CoesioneTerreno * o.L * B
            .ScorrimentoBaseFs = .ScorrimentoBaseRd / Math.Max(.ScorrimentoBaseEd, 0.000001)
            .Eccentricita = o.L / 2 - (.RibaltamentoMrd - .RibaltamentoMsd) / w
            Dim bq As Double = Math.Max(o.L - 2 * Math.Abs(.Eccentricita), 0.01 * o.L)
            Dim fi As Double = Rad(o.FiTerreno)
            Dim nq, nc, ng As Double
            If o.FiTerreno > 0.1 Then
                nq = Math.Exp(Math.PI * Math.Tan(fi)) * Math.Tan(Math.PI / 4 + fi / 2) ^ 2
                nc = (nq - 1) / Math.Tan(fi)
                ng = 2 * (nq + 1) * Math.Tan(fi)
            Else
                nq = 1 : nc = 5.14 : ng = 0
            End If
            .CapPortQed = w / (bq * B)
            .CapPortQrd = o.CoesioneTerreno * nc + 0.5 * o.GammaTerreno * bq * ng
            .CapPortFs = .CapPortQrd / Math.Max(.CapPortQed, 0.000001)
        End With
        ' interne
        Dim n As Integer = o.NumeroStrati
        Dim sv As Double = o.H / n
        Dim kar As Double = Ka(o.FiRiempimento)
        Dim tf As Double = Math.Tan(Rad(o.FiRiempimento))
        ReDim d.Altezze.Hr(n - 1)
        With d.VerificheInterne
            ReDim .ScorrimentoFs(n - 1), .ScorrimentoEd(n - 1), .ScorrimentoRd(n - 1)
            ReDim .ResTrazioneFs(n - 1), .ResTrazioneEd(n - 1), .ResTrazioneRd(n - 1)
            ReDim .SfilamentoFs(n - 1), .SfilamentoEd(n - 1), .SfilamentoRd(n - 1)
            For i As Integer = 0 To n - 1
                Dim z As Double = (i + 0.5) * sv
                d.Altezze.Hr(i) = o.H - z
                Dim sigv As Double = o.GammaRiempimento * z + q
                ' trazione: spinta sull'area di competenza del rinforzo
                .ResTrazioneEd(i) = kar * sigv * sv * B
                .ResTrazioneRd(i) = o.ResistenzaRinforzo * B
                .ResTrazioneFs(i) = .ResTrazioneRd(i) / Math.Max(.ResTrazioneEd(i), 0.000001)
                ' sfilamento del tratto oltre il cuneo di Rankine
                Dim le As Double = Math.Max(0, o.L - (o.H - z) * Math.Tan(Rad(45 - o.FiRiempimento / 2)))
                .SfilamentoEd(i) = .ResTrazioneEd(i)
                .SfilamentoRd(i) = 2 * sigv * tf * o.CoefficienteInterazione * le * B
                .SfilamentoFs(i) = .SfilamentoRd(i) / Math.Max(.SfilamentoEd(i), 0.000001)
                ' scorrimento diretto sul rinforzo: spinta del terreno a tergo sopra il livello
                .ScorrimentoEd(i) = (0.5 * kat * o.GammaTerreno * z ^ 2 + kat * q * z) * B
                .ScorrimentoRd(i) = o.GammaRiempimento * o.L * z * B * tf * o.CoefficienteInterazione
                .ScorrimentoFs(i) = .ScorrimentoRd(i) / Math.Max(.ScorrimentoEd(i), 0.000001)
            Next
        End With
        Return d
    End Function

End Class
