using System;
using System.Runtime.InteropServices;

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
	}
}
