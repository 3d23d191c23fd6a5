using System;
using MideVan;
using Xunit;

public class GeometriaTests
{
	static G2dPoligono Poligono(params double[] xy)
	{
		var pol = new G2dPoligono();
		for (int i = 0; i < xy.Length; i += 2)
			pol.Aggiungi(xy[i], xy[i + 1]);
		return pol;
	}

	// L'area è positiva in entrambi i versi di percorrenza; un poligono concavo (a L) conta solo
	// la sua superficie e non contiene i punti della rientranza.
	[Fact]
	public void Poligono_AreaEContenimento()
	{
		var antiorario = Poligono(0, 0, 4, 0, 4, 3, 0, 3);
		var orario = Poligono(0, 0, 0, 3, 4, 3, 4, 0);
		Assert.True(antiorario.Antiorario);
		Assert.False(orario.Antiorario);
		Assert.Equal(12.0, antiorario.Area(), 9);
		Assert.Equal(12.0, orario.Area(), 9);

		var elle = Poligono(0, 0, 6, 0, 6, 2, 2, 2, 2, 5, 0, 5);
		Assert.Equal(6 * 2 + 2 * 3, elle.Area(), 9);
		Assert.True(elle.Contiene(new G2dPunto(1, 4)));
		Assert.False(elle.Contiene(new G2dPunto(4, 4)));
		G2dPunto c = elle.Baricentro();
		Assert.Equal((12 * 3.0 + 6 * 1.0) / 18.0, c.x, 9);
		Assert.Equal((12 * 1.0 + 6 * 3.5) / 18.0, c.y, 9);
	}

	// Un quadrato tagliato da una retta verticale dà due poligoni che si dividono l'area.
	[Fact]
	public void Taglio_QuadratoInDuePoligoni()
	{
		var tp = new G2dTagliaPoligono();
		tp.Taglia(Poligono(0, 0, 10, 0, 10, 10, 0, 10), new G2dPunto(4, -5), G2dVettore.VersoreJy);
		Assert.Equal(2, tp.NumeroPoligoni);
		double[] aree = { tp[0].Area(), tp[1].Area() };
		Array.Sort(aree);
		Assert.Equal(40.0, aree[0], 6);
		Assert.Equal(60.0, aree[1], 6);
	}

	// Un poligono a U tagliato sopra il fondo si divide in tre parti: il fondo e i due bracci.
	[Fact]
	public void Taglio_PoligonoConcavoInTrePoligoni()
	{
		var u = Poligono(0, 0, 9, 0, 9, 6, 6, 6, 6, 2, 3, 2, 3, 6, 0, 6);
		var tp = new G2dTagliaPoligono();
		tp.Taglia(u, new G2dPunto(0, 4), G2dVettore.VersoreIx);
		Assert.Equal(3, tp.NumeroPoligoni);
		double[] aree = new double[3];
		for (int i = 0; i < 3; i++)
			aree[i] = tp[i].Area();
		Array.Sort(aree);
		Assert.Equal(6.0, aree[0], 6);
		Assert.Equal(6.0, aree[1], 6);
		Assert.Equal(30.0, aree[2], 6);
	}

	// Codici di IntersecaSegmentoRetta come li leggono il taglio dei poligoni e i profili di
	// 031: 1 intersezione interna, 2 nell'estremo iniziale, 0 segmento parallelo o non raggiunto.
	[Fact]
	public void IntersecaSegmentoRetta_Codici()
	{
		G2dPunto pi = G2dPunto.Zero;
		Assert.Equal(1, G2d.IntersecaSegmentoRetta(new G2dPunto(0, 0), new G2dPunto(4, 4), new G2dPunto(0, 3), G2dVettore.VersoreIx, ref pi));
		Assert.Equal(3.0, pi.x, 9);
		Assert.Equal(3.0, pi.y, 9);
		Assert.Equal(2, G2d.IntersecaSegmentoRetta(new G2dPunto(1, 3), new G2dPunto(4, 4), new G2dPunto(0, 3), G2dVettore.VersoreIx, ref pi));
		Assert.Equal(0, G2d.IntersecaSegmentoRetta(new G2dPunto(0, 0), new G2dPunto(4, 0), new G2dPunto(0, 3), G2dVettore.VersoreIx, ref pi));
		Assert.Equal(0, G2d.IntersecaSegmentoRetta(new G2dPunto(0, 0), new G2dPunto(1, 1), new G2dPunto(0, 3), G2dVettore.VersoreIx, ref pi));
	}

	// IntersecaRette: punto d'incontro, rette parallele e rette coincidenti (codice 2, che Fis
	// tratta come distanza nulla).
	[Fact]
	public void IntersecaRette_IncidentiParalleleCoincidenti()
	{
		G2dPunto pi = G2dPunto.Zero;
		Assert.Equal(1, G2d.IntersecaRette(new G2dPunto(0, 1), new G2dVettore(1, 1), new G2dPunto(4, 0), G2dVettore.VersoreJy, ref pi));
		Assert.Equal(4.0, pi.x, 9);
		Assert.Equal(5.0, pi.y, 9);
		Assert.Equal(0, G2d.IntersecaRette(new G2dPunto(0, 0), G2dVettore.VersoreIx, new G2dPunto(0, 1), new G2dVettore(-2, 0), ref pi));
		Assert.Equal(2, G2d.IntersecaRette(new G2dPunto(0, 0), G2dVettore.VersoreIx, new G2dPunto(5, 0), new G2dVettore(-2, 0), ref pi));
	}

	// Distanze come le usano i chiamanti: dal segmento si misura fino all'estremo più vicino,
	// dalla retta in perpendicolare anche oltre gli estremi del vettore.
	[Fact]
	public void Distanze_PuntoSegmentoEPuntoRetta()
	{
		var a = new G2dPunto(0, 0);
		var b = new G2dPunto(4, 0);
		Assert.Equal(9.0, G2d.DistanzaPuntoSegmento2(new G2dPunto(2, 3), a, b), 9);
		Assert.Equal(25.0, G2d.DistanzaPuntoSegmento2(new G2dPunto(7, 4), a, b), 9);
		Assert.Equal(4.0, G2d.DistanzaPuntoRetta(new G2dPunto(7, 4), a, new G2dVettore(b, a)), 9);
		Assert.Equal(5.0, G2d.DistanzaPuntoPunto(new G2dPunto(1, 1), new G2dPunto(4, 5)), 9);
	}

	// Il punto a metà lunghezza di una polilinea con lati 3 e 1 cade dentro il primo lato; una
	// funzione lineare a tratti letta dall'ultimo punto verso destra interpola l'ultimo
	// intervallo; un poligono nullo è uguale a null.
	[Fact]
	public void Polilinea_PuntoEFunzioneLineaSpezzata_Interpolati()
	{
		var pl = new G3dPolilinea();
		pl.Aggiungi(0, 0, 0);
		pl.Aggiungi(3, 0, 0);
		pl.Aggiungi(3, 1, 0);
		Assert.Equal(2.0, pl.Punto(0.5).x, 9);

		var f = new MatFunLineaSpezzata();
		f.PuntoAggiungi(0, 10);
		f.PuntoAggiungi(4, 30);
		f.PuntoAggiungi(6, 40);
		Assert.Equal(35.0, f.Valore(5.0, 2, true), 9);
		// oltre gli estremi la funzione bilatera prosegue le rette date
		var b = MatFunLineaSpezzata.BilateraDaPunti(0, 0, 1, 1, 2, 3, -1, -1, -2, -3, MatFunLineaSpezzata.OpzioniEstremo.Parallelo, MatFunLineaSpezzata.OpzioniEstremo.Parallelo);
		Assert.Equal(5.0, b.Valore(3.0, 0, true), 9);
		Assert.Equal(-5.0, b.Valore(-3.0, 0, true), 9);

		G2dPoligono nessuno = null;
		Assert.True(nessuno == null);
	}

	// Un corpo che scorre verso p1s incontra una retta alle sue spalle in un tempo passato e una
	// retta davanti in un tempo futuro.
	[Fact]
	public void Scorrimento_RettaAlleSpalleEDavanti()
	{
		double t0 = 0, t1 = 0;
		Assert.Equal(1, Fis.MotoScorrimentoIntersecaRetta(new G2dPunto(5, 0), new G2dVettore(1, 0), new G2dVettore(0, 0), new G2dPunto(0, 0), new G2dPunto(10, 0), new G2dPunto(2, 5), new G2dVettore(0, 1), 0, ref t0, ref t1));
		Assert.Equal(-3.0, t0, 9);
		Fis.MotoScorrimentoIntersecaRetta(new G2dPunto(5, 0), new G2dVettore(1, 0), new G2dVettore(0, 0), new G2dPunto(0, 0), new G2dPunto(10, 0), new G2dPunto(8, 5), new G2dVettore(0, 1), 0, ref t0, ref t1);
		Assert.Equal(3.0, t0, 9);
	}

	// Un punto scritto come testo su un sistema con la virgola decimale si rilegge uguale.
	[Fact]
	public void Punti_TestoERiletturaConVirgolaDecimale()
	{
		var cultura = System.Threading.Thread.CurrentThread.CurrentCulture;
		System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("it-IT");
		try
		{
			var p = new G3dPunto(1.5, -2.25, 3);
			Assert.Equal(p, G3dPunto.Parse(p.ToString()));
			var q = new G2dPunto(1.5, -2.25);
			Assert.Equal(q, G2dPunto.Parse(q.ToString()));
		}
		finally
		{
			System.Threading.Thread.CurrentThread.CurrentCulture = cultura;
		}
	}
}
