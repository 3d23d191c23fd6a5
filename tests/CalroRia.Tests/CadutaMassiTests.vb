Imports MideVan
Imports Xunit

' Caduta massi: l'analisi si avvia dalla finestra, come con il tasto "Avvia l'analisi del moto"; il
' calcolo delle traiettorie (GeoCadutaMassi2D) è poi provato da solo sulle regole che lo reggono.
Public Class CadutaMassiTests

    <Fact>
    Public Sub Analisi_TraiettorieEnergiaSullaBarrieraEAnimazione()
        AvviaConChiave()
        ' Profilo, terreni, 10 massi e la barriera anelastica di default in x = 12 m.
        Using f As New CadutaMassi
            f.Show()
            f.TabControl1.SelectedTab = f.TabPage3
            Application.DoEvents()
            f.Button5.PerformClick()
            Assert.NotNull(cm_cin_rm)
            Assert.Equal(10, cm_cin_rm.DatiTraiettorie.NumeroTraiettorie)
            Dim emax As Double = 0
            For i As Integer = 0 To 9
                Dim tr As GeoCadutaMassi2D.DatiTraiettoria = cm_cin_rm.DatiTraiettorie.Traiettoria(i)
                Dim ult As GeoCadutaMassi2D.DatiEvento = tr.Evento(tr.NumeroEventi - 1)
                ' Ogni masso arriva alla barriera e vi si ferma.
                Assert.Equal(GeoCadutaMassi2D.TipoEvento.CollisioneSuBarriera, ult.Tipo)
                Assert.Equal(1200.0, ult.Punto.x, 3)
                Assert.Equal(GeoCadutaMassi2D.TipoMoto.Nessuno, ult.Moto1)
                emax = Math.Max(emax, ult.Energia0)
            Next i
            Assert.True(emax > 0)
            Assert.Equal(emax, cm_cin_rm.DatiBarriere.MaxEcin(0))
            Dim t As String = Testo(CreaRelazioneCadutaMassi())
            Assert.Contains("Energia massima su barriera", t)
            Assert.Contains(Math.Round(emax / 1000.0, 3).ToString, t)

            ' Animazione con il tempo 10 volte più veloce: il timer porta i massi alla fine.
            Scrivi(f.c_rall, f.Button5, "10")
            f.Button13.PerformClick()
            Assert.True(cm_tr_avvio)
            Dim tm As Date = Now.AddSeconds(20)
            While cm_tr_avvio AndAlso Now < tm
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
            Assert.False(cm_tr_avvio)
            Assert.Equal(cm_cin_rm.TempoMassimo, cm_tr_t)
        End Using
    End Sub

    <Fact>
    Public Sub Griglia_IlPassoScrittoSiVedeSubito()
        AvviaConChiave()
        Dim nf As String = IO.Path.GetTempFileName()
        Using f As New CadutaMassi
            f.Show()
            f.TabControl1.SelectedTab = f.TabPage2
            Application.DoEvents()
            f.cb_griglia.Checked = True
            Scrivi(f.c_gri_dx, f.c_gri_dy, "300")
            f.cad_cm.CadEsportaDxf(nf, New Cad.OpzEsportaDxf)
            Dim scritto As String = IO.File.ReadAllText(nf)
            ' La griglia ridisegnata da capo con il passo della casella è la stessa.
            f.cb_griglia.Checked = False
            f.cb_griglia.Checked = True
            f.cad_cm.CadEsportaDxf(nf, New Cad.OpzEsportaDxf)
            Assert.Equal(IO.File.ReadAllText(nf), scritto)
        End Using
        IO.File.Delete(nf)
    End Sub

    <Fact>
    Public Sub Profilo_IlPuntoInseritoNonCambiaITerreni()
        AvviaConChiave()
        ' Profilo di default: terreni 0, 3, 7, 7; il punto nuovo sta a metà del primo tratto.
        Using f As New CadutaMassi
            f.Show()
            f.CtrGri_vers.GriAttivaRiga(0)
            f.Button1.PerformClick()
            Assert.Equal(5, cm_vrs_VertNum)
            Assert.Equal(150.0, cm_vrs_VertX(1))
            Assert.Equal({0, 0, 3, 7, 7}, cm_vrs_PunTer.Take(5).ToArray())
        End Using
    End Sub

    ' Le caselle del masso tengono i valori del programma (cm, daN/cm³) e li mostrano nell'unità
    ' della loro etichetta, come la relazione: il punto di distacco si legge e si scrive in m.
    <Fact>
    Public Sub Masso_CaselleNellUnitaDellEtichetta()
        AvviaConChiave()
        Using f As New CadutaMassi
            f.Show()
            Application.DoEvents()
            Dim t As TextBox = f.c_M_x.Controls.OfType(Of TextBox)().Single()
            Assert.Equal("m", f.c_M_x.Controls.OfType(Of Label)().Single().Text)
            Assert.Equal((0.5).ToString, t.Text)
            Scrivi(f.c_M_x, f.c_M_y.Controls.OfType(Of TextBox)().Single(), "0.8")
            Assert.Equal(80.0, cm_mas_X0, 9)
            Assert.Contains("coord. X1 = " & (0.8).ToString & " m", Testo(CreaRelazioneCadutaMassi()))
            ' 0,0025 daN/cm³ sono 25 kN/m³, come scrive la relazione.
            Assert.Equal("kN/m³", f.c_M_P.Controls.OfType(Of Label)().Single().Text)
            Assert.Equal((25.0).ToString("F2"), f.c_M_P.Controls.OfType(Of TextBox)().Single().Text)
            Assert.Contains("peso di volume = 25 kN/m3", Testo(CreaRelazioneCadutaMassi()))
        End Using
    End Sub

    ' Pendio: tratto a 45° alto 10 m, poi piano lungo 20 m con una barriera alta 3 m a 2 m dal
    ' piede; un masso di 20 cm lasciato 1.1 m sopra il pendio, senza scarti.
    Private Shared Function Pendio(ByVal tipo As GeoCadutaMassi2D.TipoBarriera) As GeoCadutaMassi2D
        Dim cm As New GeoCadutaMassi2D
        cm.AggiungiTerreno()
        cm.TipoTerreno(0).Rn = 0.3
        cm.TipoTerreno(0).Rt = 0.8
        cm.TipoTerreno(0).Delta = 30
        cm.Profilo.AggiungiVertice(New G2dPunto(0, 1000), 0)
        cm.Profilo.AggiungiVertice(New G2dPunto(1000, 0), 0)
        cm.Profilo.AggiungiVertice(New G2dPunto(3000, 0), 0)
        cm.AggiungiBarriera()
        cm.Barriera(0).Punto0 = New G2dPunto(1200, 0)
        cm.Barriera(0).Punto1 = New G2dPunto(1200, 300)
        cm.Barriera(0).Tipo = tipo
        cm.AggiungiTerreno()
        cm.TipoTerreno(1).Rn = 0.5
        cm.TipoTerreno(1).Rt = 0.5
        cm.Barriera(0).TipoTerreno = 1
        cm.AggiungiPuntoDisgaggio()
        cm.PuntoDisgaggio(0).Punto0 = New G2dPunto(10, 1100)
        cm.PuntoDisgaggio(0).Masso.Diametro = 20
        cm.PuntoDisgaggio(0).Masso.Densita = 0.0026
        cm.PuntoDisgaggio(0).NumeroMassi = 1
        cm.OpzioniDiCalcolo.ScivolaVmin = 10
        cm.OpzioniDiCalcolo.VelocitaArresto = 1
        Return cm
    End Function

    <Fact>
    Public Sub Traiettoria_ComportamentoDelleBarriere()
        ' Anelastica: il masso si ferma contro la barriera.
        Dim r As GeoCadutaMassi2D.DatiAnalisi = Pendio(GeoCadutaMassi2D.TipoBarriera.Solida).CalcolaCadutaMassi()
        Dim tr As GeoCadutaMassi2D.DatiTraiettoria = r.DatiTraiettorie.Traiettoria(0)
        Dim ult As GeoCadutaMassi2D.DatiEvento = tr.Evento(tr.NumeroEventi - 1)
        Assert.Equal(GeoCadutaMassi2D.TipoEvento.CollisioneSuBarriera, ult.Tipo)
        Assert.Equal(1200.0, ult.Punto.x, 3)
        Assert.True(r.DatiBarriere.MaxEcin(0) > 0)
        ' L'energia all'urto non supera quella della caduta dall'altezza di partenza (11 m).
        Assert.True(r.DatiBarriere.MaxEcin(0) < tr.Masso.Massa * 9.81 * 11.0)

        ' Con lo sfondamento consentito il masso passa oltre e la barriera ne registra l'energia.
        r = Pendio(GeoCadutaMassi2D.TipoBarriera.SfondamentoConsentito).CalcolaCadutaMassi()
        tr = r.DatiTraiettorie.Traiettoria(0)
        Assert.True(tr.Evento(tr.NumeroEventi - 1).Punto.x > 1200.0)
        Assert.True(r.DatiBarriere.MaxEcin(0) > 0)

        ' Barriera con i coefficienti del suo terreno: il masso rimbalza all'indietro.
        r = Pendio(GeoCadutaMassi2D.TipoBarriera.Plastica).CalcolaCadutaMassi()
        tr = r.DatiTraiettorie.Traiettoria(0)
        Dim ib As Integer = -1
        For i As Integer = 0 To tr.NumeroEventi - 1
            If tr.Evento(i).Tipo = GeoCadutaMassi2D.TipoEvento.CollisioneSuBarriera Then ib = i : Exit For
        Next i
        Assert.True(ib > 0)
        Assert.True(tr.Evento(ib).Velocita1.u < 0)
        Assert.Equal(0.5, tr.Evento(ib).Velocita1.Modulo / tr.Evento(ib).Velocita0.Modulo, 1)
        Assert.True(tr.Evento(tr.NumeroEventi - 1).Punto.x < 1200.0)
    End Sub

    <Fact>
    Public Sub Traiettoria_VoloFinoAlPrimoUrto_PoiAttritoFinoAllArresto()
        Dim cm As GeoCadutaMassi2D = Pendio(GeoCadutaMassi2D.TipoBarriera.Solida)
        cm.SvuotaBarriere()
        Dim r As GeoCadutaMassi2D.DatiAnalisi = cm.CalcolaCadutaMassi()
        Dim tr As GeoCadutaMassi2D.DatiTraiettoria = r.DatiTraiettorie.Traiettoria(0)
        ' Caduta libera di 1.1 m sul pendio a 45° (y = 1000 - x): z = 990 al primo urto.
        Dim e1 As GeoCadutaMassi2D.DatiEvento = tr.Evento(1)
        Assert.Equal(GeoCadutaMassi2D.TipoEvento.CollisioneSuSegmento, e1.Tipo)
        Assert.Equal(990.0, e1.Punto.y, 3)
        Assert.Equal(Math.Sqrt(2 * 110 / 981.0), e1.Tempo, 6)
        Assert.Equal(tr.Masso.Massa * 9.81 * 1.1, e1.Energia0, 2)
        ' Dopo l'urto: velocità normale ridotta di Rn e tangenziale di Rt.
        Dim n As New G2dVettore(1 / Math.Sqrt(2), 1 / Math.Sqrt(2))
        Assert.Equal(-0.3 * (e1.Velocita0 * n), e1.Velocita1 * n, 6)
        ' Il masso si ferma per attrito sul tratto piano prima della fine del profilo.
        Dim ult As GeoCadutaMassi2D.DatiEvento = tr.Evento(tr.NumeroEventi - 1)
        Assert.Equal(GeoCadutaMassi2D.TipoArresto.ModuloVelocitàInsufficiente, tr.Arresto)
        Assert.Equal(0.0, ult.Punto.y, 6)
        Assert.True(ult.Punto.x > 1000.0 AndAlso ult.Punto.x < 3000.0)
        ' Le sezioni contano una traiettoria dove il masso passa e nessuna oltre l'arresto.
        Dim s0 As GeoCadutaMassi2D.DatiSezione = r.DatiSezioni.Sezione(10)
        Assert.Equal(300.0, s0.X, 6)
        Assert.Equal(1, s0.NumTr)
        Assert.Equal(0, r.DatiSezioni.Sezione(r.DatiSezioni.NumeroSezioni - 1).NumTr)
    End Sub

End Class
