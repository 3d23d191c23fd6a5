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
			foreach (var voce in this.Dati)
			{
				x.Dati.Add(voce.Key, voce.Value.Clone());
			}
			return x;
		}

		public override bool Equals(object obj)
		{
			// Two sets are equal when they hold the same names with equal results; their strains
			// are not compared.
			if (!base.Equals(obj))
			{
				return false;
			}
			else if (obj == null)
			{
				return false;
			}
			else if (!(obj is SezInsRisVerMNSLU))
			{
				return false;
			}
			else
			{
				SezInsRisVerMNSLU alt = (SezInsRisVerMNSLU)obj;
				if (this.Numero != alt.Numero)
				{
					return false;
				}
				foreach (var voce in this.Dati)
				{
					SezRisVerMNSLU ris = null;
					if (!alt.Dati.TryGetValue(voce.Key, out ris))
					{
						return false;
					}
					else if (!object.Equals(voce.Value, ris))
					{
						return false;
					}
				}
				return true;
			}
		}

		public static bool operator ==(SezInsRisVerMNSLU a, SezInsRisVerMNSLU b)
		{
			if ((object)a != null)
			{
				return a.Equals(b);
			}
			else
			{
				return (object)b == null;
			}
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
			foreach (var voce in this.Dati)
			{
				XmlConv.XmlEleStringSalva(wrt, ns_uri, voce.Key);
				voce.Value.ConvertiInXml(wrt, ns_uri);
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
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "SezInsRisVerMNSLU")
			{
				throw new ErrXmlConvNomeElementoException("SezInsRisVerMNSLU", rdr.LocalName);
			}
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
			{
				throw new ErrXmlConvAttributoMancanteException("SezInsRisVerMNSLU", "versione");
			}
			if (rdr.Value != "1.0")
			{
				throw new ErrXmlConvVersioneException("SezInsRisVerMNSLU", rdr.Value);
			}
			if (!rdr.MoveToNextAttribute() || rdr.LocalName != "n")
			{
				throw new ErrXmlConvAttributoMancanteException("SezInsRisVerMNSLU", "n");
			}
			int n = XmlConvert.ToInt32(rdr.Value);
			rdr.MoveToElement();
			int depth = rdr.Depth;
			rdr.Read();
			// An empty element leaves the current contents unchanged, while a non-empty one
			// replaces them.
			if (rdr.Depth > depth)
			{
				this.Dati.Clear();
				checked
				{
					for (int i = 0; i <= n - 1; i++)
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
						string chiave = XmlConv.XmlEleStringLeggi(rdr, ns_uri);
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
						this.Dati.Add(chiave, sezRisVerMNSLU);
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
			if (!string.IsNullOrEmpty(ns_prefix))
			{
				return string.Concat(ns_prefix, ":SezInsRisVerMNSLU");
			}
			else
			{
				return "SezInsRisVerMNSLU";
			}
		}
	}
}
