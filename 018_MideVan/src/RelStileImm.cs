using System;

using System.Xml;

namespace MideVan
{
	/// <summary>
	/// Stile relativo ad un oggetto immagine
	/// </summary>
	public sealed class RelStileImm : ICloneable, IXmlConvertibile
	{
		/// <summary>
		/// Definisce le dimensioni massime dell'immagine
		/// </summary>
		[Serializable]
		public enum RelDimImmagine
		{
			/// <summary>Le dimensioni dell'immagine sono definite dal motore di calcolo e possono dipendere anche dal tipo di output</summary>
			NonSpecificate = 0,
			/// <summary>Dimensioni fisse specificate dall'utente</summary>
			Esatte = 1,
			/// <summary>Base fissa specificata dall'utente, altezza calcolata di conseguenza</summary>
			BaseEsatta = 2,
			/// <summary>Altezza fissa specificata dall'utente, base calcolata di conseguenza</summary>
			AltezzaEsatta = 3,
			/// <summary>Dimensioni massime specificate dal'utente, il motore di calcolo restringe le dimensioni mantenendo le proporzioni dell'immagine</summary>
			Massime = 4,
			/// <summary>Base massima specificata dall'utente, altezza calcolata di conseguenza, il motore di calcolo restringe le dimensioni mantenendo le proporzioni dell'immagine</summary>
			BaseMassima = 5,
			/// <summary>Altezza massima specificata dall'utente, base calcolata di conseguenza, il motore di calcolo restringe le dimensioni mantenendo le proporzioni dell'immagine</summary>
			AltezzaMassima = 6
		}

		/// <summary>
		/// By default the size method is unspecified and both dimensions are 0.
		/// </summary>
		private RelDimImmagine m_md = RelStileImm.RelDimImmagine.NonSpecificate;
		private Single m_bcm = 0;
		private Single m_hcm = 0;

		/// <summary>
		/// Restituisce lo stile predefinito per le immagini
		/// </summary>
		public static RelStileImm Predefinito { get { return new RelStileImm(); } }

		/// <summary>
		/// Costruttore
		/// </summary>
		public RelStileImm()
		{
		}
		/// <summary>
		/// Costruttore
		/// </summary>
		/// <param name="md">Tipo dimensioni immagine</param>
		/// <param name="bcm">Base in cm</param>
		/// <param name="hcm">Altezza in cm</param>
		public RelStileImm(RelDimImmagine md, Single bcm, Single hcm)
		{
			// The values are stored without checks. Whether Base, Altezza or both are used depends
			// on the method chosen.
			m_md = md;
			m_bcm = bcm;
			m_hcm = hcm;
		}

		/// <summary>
		/// Restituisce o imposta il tipo di dimensioni dell'immagine
		/// </summary>
		public RelDimImmagine MetodoDimensioni
		{
			get { return m_md; }
			set { m_md = value; }
		}
		/// <summary>
		/// Specifica (in cm) la larghezza dell'immagine o delle immagini che verranno renderizzate
		/// </summary>
		public Single Base
		{
			// The value is in centimetres and is read as an exact or a maximum width depending on
			// MetodoDimensioni.
			get { return m_bcm; }
			set { m_bcm = value; }
		}
		/// <summary>
		/// Specifica (in cm) l'altezza dell'immagine o delle immagini che verranno renderizzate
		/// </summary>
		public Single Altezza
		{
			// The value is in centimetres and is read as an exact or a maximum height depending on
			// MetodoDimensioni.
			get { return m_hcm; }
			set { m_hcm = value; }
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
		public RelStileImm Clone()
		{
			// A memberwise copy is independent because all fields are value types.
			return (RelStileImm)this.MemberwiseClone();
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
			if (!(obj is RelStileImm)) return false;

			RelStileImm b = (RelStileImm)obj;
			if (m_md != b.m_md) return false;
			// The dimensions are compared exactly as floats, so 2.0 and 1.9999999 differ.
			if (m_bcm != b.m_bcm) return false;
			if (m_hcm != b.m_hcm) return false;
			return true;
		}
		/// <summary>
		/// Verifica se due oggetti sono uguali
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se gli oggetti sono uguali</returns>
		public static Boolean operator ==(RelStileImm a, RelStileImm b)
		{
			// A null left operand equals only a null right operand, without calling Equals.
			if ((Object)a == null) return (Object)b == null;
			return a.Equals(b);
		}
		/// <summary>
		/// Verifica se due oggetti sono diversi
		/// </summary>
		/// <param name="a">Primo oggetto da confrontare</param>
		/// <param name="b">Secondo oggetto da confrontare</param>
		/// <returns>Vero se gli oggetti sono diversi</returns>
		public static Boolean operator !=(RelStileImm a, RelStileImm b)
		{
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
			wrt.WriteStartElement("RelStileImm", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");

			// The method is stored as its integer value, so renumbering the enum changes the
			// meaning of saved files.
			wrt.WriteAttributeString("md", ns_uri,
				XmlConvert.ToString((int)m_md));
			// XmlConvert formats the number independently of culture, for example 2.5 is always
			// written as "2.5", so files load the same on any locale.
			wrt.WriteAttributeString("bcm", ns_uri,
				XmlConvert.ToString(m_bcm));
			wrt.WriteAttributeString("hcm", ns_uri,
				XmlConvert.ToString(m_hcm));

			wrt.WriteEndElement();
		}
		/// <summary>
		/// Carica da un XmlReader il codice XML di questo oggetto
		/// </summary>
		/// <param name="rdr">Reader XML da cui leggere il codice</param>
		/// <param name="ns_uri">Optionale: specifica il namespace dei tag XML</param>
		public void ConvertiDaXml(XmlReader rdr, String ns_uri)
		{
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "RelStileImm") throw new ErrXmlConvNomeElementoException("RelStileImm", rdr.LocalName);
			// The loader requires versione to be the first attribute, which is why ConvertiInXml
			// writes it first.
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione") throw new ErrXmlConvAttributoMancanteException("RelStileImm", "versione");
			if (rdr.Value != "1.0") throw new ErrXmlConvVersioneException("RelStileImm", rdr.Value);
			// Missing attributes keep this object's current values, and unknown ones are ignored.
			while (rdr.MoveToNextAttribute())
			{
				String attr = rdr.LocalName;
				if (attr == "md")
					m_md = (RelDimImmagine)XmlConvert.ToInt32(rdr.Value);
				else if (attr == "bcm")
					m_bcm = XmlConvert.ToSingle(rdr.Value);
				else if (attr == "hcm")
					m_hcm = XmlConvert.ToSingle(rdr.Value);
			}
			// This moves the reader past the RelStileImm element so the caller continues with the
			// following node.
			rdr.Skip();
		}
		#endregion
	}

}
