using System;
using System.Xml;

namespace MideVan
{
	/// <summary>
	///     Rappresenta una terna di spostamenti di una sezione di un elemento tridimensionale.
	/// </summary>
	[Serializable]
	public sealed class SdcTernaSpo : ICloneable, IXmlConvertibile
	{
		/// <summary>
		/// Shared instance returned by Nulla; its setters are public, so a caller that changes it
		/// changes the zero triple seen by every other caller.
		/// </summary>
		private static SdcTernaSpo m_ter_nulla;

		private double m_U;

		private double m_V;

		private double m_R;

		static SdcTernaSpo()
		{
			// Built once in the static constructor, so Nulla never returns null.
			m_ter_nulla = new SdcTernaSpo(0d, 0d, 0d);
		}

		/// <summary>
		///     La terna di spostamenti nulli.
		/// </summary>
		public static SdcTernaSpo Nulla
		{
			get
			{
				return m_ter_nulla;
			}
		}

		/// <summary>
		///     Confronta due ternae di spostamenti in base a una delle tre componenti.
		/// </summary>
		/// <param name="x">La prima delle due ternae da confrontare.</param>
		/// <param name="y">La seconda delle due ternae da confrontare.</param>
		/// <param name="sol">Seleziona la componente da confrontare. Al valore Sdc.CarSol2d.NorX corrisponde la componente x dello spostamento; al valore Sdc.CarSol2d.TagY corrisponde la componente y dello spostamento; al valore Sdc.CarSol2d.MomZ corrisponde la componente dello spostamento relativa alla rotazione.</param>
		/// <param name="neg">Se Vero inverte il confronto.</param>
		/// <returns>Un valore negativo se x pi` in basso o a sinistra di y, nullo se x ha le medesime componenti di y e positivo se x pi` in alto e a destra di y.</returns>
		public static int Confronta(SdcTernaSpo x, SdcTernaSpo y, Sdc.CarSol2d sol, bool neg)
		{
			// Nulls sort after any triple: both null gives 0, only x null gives 1, only y null
			// gives -1. The neg flag is not applied to these cases.
			if ((object)x == null & (object)y == null)
			{
				return 0;
			}
			else if ((object)x == null)
			{
				return 1;
			}
			else if ((object)y == null)
			{
				return -1;
			}
			else
			{
				int cfr = 0;
				// Any other value of sol leaves cfr at 0, so every pair compares as equal.
				if (sol == Sdc.CarSol2d.NorX)
				{
					if (x.m_U < y.m_U)
					{
						cfr = -1;
					}
					else if (x.m_U > y.m_U)
					{
						cfr = 1;
					}
				}
				else if (sol == Sdc.CarSol2d.TagY)
				{
					if (x.m_V < y.m_V)
					{
						cfr = -1;
					}
					else if (x.m_V > y.m_V)
					{
						cfr = 1;
					}
				}
				else if (sol == Sdc.CarSol2d.MomZ)
				{
					if (x.m_R < y.m_R)
					{
						cfr = -1;
					}
					else if (x.m_R > y.m_R)
					{
						cfr = 1;
					}
				}
				// With neg the sign is flipped after the component test, e.g. U of 1 against 2
				// gives -1, then 1.
				if (!neg)
				{
					return cfr;
				}
				else
				{
					return -cfr;
				}
			}
		}

		/// <summary>
		///     Inizializza alla terna di spostamenti nulli.
		/// </summary>
		public SdcTernaSpo()
		{
			// All three components start at exactly 0, so a new instance equals Nulla.
			this.Azzera();
		}

		/// <summary>
		///     Inizializza all'insieme di spostamenti indicato.
		/// </summary>
		/// <param name="U">Spostamento U.</param>
		/// <param name="V">Spostamento V.</param>
		/// <param name="R">Rotazione.</param>
		public SdcTernaSpo(double U, double V, double R)
		{
			this.m_U = U;
			this.m_V = V;
			this.m_R = R;
		}

		public double SpoU
		{
			get
			{
				return this.m_U;
			}
			set
			{
				this.m_U = value;
			}
		}

		public double SpoV
		{
			get
			{
				return this.m_V;
			}
			set
			{
				this.m_V = value;
			}
		}

		public double Rot
		{
			get
			{
				return this.m_R;
			}
			set
			{
				this.m_R = value;
			}
		}

		/// <summary>
		///     Resetta le componenti dello spostamento a zero.
		/// </summary>
		public void Azzera()
		{
			this.m_R = 0;
			this.m_V = 0;
			this.m_U = 0;
		}

		object System.ICloneable.Clone()
		{
			return this.Clone();
		}

		/// <summary>
		/// The fields are all doubles, so a shallow copy is fully independent of the source.
		/// </summary>
		public SdcTernaSpo Clone()
		{
			return (SdcTernaSpo)this.MemberwiseClone();
		}

		/// <summary>
		/// Exact comparison of each component with no tolerance: 0.1 + 0.2 does not equal 0.3. A
		/// NaN component makes an instance unequal even to itself.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			else if (!(obj is SdcTernaSpo))
			{
				return false;
			}
			else
			{
				SdcTernaSpo ter = (SdcTernaSpo)obj;
				if (this.m_U != ter.m_U)
				{
					return false;
				}
				else if (this.m_V != ter.m_V)
				{
					return false;
				}
				else if (this.m_R != ter.m_R)
				{
					return false;
				}
				else
				{
					return true;
				}
			}
		}

		/// <summary>
		///     Restituisce True se le due ternae coincidono.
		/// </summary>
		public static bool operator ==(SdcTernaSpo a, SdcTernaSpo b)
		{
			// A null left operand gives true only when b is also null, so a == b is true for two
			// nulls and != is false.
			if ((object)a != null)
			{
				return a.Equals(b);
			}
			else
			{
				return (object)b == null;
			}
		}

		/// <summary>
		///     Restituisce True se le due ternae non coincidono.
		/// </summary>
		public static bool operator !=(SdcTernaSpo a, SdcTernaSpo b)
		{
			return !(a == b);
		}

		/// <summary>
		///     Serializza tutti i campi di questa istanza in <paramref name="wrt"/> tramite XML. 
		///     I campi serializzati non dipendono dalla versione del formato.
		/// </summary>
		/// <param name="wrt">Il writer su cui scrivere i dati serializzati.</param>
		/// <param name="ns_uri">Il namespace dell'elemento radice.</param>
		public void ConvertiInXml(XmlWriter wrt, string ns_uri)
		{
			// The version attribute is written first because ConvertiDaXml requires it as the
			// first attribute.
			wrt.WriteStartElement("SdcTernaSpo", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			// XmlConvert writes in invariant culture, so the file reads back the same whatever the
			// locale.
			wrt.WriteAttributeString("Spou", ns_uri, XmlConvert.ToString(this.m_U));
			wrt.WriteAttributeString("Spov", ns_uri, XmlConvert.ToString(this.m_V));
			wrt.WriteAttributeString("Rot", ns_uri, XmlConvert.ToString(this.m_R));
			wrt.WriteEndElement();
		}

		/// <summary>
		///     Ricostruisce tutti i campi di questa istanza da un XML in <paramref name="rdr"/>. 
		/// </summary>
		/// <param name="rdr">Il reader che contiene l'XML da cui ricostruire i campi dell' istanza.</param>
		/// <param name="ns_uri">Il namespace dell'elemento radice.</param>
		public void ConvertiDaXml(XmlReader rdr, string ns_uri)
		{
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "SdcTernaSpo")
			{
				throw new ErrXmlConvNomeElementoException("SdcTernaSpo", rdr.LocalName);
			}
			// The version check only looks at the first attribute; any other attribute order is
			// rejected.
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
			{
				throw new ErrXmlConvAttributoMancanteException("SdcTernaSpo", "versione");
			}
			if (rdr.Value == "1.0")
			{
				// The loop starts on the version attribute, which matches no name and is skipped.
				// Unknown attributes are ignored, and a missing component keeps its earlier value.
				while (true)
				{
					string localName = rdr.LocalName;
					if (localName == "Spou")
					{
						this.m_U = XmlConvert.ToDouble(rdr.Value);
					}
					else if (localName == "Spov")
					{
						this.m_V = XmlConvert.ToDouble(rdr.Value);
					}
					else if (localName == "Rot")
					{
						this.m_R = XmlConvert.ToDouble(rdr.Value);
					}
					if (!rdr.MoveToNextAttribute())
					{
						break;
					}
				}
				// Skip moves past the whole element, so the reader ends on the following node.
				rdr.Skip();
			}
			else
			{
				throw new ErrXmlConvVersioneException("SdcTernaSpo", rdr.Value);
			}
		}

		/// <summary>
		///     Restituisce il nome dell' elemento XML che serializza questa istanza, dopo aver applicato il prefisso.
		/// </summary>
		/// <param name="ns_prefix">Il prefisso.</param>
		/// <returns>Il nome da utilizzare per l' elemento XML.</returns>
		public static string NomeElementoXml(string ns_prefix)
		{
			// Both a null and an empty prefix give the bare element name.
			if (!string.IsNullOrEmpty(ns_prefix))
			{
				return string.Concat(ns_prefix, ":SdcTernaSpo");
			}
			else
			{
				return "SdcTernaSpo";
			}
		}

		/// <summary>
		///     Confronta due ternae di spostamenti confrontandole in base alla componente u crescente.
		/// </summary>
		public class ConfrontaPerSpouCres : System.Collections.IComparer, System.Collections.Generic.IComparer<SdcTernaSpo>
		{
			/// <summary>
			/// Nulls sort last, as in Confronta. A non-null argument of another type makes the cast
			/// throw InvalidCastException.
			/// </summary>
			public int Compare(object x, object y)
			{
				if (x == null & y == null)
				{
					return 0;
				}
				else if (x == null)
				{
					return 1;
				}
				else if (y == null)
				{
					return -1;
				}
				else
				{
					return this.Compare((SdcTernaSpo)x, (SdcTernaSpo)y);
				}
			}

			public int Compare(SdcTernaSpo x, SdcTernaSpo y)
			{
				int cfr;
				// The result is already -1, 0 or 1, so the later Math.Sign leaves it unchanged. If
				// either U is NaN the result is 0.
				if (x.m_U >= y.m_U)
				{
					cfr = (x.m_U > y.m_U ? 1 : 0);
				}
				else
				{
					cfr = -1;
				}
				return Math.Sign(cfr);
			}
		}

		/// <summary>
		///     Confronta due ternae di spostamenti confrontandole in base alla componente u decrescente.
		/// </summary>
		public class ConfrontaPerSpouDecr : System.Collections.IComparer, System.Collections.Generic.IComparer<SdcTernaSpo>
		{
			public int Compare(object x, object y)
			{
				if (x == null & y == null)
				{
					return 0;
				}
				else if (x == null)
				{
					return 1;
				}
				else if (y == null)
				{
					return -1;
				}
				else
				{
					return this.Compare((SdcTernaSpo)x, (SdcTernaSpo)y);
				}
			}

			/// <summary>
			/// The same as the ascending comparer with the signs swapped. Nulls still sort last,
			/// not first.
			/// </summary>
			public int Compare(SdcTernaSpo x, SdcTernaSpo y)
			{
				int cfr;
				if (x.m_U >= y.m_U)
				{
					cfr = (x.m_U > y.m_U ? -1 : 0);
				}
				else
				{
					cfr = 1;
				}
				return Math.Sign(cfr);
			}
		}

		/// <summary>
		///     Confronta due ternae di spostamenti confrontandole in base alla componente v crescente.
		/// </summary>
		public class ConfrontaPerSpovCres : System.Collections.IComparer, System.Collections.Generic.IComparer<SdcTernaSpo>
		{
			public int Compare(object x, object y)
			{
				if (x == null & y == null)
				{
					return 0;
				}
				else if (x == null)
				{
					return 1;
				}
				else if (y == null)
				{
					return -1;
				}
				else
				{
					return this.Compare((SdcTernaSpo)x, (SdcTernaSpo)y);
				}
			}

			public int Compare(SdcTernaSpo x, SdcTernaSpo y)
			{
				int cfr;
				if (x.m_V >= y.m_V)
				{
					cfr = (x.m_V > y.m_V ? 1 : 0);
				}
				else
				{
					cfr = -1;
				}
				return Math.Sign(cfr);
			}
		}

		/// <summary>
		///     Confronta due ternae di spostamenti confrontandole in base alla componente v decrescente.
		/// </summary>
		public class ConfrontaPerSpovDecr : System.Collections.IComparer, System.Collections.Generic.IComparer<SdcTernaSpo>
		{
			public int Compare(object x, object y)
			{
				if (x == null & y == null)
				{
					return 0;
				}
				else if (x == null)
				{
					return 1;
				}
				else if (y == null)
				{
					return -1;
				}
				else
				{
					return this.Compare((SdcTernaSpo)x, (SdcTernaSpo)y);
				}
			}

			public int Compare(SdcTernaSpo x, SdcTernaSpo y)
			{
				int cfr;
				if (x.m_V >= y.m_V)
				{
					cfr = (x.m_V > y.m_V ? -1 : 0);
				}
				else
				{
					cfr = 1;
				}
				return Math.Sign(cfr);
			}
		}

		/// <summary>
		///     Confronta due ternae di spostamenti confrontandole in base alla componente Rot crescente.
		/// </summary>
		public class ConfrontaPerRotCres : System.Collections.IComparer, System.Collections.Generic.IComparer<SdcTernaSpo>
		{
			public int Compare(object x, object y)
			{
				if (x == null & y == null)
				{
					return 0;
				}
				else if (x == null)
				{
					return 1;
				}
				else if (y == null)
				{
					return -1;
				}
				else
				{
					return this.Compare((SdcTernaSpo)x, (SdcTernaSpo)y);
				}
			}

			public int Compare(SdcTernaSpo x, SdcTernaSpo y)
			{
				int cfr;
				if (x.m_R >= y.m_R)
				{
					cfr = (x.m_R > y.m_R ? 1 : 0);
				}
				else
				{
					cfr = -1;
				}
				return Math.Sign(cfr);
			}
		}

		/// <summary>
		///     Confronta due ternae di spostamenti confrontandole in base alla componente Rot decrescente.
		/// </summary>
		public class ConfrontaPerRotDecr : System.Collections.IComparer, System.Collections.Generic.IComparer<SdcTernaSpo>
		{
			public int Compare(object x, object y)
			{
				if (x == null & y == null)
				{
					return 0;
				}
				else if (x == null)
				{
					return 1;
				}
				else if (y == null)
				{
					return -1;
				}
				else
				{
					return this.Compare((SdcTernaSpo)x, (SdcTernaSpo)y);
				}
			}

			public int Compare(SdcTernaSpo x, SdcTernaSpo y)
			{
				int cfr;
				if (x.m_R >= y.m_R)
				{
					cfr = (x.m_R > y.m_R ? -1 : 0);
				}
				else
				{
					cfr = 1;
				}
				return Math.Sign(cfr);
			}
		}

		/// <summary>
		///     Confronta due ternae di spostamenti confrontandole nell'ordine in base alle componenti u, rot, v crescenti.
		/// </summary>
		public class ConfrontaPerSpouSpovRot : System.Collections.IComparer, System.Collections.Generic.IComparer<SdcTernaSpo>
		{
			public int Compare(object x, object y)
			{
				if (x == null & y == null)
				{
					return 0;
				}
				else if (x == null)
				{
					return 1;
				}
				else if (y == null)
				{
					return -1;
				}
				else
				{
					return this.Compare((SdcTernaSpo)x, (SdcTernaSpo)y);
				}
			}

			/// <summary>
			/// Ties on U are broken by R, and only then by V, so the key order is U, R, V even
			/// though the class name lists Spov before Rot.
			/// </summary>
			public int Compare(SdcTernaSpo x, SdcTernaSpo y)
			{
				if (x.m_U < y.m_U)
				{
					return -1;
				}
				else if (x.m_U > y.m_U)
				{
					return 1;
				}
				else if (x.m_R < y.m_R)
				{
					return -1;
				}
				else if (x.m_R > y.m_R)
				{
					return 1;
				}
				else if (x.m_V < y.m_V)
				{
					return -1;
				}
				else
				{
					return (x.m_V > y.m_V ? 1 : 0);
				}
			}
		}
	}
}
