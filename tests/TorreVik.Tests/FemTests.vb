Imports MideVan2
Imports MideVan2.FemUtl
Imports Xunit

' Il telaio piano del muro (MideVan2.fem2d) sui casi di scuola: mensola e trave appoggiata.
' Le rotazioni sono orarie, gli spostamenti verso l'alto e verso destra; il momento è positivo
' se tende il lato destro dell'asta (per un'asta da sinistra a destra, il lembo inferiore).
Public Class FemTests

    Private Const E As Double = 300000.0, J As Double = 100000.0, A As Double = 1000.0
    Private Const RIGIDA As Double = 1.0E+15

    ' nodi sull'asse x con tre incognite ciascuno (rotazione, verticale, orizzontale)
    Private Shared Function Trave(ByVal xs() As Double) As fem2d
        Dim f As fem2d = Nothing
        ResettaTutto(f)
        Dim rit As Integer
        For i As Integer = 0 To xs.Length - 1
            Dim k As Integer = AggiungiNodo_(f, xs(i), 0, "", 0, 0, 0.001, 0)
            AggiungiIncognita(f, rit, "|NomeNodo=" & k & "|Tipo=rotazione|")
            AggiungiIncognita(f, rit, "|NomeNodo=" & k & "|Tipo=verticale|")
            AggiungiIncognita(f, rit, "|NomeNodo=" & k & "|Tipo=orizzontale|")
        Next
        For i As Integer = 1 To xs.Length - 1
            AggiungiAsta(f, i, i + 1, J, A, E, rit, "", 0, 0)
            Assert.Equal(1, rit)
            For c As Integer = 1 To 3
                f.fem_minc(i, c) = 3 * (i - 1) + c
                f.fem_minc(i, c + 3) = 3 * i + c
            Next
        Next
        Return f
    End Function

    Private Shared Sub Risolvi(ByVal f As fem2d)
        Dim rit As Integer
        f.fem_risolvo_sistema_str(rit) : Assert.Equal(1, rit)
        f.fem_risolvo_sistema_car(rit) : Assert.Equal(1, rit)
    End Sub

    <Fact>
    Public Sub Mensola_CaricoInPunta()
        Const L As Double = 200, P As Double = 1000
        Dim f As fem2d = Trave({0, L})
        For c As Integer = 1 To 3
            aggiungi_molla_(f, c, RIGIDA, 0)
        Next
        AggiungiCaricoConcentratoSuIncognita(f, 5, -P)
        Risolvi(f)
        ' freccia P L³ / (3 E J) verso il basso, rotazione P L² / (2 E J) oraria
        Assert.Equal(1, -f.fem_X(5) / (P * L ^ 3 / (3 * E * J)), 6)
        Assert.Equal(1, f.fem_X(4) / (P * L ^ 2 / (2 * E * J)), 6)
        ' all'incastro il momento P L tende il lembo superiore; in punta è nullo
        Assert.Equal(-P * L, f.fem_mom_(1, 0), 3)
        Assert.Equal(0, f.fem_mom_(1, L), 3)
        Assert.Equal(-P * L / 2, f.fem_mom_(1, L / 2), 3)
        ' la molla verticale dell'incastro regge P
        Dim r(3) As Double
        f.fem_reazioni(r, 1, 1)
        Assert.Equal(P, r(2), 3)
        Assert.Equal(0, r(3), 3)
    End Sub

    <Fact>
    Public Sub TraveAppoggiata_CaricoUniformeEMollaCentrale()
        Const L As Double = 400, q As Double = 5
        Dim f As fem2d = Trave({0, L / 2, L})
        aggiungi_molla_(f, 2, RIGIDA, 0) ' appoggio verticale a sinistra
        aggiungi_molla_(f, 3, RIGIDA, 0) ' e orizzontale
        aggiungi_molla_(f, 8, RIGIDA, 0) ' appoggio verticale a destra
        AggiungiCaricoAstaVerticaleGlobale(f, 1, q, q)
        AggiungiCaricoAstaVerticaleGlobale(f, 2, q, q)
        Risolvi(f)
        ' q L² / 8 in mezzeria, tende il lembo inferiore; freccia 5 q L⁴ / (384 E J)
        Assert.Equal(q * L ^ 2 / 8, f.fem_mom_(1, L / 2), 3)
        Assert.Equal(q * L ^ 2 / 8, f.fem_mom_(2, 0), 3)
        Assert.Equal(1, -f.fem_X(5) / (5 * q * L ^ 4 / (384 * E * J)), 6)
        Dim r(3) As Double
        f.fem_reazioni(r, 1, 1)
        Assert.Equal(q * L / 2, r(2), 3)

        ' una molla k in mezzeria: con la cedevolezza della trave c = L³ / (48 E J) e la freccia
        ' senza molla δ0, la congruenza δ0 - R c = R / k dà R = δ0 / (c + 1/k)
        Dim k As Double = 2000
        Dim g As fem2d = Trave({0, L / 2, L})
        aggiungi_molla_(g, 2, RIGIDA, 0) : aggiungi_molla_(g, 3, RIGIDA, 0) : aggiungi_molla_(g, 8, RIGIDA, 0)
        aggiungi_molla_(g, 5, k, 0)
        AggiungiCaricoAstaVerticaleGlobale(g, 1, q, q)
        AggiungiCaricoAstaVerticaleGlobale(g, 2, q, q)
        Risolvi(g)
        Dim d0 As Double = 5 * q * L ^ 4 / (384 * E * J), cc As Double = L ^ 3 / (48 * E * J)
        g.fem_reazioni(r, 2, 1)
        Assert.Equal(1, r(2) / (d0 / (cc + 1 / k)), 6)
    End Sub

    <Fact>
    Public Sub Fusto_CaricoOrizzontaleTriangolare()
        ' mensola verticale dall'incastro (0, -H) alla testa (0, 0) con spinta verso sinistra
        ' crescente verso il basso: M = p H² / 6 al piede
        Const H As Double = 300, p As Double = 2
        Dim f As fem2d = Nothing
        ResettaTutto(f)
        Dim rit As Integer
        Dim n1 As Integer = AggiungiNodo_(f, 0, -H, "", 0, 0, 0.001, 0)
        Dim n2 As Integer = AggiungiNodo_(f, 0, 0, "", 0, 0, 0.001, 0)
        For Each k As Integer In {n1, n2}
            AggiungiIncognita(f, rit, "|NomeNodo=" & k & "|Tipo=rotazione|")
            AggiungiIncognita(f, rit, "|NomeNodo=" & k & "|Tipo=verticale|")
            AggiungiIncognita(f, rit, "|NomeNodo=" & k & "|Tipo=orizzontale|")
        Next
        AggiungiAsta(f, n1, n2, J, A, E, rit, "", 0, 0)
        For c As Integer = 1 To 3
            f.fem_minc(1, c) = c : f.fem_minc(1, c + 3) = 3 + c
            aggiungi_molla_(f, c, RIGIDA, 0)
        Next
        AggiungiCaricoAstaOrizzontaleGlobale(f, 1, -p, 0)
        Risolvi(f)
        ' l'asta sale: il lato destro è x > 0, teso dalla spinta verso sinistra
        Assert.Equal(p * H ^ 2 / 6, f.fem_mom_(1, 0), 3)
        Dim r(3) As Double
        f.fem_reazioni(r, n1, 1)
        Assert.Equal(p * H / 2, r(3), 3)
    End Sub

End Class
