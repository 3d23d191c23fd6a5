using System;

using System.Drawing;
using System.Xml;

namespace MideVan
{
	/// <summary>
	/// Stile relativo ad una cella di tabella
	/// </summary>
	public sealed class RelStileCel : ICloneable, IXmlConvertibile
	{
		/// <summary>
		/// Allineamento dei dati nella cella
		/// </summary>
		[Serializable]
		public enum RelAllCella
		{
			/// <summary>Verticalmente al centro ed orizzontalmente al centro</summary>
			VCentroHCentro = 0,
			/// <summary>Verticalmente al centro ed orizzontalmente a sinistra</summary>
			VCentroHSinistra = 1,
			/// <summary>Verticalmente al centro ed orizzontalmente a destra</summary>
			VCentroHDestra = 2,
			/// <summary>Verticalmente in alto ed orizzontalmente al centro</summary>
			VAltoHCentro = 3,
			/// <summary>Verticalmente in alto ed orizzontalmente a sinistra</summary>
			VAltoHSinistra = 4,
			/// <summary>Verticalmente in alto ed orizzontalmente a destra</summary>
			VAltoHDestra = 5,
			/// <summary>Verticalmente in basso ed orizzontalmente al centro</summary>
			VBassoHCentro = 6,
			/// <summary>Verticalmente in basso ed orizzontalmente a sinistra</summary>
			VBassoHSinistra = 7,
			/// <summary>Verticalmente in basso ed orizzontalmente a destra</summary>
			VBassoHDestra = 8
		}

		/// <summary>
		/// Each setting pairs a value with a "Usa..." flag, and the value only counts while its
		/// flag is true. The default here is centred alignment with the flag off, so a new style
		/// applies no alignment until one is assigned.
		/// </summary>
		private RelAllCella m_al = RelStileCel.RelAllCella.VCentroHCentro;
		private Boolean m_al_def = false;

		/// <summary>
		/// All four borders default to drawn, but their flags start false. A fresh style therefore
		/// imposes no border setting until a setter is called.
		/// </summary>
		private Boolean m_riga_sup = true;
		private Boolean m_riga_sup_def = false;
		private Boolean m_riga_inf = true;
		private Boolean m_riga_inf_def = false;
		private Boolean m_riga_sin = true;
		private Boolean m_riga_sin_def = false;
		private Boolean m_riga_des = true;
		private Boolean m_riga_des_def = false;

		/// <summary>
		/// The background defaults to white with its flag off. A new style leaves the cell
		/// background unchanged.
		/// </summary>
		private Color m_cols = Color.White;
		private Boolean m_cols_def = false;

		/// <summary>
		/// Restituisce lo stile predefinito per le celle
		/// </summary>
		public static RelStileCel Predefinito { get { return new RelStileCel(); } }

		/// <summary>
		/// Costruttore
		/// </summary>
		public RelStileCel()
		{
		}

		/// <summary>
		/// Restituisce o imposta il tipo di allineamento del testo all'interno della cella
		/// </summary>
		public RelAllCella Allineamento
		{
			get { return m_al; }
			// Assigning the value also turns on its flag, so callers set a value with one
			// assignment. Setting UsaAllineamento to false afterwards keeps the stored value but
			// disables it.
			set { m_al = value; this.UsaAllineamento = true; }
		}
		/// <summary>
		/// Indica se assegnare ed usare l'allineamento del testo sulla cella
		/// </summary>
		public Boolean UsaAllineamento
		{
			get { return m_al_def; }
			// Changing only the flag never alters the stored value. Turning the flag back on
			// reuses whatever value was last held.
			set { m_al_def = value; }
		}

		/// <summary>
		/// Indica se deve essere disegnata una riga orizzontale nella linea superiore della cella
		/// </summary>
		public Boolean RigaSup
		{
			get { return m_riga_sup; }
			// Like every value setter in this class, this turns on the matching flag.
			set { m_riga_sup = value; this.UsaRigaSup = true; }
		}
		/// <summary>
		/// Indica se usare l'impostazione della riga orizzontale superiore della cella
		/// </summary>
		public Boolean UsaRigaSup
		{
			get { return m_riga_sup_def; }
			set { m_riga_sup_def = value; }
		}
		/// <summary>
		/// Indica se deve essere disegnata una riga orizzontale nella linea inferiore della cella
		/// </summary>
		public Boolean RigaInf
		{
			get { return m_riga_inf; }
			set { m_riga_inf = value; this.UsaRigaInf = true; }
		}
		/// <summary>
		/// Indica se usare l'impostazione della riga orizzontale inferiore della cella
		/// </summary>
		public Boolean UsaRigaInf
		{
			get { return m_riga_inf_def; }
			set { m_riga_inf_def = value; }
		}
		/// <summary>
		/// Indica se deve essere disegnata una riga verticale nella linea sinistra della cella
		/// </summary>
		public Boolean RigaSin
		{
			get { return m_riga_sin; }
			set { m_riga_sin = value; this.UsaRigaSin = true; }
		}
		/// <summary>
		/// Indica se usare l'impostazione della riga verticale sinistra della cella
		/// </summary>
		public Boolean UsaRigaSin
		{
			get { return m_riga_sin_def; }
			set { m_riga_sin_def = value; }
		}
		/// <summary>
		/// Indica se deve essere disegnata una riga verticale nella linea destra della cella
		/// </summary>
		public Boolean RigaDes
		{
			get { return m_riga_des; }
			set { m_riga_des = value; this.UsaRigaDes = true; }
		}
		/// <summary>
		/// Indica se usare l'impostazione della riga verticale destra della cella
		/// </summary>
		public Boolean UsaRigaDes
		{
			get { return m_riga_des_def; }
			set { m_riga_des_def = value; }
		}

		/// <summary>
		/// Restituisce o imposta il colore di sfondo della cella
		/// </summary>
		public Color SfoColore
		{
			get { return m_cols; }
			// Assigning a colour, even white, turns the background on.
			set { m_cols = value; this.UsaSfoColore = true; }
		}
		/// <summary>
		/// Indica se usare il colore di sfondo della cella
		/// </summary>
		public Boolean UsaSfoColore
		{
			get { return m_cols_def; }
			set { m_cols_def = value; }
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
		public RelStileCel Clone()
		{
			// A memberwise copy is already independent because every field is a value type: an
			// enum, Boolean or the Color struct.
			return (RelStileCel)this.MemberwiseClone();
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
			if (!(obj is RelStileCel)) return false;

			RelStileCel b = (RelStileCel)obj;

			// Both each value and its flag are compared. Two styles that apply the same settings
			// are still unequal if an unused stored value differs.
			if (m_al != b.m_al) return false;
			if (m_al_def != b.m_al_def) return false;

			if (m_riga_sup != b.m_riga_sup) return false;
			if (m_riga_sup_def != b.m_riga_sup_def) return false;
			if (m_riga_inf != b.m_riga_inf) return false;
			if (m_riga_inf_def != b.m_riga_inf_def) return false;
			if (m_riga_sin != b.m_riga_sin) return false;
			if (m_riga_sin_def != b.m_riga_sin_def) return false;
			if (m_riga_des != b.m_riga_des) return false;
			if (m_riga_des_def != b.m_riga_des_def) return false;

			// Colours are compared as ARGB integers, so a named colour equals an unnamed one with
			// the same channels. For example, Color.White and Color.FromArgb(-1) are both ARGB -1
			// (0xFFFFFFFF).
			if (m_cols.ToArgb() != b.m_cols.ToArgb()) return false;
			if (m_cols_def != b.m_cols_def) return false;

			return true;
		}
		/// <summary>
		/// Verifica se due oggetti sono uguali
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se gli oggetti sono uguali</returns>
		public static Boolean operator ==(RelStileCel a, RelStileCel b)
		{
			// A null left operand equals only a null right operand, without calling Equals. A null
			// right operand reaches Equals, which returns false.
			if ((Object)a == null) return (Object)b == null;
			return a.Equals(b);
		}
		/// <summary>
		/// Verifica se due oggetti sono diversi
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se gli oggetti sono diversi</returns>
		public static Boolean operator !=(RelStileCel a, RelStileCel b)
		{
			// This is defined as the exact negation of ==, so the two operators always agree.
			return !(a == b);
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
			// The element name and the versione attribute must match what ConvertiDaXml checks.
			wrt.WriteStartElement("RelStileCel", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");

			// The alignment is stored as its integer value, so renumbering the enum members
			// changes the meaning of saved files.
			wrt.WriteAttributeString("al", ns_uri,
				XmlConvert.ToString((int)m_al));
			wrt.WriteAttributeString("al_def", ns_uri,
				XmlConvert.ToString(m_al_def));

			wrt.WriteAttributeString("riga_sup", ns_uri,
				XmlConvert.ToString(m_riga_sup));
			wrt.WriteAttributeString("riga_sup_def", ns_uri,
				XmlConvert.ToString(m_riga_sup_def));
			wrt.WriteAttributeString("riga_inf", ns_uri,
				XmlConvert.ToString(m_riga_inf));
			wrt.WriteAttributeString("riga_inf_def", ns_uri,
				XmlConvert.ToString(m_riga_inf_def));
			wrt.WriteAttributeString("riga_sin", ns_uri,
				XmlConvert.ToString(m_riga_sin));
			wrt.WriteAttributeString("riga_sin_def", ns_uri,
				XmlConvert.ToString(m_riga_sin_def));
			wrt.WriteAttributeString("riga_des", ns_uri,
				XmlConvert.ToString(m_riga_des));
			wrt.WriteAttributeString("riga_des_def", ns_uri,
				XmlConvert.ToString(m_riga_des_def));

			// The colour is stored as a signed ARGB integer; white is written as "-1".
			wrt.WriteAttributeString("cols", ns_uri,
				XmlConvert.ToString(m_cols.ToArgb()));
			wrt.WriteAttributeString("cols_def", ns_uri,
				XmlConvert.ToString(m_cols_def));


			wrt.WriteEndElement();
		}
		/// <summary>
		/// Carica da un XmlReader il codice XML di questo oggetto
		/// </summary>
		/// <param name="rdr">Reader XML da cui leggere il codice</param>
		/// <param name="ns_uri">Optionale: specifica il namespace dei tag XML</param>
		public void ConvertiDaXml(XmlReader rdr, String ns_uri)
		{
			// The reader must be positioned on the start tag of a RelStileCel element.
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "RelStileCel") throw new ErrXmlConvNomeElementoException("RelStileCel", rdr.LocalName);
			// The loader requires versione to be the first attribute, which is why ConvertiInXml
			// writes it first.
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione") throw new ErrXmlConvAttributoMancanteException("RelStileCel", "versione");
			if (rdr.Value != "1.0") throw new ErrXmlConvVersioneException("RelStileCel", rdr.Value);

			// Only the background is reset before reading. A document without cols or cols_def
			// loads as unused white, while other missing attributes keep this object's current
			// values.
			m_cols = Color.White;
			m_cols_def = false;
			// Unknown attribute names are ignored. A value XmlConvert cannot parse throws, leaving
			// the attributes read so far already applied.
			while (rdr.MoveToNextAttribute())
			{
				String attr = rdr.LocalName;
				if (attr == "al")
					m_al = (RelAllCella)XmlConvert.ToInt32(rdr.Value);
				else if (attr == "al_def")
					m_al_def = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "riga_sup")
					m_riga_sup = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "riga_sup_def")
					m_riga_sup_def = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "riga_inf")
					m_riga_inf = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "riga_inf_def")
					m_riga_inf_def = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "riga_sin")
					m_riga_sin = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "riga_sin_def")
					m_riga_sin_def = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "riga_des")
					m_riga_des = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "riga_des_def")
					m_riga_des_def = XmlConvert.ToBoolean(rdr.Value);
				else if (attr == "cols")
					m_cols = Color.FromArgb(XmlConvert.ToInt32(rdr.Value));
				else if (attr == "cols_def")
					m_cols_def = XmlConvert.ToBoolean(rdr.Value);
			}
			// This moves the reader past the RelStileCel element so the caller continues with the
			// following node.
			rdr.Skip();
		}
		#endregion
	}
}
