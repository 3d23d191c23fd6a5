using System;
using MideVan;
using Xunit;

public class SezTests
{
	class Cls : ISezVerMomNorClsTA, ISezVerMomNorClsSLU
	{
		public string Nome { get { return "C25/30"; } }
		public void DatiVerMomNorTA(ref double sigamm, ref double modulo) { sigamm = 9750.0; modulo = 30e6; }
		public void DatiVerMomNorSLU(ref double epsC2, ref double epsCu, ref double fcd, ref double coeff, ref double modulo)
		{ epsC2 = 0.002; epsCu = 0.0035; fcd = 14170.0; coeff = 0.85; modulo = 30e6; }
	}

	class Acc : ISezVerMomNorBarreTA, ISezVerMomNorBarreSLU
	{
		public string Nome { get { return "B450C"; } }
		public void DatiVerMomNorTA(ref double sigamm, ref double modulo, ref double coeffOmog) { sigamm = 255000.0; modulo = 200e6; coeffOmog = 15.0; }
		public void DatiVerMomNorSLU(ref double fyd, ref double ftd, ref double epsUd, ref double epsYd, ref double modulo)
		{ fyd = 391300.0; ftd = 391300.0; epsUd = 0.0675; epsYd = 391300.0 / 200e6; modulo = 200e6; }
	}

	// Sezione 30x50 con 10 cm² di armatura a 5 cm dal bordo inferiore, in flessione semplice con
	// le fibre superiori compresse: il calcestruzzo teso non reagisce, per cui l'asse neutro e le
	// tensioni sono quelli della sezione parzializzata omogeneizzata con n = 15.
	[Fact]
	public void TensioniAmmissibili_FlessioneSemplice_SezioneParzializzata()
	{
		var afer = new SdcInsAreeFerri();
		afer.Aggiungi(0.001, 0.0, -0.2);
		var ris = new SezInsRisVerMNTA();
		double m = -100.0;
		Assert.True(Sez.CalcolaDefoSezRettaTA(0.3, 0.5, afer, new Cls(), new Acc(), 0.0, m, ris));

		double b = 0.3, n = 15.0, a = 0.001, d = 0.45;
		double x = (-n * a + Math.Sqrt(n * a * n * a + 2.0 * b * n * a * d)) / b;
		double j = b * x * x * x / 3.0 + n * a * (d - x) * (d - x);
		double sc = -Math.Abs(m) * x / j;
		double ss = n * Math.Abs(m) * (d - x) / j;

		SezRisVerMNTA rc = ris["C25/30"];
		Assert.Equal(1.0, rc.TensioneMinima / sc, 4);
		Assert.Equal(0.0, rc.TensioneMassima);
		Assert.Equal(9750.0, rc.TensioneAmmissibile);
		SezRisVerMNTA rs = ris["B450C"];
		Assert.Equal(1.0, rs.TensioneMassima / ss, 4);
		Assert.Equal(rs.TensioneMassima, rs.TensioneMinima);
		// Fibra superiore compressa e asse neutro a profondità x dal bordo superiore
		Assert.Equal(0.0, ris.DefoSezione.Defo(0.0, 0.25 - x), 6);
		Assert.True(ris.DefoSezione.Defo(0.0, 0.25) < 0.0);
	}

	// Compressione centrata agli stati limite con deformazione uniforme -1‰: il calcestruzzo è a
	// metà parabola (0.75·0.85·fcd) e le barre sono elastiche (200 MPa).
	[Fact]
	public void StatiLimite_CompressioneCentrata_ParabolaRettangolo()
	{
		var afer = new SdcInsAreeFerri();
		afer.Aggiungi(0.001, 0.0, -0.2);
		afer.Aggiungi(0.001, 0.0, 0.2);
		double sc = 0.75 * 0.85 * 14170.0;
		double n = -(sc * 0.3 * 0.5 + 0.002 * 200000.0);
		var ris = new SezInsRisVerMNSLU();
		Assert.True(Sez.CalcolaDefoSezRettaSLU(0.3, 0.5, afer, new Cls(), new Acc(), n, 0.0, ris));

		SezRisVerMNSLU rc = ris["C25/30"];
		Assert.Equal(-0.001, rc.DefoMinima, 7);
		Assert.Equal(-0.001, rc.DefoMassima, 7);
		Assert.Equal(-sc, rc.TensioneMinima, 1);
		Assert.Equal(-0.0035, rc.DefoLimNegativa);
		Assert.True(rc.HaDefoLimNegativa);
		Assert.False(rc.HaDefoLimPositiva);
		SezRisVerMNSLU rs = ris["B450C"];
		Assert.Equal(-200000.0, rs.TensioneMinima, 0);
		Assert.Equal(0.0675, rs.DefoLimPositiva);
	}

	// Oltre lo snervamento l'acciaio segue il ramo incrudente fino a ftd e il calcestruzzo resta
	// a coeff·fcd dopo epsc2; a trazione il calcestruzzo non reagisce.
	[Fact]
	public void LeggiCostitutive_RamiDeiDiagrammi()
	{
		Assert.Equal(0.0, Sdc.CsdParaRettSigma(0.001, 0.002, 0.0035, 14170.0, 0.85, true));
		Assert.Equal(0.85 * 14170.0, Sdc.CsdParaRettSigma(-0.003, 0.002, 0.0035, 14170.0, 0.85, true), 6);
		Assert.Equal(0.0, Sdc.CsdParaRettSigma(-0.004, 0.002, 0.0035, 14170.0, 0.85, false));
		Assert.Equal(-200.0, Sdc.CsdBilatInclSigma(-0.001, 400.0, 0.01, 500.0, 0.002, true), 9);
		Assert.Equal(450.0, Sdc.CsdBilatInclSigma(0.006, 400.0, 0.01, 500.0, 0.002, true), 9);
		Assert.Equal(500.0, Sdc.CsdBilatInclSigma(0.02, 400.0, 0.01, 500.0, 0.002, true), 9);
	}
}
