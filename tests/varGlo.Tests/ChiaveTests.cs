/*
 * Tests for the protection check and key-field parsing. Chiave.VerificaProtezione must turn down a
 * line with no valid code, or one it judges to be the wrong release, and report this through the
 * IMessaggi it is given. FunzioniBanali.EstraiStringaDaTesto must read one field from a
 * pipe-delimited line.
 */
using System.Collections.Generic;
using MideVan03;
using Xunit;

public class ChiaveTests
{
	class Messaggi : IMessaggi
	{
		/// <summary>
		/// Keeps only each message text, dropping title and type, so the tests can check exactly
		/// what was reported.
		/// </summary>
		public List<string> testi = new List<string>();
		public void Messaggio(string testo, string titolo, TipoMessaggio tipo) { testi.Add(testo); }
	}

	[Theory]
	[InlineData("")]
	[InlineData("|IDC=1|RCO=16|IDM=_5_|IDT=000000|")]
	public void VerificaProtezione_RifiutaRigaSenzaCodiceValido(string riga)
	{
		var dkey = new DatiChiave();
		var msg = new Messaggi();
		Chiave.VerificaProtezione(16, new[] { Chiave.IndiceModulo.DalreZa }, riga, msg, "prova", dkey);
		Assert.False(dkey.trovata);
		Assert.False(Chiave.ControllaModuloProtetto(Chiave.IndiceModulo.DalreZa, dkey));
		Assert.Contains("Password non trovata.", msg.testi);
	}

	[Fact]
	public void VerificaProtezione_RifiutaReleaseDiversa()
	{
		var dkey = new DatiChiave();
		var msg = new Messaggi();
		Chiave.VerificaProtezione(13, new[] { Chiave.IndiceModulo.DalreZa }, "|RCO=13|", msg, "prova", dkey);
		Assert.False(dkey.relcor);
		// Equal on the whole list proves the release message was the only one reported, so no
		// password message followed it.
		Assert.Equal(new List<string> { "Release non compatibile (1)." }, msg.testi);
	}

	[Fact]
	public void EstraiStringaDaTesto_LeggeIlCampoDellaChiave()
	{
		string v = "x";
		Assert.True(FunzioniBanali.EstraiStringaDaTesto("|IDC=12|fileinp=a b.gst|", "fileinp", ref v, "="));
		Assert.Equal("a b.gst", v);
		// A missing key returns false and leaves the ref value as it was, as the next assert
		// shows.
		Assert.False(FunzioniBanali.EstraiStringaDaTesto("|IDC=12|", "IDM", ref v, "="));
		Assert.Equal("a b.gst", v);
	}
}
