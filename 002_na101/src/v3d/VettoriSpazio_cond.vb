Imports System.Math

Namespace v3d


''' <remarks>
''' In questa classe sono racchiuse le funzioni di salvattagio sulla
''' gestione dei vettori nello spazio.
''' Si distinguono dalle funzioni della classe VettoriSpazio_pura per soggettività:
''' in queste funzioni si assumono valori e criteri computazionali idonei al 
''' contesto applicativo nella progettazione per le aste dei traliccio.
'''</remarks>
Module VettoriSpazio_cond
    ''' <summary>
    ''' These are absolute tolerances in the units of whatever they are compared with; none is
    ''' scaled by the size of the inputs.
    ''' </summary>
    Private Const NULLOLOC_generico As Double = 0.0000001
    Private Const NULLOLOC_area As Double = 0.0001
    Private Const NULLOLOC_geometria As Double = 0.0000001
    Private Const NULLOLOC_angolo As Double = 0.0000001
    Private Const M3VERA As Double = 0.0001


    ''' <summary>
    ''' Ruota un vetore di un angolo sul piano perpendicolare all'asse individuato da 0,1,2
    ''' </summary>
    Public Sub ruota_vettore(ByVal v() As Double, ByVal ang As Double, ByVal asse As Int32)
        Dim Mod_V As Double
        Mod_V = modulo_vettore_spazio_(v)
        ' The new angle is the current projected angle plus ang. Example: v=(1,0,0), asse=2 and
        ' ang=PI/2 give v≈(0,1,0). The two rewritten components take the projected length Mod_V, and
        ' the component along asse is not touched.
        ang = angolo_proiezione_vettore_(v, asse) + ang
        If asse = 0 Then
            Mod_V = Sqrt(v(1) * v(1) + v(2) * v(2))
            v(1) = Mod_V * Cos(ang)
            v(2) = Mod_V * Sin(ang)
        ElseIf asse = 1 Then
            Mod_V = Sqrt(v(0) * v(0) + v(2) * v(2))
            v(0) = Mod_V * Cos(ang)
            v(2) = Mod_V * Sin(ang)
        Else
            Mod_V = Sqrt(v(0) * v(0) + v(1) * v(1))
            v(0) = Mod_V * Cos(ang)
            v(1) = Mod_V * Sin(ang)
        End If
    End Sub
    '*****************************************************************
    '* Calcola l'angolo formato dalla proiezione del vettore t sul piano
    '* perpendicolare a asse, rispetto alle ascisse coerenti con
    '* il piano perpendicolare a questo.
    '*****************************************************************
    Public Function angolo_proiezione_vettore_(ByVal v() As Double, ByVal asse As Int32) As Double
        Dim ang As Double
        ' Axis 0 measures in the (y,z) plane, axis 1 in (x,z), and any other value in (x,y). The
        ' first coordinate of each pair is the abscissa.
        If asse = 0 Then
            ang = angolo_proiezione_vettor_nucleo(v(1), v(2))
        ElseIf asse = 1 Then
            ang = angolo_proiezione_vettor_nucleo(v(0), v(2))
        Else ' asse="2"
            ang = angolo_proiezione_vettor_nucleo(v(0), v(1))
        End If
        Return ang

    End Function
    Private Function angolo_proiezione_vettor_nucleo(ByVal ascisse As Double, ByVal ordinata As Double) As Double
        Dim ang As Double
        ' With a near-zero abscissa, only the sign of the ordinate is used. A zero ordinate,
        ' including the zero vector, gives 3PI/2.
        If Abs(ascisse) < NULLOLOC_angolo Then
            If ordinata > 0 Then
                ang = PI / 2
            Else
                ang = PI * 3 / 2
            End If
        Else
            ' Atan gives a value in (-PI/2, PI/2), and the corrections map the result to [0, 2PI).
            ' Example: (-1,-1) gives PI/4 + PI = 5PI/4, and (1,-1) gives -PI/4 + 2PI = 7PI/4.
            ang = Atan(ordinata / ascisse)
            If ascisse < 0 Then
                ang = ang + (PI)
            ElseIf ordinata < 0 Then
                ang = ang + (PI * 2)
            End If

        End If
        Return ang
    End Function

    '********************************************************************
    '* Restituisce il coseno dell'angolo formato dai due vettori.
    '* Se uno dei due e` nullo la funzione restituisce il valore 0.
    '*********************************************************************
    ''' <summary>
    ''' Restituisce il coseno dell'angolo formato dai due vettori.
    ''' </summary>
    ''' <param name="u">vettore in forma numerica baricentrica</param>
    ''' <param name="v">vettore in forma numerica baricentrica</param>
    ''' <param name="ritorno">ritorno (costante numerica intera):0 se uno dei vettori è nullo;1 altrimenti</param>
    ''' <returns>coseno dell'angolo tra i due vettori, 0 se uno dei due è il vettore nullo</returns>
    Public Function CosenoTraDueVettoriSpazio_(ByVal u() As Double, ByVal v() As Double, Optional ByRef ritorno As Int32 = 1) As Double
        Dim Somma As Double
        Somma = modulo_vettore_spazio_(u) * modulo_vettore_spazio_(v)
        ' The test is on the product of the two moduli, so two vectors of length 3e-4 each
        ' (product 9e-8) count as null. Perpendicular vectors also return 0; only ritorno tells
        ' the two cases apart, and it is written only in the null case.
        If Somma < NULLOLOC_generico Then
            ritorno = 0
            Return 0
        End If
        Return ProdottoScalare_(u, v) / Somma
    End Function
    ''' <summary>
    ''' cambia verso al vettore
    ''' </summary>
    ''' <param name="t">vettore in forma numerica baricentrica</param>
    Public Sub InvertiVersoVettoreSpazio(ByVal t() As Double)
        t(0) = -t(0)
        t(1) = -t(1)
        t(2) = -t(2)
    End Sub

    '************************************************************************
    '* Modulo del vettore t.
    '* La funzione sostituisce il vettore di lunghezza lungh,
    '* qualora t avesse lunghezza non nulla:
    '* in caso contrario la funzione modifica la variabile ritorno in 0.
    '*******************************************************************

    ''' <summary>
    ''' fissa la lunghezza del vettore spazio a lungh
    ''' </summary>
    ''' <param name="t">vettore in forma numerica baricentrica</param>
    ''' <param name="lungh">lunghezza da assegnare al vettore t</param>
    ''' <param name="ritorno">ritorno (costante numerica intera):0 se il vettore t è nullo`1 altrimenti   </param>
    ''' <remarks>vedi "modulo vettore spazio" </remarks>
    Public Sub fissa_lunghezza_vettore_spazio(ByVal t() As Double, ByRef lungh As Double, Optional ByRef ritorno As Int32 = 1)
        Dim Mod_t As Double
        Mod_t = modulo_vettore_spazio_(t)
        If Abs(Mod_t) < NULLOLOC_generico Then
            ritorno = 0
            Exit Sub
        End If
        ritorno = 1
        ' The scale factor is lungh/|t|. Example: t=(3,4,0) with lungh=10 gives a factor of 2 and
        ' the vector (6,8,0). A negative lungh reverses the direction.
        Mod_t = lungh / Mod_t
        t(0) = t(0) * Mod_t
        t(1) = t(1) * Mod_t
        t(2) = t(2) * Mod_t
    End Sub

    ''' <summary>
    ''' Restituisce il modulo del vettore t.
    ''' </summary>
    ''' <param name="t">vettore in forma numerica baricentrica</param>
    ''' <returns>modulo del vettore t</returns>
    ''' <remarks>il vettore nullo ha lunghezza 0.</remarks>
    Function modulo_vettore_spazio_(ByVal t() As Double) As Double
        Return Sqrt(t(0) * t(0) + t(1) * t(1) + t(2) * t(2))
    End Function

    ''' <summary>
    ''' sottrazione tra vettori spazio
    ''' </summary>
    ''' <param name="u">vettore in forma numerica</param>
    ''' <param name="v">vettore in forma numerica</param>
    ''' <param name="t">vettore in forma numerica</param>
    ''' <remarks>
    ''' La funzione somma la differenza tra u e v al vettore t,
    ''' risultato della somma.
    ''' Nel caso si voglia che il risultato
    ''' sia considerato un un vettore con coda nell'origine, sara` compito
    ''' dell'utilizzatore di questa funzione elimininarne l'eventuale
    ''' traslazione.</remarks>
    Public Sub sottrazione(ByVal u() As Double, ByVal v() As Double, ByVal t() As Double, Optional ByVal pi As Int32 = 0)
        ' The offset pi applies to all three arrays, so they must share the same layout. Inside
        ' this method, the parameter pi hides Math.PI. t may be the same array as u or v, since
        ' each component is read before it is written.
        t(pi) = u(pi) - v(pi)
        t(pi + 1) = u(pi + 1) - v(pi + 1)
        t(pi + 2) = u(pi + 2) - v(pi + 2)
    End Sub

    ''' <summary>
    ''' somma tra vettori spazio
    ''' </summary>
    ''' <param name="u">vettore in forma numerica</param>
    ''' <param name="v">vettore in forma numerica</param>
    ''' <param name="t">vettore risultato, in forma numerica</param>
    ''' <remarks>
    ''' La funzione dispone il vettore somma di u e v nel vettore t senza considerarne
    ''' un punto di origine. 
    ''' Nel caso si voglia che il risultato
    '''  sia considerato un vettore con coda nell'origine, sara` compito
    ''' dell'utilizzatore di questa funzione elimininarne l'eventuale traslazione.</remarks>
    Public Sub somma(ByVal u() As Double, ByVal v() As Double, ByVal t() As Double, Optional ByVal pi As Int32 = 0)
        t(pi) = u(pi) + v(pi)
        t(pi + 1) = u(pi + 1) + v(pi + 1)
        t(pi + 2) = u(pi + 2) + v(pi + 2)
    End Sub

    ''' <summary>
    ''' somma tra vettori spazio
    ''' </summary>
    ''' <param name="u">vettore in forma numerica</param>
    ''' <param name="moltiolicatore_u">moltiolicatore per il primo addendo</param>
    ''' <param name="v">vettore in forma numerica</param>
    ''' <param name="moltiolicatore_v">moltiolicatore per il secondo addendo</param>
    ''' <param name="t">vettore risultato, in forma numerica</param>
    ''' <remarks>
    ''' La funzione dispone il vettore somma dei vettori u e v, moltiplicati rispettivamente per moltiolicatore_u e moltiolicatore_v, nel vettore t
    ''' </remarks>
    Public Sub somma_con_moltiplicatori(ByVal u() As Double, ByVal moltiolicatore_u As Double, ByVal v() As Double, ByVal moltiolicatore_v As Double, ByVal t() As Double)
        t(0) = u(0) * moltiolicatore_u + v(0) * moltiolicatore_v
        t(1) = u(1) * moltiolicatore_u + v(1) * moltiolicatore_v
        t(2) = u(2) * moltiolicatore_u + v(2) * moltiolicatore_v
    End Sub

    ''' <summary>
    ''' Assegna le coordinate v1,v2,v3 a t.
    ''' </summary>
    ''' <param name="v1">coordinata</param>
    ''' <param name="v2">coordinata</param>
    ''' <param name="v3">coordinata</param>
    ''' <param name="t">vettore in forma numerica</param>
    ''' <remarks>
    ''' La funzione assegna le giuste coordinate al parametro 
    ''' t(vettore): t(0)=v1; t(1)=v2 t(2)=v3.
    ''' </remarks>
    Public Sub Assegna(ByVal v1 As Double, ByVal v2 As Double, ByVal v3 As Double, ByVal t() As Double, Optional ByVal pi As Int32 = 0)
        t(pi) = v1
        t(pi + 1) = v2
        t(pi + 2) = v3
    End Sub

    ''' <summary>
    ''' Restituisce il vettore v diretto dal punto (x0,y0) al punto (x1,y1).
    ''' </summary>
    ''' <param name="x0">Ascissa del punto iniziale</param>
    ''' <param name="y0">Ordinata del punto iniziale</param>
    ''' <param name="z0">Quota del punto iniziale</param>
    ''' <param name="x1">Ascissa del punto finale</param>
    ''' <param name="y1">Ordinata del punto finale</param>
    ''' <param name="z1">Quota del punto finale</param>
    ''' <param name="v">vettore in coordinate baricentriche</param>
    Public Sub vettore_da_segmento(ByVal x0 As Double, ByVal y0 As Double, ByVal z0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal v() As Double)
        v(0) = x1 - x0
        v(1) = y1 - y0
        v(2) = z1 - z0
    End Sub

    ''' <summary>
    ''' Restituisce il versore del vettore diretto dal punto p1 al punto p2.
    ''' </summary>
    ''' <param name="p1">Punto iniziale</param>
    ''' <param name="p2">Punto finale</param>
    ''' <param name="v">vettore in coordinate baricentriche</param>
    Public Sub versore_da_segmento(ByVal p1() As Double, ByVal p2() As Double, ByVal v() As Double)
        versore_da_segmento(p1(0), p1(1), p1(2), p2(0), p2(1), p2(2), v)
    End Sub

    ''' <summary>
    ''' Restituisce il versore del vettore diretto dal punto (x0,y0) al punto (x1,y1).
    ''' </summary>
    ''' <param name="x0">Ascissa del punto iniziale</param>
    ''' <param name="y0">Ordinata del punto iniziale</param>
    ''' <param name="z0">Quota del punto iniziale</param>
    ''' <param name="x1">Ascissa del punto finale</param>
    ''' <param name="y1">Ordinata del punto finale</param>
    ''' <param name="z1">Quota del punto finale</param>
    ''' <param name="v">vettore in coordinate baricentriche</param>
    Public Sub versore_da_segmento(ByVal x0 As Double, ByVal y0 As Double, ByVal z0 As Double, ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal v() As Double)
        vettore_da_segmento(x0, y0, z0, x1, y1, z1, v)
        VersoreDaVettore(v)
    End Sub

    '***********************************************************************
    '* Inclinazione del vettore rispetto al piano xy.
    '* Il vettore e` descritto in forma baricentrica attraverso le coordinate
    '* t(0), t(1) e t(2) lungo gli assi cartesiani
    '* e l'angolo formato dalla proiezione del vettore v sul piano xy
    '* rispetto alla retta y=0:
    '* il segno dell'angolo produce la conseguente inclinazione rispetto al
    '* semipiano delle y positive o negative.
    '* L'angolo restituito e` valutato considerando il piano xy come il
    '* piano delle ascisse per la retta z=0:
    '* positivo se il punto risulta sopra, negativo se sotto.
    '* In circostanze patologiche la funzione restituisce l'inclinazione
    '* massima: + o - pigreco/2
    '*******************************************************************
    ''' <summary>
    ''' Inclinazione del vettore rispetto al piano xy
    ''' </summary>
    ''' <param name="v">vettore in forma numerica baricentrica</param>
    ''' <returns>angolo [PI/2; -PI/2]</returns>
    Public Function inclinazione_vettore_(ByVal v() As Double) As Double

        Dim lxy As Double
        lxy = VarBan.VarieBanali.Lunghezza_Segmento_(0, 0, v(0), v(1))
        If lxy < NULLOLOC_geometria Then
            If v(2) < 0 Then
                inclinazione_vettore_ = -PI / 2
            Else
                inclinazione_vettore_ = PI / 2
            End If
        Else
            ' Example: v=(3,4,5) has lxy=5, giving Atan(1)=PI/4. A zero vector gives +PI/2,
            ' because v(2)=0 is not negative.
            inclinazione_vettore_ = Atan(v(2) / lxy)
        End If
        Return inclinazione_vettore_
    End Function

    ''' <summary>
    ''' copia dei vettori
    ''' </summary>
    ''' <param name="u">vettore in forma numerica baricentrica</param>
    ''' <param name="t">vettore in forma numerica baricentrica</param>
    Public Sub Copia(ByVal u() As Double, ByVal t() As Double, Optional ByVal pi As Int32 = 0)
        t(pi) = u(pi)
        t(pi + 1) = u(pi + 1)
        t(pi + 2) = u(pi + 2)
    End Sub

    ''' <summary>
    ''' copia del vettore e fissa lunghezza
    ''' </summary>
    ''' <param name="u">vettore in forma numerica baricentrica</param>
    ''' <param name="t">vettore in forma numerica baricentrica</param>
    ''' <param name="lunghezza">fissa la lunghezza del vettore t sulla lunghezza parametrica</param>
    Public Sub copia_vettore_e_fissa_lunghezza(ByVal u() As Double, ByVal t() As Double, ByVal lunghezza As Double)

        ' The ritorno of fissa_lunghezza_vettore_spazio is not collected, so a null u leaves t as
        ' an unscaled copy.
        Call Copia(u, t)
        Call fissa_lunghezza_vettore_spazio(t, lunghezza)

    End Sub
    ''' <summary>
    ''' Restituisce il prodotto scalare tra i vettori t e v.
    ''' </summary>
    ''' <param name="t">vettore in forma numerica baricentrica</param>
    ''' <param name="v">vettore in forma numerica baricentrica</param>
    ''' <returns>prodotto scalare tra i vettori t e v</returns>
    Function ProdottoScalare_(ByVal t() As Double, ByVal v() As Double, Optional ByVal pi As Int32 = 0) As Double
        Return t(pi + 0) * v(pi + 0) + t(pi + 1) * v(pi + 1) + t(pi + 2) * v(pi + 2)
    End Function

    ''' <summary>
    ''' Restituisce il prodotto vettoriale tra i due vettori.
    ''' </summary>
    ''' <param name="u">vettore in forma numerica baricentrica</param>
    ''' <param name="v">vettore in forma numerica baricentrica</param>
    ''' <param name="Ris">vettore in forma numerica baricentrica</param>
    ''' <remarks>Restituisce il vettore prodotto</remarks>
    Public Sub ProdottoVettoriale(ByVal u() As Double, ByVal v() As Double, ByVal Ris() As Double, Optional ByVal pi As Int32 = 0)
        ' Ris must not be the same array as u or v, because Ris(pi+0) is written before u(pi+0)
        ' and v(pi+0) are read in the next two lines.
        Ris(pi + 0) = u(pi + 1) * v(pi + 2) - u(pi + 2) * v(pi + 1)
        Ris(pi + 1) = u(pi + 2) * v(pi + 0) - u(pi + 0) * v(pi + 2)
        Ris(pi + 2) = u(pi + 0) * v(pi + 1) - u(pi + 1) * v(pi + 0)
    End Sub

    '**********************************************************************
    '* Calcola il prodotto vettoriale tra vettori che hanno origine in p0.
    '**********************************************************************
    ''' <summary>
    ''' calcola il prodotto vettoriale tra vettori che hanno origine in p0.
    ''' </summary>
    ''' <param name="p0">punto </param>
    ''' <param name="p1">punto</param>
    ''' <param name="p2">punto</param>
    ''' <param name="pv">vettore in forma numerica come coordinata spaziale</param>
    Public Sub ProdottoVettorialeDaPunti(ByVal p0() As Double, ByVal p1() As Double, ByVal p2() As Double, ByVal pv() As Double)
        Dim v1(2) As Double, v2(2) As Double, vv(2) As Double
        sottrazione(p1, p0, v1)
        sottrazione(p2, p0, v2)
        ProdottoVettoriale(v1, v2, vv)
        ' The result is a point: p0 moved by the cross product of p1-p0 and p2-p0. The length of
        ' that product is twice the area of the triangle p0,p1,p2.
        somma(p0, vv, pv)
    End Sub

    ''' <summary>
    ''' puntopiuvettore
    ''' </summary>
    ''' <param name="p0">punto in coordinate spaziali</param>
    ''' <param name="p1">punto in coordinate spaziali</param>
    ''' <param name="vettore">vettore in forma numerica</param>
    Public Sub puntopiuvettore(ByVal p0() As Double, ByVal p1() As Double, ByVal vettore() As Double)
        ' The elements of p1 are passed to ByRef parameters, so p1 receives p0 + vettore.
        puntopiuvettore(p0(0), p0(1), p0(2), p1(0), p1(1), p1(2), vettore)
    End Sub
    ''' <summary>
    '''  puntopiuvettore
    ''' </summary>
    ''' <param name="x0">ascissa del punto 0</param>
    ''' <param name="y0">ordinata del punto 0</param>
    ''' <param name="z0">z0 quota del punto 0</param>
    ''' <param name="x1">ascissa del punto 1 </param>
    ''' <param name="y1">ordinata del punto 1</param>
    ''' <param name="z1">quota del punto 1</param>
    ''' <param name="v">vettore in forma numerica</param>
    Public Sub puntopiuvettore(ByVal x0 As Double, ByVal y0 As Double, ByVal z0 As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByVal v() As Double)
        x1 = x0 + v(0)
        y1 = y0 + v(1)
        z1 = z0 + v(2)
    End Sub

    '******************************************************************
    '* Versore del vettore v :
    '* il veore risultato viene assegnato in v.
    '******************************************************************
    ''' <param name="Vett">Vett vettore in forma numerica</param>
    Public Sub VersoreDaVettore(ByVal Vett() As Double)
        Dim LV As Double
        LV = Sqrt((Vett(0) ^ 2 + Vett(1) ^ 2 + Vett(2) ^ 2))
        ' Vectors shorter than 1e-7 are left as they are rather than zeroed, and nothing signals
        ' this to the caller.
        If LV > NULLOLOC_generico Then
            Vett(0) = Vett(0) / LV
            Vett(1) = Vett(1) / LV
            Vett(2) = Vett(2) / LV
        End If
    End Sub

    '* Moltiplicazione di u per la costante sc.
    ''' <summary>
    ''' Moltiplicazione di u per la costante sc.
    ''' </summary>
    ''' <param name="sc">scalare per la moltiplicazione</param>
    ''' <param name="u">vettore in forma numerica  baricentrica </param>
    ''' <remarks>il vettore u viene sostituito dal vettore prodotto.</remarks>
    Public Sub VettorePerScalare(ByVal sc As Double, ByVal u() As Double)
        u(0) *= sc
        u(1) *= sc
        u(2) *= sc
    End Sub


    Public Function IntersezioneSegmentoPiano_(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal Y2 As Double, ByVal z2 As Double, ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double, ByRef xInt As Double, ByRef yInt As Double, ByRef zInt As Double) As Integer
        '*****************************************************************
        '* Cerca l'intersezione del segmento passante per (x1, y1, z1) e (x2, Y2, z2)
        '* con il piano di equazione passante per (a, b, c, d)
        '* restituisce l'ascissa, l'ordinata e la quota del punto
        '* di intersezione: una variabile booleana funzionale indica se
        '* il punto di intersezine e` interno: 1, o esterno al segmento.
        '*************************************************************************
        Dim VetPiano() As Double, VetSegmento() As Double
        ReDim VetPiano(3) : ReDim VetSegmento(3)
        Dim DProdScal_ As Double
        '
        VetSegmento(0) = x2 - x1 : VetSegmento(1) = Y2 - y1
        VetSegmento(2) = z2 - z1
        VetPiano(0) = a : VetPiano(1) = b
        VetPiano(2) = c
        DProdScal_ = ProdottoScalare_(VetPiano, VetSegmento)
        ' The parallel test is on the raw dot product of (a,b,c) with the segment vector. The 1e-4
        ' threshold therefore depends on the scale of the coefficients and on the segment length.
        ' A parallel segment returns 0.
        If Abs(DProdScal_) < M3VERA Then
            IntersezioneSegmentoPiano_ = 0
            Exit Function
        Else
            ' This is the line parameter t = -(a·x1 + b·y1 + c·z1 + d)/(n·s), which is 0 at
            ' (x1,y1,z1) and 1 at (x2,Y2,z2). Example: the segment (0,0,0)-(0,0,10) and the plane
            ' z-5=0 (c=1, d=-5) give t=0.5 and the point (0,0,5).
            DProdScal_ = (-VetPiano(0) * x1 - VetPiano(1) * y1 - VetPiano(2) * z1 - d) / DProdScal_
            xInt = x1 + VetSegmento(0) * DProdScal_
            yInt = y1 + VetSegmento(1) * DProdScal_
            zInt = z1 + VetSegmento(2) * DProdScal_
            '
            If xInt < x1 - NULLOLOC_geometria And xInt < x2 - NULLOLOC_geometria Or xInt > x1 + NULLOLOC_geometria And xInt > x2 + NULLOLOC_geometria Then
                IntersezioneSegmentoPiano_ = -1
            ElseIf yInt < y1 - NULLOLOC_geometria And yInt < Y2 - NULLOLOC_geometria Or yInt > y1 + NULLOLOC_geometria And yInt > Y2 + NULLOLOC_geometria Then
                IntersezioneSegmentoPiano_ = -1
            ElseIf zInt < z1 - NULLOLOC_geometria And zInt < z2 - NULLOLOC_geometria Or zInt > z1 + NULLOLOC_geometria And zInt > z2 + NULLOLOC_geometria Then
                IntersezioneSegmentoPiano_ = -1
            Else
                IntersezioneSegmentoPiano_ = 1
            End If
        End If
    End Function

    ''' <summary>
    ''' Restituisce i coefficienti del piano per tre punti
    ''' </summary>
    ''' <param name="p1">punto</param>
    ''' <param name="p2">punto</param>
    ''' <param name="p3">punto</param>
    '''  <param name="aa">coeffiente della variabile x</param>
    ''' <param name="bb">coeffiente della variabile y</param>
    ''' <param name="cc">coeffiente della variabile z</param>
    ''' <param name="dd">termine noto </param>
    Public Sub PianoDaTrePunti(ByVal p1() As Double, ByVal p2() As Double, ByVal p3() As Double, ByRef aa As Double, ByRef bb As Double, ByRef cc As Double, ByRef dd As Double)
        '************************************************************************
        ' SUBROUTINE:  PianoDaTrePunti
        ' DESCRIZIONE:
        '     Il piano, passante per i tre punti p1,p2,p3 e`
        '     identificato dagli scarti a,b,c,d.
        ' PARAMETRI:
        '     p1(),p2(),p3() - > tre punti per cui passa il piano
        '     aa - >scarto della x
        '     bb - >scarto della y
        '     cc - >scarto della z
        '     dd - >termine noto
        '************************************************************************
        Dim v1(2) As Double, v2(2) As Double
        ' The normal is (p3-p1) × (p2-p1), so swapping p2 and p3 reverses its sign. The
        ' coefficients are not normalized: the length of (a,b,c) is twice the triangle's area.
        ' Example: p1=(0,0,0), p2=(1,0,0), p3=(0,1,0) give a=0, b=0, c=-1, d=0. Collinear or
        ' coincident points give all four coefficients as zero.
        sottrazione(p3, p1, v1)
        sottrazione(p2, p1, v2)
        aa = v1(1) * v2(2) - v1(2) * v2(1)
        bb = v1(2) * v2(0) - v1(0) * v2(2)
        cc = v1(0) * v2(1) - v1(1) * v2(0)
        dd = -p1(0) * aa - p1(1) * bb - p1(2) * cc
    End Sub


    ''' <summary>
    ''' Restituisce il punto pi di intersezione tra la retta e il piano passante per tre punti p1,p2,p3.
    ''' </summary>
    ''' <param name="pp1">punto</param>
    ''' <param name="pp2">punto</param>
    ''' <param name="pp3">punto</param>
    ''' <param name="pr1">punto</param>
    ''' <param name="pr2">punto</param>
    ''' <param name="pi">punto intersezione</param>
    ''' <param name="ritorno">ritorno (costante numerica intera): 0 se non esiste punto di intersezione (in tal caso pi assume le coordinate di pp1).</param>
    Public Sub IntersezioneRettaPianoDaPunti(ByVal pp1() As Double, ByVal pp2() As Double, ByVal pp3() As Double, ByVal pr1() As Double, ByVal pr2() As Double, ByVal pi() As Double, Optional ByRef ritorno As Integer = 1)
        Dim V1r2r1(2) As Double, aa As Double, bb As Double, cc As Double, dd As Double
        Dim deno As Double
        Dim rapp As Double
        sottrazione(pr2, pr1, V1r2r1)
        PianoDaTrePunti(pp1, pp2, pp3, aa, bb, cc, dd)
        ' The line through pr1 and pr2 is unbounded, so rapp may fall outside [0,1]. deno is near
        ' zero when the line is parallel to the plane or the three plane points are collinear; in
        ' both cases pi receives pp1. ritorno is written only on that path, so on success it keeps
        ' the caller's value.
        deno = aa * V1r2r1(0) + bb * V1r2r1(1) + cc * V1r2r1(2)
        If Abs(deno) < NULLOLOC_geometria Then
            ritorno = 0
            Copia(pp1, pi)
            Exit Sub
        End If
        rapp = -(aa * pr1(0) + bb * pr1(1) + cc * pr1(2) + dd)
        rapp = rapp / deno
        ' V1r2r1 is scaled in place, so from here on it holds the offset from pr1, not pr2-pr1.
        VettorePerScalare(rapp, V1r2r1)
        somma(pr1, V1r2r1, pi)
    End Sub

    ''' <summary>
    ''' Determina se il segmento dato p0, p1 è verticale.
    ''' </summary>
    ''' <param name="p0">punto</param>
    ''' <param name="p1">punto</param>
    ''' <returns>ritorno (costante numerica intera) da passare ai metodi (e routine della dromedario classic) 1 se il segmento è verticale, 0 altrimenti.</returns>
    Public Function cad3d_astaVerticale_(ByVal p0() As Double, ByVal p1() As Double) As Integer
        Dim lbase As Double, lxy As Double
        lbase = VarBan.VarieBanali.Lunghezza_Segmento_(p0(0), p0(1), p0(2), p1(0), p1(1), p1(2))
        ' Only the x and y coordinates are passed, so lxy is the length of the horizontal
        ' projection.
        lxy = VarBan.VarieBanali.Lunghezza_Segmento_(p0(0), p0(1), p1(0), p1(1))
        ' A bar shorter than 1e-7 is reported as not vertical.
        If lbase < NULLOLOC_geometria Then
            Return 0 ' L'asta e` composta dalla sovrapposizione di punti ?!
        Else
            ' lxy/lbase is the sine of the bar's angle from the vertical, and below 1e-4 the bar
            ' counts as vertical. Example: a bar 10 long with a horizontal offset of 0.0005 gives
            ' 5e-5, so it is vertical.
            If lxy / lbase < M3VERA Then
                Return 1
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Calcola i versori del sistema di riferimento locale dell'asta.
    ''' </summary>
    ''' <param name="p0">: punto di coordinate locali x=0,y=0.</param>
    ''' <param name="p1">punto di coordinate locali x=Lunghezza,y=0</param>
    ''' <param name="orientam">angolo espresso in gradi di rotazione del piano ortogonale all'asta</param>
    ''' <param name="versX">versore locale x</param>
    ''' <param name="versY">versore locale y</param>
    ''' <param name="versZ">versore locale z</param>
    Public Sub cad3d_versoriSistemaLocalAsta(ByVal p0() As Double, ByVal p1() As Double, ByVal orientam As Double, ByVal versX() As Double, ByVal versY() As Double, ByVal versZ() As Double)
        Dim pros() As Double
        Dim pr() As Double, ru() As Double
        ReDim pros(2)
        ReDim pr(2)
        ReDim ru(2)

        ' versX holds the unnormalized p1 - p0 while the cross products are taken, and all three
        ' axes are normalized together below. If p0 equals p1, the horizontal branch runs: versX
        ' and versZ stay zero vectors and versY is (0,0,1).
        sottrazione(p1, p0, versX)
        ' A vertical bar has a zero-length horizontal projection, so versZ is fixed at (0,-1,0).
        ' With versX pointing up, the product gives versY=(-1,0,0). With versX pointing down, it
        ' gives (1,0,0), and the flip below turns this into versY=(-1,0,0) and versZ=(0,1,0).
        If cad3d_astaVerticale_(p1, p0) = 1 Then
            versZ(0) = 0.0
            versZ(1) = -1.0
            versZ(2) = 0.0
            ProdottoVettoriale(versZ, versX, versY)
        ElseIf Abs(versX(2)) < NULLOLOC_geometria Then
            ' caso di asta orizzontale
            versY(0) = 0.0
            versY(1) = 0.0
            versY(2) = 1.0
            ' With versY=(0,0,1), versZ = versX × versY is horizontal. Example: versX=(1,0,0)
            ' gives versZ=(0,-1,0).
            ProdottoVettoriale(versX, versY, versZ)
        Else


            pros(0) = versX(0)
            pros(1) = versX(1)
            pros(2) = 0.0
            ' versZ = pros × versX is perpendicular to the vertical plane holding the bar, so it
            ' is horizontal. versY = versZ × versX then lies in that vertical plane. Example:
            ' versX=(1,0,1) gives pros=(1,0,0), versZ=(0,-1,0) and versY=(-1,0,1).
            ProdottoVettoriale(pros, versX, versZ)
            ProdottoVettoriale(versZ, versX, versY)
        End If

        Call VersoreDaVettore(versX)
        Call VersoreDaVettore(versY)
        Call VersoreDaVettore(versZ)
        ' Flipping both versY and versZ keeps versY × versZ = versX, so the frame stays
        ' right-handed. For a bar that is neither vertical nor horizontal, this leaves versY with
        ' a non-negative z. Example: versX=(1,0,-1) first gives versY=(-1,0,-1), which is flipped
        ' to (1,0,1).
        If versX(2) < 0.0 Then
            Call InvertiVersoVettoreSpazio(versY)
            Call InvertiVersoVettoreSpazio(versZ)
        End If
        If Abs(orientam) > NULLOLOC_geometria Then
            ' gestione orientamento in caso non nullo
            orientam = orientam * PI / 180.0
            ' This rotates the two transverse axes about versX by orientam: Y' = cos·Y + sin·Z and
            ' Z' = -sin·Y + cos·Z. Both results go into ru and pr first, because each formula
            ' still needs the unrotated versY and versZ. At 90 degrees, Y' = Z and Z' = -Y.
            Call somma_con_moltiplicatori(versY, Cos(orientam), versZ, Sin(orientam), ru)
            Call somma_con_moltiplicatori(versY, -Sin(orientam), versZ, Cos(orientam), pr)
            Call Copia(ru, versY)
            Call Copia(pr, versZ)
        End If

    End Sub

    ''' <summary>
    ''' Vettore dal punto p0 al punto p1.
    ''' </summary>
    Public Sub vettore_da_segmento(ByVal p0() As Double, ByVal p1() As Double, ByVal v() As Double)
        sottrazione(p1, p0, v)
    End Sub

    ''' <summary>
    ''' Ruota il vettore v dell'angolo ang (radianti, antiorario guardando dalla punta del versore)
    ''' attorno al versore vers.
    ''' </summary>
    Public Sub ruota_vettore_attorno_versore(ByVal v() As Double, ByVal vers() As Double, ByVal ang As Double)
        Dim kxv(2) As Double
        Dim kv As Double = ProdottoScalare_(vers, v)
        ProdottoVettoriale(vers, v, kxv)
        For i As Integer = 0 To 2
            v(i) = v(i) * Cos(ang) + kxv(i) * Sin(ang) + vers(i) * kv * (1 - Cos(ang))
        Next i
    End Sub

    ''' <summary>
    ''' Angolo [0; 2PI) di cui ruotare u in senso antiorario attorno alla normale per portarlo su v;
    ''' ritorno 0 se uno dei due vettori e` nullo.
    ''' </summary>
    Public Function AngoloTraDueVettorAntiorario_(ByVal u() As Double, ByVal v() As Double, ByVal normale() As Double, Optional ByRef ritorno As Int32 = 1) As Double
        Dim uxv(2) As Double
        Dim coseno As Double = CosenoTraDueVettoriSpazio_(u, v, ritorno)
        If ritorno = 0 Then Return 0
        ProdottoVettoriale(u, v, uxv)
        Dim ang As Double = Acos(Max(-1.0, Min(1.0, coseno)))
        If ProdottoScalare_(uxv, normale) < 0 Then ang = 2 * PI - ang
        If ang >= 2 * PI Then ang = 0
        Return ang
    End Function

    ''' <summary>
    ''' Centro del cerchio per i tre punti p1, p2, p3; ritorno 0 se i punti sono allineati.
    ''' </summary>
    Public Sub cerchio_per_tre_punti_centro(ByVal p1() As Double, ByVal p2() As Double, ByVal p3() As Double, ByVal centro() As Double, Optional ByRef ritorno As Int32 = 1)
        Dim a(2), b(2), axb(2), t(2), ris(2) As Double
        ritorno = 1
        sottrazione(p1, p3, a)
        sottrazione(p2, p3, b)
        ProdottoVettoriale(a, b, axb)
        Dim den As Double = 2 * ProdottoScalare_(axb, axb)
        If den < NULLOLOC_area * NULLOLOC_area Then
            ritorno = 0
            Exit Sub
        End If
        somma_con_moltiplicatori(b, ProdottoScalare_(a, a), a, -ProdottoScalare_(b, b), t)
        ProdottoVettoriale(t, axb, ris)
        For i As Integer = 0 To 2
            centro(i) = p3(i) + ris(i) / den
        Next i
    End Sub
    End Module
End Namespace
