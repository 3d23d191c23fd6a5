Imports MideVan

''' <summary>
''' Grafici delle prove penetrometriche: il valore misurato (N dell'SPT, qc della CPT) lungo la
''' quota, con gli assi e i valori.
''' </summary>
Public Module DisegnaGrafici

    ''' <summary>Grafico delle n misure della prova SPT ind: N in ascissa, quota in ordinata.</summary>
    Public Sub DisegnaSPT(ByVal d As ICadDisegno, ByVal n As Integer, ByVal ind As Integer)
        Dim z(n - 1), v(n - 1) As Double
        For i As Integer = 0 To n - 1
            z(i) = PL3_spt_quota(ind, i)
            v(i) = PL3_spt_Nspt(ind, i)
        Next
        DisegnaGrafico(d, z, v, "N (SPT) " & PL3_spt_nome(ind))
    End Sub

    ''' <summary>Grafico delle n misure della prova CPT ind: qc in ascissa, quota in ordinata.</summary>
    Public Sub DisegnaCPT(ByVal d As ICadDisegno, ByVal n As Integer, ByVal ind As Integer)
        Dim z(n - 1), v(n - 1) As Double
        For i As Integer = 0 To n - 1
            z(i) = PL3_cpt_quota(ind, i)
            v(i) = PL3_cpt_qc(ind, i)
        Next
        DisegnaGrafico(d, z, v, "qc (CPT) " & PL3_cpt_nome(ind))
    End Sub

    ' Spezzata dei valori v alle quote z, in un riquadro alto quanto l'escursione delle quote e
    ' largo la metà, con la scala dei valori sul lato superiore.
    Private Sub DisegnaGrafico(ByVal d As ICadDisegno, ByVal z() As Double, ByVal v() As Double, ByVal titolo As String)
        If z.Length = 0 Then Return
        Dim zmax As Double = z.Max(), zmin As Double = z.Min(), vmax As Double = Math.Max(v.Max(), 1)
        Dim h As Double = Math.Max(zmax - zmin, 100)
        Dim b As Double = 0.5 * h
        Dim k As Double = b / vmax
        Dim pol As New G2dPoligono(4)
        pol.Vertice(0) = New G2dPunto(0, zmax - h) : pol.Vertice(1) = New G2dPunto(b, zmax - h)
        pol.Vertice(2) = New G2dPunto(b, zmax) : pol.Vertice(3) = New G2dPunto(0, zmax)
        d.AggiungiPoligono(pol, "", Color.Gray)
        For i As Integer = 0 To z.Length - 1
            Dim p As New G2dPunto(v(i) * k, z(i))
            If i > 0 Then d.AggiungiSegmento(New G2dPunto(v(i - 1) * k, z(i - 1)), p, "", Color.Blue)
            d.AggiungiCerchio(p, 0.01 * h, "", Color.Blue)
        Next
        Dim al As New G2d.Allineamento(G2d.AllinOriz.Centro, G2d.AllinVert.Sotto)
        d.AggiungiTesto(New G2dPunto(0, zmax), "0", 0, al, "", Color.Black)
        d.AggiungiTesto(New G2dPunto(b, zmax), String.Format("{0:0.#}", vmax), 0, al, "", Color.Black)
        d.AggiungiTesto(New G2dPunto(0.5 * b, zmax + 0.05 * h), titolo, 0, al, "", Color.Black)
        Dim ad As New G2d.Allineamento(G2d.AllinOriz.Destra, G2d.AllinVert.Centro)
        d.AggiungiTesto(New G2dPunto(0, zmax), String.Format("{0:0.##}", zmax), 0, ad, "", Color.Black)
        d.AggiungiTesto(New G2dPunto(0, zmax - h), String.Format("{0:0.##}", zmax - h), 0, ad, "", Color.Black)
    End Sub

End Module
