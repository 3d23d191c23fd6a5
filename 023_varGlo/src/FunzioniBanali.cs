using System;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;

namespace MideVan03
{
	public static class FunzioniBanali
	{
		/// <summary>
		/// Finds in testo, a list of fields parted by "|" such as "|IDC=12|fileinp=a.gst|", the
		/// field that begins with chiave followed by separatore, and gives back the rest of that
		/// field in valore. Returns false, leaving valore as it is, when no field has that key.
		/// </summary>
		public static bool EstraiStringaDaTesto(string testo, string chiave, [Optional, DefaultParameterValue("")] ref string valore, [Optional, DefaultParameterValue("=")] string separatore)
		{
			if (string.IsNullOrEmpty(testo) || string.IsNullOrEmpty(chiave))
				return false;
			string inizio = chiave + separatore;
			foreach (string campo in testo.Split('|'))
			{
				string c = campo.Trim();
				if (c.StartsWith(inizio, StringComparison.Ordinal))
				{
					valore = c.Substring(inizio.Length);
					return true;
				}
			}
			return false;
		}

		// ********************************************************************
		// File dati a record, una riga per dato: la chiave, ogni indice dopo uno spazio, " = " e
		// il valore, per esempio "Ascissa_Punto 0 3 = 1.25". La prima riga del file è
		// l'intestazione "TITOLO - [RELEASE=nn]".
		// ********************************************************************

		/// <summary>
		/// Restituisce la riga del record del valore con la chiave data; la chiave può portare
		/// gli indici dopo il nome, separati da spazi ("Numero_Punti 2").
		/// </summary>
		public static string SalvaDatoFile(string valore, string chiave)
		{
			return string.Join(" ", chiave.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries)) + " = " + valore;
		}

		/// <summary>
		/// Vero quando la riga è il record della chiave data (seguita soltanto da indici): il valore
		/// va in valore e gli indici, nell'ordine, in indici. Falso altrimenti, lasciando valore e
		/// indici come sono.
		/// </summary>
		public static bool RecordFileDati(string riga, string chiave, ref string valore, ref int[] indici)
		{
			if (riga == null || chiave == null)
				return false;
			int puneq = riga.IndexOf('=');
			if (puneq < 0)
				return false;
			string[] parti = riga.Substring(0, puneq).Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
			string[] nomi = chiave.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
			if (nomi.Length == 0 || parti.Length < nomi.Length)
				return false;
			for (int i = 0; i < nomi.Length; i++)
			{
				if (parti[i] != nomi[i])
					return false;
			}
			int nind = parti.Length - nomi.Length;
			if (indici == null || indici.Length < nind)
				Array.Resize(ref indici, nind);
			for (int i = 0; i < nind; i++)
				indici[i] = (int)Conversion.Val(parti[nomi.Length + i]);
			valore = riga.Substring(puneq + 1);
			if (valore.StartsWith(" "))
				valore = valore.Substring(1);
			return true;
		}

		/// <summary>
		/// Legge l'intestazione "TITOLO - [RELEASE=nn]" di un file dati: il titolo del programma
		/// che lo ha scritto va in titolo, la release in release. Falso se la riga non è
		/// un'intestazione.
		/// </summary>
		public static bool VersioneFileDati(string riga, ref string titolo, ref string release)
		{
			const string marca = " - [RELEASE=";
			if (riga == null)
				return false;
			int p = riga.LastIndexOf(marca, StringComparison.Ordinal);
			if (p < 0)
				return false;
			int q = riga.IndexOf(']', p + marca.Length);
			if (q < 0)
				return false;
			titolo = riga.Substring(0, p).Trim();
			release = riga.Substring(p + marca.Length, q - p - marca.Length).Trim();
			return true;
		}
	}
}
