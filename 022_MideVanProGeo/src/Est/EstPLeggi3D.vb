Imports p_leggi3D

Namespace Global.MideVan

    ''' <summary>
    ''' Interrogazioni del modello a elementi finiti di PrineraWin letto con p_leggi3D: ricerca di
    ''' nodi, aste, travate, gusci e macrogusci per nome, casi di carico per tipo di verifica
    ''' (voce TIPOVER delle informazioni del caso) e contenuto sismico, reazioni vincolari, ingombri
    ''' e pressioni sul terreno delle fondazioni. Gli indici restituiti sono quelli degli elenchi dei
    ''' lettori (-1 se l'elemento non c'è).
    ''' </summary>
    Public Module EstPLeggi3D

#Region "Ricerca per nome"
        Public Function Dol3dCercaNodoDaNome(ByVal nome As Integer, ByVal lst As LegStr) As Integer
            Return lst.punNodoDaNome_(nome)
        End Function

        Public Function Dol3dCercaGuscioDaNome(ByVal nome As Integer, ByVal lst As LegStr) As Integer
            For i As Integer = 0 To lst.m3d_nrogus - 1
                If lst.m3d_nomgus(i) = nome Then Return i
            Next
            Return -1
        End Function

        Public Function Dol3dCercaTravataDaId(ByVal id As Integer, ByVal lst As LegStr) As Integer
            For i As Integer = 0 To lst.m3d_trvnro - 1
                If lst.m3d_trvid(i) = id Then Return i
            Next
            Return -1
        End Function

        Public Function Dol3dCercaMacroguscioDaId(ByVal id As Integer, ByVal lst As LegStr) As Integer
            For i As Integer = 0 To lst.m3d_mgunro - 1
                If lst.m3d_mguid(i) = id Then Return i
            Next
            Return -1
        End Function

        Public Function Dol3dDescrizioneNodo(ByVal nome As Integer) As String
            Return "Nodo " & nome.ToString
        End Function

        Public Function Dol3dDescrizioneTravata(ByVal id As Integer, ByVal lst As LegStr) As String
            Dim i As Integer = Dol3dCercaTravataDaId(id, lst)
            If i < 0 OrElse String.IsNullOrEmpty(lst.m3d_trvdes(i)) Then Return "Travata " & id.ToString
            Return "Travata " & id.ToString & " " & lst.m3d_trvdes(i)
        End Function

        Public Function Dol3dDescrizioneMacroguscio(ByVal id As Integer) As String
            Return "Macroguscio " & id.ToString
        End Function
#End Region

#Region "Casi di carico"
        ' Tipi di verifica chiesti dai programmi e voce TIPOVER corrispondente nel file dei casi.
        Private Function CodiceTipo(ByVal tipo As String) As String
            Select Case tipo.ToLower
                Case "rara" : Return "SLE_RA"
                Case "freq" : Return "SLE_FR"
                Case "qperm" : Return "SLE_QP"
                Case Else : Return tipo.ToUpper
            End Select
        End Function

        Private Function VoceCaso(ByVal ic As Integer, ByVal cas As LegCas, ByVal chiave As String) As String
            Dim v As String = String.Empty
            If Not MideVan03.FunzioniBanali.EstraiStringaDaTesto(cas.infagg_cas(ic), chiave, v, "=") Then Return String.Empty
            Return v.Trim.ToUpper
        End Function

        ''' <summary>Vero se il caso ic è del tipo di verifica dato ("slu", "slu_geo", "rara", ...).</summary>
        Public Function Dol3dCasoTipo(ByVal ic As Integer, ByVal tipo As String, ByVal cas As LegCas) As Boolean
            Return VoceCaso(ic, cas, "TIPOVER") = CodiceTipo(tipo)
        End Function

        ''' <summary>Indici dei casi del tipo di verifica dato.</summary>
        Public Function Dol3dListaCasiDaTipo(ByVal tipo As String, ByVal cas As LegCas) As Integer()
            Return Dol3dListaCasiDaTipo(New String() {tipo}, cas)
        End Function

        ''' <summary>Indici dei casi di uno dei tipi di verifica dati, nell'ordine del file.</summary>
        Public Function Dol3dListaCasiDaTipo(ByVal tipi() As String, ByVal cas As LegCas) As Integer()
            Dim l As New List(Of Integer)
            For ic As Integer = 0 To cas.nrocas_cas - 1
                For Each t As String In tipi
                    If Dol3dCasoTipo(ic, t, cas) Then
                        l.Add(ic)
                        Exit For
                    End If
                Next
            Next
            Return l.ToArray
        End Function

        ''' <summary>Vero se il contenuto del caso comprende un'azione sismica ("(SISMA...").</summary>
        Public Function Dol3dCasoSismico(ByVal ic As Integer, ByVal cas As LegCas) As Boolean
            Return VoceCaso(ic, cas, "contenuto").Contains("(SISMA")
        End Function

        ''' <summary>Vero se l'azione sismica del caso viene dall'analisi statica equivalente ("(SISMAST...").</summary>
        Public Function Dol3dCasoSismicoSta(ByVal ic As Integer, ByVal cas As LegCas) As Boolean
            Return VoceCaso(ic, cas, "contenuto").Contains("(SISMAST")
        End Function

        ''' <summary>Vero se l'azione sismica del caso viene dall'analisi dinamica (ogni altra azione sismica).</summary>
        Public Function Dol3dCasoSismicoDin(ByVal ic As Integer, ByVal cas As LegCas) As Boolean
            Return Dol3dCasoSismico(ic, cas) AndAlso Not Dol3dCasoSismicoSta(ic, cas)
        End Function
#End Region

#Region "Reazioni"
        ''' <summary>Reazioni del nodo di nome dato, un sestetto per sestetto del caso (Nothing se il nodo non ne ha).</summary>
        Public Function Dol3dCercaReazioniVincolari(ByVal nome As Integer, ByVal rea As LegRea) As SdcSestettoSol()
            Dim l As New SortedList(Of Integer, SdcSestettoSol)
            For i As Integer = 0 To rea.nroele - 1
                If rea.nomnod(i) = nome AndAlso Not l.ContainsKey(rea.punses(i)) Then
                    l.Add(rea.punses(i), New SdcSestettoSol(rea.forx(i), rea.fory(i), rea.forz(i), rea.momx(i), rea.momy(i), rea.momz(i)))
                End If
            Next
            If l.Count = 0 Then Return Nothing
            Dim v(l.Count - 1) As SdcSestettoSol
            l.Values.CopyTo(v, 0)
            Return v
        End Function

        ''' <summary>
        ''' Risultante delle reazioni dei nodi vincolati (indici nel lettore della struttura) nel
        ''' sestetto j, riportata al punto p.
        ''' </summary>
        Public Function Dol3dReazioneNodi(ByVal indnodi() As Integer, ByVal lst As LegStr, ByVal vin As LegVin, ByVal j As Integer, _
                                         ByVal rea As LegRea, ByVal p As G3dPunto) As SdcSestettoSol
            Dim s As New SdcSestettoSol(0, 0, 0, 0, 0, 0)
            Dim ps As Integer = PrimoSestetto(rea)
            For Each k As Integer In indnodi
                If lst.m3d_vinnod(k) >= 0 AndAlso lst.m3d_vinnod(k) < vin.nrovin AndAlso vin.tipvin(lst.m3d_vinnod(k)) = "L"c Then Continue For
                Dim c As G3dPunto = Dol3dCoordinateNodo(k, lst)
                For i As Integer = 0 To rea.nroele - 1
                    If rea.nomnod(i) <> lst.m3d_nomnod(k) OrElse rea.punses(i) <> ps + j Then Continue For
                    Somma(s, rea.forx(i), rea.fory(i), rea.forz(i), rea.momx(i), rea.momy(i), rea.momz(i), c, p)
                Next
            Next
            Return s
        End Function

        ''' <summary>Risultante delle reazioni dei nodi, riportata al punto p, per ogni sestetto del caso.</summary>
        Public Function Dol3dReazioneNodi(ByVal indnodi() As Integer, ByVal lst As LegStr, ByVal vin As LegVin, _
                                         ByVal rea As LegRea, ByVal p As G3dPunto) As SdcSestettoSol()
            Dim v(Math.Max(rea.nroses, 0) - 1) As SdcSestettoSol
            For j As Integer = 0 To v.Length - 1
                v(j) = Dol3dReazioneNodi(indnodi, lst, vin, j, rea, p)
            Next
            Return v
        End Function

        ' Numero del primo sestetto nel file delle reazioni (0 o 1).
        Private Function PrimoSestetto(ByVal rea As LegRea) As Integer
            Dim m As Integer = Integer.MaxValue
            For i As Integer = 0 To rea.nroele - 1
                m = Math.Min(m, rea.punses(i))
            Next
            Return If(m = Integer.MaxValue, 0, m)
        End Function

        ' Somma a s la forza (fx, fy, fz) e il momento (mx, my, mz) applicati in c, portati in p.
        Private Sub Somma(ByVal s As SdcSestettoSol, ByVal fx As Double, ByVal fy As Double, ByVal fz As Double, _
                          ByVal mx As Double, ByVal my As Double, ByVal mz As Double, ByVal c As G3dPunto, ByVal p As G3dPunto)
            Dim rx As Double = c.x - p.x, ry As Double = c.y - p.y, rz As Double = c.z - p.z
            s.NorX += fx
            s.NorY += fy
            s.NorZ += fz
            s.MomX += mx + ry * fz - rz * fy
            s.MomY += my + rz * fx - rx * fz
            s.MomZ += mz + rx * fy - ry * fx
        End Sub
#End Region

#Region "Geometria"
        Public Function Dol3dCoordinateNodo(ByVal ind As Integer, ByVal lst As LegStr) As G3dPunto
            Dim k As Integer = lst.m3d_punnod(ind)
            Return New G3dPunto(lst.m3d_x(k), lst.m3d_y(k), lst.m3d_z(k))
        End Function

        Public Sub Dol3dCoordinateAsta(ByVal ind As Integer, ByVal lst As LegStr, ByRef p1 As G3dPunto, ByRef p2 As G3dPunto)
            Dim k1 As Integer = lst.m3d_punco1(ind), k2 As Integer = lst.m3d_punco2(ind)
            p1 = New G3dPunto(lst.m3d_x(k1), lst.m3d_y(k1), lst.m3d_z(k1))
            p2 = New G3dPunto(lst.m3d_x(k2), lst.m3d_y(k2), lst.m3d_z(k2))
        End Sub

        ''' <summary>Indici delle aste della travata, nell'ordine della travata.</summary>
        Public Function Dol3dListaAsteDaTravata(ByVal indtr As Integer, ByVal lst As LegStr) As Integer()
            Dim l As New List(Of Integer)
            For j As Integer = lst.m3d_trvppa(indtr) To lst.m3d_trvppa(indtr) + lst.m3d_trvnra(indtr) - 1
                l.Add(lst.punAstaDaNome_(lst.m3d_conast(j)))
            Next
            Return l.ToArray
        End Function

        ''' <summary>Indici dei nodi della travata, dal primo estremo all'ultimo.</summary>
        Public Function Dol3dListaNodiDaTravata(ByVal indtr As Integer, ByVal lst As LegStr) As Integer()
            Dim l As New List(Of Integer)
            For Each a As Integer In Dol3dListaAsteDaTravata(indtr, lst)
                If a < 0 Then Continue For
                For Each pc As Integer In New Integer() {lst.m3d_punco1(a), lst.m3d_punco2(a)}
                    Dim rit As Integer
                    Dim n As Integer = lst.PunNodoDaPunCor_(pc, rit)
                    If rit <> 0 AndAlso Not l.Contains(n) Then l.Add(n)
                Next
            Next
            Return l.ToArray
        End Function

        ''' <summary>Somma delle lunghezze delle aste; un'asta che non c'è è segnalata a eer e non conta.</summary>
        Public Function Dol3dLunghezzaTotaleTravata(ByVal ind() As Integer, ByVal lst As LegStr, ByVal eer As IErrAscoltatore) As Double
            Dim l As Double = 0.0
            For Each a As Integer In ind
                If a < 0 Then
                    eer.Errore("Un'asta della travata non esiste.")
                    Continue For
                End If
                l += lst.AstaLunghezza_(a)
            Next
            Return l
        End Function

        ''' <summary>Base b e altezza h della sezione (per le sezioni circolari il diametro).</summary>
        Public Sub Dol3dIngombroSezione(ByVal punsez As Integer, ByVal sez As LegSez, ByRef b As Double, ByRef h As Double)
            b = 0.0
            h = 0.0
            If punsez < 0 OrElse punsez >= sez.nrosez Then Return
            If sez.tipo_sez(punsez).ToUpper.StartsWith("C") Then
                b = sez.dimens_sez(punsez, 0)
                h = b
            Else
                h = sez.dimens_sez(punsez, 0)
                b = sez.dimens_sez(punsez, 1)
            End If
        End Sub

        ''' <summary>Indici dei gusci del macroguscio.</summary>
        Public Function Dol3dListaGusciDaMacroguscio(ByVal indmg As Integer, ByVal lst As LegStr) As Integer()
            Dim l As New List(Of Integer)
            For j As Integer = lst.m3d_mguppg(indmg) To lst.m3d_mguppg(indmg) + lst.m3d_mgunrg(indmg) - 1
                Dim g As Integer = Dol3dCercaGuscioDaNome(lst.m3d_gumnom(j), lst)
                If g >= 0 Then l.Add(g)
            Next
            Return l.ToArray
        End Function

        ''' <summary>Indici dei nodi ai vertici dei gusci.</summary>
        Public Function Dol3dListaNodiDaGusci(ByVal indgus As IList(Of Integer), ByVal lst As LegStr) As Integer()
            Dim l As New List(Of Integer)
            For Each g As Integer In indgus
                For v As Integer = 0 To 3
                    Dim rit As Integer
                    Dim n As Integer = lst.PunNodoDaPunCor_(lst.m3d_pcogus(v, g), rit)
                    If rit <> 0 AndAlso Not l.Contains(n) Then l.Add(n)
                Next
            Next
            Return l.ToArray
        End Function

        ''' <summary>
        ''' Ingombro dei gusci: spessori minimo e massimo, quote minima e massima dei vertici e
        ''' rettangolo in pianta che li contiene, con i lati paralleli al primo lato del primo
        ''' guscio. Falso, con l'errore a eer, se un guscio non ha spessore.
        ''' </summary>
        Public Function Dol3dIngombroGusci(ByVal indgus As IList(Of Integer), ByVal lst As LegStr, ByVal spe As legSpe, _
                                           ByRef spmi As Double, ByRef spma As Double, ByRef zmi As Double, ByRef zma As Double, _
                                           ByRef ing As G2dQuadrilatero, ByVal eer As IErrAscoltatore) As Boolean
            If indgus.Count <= 0 Then
                eer.Errore("L'insieme di gusci è vuoto.")
                Return False
            End If
            spmi = Double.MaxValue : spma = Double.MinValue
            zmi = Double.MaxValue : zma = Double.MinValue
            Dim g0 As Integer = indgus(0)
            Dim a0 As Integer = lst.m3d_pcogus(0, g0), a1 As Integer = lst.m3d_pcogus(1, g0)
            Dim ang As Double = Math.Atan2(lst.m3d_y(a1) - lst.m3d_y(a0), lst.m3d_x(a1) - lst.m3d_x(a0))
            Dim ca As Double = Math.Cos(ang), sa As Double = Math.Sin(ang)
            Dim umi As Double = Double.MaxValue, uma As Double = Double.MinValue, vmi As Double = Double.MaxValue, vma As Double = Double.MinValue
            For Each g As Integer In indgus
                Dim ps As Integer = lst.m3d_punspe(g)
                If ps < 0 OrElse ps >= spe.nrospe Then
                    eer.Errore("Lo spessore di un guscio non è definito.")
                    Return False
                End If
                spmi = Math.Min(spmi, spe.spessore(ps))
                spma = Math.Max(spma, spe.spessore(ps))
                For v As Integer = 0 To 3
                    Dim k As Integer = lst.m3d_pcogus(v, g)
                    zmi = Math.Min(zmi, lst.m3d_z(k))
                    zma = Math.Max(zma, lst.m3d_z(k))
                    Dim u As Double = lst.m3d_x(k) * ca + lst.m3d_y(k) * sa
                    Dim w As Double = -lst.m3d_x(k) * sa + lst.m3d_y(k) * ca
                    umi = Math.Min(umi, u) : uma = Math.Max(uma, u)
                    vmi = Math.Min(vmi, w) : vma = Math.Max(vma, w)
                Next
            Next
            Dim pt As Func(Of Double, Double, G2dPunto) = Function(u As Double, w As Double) New G2dPunto(u * ca - w * sa, u * sa + w * ca)
            ing = New G2dQuadrilatero(pt(umi, vmi), pt(uma, vmi), pt(uma, vma), pt(umi, vma))
            Return True
        End Function
#End Region

#Region "Pressioni sul terreno"
        ''' <summary>
        ''' Risultante, riportata al punto p, della reazione del terreno sotto i gusci nel sestetto
        ''' j: ogni guscio poggia su molle alla Winkler di costante pari al valore del suo campo
        ''' m3d_spostZ, la pressione è la costante per l'abbassamento medio dei vertici (letto negli
        ''' spostamenti spo) e agisce nel baricentro del guscio. Nothing, con l'errore a eer, se
        ''' mancano gli spostamenti di un vertice.
        ''' </summary>
        Public Function Dol3dPressioneGusci(ByVal indgus As IList(Of Integer), ByVal icas As Integer, ByVal j As Integer, ByVal lst As LegStr, _
                                            ByVal spe As legSpe, ByVal spo As LegSpo, ByVal p As G3dPunto, ByVal eer As IErrAscoltatore) As SdcSestettoSol
            Dim s As New SdcSestettoSol(0, 0, 0, 0, 0, 0)
            Dim ps As Integer = Integer.MaxValue
            For i As Integer = 0 To spo.nroele - 1
                ps = Math.Min(ps, spo.punses(i))
            Next
            For Each g As Integer In indgus
                Dim x(3), y(3), z(3), w(3) As Double
                For v As Integer = 0 To 3
                    Dim k As Integer = lst.m3d_pcogus(v, g)
                    x(v) = lst.m3d_x(k) : y(v) = lst.m3d_y(k) : z(v) = lst.m3d_z(k)
                    Dim rit As Integer
                    Dim nn As Integer = lst.nomeNodoDaPunCor_(k, rit)
                    Dim trovato As Boolean = False
                    For i As Integer = 0 To spo.nroele - 1
                        If spo.nomnod(i) = nn AndAlso spo.punses(i) = ps + j Then
                            w(v) = spo.spoz(i)
                            trovato = True
                            Exit For
                        End If
                    Next
                    If rit = 0 OrElse Not trovato Then
                        eer.Errore("Mancano gli spostamenti di un vertice dei gusci.")
                        Return Nothing
                    End If
                Next
                'area e baricentro del quadrilatero (due triangoli)
                Dim a1 As Double = 0.5 * ((x(1) - x(0)) * (y(2) - y(0)) - (x(2) - x(0)) * (y(1) - y(0)))
                Dim a2 As Double = 0.5 * ((x(2) - x(0)) * (y(3) - y(0)) - (x(3) - x(0)) * (y(2) - y(0)))
                Dim ar As Double = a1 + a2
                If ar = 0.0 Then Continue For
                Dim cx As Double = (a1 * (x(0) + x(1) + x(2)) + a2 * (x(0) + x(2) + x(3))) / (3.0 * ar)
                Dim cy As Double = (a1 * (y(0) + y(1) + y(2)) + a2 * (y(0) + y(2) + y(3))) / (3.0 * ar)
                Dim cz As Double = 0.25 * (z(0) + z(1) + z(2) + z(3))
                Dim fz As Double = -lst.m3d_spostZ(g) * 0.25 * (w(0) + w(1) + w(2) + w(3)) * Math.Abs(ar)
                Somma(s, 0, 0, fz, 0, 0, 0, New G3dPunto(cx, cy, cz), p)
            Next
            Return s
        End Function

        ''' <summary>
        ''' Per ogni caso di casi e sestetto, la pressione massima sotto la travata (aste ind, base
        ''' dalla sezione della prima): reazione verticale di ogni nodo vincolato divisa per la sua
        ''' area d'influenza (metà delle aste adiacenti per la base). Accoda a lcas, lses, lnod e lpre
        ''' il caso, il sestetto, il nodo (indice) e la pressione di ogni caso con pressione positiva.
        ''' </summary>
        Public Function Dol3dPressioneMassimaTravata(ByVal ind() As Integer, ByVal casi() As Integer, ByVal lst As LegStr, ByVal sez As LegSez, _
                                                     ByVal cas As LegCas, ByVal dp As EstDatiProgramma, _
                                                     ByVal lcas As List(Of Integer), ByVal lses As List(Of Integer), ByVal lnod As List(Of Integer), _
                                                     ByVal lpre As List(Of Double), ByVal eer As IErrAscoltatore) As Boolean
            If casi Is Nothing Then Return True
            Dim b, h As Double
            If ind.Length <= 0 OrElse ind(0) < 0 Then
                eer.Errore("La travata specificata è vuota.")
                Return False
            End If
            Dol3dIngombroSezione(lst.m3d_punsez(ind(0)), sez, b, h)
            If b <= 0.0 Then
                eer.Errore("La sezione della prima asta della travata non è compatibile.")
                Return False
            End If
            'lunghezza d'influenza di ogni estremo delle aste
            Dim infl As New Dictionary(Of Integer, Double)
            For Each a As Integer In ind
                If a < 0 Then Continue For
                Dim la As Double = lst.AstaLunghezza_(a)
                For Each pc As Integer In New Integer() {lst.m3d_punco1(a), lst.m3d_punco2(a)}
                    Dim rit As Integer
                    Dim n As Integer = lst.PunNodoDaPunCor_(pc, rit)
                    If rit = 0 Then Continue For
                    If Not infl.ContainsKey(n) Then infl(n) = 0.0
                    infl(n) += 0.5 * la
                Next
            Next
            For Each ic As Integer In casi
                Dim rea As New LegRea
                Dim ret As Integer
                rea.LegRea(dp.DirLavoro, 0, cas.nomcas_cas(ic), ret)
                If ret = 0 Then
                    eer.Errore("Impossibile leggere le reazioni vincolari di PrineraWin.")
                    Return False
                End If
                Dim pm As Double = 0.0, sm As Integer = -1, nm As Integer = -1
                Dim ps As Integer = PrimoSestetto(rea)
                For i As Integer = 0 To rea.nroele - 1
                    Dim n As Integer = lst.punNodoDaNome_(rea.nomnod(i))
                    If n < 0 OrElse Not infl.ContainsKey(n) OrElse infl(n) <= 0.0 Then Continue For
                    Dim pr As Double = rea.forz(i) / (infl(n) * b)
                    If pr > pm Then
                        pm = pr
                        sm = rea.punses(i) - ps
                        nm = n
                    End If
                Next
                If sm >= 0 Then
                    lcas.Add(ic)
                    lses.Add(sm)
                    lnod.Add(nm)
                    lpre.Add(pm)
                End If
            Next
            Return True
        End Function
#End Region

    End Module

End Namespace
