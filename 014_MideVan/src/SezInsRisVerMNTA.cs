using Microsoft.VisualBasic.CompilerServices;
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
			using (SortedDictionary<string, SezRisVerMNTA>.Enumerator enumerator = this.Dati.GetEnumerator())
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
			// The base comparison runs first; this override then also checks the entry count,
			// every key and every value with object.Equals. DefoSezione does not take part.
			if (!base.Equals(System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(obj)))
			{
				flag = false;
			}
			else if (obj == null)
			{
				flag = false;
			}
			else if (!(obj is SezInsRisVerMNTA))
			{
				flag = false;
			}
			else
			{
				SezInsRisVerMNTA sezInsRisVerMNTA = (SezInsRisVerMNTA)obj;
				if (this.Numero != sezInsRisVerMNTA.Numero)
				{
					flag = false;
					return flag;
				}
				using (SortedDictionary<string, SezRisVerMNTA>.Enumerator enumerator = this.Dati.GetEnumerator())
				{
					while (enumerator.MoveNext())
					{
						var current = enumerator.Current;
						SezRisVerMNTA sezRisVerMNTum = null;
						if (!sezInsRisVerMNTA.Dati.TryGetValue(current.Key, out sezRisVerMNTum))
						{
							flag = false;
							return flag;
						}
						else if (!object.Equals(current.Value, sezRisVerMNTum))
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

		public static bool operator ==(SezInsRisVerMNTA a, SezInsRisVerMNTA b)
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
			using (SortedDictionary<string, SezRisVerMNTA>.Enumerator enumerator = this.Dati.GetEnumerator())
			{
				while (enumerator.MoveNext())
				{
					var current = enumerator.Current;
					// Each entry is written as a string element for the key followed by the result
					// element for the value, which is the order ConvertiDaXml reads them in.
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
			if (rdr.NodeType != XmlNodeType.Element || Operators.CompareString(rdr.LocalName, "SezInsRisVerMNTA", false) != 0)
			{
				throw new ErrXmlConvNomeElementoException("SezInsRisVerMNTA", rdr.LocalName);
			}
			if (!rdr.MoveToFirstAttribute() || Operators.CompareString(rdr.LocalName, "versione", false) != 0)
			{
				throw new ErrXmlConvAttributoMancanteException("SezInsRisVerMNTA", "versione");
			}
			if (Operators.CompareString(rdr.Value, "1.0", false) != 0)
			{
				throw new ErrXmlConvVersioneException("SezInsRisVerMNTA", rdr.Value);
			}
			// The count n must be the second attribute, straight after versione.
			if (!rdr.MoveToNextAttribute() || Operators.CompareString(rdr.LocalName, "n", false) != 0)
			{
				throw new ErrXmlConvAttributoMancanteException("SezInsRisVerMNTA", "n");
			}
			int num1 = XmlConvert.ToInt32(rdr.Value);
			rdr.MoveToElement();
			int depth = rdr.Depth;
			rdr.Read();
			// A self-closing element has no children, so the existing entries stay as they were.
			// Only a non-empty element clears them.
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
							// Reaching the closing depth early ends the read with the pairs loaded
							// so far, without XmlEsciDaElemento.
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
						// The name passed to the constructor is empty; ConvertiDaXml fills in the
						// saved fields. A repeated key makes Dati.Add throw.
						SezRisVerMNTA sezRisVerMNTA = new SezRisVerMNTA(string.Empty);
						sezRisVerMNTA.ConvertiDaXml(rdr, ns_uri);
						this.Dati.Add(str, sezRisVerMNTA);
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
			string str;
			if (!string.IsNullOrEmpty(ns_prefix))
			{
				str = string.Concat(ns_prefix, ":SezInsRisVerMNTA");
			}
			else
			{
				str = "SezInsRisVerMNTA";
			}
			return str;
		}
	}
}
