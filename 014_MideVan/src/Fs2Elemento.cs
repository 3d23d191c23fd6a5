using System;
using System.Xml;
using System.Collections;
using System.Collections.Generic;

namespace MideVan
{
	/// <summary>
	/// Base of all frame elements: a fixed number of node slots, a name and an id.
	/// </summary>
	[Serializable]
	public abstract class Fs2Elemento : ICloneable, IErrAutoDiagnosi, IXmlConvertibile
	{
		private Fs2Nodo[] m_ndi;
		private string m_n;
		private Int32 m_id;

		//' Info e Restituzioni
		protected internal abstract bool Caricato { get; }
		// Main
		protected internal abstract void CalcolaRigidezza(MatMatrice m);
		protected internal abstract void CalcolaForzeNodali(MatVettore v);
		//Costruttori
		public abstract Fs2Elemento Clone();
		protected Fs2Elemento(int nnd)
			: this(nnd, "") { }
		protected Fs2Elemento(Int32 nnd, string n)
		{
			this.m_n = n;
			this.m_id = 0;
			this.AssegnaNumeroNodi(nnd);
			}
		protected Fs2Elemento(Fs2Elemento e)
		{
			// Only the node references are copied; the copy shares the same node objects.
			this.m_ndi = new Fs2Nodo[e.m_ndi.Length];
			Array.Copy(e.m_ndi, this.m_ndi, this.m_ndi.Length);
			this.m_n = e.m_n;
			this.m_id = e.m_id;
			}
		//Proprietà
		public Int32 NumeroNodi { get { return this.m_ndi.Length; } }
		[System.Runtime.CompilerServices.IndexerName("Nodo")]
		public Fs2Nodo this[Int32 i]
		{
			get { return this.m_ndi[i]; }
			set { this.m_ndi[i] = value; }
			}
		public string Nome
		{
			get { return this.m_n; }
			set { this.m_n = value; }
			}
		public Int32 Id
		{
			get { return this.m_id; }
			internal set { this.m_id = value; }
			}
		//' Linearizza
		protected internal virtual bool NonLineare { get { return false; } }
		/// <summary>
		/// Avvia l'analisi non lineare
		/// </summary>
		protected internal virtual void NonLineareAvvia()
		{
			}
		/// <summary>
		/// Aggiorna la posizione della funzione materiale
		/// e calcola il delta dell'elemento
		/// </summary>
		protected internal virtual void NonLineareAggiorna()
		{
			}
		/// <summary>
		/// Restituisce l'errore di linearizzazione
		/// dell'elemento
		/// </summary>
		protected internal virtual double NonLineareErrore()
		{
			return 0.0;
			}
		//' Di servizio
		protected void AssegnaNumeroNodi(Int32 nnd)
		{
			// Every slot starts empty; Controlla reports each slot still unassigned.
			this.m_ndi = new Fs2Nodo[nnd];
			for (Int32 i = 0; i < this.m_ndi.Length; i++)
				this.m_ndi[i] = null;
			}
		public Int32 Controlla()
		{
			// Uses a fresh listener, so the count covers this element only.
			var aee = new ErrAscoltaEccezione(null, false);
			return this.Controlla(aee);
			}
		public virtual Int32 Controlla(IErrAscoltatoreEsteso aee)
		{
			var nerr = aee.NumeroErrori;
			for (Int32 i = 0;  i < this.m_ndi.Length; i++)
			{
				if (this.m_ndi[i] is null)
				{
					// Node numbers in the message count from 1.
					aee.Errore(string.Format("Elemento Id \"{0}\", Nome \"{1}\": nodo {2} non assegnato.", this.m_id, this.m_n, i + 1), Err.LivelloErrore.Errore);
					}
				}
			return aee.NumeroErrori - nerr;
			}

		#region ICloneable Members

		object ICloneable.Clone()
		{
			return this.Clone();
			}
		#endregion

		#region Equals
		public override bool Equals(object obj)
		{
			if (obj is null)
				return false;
			if (!(obj is Fs2Elemento))
				return false;
			var e = (Fs2Elemento)obj;
			if (this.m_ndi.Length != e.m_ndi.Length)
				return false;
			for (Int32 i = 0; i < this.m_ndi.Length; i++)
			{
				// Nodes are compared with the node type's == operator, slot by slot, so order
				// matters.
				if (this.m_ndi[i] != e.m_ndi[i])
					return false;
				}
			// A null name compares equal to an empty one.
			if (string.CompareOrdinal(this.m_n ?? string.Empty, e.m_n ?? string.Empty) != 0)
				return false;
			if (this.m_id != e.m_id)
				return false;
			return true;
			}
		public static bool operator ==(Fs2Elemento a, Fs2Elemento b)
		{
			if (a is null)
				return b is null;
			return a.Equals(b);
			}
		public static bool operator !=(Fs2Elemento a, Fs2Elemento b)
		{
			return !(a == b);
			}
		#endregion

		#region Ordinamento per id
		/// <summary>
		/// comparatore per ordinare gli elementi in ordine id crescente
		/// </summary>
		public sealed class ConfrontaPerIdCrescente : IComparer, IComparer<Fs2Elemento>
		{
			/// <summary>
			/// confronta due elementi per id
			/// </summary>
			/// <returns>
			/// - se a.id &lt; b.id; 
			///  0 se a.id = b.id; 
			/// + se a.id &gt; b.id;</returns>
			/// <overloads>confronta elementi per id crescente</overloads>
			public int Compare(object a, object b)
			{
				// Nulls sort after all elements.
				if (a is null && b is null)
					return 0;
				if (a is null)
					return 1;
				if (b is null)
					return -1;
				Fs2Elemento m1 = (Fs2Elemento)a;
				Fs2Elemento m2 = (Fs2Elemento)b;
				return this.Compare(m1, m2);
				}
			/// <summary>
			/// confronta due elementi per id
			/// </summary>
			/// <returns>
			/// - se a.id &lt; b.id; 
			///  0 se a.id = b.id; 
			/// + se a.id &gt; b.id;</returns>
			/// <overloads>confronta elementi per id crescente</overloads>
			public int Compare(Fs2Elemento a, Fs2Elemento b)
			{
				if (a.Id < b.Id)
					return -1;
				else if (a.Id > b.Id)
					return 1;
				else
					return 0;
				}
			}
		/// <summary>
		/// comparatore per ordinare gli elementi in ordine id decrescente
		/// </summary>
		public sealed class ConfrontaPerIdDecrescente : IComparer, IComparer<Fs2Elemento>
		{
			/// <overloads>confronta elementi per id decrescente</overloads>
			/// <summary>
			/// confronta due elementi per id
			/// </summary>
			/// <returns>
			/// + se a.id &lt; b.id; 
			///  0 se a.id = b.id; 
			/// - se a.id &gt; b.id;</returns>
			public int Compare(object a, object b)
			{
				// Nulls also sort last in descending order.
				if (a is null && b is null)
					return 0;
				if (a is null)
					return +1;
				if (b is null)
					return -1;
				Fs2Elemento m1 = (Fs2Elemento)a;
				Fs2Elemento m2 = (Fs2Elemento)b;
				return this.Compare(m1, m2);
				}
			/// <summary>
			/// confronta due elementi per id
			/// </summary>
			/// <returns>
			/// + se a.id &lt; b.id; 
			///  0 se a.id = b.id; 
			/// - se a.id &gt; b.id;</returns>
			public int Compare(Fs2Elemento a, Fs2Elemento b)
			{
				if (a.Id < b.Id)
					return +1;
				else if (a.Id > b.Id)
					return -1;
				else
					return 0;
				}
			}
		#endregion
		// Converti
		public virtual void ConvertiInXml(XmlWriter wrt, string ns_uri)
		{
			wrt.WriteStartElement("Fs2Elemento", ns_uri);
			wrt.WriteAttributeString("versione", ns_uri, "1.0");
			wrt.WriteAttributeString("n", ns_uri, this.m_n);
			wrt.WriteAttributeString("id", ns_uri, XmlConvert.ToString(this.m_id));
			wrt.WriteEndElement();
			}
		public virtual void ConvertiDaXml(XmlReader rdr, string ns_uri)
		{
			if (rdr.NodeType != XmlNodeType.Element || rdr.LocalName != "Fs2Elemento")
				throw new ErrXmlConvNomeElementoException("Fs2Elemento", rdr.LocalName);
			if (!rdr.MoveToFirstAttribute() || rdr.LocalName != "versione")
				throw new ErrXmlConvAttributoMancanteException("Fs2Elemento", "versione");
			if (rdr.Value != "1.0")
				throw new ErrXmlConvVersioneException("Fs2Elemento", rdr.Value);
			// After versione, any attribute order is accepted; unknown attributes are ignored.
			while (true)
			{
				switch (rdr.LocalName)
				{
					case "n":
						this.m_n = rdr.Value;
						break;
					case "id":
						this.m_id = XmlConvert.ToInt32(rdr.Value);
						break;
					}
				if (!rdr.MoveToNextAttribute())
					break;
				}
			// Skip moves the reader past this element, so the caller continues at the next
			// sibling.
			rdr.Skip();
			}
		public static string NomeElementoXml(string ns_prefix)
		{
			if (String.IsNullOrEmpty(ns_prefix))
				return "Fs2Elemento";
			else
				return ns_prefix + ":" + "Fs2Elemento";
			}
		}
	}
