using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
	/// <summary>
	///     Classe che racchiude i risultati relativi alla verifica tensionale di un elemento 2D o 3D con il metodo agli stati limite.
	/// </summary>
	[Serializable]
	public class SezInsRisVerMNSLU : SDaInsMappa<string, SezRisVerMNSLU>, ICloneable, IXmlConvertibile
	{
		/// <summary>
		/// Plane strain of the section; it is not included in Equals, Clone or the XML.
		/// </summary>
		private SdcDefoPiana m_defo;

		/// <summary>
		///     Inizializza un' istanza vuota.
		/// </summary>
		public SezInsRisVerMNSLU() : base()
		{
			m_defo = new SdcDefoPiana();
		}

		[System.Runtime.CompilerServices.IndexerName("DatiMateriale")]
		public SezRisVerMNSLU this[string nommat]
		{
			get
			{
				return base.get_Valore(nommat);
			}
			set
			{
				base.set_Valore(nommat, value);
			}
		}

		public SdcDefoPiana DefoSezione
		{
			get
			{
				return this.m_defo;
			}
			set
			{
				this.m_defo = value;
			}
		}

		public override void Svuota()
		{
			base.Svuota();
			this.m_defo = new SdcDefoPiana();
		}

		object System.ICloneable.Clone()
		{
			return this.Clone();
		}

		public SezInsRisVerMNSLU Clone()
		{
			// The values are deep-copied but the strain is not, so a clone has a default
			// DefoSezione.
			SezInsRisVerMNSLU x = new SezInsRisVerMNSLU();
			using (SortedDictionary<string, SezRisVerMNSLU>.Enumerator enumerator = this.Dati.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					var current = enumerator.Current;
					x.Dati.Add(current.Key, current.Value.Clone());
				}
			}
			return x;
		}

		public override bool Equals(object obj)
		{
			bool flag;
			// Two sets are equal when they hold the same names with equal results; their strains
			// are not compared.
			if (!base.Equals(System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(obj)))
			{
				flag = false;
			}
			else if (obj == null)
			{
				flag = false;
			}
			else if (!(obj is SezInsRisVerMNSLU))
			{
				flag = false;
			}
			else
			{
				SezInsRisVerMNSLU sezInsRisVerMNSLU = (SezInsRisVerMNSLU)obj;
				if (this.Numero != sezInsRisVerMNSLU.Numero)
				{
					flag = false;
					return flag;
				}
				using (SortedDictionary<string, SezRisVerMNSLU>.Enumerator enumerator = this.Dati.GetEnumerator())
				{
					while (enumerator.MoveNext())
					{
						var current = enumerator.Current;
						SezRisVerMNSLU sezRisVerMNSLUum = null;
						if (!sezInsRisVerMNSLU.Dati.TryGetValue(current.Key, out sezRisVerMNSLUum))
						{
							flag = false;
							return flag;
						}
						else if (!object.Equals(current.Value, sezRisVerMNSLUum))
						{
							flag = false;
							return flag;
						}
					}
				}
				flag = true;
			}
			return flag;
		}

		public static bool operator ==(SezInsRisVerMNSLU a, SezInsRisVerMNSLU b)
		{
			bool flag;
			if ((object)a != null)
			{
				flag = a.Equals(b);
			}
			else
			{
				flag = (object)b == null;
			}
			return flag;
		}

		public static bool operator !=(SezInsRisVerMNSLU a, SezInsRisVerMNSLU b)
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
			wrt.WriteStartElement("SezInsRisVerMNSLU", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			// The entry count is written before the pairs, and the reader loops over exactly that
			// number.
			wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(this.Numero));
			using (SortedDictionary<string, SezRisVerMNSLU>.Enumerator enumerator = this.Dati.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					var current = enumerator.Current;
					XmlConv.XmlEleStringSalva(wrt, ns_uri, current.Key);
					current.Value.ConvertiInXml(wrt, ns_uri);
				}
			}
			wrt.WriteEndElement();
		}

		/// <summary>
		///     Ricostruisce tutti i campi di questa istanza da un XML in <paramref name="rdr"/>. 
		/// </summary>
		/// <param name="rdr">Il reader che contiene l'XML da cui ricostruire i campi dell' istanza.</param>
		/// <param name="ns_uri">Il namespace dell'elemento radice.</param>
		public void ConvertiDaXml(XmlReader rdr, string ns_uri)
		{
			if (rdr.NodeType != XmlNodeType.Element || Operators.CompareString(rdr.LocalName, "SezInsRisVerMNSLU", false) != 0)
			{
				throw new ErrXmlConvNomeElementoException("SezInsRisVerMNSLU", rdr.LocalName);
			}
			if (!rdr.MoveToFirstAttribute() || Operators.CompareString(rdr.LocalName, "versione", false) != 0)
			{
				throw new ErrXmlConvAttributoMancanteException("SezInsRisVerMNSLU", "versione");
			}
			if (Operators.CompareString(rdr.Value, "1.0", false) != 0)
			{
				throw new ErrXmlConvVersioneException("SezInsRisVerMNSLU", rdr.Value);
			}
			if (!rdr.MoveToNextAttribute() || Operators.CompareString(rdr.LocalName, "n", false) != 0)
			{
				throw new ErrXmlConvAttributoMancanteException("SezInsRisVerMNSLU", "n");
			}
			int num1 = XmlConvert.ToInt32(rdr.Value);
			rdr.MoveToElement();
			int depth = rdr.Depth;
			rdr.Read();
			// An empty element leaves the current contents unchanged, while a non-empty one
			// replaces them.
			if (rdr.Depth > depth)
			{
				this.Dati.Clear();
				int num2 = 0;
				checked
				{
					int num3 = num1 - 1;
					for (int i = num2; i <= num3; i++)
					{
						while (rdr.NodeType != XmlNodeType.Element)
						{
							rdr.Read();
							// A document with fewer pairs than n stops at the closing tag and
							// keeps only the pairs already read.
							if (rdr.Depth <= depth)
							{
								return;
							}
						}
						string str = XmlConv.XmlEleStringLeggi(rdr, ns_uri);
						while (rdr.NodeType != XmlNodeType.Element)
						{
							rdr.Read();
							if (rdr.Depth <= depth)
							{
								return;
							}
						}
						SezRisVerMNSLU sezRisVerMNSLU = new SezRisVerMNSLU(string.Empty);
						sezRisVerMNSLU.ConvertiDaXml(rdr, ns_uri);
						// A duplicate key in the file makes Add throw ArgumentException.
						this.Dati.Add(str, sezRisVerMNSLU);
					}
					XmlConv.XmlEsciDaElemento(rdr, depth);
				}
			}
		}

		/// <summary>
		///     Restituisce il nome dell' elemento XML che serializza questa istanza, dopo aver applicato il prefisso.
		/// </summary>
		/// <param name="ns_prefix">Il prefisso.</param>
		/// <returns>Il nome da utilizzare per l' elemento XML.</returns>
		public static string NomeElementoXml(string ns_prefix)
		{
			string str;
			if (!string.IsNullOrEmpty(ns_prefix))
			{
				str = string.Concat(ns_prefix, ":SezInsRisVerMNSLU");
			}
			else
			{
				str = "SezInsRisVerMNSLU";
			}
			return str;
		}
	}
}
