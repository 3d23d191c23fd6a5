''' <summary>
''' Norme tecniche per le costruzioni (D.M. 14 gennaio 2008): classi dei materiali del cemento
''' armato e loro resistenze, verifiche a taglio allo stato limite ultimo (4.1.2.1.3), coefficienti
''' di amplificazione (3.2.3.2.1) e coefficienti sismici di pendii e muri (7.11).
''' Unità: forze in daN, lunghezze in cm, tensioni in daN/cm², angoli in gradi.
''' </summary>
Public Module NorNTC14gen08

    ''' <summary>Classi di resistenza del calcestruzzo (tab. 4.1.I), fck/Rck.</summary>
    Public Enum ClasseCLS
        C8_10 = 1
        C12_15 = 2
        C16_20 = 3
        C20_25 = 4
        C25_30 = 5
        C28_35 = 6
        C32_40 = 7
        C35_45 = 8
        C40_50 = 9
        C45_55 = 10
        C50_60 = 11
        C55_67 = 12
        C60_75 = 13
        C70_85 = 14
        C80_95 = 15
        C90_105 = 16
    End Enum

    ''' <summary>Acciai per cemento armato (11.3.2): B450A e B450C.</summary>
    Public Enum ClasseBar
        A = 1
        C = 2
    End Enum

    ''' <summary>Categorie di sottosuolo (tab. 3.2.II e 3.2.III).</summary>
    Public Enum CategoriaSottosuolo
        Non_definita = 0
        A = 1
        B = 2
        C = 3
        D = 4
        E = 5
        S1 = 6
        S2 = 7
        categoria_A = A
        categoria_B = B
        categoria_C = C
        categoria_D = D
        categoria_E = E
        categoria_S1 = S1
        categoria_S2 = S2
    End Enum

    ''' <summary>Categorie topografiche (tab. 3.2.IV).</summary>
    Public Enum CategoriaTopografica
        Non_definita = 0
        T1 = 1
        T2 = 2
        T3 = 3
        T4 = 4
        categoria_T1 = T1
        categoria_T2 = T2
        categoria_T3 = T3
        categoria_T4 = T4
    End Enum

    Private Const G_ACC As Double = 9.81

    Private ReadOnly FCK_CLS() As Double = {0, 80, 120, 160, 200, 250, 280, 320, 350, 400, 450, 500, 550, 600, 700, 800, 900}
    Private ReadOnly RCK_CLS() As Integer = {0, 10, 15, 20, 25, 30, 35, 40, 45, 50, 55, 60, 67, 75, 85, 95, 105}

#Region "Materiali"

    ''' <summary>Nome della classe di calcestruzzo, per esempio "C25/30".</summary>
    Public Function ClsNome(ByVal c As ClasseCLS) As String
        Return "C" & CInt(FCK_CLS(c) / 10).ToString & "/" & RCK_CLS(c).ToString
    End Function

    ''' <summary>Resistenza caratteristica cilindrica fck della classe [daN/cm²].</summary>
    Public Function ClsFck(ByVal c As ClasseCLS) As Double
        Return FCK_CLS(c)
    End Function

    ''' <summary>Resistenza di calcolo a compressione fcd = αcc·fck/γc (4.1.2.1.1.1).</summary>
    Public Function ClsFcd(ByVal fck As Double, Optional ByVal gammac As Double = 1.5, Optional ByVal alfacc As Double = 0.85) As Double
        Return alfacc * fck / gammac
    End Function

    ''' <summary>
    ''' Resistenza caratteristica a trazione fctk = 0,7·fctm (11.2.10.2), con fctm = 0,30·fck^(2/3)
    ''' fino a C50/60 e fctm = 2,12·ln(1 + fcm/10) oltre, fcm = fck + 8 (in N/mm²) [daN/cm²].
    ''' </summary>
    Public Function ClsFctk(ByVal fck As Double) As Double
        Dim fckm As Double = fck / 10
        Dim fctm As Double
        If fckm <= 50 Then
            fctm = 0.3 * Math.Pow(fckm, 2.0 / 3.0)
        Else
            fctm = 2.12 * Math.Log(1 + (fckm + 8) / 10)
        End If
        Return 0.7 * fctm * 10
    End Function

    ''' <summary>Resistenza di calcolo a trazione fctd = fctk/γc (4.1.2.1.1.2).</summary>
    Public Function ClsFctd(ByVal fctk As Double, Optional ByVal gammac As Double = 1.5) As Double
        Return fctk / gammac
    End Function

    ''' <summary>Nome dell'acciaio, per esempio "B450C".</summary>
    Public Function BarNome(ByVal b As ClasseBar) As String
        Return "B450" & b.ToString
    End Function

    ''' <summary>Tensione caratteristica di snervamento fyk dell'acciaio (tab. 11.3.Ia e 11.3.Ib) [daN/cm²].</summary>
    Public Function BarFyk(ByVal b As ClasseBar) As Double
        Return 4500
    End Function

    ''' <summary>Resistenza di calcolo dell'acciaio fyd = fyk/γs (4.1.2.1.1.3).</summary>
    Public Function BarFyd(ByVal fyk As Double, Optional ByVal gammas As Double = 1.15) As Double
        Return fyk / gammas
    End Function

#End Region

#Region "Taglio allo SLU"

    ''' <summary>
    ''' Resistenza a taglio di un elemento senza armature trasversali (4.1.2.1.3.1):
    ''' VRd = [0,18·k·(100·ρ1·fck)^(1/3)/γc + 0,15·σcp]·bw·d ≥ (vmin + 0,15·σcp)·bw·d, con
    ''' k = 1 + (200/d)^(1/2) ≤ 2 (d in mm), vmin = 0,035·k^(3/2)·fck^(1/2), ρ1 = Asl/(bw·d) ≤ 0,02.
    ''' Asl è l'area dell'armatura longitudinale tesa [cm²], σcp la tensione media di compressione.
    ''' </summary>
    Public Function SluTagNoArmVrd(ByVal fck As Double, ByVal gammac As Double, ByVal asl As Double, _
                                   ByVal bw As Double, ByVal d As Double, ByVal sigmacp As Double) As Double
        If bw <= 0 OrElse d <= 0 Then Return 0
        ' Le formule valgono in N e mm: tensioni in N/mm² (daN/cm² / 10), d in mm.
        Dim fckm As Double = fck / 10
        Dim scpm As Double = sigmacp / 10
        Dim k As Double = Math.Min(1 + Math.Sqrt(200 / (d * 10)), 2)
        Dim rho As Double = Math.Min(asl / (bw * d), 0.02)
        Dim vmin As Double = 0.035 * Math.Pow(k, 1.5) * Math.Sqrt(fckm)
        Dim v As Double = 0.18 * k * Math.Pow(100 * rho * fckm, 1.0 / 3.0) / gammac + 0.15 * scpm
        v = Math.Max(v, vmin + 0.15 * scpm)
        Return v * 10 * bw * d
    End Function

    ''' <summary>
    ''' Resistenza a "taglio trazione" delle armature trasversali (4.1.2.1.3.2):
    ''' VRsd = 0,9·d·Asw/s·fyd·(ctgα + ctgθ)·sinα; Asw è l'area di un'armatura trasversale, s il passo.
    ''' </summary>
    Public Function SluTagArmVrsd(ByVal fyk As Double, ByVal gammas As Double, ByVal asw As Double, ByVal s As Double, _
                                  ByVal d As Double, ByVal alfa As Double, ByVal teta As Double) As Double
        If s <= 0 Then Return 0
        Dim a As Double = alfa * Math.PI / 180
        Dim t As Double = teta * Math.PI / 180
        Return 0.9 * d * asw / s * BarFyd(fyk, gammas) * (1 / Math.Tan(a) + 1 / Math.Tan(t)) * Math.Sin(a)
    End Function

    ''' <summary>
    ''' Resistenza a "taglio compressione" del calcestruzzo d'anima (4.1.2.1.3.2):
    ''' VRcd = 0,9·d·bw·αc·f'cd·(ctgα + ctgθ)/(1 + ctg²θ), con f'cd = 0,5·fcd e αc secondo σcp.
    ''' </summary>
    Public Function SluTagArmVrcd(ByVal fck As Double, ByVal gammac As Double, ByVal bw As Double, ByVal d As Double, _
                                  ByVal alfa As Double, ByVal teta As Double, ByVal sigmacp As Double) As Double
        Dim fcd As Double = ClsFcd(fck, gammac)
        Dim alfac As Double
        If sigmacp <= 0 Then
            alfac = 1
        ElseIf sigmacp < 0.25 * fcd Then
            alfac = 1 + sigmacp / fcd
        ElseIf sigmacp <= 0.5 * fcd Then
            alfac = 1.25
        Else
            alfac = Math.Max(2.5 * (1 - sigmacp / fcd), 0)
        End If
        Dim cta As Double = 1 / Math.Tan(alfa * Math.PI / 180)
        Dim ctt As Double = 1 / Math.Tan(teta * Math.PI / 180)
        Return 0.9 * d * bw * alfac * 0.5 * fcd * (cta + ctt) / (1 + ctt * ctt)
    End Function

    ''' <summary>
    ''' Resistenza a taglio di un elemento con armature trasversali: VRd = min(VRsd, VRcd), con
    ''' l'inclinazione θ dei puntoni scelta tra 1 ≤ ctgθ ≤ 2,5 in modo da rendere massima VRd.
    ''' Restituisce anche θ [gradi], VRsd e VRcd.
    ''' </summary>
    Public Function SluTagArmVrd(ByVal fck As Double, ByVal gammac As Double, ByVal fyk As Double, ByVal gammas As Double, _
                                 ByVal asw As Double, ByVal s As Double, ByVal bw As Double, ByVal d As Double, _
                                 ByVal alfa As Double, ByVal sigmacp As Double, _
                                 ByRef teta As Double, ByRef vrsd As Double, ByRef vrcd As Double) As Double
        ' VRsd cresce e VRcd cala al crescere di ctgθ: il massimo del minimo è dove le due si
        ' eguagliano, o agli estremi dell'intervallo.
        Dim c0 As Double = 1, c1 As Double = 2.5, c As Double
        If DiffTag(c0, fck, gammac, fyk, gammas, asw, s, bw, d, alfa, sigmacp) >= 0 Then
            c = c0
        ElseIf DiffTag(c1, fck, gammac, fyk, gammas, asw, s, bw, d, alfa, sigmacp) <= 0 Then
            c = c1
        Else
            For i As Integer = 1 To 60
                c = 0.5 * (c0 + c1)
                If DiffTag(c, fck, gammac, fyk, gammas, asw, s, bw, d, alfa, sigmacp) < 0 Then c0 = c Else c1 = c
            Next
            c = 0.5 * (c0 + c1)
        End If
        teta = Math.Atan(1 / c) * 180 / Math.PI
        vrsd = SluTagArmVrsd(fyk, gammas, asw, s, d, alfa, teta)
        vrcd = SluTagArmVrcd(fck, gammac, bw, d, alfa, teta, sigmacp)
        Return Math.Min(vrsd, vrcd)
    End Function

    Private Function DiffTag(ByVal ctgteta As Double, ByVal fck As Double, ByVal gammac As Double, ByVal fyk As Double, ByVal gammas As Double, _
                             ByVal asw As Double, ByVal s As Double, ByVal bw As Double, ByVal d As Double, _
                             ByVal alfa As Double, ByVal sigmacp As Double) As Double
        Dim t As Double = Math.Atan(1 / ctgteta) * 180 / Math.PI
        Return SluTagArmVrsd(fyk, gammas, asw, s, d, alfa, t) - SluTagArmVrcd(fck, gammac, bw, d, alfa, t, sigmacp)
    End Function

#End Region

#Region "Azione sismica"

    ''' <summary>
    ''' Coefficiente di amplificazione stratigrafica SS (tab. 3.2.V); ag in m/s². Le categorie S1 e
    ''' S2, che chiedono analisi specifiche, e quella non definita danno 1.
    ''' </summary>
    Public Function CoefSsCap3p2pV(ByVal cat As CategoriaSottosuolo, ByVal fo As Double, ByVal ag As Double) As Double
        Dim x As Double = fo * ag / G_ACC
        Select Case cat
            Case CategoriaSottosuolo.B
                Return Math.Min(Math.Max(1.4 - 0.4 * x, 1), 1.2)
            Case CategoriaSottosuolo.C
                Return Math.Min(Math.Max(1.7 - 0.6 * x, 1), 1.5)
            Case CategoriaSottosuolo.D
                Return Math.Min(Math.Max(2.4 - 1.5 * x, 0.9), 1.8)
            Case CategoriaSottosuolo.E
                Return Math.Min(Math.Max(2.0 - 1.1 * x, 1), 1.6)
        End Select
        Return 1
    End Function

    ''' <summary>Coefficiente di amplificazione topografica ST (tab. 3.2.VI).</summary>
    Public Function CoefStCap3p2pVI(ByVal cat As CategoriaTopografica) As Double
        Select Case cat
            Case CategoriaTopografica.T2, CategoriaTopografica.T3
                Return 1.2
            Case CategoriaTopografica.T4
                Return 1.4
        End Select
        Return 1
    End Function

    ''' <summary>Accelerazione orizzontale massima attesa al sito amax = SS·ST·ag (7.11.3.5.2), nell'unità di ag (m/s²).</summary>
    Public Function AccelerazioneAmaxCap7p11(ByVal ct As CategoriaTopografica, ByVal cs As CategoriaSottosuolo, _
                                             ByVal fo As Double, ByVal ag As Double) As Double
        Return CoefSsCap3p2pV(cs, fo, ag) * CoefStCap3p2pVI(ct) * ag
    End Function

    ''' <summary>Coefficiente βs di riduzione dell'accelerazione massima per i pendii (tab. 7.11.I); ag in g.</summary>
    Public Function CoefBetaEsseCap7p11pI(ByVal ag As Double, ByVal cs As CategoriaSottosuolo) As Double
        Dim roccia As Boolean = (cs = CategoriaSottosuolo.A)
        If ag > 0.2 Then
            Return If(roccia, 0.3, 0.28)
        ElseIf ag > 0.1 Then
            Return If(roccia, 0.27, 0.24)
        End If
        Return 0.2
    End Function

    ''' <summary>Coefficiente βm di riduzione dell'accelerazione massima per i muri di sostegno (tab. 7.11.II); ag in g.</summary>
    Public Function CoefBetaEmmeCap7p11pII(ByVal ag As Double, ByVal cs As CategoriaSottosuolo) As Double
        Dim roccia As Boolean = (cs = CategoriaSottosuolo.A)
        If ag > 0.2 Then
            Return 0.31
        ElseIf ag > 0.1 Then
            Return If(roccia, 0.29, 0.24)
        End If
        Return If(roccia, 0.2, 0.18)
    End Function

#End Region

End Module
