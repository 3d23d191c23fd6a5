using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using MideVan;
using Xunit;

public class AppSalvaFileTests
{
	static readonly XNamespace NS = App.XmlNsURIOmnia;

	// Un file di progetto scritto come fanno i programmi (IniziaSalvataggio, SalvaValore,
	// TerminaSalvataggio) è XML valido: radice MideVanDati nello spazio di nomi dei dati, un
	// elemento Dato per valore con i suoi indici e l'intestazione con i file del progetto.
	[Fact]
	public void FileDiProgetto_ScrittoERiletto()
	{
		string dir = Path.Combine(Path.GetTempPath(), "MideVanSalva_" + Guid.NewGuid().ToString("N"));
		Directory.CreateDirectory(dir);
		try
		{
			string nf = Path.Combine(dir, "progetto.xml");
			var iep = new AppSalvaFile.InfoEsploraProgetto();
			iep.DirLavoro = dir;
			iep.NomeFileRelazione = Path.Combine(dir, "rel", "relazione.rtf");
			iep.Verificato = true;
			var ird = new AppSalvaFile.InfoRecordDati();
			ird.AggiungiRecord("2.50", "Strato", new[] { 2, 3 });

			AppSalvaFile.IniziaSalvataggio(nf, "Prova", "16", iep, ird);
			AppSalvaFile.SalvaValore("Titolo", "Muro <A & B>");
			AppSalvaFile.SalvaValore("Altezza", 3.25);
			AppSalvaFile.SalvaValore("NumeroStrati", 2);
			AppSalvaFile.SalvaValore("Spessore", 1.5, 1);
			AppSalvaFile.SalvaValore("Coesione", 0.0, 1, 0);
			AppSalvaFile.SalvaValore("Drenato", true, 0, 1, 2);
			AppSalvaFile.TerminaSalvataggio();

			XDocument doc = XDocument.Load(nf);
			XElement rad = doc.Root;
			Assert.Equal(NS + "MideVanDati", rad.Name);
			Assert.Equal("Prova", (string)rad.Attribute(NS + "nome_programma"));
			Assert.Equal("16", (string)rad.Attribute(NS + "versione_programma"));

			var dati = rad.Elements(NS + "Dato").ToList();
			Assert.Equal(6, dati.Count);
			Assert.Equal("Muro <A & B>", (string)dati[0].Attribute(NS + "v"));
			Assert.Equal("0", (string)dati[0].Attribute(NS + "ni"));
			Assert.Equal("3.25", (string)dati[1].Attribute(NS + "v"));
			XElement spe = dati.Single(d => (string)d.Attribute(NS + "n") == "Spessore");
			Assert.Equal("1.5", (string)spe.Attribute(NS + "v"));
			Assert.Equal("1", (string)spe.Attribute(NS + "ni"));
			Assert.Equal("1", (string)spe.Attribute(NS + "i0"));
			XElement dre = dati.Single(d => (string)d.Attribute(NS + "n") == "Drenato");
			Assert.Equal("true", (string)dre.Attribute(NS + "v"));
			Assert.Equal(new[] { "0", "1", "2" }, new[] { "i0", "i1", "i2" }.Select(a => (string)dre.Attribute(NS + a)));

			// Intestazione: release, file della relazione relativo alla cartella di lavoro,
			// disegno assente, verifica riuscita; poi i record con i loro indici.
			var com = doc.Nodes().OfType<XComment>().Select(c => c.Value).ToList();
			Assert.Equal(2, com.Count);
			Assert.Contains("[ReleasePrinera=16]", com[0]);
			Assert.Contains(Path.Combine("rel", "relazione.rtf") + " ", com[0]);
			Assert.Contains("[Nome_Relazione]", com[0]);
			Assert.Contains("Non_Presente", com[0]);
			Assert.DoesNotContain(dir, com[0]);
			Assert.Contains("2.50" + new string(' ', 36) + "[Strato 2 3]", com[1]);
		}
		finally
		{
			Directory.Delete(dir, true);
		}
	}
}
