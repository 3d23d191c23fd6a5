using System;
using MideVan;
using Xunit;

public class StatTests
{
	static readonly double[] CAMPIONE = { 28.0, 31.5, 25.0, 30.0, 28.0, 33.0, 26.5, 29.0, 31.0, 27.0 };

	[Fact]
	public void Indici_DelCampione()
	{
		var si = new StatIndici();
		si.Calcola(i => CAMPIONE[i], 0, CAMPIONE.Length - 1);

		Assert.Equal(10, si.Numerosita);
		Assert.Equal(25.0, si.IndiciPosizione.Minimo);
		Assert.Equal(33.0, si.IndiciPosizione.Massimo);
		Assert.Equal(28.9, si.IndiciPosizione.MediaAritmetica, 12);
		// Numero pari di valori: media dei due centrali (28.0 e 29.0)
		Assert.Equal(28.5, si.IndiciPosizione.Mediana, 12);
		Assert.Equal(28.0, si.IndiciPosizione.Moda);
		Assert.Equal(Math.Sqrt(55.4 / 9.0), si.IndiciVariabilita.ScartoQuadraticoMedioN1, 12);
		Assert.Equal(100.0 * Math.Sqrt(5.54) / 28.9, si.IndiciVariabilita.CoefficienteDiVariazione, 10);
		// Primo quartile interpolato tra il terzo (27.0) e il quarto (28.0) valore ordinato
		Assert.Equal(27.25, si.CalcolaPercentile(0.25), 12);
		Assert.Equal(25.0, si.CalcolaPercentile(0.0));
		Assert.Equal(33.0, si.CalcolaPercentile(1.0));

		// Un campione di qualche centinaio di valori non fa traboccare la media geometrica
		var lungo = new StatIndici();
		lungo.Calcola(i => 30.0, 0, 399);
		Assert.Equal(30.0, lungo.IndiciPosizione.MediaGeometrica, 9);
	}

	// Valori caratteristici al 5%: del valor medio con la t di Student a n-1 gradi di libertà e
	// della popolazione con la distribuzione normale (o lognormale) del campione.
	[Fact]
	public void ValoriCaratteristici_StudentNormaleLognormale()
	{
		var si = new StatIndici();
		si.Calcola(i => CAMPIONE[i], 0, CAMPIONE.Length - 1);
		double med = si.IndiciPosizione.MediaAritmetica;
		double sqm = si.IndiciVariabilita.ScartoQuadraticoMedioN1;
		int n = si.Numerosita;

		var dmed = new StatDistribuzioneStudentT(med, sqm / Math.Sqrt(n), n - 1);
		Assert.Equal(med - 1.8331129326536 * sqm / Math.Sqrt(n), dmed.DistribuzioneCumulativaInversa(0.05), 9);
		Assert.Equal(0.05, dmed.DistribuzioneCumulativa(dmed.DistribuzioneCumulativaInversa(0.05)), 10);
		Assert.Equal(med + 1.8331129326536 * sqm / Math.Sqrt(n), dmed.DistribuzioneCumulativaInversa(0.95), 9);

		IStatDistribuzione dpop = new StatDistribuzioneNormale(med, sqm);
		Assert.Equal(med - 1.6448536269514722 * sqm, dpop.DistribuzioneCumulativaInversa(0.05), 9);
		Assert.Equal(0.975002104851780, dpop.DistribuzioneCumulativa(med + 1.96 * sqm), 12);
		Assert.Equal(1.0 / (sqm * Math.Sqrt(2.0 * Math.PI)), dpop.Densita(med), 12);

		var dlog = new StatDistribuzioneLogNormale(Math.Log(28.0), 0.1);
		Assert.Equal(28.0, dlog.DistribuzioneCumulativaInversa(0.5), 9);
		Assert.Equal(28.0 * Math.Exp(-1.6448536269514722 * 0.1), dlog.DistribuzioneCumulativaInversa(0.05), 9);

		Assert.Throws<Exception>(() => dpop.DistribuzioneCumulativaInversa(1.0));
	}

	// Raggruppamento in classi: un valore sul limite va nella classe superiore, il massimo
	// nell'ultima classe; le frequenze relative sono riferite all'intero campione.
	[Fact]
	public void Raggruppa_ClassiEFrequenze()
	{
		var si = new StatIndici();
		si.Calcola(i => CAMPIONE[i], 0, CAMPIONE.Length - 1);

		StatClasse[] cl = si.Raggruppa(25.0, 33.0, 4);
		Assert.Equal(new[] { 2, 3, 2, 3 }, Array.ConvertAll(cl, c => c.Frequenza));
		Assert.Equal(26.0, cl[0].ValoreCentrale);
		Assert.Equal(0.3, cl[3].FrequenzaRelativa, 12);

		// Classi di ampiezza 1 a partire da 25: quella da 32 a 33 è vuota ed è esclusa
		StatClasse[] cv = si.Raggruppa(1.0, true);
		Assert.Equal(new[] { 25.0, 26.0, 27.0, 28.0, 29.0, 30.0, 31.0, 33.0 }, Array.ConvertAll(cv, c => c.LimiteInferiore));
		Assert.Equal(new[] { 1, 1, 1, 2, 1, 1, 2, 1 }, Array.ConvertAll(cv, c => c.Frequenza));
		Assert.Equal(9, si.Raggruppa(1.0, false).Length);
	}
}
