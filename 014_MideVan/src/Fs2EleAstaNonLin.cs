/*
 * Models a two-node axial bar whose axial strain–force response follows a piecewise curve, reached
 * through repeated linear solutions. The element keeps three pieces of state: the curve m_len, a
 * current point m_pen on it, and an imposed strain m_del. The linear solver sees the bar only
 * through E·A and through the equal and opposite nodal forces that m_del produces. Each
 * NonLineareAggiorna pass reads the midspan axial force from the current displacements, moves
 * m_pen to the matching total strain and corrects m_del by the gap between the two forces.
 * NonLineareErrore measures that gap, and NonLineareAvvia puts m_del and m_pen back to zero
 * strain.
 */
using System;
using System.Xml;

namespace MideVan
{
	[Serializable]
	public sealed class Fs2EleAstaNonLin : Fs2EleAstaBase
	{
		/// <summary>
		/// When null, the bar behaves linearly: Caricato and NonLineare report false and
		/// CalcolaForzeNodali leaves the vector at zero.
		/// </summary>
		private MatFunLineaSpezzata m_len;
		/// <summary>
		/// X is a total axial strain on m_len and Y the force there; it is moved back to strain 0
		/// whenever a curve is assigned or NonLineareAvvia runs.
		/// </summary>
		private MatFunLineaSpezzata.Posizione m_pen;
		/// <summary>
		/// Accumulated by NonLineareAggiorna and passed at both ends to the Sdc formulas, so
		/// displacements, forces and nodal loads all include it.
		/// </summary>
		private double m_del;

		/// <summary>
		/// Passes model 0, area 0 and no curve, so no modulus is derived here; the XML reader fills
		/// the fields afterwards.
		/// </summary>
		public Fs2EleAstaNonLin() : this((MatFunLineaSpezzata)null, 0.0, 0.0) // Da XML!
		{
		}
		public Fs2EleAstaNonLin(MatFunLineaSpezzata len, double model, double area)
			: this(len, model, area, "") { }

		public Fs2EleAstaNonLin(MatFunLineaSpezzata len, double model, double area, string n)
			: this(len, model, area, n, null, null) { }

		public Fs2EleAstaNonLin(MatFunLineaSpezzata len, double model, double area, string n, Fs2Nodo n0, Fs2Nodo n1)
			: base(model, area, n, n0, n1)
		{
			this.m_len = len;
			double ymin = 0.0, ymax = 0.0;

			// Area 1 and modulus ymax give E·A a positive value, so the later divisions by E·A in
			// the update, error and point methods stay defined.
			if (((m_E * m_A) <= 0.0) && !(m_len is null)) { // Il modulo di elasticità non è definito: lo definisco con la pendenza della curva
				m_len.CalcolaDySuDxMinMax(ref ymin, ref ymax);
				m_A = 1.0;      // Area e modulo sono esterni ai dati
				m_E = ymax;
				}

			// Each new element starts with no imposed strain and with m_pen at strain 0 on its
			// curve.
			m_del = 0.0;
			RigeneraPosizioneEpsNor();
			}
		public Fs2EleAstaNonLin(Fs2EleAstaNonLin t) : base(t)
		{
			m_len = null;
			m_pen = null;

			// Curve and position go through Clone rather than sharing the reference, so iterating
			// the copy does not move the original's point.
			if (!(t.m_len is null))
			{
				m_len = t.m_len.Clone();
			}

			if (!(t.m_pen is null))
			{
				m_pen = t.m_pen.Clone();
			}

			m_del = t.m_del;
			}
		// Info
		public MatFunLineaSpezzata LeggeEpsNor
		{
			get { return m_len; }
			// Assigning a curve moves the point back to strain 0 but leaves m_E and m_A unchanged;
			// assigning null clears both fields, which makes the bar linear.
			set
			{
				if (value is null)
				{
					m_len = null;
					m_pen = null;
					}
				else
				{
					m_len = value;
					RigeneraPosizioneEpsNor();
					}
				}
			}
		public double EpsImpressa { get { return m_del; } }

		/// <summary>
		/// Returns the current (strain, force) point. With no point stored, it builds one from the
		/// linear midspan force: a force of 5 with E·A 1000 gives (0.005, 5). The result is zero
		/// when a node is missing, the length is not positive or E·A is not positive.
		/// </summary>
		public G2dPunto PosizioneEpsNor()
		{
			if ((this.NumeroNodi != 2) || (this[0] is null) || (this[1] is null))
				return G2dPunto.Zero;

			double om = 0.0, dl, phim = 0.0, phiq = 0.0, phiv = 0.0, phiz = 0.0, phir = 0.0, sy;
			G2dPunto pen;

			// Non devo mettere l'area in valore assoluto
			// un'area negativa serve a definire il dominio
			// di una curva compressione - deformazione con
			// le ascisse negative
			if (m_pen is null)
			{ // Asta non caricata e Model e A non specificati
				dl = this.Lunghezza();
				if (dl <= 0.0)
					return G2dPunto.Zero;
				this.SpostamentiLocali(ref phim, ref phiv, ref om, ref phiq, ref phiz, ref phir);
				// The zero arguments mean no imposed strain enters this force.
				sy = Sdc.SforzoNormaleTrave(dl, m_A, m_E, phim, phiq, 0.0, 0.0, 0.5 * dl);
				if ((m_A * m_E) > 0.0)
					pen = new G2dPunto((sy / (m_A * m_E)), sy);
				else
					pen = G2dPunto.Zero;
				return pen;
				}
			else
				if ((m_A * m_E) > 0.0)
					return new G2dPunto(m_pen.X, m_pen.Y);
				else
					return G2dPunto.Zero;
			}
		// Di servizio
		private void RigeneraPosizioneEpsNor()
		{
			RigeneraPosizioneEpsNor(0.0);
			}
		/// <summary>
		/// Only strain 0 is ever passed within this class; with no curve, m_pen stays null.
		/// </summary>
		private void RigeneraPosizioneEpsNor(double eps)
		{
			m_pen = null;
			if (!(m_len is null))
				m_pen = m_len.PosizioneDaX(eps);
			}
		// Deformate
		public override G2dVettore Spostamento(double x)
		{
			// The axial part comes from Sdc with m_del at both ends. The transverse part is linear
			// between the node values: x0 = 0, x1 = 2, dl = 4, x = 1 gives 0.5.
			if ((this.NumeroNodi != 2) || (this[0] is null) || (this[1] is null))
				return G2dVettore.Zero;

			double u0 = 0.0, x0 = 0.0, u1 = 0.0, u2 = 0.0, u3 = 0.0, x1 = 0.0;
			this.SpostamentiLocali(ref u0, ref x0, ref u1, ref u2, ref x1, ref u3);
			double dl = this.Lunghezza();
			// A zero-length bar returns the first two local components unchanged.
			if (dl <= 0.0)
				return new G2dVettore(u0, x0);

			double un = Sdc.DeformazioneAssialeTrave(dl, m_A, m_E, u0, u2, 0.0, 0.0, m_del, m_del, x);
			double zn = x0 + x * (x1 - x0) / dl;
			return new G2dVettore(un, zn);
			}
		public override double Sollecitazione(double x)
		{
			if ((this.NumeroNodi != 2) || (this[0] is null) || (this[1] is null))
				return 0.0;

			double v0 = 0.0, x0 = 0.0, v2 = 0.0, x1 = 0.0, w0 = 0.0, v1 = 0.0;
			this.SpostamentiLocali(ref v0, ref x0, ref v2, ref w0, ref x1, ref v1);
			double dl = this.Lunghezza();
			if (dl <= 0.0)
				return 0.0;
			// The axial force at x includes the imposed strain m_del at both ends.
			double N = Sdc.SforzoNormaleTrave(dl, m_A, m_E, v0, w0, 0.0, 0.0, m_del, m_del, x);
			return N;
			}
		// Rigidezza e forze nodali
		
		protected internal override bool Caricato
		{
			get
			{
				// Any curve counts as a load, because m_del produces nodal forces.
				if (m_len is null)
					return false;
				else
					return true;
				}
			}

		protected internal override void CalcolaForzeNodali(MatVettore v)
		{
			// All six entries are cleared first, so the vector is zero when there is no curve or
			// when E·A is not positive.
			v[0] = 0.0;
			v[1] = 0.0;
			v[2] = 0.0;
			v[3] = 0.0;
			v[4] = 0.0;
			v[5] = 0.0;
			if (m_len is null || ((m_E * m_A) <= 0.0))
				return;
			double a = this.AngoloXGlobale();
			double co = Math.Cos(a);
			double si = Math.Sin(a);
			// The force m_del·E·A acts along the bar axis: negative at node 0 (entries 0, 1),
			// positive at node 1 (entries 3, 4), with entries 2 and 5 left at zero. For example,
			// m_del = 0.001, E·A = 1000 and angle 0 give v[0] = -1 and v[3] = 1.
			double du = -m_del * m_E * m_A;
			double dn = +m_del * m_E * m_A;
			v[0] += du * co;
			v[1] += du * si;
			v[3] += dn * co;
			v[4] += dn * si;
			}

		// Linearizza
		protected internal override bool NonLineare
		{
			get
			{
				if (!(m_len is null))
					return true;
				else
					return false;
				}
			}
		protected internal override void NonLineareAvvia()
		{
			base.NonLineareAvvia();
			// A new analysis drops the imposed strain from any earlier run and restarts the point
			// at strain 0.
			m_del = 0.0;
			RigeneraPosizioneEpsNor();
			}
		protected internal override void NonLineareAggiorna()
		{
			base.NonLineareAggiorna();
			if ((this.NumeroNodi != 2) || (this[0] is null) || (this[1] is null))
				return;
			double dl = this.Lunghezza();
			if (dl <= 0.0)
				return;
			if (!(m_len is null) && ((m_E * m_A) > 0.0)) {
				double v0 = 0.0, x0 = 0.0, v1 = 0.0, w0 = 0.0, v2 = 0.0, x1 = 0.0;
				double eps, dsd, Nar, Nas;
				this.SpostamentiLocali(ref v0, ref x0, ref v1, ref w0, ref v2, ref x1);
				// The midspan force already contains m_del. Dividing it by E·A and adding m_del
				// gives the total strain at which the curve is read.
				Nas = Sdc.SforzoNormaleTrave(dl, m_A, m_E, v0, w0, 0.0, 0.0, m_del, m_del, 0.5 * dl);
				Nar = Nas / (m_A * m_E);
				eps = m_del + Nar;
				// The point is moved by the difference from its current X, so the curve is walked
				// on from the last position.
				m_len.AggiornaPosizioneDaX(m_pen, eps - m_pen.X);
				Nas = m_pen.Y;
				// m_del grows by the excess of the linear force over the curve force, divided by
				// E·A. For example, E·A = 1000, a linear force of 2 (strain 0.002) and a curve
				// force of 1.5 give dsd = 0.0005.
				dsd = ((m_E * m_A * Nar) - Nas) / (m_E * m_A);
				m_del += dsd;
				}
			}
		protected internal override double NonLineareErrore()
		{
			if ((this.NumeroNodi == 2) && (this[0] is object) && (this[1] is object))
			{
				double dl = this.Lunghezza();
				if (dl > 0d)
				{
					double err = 0d;
					if (!(m_len is null) && ((m_E * m_A) > 0d))
					{
						double v0 = 0d, x0 = 0d, v1 = 0d, w0 = 0d, v2 = 0d, x1 = 0d;
						this.SpostamentiLocali(ref v0, ref x0, ref v1, ref w0, ref v2, ref x1);
						double Nar =
							Sdc.SforzoNormaleTrave(dl, m_A, m_E, v0, w0, 0d, 0d, m_del, m_del, 0.5d * dl);
						double Nas = m_pen.Y;
						// The mismatch is relative to the linear force; when that force is exactly
						// 0, E·A is the divisor instead.
						if (Nar != 0d)
							err = Math.Max(err, Math.Abs((Nas - Nar) / Nar));
						else
							err = Math.Max(err, Math.Abs((Nas - Nar) / (m_E * m_A)));
						}
					return err;
					}
				}
			// Elements without two nodes or with zero length add no error.
			return 0;
			}

		// Controlla
		public override int Controlla(IErrAscoltatoreEsteso aee)
		{
			// Counting before the checks makes the return value only the errors added by this
			// call, base checks included.
			int nerr = aee.NumeroErrori;

			base.Controlla(aee);

			if (!(m_len is null))
			{
				// This rejects a curve with fewer than two points, or one whose last X is not
				// greater than its first X.
				if (m_len.Numero <= 1 || (m_len.get_PuntoX(m_len.Numero - 1) - m_len.get_PuntoX(0)) <= 0.0)
					aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\", Tipo \"AstaNonLineare\": deformazione assiale - sforzo normale, curva non definita o con dominio nullo.", Id, Nome), Err.LivelloErrore.Errore);
				}

			return aee.NumeroErrori - nerr;
			}
		public override Fs2Elemento Clone()
		{
			return new Fs2EleAstaNonLin(this);
			}
		/// <summary>
		/// Beyond the base fields, equality also requires the same curve, the same point and the
		/// same m_del.
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
				return false;
			if (obj is null)
				return false;
			if (!(obj is Fs2EleAstaNonLin))
				return false;
			Fs2EleAstaNonLin t = (Fs2EleAstaNonLin)obj;
			if (!object.Equals(this.m_len, t.m_len))
				return false;
			if (!object.Equals(this.m_pen, t.m_pen))
				return false;
			if (this.m_del != t.m_del)
				return false;
			return true;
			}
		public static bool operator ==(Fs2EleAstaNonLin a, Fs2EleAstaNonLin b)
		{
			if (a is null)
				return b is null;
			return a.Equals(b);
			}
		public static bool operator !=(Fs2EleAstaNonLin a, Fs2EleAstaNonLin b)
		{
			return !(a == b);
			}

		// Converti
		public override void ConvertiInXml(XmlWriter wrt, string ns_uri)
		{
			wrt.WriteStartElement("Fs2EleAstaNonLin", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("tipo", ns_uri, this.GetType().FullName);
			// Attributi dell'elemento
			wrt.WriteAttributeString("del", ns_uri, XmlConvert.ToString(this.m_del));
			// These flags tell ConvertiDaXml which of the optional child elements follow the base
			// element.
			wrt.WriteAttributeString("lennull", ns_uri, XmlConvert.ToString(this.m_len is null));
			wrt.WriteAttributeString("pennull", ns_uri, XmlConvert.ToString(this.m_pen is null));
			// Converti dati base
			base.ConvertiInXml(wrt, ns_uri);

			// The children are written in the order base, curve, position; the reader expects
			// exactly this order.
			if (!(this.m_len is null))
			{
				this.m_len.ConvertiInXml(wrt, ns_uri);
				}
			if (!(this.m_pen is null))
			{
				this.m_pen.ConvertiInXml(wrt, ns_uri);
				}
			// Chiudi
			wrt.WriteEndElement();
			}
		public override void ConvertiDaXml(XmlReader rdr, string ns_uri)
		{
			// Attributes must appear in exactly the order versione, tipo, del, lennull, pennull;
			// otherwise an exception is thrown.
			if (rdr.NodeType != XmlNodeType.Element || (rdr.LocalName != "Fs2EleAstaNonLin"))
				throw new ErrXmlConvNomeElementoException("Fs2EleAstaNonLin", rdr.LocalName);

			// Prima leggi gli attributi propri dell'elemento
			if (!rdr.MoveToFirstAttribute() || (rdr.LocalName != "versione"))
				throw new ErrXmlConvAttributoMancanteException("Fs2EleAstaNonLin", "versione");
			if (rdr.Value != "1.0")
				throw new ErrXmlConvVersioneException("Fs2EleAstaNonLin", rdr.Value);
			if (!rdr.MoveToNextAttribute() || (rdr.LocalName != "tipo"))
				throw new ErrXmlConvAttributoMancanteException("Fs2EleAstaNonLin", "tipo");
			if (!rdr.MoveToNextAttribute() || (rdr.LocalName != "del"))
				throw new ErrXmlConvAttributoMancanteException("Fs2EleAstaNonLin", "del");
			this.m_del = XmlConvert.ToDouble(rdr.Value);
			if (!rdr.MoveToNextAttribute() || (rdr.LocalName != "lennull"))
				throw new ErrXmlConvAttributoMancanteException("Fs2EleAstaNonLin", "lennull");
			bool lennull = XmlConvert.ToBoolean(rdr.Value);
			if (!rdr.MoveToNextAttribute() || (rdr.LocalName != "pennull"))
				throw new ErrXmlConvAttributoMancanteException("Fs2EleAstaNonLin", "pennull");
			bool pennull = XmlConvert.ToBoolean(rdr.Value);

			// Poi scansiona il contenuto dell'elemento
			rdr.MoveToElement();
			int depth = rdr.Depth;
			rdr.Read();
			// An element with no children stops here, and the curve and point keep their current
			// values.
			if (rdr.Depth <= depth)
				return;

			// Non-element nodes are skipped until the first child element, which must be the base
			// element.
			while (rdr.NodeType != XmlNodeType.Element)
				{
				rdr.Read();
				if (rdr.Depth <= depth)
					return;
				}
			// Elementi figli
			base.ConvertiDaXml(rdr, ns_uri);

			// The curve is read only when lennull was false, matching what ConvertiInXml wrote.
			if (!lennull)
			{
				while (rdr.NodeType != XmlNodeType.Element)
				{
					rdr.Read();
					if (rdr.Depth <= depth)
						return;
					}
				// An element made by the parameterless constructor has no curve yet: it is created
				// here before being read, as is the position below.
				if (m_len is null)
					m_len = new MatFunLineaSpezzata();
				m_len.ConvertiDaXml(rdr, ns_uri);
				}
			if (!pennull)
			{
				while (rdr.NodeType != XmlNodeType.Element)
				{
					rdr.Read();
					if (rdr.Depth <= depth)
						return;
					}
				if (m_pen is null)
					m_pen = new MatFunLineaSpezzata.Posizione();
				m_pen.ConvertiDaXml(rdr, ns_uri);
				}
			// Esci dall'elemento
			XmlConv.XmlEsciDaElemento(rdr, depth);
			}
		/// <summary>
		/// With prefix "p" this returns "p:Fs2EleAstaNonLin"; a null or empty prefix returns the
		/// bare name.
		/// </summary>
		public static string NomeElementoXml(string ns_prefix)
		{
			if (String.IsNullOrEmpty(ns_prefix))
				return "Fs2EleAstaNonLin";
			else
				return ns_prefix + ":" + "Fs2EleAstaNonLin";
			}
		}
	}
