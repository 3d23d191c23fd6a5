using System;
using System.Runtime.CompilerServices;
using System.Xml;

namespace MideVan
{
	// struttura vettore in 3D
	// il calcolo delle coordinate è fatto in coordinate finali
	[Serializable]
	public struct G3dVettore : ICloneable, IComparable, IFormattable, IEquatable<G3dVettore>, IComparable<G3dVettore>, IXmlConvertibile
	{
		private double m_u;
		private double m_v;
		private double m_w;

		/// <summary>
		/// Each access builds a new value, so modifying the result never changes later reads.
		/// </summary>
		public static G3dVettore Zero
		{
			get
			{
				return new G3dVettore(0, 0, 0);
			}
		}

		public static G3dVettore VersoreIx
		{
			get
			{
				return new G3dVettore(1, 0, 0);
			}
		}

		public static G3dVettore VersoreJy
		{
			get
			{
				return new G3dVettore(0, 1, 0);
			}
		}

		public static G3dVettore VersoreKz
		{
			get
			{
				return new G3dVettore(0, 0, 1);
			}
		}

		public G3dVettore(double ui, double vj, double wk)
		{
			m_u = ui;
			m_v = vj;
			m_w = wk;
		}

		/// <summary>
		/// The vector points from coda to punta, so the component differences are punta minus coda.
		/// </summary>
		public G3dVettore(G3dPunto coda, G3dPunto punta)
			: this(punta.x - coda.x, punta.y - coda.y, punta.z - coda.z)
		{
		}

		// costruttore per moltiplicazione scalare
		public G3dVettore(G3dVettore vet, double r)
		{
			m_u = r * vet.u;
			m_v = r * vet.v;
			m_w = r * vet.w;
		}

		// costruttore con modulo
		public G3dVettore(double ui, double vj, double wk, double modu)
		{
			// The components are rescaled to length modu. Example: (3,4,0,10) gives (6,8,0). A
			// length not above double.Epsilon gives the zero vector.
			double m = Math.Sqrt(ui * ui + vj * vj + wk * wk);
			if (m > double.Epsilon)
			{
				double r = modu / m;
				m_u = ui * r;
				m_v = vj * r;
				m_w = wk * r;
			}
			else
			{
				m_u = 0;
				m_v = 0;
				m_w = 0;
			}
		}

		// proprieta' diretta'
		public double u
		{
			get { return m_u; }
			set { m_u = value; }
		}

		public double v
		{
			get { return m_v; }
			set { m_v = value; }
		}

		public double w
		{
			get { return m_w; }
			set { m_w = value; }
		}

		// proprieta'

		// coseno direttore
		public double CosX
		{
			get
			{
				double modu = Modulo;
				// A zero vector has no direction, so all three direction cosines return 0 rather
				// than dividing by zero.
				if (modu > double.Epsilon)
				{
					return m_u / modu;
				}
				else
				{
					return 0.0;
				}
			}
		}

		public double CosY
		{
			get
			{
				double modu = Modulo;
				if (modu > double.Epsilon)
				{
					return m_v / modu;
				}
				else
				{
					return 0.0;
				}
			}
		}

		public double CosZ
		{
			get
			{
				double modu = Modulo;
				if (modu > double.Epsilon)
				{
					return m_w / modu;
				}
				else
				{
					return 0.0;
				}
			}
		}

		public double Modulo
		{
			get
			{
				return Math.Sqrt(Modulo2);
			}
			// A zero vector stays zero because Versore skips it, so setting the length has no
			// effect on it.
			set
			{
				// come primo passo, porta al versore il vettore corrente
				Versore();
				// come secondo passo, moltiplica per il nuovo modulo
				m_u *= value;
				m_v *= value;
				m_w *= value;
			}
		}

		public double Modulo2
		{
			get
			{
				return m_u * m_u + m_v * m_v + m_w * m_w;
			}
			set
			{
				// The ratio of squared lengths gives the scale factor. Example: (3,4,0) set to 100
				// uses m=25 and factor 2, giving (6,8,0).
				double m = Modulo2;
				if (m > double.Epsilon)
				{
					double modir = Math.Sqrt(value / m);
					m_u *= modir;
					m_v *= modir;
					m_w *= modir;
				}
			}
		}


		// // COMANDI

		// imposta le coordinate del vettore in modo che il modulo sia pari a 1
		public void Versore()
		{
			double m = Modulo;
			if (m > double.Epsilon)
			{
				m_u /= m;
				m_v /= m;
				m_w /= m;
			}
		}

		// calcola il prodotto scalare tra due vettori
		public double ProdScal(G3dVettore vet)
		{
			return m_u * vet.u + m_v * vet.v + m_w * vet.w;
		}

		public double ProdScal(G3dPunto coda, G3dPunto punta)
		{
			return m_u * (punta.x - coda.x) + m_v * (punta.y - coda.y) + m_w * (punta.z - coda.z);
		}


		// calcola il prodotto vettoriale tra due vettori
		public G3dVettore ProdVett(G3dVettore vet)
		{
			// The order is this × vet. Swapping the operands reverses the sign.
			double pvx = m_v * vet.w - m_w * vet.v;
			double pvy = m_w * vet.u - m_u * vet.w;
			double pvz = m_u * vet.v - m_v * vet.u;
			return new G3dVettore(pvx, pvy, pvz);
		}

		public G3dVettore ProdVett(G3dPunto coda, G3dPunto punta)
		{
			// The second operand is the vector from coda to punta.
			G3dVettore p1 = new G3dVettore(coda, punta);
			double pvx = m_v * p1.w - m_w * p1.v;
			double pvy = m_w * p1.u - m_u * p1.w;
			double pvz = m_u * p1.v - m_v * p1.u;
			return new G3dVettore(pvx, pvy, pvz);
		}


		// moltiplica il vettore corrente per un numero reale
		public void MoltScal(double r)
		{
			m_u *= r;
			m_v *= r;
			m_w *= r;
		}

		// somma al vettore corrente le componenti scalari ui vj wk
		public void Somma(double ui, double vj, double wk)
		{
			m_u += ui;
			m_v += vj;
			m_w += wk;
		}

		// somma al vettore corrente le componenti del vettore vet
		public void Somma(G3dVettore vet)
		{
			m_u += vet.u;
			m_v += vet.v;
			m_w += vet.w;
		}

		// sottrae dal vettore corrente le componenti scalari ui vj wk
		public void Sottrai(double ui, double vj, double wk)
		{
			m_u -= ui;
			m_v -= vj;
			m_w -= wk;
		}

		// sottrae al vettore corrente le componenti di vet
		public void Sottrai(G3dVettore vet)
		{
			m_u -= vet.u;
			m_v -= vet.v;
			m_w -= vet.w;
		}

		// ruota il vettore attorno ad un asse
		public void Ruota(double teta, G3dVettore a)
		{
			// a is a struct copy, so normalising it leaves the caller's axis unchanged. A zero
			// axis stays zero, and the result is then cos(teta) times this vector.
			a.Versore();
			double ux;  // termini x del versore
			double uy;  // termini y del versore
			double uz;  // termini z del versore
			double vx;  // termini x del versore
			double vy;  // termini y del versore
			double vz;  // termini z del versore
			double wx;
			double wy;
			double wz;
			double cosdir = Math.Cos(teta);
			double sindir = Math.Sin(teta);
			double t = 1.0 - cosdir;
			// These nine terms form the rotation matrix about the unit axis a by angle teta. The
			// angle is in radians, as Math.Cos and Math.Sin expect.
			ux = t * a.u * a.u + cosdir;
			uy = t * a.u * a.v - sindir * a.w;
			uz = t * a.u * a.w + sindir * a.v;
			vx = t * a.u * a.v + sindir * a.w;
			vy = t * a.v * a.v + cosdir;
			vz = t * a.v * a.w - sindir * a.u;
			wx = t * a.u * a.w - sindir * a.v;
			wy = t * a.v * a.w + sindir * a.u;
			wz = t * a.w * a.w + cosdir;
			// The new components are computed into temporaries before assigning, because each row
			// reads all three of the old m_u, m_v and m_w.
			double pu = m_u * ux + m_v * uy + m_w * uz;
			double pv = m_u * vx + m_v * vy + m_w * vz;
			double pw = m_u * wx + m_v * wy + m_w * wz;
			m_u = pu;
			m_v = pv;
			m_w = pw;
		}

		// restituisce un vettore ruotato
		public G3dVettore Ruotato(double teta, G3dVettore a)
		{
			// Working on a copy leaves the current vector untouched.
			G3dVettore v = new G3dVettore(m_u, m_v, m_w);
			v.Ruota(teta, a);
			return v;
		}

		// restituisce o imposta il vettore inverso di quello corrente, applicato nello stesso punto iniziale
		public void Inverti()
		{
			m_u = -m_u;
			m_v = -m_v;
			m_w = -m_w;
		}

		public G3dVettore Invertito()
		{
			return new G3dVettore(-m_u, -m_v, -m_w);
		}

		public bool Nullo()
		{
			// This is an exact comparison, so tiny residues from arithmetic count as non-null.
			if (m_u == 0 && m_v == 0 && m_w == 0)
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		public bool Nullo(double toll)
		{
			// Each component is tested separately against toll, not the length. The test is
			// inclusive of toll.
			if (Math.Abs(m_u) <= toll && Math.Abs(m_v) <= toll && Math.Abs(m_w) <= toll)
			{
				return true;
			}
			else
			{
				return false;
			}
		}


		// // OPERATORI
		// somma
		public static G3dVettore operator +(G3dVettore a, G3dVettore b)
		{
			return new G3dVettore(a.u + b.u, a.v + b.v, a.w + b.w);
		}

		// sottrazione
		public static G3dVettore operator -(G3dVettore a, G3dVettore b)
		{
			return new G3dVettore(a.u - b.u, a.v - b.v, a.w - b.w);
		}

		// prodotto scalare
		public static double operator *(G3dVettore a, G3dVettore b)
		{
			return a.u * b.u + a.v * b.v + a.w * b.w;
		}

		// prodotto vettoriale
		[SpecialName]
		public static G3dVettore op_Exponent(G3dVettore a, G3dVettore b)
		{
			double ux = a.v * b.w - a.w * b.v;
			double uy = a.w * b.u - a.u * b.w;
			double uz = a.u * b.v - a.v * b.u;
			return new G3dVettore(ux, uy, uz);
		}

		// moltiplicazione per scalare
		public static G3dVettore operator *(double r, G3dVettore v)
		{
			return new G3dVettore(r * v.u, r * v.v, r * v.w);
		}

		// moltiplicazione per scalare
		public static G3dVettore operator *(G3dVettore v, double r)
		{
			return new G3dVettore(r * v.u, r * v.v, r * v.w);
		}

		// divisione per scalare
		public static G3dVettore operator /(G3dVettore v, double r)
		{
			// r=0 gives infinite or NaN components, because double division does not throw.
			return new G3dVettore(v.u / r, v.v / r, v.w / r);
		}


		// // interfaccia ICloneable: implementata per agevolare l'uso dei generici
		object ICloneable.Clone()
		{
			return Clone();
		}

		public G3dVettore Clone()
		{
			return new G3dVettore(m_u, m_v, m_w);
		}


		// // interfaccia IEquatable
		public override bool Equals(object obj)
		{
			if (!(obj is G3dVettore))
			{
				return false;
			}
			return Equals((G3dVettore)obj);
		}

		public bool Equals(G3dVettore v)
		{
			// This is an exact comparison of the components. A component that is NaN makes a
			// vector unequal even to itself.
			if ((m_u != v.m_u) || (m_v != v.m_v) || (m_w != v.m_w))
			{
				return false;
			}
			return true;
		}

		public static bool operator ==(G3dVettore a, G3dVettore b)
		{
			return a.Equals(b);
		}

		public static bool operator !=(G3dVettore a, G3dVettore b)
		{
			return !(a == b);
		}


		// // interfaccia IComparable
		public int CompareTo(object obj)
		{
			if (obj == null)
			{
				return 1;
			}
			// null sorts before any vector. Any object other than a G3dVettore throws
			// InvalidCastException here.
			G3dVettore v = (G3dVettore)obj;
			return CompareTo(v);
		}

		public int CompareTo(G3dVettore obj)
		{
			// The ordering uses only squared lengths. Distinct vectors of equal length compare as
			// 0 even though Equals is false.
			double mod1 = Modulo2;
			double mod2 = obj.Modulo2;
			if (mod1 < mod2)
			{
				return -1;
			}
			else if (mod1 > mod2)
			{
				return 1;
			}
			else
			{
				return 0;
			}
		}

		public static bool operator <(G3dVettore a, G3dVettore b)
		{
			if (a.CompareTo(b) < 0)
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		public static bool operator >(G3dVettore a, G3dVettore b)
		{
			if (a.CompareTo(b) > 0)
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		public static bool operator <=(G3dVettore a, G3dVettore b)
		{
			if (a.CompareTo(b) <= 0)
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		public static bool operator >=(G3dVettore a, G3dVettore b)
		{
			if (a.CompareTo(b) >= 0)
			{
				return true;
			}
			else
			{
				return false;
			}
		}


		// // interfaccia IXmlConvertibile: permette di rendere convertibile in XML  anche le strutture qui definite
		public void ConvertiInXml(XmlWriter wrt, string ns_uri)
		{
			wrt.WriteStartElement("G3dVettore", ns_uri);
			// The versione attribute is written first, because the reader requires it as the first
			// attribute.
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("u", ns_uri, XmlConvert.ToString(m_u));
			wrt.WriteAttributeString("v", ns_uri, XmlConvert.ToString(m_v));
			wrt.WriteAttributeString("w", ns_uri, XmlConvert.ToString(m_w));
			wrt.WriteEndElement();
		} // ConvertiInXml

		public void ConvertiDaXml(XmlReader rdr, string ns_uri)
		{
			// inizialmente si deve leggere l'elemento corrente su cui si è posizionati (dovrebbe essere posizionati sul nodo <G3dVettore> </G3dVettore>)
			if (!((rdr.NodeType == XmlNodeType.Element) && (rdr.LocalName == "G3dVettore")))
			{
				throw new ErrXmlConvNomeElementoException("G3dVettore", rdr.LocalName);
			}
			// successivamente, legge gli attributi del nodo <G3dVettore>: inizialmente si posiziona sul primo attributo
			if (!((rdr.MoveToFirstAttribute()) && (rdr.LocalName == "versione")))
			{
				throw new ErrXmlConvAttributoMancanteException("G3dVettore", "versione");
			}
			// legge tutti gli attributi
			if (!(rdr.Value == "1.0"))
			{
				throw new ErrXmlConvVersioneException("G3dVettore", rdr.Value);
			}
			// Unknown attributes are ignored. A missing u, v or w keeps the value the struct
			// already held.
			while (true)
			{
				switch (rdr.LocalName)
				{
					case "u":
						m_u = XmlConvert.ToDouble(rdr.Value);
						break;
					case "v":
						m_v = XmlConvert.ToDouble(rdr.Value);
						break;
					case "w":
						m_w = XmlConvert.ToDouble(rdr.Value);
						break;
				}
				// legge l'attributo successivo del nodo
				if (!rdr.MoveToNextAttribute())
				{
					break;
				}
			}
			// This moves the reader past the element so the caller can continue with the next
			// node.
			rdr.Skip();
		} // ConvertiDaXml

		public static string NomeElementoXml(string ns_prefix)
		{
			// null and empty both mean no prefix.
			if (ns_prefix == null || ns_prefix == "")
			{
				return "G3dVettore";
			}
			else
			{
				return ns_prefix + ":" + "G3dVettore";
			}
		}


		// // INTERFACCIA

		public override string ToString()
		{
			return m_u.ToString() + "," + m_v.ToString() + "," + m_w.ToString();
		}

		public string ToString(string format, IFormatProvider formatProvider)
		{
			if (format == null || format == "")
			{
				return ToString();
			}
			// Each letter U, V, W in the format is replaced by the component's text, and
			// formatProvider is not used. Example: "(U;V;W)" gives "(1;2;3)".
			format = format.Replace("U", m_u.ToString());
			format = format.Replace("V", m_v.ToString());
			format = format.Replace("W", m_w.ToString());
			return format;
		}

		public static G3dVettore Parse(string s)
		{
			double u_ris = 0, v_ris = 0, w_ris = 0;
			// The three components are expected separated by commas, in u, v, w order.
			Util.ParseTernaDouble(s, ",", ref u_ris, ref v_ris, ref w_ris);
			return new G3dVettore(u_ris, v_ris, w_ris);
		}

		public static G3dVettore Parse(string s, System.Globalization.NumberStyles ns, IFormatProvider fp)
		{
			double u_ris = 0, v_ris = 0, w_ris = 0;
			Util.ParseTernaDouble(s, ns, fp, ref u_ris, ref v_ris, ref w_ris);
			return new G3dVettore(u_ris, v_ris, w_ris);
		}

	}



	// Interfaccia per la  classe ICadLivelli
	public interface ICadLivelli
	{

		// // EVENTI
		public delegate void LivelloEliminatoEventHandler(object sender, LivelloEliminatoEventArgs e);
		public delegate void LivelloAggiuntoEventHandler(object sender, LivelloAggiuntoEventArgs e);
		public delegate void LivelliScambiatiEventHandler(object sender, LivelliScambiatiEventArgs e);
		public delegate void LivelliResettatiEventHandler(object sender, EventArgs e);
		public delegate void StatoModificatoEventHandler(object sender, StatoModificatoEventArgs e);

		event LivelloEliminatoEventHandler LivelloEliminato;
		event LivelloAggiuntoEventHandler LivelloAggiunto;
		event LivelliScambiatiEventHandler LivelliScambiati;
		event LivelliResettatiEventHandler LivelliResettati;
		event StatoModificatoEventHandler StatoModificato;

		public class LivelloEliminatoEventArgs : EventArgs
		{
			private int m_ind;
			internal LivelloEliminatoEventArgs(int ind)
			{
				m_ind = ind;
			}
			public int Indice
			{
				get { return m_ind; }
			}
		}
		public class LivelloAggiuntoEventArgs : EventArgs
		{
			private int m_ind;
			internal LivelloAggiuntoEventArgs(int ind)
			{
				m_ind = ind;
			}
			public int Indice
			{
				get { return m_ind; }
			}
		}
		public class LivelliScambiatiEventArgs : EventArgs
		{
			private int m_i0;
			private int m_i1;
			internal LivelliScambiatiEventArgs(int i0, int i1)
			{
				m_i0 = i0;
				m_i1 = i1;
			}
			public int Indice0
			{
				get { return m_i0; }
			}
			public int Indice1
			{
				get { return m_i1; }
			}
		}
		public class StatoModificatoEventArgs : EventArgs
		{
			private CadLivello.LivStato m_st0;
			private CadLivello.LivStato m_st1;
			private int m_ind;

			internal StatoModificatoEventArgs(int ind, CadLivello.LivStato st0, CadLivello.LivStato st1)
			{
				m_ind = ind;
				m_st0 = st0;
				m_st1 = st1;
			}

			public int Indice
			{
				get { return m_ind; }
			}
			internal CadLivello.LivStato StatoPre
			{
				get { return m_st0; }
			}
			internal CadLivello.LivStato StatoPost
			{
				get { return m_st1; }
			}

			public bool StatoModificato()
			{
				// This compares all flags together. It is true if any flag differs between before
				// and after.
				if (m_st0 != m_st1)
				{
					return true;
				}
				else
				{
					return false;
				}
			}

			private bool StatoModificato(CadLivello.LivStato st)
			{
				// Only the bits selected by st are compared, so changes to other flags are
				// ignored.
				if ((st & m_st0) != (st & m_st1))
				{
					return true;
				}
				else
				{
					return false;
				}
			}

			public bool StatoEsportabileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Esportabile);
			}

			public bool StatoVisibileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Visibile);
			}

			public bool StatoMisurabileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Misurabile);
			}

			public bool StatoSelezionabileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Selezionabile);
			}

			public bool StatoAggiungibileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Aggiungibile);
			}

			public bool StatoEliminabileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Eliminabile);
			}

			public bool StatoModificabileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Modificabile);
			}

			public bool StatoCopiabileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Copiabile);
			}

			public bool StatoStampabileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Stampabile);
			}

			public bool StatoIntrappolabileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Intrappolabile);
			}

			public bool StatoLeggibileModificato()
			{
				return StatoModificato(CadLivello.LivStato.Leggibile);
			}
		}


		// // COMANDI

		// attiva un livello dato l'indice
		void Attiva(int i);

		// attiva un livello dato il nome
		void Attiva(string nome);

		// crea un nuovo livello
		void Crea(string nome, bool attiva = false);

		// elimina un livello
		void Elimina(string nome);


		// // FUNZIONI

		// restituisce true se è contenuto un livello con nome passato
		bool Contiene(string nome);


		// // PROPRIETA'

		// nomi dei livelli
		[IndexerName("Nome")]
		string this[int i] { get; set; }

		// indice di un livello dato il nome
		int IndiceDi(string nome);

		// sposta a q l'oggetto che sta ad i-esimo posto
		void SpostaIndice(int i, int q);

		// sposta a q l'oggetto che ha nome nome
		void SpostaIndice(string nome, int q);

	}





	// modulo Mat per funzioni matematiche
	//
	// costanti: vedere classe Math di System
	// funzioni:
	//	Quad(double a) = a^2
	//	ConSegno(double a, double b) = a e segno di b
	//	Pitag(double a, double b) = teorema di pitagora sqrt(a^2+b^2)
	//	InterpolaLin(double x, double x0, double y0, double x1, double y1) = interpolazione lineare
	//	InterpolaLinLog10Log10(double x, double x0, double y0, double x1, double y1) = interpolazione lineare in una scala log10 per x e per y
	//	InterpolaLinLog10Lin(double x, double x0, double y0, double x1, double y1) = interpolazione lineare in una scala log10 per x
	//	InterpolaRettBiLin(double x0, double y0, double x1, double y1, double f0, double f1, double f2, double f3, double x, double y)
	//		= interpola bi-linearmente in due dimensione su una regione rettangolare di vertici (x0, y0) e (x1, y1), rispettivamente positivo e negativo per x e y,
	//		con f0 = f(x0, y0), f1 = f(x1, y0), f2 = f(x1,y1) e f3 = f(x0, y1), nel punto (x,y)
	//	InterpolaTriArea(double x0, double y0, double f0, double x1, double y1, double f1, double x2, double y2, double f2, double x, double y)
	//		= interpola all'interno di un triangolo di vertici (x0, y0), (x1, y1) e (x2, y2), con f0 = f(x0, y0), f1 = f(x1, y1) e f2 = f(x2, y2), nel punto (x, y)
	//	InterpolaQuadArea(double x0, double y0, double f0, ..., double x3, double y3, double f3, double x, double y)
	//		= interpola all'interno di un quadrilatero di vertici (x0, y0), (x1, y1), (x2, y2) e (x3, y3), con f0 = f(x0, y0), f1 = f1(x1, y1), f2 = f(x2, y2) e f3 = f(x3, y3), nel punto (x, y)
	//	ArrotondaPerEccesso / ArrotondaPerDifetto / ArrotondaAPiuVicino(double v, double a) = arrotondamento per eccesso, difetto o al più vicino a multipli di a: ex per eccesso (7.1, 2.5) = 7.5 e (7.7, 2.5) = 10
	//	ArrotondaACifraSignificativa(double v, int cs)
	//	InternoInclusiEstremi(double x, double xa, double xb) = restituisce True se x è interno  a xa e xb, estremi compresi (x può valere xa e/o xb), False altrimenti. Lavora in modo generico considerando anche quando xb < xa, restituendo lo stesso True se xa <= x <= xb oppure xa >= x >= xb
	//	InternoEsclusiEstremi(double x, double xa, double xb) = restituisce True se x è interno  a xa e xb, estremi esclusi, False altrimenti. Lavora in modo generico considerando anche quando xb < xa, restituendo lo stesso True se xa < x < xb oppure xa > x > xb
	//	FattoriScala(double vmin, double vmax, double h, bool inv, ref double cvn, ref double cvp) = calcola, in base al min e max valore da rappresentare su una quantità pari a h, il fattore di scala per valori positivi o nulli e per valori negativi o nulli. Se inv = False, i valori positivi vengono disegnati nel dominio delle y positive, quelli negativi in y negativi. Se inv = True, utilizza il dominio negativo per i valori positivi e il dominio positivo per i negativi

	// // MODULO MAT
	public static class Mat
	{

		// // CLASSE ERRORI MATRICI
		// errori matrici e funzioni
		public class ErrVettoreInadattoException : ErrDatoInadattoException
		{
			public ErrVettoreInadattoException(string s)
				: base(s)
			{
			}
		}

		public class ErrMatriceInadattaException : ErrDatoInadattoException
		{
			public ErrMatriceInadattaException(string s)
				: base(s)
			{
			}
		}

		public class ErrMatriceSingolareException : ErrMatriceInadattaException
		{
			public ErrMatriceSingolareException(string s)
				: base(s)
			{
			}
		}

		// tipo enumerazione per il ritorno del segno
		public enum Segno
		{
			Negativo = -1,
			Neutro = 0,
			Positivo = +1
		}

		// declare function di tipo funzione
		public delegate double Funz(double a);

		// // funzioni
		// restituisce a * a
		public static double Quad(double a)
		{
			if (a == 0)
			{
				return 0;
			}
			// Any zero, including negative zero, returns positive zero; every other value is
			// squared normally.
			return a * a;
		}

		// restituisce a con il segno di b
		public static double ConSegno(double a, double b)
		{
			// A zero or negative-zero b counts as positive, so the result is |a|. A NaN b fails
			// the test and gives -|a|.
			if (b >= 0)
			{
				return Math.Abs(a);
			}
			else
			{
				return -Math.Abs(a);
			}
		}

		// restituisce la soluzione del Pitagora: c = sqrt(a^2 + b^2) dove a e b sono i cateti e c l'ipotenusa, minimizza le operazioni di moltiplicazione e di estrazione di radice quadrata
		public static double Pitag(double a, double b)
		{
			double absa, absb;
			absa = Math.Abs(a);
			absb = Math.Abs(b);
			// Dividing the smaller leg by the larger keeps the ratio at most 1, so the large value
			// is never squared directly. Example: a=3, b=4 gives 4*sqrt(1+0.5625) = 5.
			if (absa > absb)
			{
				return absa * Math.Sqrt(1 + Quad(absb / absa));
			}
			else if (absb == 0)
			{
				return 0;
			}
			else
			{
				return absb * Math.Sqrt((1 + Quad(absa / absb)));
			}
		}

		// restituisce il valore interpolato in x in un piano cartesiano di assi x e y con x e y lineari
		public static double InterpolaLin(double x, double x0, double y0, double x1, double y1)
		{
			// Coincident abscissas would divide by zero, so y0 is returned instead. Example: x=2,
			// (0,10), (4,30) gives 20.
			if (Math.Abs(x1 - x0) > double.Epsilon)
			{
				return y0 + (x - x0) * (y1 - y0) / (x1 - x0);
			}
			else
			{
				return y0;
			}
		}

		// restituisce il valore interpolato in x in un piano cartesiano di assi x e y con x e y logaritmici base 10
		public static double InterpolaLinLog10Log10(double x, double x0, double y0, double x1, double y1)
		{
			// Every argument must be positive, or Log10 produces NaN or -Infinity. Example: x=10,
			// (1,1), (100,100) gives 10.
			double lx0 = Math.Log10(x0);
			double lx1 = Math.Log10(x1);
			double lx = Math.Log10(x);
			double ly0 = Math.Log10(y0);
			double ly1 = Math.Log10(y1);
			double ly = InterpolaLin(lx, lx0, ly0, lx1, ly1);
			return Math.Pow(10, ly);
		}

		// restituisce il valore interpolato in x in un piano cartesiano di assi x e y con x logaritmici base 10
		public static double InterpolaLinLog10Lin(double x, double x0, double y0, double x1, double y1)
		{
			// Only the x values go through the logarithm, so x, x0 and x1 must be positive. The y
			// values stay linear.
			double lx0 = Math.Log10(x0);
			double lx1 = Math.Log10(x1);
			double lx = Math.Log10(x);
			return InterpolaLin(lx, lx0, y0, lx1, y1);
		}


		// interpola bilinearmente in due dimensione su una regione rettangolare di vertici (x0, y0) e (x1, y1), rispettivamente positivo e negativo per x e y,
		//	con f0 = f(x0, y0), f1 = f(x1, y0), f2 = f(x1,y1) e f3 = f(x0, y1), nel punto (x,y)
		public static double InterpolaRettBiLin(double x0, double y0, double x1, double y1, double f0, double f1, double f2, double f3, double x, double y)
		{
			// t and u are the fractions of the way across in x and y. x1==x0 or y1==y0 divides by
			// zero with no guard.
			double t = (x - x0) / (x1 - x0);
			double u = (y - y0) / (y1 - y0);
			// Each corner is weighted by the area of the opposite sub-rectangle. At (x0,y0) the
			// weights reduce to f0 alone.
			return (1.0 - t) * (1.0 - u) * f0 + t * (1.0 - u) * f1 + t * u * f2 + (1.0 - t) * u * f3;
		}


		// interpola all'interno di un triangolo di vertici (x0, y0), (x1, y1) e (x2, y2), con f0 = f(x0, y0), f1 = f(x1, y1) e f2 = f(x2, y2), nel punto (x, y)
		public static double InterpolaTriArea(double x0, double y0, double f0, double x1, double y1, double f1, double x2, double y2, double f2, double x, double y)
		{
			// Each term is twice the signed area of the sub-triangle that (x,y) forms with one
			// edge.
			double area0 = (x1 - x0) * (y - y0) - (y1 - y0) * (x - x0);
			double area1 = (x2 - x1) * (y - y1) - (y2 - y1) * (x - x1);
			double area2 = (x0 - x2) * (y - y2) - (y0 - y2) * (x - x2);
			// The sum equals twice the area of the whole triangle for any (x,y), so a degenerate
			// triangle divides by zero.
			double area_tot = area0 + area1 + area2;
			// Each vertex value is weighted by the sub-triangle opposite it. At vertex 0, area1
			// equals area_tot and the other two areas vanish.
			return (f0 * area1 + f1 * area2 + f2 * area0) / area_tot;
		}

		// interpola all'interno di un quadrilatero di vertici (x0, y0), (x1, y1), (x2, y2) e (x3, y3), con f0 = f(x0, y0), f1 = f1(x1, y1), f2 = f(x2, y2) e f3 = f(x3, y3), nel punto (x, y)
		// funziona bene per (x, y) combinazioni convesse (area_tot > 0 altrimenti restituisce NaN) dei vertici, estrapola sui vertici non convessi
		public static double InterpolaQuadArea(double x0, double y0, double f0, double x1, double y1, double f1, double x2, double y2, double f2, double x3, double y3, double f3, double x, double y)
		{
			double a0 = (x1 - x0) * (y - y0) - (y1 - y0) * (x - x0);
			double a1 = (x2 - x1) * (y - y1) - (y2 - y1) * (x - x1);
			double a2 = (x3 - x2) * (y - y2) - (y3 - y2) * (x - x2);
			double a3 = (x0 - x3) * (y - y3) - (y0 - y3) * (x - x3);
			// t0..t3 are twice the signed areas of the triangles cut by the diagonals. They depend
			// only on the vertices.
			double t0 = (x1 - x0) * (y2 - y0) - (y1 - y0) * (x2 - x0);
			double t1 = (x2 - x1) * (y3 - y1) - (y2 - y1) * (x3 - x1);
			double t2 = (x3 - x2) * (y0 - y2) - (y3 - y2) * (x0 - x2);
			double t3 = (x0 - x3) * (y1 - y3) - (y0 - y3) * (x1 - x3);
			// Each vertex weight is the product of the two edge areas not touching that vertex,
			// normalised by diagonal-triangle areas.
			double c0 = (a1 * a2) / (t0 * t2);
			double c1 = (a2 * a3) / (t1 * t3);
			double c2 = (a3 * a0) / (t0 * t2);
			double c3 = (a0 * a1) / (t1 * t3);
			return f0 * c0 + f1 * c1 + f2 * c2 + f3 * c3;
		}


		// metodo per trovare le coordinate baricentriche di un triangolo di vertici (x0, y0), (x1, y1), (x2, 2) nel punto (x, y)
		public static bool CoordinateBaricentricheTri(double x0, double y0, double x1, double y1, double x2, double y2, double x, double y, ref double alfa, ref double beta, ref double gamma)
		{
			// The outputs are reset first, so a false return leaves all three at zero.
			alfa = 0;
			beta = 0;
			gamma = 0;
			double vg, va, vb;
			double ua, ub;
			double ug = y0 - y1;
			vg = x1 - x0;
			double dg, da, db;
			double pg = x0 * y1;
			double pa, pb;
			double qg = x1 * y0;
			ua = y1 - y2;
			va = x2 - x1;
			pa = x1 * y2;
			double qa = x2 * y1;
			ub = y2 - y0;
			vb = x0 - x2;
			pb = x2 * y0;
			double qb = x0 * y2;
			// da, db and dg are the values of the edge-line equations u * x + v * y + p - q of alfa,
			// beta and gamma at the opposite vertex. A zero means the triangle is degenerate.
			da = ua * x0 + va * y0 + pa - qa;
			db = ub * x1 + vb * y1 + pb - qb;
			dg = ug * x2 + vg * y2 + pg - qg;
			if (da == 0 || db == 0 || dg == 0)
			{
				return false;
			}
			else
			{
				// Each coordinate is the edge equation at (x,y), relative to its value at the
				// opposite vertex. All three sum to 1 inside the plane.
				alfa = (ua * x + va * y + pa - qa) / da;
				beta = (ub * x + vb * y + pb - qb) / db;
				gamma = (ug * x + vg * y + pg - qg) / dg;
				return true;
			}
		}


		// arrotondamento scostando il risultato dal fondamentale a per multipli dello stesso, i multipli hanno il segno di v
		public static double ArrotondaPerEccesso(double v, double a)
		{
			// a must be nonzero. Example: (7.1, 2.5) gives 7.5 and (7.7, 2.5) gives 10.
			return a * Math.Ceiling(v / a);
		}
		public static double ArrotondaPerDifetto(double v, double a)
		{
			return a * Math.Floor(v / a);
		}
		public static double ArrotondaAPiuVicino(double v, double a)
		{
			double vdif = a * Math.Floor(v / a);
			double vpiu = a * Math.Ceiling(v / a);
			// A tie goes to the upper multiple. Example: (8.75, 2.5) is 1.25 from both 7.5 and 10
			// and gives 10.
			if (v - vdif < vpiu - v)
			{
				return vdif;
			}
			else
			{
				return vpiu;
			}
		}

		public static double ArrotondaACifraSignificativa(double v, int cs)
		{
			// At least one significant digit is kept. Math.Round also throws when cs-1 exceeds 15.
			cs = Math.Max(cs, 1);
			double p10;
			double mantissa;
			int segno = 1;
			// gestisce anche valori negativi
			if (v < 0)
			{
				segno = -1;
				v = -v;
			}
			// gestisce il caso del valore nullo
			if (v <= double.Epsilon)
			{
				return 0;
			}
			p10 = Math.Log10(v);  // calcola il log del valore in base 10 trovando l'esponente
			p10 = Math.Floor(p10);  // trova l'esponente
			p10 = Math.Pow(10, p10);  // trova la potenza 10 dell'esponente
			mantissa = v / p10;  // trova la mantissa
			// Math.Round without a mode rounds midpoints to the even digit. Example: 1234.5 with
			// cs=2 gives p10=1000, mantissa 1.2, result 1200.
			mantissa = Math.Round(mantissa, cs - 1);  // arrotonda la mantissa alla cifra significativa
			v = mantissa * p10;  // moltiplica a esponente la mantissa arrotondata
			return v * segno;
		}

		// restituisce true se x è interno  a xa e xb, estremi inclusi, false altrimenti. Lavora in modo generico considerando anche quando xb < xa, restituendo lo stesso True se xa <= xb oppure xa >= xb
		public static bool InternoInclusiEstremi(int x, int xa, int xb)
		{
			// The two alternatives make the test independent of the order of the bounds. Example:
			// x=3, xa=5, xb=1 gives true.
			if ((xa <= x && x <= xb) || (xa >= x && x >= xb))
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		// restituisce true se x è interno  a xa e xb, estremi inclusi, false altrimenti. Lavora in modo generico considerando anche quando xb < xa, restituendo lo stesso True se xa <= xb oppure xa >= xb
		public static bool InternoInclusiEstremi(double x, double xa, double xb)
		{
			if ((xa <= x && x <= xb) || (xa >= x && x >= xb))
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		// restituisce true se x è interno a xa e xb, estremi esclusi, false altrimenti. Lavora in modo generico considerando anche quando xb < xa, restituendo lo stesso xa < x < xb oppure xa > x > xb
		public static bool InternoEsclusiEstremi(int x, int xa, int xb)
		{
			if (xa < x && x < xb || (xa > x && x > xb))
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		// restituisce true se x è interno a xa e xb, estremi esclusi, false altrimenti. Lavora in modo generico considerando anche quando xb < xa, restituendo lo stesso xa < x < xb oppure xa > x > xb
		public static bool InternoEsclusiEstremi(double x, double xa, double xb)
		{
			if ((xa < x && x < xb) || (xa > x && x > xb))
			{
				return true;
			}
			else
			{
				return false;
			}
		}


		// calcola i fattori di scala per il campo di valori con estremi vmin e vmax da rappresentare su una quantità h: cvn = fattore di scala per valori <= 0, cvp = fattore di scala per valori >= 0, dove inv = False per rappresentare al massimo valori positivi con riferimento all'origine e valore negativi al minimo, inv=True per rappresentare al massimo i valori negativi con riferimento all'origine e i positivi al minimo
		public static void FattoriScala(double vmin, double vmax, double h, bool inv, ref double cvn, ref double cvp)
		{
			// Both factors are cleared first, so an all-zero range leaves them at zero.
			cvp = 0;
			cvn = 0;
			if (vmin == 0 && vmax == 0)
			{
				return;
			}
			else if (vmin > 0 && vmax > 0)
			{
				// Example: vmin=2, vmax=8, h=100 gives cvp=12.5, which makes vmax span exactly h.
				cvp = h / vmax;
				cvn = 0;
			}
			else if (vmin < 0 && vmax < 0)
			{
				cvp = 0;
				cvn = -h / vmin;
			}
			else
			{
				// This branch covers ranges that include zero, including vmin=0. Example: vmin=-5,
				// vmax=15, h=100 gives 5 for both factors.
				cvp = h / (vmax - vmin);
				cvn = cvp;
			}
			// Inverting only flips the sign of both factors, which moves positive values into the
			// negative domain and negative values into the positive one.
			if (inv)
			{
				cvp = -cvp;
				cvn = -cvn;
			}
		}
	}

}
