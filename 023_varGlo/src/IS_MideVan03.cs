/*
 * Checks and passes on an access token for a family of modules. VerificaProtezione reads the IDC,
 * RCO, IDM, IDT and dachi fields from a pipe-delimited command line into a DatiChiave and rejects
 * a release mismatch. It then accepts the first listed module whose number appears in the IDM
 * field and whose IDT value equals a code computed from the current date and minute.
 * ControllaModuloProtetto later answers from the stored flags and IDM text. AvviaModuloProtetto
 * starts another executable with a freshly computed IDT, so the child can run the same check.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Diagnostics;
using System.IO;

namespace varGlo
{
	[StandardModule]
	internal static class pino_cond
	{
		internal const string RELEASE_CORRENTE = "16";
	}
}

namespace MideVan03
{
	[CLSCompliant(true)]
	public class DatiChiave
	{
		/// <summary>
		/// Set true only after both release checks in VerificaProtezione pass;
		/// ControllaModuloProtetto refuses every module while it is false.
		/// </summary>
		public bool relcor;
		/// <summary>
		/// Cleared at the start of each VerificaProtezione call, so every early return leaves it
		/// false.
		/// </summary>
		public bool trovata;
		public string idc;
		public string rco;
		public string idm;
		public string idt;
		public string dachi;
		public DatiChiave()
		{
			this.relcor = false;
			this.trovata = false;
			this.idc = string.Empty;
			this.rco = string.Empty;
			this.idm = string.Empty;
			this.idt = string.Empty;
			this.dachi = string.Empty;
		}
	}
	[StandardModule]
	[CLSCompliant(true)]
	public sealed class Chiave
	{
		/// <summary>
		/// Created by the static constructor; the methods here work on the DatiChiave they are
		/// given rather than on this field.
		/// </summary>
		public static MideVan03.DatiChiave dkey;
		/// <summary>
		/// Each value is matched in the IDM field as an underscore-wrapped number, so ISPali is
		/// looked for as "_2_"; the values are not contiguous and 26 has no member.
		/// </summary>
		public enum IndiceModulo : int
		{
			Nessuno = 0,
			ISParatie = 1,
			ISPali = 2,
			ISFuoco = 3,
			ISProgeo = 4,
			DalreZa = 5,
			CalroRia = 6,
			NortaDex = 7,
			CalreNo = 8,
			ISTraveCap = 9,
			TorreVik = 10,
			DW1A = 11,
			ISGeoMassi = 27,
			DW1B = 12,
			DW2_3 = 13,
			DW4A = 14,
			DW4B = 15,
			DW5 = 16,
			DW6 = 17,
			DW7 = 18,
			DW8 = 19,
			DW12 = 20,
			DW14 = 21,
			DW15 = 22,
			DW16 = 23,
			DW17 = 24,
			DW18 = 25,
			IS_NaviGeo = 28,
			Omnia = 29,
			@base = 30
		}
		static Chiave()
		{
			Chiave.dkey = new MideVan03.DatiChiave();
		}
		/// <summary>
		/// Fields missing from the command line become empty strings. The module loop runs only
		/// when relmod equals the current release and RCO is either empty or equal to relmod.
		/// </summary>
		public static void VerificaProtezione(double relmod, MideVan03.Chiave.IndiceModulo[] modpro, string rigacomando, IMessaggi messaggi, string titoloprog, MideVan03.DatiChiave dkey)
		{
			dkey.trovata = false;
			string text = "IDC";
			if (!FunzioniBanali.EstraiStringaDaTesto(rigacomando, text, ref dkey.idc, "="))
			{
				dkey.idc = string.Empty;
			}
			text = "RCO";
			if (!FunzioniBanali.EstraiStringaDaTesto(rigacomando, text, ref dkey.rco, "="))
			{
				dkey.rco = string.Empty;
			}
			text = "IDM";
			if (!FunzioniBanali.EstraiStringaDaTesto(rigacomando, text, ref dkey.idm, "="))
			{
				dkey.idm = string.Empty;
			}
			text = "IDT";
			if (!FunzioniBanali.EstraiStringaDaTesto(rigacomando, text, ref dkey.idt, "="))
			{
				dkey.idt = string.Empty;
			}
			text = "dachi";
			if (!FunzioniBanali.EstraiStringaDaTesto(rigacomando, text, ref dkey.dachi, "="))
			{
				dkey.dachi = string.Empty;
			}
			dkey.relcor = true;
			if (relmod != Conversions.ToDouble(varGlo.pino_cond.RELEASE_CORRENTE))
			{
				dkey.relcor = false;
				if (messaggi != null)
				{
					messaggi.Messaggio("Release non compatibile (1).", titoloprog, TipoMessaggio.Errore);
				}
				dkey.trovata = false;
				return;
			}
			if (Operators.CompareString(dkey.rco, string.Empty, false) != 0 && Conversions.ToDouble(dkey.rco) != relmod)
			{
				dkey.relcor = false;
				if (messaggi != null)
				{
					messaggi.Messaggio("Release non compatibile (2).", titoloprog, TipoMessaggio.Errore);
				}
				dkey.trovata = false;
				return;
			}
			int num = 0;
			int num2 = modpro.Length - 1;
			// Stops at the first module in modpro that passes, so the message names only that one;
			// an empty array leaves trovata false.
			for (int i = num; i <= num2; i++)
			{
				if (MideVan03.Chiave.ServizioVerificaProtezione(modpro[i], rigacomando))
				{
					dkey.trovata = true;
					if (messaggi != null)
					{
						messaggi.Messaggio(string.Format("Trovata password (mod={0}) - il modulo {1} è abilitato.", modpro[i], titoloprog), titoloprog, TipoMessaggio.Informazione);
						break;
					}
					break;
				}
			}
			if (messaggi != null & !dkey.trovata)
			{
				messaggi.Messaggio("Password non trovata.", titoloprog, TipoMessaggio.Esclamazione);
			}
		}
		private static bool ServizioVerificaProtezione(MideVan03.Chiave.IndiceModulo modpro, string rigacomando)
		{
			// The release comes from the literal "16"; after the check in VerificaProtezione it
			// equals relmod.
			return MideVan03.Chiave.idt_controllo_(Conversion.Val("16"), (int)modpro, rigacomando) == 1;
		}
		public static bool AvviaModuloProtetto(string nomexe, MideVan03.Chiave.IndiceModulo modpro, string fileinp, MideVan03.DatiCartelle ddol, MideVan03.DatiChiave dkey, string titoloprog, IMessaggi messaggi)
		{			
			Process io = new Process();						
			io.StartInfo.FileName = ddol.dirpro + Path.DirectorySeparatorChar + nomexe;
			// Every field, the last included, is followed by "|". idt_controllo_ in the child
			// relies on that to find where the IDM and IDT values end. dachi carries titoloprog,
			// not dkey.dachi.
			io.StartInfo.Arguments = string.Format("|diroot={0}|fileinp={1}|IDC={2}|RCO={3}|IDM={4}|IDT={5}|dachi={6}|", ddol.diroot, fileinp, dkey.idc, dkey.rco, dkey.idm, MideVan03.Chiave.idt_tempo_(Conversion.Val("16")), titoloprog);
			try
			{
				io.Start();
			}			
			catch (Exception ex)
			{				
				// These calls keep the Visual Basic Err state in step with the caught exception;
				// the method then reports and returns false.
				ProjectData.SetProjectError(ex);
				if (messaggi != null)
				{
					string text = MideVan03.Chiave.NomeModuloProtetto(modpro);
					if (string.IsNullOrEmpty(text))
					{
						text = nomexe;
					}
					messaggi.Messaggio("Impossibile aprire \"" + text + "\"." + Environment.NewLine + ex.Message, titoloprog, TipoMessaggio.Errore);
				}
				ProjectData.ClearProjectError();
				return false;
			}
			return true;
		}
		/// <summary>
		/// For example, DW5 (16) passes only when idm contains "_16_". This reads the stored idm
		/// text and does not check the IDT code again.
		/// </summary>
		public static bool ControllaModuloProtetto(MideVan03.Chiave.IndiceModulo modpro, MideVan03.DatiChiave dkey)
		{
			if (!dkey.relcor)
			{
				return false;
			}
			if (!dkey.trovata)
			{
				return false;
			}
			int num = (int)modpro;
				string value = string.Format("_{0}_", num);
				return dkey.idm.Contains(value);
		}
		/// <summary>
		/// Nessuno, NortaDex's neighbours aside, any value without a case (Nessuno, IS_NaviGeo,
		/// Omnia, base) returns an empty string, and AvviaModuloProtetto then shows the executable
		/// name instead.
		/// </summary>
		public static string NomeModuloProtetto(MideVan03.Chiave.IndiceModulo modpro)
		{
			switch (modpro)
			{
			case MideVan03.Chiave.IndiceModulo.ISParatie:
				return "IS Paratie";
			case MideVan03.Chiave.IndiceModulo.ISPali:
				return "IS Pali";
			case MideVan03.Chiave.IndiceModulo.ISFuoco:
				return "IS Fuoco";
			case MideVan03.Chiave.IndiceModulo.ISProgeo:
				return "IS Progeo";
			case MideVan03.Chiave.IndiceModulo.DalreZa:
				return "IS GeoStrati";
			case MideVan03.Chiave.IndiceModulo.CalroRia:
				return "IS GeoRocce";
			case MideVan03.Chiave.IndiceModulo.CalreNo:
				return "IS Plinti";
			case MideVan03.Chiave.IndiceModulo.NortaDex:
				return "IS GeoPendii";
			case MideVan03.Chiave.IndiceModulo.ISTraveCap:
				return "IS TraveCap";
			case MideVan03.Chiave.IndiceModulo.TorreVik:
				return "IS Muri";
			case MideVan03.Chiave.IndiceModulo.DW1A:
				return "Analisi Sollecitazioni";
			case MideVan03.Chiave.IndiceModulo.DW1B:
				return "Analisi Sollecitazioni Lite";
			case MideVan03.Chiave.IndiceModulo.DW2_3:
				return "Elementi in CA - TA e SLU";
			case MideVan03.Chiave.IndiceModulo.DW4A:
				return "PrineraPlan";
			case MideVan03.Chiave.IndiceModulo.DW4B:
				return "PrineraPlan Lite";
			case MideVan03.Chiave.IndiceModulo.DW5:
				return "Elementi in Acciaio";
			case MideVan03.Chiave.IndiceModulo.DW6:
				return "Analisi Dinamica";
			case MideVan03.Chiave.IndiceModulo.DW7:
				return "Verifica Sezioni e D.I.";
			case MideVan03.Chiave.IndiceModulo.DW8:
				return "Armature Piastre e Setti";
			case MideVan03.Chiave.IndiceModulo.DW12:
				return "Murature";
			case MideVan03.Chiave.IndiceModulo.DW14:
				return "Trave Continua";
			case MideVan03.Chiave.IndiceModulo.DW15:
				return "C.A.P.";
			case MideVan03.Chiave.IndiceModulo.DW16:
				return "Pilastro";
			case MideVan03.Chiave.IndiceModulo.DW17:
				return "Meshatore automatico";
			case MideVan03.Chiave.IndiceModulo.DW18:
				return "Elementi in Legno";
			case MideVan03.Chiave.IndiceModulo.ISGeoMassi:
				return "IS GeoMassi";
			}
			return string.Empty;
		}
		/// <summary>
		/// Takes the local date and time to the minute, so the code changes once a minute; anticipa
		/// = 1 gives the code for the previous minute.
		/// </summary>
		private static string idt_tempo_(double rel, int anticipa = 0)
		{
			double anno = (double)DateTime.Today.Year;
			double mese = (double)DateTime.Today.Month;
			double giorno = (double)DateTime.Today.Day;
			double ora = (double)DateTime.Now.Hour;
			double minuto = (double)DateTime.Now.Minute;
			return MideVan03.Chiave.idt_azione_(rel, anno, mese, giorno, ora, minuto, anticipa);
		}
		private static string idt_azione_(double rel, double anno, double mese, double giorno, double ora, double minuto, int anticipa)
		{
			// Only minute and hour are adjusted. At 10:00 this yields hour 9, minute 59; at hour 0
			// the hour becomes -1 and the date is unchanged.
			if (anticipa == 1)
			{
				minuto -= 1.0;
				if (minuto == -1.0)
				{
					minuto = 59.0;
					ora -= 1.0;
				}
			}
			rel *= 1.1254687;
			anno *= 1.1254687;
			mese += 1.1254687;
			giorno += 1.1254687;
			ora += 1.1254687;
			minuto += 1.1254687;
			double valore = anno * mese * giorno * rel / ora / minuto;
			string codice = "";
			// Each pass drops the integer part, shifts one decimal digit up and appends it. For
			// example, 123.4567891 yields "456789".
			for (int i = 0; i <= 5; i++)
			{
				valore -= Conversion.Int(valore);
				valore *= 10.0;
				codice += Conversions.ToString(Conversion.Int(valore));
			}
			return codice;
		}
		/// <summary>
		/// Returns 1 or 0. InStr positions are 1-based and 0 means not found, so each step needs
		/// its marker present before the next search.
		/// </summary>
		private static int idt_controllo_(double rel, int chisono, string rigacomando)
		{
			int result = 0;
			int num = Strings.InStr(1, rigacomando, "IDM=", CompareMethod.Binary);
			if (num >= 1)
			{
				int num2 = Strings.InStr(num, rigacomando, "|", CompareMethod.Binary);
				if (num2 >= 1)
				{
					string str = "_" + Conversions.ToString(chisono) + "_";
					// The search starts at "IDM="; requiring the match to lie before the next "|"
					// keeps it inside the IDM value.
					num = Strings.InStr(num, rigacomando, str, CompareMethod.Binary);
					if (num != 0 && num <= num2)
					{
						num = Strings.InStr(1, rigacomando, "IDT=", CompareMethod.Binary);
						if (num >= 1)
						{
							num2 = Strings.InStr(num, rigacomando, "|", CompareMethod.Binary);
							if (num2 >= checked(num + 4))
							{
								// Mid starts four characters past the marker, skipping "IDT=".
								// Accepting the current or the previous minute tolerates a minute
								// change between launch and check.
								string b = Strings.Trim(Strings.Mid(rigacomando, num + 4, checked(num2 - (num + 4))));
								if (Operators.CompareString(b, MideVan03.Chiave.idt_tempo_(rel, 0), false) == 0)
								{
									result = 1;
								}
								else if (Operators.CompareString(b, MideVan03.Chiave.idt_tempo_(rel, 1), false) == 0)
								{
									result = 1;
								}
							}
						}
					}
				}
			}
			return result;
		}
	}
	/// <summary>
	/// Holds folder paths; here only dirpro (where the executable is looked for) and diroot (passed
	/// on to the child) are read.
	/// </summary>
	[CLSCompliant(true)]
	public class DatiCartelle
	{
		public string lavoro;
		public string diroot;
		public string dirlav;
		public string dirimp;
		public string dirpro;
		public string dirdri;
		public string dircus;
		public string dirhel;
		public string dirman;
		public string dirvid;
		public string dirtmp;
		public DatiCartelle()
		{
		}
	}
}
