using System;
using System.Xml;
using System.Drawing;


namespace MideVan
{
	/// <summary>
	/// Descrive lo stile utilizzato per le tabelle e le loro celle.
	/// Comprende indicazioni di default per le celle, ma e' previsto siano modificate 
	/// cella per cella.
	/// </summary>
	public sealed class RelStileTab : ICloneable, IComparable, IComparable<RelStileTab>, IXmlConvertibile
	{
		#region Tipo

		/// <summary>
		/// Allineamento della tabella all'interno della sezione.
		/// </summary>
		[Serializable]
		public enum RelAllTabella
		{
			/// <summary>
			/// Tabella allineata a sinistra.
			/// </summary>
			Sinistra = 0,
			/// <summary>
			/// Tabella centrata.
			/// </summary>
			Centro = 1,
			/// <summary>
			/// Tabella allineata a destra.
			/// </summary>
			Destra = 2
		}

		#endregion

		#region campi privati

		// il nome dello stile
		private string m_nome;
		// tipologia del testo contenuto nelle celle: tipo,colore,pos, grassetto, corsivo
		private RelStileTes m_stt;
		// allineamento della tabella all'interno della sezione corrente
		private RelAllTabella m_all;

		#endregion

		#region Comparatori

		/// <summary>
		/// Implementazione di IComparer(T).
		/// </summary>
		public class ConfrontaPerNome : System.Collections.IComparer, System.Collections.Generic.IComparer<RelStileTab>
		{
			public ConfrontaPerNome()
			{
			}
			/// <summary>
			/// Non-RelStileTab arguments make the casts throw InvalidCastException.
			/// </summary>
			public int Compare(object a, object b)
			{
				RelStileTab riga1 = (RelStileTab)a;
				RelStileTab riga2 = (RelStileTab)b;

				return Compare(riga1, riga2);
			}

			public int Compare(RelStileTab a, RelStileTab b)
			{
				// Null sorts after any style. When b alone is null, the result is -1 and CompareTo
				// is not called, because CompareTo returns 1 for a null argument, which is the
				// opposite sign.
				if ((object)a == null && (object)b == null)
					return 0;
				else if ((object)a == null)
					return 1;
				else if ((object)b == null)
					return -1;
				else
					return a.CompareTo(b);
			}
		}

		/// <summary>
		/// Implementa la classe Util.IFixedComparer per ordinare le tabelle per nome.
		/// </summary>
		public class ConfrontaPerNomeStringa : Util.IFixedComparer<RelStileTab>
		{
			private string m_nome;

			public ConfrontaPerNomeStringa(string nome)
			{
				m_nome = nome;
			}

			/// <summary>
			/// The fixed name is compared against v, so a negative result means the fixed name
			/// comes before v.Nome. The comparison ignores case, just as CompareTo does.
			/// </summary>
			public int Compare(RelStileTab v)
			{
				// The order here is the reverse of ConfrontaPerNome: a null v sorts before the
				// fixed name, and a null fixed name sorts before every style.
				if (m_nome == null && (object)v == null)
					return 0;
				else if ((object)v == null)
					return 1;
				else if (m_nome == null)
					return -1;
				else
					return String.Compare(m_nome, v.Nome, true /* ignora case */);
			}
		}

		#endregion

		#region Proprietà per il costruttore

		/// <summary>
		/// Restituisce uno stile con le impostazioni predefinite.
		/// </summary>
		public static RelStileTab Predefinito
		{
			get
			{
				// Each call returns a new instance, so a caller can modify the result without
				// affecting other defaults.
				return new RelStileTab();
			}
		}

		#endregion

		#region Metodi pubblici non-shared

		public RelStileTab()
		{
			m_nome = String.Empty;
			m_stt = new RelStileTes();
			// By default a table is centred, has an empty name and uses a text style in which no
			// attribute is enabled.
			m_all = RelAllTabella.Centro;
		}

		/// <summary>
		/// Restituisce o imposta il nome dello stile.
		/// </summary>
		public string Nome
		{
			get { return m_nome; }
			set { m_nome = value; }
		}

		/// <summary>
		/// Restituisce o imposta l'allineamento della tabella.
		/// </summary>
		public RelAllTabella Allineamento
		{
			get { return m_all; }
			set { m_all = value; }
		}

		/// <summary>
		/// Restituisce o imposta lo stile del testo delle celle.
		/// </summary>
		public RelStileTes StileTesto
		{
			get { return m_stt; }
			set { m_stt = value; }
		}

		// cloning
		Object ICloneable.Clone()
		{
			return Clone();
		}

		public RelStileTab Clone()
		{
			RelStileTab ret = (RelStileTab)this.MemberwiseClone();

			// MemberwiseClone copies the reference to m_stt, so it is replaced with its own copy.
			// Otherwise the clone and the original would share, and change, the same text style.
			// This requires m_stt to be non-null.
			ret.m_stt = m_stt.Clone();

			return ret;
		}

		// uguaglianza
		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;
			if (!(obj is RelStileTab))
				return false;

			RelStileTab val = (RelStileTab)obj;

			// The name is compared case-sensitively here, while CompareTo ignores case. Two styles
			// can therefore sort as equal yet not be Equals.
			if (String.Compare(this.m_nome, val.m_nome) != 0)
				return false;
			if (!object.Equals(this.m_stt, val.m_stt))
				return false;
			if (this.m_all != val.m_all)
				return false;

			return true;
		}
		public static bool operator ==(RelStileTab a, RelStileTab b)
		{
			// A null left operand equals only a null right operand.
			if ((object)a == null)
				return (object)b == null;
			else
				return a.Equals(b);
		}
		public static bool operator !=(RelStileTab a, RelStileTab b)
		{
			return !(a == b);
		}

		// confronto
		public int CompareTo(Object obj)
		{
			// The cast throws InvalidCastException when obj is not a RelStileTab; null passes
			// through and compares as smaller.
			RelStileTab t = (RelStileTab)obj;

			return CompareTo(t);
		}
		public int CompareTo(RelStileTab other)
		{
			// A non-null style sorts after null. This matches ConfrontaPerNome, which also places
			// null last.
			if ((object)other == null)
				return 1;

			return String.Compare(this.m_nome, other.m_nome, true /* ignora case */);
		}
		public static bool operator <(RelStileTab a, RelStileTab b)
		{
			return Gen.OperatoreMinore<RelStileTab>(a, b);
		}
		public static bool operator >(RelStileTab a, RelStileTab b)
		{
			return Gen.OperatoreMaggiore<RelStileTab>(a, b);
		}
		public static bool operator <=(RelStileTab a, RelStileTab b)
		{
			return Gen.OperatoreMinoreUguale<RelStileTab>(a, b);
		}
		public static bool operator >=(RelStileTab a, RelStileTab b)
		{
			return Gen.OperatoreMaggioreUguale<RelStileTab>(a, b);
		}

		// conversione in/da xml
		public void ConvertiInXml(System.Xml.XmlWriter wrt, String ns_uri)
		{
			// Writes the "versione" attribute first because ConvertiDaXml requires it to be the
			// first attribute and rejects anything other than the exact string "1.0".
			wrt.WriteStartElement("RelStileTab", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("nome", ns_uri, m_nome);
			wrt.WriteAttributeString("all", ns_uri, System.Xml.XmlConvert.ToString((int)m_all));
			m_stt.ConvertiInXml(wrt, ns_uri);
			wrt.WriteEndElement();
		}
		public void ConvertiDaXml(System.Xml.XmlReader rdr, String ns_uri)
		{
			if (rdr.NodeType != System.Xml.XmlNodeType.Element || String.Compare(rdr.LocalName, "RelStileTab") != 0)
				throw new ErrXmlConvNomeElementoException("RelStileTab", rdr.LocalName);

			// The version must be the first attribute; a document whose first attribute is
			// anything else fails here even if "versione" appears later.
			if (!rdr.MoveToFirstAttribute() || String.Compare(rdr.LocalName, "versione") != 0)
				throw new ErrXmlConvAttributoMancanteException("RelStileTab", "versione");
			if (String.Compare(rdr.Value, "1.0") != 0)
				throw new ErrXmlConvVersioneException("RelStileTab", rdr.Value);

			// legge gli attributi che possono essere indifferentemente impostati
			do
			{
				switch (rdr.LocalName)
				{
					case "nome":
						this.m_nome = rdr.Value;
						break;
					case "all":
						// The integer is cast without a range check, so a value outside 0..2
						// yields an undefined RelAllTabella rather than an exception. A
						// non-numeric value throws FormatException from XmlConvert.
						this.m_all = (RelAllTabella)System.Xml.XmlConvert.ToInt32(rdr.Value);
						break;
				}
			}
			while (rdr.MoveToNextAttribute());

			// Returns from the attributes to the element so that Depth is the element's depth.
			// Every later "Depth <= depth" test depends on this value to tell when the reader has
			// left this element.
			rdr.MoveToElement();
			int depth = rdr.Depth;

			// si sposta all'elemento successivo e legge sotto elementi
			rdr.Read();
			// For an empty or self-closing element, the first Read moves to a sibling or to the
			// parent's end tag. The method then returns and keeps the current text style.
			if (rdr.Depth <= depth)
				return;

			// salta i ritorni a capo tra un elemento e l' altro, ecc
			while (rdr.NodeType != XmlNodeType.Element)
			{
				rdr.Read();
				if (rdr.Depth <= depth)
					return;
			}

			// legge lo stile del testo
			this.m_stt.ConvertiDaXml(rdr, ns_uri);

			#region salta il resto se ve e non ci sono più sotto elementi
			// salta il resto se ve e non ci sono più sotto elementi
			XmlConv.XmlEsciDaElemento(rdr, depth);
			#endregion
		}

		#endregion
	}

	/// <summary>
	/// Descrive lo stile utilizzato per il testo delle tabelle.
	/// </summary>
	public sealed class RelStileTes : ICloneable, IXmlConvertibile
	{
		#region Tipo

		/// <summary>
		/// Tipologia di carattere utilizzata per la tabele.
		/// </summary>
		[Serializable]
		public enum RelCarTipo
		{
			/// <summary>
			/// Utilizza il carattere prdefinito del sistema.
			/// </summary>
			PreDef,
			/// <summary>
			/// Utilizza un carattere compatibile con il greco antico.
			/// </summary>
			Greco,
			/// <summary>
			/// Utilizza il carattere specificato da CarNome.
			/// </summary>
			Nome
		}

		/// <summary>
		/// Posizione verticale rispetto alla linea base del testo utilizzata per le tabelle.
		/// </summary>
		[Serializable]
		public enum RelPosTesto
		{
			/// <summary>
			/// Testo ad apice rispetto alla linea di base.
			/// </summary>
			Apice = 1,
			/// <summary>
			/// Testo normale.
			/// </summary>
			Normale = 0,
			/// <summary>
			/// Testo a pedice.
			/// </summary>
			Pedice = -1
		}

		#endregion

		#region Campi privati

		// tipologia del carattere
		private RelCarTipo m_foti;
		// nome del carattere
		private string m_fono;
		// se true usa il carattere fono...
		private bool m_fo_def;
		// la dimensione del carattere
		private int m_alt;
		// se true usa la dimensione m_alt
		private bool m_alt_def;
		// colore del testo
		private Color m_colt;
		// se true usa il colore m_colt
		private bool m_colt_def;
		// parametro grassetto
		private bool m_gras;
		// se true usa grassetto
		private bool m_gras_def;
		// parametro corsivo
		private bool m_cors;
		// se true usa corsivo
		private bool m_cors_def;
		// allineamento testo: apice, pinde o normale
		private RelPosTesto m_pos;
		// se true usa testo apice o pinde
		private bool m_pos_def;

		#endregion

		#region Proprietà per il costruttore

		/// <summary>
		/// Restituisce uno stile con le impostazioni predefinite.
		/// </summary>
		public static RelStileTes Predefinito
		{
			get
			{
				return new RelStileTes();
			}
		}
		#endregion

		#region Metodi pubblici non-shared

		/// <summary>
		/// Crea lo stile per il testo con le impostazioni predefinite.
		/// </summary>
		public RelStileTes()
		{
			m_foti = RelCarTipo.PreDef;
			m_fono = String.Empty;
			m_fo_def = false;
			// Each value starts paired with a false "Usa" flag, so the value is stored but not
			// applied. For example, the size is 10 but inactive until CarAltezza is set.
			m_alt = 10;
			m_alt_def = false;
			m_colt = Color.Black;
			m_colt_def = false;
			m_gras = false;
			m_gras_def = false;
			m_cors = false;
			m_cors_def = false;
			m_pos = RelPosTesto.Normale;
			m_pos_def = false;
		}
		/// <summary>
		/// Crea lo stile per le tabelle con proprieta' personalizzate.
		/// </summary>
		public RelStileTes(Color col) : this() { CarColore = col; }
		/// <summary>
		/// Crea lo stile per le tabelle con proprieta' personalizzate.
		/// </summary>
		public RelStileTes(RelCarTipo ct) : this() { CarTipo = ct; }
		/// <summary>
		/// Crea lo stile per le tabelle con proprieta' personalizzate.
		/// </summary>
		public RelStileTes(RelPosTesto pos) : this() { Posizione = pos; }
		/// <summary>
		/// Crea lo stile per le tabelle con proprieta' personalizzate.
		/// </summary>
		public RelStileTes(RelCarTipo ct, RelPosTesto pos) : this() { CarTipo = ct; Posizione = pos; }
		/// <summary>
		/// Crea lo stile per le tabelle con proprieta' personalizzate.
		/// </summary>
		public RelStileTes(bool cor, bool gra) : this() { Corsivo = cor; Grassetto = gra; }
		/// <summary>
		/// Crea lo stile per le tabelle con proprieta' personalizzate.
		/// </summary>
		public RelStileTes(Color col, bool cor, bool gra) : this() { CarColore = col; Corsivo = cor; Grassetto = gra; }
		/// <summary>
		/// Crea lo stile per le tabelle con proprieta' personalizzate.
		/// </summary>
		public RelStileTes(RelCarTipo ct, RelPosTesto pos, bool cor, bool gra) : this() { CarTipo = ct; Posizione = pos; Corsivo = cor; Grassetto = gra; }
		/// <summary>
		/// Crea lo stile per le tabelle con proprieta' personalizzate.
		/// </summary>
		public RelStileTes(Color col, RelCarTipo ct, RelPosTesto pos, bool cor, bool gra) : this() { CarColore = col; CarTipo = ct; Posizione = pos; Corsivo = cor; Grassetto = gra; }

		/// <summary>
		/// Restituisce o imposta la tipologia del carattere; ne attiva l'uso.
		/// </summary>
		public RelCarTipo CarTipo
		{
			get { return m_foti; }
			set
			{
				m_foti = value;
				// Assigning any value, even the current one, turns on its "Usa" flag. Clearing the
				// flag afterwards is the only way to set a value while keeping it disabled.
				UsaCar = true;
			}
		}

		/// <summary>
		/// Restituisce o imposta il nome del carattere; imposta la tipologia Nome e ne attiva l'uso.
		/// </summary>
		public string CarNome
		{
			get { return m_fono; }
			set
			{
				m_fono = value;
				// Assigning a font name also switches the type to Nome. A later CarTipo assignment
				// can change the type again while keeping the name.
				CarTipo = RelCarTipo.Nome;
				UsaCar = true;
			}
		}

		/// <summary>
		/// Restituisce o imposta se usare il carattere.
		/// </summary>
		public bool UsaCar
		{
			get { return m_fo_def; }
			set { m_fo_def = value; }
		}

		/// <summary>
		/// Restituisce o imposta la dimensione del carattere; ne attiva l'uso.
		/// </summary>
		public int CarAltezza
		{
			get { return m_alt; }
			set
			{
				m_alt = value;
				UsaCarAltezza = true;
			}
		}

		/// <summary>
		/// Restituisce o imposta se usare la dimensione del carattere.
		/// </summary>
		public bool UsaCarAltezza
		{
			get { return m_alt_def; }
			set { m_alt_def = value; }
		}

		/// <summary>
		/// Restituisce o imposta il colore del testo; ne attiva l'uso.
		/// </summary>
		public Color CarColore
		{
			get { return m_colt; }
			set
			{
				m_colt = value;
				UsaCarColore = true;
			}
		}

		/// <summary>
		/// Restituisce o imposta se usare il colore del testo.
		/// </summary>
		public bool UsaCarColore
		{
			get { return m_colt_def; }
			set { m_colt_def = value; }
		}

		/// <summary>
		/// Restituisce o imposta il grassetto; ne attiva l'uso.
		/// </summary>
		public bool Grassetto
		{
			get { return m_gras; }
			set
			{
				m_gras = value;
				UsaGrassetto = true;
			}
		}

		/// <summary>
		/// Restituisce o imposta se usare il grassetto.
		/// </summary>
		public bool UsaGrassetto
		{
			get { return m_gras_def; }
			set { m_gras_def = value; }
		}

		/// <summary>
		/// Restituisce o imposta il corsivo; ne attiva l'uso.
		/// </summary>
		public bool Corsivo
		{
			get { return m_cors; }
			set
			{
				m_cors = value;
				UsaCorsivo = true;
			}
		}

		/// <summary>
		/// Restituisce o imposta se usare il corsivo.
		/// </summary>
		public bool UsaCorsivo
		{
			get { return m_cors_def; }
			set { m_cors_def = value; }
		}

		/// <summary>
		/// Restituisce o imposta la posizione del testo; ne attiva l'uso.
		/// </summary>
		public RelPosTesto Posizione
		{
			get { return m_pos; }
			set
			{
				m_pos = value;
				UsaPosizione = true;
			}
		}

		/// <summary>
		/// Restituisce o imposta se usare la posizione del testo.
		/// </summary>
		public bool UsaPosizione
		{
			get { return m_pos_def; }
			set { m_pos_def = value; }
		}

		// cloning
		Object ICloneable.Clone()
		{
			return Clone();
		}

		/// <summary>
		/// Crea una copia dell' oggetto.
		/// </summary>
		public RelStileTes Clone()
		{
			// A shallow copy is enough because every field is a value type or an immutable string.
			RelStileTes ret = (RelStileTes)this.MemberwiseClone();

			return ret;
		}

		// uguaglianza
		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;
			if (!(obj is RelStileTes))
				return false;

			RelStileTes val = (RelStileTes)obj;

			if (this.m_foti != val.m_foti)
				return false;
			if (String.Compare(this.m_fono, val.m_fono) != 0)
				return false;
			if (this.m_fo_def != val.m_fo_def)
				return false;
			if (this.m_alt != val.m_alt)
				return false;
			if (this.m_alt_def != val.m_alt_def)
				return false;
			// Colours are compared by ARGB value, so a named colour and an unnamed colour with the
			// same components count as equal. Color's own equality would treat them as different.
			if (this.m_colt.ToArgb() != val.m_colt.ToArgb())
				return false;
			if (this.m_colt_def != val.m_colt_def)
				return false;
			if (this.m_gras != val.m_gras)
				return false;
			if (this.m_gras_def != val.m_gras_def)
				return false;
			if (this.m_cors != val.m_cors)
				return false;
			if (this.m_cors_def != val.m_cors_def)
				return false;
			if (this.m_pos != val.m_pos)
				return false;
			if (this.m_pos_def != val.m_pos_def)
				return false;

			return true;
		}
		public static bool operator ==(RelStileTes a, RelStileTes b)
		{
			if ((object)a == null)
				return (object)b == null;
			else
				return a.Equals(b);
		}
		public static bool operator !=(RelStileTes a, RelStileTes b)
		{
			return !(a == b);
		}

		// conversione in/da xml
		public void ConvertiInXml(System.Xml.XmlWriter wrt, String ns_uri)
		{
			wrt.WriteStartElement("RelStileTes", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("foti", ns_uri, System.Xml.XmlConvert.ToString((int)m_foti));
			wrt.WriteAttributeString("fono", ns_uri, m_fono);
			wrt.WriteAttributeString("fo_def", ns_uri, System.Xml.XmlConvert.ToString(m_fo_def));
			wrt.WriteAttributeString("alt", ns_uri, System.Xml.XmlConvert.ToString(m_alt));
			wrt.WriteAttributeString("alt_def", ns_uri, System.Xml.XmlConvert.ToString(m_alt_def));
			// The colour is stored as a signed ARGB integer; for example, opaque black is written
			// as -16777216. Any name the colour had is lost, which matches the ARGB comparison in
			// Equals.
			wrt.WriteAttributeString("colt", ns_uri, System.Xml.XmlConvert.ToString(m_colt.ToArgb()));
			wrt.WriteAttributeString("colt_def", ns_uri, System.Xml.XmlConvert.ToString(m_colt_def));
			wrt.WriteAttributeString("gras", ns_uri, System.Xml.XmlConvert.ToString(m_gras));
			wrt.WriteAttributeString("gras_def", ns_uri, System.Xml.XmlConvert.ToString(m_gras_def));
			wrt.WriteAttributeString("cors", ns_uri, System.Xml.XmlConvert.ToString(m_cors));
			wrt.WriteAttributeString("cors_def", ns_uri, System.Xml.XmlConvert.ToString(m_cors_def));
			wrt.WriteAttributeString("pos", ns_uri, System.Xml.XmlConvert.ToString((int)m_pos));
			wrt.WriteAttributeString("pos_def", ns_uri, System.Xml.XmlConvert.ToString(m_pos_def));
			wrt.WriteEndElement();
		}
		public void ConvertiDaXml(System.Xml.XmlReader rdr, String ns_uri)
		{
			if (rdr.NodeType != System.Xml.XmlNodeType.Element || String.Compare(rdr.LocalName, "RelStileTes") != 0)
				throw new ErrXmlConvNomeElementoException("RelStileTes", rdr.LocalName);

			// As in RelStileTab, "versione" must be the first attribute and have the value "1.0".
			if (!rdr.MoveToFirstAttribute() || String.Compare(rdr.LocalName, "versione") != 0)
				throw new ErrXmlConvAttributoMancanteException("RelStileTes", "versione");
			if (String.Compare(rdr.Value, "1.0") != 0)
				throw new ErrXmlConvVersioneException("RelStileTes", rdr.Value);

			// legge gli attributi che possono essere indifferentemente impostati
			do
			{
				switch (rdr.LocalName)
				{
					case "foti":
						this.m_foti = (RelCarTipo)System.Xml.XmlConvert.ToInt32(rdr.Value);
						break;
					case "fono":
						this.m_fono = rdr.Value;
						break;
					case "fo_def":
						this.m_fo_def = System.Xml.XmlConvert.ToBoolean(rdr.Value);
						break;
					case "alt":
						this.m_alt = System.Xml.XmlConvert.ToInt32(rdr.Value);
						break;
					case "alt_def":
						this.m_alt_def = System.Xml.XmlConvert.ToBoolean(rdr.Value);
						break;
					case "colt":
						this.m_colt = Color.FromArgb(System.Xml.XmlConvert.ToInt32(rdr.Value));
						break;
					case "colt_def":
						this.m_colt_def = System.Xml.XmlConvert.ToBoolean(rdr.Value);
						break;
					case "gras":
						this.m_gras = System.Xml.XmlConvert.ToBoolean(rdr.Value);
						break;
					case "gras_def":
						this.m_gras_def = System.Xml.XmlConvert.ToBoolean(rdr.Value);
						break;
					case "cors":
						this.m_cors = System.Xml.XmlConvert.ToBoolean(rdr.Value);
						break;
					case "cors_def":
						this.m_cors_def = System.Xml.XmlConvert.ToBoolean(rdr.Value);
						break;
					case "pos":
						// The value is cast without a range check; only 1, 0 and -1 correspond to
						// defined RelPosTesto values.
						this.m_pos = (RelPosTesto)System.Xml.XmlConvert.ToInt32(rdr.Value);
						break;
					case "pos_def":
						this.m_pos_def = System.Xml.XmlConvert.ToBoolean(rdr.Value);
						break;
				}
			}
			while (rdr.MoveToNextAttribute());

			#region salta il resto se ce
			// salta il resto se ce
			rdr.Skip();
			#endregion
		}
		#endregion
	}

	/// <summary>
	/// Descrive una cella di una tabella con il suo stile e il suo contenuto.
	/// </summary>
	public sealed class RelTabCella : ICloneable, IRelInsInlinea, IXmlConvertibile
	{
		#region Campi privati

		// quante colonne occupa questa cella
		private int m_int_col;
		// lo stile per ogni "miniriga" della cella
		private RelStileCel m_sti;
		// contenuto della cella
		private RelInsInlinea m_inl;

		#endregion

		#region Metodi pubblici not-shared

		/// <summary>
		/// Crea la cella.
		/// </summary>
		public RelTabCella()
		{
			// A new cell spans one column and has no style of its own. m_sti stays null until
			// StileCrea is called or XML supplies one, and StileProprio reports this.
			m_int_col = 1;
			m_sti = null;
			m_inl = new RelInsInlinea();
		}

		/// <summary>
		/// Crea la cella e la inserisce nella riga.
		/// </summary>
		/// <param name="rig">Specifica la riga a cui inserire la nuova cella.</param>
		public RelTabCella(RelTabRiga rig)
			: this()
		{
			// this() must run first so that the cell is fully initialised before the row receives
			// it.
			rig.Inserisci(this);
		}

		/// <summary>
		/// Restituisce o imposta un riferimento alla cella di stile della cella.
		/// </summary>
		public RelStileCel Stile
		{
			get { return m_sti; }
			set { m_sti = value; }
		}

		/// <summary>
		/// Restituisce se lo stile e' proprio oppure d' intervallo.
		/// </summary>
		public bool StileProprio
		{
			get { return (object)m_sti != null; }
		}

		/// <summary>
		/// Restituisce o imposta il numero di colonne occupate.
		/// </summary>
		public int IntervalloColonne
		{
			get { return m_int_col; }
			set { m_int_col = value; }
		}

		/// <summary>
		/// Restituisce il numero di elementi inseriti all' interno.
		/// </summary>
		public int NumeroInlinea
		{
			get { return m_inl.Numero; }
		}

		/// <summary>
		/// Aggiunge un oggetto di tipo RelTesto alla fine.
		/// </summary>
		/// <param name="t">Testo da inserire.</param>
		public void Inserisci(RelTesto t)
		{
			m_inl.Aggiungi(t);
		}

		/// <summary>
		/// Aggiunge un testo con lo stile corrente alla fine.
		/// </summary>
		/// <param name="testo">Testo da inserire.</param>
		public void Inserisci(String testo)
		{
			m_inl.Aggiungi(testo);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato con lo stile passato.
		/// </summary>
		/// <param name="testo">Testo da inserire.</param>
		/// <param name="sti">Stile da applicare al testo.</param>
		public void Inserisci(String testo, RelStileTes sti)
		{
			m_inl.Aggiungi(testo, sti);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="testo">Testo da inserire.</param>
		/// <param name="ct">Tipologia di carattere con cui stilizzare il testo.</param>
		public void Inserisci(String testo, RelStileTes.RelCarTipo ct)
		{
			m_inl.Aggiungi(testo, new RelStileTes(ct));
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="testo">Testo da inserire.</param>
		/// <param name="pos">Posizione del testo relativa alla base.</param>
		public void Inserisci(String testo, RelStileTes.RelPosTesto pos)
		{
			m_inl.Aggiungi(testo, new RelStileTes(pos));
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="testo">Testo da inserire.</param>
		/// <param name="ct">Tipologia di carattere.</param>
		/// <param name="pos">Posizione del testo relativa alla base.</param>
		public void Inserisci(String testo, RelStileTes.RelCarTipo ct, RelStileTes.RelPosTesto pos)
		{
			m_inl.Aggiungi(testo, new RelStileTes(ct, pos));
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="gr">Grandezza.</param>
		/// <param name="sis">Sistema.</param>
		public void Inserisci(UMisGrandezza gr, UMisSistema sis)
		{
			Rel.AggiungiTestoSimbolo(gr, sis, m_inl);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="gr">Grandezza.</param>
		/// <param name="sis">Sistema.</param>
		/// <param name="sti">Stile da utilizzare.</param>
		public void Inserisci(UMisGrandezza gr, UMisSistema sis, RelStileTes sti)
		{
			Rel.AggiungiTestoSimbolo(gr, sis, m_inl, sti);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="gr">Grandezza.</param>
		/// <param name="sis">Sistema.</param>
		/// <param name="opz">Opzioni di testo simbolo.</param>
		public void Inserisci(UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoSimbolo opz)
		{
			Rel.AggiungiTestoSimbolo(gr, sis, opz, m_inl);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="gr">Grandezza.</param>
		/// <param name="sis">Sistema.</param>
		/// <param name="opz">Opzioni di testo simbolo.</param>
		/// <param name="sti">Stile da utilizzare.</param>
		public void Inserisci(UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoSimbolo opz, RelStileTes sti)
		{
			Rel.AggiungiTestoSimbolo(gr, sis, opz, m_inl, sti);
		}
		/// <summary>
		/// Aggiune un testo stileizzato.
		/// </summary>
		/// <param name="val">Valore.</param>
		/// <param name="gr">Grandezza.</param>
		/// <param name="sis">Sistema delle unita' di misura.</param>
		/// <param name="opz">Opzioni di conversione.</param>
		public void Inserisci(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoNumero opz)
		{
			Rel.AggiungiTestoNumero(val, gr, sis, opz, m_inl);
		}
		/// <summary>
		/// Aggiune un testo stileizzato.
		/// </summary>
		/// <param name="val">Valore.</param>
		/// <param name="gr">Grandezza.</param>
		/// <param name="sis">Sistema delle unita' di misura.</param>
		/// <param name="opz">Opzioni di conversione.</param>
		/// <param name="sti">Stile da utilizzare.</param>
		public void Inserisci(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTestoNumero opz, RelStileTes sti)
		{
			Rel.AggiungiTestoNumero(val, gr, sis, opz, m_inl, sti);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="val">Valore.</param>
		/// <param name="gr">Grandezza.</param>
		/// <param name="sis">Sistema delle unita' di misura.</param>
		/// <param name="opz">Opzioni di conversione.</param>
		public void Inserisci(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTesto opz)
		{
			Rel.AggiungiTestoMisura(val, gr, sis, opz, m_inl);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="val">Valore.</param>
		/// <param name="gr">Grandezza.</param>
		/// <param name="sis">Sistema delle unita' di misura.</param>
		/// <param name="opz">Opzioni di conversione.</param>
		/// <param name="sti">Stile da utilizzare.</param>
		public void Inserisci(double val, UMisGrandezza gr, UMisSistema sis, UMis.OpzTesto opz, RelStileTes sti)
		{
			Rel.AggiungiTestoMisura(val, gr, sis, opz, m_inl, sti);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="tip">Tipologia.</param>
		/// <param name="con">Convenzione.</param>
		public void Inserisci(UMisConvenzioni.Tipologia tip, UMisConvenzioni con)
		{
			Rel.AggiungiTestoSimbolo(tip, con, m_inl);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="tip">Tipologia.</param>
		/// <param name="con">Convenzione.</param>
		/// <param name="sti">Stile da utilizzare.</param>
		public void Inserisci(UMisConvenzioni.Tipologia tip, UMisConvenzioni con, RelStileTes sti)
		{
			Rel.AggiungiTestoSimbolo(tip, con, m_inl, sti);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="tip">Tipologia.</param>
		/// <param name="con">Convenzione.</param>
		/// <param name="opz">Opzioni.</param>
		public void Inserisci(UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoSimbolo opz)
		{
			Rel.AggiungiTestoSimbolo(tip, con, opz, m_inl);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="tip">Tipologia.</param>
		/// <param name="con">Convenzione.</param>
		/// <param name="opz">Opzioni.</param>
		/// <param name="sti">Stile da utilizzare.</param>
		public void Inserisci(UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoSimbolo opz, RelStileTes sti)
		{
			Rel.AggiungiTestoSimbolo(tip, con, opz, m_inl, sti);
		}
		/// <summary>
		/// Aggiune un testo stileizzato.
		/// </summary>
		/// <param name="val">Valore.</param>
		/// <param name="tip">Tipologia.</param>
		/// <param name="con">Convenzione.</param>
		/// <param name="opz">Opzioni.</param>
		public void Inserisci(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoNumero opz)
		{
			Rel.AggiungiTestoNumero(val, tip, con, opz, m_inl);
		}
		/// <summary>
		/// Aggiune un testo stileizzato.
		/// </summary>
		/// <param name="val">Valore.</param>
		/// <param name="tip">Tipologia.</param>
		/// <param name="con">Convenzione.</param>
		/// <param name="opz">Opzioni.</param>
		/// <param name="sti">Stile da utilizzare.</param>
		public void Inserisci(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTestoNumero opz, RelStileTes sti)
		{
			Rel.AggiungiTestoNumero(val, tip, con, opz, m_inl, sti);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="val">Valore.</param>
		/// <param name="tip">Tipologia.</param>
		/// <param name="con">Convenzione.</param>
		/// <param name="opz">Opzioni.</param>
		public void Inserisci(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTesto opz)
		{
			Rel.AggiungiTestoMisura(val, tip, con, opz, m_inl);
		}
		/// <summary>
		/// Aggiunge un testo stileizzato.
		/// </summary>
		/// <param name="val">Valore.</param>
		/// <param name="tip">Tipologia.</param>
		/// <param name="con">Convenzione.</param>
		/// <param name="opz">Opzioni.</param>
		/// <param name="sti">Stile da utilizzare.</param>
		public void Inserisci(double val, UMisConvenzioni.Tipologia tip, UMisConvenzioni con, UMis.OpzTesto opz, RelStileTes sti)
		{
			Rel.AggiungiTestoMisura(val, tip, con, opz, m_inl, sti);
		}
		/// <summary>
		/// Aggiunge un' immagine in linea.
		/// </summary>
		/// <param name="nomefile"></param>
		/// <param name="f"></param>
		public void Immagine(string nomefile, RelImmagine.RelImgFormato f)
		{
			m_inl.Aggiungi(new RelImmagine(nomefile, f));
		}
		/// <summary>
		/// Aggiunge un' immagine in linea.
		/// </summary>
		/// <param name="nomefile"></param>
		/// <param name="f"></param>
		/// <param name="md"></param>
		/// <param name="bcm"></param>
		/// <param name="hcm"></param>
		public void Immagine(string nomefile, RelImmagine.RelImgFormato f, RelStileImm.RelDimImmagine md, float bcm, float hcm)
		{
			// This builds an image style from the sizing mode and the two dimensions, then passes
			// it to the overload that takes an explicit style.
			Immagine(nomefile, f, new RelStileImm(md, bcm, hcm));
		}
		/// <summary>
		/// Aggiunge un' immagine in linea.
		/// </summary>
		/// <param name="nomefile"></param>
		/// <param name="f"></param>
		/// <param name="sti"></param>
		public void Immagine(string nomefile, RelImmagine.RelImgFormato f, RelStileImm sti)
		{
			m_inl.Aggiungi(new RelImmagine(nomefile, f, sti));
		}

		/// <summary>
		/// Aggiunge un a capo in linea.
		/// </summary>
		public void ACapo()
		{
			m_inl.Aggiungi(new RelACapo());
		}

		/// <summary>
		/// Restituisce un' elemento scollegato.
		/// </summary>
		/// <returns></returns>
		public IRelInlinea Estrai()
		{
			// This delegates to m_inl and does not change the cell's span or style.
			return m_inl.Estrai();
		}

		/// <summary>
		/// Restituisce l' iesimo elemento.
		/// </summary>
		/// <param name="i"></param>
		/// <returns></returns>
		public IRelInlinea Leggi(int i)
		{
			// The index is not checked here; out-of-range values are handled by m_inl's indexer.
			return m_inl[i];
		}

		/// <summary>
		/// Elimina l' i-esimo elemento.
		/// </summary>
		/// <param name="i"></param>
		public void Elimina(int i)
		{
			m_inl.Elimina(i);
		}

		/// <summary>
		/// Crea lo stile della cella per impostare una cella specifica.
		/// </summary>
		public void StileCrea()
		{
			m_sti = new RelStileCel();
		}
		/// <summary>
		/// Distrugge lo stile della cella per renderla "parziale".
		/// </summary>
		public void StileDistruggi()
		{
			m_sti = null;
		}

		// cloning
		Object ICloneable.Clone()
		{
			return Clone();
		}

		/// <summary>
		/// Crea una copia dell' oggetto.
		/// </summary>
		public RelTabCella Clone()
		{
			RelTabCella ret = (RelTabCella)this.MemberwiseClone();

			// A cell with no style of its own keeps a null style in the copy. When a style exists,
			// it is copied so the clone does not share it.
			if ((object)m_sti != null)
				ret.m_sti = m_sti.Clone();

			ret.m_inl = m_inl.Clone();

			return ret;
		}

		// uguaglianza
		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;
			if (!(obj is RelTabCella))
				return false;

			RelTabCella val = (RelTabCella)obj;

			if (this.m_int_col != val.m_int_col)
				return false;
			// object.Equals treats two null styles as equal, so two cells without their own style
			// can compare equal.
			if (!object.Equals(this.m_sti, val.m_sti))
				return false;
			if (!object.Equals(this.m_inl, val.m_inl))
				return false;

			return true;
		}
		public static bool operator ==(RelTabCella a, RelTabCella b)
		{
			if ((object)a == null)
				return (object)b == null;
			else
				return a.Equals(b);
		}
		public static bool operator !=(RelTabCella a, RelTabCella b)
		{
			return !(a == b);
		}

		// conversione in/da xml
		public void ConvertiInXml(System.Xml.XmlWriter wrt, String ns_uri)
		{
			wrt.WriteStartElement("RelTabCella", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			// "usastile" must be written immediately after "versione". ConvertiDaXml requires it
			// as the second attribute and uses it to decide whether a style element comes first.
			wrt.WriteAttributeString("usastile", ns_uri, System.Xml.XmlConvert.ToString((object)m_sti != null));
			wrt.WriteAttributeString("int_col", ns_uri, System.Xml.XmlConvert.ToString(m_int_col));
			// Child order is fixed: the optional style element comes first and the inline content
			// second. The reader expects this order.
			if ((object)m_sti != null)
				m_sti.ConvertiInXml(wrt, ns_uri);
			m_inl.ConvertiInXml(wrt, ns_uri);
			wrt.WriteEndElement();
		}
		public void ConvertiDaXml(System.Xml.XmlReader rdr, String ns_uri)
		{
			if (rdr.NodeType != System.Xml.XmlNodeType.Element || String.Compare(rdr.LocalName, "RelTabCella") != 0)
				throw new ErrXmlConvNomeElementoException("RelTabCella", rdr.LocalName);

			if (!rdr.MoveToFirstAttribute() || String.Compare(rdr.LocalName, "versione") != 0)
				throw new ErrXmlConvAttributoMancanteException("RelTabCella", "versione");

			if (String.Compare(rdr.Value, "1.0") != 0)
				throw new ErrXmlConvVersioneException("RelTabCella", rdr.Value);

			// Unlike the other attributes, "usastile" is read by position and not by name. If it
			// is not the second attribute, loading fails.
			if (!rdr.MoveToNextAttribute() || String.Compare(rdr.LocalName, "usastile") != 0)
				throw new ErrXmlConvAttributoMancanteException("RelTabCella", "usastile");

			bool usastile = System.Xml.XmlConvert.ToBoolean(rdr.Value);

			// legge gli attributi che possono essere indifferentemente impostati
			while (rdr.MoveToNextAttribute())
			{
				switch (rdr.LocalName)
				{
					case "int_col":
						m_int_col = System.Xml.XmlConvert.ToInt32(rdr.Value);
						break;
				}
			}

			rdr.MoveToElement();
			int depth = rdr.Depth;

			// si sposta all'elemento successivo e legge sotto elementi
			rdr.Read();
			// An empty element returns here before the style is handled. In that case m_sti is
			// left as it was, even when usastile is false.
			if (rdr.Depth <= depth)
				return;

			#region gestisce lo stile
			// gestisce lo stile
			// legge il contenuto
			if (usastile)
			{
				// salta i ritorni a capo tra un elemento e l' altro, ecc
				while (rdr.NodeType != XmlNodeType.Element)
				{
					rdr.Read();
					if (rdr.Depth <= depth)
						return;
				}

				// qui ha trovato un elemento, si suppone sia quello di questa classe

				// crea lo stile
				if ((object)m_sti == null)
					m_sti = new RelStileCel();
				// legge ilc stile
				m_sti.ConvertiDaXml(rdr, ns_uri);
			}
			else
				// non usa lo stile
				m_sti = null;
			#endregion

			// The loop runs at most once, because of the break below. It serves only as a scope
			// for reading a single inline block.
			while (true)
			{
				#region prosegue con il testo
				// prosegue con il testo

				// salta i ritorni a capo tra un elemento e l' altro, ecc
				while (rdr.NodeType != XmlNodeType.Element)
				{
					rdr.Read();
					if (rdr.Depth <= depth)
						return;
				}

				// qui ha trovato un elemento, si suppone sia quello di questa classe
				#endregion

				// legge il testo in linea
				m_inl.ConvertiDaXml(rdr, ns_uri);

				break;
			}

			#region salta il resto se ve e non ci sono più sotto elementi
			// salta il resto se ve e non ci sono più sotto elementi
			XmlConv.XmlEsciDaElemento(rdr, depth);
			#endregion
		}
		#endregion
	}
}
