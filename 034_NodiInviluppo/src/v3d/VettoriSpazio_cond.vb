Imports NodiInviluppo.VarBan

Namespace v3d

    ''' <summary>
    ''' Contiene metodi per trattare i vettori e guometria di base in considerazione delle condificioni
    ''' </summary>
    ''' <remarks></remarks>
    Module VettoriSpazio_cond


#Region "Tolleranze"

        ''' <summary>
        ''' Valore entro il quale una quantità è considerata nulla generico
        ''' </summary>
        ''' <remarks></remarks>
        Private Const NULLOLOC_generico = (10 ^ -7)
        ''' <summary>
        ''' Valore entro il quale una quantità è considerata nulla per le aree.
        ''' </summary>
        ''' <remarks></remarks>
        Private Const NULLOLOC_area = (10 ^ -4)
        ''' <summary>
        ''' Valore entro il quale una quantità è considerata nulla in generale.
        ''' </summary>
        ''' <remarks></remarks>
        Private Const NULLOLOC_geometria = (10 ^ -7)
        ''' <summary>
        ''' Valore entro il quale una quantità è considerata nulla nella geometria piana.
        ''' </summary>
        ''' <remarks></remarks>
        Private Const NULLOLOC_angolo = (10 ^ -7)

#End Region

#Region "Cosseni"

        ''' <summary>
        ''' Calcola il coseno tra due vettori nello spazio
        ''' </summary>
        ''' <param name="u">Primo vettore</param>
        ''' <param name="v">Secondo vettore</param>
        ''' <param name="ritorno">Codice di ritorno (1-Ok, 0-uno o tutti e due i versori sono nulli)</param>
        ''' <returns>Valore del coseno</returns>
        ''' <remarks></remarks>
        Public Function CosenoTraDueVettoriSpazio_(ByVal u() As Double, ByVal v() As Double, Optional ByRef ritorno As Integer = 1) As Double

            Dim denominatore As Double

            ' Cosine of the angle between u and v. For example, u=(1,0,0) and v=(1,1,0) give
            ' denominatore=1·√2 and a dot product of 1, so the result is ≈0.7071.
            denominatore = modulo_vettore_spazio_(u) * modulo_vettore_spazio_(v)
            ' The tolerance applies to the product of the two lengths. So two vectors each 10^-4
            ' long (product 10^-8) count as null, although neither is below 10^-7 alone.
            If denominatore < NULLOLOC_generico Then ritorno = 0 : Return 0

            Return ProdottoScalare_(u, v) / denominatore

        End Function

#End Region

        ''' <summary>
        ''' Inverte il verso di un vettore
        ''' </summary>
        ''' <param name="t">Vettore spazio</param>
        ''' <remarks></remarks>
        Public Sub InvertiVersoVettoreSpazio(ByVal t() As Double)
            ' Works in place: ByVal passes the array reference, so the caller's array is changed.
            t(0) = -t(0)
            t(1) = -t(1)
            t(2) = -t(2)
        End Sub

        ''' <summary>
        ''' Fissa la lunghezza geometrica di un vettore ad un certo valore.
        ''' </summary>
        ''' <param name="t">Vettore in esame</param>
        ''' <param name="lungh">Lunghezza preimpostata</param>
        ''' <param name="ritorno">Codice operazione (1-Ok, 0-Vettore nullo)</param>
        ''' <remarks></remarks>
        Public Sub fissa_lunghezza_vettore_spazio(ByVal t() As Double, ByRef lungh As Double, Optional ByRef ritorno As Integer = 1)

            Dim Rapporto As Double

            'Calcola il modulo del vettore
            Rapporto = modulo_vettore_spazio_(t)

            'Controllo che il modulo non sia nullo
            If Math.Abs(Rapporto) < NULLOLOC_generico Then ritorno = 0 : Exit Sub

            ' Reaching here means the length is at least NULLOLOC_generico. A shorter vector was
            ' left untouched with ritorno = 0, since it has no direction to keep.
            ritorno = 1
            ' Scale factor is new length over old. For example, t=(3,4,0) and lungh=10 give
            ' 10/5=2, so t becomes (6,8,0). A negative lungh reverses the direction.
            Rapporto = lungh / Rapporto

            'Moltiplica tutte le componenti per il rapporto così da fissare la componente 
            t(0) = t(0) * Rapporto
            t(1) = t(1) * Rapporto
            t(2) = t(2) * Rapporto

        End Sub

        ''' <summary>
        ''' Calcola il modulo di un vettore nello spazio
        ''' </summary>
        ''' <param name="t">Vettore di calcolo</param>
        ''' <returns>Modulo calcolato</returns>
        ''' <remarks></remarks>
        Public Function modulo_vettore_spazio_(ByVal t() As Double) As Double

            ' Uses only indices 0..2, with no pi offset, unlike sottrazione or ProdottoScalare_.
            modulo_vettore_spazio_ = Math.Sqrt(t(0) * t(0) + t(1) * t(1) + t(2) * t(2))

        End Function

        ''' <summary>
        ''' Calcola la sottrazione di due vettori nello spazio
        ''' Attenzione: ogni vettore richiede oltre alle tre componenti spaziali un valore di partenza
        ''' per indicare il dimensionamento della coppia di vettori; ciò è necessario per utilizzare
        ''' la stessa procedura sia con vettori sia con array di vettori per esempio nei settaggi
        ''' di vettori di coppie di elementi.
        ''' </summary>
        ''' <param name="u">Primo vettore di sottrazione</param>
        ''' <param name="v">Secondo vettore di sottrazione</param>
        ''' <param name="t">Vettore risultante</param>
        ''' <param name="pi">Valore di partenza</param>
        ''' <remarks></remarks>
        Public Sub sottrazione(ByVal u() As Double, ByVal v() As Double, ByVal t() As Double, Optional ByVal pi As Integer = 0)

            ' Each component reads and writes only its own index, so t may be the same array as u
            ' or v. pi shifts all three indices; pi=3 works on elements 3..5 of a packed array.
            t(0 + pi) = u(0 + pi) - v(0 + pi)
            t(1 + pi) = u(1 + pi) - v(1 + pi)
            t(2 + pi) = u(2 + pi) - v(2 + pi)

        End Sub

        Public Sub somma(ByVal u() As Double, ByVal v() As Double, ByVal t() As Double, Optional ByVal pi As Integer = 0)

            ' Same indexing and aliasing rule as sottrazione.
            t(0 + pi) = u(0 + pi) + v(0 + pi)
            t(1 + pi) = u(1 + pi) + v(1 + pi)
            t(2 + pi) = u(2 + pi) + v(2 + pi)

        End Sub

        ''' <summary>
        ''' Calcola la somma di due vettori con due moltiplicatori di tipo scalare per ogunno dei vettori
        ''' vettorialmente in angolo
        ''' </summary>
        ''' <param name="u">Primo vettore</param>
        ''' <param name="moltiolicatore_u">Primo scalare di moltiplicazione</param>
        ''' <param name="v">Secondo vettore</param>
        ''' <param name="moltiolicatore_v">Secondo scalare di moltiplicazione</param>
        ''' <param name="t">Vettore risultante</param>
        ''' <remarks></remarks>
        Public Sub somma_con_moltiplicatori(ByVal u() As Double, ByVal moltiolicatore_u As Double, ByVal v() As Double, ByVal moltiolicatore_v As Double, ByVal t() As Double)

            ' t = mu·u + mv·v on indices 0..2 only. t may be the same array as u or v, for the
            ' same reason as in sottrazione.
            t(0) = u(0) * moltiolicatore_u + v(0) * moltiolicatore_v
            t(1) = u(1) * moltiolicatore_u + v(1) * moltiolicatore_v
            t(2) = u(2) * moltiolicatore_u + v(2) * moltiolicatore_v

        End Sub

        ''' <summary>
        ''' Assegnazione dei valori a un vettore.
        ''' </summary>
        ''' <param name="v1">Prima componente</param>
        ''' <param name="v2">Seconda componente</param>
        ''' <param name="v3">Terza componente</param>
        ''' <param name="t">Vettore destinatario</param>
        ''' <param name="pi">Valore di partenza</param>
        ''' <remarks></remarks>
        Public Sub Assegna(ByVal v1 As Double, ByVal v2 As Double, ByVal v3 As Double, ByVal t() As Double, Optional pi As Integer = 0)
            ' Writes indices pi..pi+2, so the array must reach at least pi+2.
            t(pi) = v1
            t(pi + 1) = v2
            t(pi + 2) = v3
        End Sub

        ''' <summary>
        ''' Calcola il vettore spazio di un segmento a partire da due punti
        ''' </summary>
        ''' <param name="x0">x Punto iniziale</param>
        ''' <param name="y0">y Punto iniziale</param>
        ''' <param name="z0">z Punto iniziale</param>
        ''' <param name="x1">x Punto finale</param>
        ''' <param name="y1">y Punto finale</param>
        ''' <param name="z1">z Punto finale</param>
        ''' <param name="v">Vettore spazio</param>
        ''' <remarks></remarks>
        Public Sub vettore_da_segmento(ByVal x0 As Double, ByVal y0 As Double, ByVal z0 As Double,
                                               ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal v() As Double)

            ' Direction runs from point 0 to point 1. Coincident points give the zero vector with
            ' no check.
            v(0) = x1 - x0
            v(1) = y1 - y0
            v(2) = z1 - z0
        End Sub

        ''' <summary>
        ''' Calcola il versore di un segmento in un punto
        ''' </summary>
        ''' <param name="x0">x Punto iniziale</param>
        ''' <param name="y0">y Punto iniziale</param>
        ''' <param name="z0">z Punto iniziale</param>
        ''' <param name="x1">x Punto finale</param>
        ''' <param name="y1">y Punto finale</param>
        ''' <param name="z1">z Punto finale</param>
        ''' <param name="v">Vettore direzione segmento</param>
        ''' <remarks></remarks>
        Public Sub versore_da_segmento(ByVal x0 As Double, ByVal y0 As Double, ByVal z0 As Double,
                                              ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal v() As Double)

            'Calcola le componenti e attribuisce le componenti
            vettore_da_segmento(x0, y0, z0, x1, y1, z1, v)

            'Trasforma il vettore in versore
            VersoreDaVettore(v)

        End Sub

        ''' <summary>
        ''' Calcola l'inclinazione di un vettore
        ''' </summary>
        ''' <param name="v">Vettore in esame</param>
        ''' <returns>Valore dell'inclinazione. Positivo se il versore ha componente verticale verso l'alto.</returns>
        ''' <remarks></remarks>
        Public Function inclinazione_vettore_(ByVal v() As Double) As Double

            Dim DistParziale As Double

            ' Only v(0) and v(1) go into DistParziale; v(2) is kept apart as the vertical
            ' component.
            DistParziale = Lunghezza_Segmento_(0, 0, v(0), v(1))

            ' Below NULLOLOC_angolo the vector is taken as vertical and set to ±π/2 directly,
            ' avoiding a division by a near-zero DistParziale. A zero vector also lands here and
            ' gets +π/2, because v(2)=0 is not below zero.
            If DistParziale < NULLOLOC_angolo Then
                If v(2) < 0 Then
                    inclinazione_vettore_ = -Math.PI / 2
                Else
                    inclinazione_vettore_ = Math.PI / 2
                End If
            Else
                ' Result is in radians, strictly within (-π/2, π/2), with the sign of v(2). For
                ' example, v(2)=1 with DistParziale=1 gives π/4.
                inclinazione_vettore_ = Math.Atan(v(2) / DistParziale)
            End If

        End Function

        Public Sub Copia(ByVal u() As Double, ByVal t() As Double, Optional ByVal pi As Integer = 0)
            ' Copies only indices pi..pi+2; other elements of t are left as they are.
            t(pi) = u(pi)
            t(pi + 1) = u(pi + 1)
            t(pi + 2) = u(pi + 2)
        End Sub

        ''' <summary>
        ''' Copia un vettore sorgente in uno destinazione fissando la lunghezza ad una certa quantità.
        ''' </summary>
        ''' <param name="u">Vettore sorgente</param>
        ''' <param name="t">Vettore destnazione</param>
        ''' <param name="lunghezza">Lunghezza imposta</param>
        ''' <remarks></remarks>
        Public Sub copia_vettore_e_fissa_lunghezza(ByVal u() As Double, ByVal t() As Double, ByVal lunghezza As Double)

            'Copia i vettori
            Copia(u, t)

            'Fissao la lunghezza
            fissa_lunghezza_vettore_spazio(t, lunghezza)

        End Sub

        ''' <summary>
        ''' Calcola il prodotto scalare di due vettori spazio
        ''' </summary>
        ''' <param name="t">Primo vettore del prodotto scalare</param>
        ''' <param name="v">Secondo vettore del prodotto scalare</param>
        ''' <param name="PI">Punto iniziale dei vettori nel caso in cui siano array</param>
        ''' <returns>Prodotto scalare calcolato</returns>
        ''' <remarks></remarks>
        Public Function ProdottoScalare_(ByVal t() As Double, ByVal v() As Double, Optional ByVal pi As Integer = 0) As Double
            ' The same pi offset applies to both arrays, so both vectors must sit at the same
            ' position in their arrays.
            ProdottoScalare_ = t(pi) * v(pi) + t(pi + 1) * v(pi + 1) + t(pi + 2) * v(pi + 2)
        End Function

        ''' <summary>
        ''' Calcola il prodotto vettoriale di due vettori spazio.
        ''' </summary>
        ''' <param name="u">Primo vettore spazio della moltiplicazione</param>
        ''' <param name="v">Secondo vettore spazio della moltiplicazione</param>
        ''' <param name="Ris">Risultato della moltiplicazione di vettori</param>
        ''' <param name="PI">Parametro di input per gestione nel caso di caricamento array</param>
        ''' <remarks></remarks>
        Public Sub ProdottoVettoriale(ByVal u() As Double, ByVal v() As Double, ByVal Ris() As Double, Optional ByVal pi As Integer = 0)

            'Calcola la componente x del versore esterno
            Ris(pi + 0) = u(pi + 1) * v(pi + 2) - u(pi + 2) * v(pi + 1)

            'Calcola la componente y del versore esterno
            Ris(pi + 1) = u(pi + 2) * v(pi + 0) - u(pi + 0) * v(pi + 2)

            'Calcola la componente z del versore esterno
            Ris(pi + 2) = u(pi + 0) * v(pi + 1) - u(pi + 1) * v(pi + 0)

        End Sub

        ''' <summary>
        ''' Calcola il prodotto vettoriale di due vettori spazio in tre punti nello spazio.
        ''' </summary>
        ''' <param name="p0">Primo punto nello spazio</param>
        ''' <param name="p1">Primo punto nello spazio</param>
        ''' <param name="p2">Primo punto nello spazio</param>
        ''' <param name="pv">Risultato della moltiplicazione di vettori</param>
        ''' <remarks></remarks>
        Public Sub ProdottoVettorialeDaPunti(ByVal p0() As Double, ByVal p1() As Double, ByVal p2() As Double, ByVal pv() As Double)

            'Crea vettori temporanei
            Dim u(2) As Double, v(2) As Double, Prov(2) As Double

            'Calcola i vettori perpendicolari
            sottrazione(p1, p0, u)
            ' u and v are the edges p0→p1 and p0→p2. Their cross product is then added to p0, so
            ' pv is a point, not the bare cross product. For example, p0=(1,1,1), p1=(2,1,1),
            ' p2=(1,2,1) give u×v=(0,0,1) and pv=(1,1,2).
            sottrazione(p2, p0, v)

            'Calcola il prodotto vettoriale degli spostamenti
            ProdottoVettoriale(u, v, Prov)

            'Riporta la spostamento al punto 0
            somma(p0, Prov, pv)

        End Sub

        ''' <summary>
        ''' Calcola la distanza secondo un vettore spazio di un punto nello spazio.
        ''' </summary>
        ''' <param name="x0">Ascissa x Punto iniziale</param>
        ''' <param name="y0">Ascissa y Punto iniziale</param>
        ''' <param name="z0">Ascissa z Punto iniziale</param>
        ''' <param name="x1">Ascissa x Punto di destinazione</param>
        ''' <param name="y1">Ascissa y Punto di destinazione</param>
        ''' <param name="z1">Ascissa z Punto di destinazione</param>
        ''' <param name="v">Vettore spazio</param>
        ''' <remarks></remarks>
        Public Sub puntopiuvettore(ByVal x0 As Double, ByVal y0 As Double, ByVal z0 As Double,
                                   ByRef x1 As Double, ByRef y1 As Double, ByRef z1 As Double, ByVal v() As Double)

            ' The result comes back through the ByRef coordinates; v is only read.
            x1 = x0 + v(0)
            y1 = y0 + v(1)
            z1 = z0 + v(2)

        End Sub

        ''' <summary>
        ''' Trasforma un vettore spazio nel suo versore.
        ''' </summary>
        ''' <param name="Vett">Vettore in esame</param>
        ''' <remarks></remarks>
        Public Sub VersoreDaVettore(ByVal Vett() As Double)

            Dim Lungh As Double

            ' Vectors whose length is at or below NULLOLOC_generico are left as they are, with no
            ' return code, so a zero input stays zero. For example, (3,4,0) has length 5 and
            ' becomes (0.6,0.8,0).
            Lungh = Math.Sqrt(Math.Pow(Vett(0), 2) + Math.Pow(Vett(1), 2) + Math.Pow(Vett(2), 2))
            If Lungh > NULLOLOC_generico Then
                Vett(0) = Vett(0) / Lungh
                Vett(1) = Vett(1) / Lungh
                Vett(2) = Vett(2) / Lungh
            End If

        End Sub

        Public Sub VettorePerScalare(ByVal sc As Double, ByVal u() As Double)

            ' Scales in place; sc=-1 gives the same result as InvertiVersoVettoreSpazio.
            u(0) *= sc
            u(1) *= sc
            u(2) *= sc

        End Sub

        ''' <summary>
        ''' The plane is a·x+b·y+c·z+d=0. Returns 0 when the segment is parallel to the plane within
        ''' tolerance, -1 when the hit lies outside the segment, and 1 otherwise.
        ''' </summary>
        Public Function IntersezioneSegmentoPiano_(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double,
                                         ByVal x2 As Double, ByVal Y2 As Double, ByVal z2 As Double,
                                         ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double,
                                         ByRef xInt As Double, ByRef yInt As Double, ByRef zInt As Double) As Integer

            ' Only indices 0..2 of uu and kk are used.
            Dim uu(3) As Double, kk(3) As Double, t As Double

            uu(0) = x2 - x1
            uu(1) = Y2 - y1
            uu(2) = z2 - z1

            ' The parallel test below compares the unnormalised k·u with NULLOLOC_area, so the
            ' threshold scales with the segment length and the size of (a,b,c).
            kk(0) = a
            kk(1) = b
            kk(2) = c

            'Calcola di k.u=
            t = ProdottoScalare_(kk, uu)

            '1-Controllo che esista l'intersezione
            If Math.Abs(t) < NULLOLOC_area Then Return 0

            ' t is the line parameter: 0 at point 1 and 1 at point 2. For example, plane z=0
            ' (a=b=d=0, c=1) and segment (0,0,-1)→(0,0,1) give k·u=2, t=1/2=0.5, an intersection
            ' at (0,0,0) and a result of 1.
            t = (-kk(0) * x1 - kk(1) * y1 - kk(2) * z1 - d) / t

            xInt = x1 + uu(0) * t
            yInt = y1 + uu(1) * t
            zInt = z1 + uu(2) * t

            'Controlla che l'intersezione non sia fuori dal segmento: il caso dovrebbe essere già
            'verifcato in precedenza, quindi questa parte rimane solo come padronanza del processo
            If ((xInt < x1 - NULLOLOC_geometria) And (xInt < x2 - NULLOLOC_geometria)) Or
                    ((xInt > x1 + NULLOLOC_geometria) And (xInt > x2 + NULLOLOC_geometria)) Then
                ' Each axis is checked against the span of the two end coordinates, widened by
                ' NULLOLOC_geometria. A point beyond both ends on any axis gives -1.
                Return -1
            ElseIf ((yInt < y1 - NULLOLOC_geometria) And (yInt < Y2 - NULLOLOC_geometria)) Or
                    ((yInt > y1 + NULLOLOC_geometria) And (yInt > Y2 + NULLOLOC_geometria)) Then
                Return -1
            ElseIf ((zInt < z1 - NULLOLOC_geometria) And (zInt < z2 - NULLOLOC_geometria)) Or
                    ((zInt > z1 + NULLOLOC_geometria) And (zInt > z2 + NULLOLOC_geometria)) Then
                Return -1
            End If

            Return 1

        End Function

        ''' <summary>
        ''' The normal (aa,bb,cc) is (p3-p1)×(p2-p1), and this order fixes its direction. For
        ''' example, p1=(0,0,0), p2=(1,0,0), p3=(0,1,0) give (0,0,-1) with dd=0. Collinear points
        ''' give a zero normal with no return code.
        ''' </summary>
        Public Sub PianoDaTrePunti(ByVal p1() As Double, ByVal p2() As Double, ByVal p3() As Double,
                                   ByRef aa As Double, ByRef bb As Double, ByRef cc As Double, ByRef dd As Double)

            Dim u(2) As Double, v(2) As Double

            sottrazione(p3, p1, u)
            sottrazione(p2, p1, v)

            'Creo la variabile piano (a,b,c) equazione del piano
            aa = u(1) * v(2) - u(2) * v(1)
            bb = u(2) * v(0) - u(0) * v(2)
            cc = u(0) * v(1) - u(1) * v(0)

            ' dd makes p1 satisfy aa·x+bb·y+cc·z+dd=0.
            dd = -p1(0) * aa - p1(1) * bb - p1(2) * cc

        End Sub

        ''' <summary>
        ''' The line through pr1 and pr2 is unbounded, so the result may lie outside that segment.
        ''' Here pi is the output point, not an index offset as in the other routines.
        ''' </summary>
        Public Sub IntersezioneRettaPianoDaPunti(ByVal pp1() As Double, ByVal pp2() As Double, ByVal pp3() As Double,
                                                 ByVal pr1() As Double, ByVal pr2() As Double, ByVal pi() As Double, Optional ByRef ritorno As Integer = 1)

            Dim a As Double, b As Double, c As Double, d As Double, t As Double, uu(2) As Double

            sottrazione(pr2, pr1, uu)

            PianoDaTrePunti(pp1, pp2, pp3, a, b, c, d)

            t = a * uu(0) + b * uu(1) + c * uu(2)

            ' The parallel test uses the unnormalised n·uu with NULLOLOC_geometria, not the
            ' NULLOLOC_area used in IntersezioneSegmentoPiano_.
            If Math.Abs(t) < NULLOLOC_geometria Then
                'Se non c'è soluzione restituisce il primo punto come intersezione
                ritorno = 0
                ' pi receives pp1 as a placeholder, so callers must check ritorno=0 to tell it
                ' from a real intersection.
                Copia(pp1, pi)
                Exit Sub
            End If

            ' t = -(n·pr1+d)/(n·uu). For example, the plane (0,0,-1,0) with pr1=(0,0,2) and
            ' pr2=(0,0,3) gives n·uu=-1 and t=-2/1=-2, so the result is (0,0,0).
            t = (a * pr1(0) + b * pr1(1) + c * pr1(2) + d) / (-t)
            ' uu is overwritten with t·uu; it is a local, so the caller's points are unaffected.
            VettorePerScalare(t, uu)
            somma(pr1, uu, pi)

        End Sub

    End Module

End Namespace
