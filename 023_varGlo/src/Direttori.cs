using System;
using System.Diagnostics;
using System.IO;
using Microsoft.VisualBasic.CompilerServices;

namespace MideVan03
{
	/// <summary>
	/// Titolo e cartelle del programma in esecuzione: li imposta la cornice del programma
	/// (EstDatiProgramma) all'avvio, li leggono le finestre che non ricevono i dati del programma.
	/// </summary>
	public static class Direttori
	{
		public static string titoloprog = string.Empty;
		public static MideVan03.DatiCartelle ddol = new MideVan03.DatiCartelle();
		/// <summary>Percorso del manuale PDF del programma.</summary>
		public static string manuale = string.Empty;
	}

	[StandardModule]
	public sealed class Module1
	{
		/// <summary>
		/// Apre il manuale PDF (nomefile nella cartella dei manuali, o quello del programma se
		/// vuoto) alla prima occorrenza del riferimento, con lo zoom dato in percento; i parametri
		/// di apertura vanno nel frammento dell'indirizzo del file. Solleva un'eccezione se il
		/// manuale manca o non si apre.
		/// </summary>
		public static void ApriManuale(string nomefile, string riferimento, string zoom)
		{
			string nf = string.IsNullOrEmpty(nomefile) ? Direttori.manuale : Path.Combine(Direttori.ddol.dirman ?? string.Empty, nomefile);
			if (string.IsNullOrEmpty(nf) || !File.Exists(nf))
				throw new FileNotFoundException("Manuale non trovato.", nf);
			string par = string.Empty;
			if (!string.IsNullOrEmpty(zoom))
				par = "zoom=" + zoom;
			if (!string.IsNullOrEmpty(riferimento))
				par += (par.Length > 0 ? "&" : string.Empty) + "search=" + Uri.EscapeDataString("\"" + riferimento + "\"");
			string indirizzo = new Uri(Path.GetFullPath(nf)).AbsoluteUri;
			if (par.Length > 0)
				indirizzo += "#" + par;
			Process.Start(new ProcessStartInfo(indirizzo) { UseShellExecute = true });
		}
	}
}
