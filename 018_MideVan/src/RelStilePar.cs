using System;
using System.Collections.Generic;

using System.Xml;

namespace MideVan
{
	/// <summary>
	/// Stile relativo ad un paragrafo
	/// </summary>
	public sealed class RelStilePar : ICloneable, IComparable, IComparable<RelStilePar>, IXmlConvertibile
	{
		/// <summary>
		/// Definisce il modo in cui verranno allineate le righe del paragrafo
		/// </summary>
		[Serializable]
		public enum RelAllTesto
		{
			/// <summary>Righe paragrafo allineato a sinistra e non rispettando l'alinea della prima linea</summary>
			Sinistra = -1,
			/// <summary>Righe paragrafo allineato al centro e non rispettando l'alinea della prima linea</summary>
			Centro = 0,
			/// <summary>Righe paragrafo allineato a destra e non rispettando l'alinea della prima linea</summary>
			Destra = 1,
			/// <summary>Paragrafo giustificato, rispettando l'alinea della prima linea tranne che per l'ultima riga del paragrafo che viene allineata a sinistra</summary>
			Giustificato = 2
		};
		/// <summary>
		/// The name drives ordering and lookup. The text style is owned by this object and is
		/// deep-copied in Clone.
		/// </summary>
		private String m_nome;
		private RelStileTes m_st;
		private RelAllTesto m_al;

		/// <summary>
		/// Restituisce lo stile predefinito per i paragrafi
		/// </summary>
		public static RelStilePar Predefinito { get { return new RelStilePar(); } }

		/// <summary>
		/// Costruttore
		/// </summary>
		public RelStilePar()
		{
			m_nome = String.Empty;
			m_st = new RelStileTes();
			// New paragraph styles start justified, with an empty name and a fresh text style.
			m_al = RelAllTesto.Giustificato;
		}

		/// <summary>
		/// Restituisce o impostra il nome dello stile paragrafo
		/// </summary>
		public String Nome
		{
			get { return m_nome; }
			set { m_nome = value; }
		}

		/// <summary>
		/// Restituisce o imposta il tipo di allineamento del paragrafo
		/// </summary>
		public RelAllTesto Allineamento
		{
			get { return m_al; }
			set { m_al = value; }
		}
		/// <summary>
		/// Restituisce o imposta il tipo di stile del testo
		/// </summary>
		public RelStileTes StileTesto
		{
			get { return m_st; }
			// The reference is stored as given, so the caller and this style share the same text
			// style object until Clone is used.
			set { m_st = value; }
		}

		#region ICloneable Members
		Object ICloneable.Clone()
		{
			return this.Clone();
		}
		/// <summary>
		/// Crea un duplicato dell'oggetto
		/// </summary>
		/// <returns>Duplicato dell'oggetto</returns>
		public RelStilePar Clone()
		{
			RelStilePar ret = (RelStilePar)this.MemberwiseClone();
			// The text style is copied separately so changes to the clone's text style never reach
			// the original.
			ret.m_st = m_st.Clone();
			return ret;
		}
		#endregion

		#region Confronto
		/// <summary>
		/// Verifica l'uguaglianza di due oggetti
		/// </summary>
		/// <param name="obj">Oggetto da confrontare</param>
		/// <returns>Vero se i due oggetti contengono gli stessi valori</returns>
		public override Boolean Equals(Object obj)
		{
			if (obj == null) return false;
			if (!(obj is RelStilePar)) return false;

			RelStilePar b = (RelStilePar)obj;
			// A null name and an empty name count as equal.
			if ((m_nome ?? String.Empty) != (b.m_nome ?? String.Empty)) return false;
			// Object.Equals handles a null on either side before delegating to the text style's
			// own Equals.
			if (!Object.Equals(m_st, b.m_st)) return false;
			if (m_al != b.m_al) return false;

			return true;
		}
		/// <summary>
		/// Verifica se due oggetti sono uguali
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se gli oggetti sono uguali</returns>
		public static Boolean operator ==(RelStilePar a, RelStilePar b)
		{
			if ((Object)a == null) return (Object)b == null;
			return a.Equals(b);
		}
		/// <summary>
		/// Verifica se due oggetti sono diversi
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se gli oggetti sono diversi</returns>
		public static Boolean operator !=(RelStilePar a, RelStilePar b)
		{
			return !(a == b);
		}
		#endregion

		#region Confronto
		/// <summary>
		/// Confronta questo oggetto con un'altro restituendo un valore indicativo della relazione di ordine tra i due
		/// </summary>
		/// <returns>Un valore minore di 0 se "this" precede "other" nell'ordinamento, 0 se i due devono essere considerati uguali ed infine un valore maggiore di 0 se "this" segue "other" nell'ordinamento</returns>
		/// <param name="o">Oggetto con cui confrontare questo</param>
		public int CompareTo(Object o)
		{
			// The cast throws for objects of another type. A null argument stays null and ends up
			// returning 1.
			RelStilePar b = (RelStilePar)o;
			return this.CompareTo(b);
		}
		/// <summary>
		/// Confronta questo oggetto con un'altro restituendo un valore indicativo della relazione di ordine tra i due
		/// </summary>
		/// <returns>Un valore minore di 0 se "this" precede "other" nell'ordinamento, 0 se i due devono essere considerati uguali ed infine un valore maggiore di 0 se "this" segue "other" nell'ordinamento</returns>
		/// <param name="other">Oggetto con cui confrontare questo</param>
		public int CompareTo(RelStilePar other)
		{
			if ((Object)other == null) return 1;
			// Names are compared without regard to case, but Equals is case-sensitive. So two
			// styles can compare as 0 yet not be equal.
			return String.Compare(m_nome, other.m_nome, true);
		}

		/// <summary>
		/// Verifica se un oggetto precede un'altro nell'ordinamento
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se 'a' precede 'b' nell'ordinamento</returns>
		public static Boolean operator <(RelStilePar a, RelStilePar b)
		{
			return Gen.OperatoreMinore<RelStilePar>(a, b);
		}
		/// <summary>
		/// Verifica se un oggetto segue un'altro nell'ordinamento
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se 'a' segue 'b' nell'ordinamento</returns>
		public static Boolean operator >(RelStilePar a, RelStilePar b)
		{
			return Gen.OperatoreMaggiore<RelStilePar>(a, b);
		}
		/// <summary>
		/// Verifica se un oggetto precede o è uguale ad un'altro nell'ordinamento
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se 'a' precede o è uguale a 'b' nell'ordinamento</returns>
		public static Boolean operator <=(RelStilePar a, RelStilePar b)
		{
			return Gen.OperatoreMinoreUguale<RelStilePar>(a, b);
		}
		/// <summary>
		/// Verifica se un oggetto segue o è uguale ad un'altro nell'ordinamento
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se 'a' segue o è uguale a 'b' nell'ordinamento</returns>
		public static Boolean operator >=(RelStilePar a, RelStilePar b)
		{
			return Gen.OperatoreMaggioreUguale<RelStilePar>(a, b);
		}
		#endregion

		#region Sorters
		/// <summary>
		/// Confronta due oggetti secondo il criterio di ordinamento basato sul nome
		/// </summary>
		public class ConfrontaPerNome : System.Collections.IComparer, IComparer<RelStilePar>
		{
			/// <summary>
			/// Costruttore
			/// </summary>
			public ConfrontaPerNome()
			{ }
			/// <summary>
			/// Confronta due oggetti restituendo un valore minore, uguale o maggiore di 0 a seconda dell'ordinamento dei due
			/// </summary>
			/// <param name="a">Primo oggetto da confrontare</param>
			/// <param name="b">Secondo oggetto da confrontare</param>
			/// <returns>Valore dell'ordinamento</returns>
			public int Compare(Object a, Object b)
			{
				RelStilePar sa = (RelStilePar)a;
				RelStilePar sb = (RelStilePar)b;
				return this.Compare(sa, sb);
			}
			/// <summary>
			/// Confronta due oggetti restituendo un valore minore, uguale o maggiore di 0 a seconda dell'ordinamento dei due
			/// </summary>
			/// <param name="a">Primo oggetto da confrontare</param>
			/// <param name="b">Secondo oggetto da confrontare</param>
			/// <returns>Valore dell'ordinamento</returns>
			public int Compare(RelStilePar a, RelStilePar b)
			{
				// This comparer puts null entries after all non-null ones.
				if ((Object)a == null && (Object)b == null) return 0;
				if ((Object)a == null) return 1;
				if ((Object)b == null) return -1;
				return a.CompareTo(b);
			}
		}
		/// <summary>
		/// Confronta un valore scalare con un singolo oggettoi secondo il criterio di ordinamento basato sul campo scalare designato
		/// </summary>
		public class ConfrontaPerNomeStringa : Util.IFixedComparer<RelStilePar>
		{
			private String m_nome;
			/// <summary>
			/// Costruisce il comparatore modellandolo sul valore scalare passato
			/// </summary>
			/// <param name="nome">Scalare usato come modello per il confronto</param>
			public ConfrontaPerNomeStringa(String nome)
			{
				m_nome = nome;
			}
			/// <summary>
			/// Confronta il valore scalare sorgente con un campo di un singolo oggetto restituendo un valore minore, uguale o maggiore di 0 a seconda dell'ordinamento oggetto - modello
			/// </summary>
			/// <param name="v">Oggetto da confrontare</param>
			/// <returns>Valore dell'ordinamento</returns>
			public int Compare(RelStilePar v)
			{
				// A null pattern equals only a null object. Otherwise a null object ranks below
				// the pattern and a null pattern ranks below any object.
				if (m_nome == null && (Object)v == null) return 0;
				if ((Object)v == null) return 1;
				if (m_nome == null) return -1;
				return String.Compare(m_nome, v.Nome, true);
			}
		}
		#endregion

		#region Conversione da/in XML
		/// <summary>
		/// Converte un oggetto nel relativo codice XML e lo scrive nel writer passato
		/// </summary>
		/// <param name="wrt">Writer XML a cui passare il codice</param>
		/// <param name="ns_uri">Optionale: specifica il namespace dei tag XML</param>
		public void ConvertiInXml(XmlWriter wrt, String ns_uri)
		{
			// The element name and versione must match what ConvertiDaXml checks.
			wrt.WriteStartElement("RelStilePar", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");

			wrt.WriteAttributeString("nome", ns_uri,
				m_nome);
			// The alignment is stored as its integer value. Sinistra is written as "-1", and
			// renumbering the enum changes the meaning of saved files.
			wrt.WriteAttributeString("al", ns_uri,
				XmlConvert.ToString((int)m_al));

			// The text style is written as the single child element, after all the attributes.
			m_st.ConvertiInXml(wrt, ns_uri);

			wrt.WriteEndElement();
		}
		/// <summary>
		/// Carica da un XmlReader il codice XML di questo oggetto
		/// </summary>
		/// <param name="rdr">Reader XML da cui leggere il codice</param>
		/// <param name="ns_uri">Optionale: specifica il namespace dei tag XML</param>
		public void ConvertiDaXml(XmlReader rdr, String ns_uri)
		{
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "RelStilePar") throw new ErrXmlConvNomeElementoException("RelStilePar", rdr.LocalName);
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione") throw new ErrXmlConvAttributoMancanteException("RelStilePar", "versione");
			if (rdr.Value != "1.0") throw new ErrXmlConvVersioneException("RelStilePar", rdr.Value);
			// Missing attributes keep this object's current values, and unknown ones are ignored.
			while (rdr.MoveToNextAttribute())
			{
				String attr = rdr.LocalName;
				if (attr == "nome")
					m_nome = rdr.Value;
				else if (attr == "al")
					m_al = (RelAllTesto)XmlConvert.ToInt32(rdr.Value);
			}
			// The reader is returned from the attributes to the element so its depth can serve as
			// the boundary for reading children.
			rdr.MoveToElement();
			int depth = rdr.Depth;
			rdr.Read();
			// A self-closing or childless element leaves the text style as it was.
			if (rdr.Depth <= depth) return;
			while (rdr.Depth > depth)
			{
				// Text, whitespace and comments before the first child are skipped.
				if (rdr.NodeType != XmlNodeType.Element)
				{
					rdr.Read();
					continue;
				}
				// The first child element is passed to the text style whatever its name, and that
				// loader validates it.
				m_st.ConvertiDaXml(rdr, ns_uri);

				// This consumes the rest of this element down to its own depth. The break ensures
				// only one child is ever read.
				XmlConv.XmlEsciDaElemento(rdr, depth);
				break;
			}
		}
		#endregion
	}

}
