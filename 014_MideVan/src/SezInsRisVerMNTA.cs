using System;
using System.Collections.Generic;
using System.Xml;

namespace MideVan
{
	/// <summary>
	///     Classe che racchiude i risultati relativi alla verifica tensionale di un elemento 2D o 3D con il metodo classico.
	/// </summary>
	[Serializable]
	public class SezInsRisVerMNTA : SDaInsMappa<string, SezRisVerMNTA>, ICloneable, IXmlConvertibile
	{
		private SdcDefoPiana m_defo;

		/// <summary>
		///     Inizializza un' istanza vuota.
		/// </summary>
		public SezInsRisVerMNTA() : base()
		{
			m_defo = new SdcDefoPiana();
		}

		[System.Runtime.CompilerServices.IndexerName("DatiMateriale")]
		public SezRisVerMNTA this[string nommat]
		{
			get
			{
				// The key is the material name; results are stored under cls.Nome and acc.Nome.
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
			// The strain is reset along with the entries, so an emptied set holds no stale plane
			// strain.
			this.m_defo = new SdcDefoPiana();
		}

		object System.ICloneable.Clone()
		{
			return this.Clone();
		}

		public SezInsRisVerMNTA Clone()
		{
			// Each entry value is cloned. DefoSezione is not copied and stays at a new
			// SdcDefoPiana.
			SezInsRisVerMNTA x = new SezInsRisVerMNTA();
			foreach (var voce in this.Dati)
			{
				x.Dati.Add(voce.Key, voce.Value.Clone());
			}
			return x;
		}

		public override bool Equals(object obj)
		{
			// The base comparison runs first; this override then also checks the entry count,
			// every key and every value with object.Equals. DefoSezione does not take part.
			if (!base.Equals(obj))
			{
				return false;
			}
			else if (obj == null)
			{
				return false;
			}
			else if (!(obj is SezInsRisVerMNTA))
			{
				return false;
			}
			else
			{
				SezInsRisVerMNTA alt = (SezInsRisVerMNTA)obj;
				if (this.Numero != alt.Numero)
				{
					return false;
				}
				foreach (var voce in this.Dati)
				{
					SezRisVerMNTA ris = null;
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

		public static bool operator ==(SezInsRisVerMNTA a, SezInsRisVerMNTA b)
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

		public static bool operator !=(SezInsRisVerMNTA a, SezInsRisVerMNTA b)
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
			wrt.WriteStartElement("SezInsRisVerMNTA", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			// The count is written before the entries so the reader knows how many key/value pairs
			// follow.
			wrt.WriteAttributeString("n", ns_uri, XmlConvert.ToString(this.Numero));
			foreach (var voce in this.Dati)
			{
				// Each entry is written as a string element for the key followed by the result
				// element for the value, which is the order ConvertiDaXml reads them in.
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
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "SezInsRisVerMNTA")
			{
				throw new ErrXmlConvNomeElementoException("SezInsRisVerMNTA", rdr.LocalName);
			}
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
			{
				throw new ErrXmlConvAttributoMancanteException("SezInsRisVerMNTA", "versione");
			}
			if (rdr.Value != "1.0")
			{
				throw new ErrXmlConvVersioneException("SezInsRisVerMNTA", rdr.Value);
			}
			// The count n must be the second attribute, straight after versione.
			if (!rdr.MoveToNextAttribute() || rdr.LocalName != "n")
			{
				throw new ErrXmlConvAttributoMancanteException("SezInsRisVerMNTA", "n");
			}
			int n = XmlConvert.ToInt32(rdr.Value);
			rdr.MoveToElement();
			int depth = rdr.Depth;
			rdr.Read();
			// A self-closing element has no children, so the existing entries stay as they were.
			// Only a non-empty element clears them.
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
							// Reaching the closing depth early ends the read with the pairs loaded
							// so far, without XmlEsciDaElemento.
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
						// The name passed to the constructor is empty; ConvertiDaXml fills in the
						// saved fields. A repeated key makes Dati.Add throw.
						SezRisVerMNTA sezRisVerMNTA = new SezRisVerMNTA(string.Empty);
						sezRisVerMNTA.ConvertiDaXml(rdr, ns_uri);
						this.Dati.Add(chiave, sezRisVerMNTA);
					}
					// Moves the reader past the end of this element whatever follows the last
					// pair.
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
				return string.Concat(ns_prefix, ":SezInsRisVerMNTA");
			}
			else
			{
				return "SezInsRisVerMNTA";
			}
		}
	}
}
