using System;
using MideVan;
using Xunit;

public class FsTests
{
	const double E = 30e6, A = 0.12, J = 0.0016, L = 6.0, Q = 20.0;

	static Fs2EleTraveWinkler Trave(double kx, double ky)
	{
		var t = new Fs2EleTraveWinkler(E, A, J, kx, ky, "T1", new Fs2Nodo(new G2dPunto(0.0, 0.0)), new Fs2Nodo(new G2dPunto(L, 0.0)));
		t.AggiungiCaricoTrapezioY(Q, Q);
		return t;
	}

	// Trave appoggiata con carico uniforme: con le rotazioni d'appoggio ±qL³/24EJ ai nodi, il
	// momento in mezzeria è qL²/8, il taglio all'appoggio qL/2 e la freccia 5qL⁴/384EJ (il
	// carico è positivo secondo y, per cui il momento di mezzeria è negativo).
	[Fact]
	public void TraveAppoggiata_SollecitazioniEFreccia()
	{
		Fs2EleTraveWinkler t = Trave(0.0, 0.0);
		double rot = Q * L * L * L / (24.0 * E * J);
		Fs2Elemento e = t;
		e[0].RotazioneZ = rot;
		e[1].RotazioneZ = -rot;

		SdcTernaSol s = t.Sollecitazioni(0.5 * L);
		Assert.Equal(-Q * L * L / 8.0, s.Mom, 9);
		Assert.Equal(0.0, s.Tag, 9);
		Assert.Equal(-Q * L / 2.0, t.Sollecitazioni(0.0).Tag, 9);
		Assert.Equal(5.0 * Q * L * L * L * L / (384.0 * E * J), t.Spostamento(0.5 * L).v, 12);

		// Le forze nodali equivalenti al carico, con la rigidezza della trave, danno le
		// rotazioni d'appoggio quando gli spostamenti dei nodi sono impediti
		var k = new MatMatrice(6, 6);
		var f = new MatVettore(6);
		t.CalcolaRigidezza(k);
		t.CalcolaForzeNodali(f);
		Assert.Equal(f[2], k[2, 2] * rot - k[2, 5] * rot, 6);
		Assert.Equal(Q * L / 2.0, f[1], 9);
	}

	// Trave libera su suolo elastico sotto carico uniforme: cede rigidamente di q/k, senza
	// momento, e la rigidezza applicata a quello spostamento equilibra le forze nodali.
	[Fact]
	public void TraveSuSuoloElastico_CedimentoUniforme()
	{
		const double K = 5e4;
		Fs2EleTraveWinkler t = Trave(0.0, K);
		Fs2Elemento e = t;
		e[0].SpostamentoY = Q / K;
		e[1].SpostamentoY = Q / K;

		foreach (double x in new[] { 0.0, 1.3, 0.5 * L, L })
		{
			Assert.Equal(Q / K, t.Spostamento(x).v, 12);
			Assert.Equal(0.0, t.Sollecitazioni(x).Mom, 6);
		}

		var k = new MatMatrice(6, 6);
		var f = new MatVettore(6);
		t.CalcolaRigidezza(k);
		t.CalcolaForzeNodali(f);
		for (int i = 0; i < 6; i++)
			Assert.Equal(f[i], (k[i, 1] + k[i, 4]) * Q / K, 5);
	}

	// Forza P all'estremo di una trave lunga su suolo rigido rispetto a lei (βL ≈ 13.5) con
	// l'altro estremo incastrato: l'estremo caricato si comporta come quello della trave
	// semi-infinita, v = 2Pβ/k e rotazione -2Pβ²/k.
	[Fact]
	public void TraveSuSuoloElastico_ForzaAllEstremo()
	{
		const double K = 5e6, P = 100.0;
		Fs2EleTraveWinkler t = Trave(0.0, K);
		var k = new MatMatrice(6, 6);
		t.CalcolaRigidezza(k);
		double det = k[1, 1] * k[2, 2] - k[1, 2] * k[2, 1];
		double v = P * k[2, 2] / det;
		double r = -P * k[2, 1] / det;

		double beta = Math.Pow(K / (4.0 * E * J), 0.25);
		Assert.Equal(1.0, v / (2.0 * P * beta / K), 6);
		Assert.Equal(1.0, r / (-2.0 * P * beta * beta / K), 6);
	}

	// Il momento torcente della trave spaziale, anche su suolo elastico, è G·Jx per la rotazione
	// relativa sulla lunghezza, come la rigidezza torsionale dell'elemento.
	[Fact]
	public void TraveSpaziale_MomentoTorcente()
	{
		const double G = 12.5e6, JX = 0.002;
		var t = new Fs3EleTrave(E, G, A, J, J, JX, "T", new Fs3Nodo(new G3dPunto(0, 0, 0)), new Fs3Nodo(new G3dPunto(L, 0, 0)));
		((Fs3Elemento)t)[1].RotazioneX = 0.003;
		Assert.Equal(G * JX * 0.003 / L, t.Sollecitazioni(0.5 * L).MomX, 6);
		var k = new MatMatrice(12, 12);
		t.CalcolaRigidezza(k);
		Assert.Equal(G * JX / L, k[3, 3], 6);

		var w = new Fs3EleTraveWinkler(E, G, A, J, J, JX, 0, 0, 0, "W", new Fs3Nodo(new G3dPunto(0, 0, 0)), new Fs3Nodo(new G3dPunto(L, 0, 0)));
		((Fs3Elemento)w)[1].RotazioneX = 0.003;
		Assert.Equal(G * JX * 0.003 / L, w.Sollecitazioni(0.5 * L).MomX, 6);
	}

	// Un'asta non lineare salvata in XML e riletta con il costruttore senza parametri, come fa
	// XmlTCollectionLeggi, ritrova la sua curva deformazione - sforzo normale.
	[Fact]
	public void AstaNonLineare_RiletturaXml()
	{
		var f = new MatFunLineaSpezzata();
		f.PuntoAggiungi(-0.01, -200);
		f.PuntoAggiungi(0.01, 200);
		var sb = new System.Text.StringBuilder();
		using (var w = System.Xml.XmlWriter.Create(sb))
			XmlConv.XmlTCollectionSalva(w, "", new[] { new Fs2EleAstaNonLin(f, E, A, "A1") });
		using (var r = System.Xml.XmlReader.Create(new System.IO.StringReader(sb.ToString())))
		{
			r.MoveToContent();
			Fs2EleAstaNonLin[] lette = XmlConv.XmlTCollectionLeggi<Fs2EleAstaNonLin>(r, "");
			Assert.Equal(100.0, lette[0].LeggeEpsNor.Valore(0.005, 0, true), 9);
		}
	}

	// Una molla non lineare riletta ritrova la sua curva forza - spostamento, anche in un elemento
	// fatto con il costruttore senza parametri, e non conserva una curva che il file non ha.
	[Fact]
	public void MollaNonLineare_RiletturaXml()
	{
		var f = new MatFunLineaSpezzata();
		f.PuntoAggiungi(-0.01, -200);
		f.PuntoAggiungi(0.01, 200);
		var sb = new System.Text.StringBuilder();
		using (var w = System.Xml.XmlWriter.Create(sb))
			new Fs3EleMollaNonLin(f, 0, null, 0, null, 0, null, 0, null, 0, null, 0).ConvertiInXml(w, "");
		foreach (var m in new[] { new Fs3EleMollaNonLin(), new Fs3EleMollaNonLin { LeggeKtY = f } })
			using (var r = System.Xml.XmlReader.Create(new System.IO.StringReader(sb.ToString())))
			{
				r.MoveToContent();
				m.ConvertiDaXml(r, "");
				Assert.Equal(100.0, m.LeggeKtX.Valore(0.005, 0, true), 9);
				Assert.Null(m.LeggeKtY);
			}
	}
}
