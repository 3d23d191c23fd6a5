#pragma warning disable 1591

namespace MideVan {
	using System;
	using System.Collections;
	using System.Collections.Generic;
	using System.Drawing;
	using System.Windows.Forms;
	using System.Xml;

	/// <summary>
	///  Caratteristiche elementari capicorda trefolo.
	///  
	/// 	*** NON DERIVARE ULTERIORMENTE ***
	/// </summary>
	[Serializable()]
	public sealed class CtlTrefoloCap : CtlElemento  {

		// Campi privati.

		private string m_nome;
		/// <summary>
		/// Field values are not validated here: the parameterised constructor and the setters store
		/// whatever they receive, including null strings and negative sizes.
		/// </summary>
		private string m_note;
		/// <summary>
		/// Nominal diameter in millimetres; it is kept on its own and is not updated when the area
		/// changes.
		/// </summary>
		private double m_dn; // mm.
		/// <summary>
		/// Nominal cross-section area in square millimetres; it is kept on its own and is not
		/// updated when the diameter changes.
		/// </summary>
		private double m_an; // mm2.
		private Color m_cl;

		protected internal static int ConfrontaPerNumeroScelteCres(CtlTrefoloCap x, CtlTrefoloCap y) {return CtlElemento.ConfrontaPerNumeroScelteCres(x, y);}
		protected internal static int ConfrontaPerNumeroScelteDecr(CtlTrefoloCap x, CtlTrefoloCap y) {return CtlElemento.ConfrontaPerNumeroScelteDecr(x, y);}
		protected internal static int ConfrontaPerDataUltimaSceltaCres(CtlTrefoloCap x, CtlTrefoloCap y) {return CtlElemento.ConfrontaPerDataUltimaSceltaCres(x, y);}
		protected internal static int ConfrontaPerDataUltimaSceltaDecr(CtlTrefoloCap x, CtlTrefoloCap y) {return CtlElemento.ConfrontaPerDataUltimaSceltaDecr(x, y);}

		// Costruttori.

		/// <summary>
		///  Crea un nuovo oggetto CtlTrefoloCap.
		/// </summary>
		public CtlTrefoloCap() {
			m_nome = string.Empty;
			m_note = string.Empty;
			m_dn = 0.0;
			m_an = 0.0;
			m_cl = Color.Blue;
		}

		/// <summary>
		///  Crea un nuovo oggetto CtlTrefoloCap.
		/// </summary>
		public CtlTrefoloCap(string nome, string note, double dn, double an, Color cl) {
			m_nome = nome;
			m_note = note;
			m_dn = dn;
			m_an = an;
			m_cl = cl;
		}

		/// <summary>
		///  Crea un nuovo oggetto CtlTrefoloCap come copia di un oggetto esistente.
		/// </summary>
		public CtlTrefoloCap(CtlTrefoloCap o) : base(o) {
			m_nome = o.m_nome;
			m_note = o.m_note;
			m_dn = o.m_dn;
			m_an = o.m_an;
			m_cl = o.m_cl;
		}

		// Metodi di accesso alle proprietà.

		public string Nome {
			get {return m_nome;}
			set {m_nome = value;}
		}

		public string Note {
			get {return m_note;}
			set {m_note = value;}
		}

		public double DiametroNominale {
			get {return m_dn;}
			set {m_dn = value;}
		}

		public double AreaNominale {
			get {return m_an;}
			set {m_an = value;}
		}

		public Color Colore {
			get {return m_cl;}
			set {m_cl = value;}
		}

		// Metodi di utilità.
		
		public double AreaDaDiametroNominale() {
			// A zero, negative or tiny diameter gives an area of 0 rather than a computed value.
			if (m_dn <= double.Epsilon) {
				return 0.0;
			} else {
				// Area of a circle from its diameter, A = pi * d^2 / 4; for example, 2 mm gives
				// about 3.1416 mm2.
				return m_dn * m_dn * Math.PI / 4.0;
			}
		}

		public double DiametroDaAreaNominale() {
			// A zero, negative or tiny area gives a diameter of 0 rather than a square root.
			if (m_an <= double.Epsilon) {
				return 0.0;
			} else {
				// Inverse of the area formula, d = sqrt(4A / pi); for example, 3.1416 mm2 gives
				// about 2 mm.
				return Math.Sqrt(4.0 * m_an / Math.PI);
			}
		}

		// Ridefinizioni.

		public override CtlElemento Clone() {
			return new CtlTrefoloCap(this);
		}

		public override bool Equals(object obj) {

			// Eguaglianza a questo livello.
			if (! base.Equals(obj)) return false;
			// Null and type checks come after the base comparison, so the base Equals decides
			// first how a null or foreign object is treated.
			if (obj == null) return false;
			if (! (obj is CtlTrefoloCap)) return false;
			CtlTrefoloCap e = (CtlTrefoloCap) obj;

			// Controllo campi specifici.
			if (string.CompareOrdinal(m_nome ?? string.Empty, e.m_nome ?? string.Empty) != 0) return false;
			if (string.CompareOrdinal(m_note ?? string.Empty, e.m_note ?? string.Empty) != 0) return false;
			// Exact double comparison: a diameter that has gone through a rounding round trip may
			// no longer match.
			if (m_dn != e.m_dn) return false;
			if (m_an != e.m_an) return false;
			// Colours are compared by ARGB value, so a named colour and an unnamed colour with the
			// same components count as equal.
			if (m_cl.ToArgb() != e.m_cl.ToArgb()) return false;

			// Allora gli oggetti sono uguali.
			return true;
		}

		public static bool operator ==(CtlTrefoloCap a, CtlTrefoloCap b) {
			// With a null on the left the result is true only when both operands are null; a
			// null on the right goes to Equals.
			if ((object) a == null) return (object) b == null;
			return a.Equals(b);
		}

		public static bool operator !=(CtlTrefoloCap a, CtlTrefoloCap b) {
			return !(a == b);
		}

		// Metodi di ConvertibileXml.

		/// <summary>
		///  Converte in XML la rappresentazione dell'oggetto.
		///  
		///  N.B.:
		///   * Non esegue flush della stringa di uscita.
		/// </summary>
		public override void ConvertiInXml(XmlWriter wrt, string ns_uri) {
			wrt.WriteStartElement("CtlTrefoloCap", ns_uri);
			// Version 1.0 must stay the first attribute, because ConvertiDaXml expects to find it
			// on the very first attribute.
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("nome", ns_uri, m_nome);
			wrt.WriteAttributeString("note", ns_uri, m_note);
			wrt.WriteAttributeString("dn", ns_uri, XmlConvert.ToString(m_dn));
			wrt.WriteAttributeString("an", ns_uri, XmlConvert.ToString(m_an));
			// The colour is stored as a signed 32-bit ARGB integer and read back with
			// Color.FromArgb.
			wrt.WriteAttributeString("cl", ns_uri, XmlConvert.ToString(m_cl.ToArgb()));
			// Base class data is written after this class's attributes and, as ConvertiDaXml
			// expects, it sits inside this element.
			base.ConvertiInXml(wrt, ns_uri);
			wrt.WriteEndElement();
		}

		/// <summary>
		///  Costruisce una rappresentazione dell'oggetto a partire dalla sua rappresentazione XML.
		///  
		///  N.B.:
		///   * Lo stato iniziale dell'oggetto viene ignorato e sovrascritto.
		/// </summary>
		/// <exception cref="ErrXmlConvNomeElementoException">
		///  Nome dell'elemento XML inatteso o mancante.
		/// </exception>
		/// <exception cref="ErrXmlConvAttributoMancanteException">
		///  Mancanza di un attributo obbligatorio.
		/// </exception>
		/// <exception cref="ErrXmlConvVersioneException">
		///  Versione del XML non gestita dalla classe.
		/// </exception>
		/// <exception cref="System.Xml.XmlException">
		///  E' stato generato da XmlReader.
		/// </exception>
		public override void ConvertiDaXml(XmlReader rdr, string ns_uri) {

			// Controllo elemento iniziale.
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "CtlTrefoloCap") {
				throw new ErrXmlConvNomeElementoException("CtlTrefoloCap", rdr.LocalName);
			}

			// Controllo attributo versione.
			if (! rdr.MoveToFirstAttribute() || rdr.LocalName != "versione") {
				throw new ErrXmlConvAttributoMancanteException("CtlTrefoloCap", "versione");
			}
			// Only version 1.0 is accepted; any other value stops the load before a field is
			// overwritten.
			if (rdr.Value != "1.0") {
				throw new ErrXmlConvVersioneException("CtlTrefoloCap", rdr.Value);
			}

			// Scorro gli altri attributi.
			while (true) {
				// Unknown attributes are ignored. An attribute that is missing leaves the field as
				// it was before the call.
				switch (rdr.LocalName) {
				case "nome":
					m_nome = rdr.Value;
					break;
				case "note":
					m_note = rdr.Value;
					break;
				case "dn":
					// Parsed in the invariant XML format, not in the current culture, so it
					// matches what ConvertiInXml writes.
					m_dn = XmlConvert.ToDouble(rdr.Value);
					break;
				case "an":
					m_an = XmlConvert.ToDouble(rdr.Value);
					break;
				case "cl":
					m_cl = Color.FromArgb(XmlConvert.ToInt32(rdr.Value));
					break;
				}
				if (! rdr.MoveToNextAttribute()) break;
			}
			// Puts the reader back on the element node so that Depth below refers to the element
			// and not to an attribute.
			rdr.MoveToElement();

			// Leggo da XML i contenuti base.
			int depth = rdr.Depth;
			rdr.Read();
			// An empty element, or a closing tag, ends the read without calling the base class.
			if (rdr.Depth <= depth) return; // Finito!
			// Skips whitespace, comments and other non-element nodes until the first child
			// element, which belongs to the base class.
			while (rdr.NodeType != XmlNodeType.Element) {
				rdr.Read();
				if (rdr.Depth <= depth) return; // Finito!
			}
			base.ConvertiDaXml(rdr, ns_uri);

			// Esco dall'elemento.
			XmlConv.XmlEsciDaElemento(rdr, depth);
		}

		/// <summary>
		///  Componi il nome di elemento XML da usare con con ConvertiInXml.
		/// </summary>
		public static string NomeElementoXml(string ns_prefix) {
			// A null or empty prefix gives the unqualified name.
			if (string.IsNullOrEmpty(ns_prefix)) {
				return "CtlTrefoloCap";
			} else {
				return ns_prefix + ":CtlTrefoloCap";
			}
		}

		// Auxiliari interne.

		/// <summary>
		/// Comparatore per ordinamento crescente per nome.
		/// </summary>
		public class ConfrontaPerNomeCres : IComparer, IComparer<CtlTrefoloCap> {
			public int Compare(object x, object y) {
				if (x == null && y == null) return 0;
				// Nulls sort after every object in this comparer and in all the others of this
				// class.
				if (x == null) return 1;
				if (y == null) return -1;
				CtlTrefoloCap u = (CtlTrefoloCap) x;
				CtlTrefoloCap v = (CtlTrefoloCap) y;
				return Compare(u, v);
			}
			public int Compare(CtlTrefoloCap x, CtlTrefoloCap y) {
				// Ordinal, culture-independent order; a null name counts as empty, so it sorts
				// first.
				if (string.CompareOrdinal(x.m_nome ?? string.Empty, y.m_nome ?? string.Empty) < 0) return -1;
				if (string.CompareOrdinal(x.m_nome ?? string.Empty, y.m_nome ?? string.Empty) > 0) return  1;
				return 0;
			}
		}
		
		/// <summary>
		/// Comparatore per ordinamento decrescente per nome.
		/// </summary>
		public class ConfrontaPerNomeDecr : IComparer, IComparer<CtlTrefoloCap> {
			public int Compare(object x, object y) {
				if (x == null && y == null) return 0;
				if (x == null) return 1;
				if (y == null) return -1;
				CtlTrefoloCap u = (CtlTrefoloCap) x;
				CtlTrefoloCap v = (CtlTrefoloCap) y;
				return Compare(u, v);
			}
			public int Compare(CtlTrefoloCap x, CtlTrefoloCap y) {
				if (string.CompareOrdinal(x.m_nome ?? string.Empty, y.m_nome ?? string.Empty) < 0) return  1;
				if (string.CompareOrdinal(x.m_nome ?? string.Empty, y.m_nome ?? string.Empty) > 0) return -1;
				return 0;
			}
		}

		/// <summary>
		/// Comparatore per ordinamento crescente per diametro nominale.
		/// </summary>
		public class ConfrontaPerDiametroNominaleCres : IComparer, IComparer<CtlTrefoloCap> {
			public int Compare(object x, object y) {
				if (x == null && y == null) return 0;
				if (x == null) return 1;
				if (y == null) return -1;
				CtlTrefoloCap u = (CtlTrefoloCap) x;
				CtlTrefoloCap v = (CtlTrefoloCap) y;
				return Compare(u, v);
			}
			public int Compare(CtlTrefoloCap x, CtlTrefoloCap y) {
				// NaN values compare as equal to everything, which can make the sort order
				// inconsistent.
				if (x.m_dn < y.m_dn) return -1;
				if (x.m_dn > y.m_dn) return  1;
				return 0;
			}
		}
		
		/// <summary>
		/// Comparatore per ordinamento decrescente per diametro nominale.
		/// </summary>
		public class ConfrontaPerDiametroNominaleDecr : IComparer, IComparer<CtlTrefoloCap> {
			public int Compare(object x, object y) {
				if (x == null && y == null) return 0;
				if (x == null) return 1;
				if (y == null) return -1;
				CtlTrefoloCap u = (CtlTrefoloCap) x;
				CtlTrefoloCap v = (CtlTrefoloCap) y;
				return Compare(u, v);
			}
			public int Compare(CtlTrefoloCap x, CtlTrefoloCap y) {
				if (x.m_dn < y.m_dn) return  1;
				if (x.m_dn > y.m_dn) return -1;
				return 0;
			}
		}

		/// <summary>
		/// Comparatore per ordinamento crescente per area nominale.
		/// </summary>
		public class ConfrontaPerAreaNominaleCres : IComparer, IComparer<CtlTrefoloCap> {
			public int Compare(object x, object y) {
				if (x == null && y == null) return 0;
				if (x == null) return 1;
				if (y == null) return -1;
				CtlTrefoloCap u = (CtlTrefoloCap) x;
				CtlTrefoloCap v = (CtlTrefoloCap) y;
				return Compare(u, v);
			}
			public int Compare(CtlTrefoloCap x, CtlTrefoloCap y) {
				if (x.m_an < y.m_an) return -1;
				if (x.m_an > y.m_an) return  1;
				return 0;
			}
		}
		
		/// <summary>
		/// Comparatore per ordinamento decrescente per area nominale.
		/// </summary>
		public class ConfrontaPerAreaNominaleDecr : IComparer, IComparer<CtlTrefoloCap> {
			public int Compare(object x, object y) {
				if (x == null && y == null) return 0;
				if (x == null) return 1;
				if (y == null) return -1;
				CtlTrefoloCap u = (CtlTrefoloCap) x;
				CtlTrefoloCap v = (CtlTrefoloCap) y;
				return Compare(u, v);
			}
			public int Compare(CtlTrefoloCap x, CtlTrefoloCap y) {
				if (x.m_an < y.m_an) return  1;
				if (x.m_an > y.m_an) return -1;
				return 0;
			}
		}

	}

}

#pragma warning restore 1591
